<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCondition
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBoxBasicMeac = New System.Windows.Forms.GroupBox()
        Me.cbbMeasure = New System.Windows.Forms.ComboBox()
        Me.rb2 = New System.Windows.Forms.RadioButton()
        Me.rb1 = New System.Windows.Forms.RadioButton()
        Me.btnBasicMeacSetNull = New System.Windows.Forms.Button()
        Me.btnBasicMeacDel = New System.Windows.Forms.Button()
        Me.btnBasicMeacAdd = New System.Windows.Forms.Button()
        Me.listBasicMeac = New System.Windows.Forms.ListBox()
        Me.txtBasicMeacRightValue = New System.Windows.Forms.TextBox()
        Me.cboBasicMeacSign = New System.Windows.Forms.ComboBox()
        Me.cboBasicMeacLeftValue = New System.Windows.Forms.ComboBox()
        Me.cboBasicMeac1 = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnBasicMeacCancel = New System.Windows.Forms.Button()
        Me.btnBasicMeacSave = New System.Windows.Forms.Button()
        Me.GroupBoxBasicMeac.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBoxBasicMeac
        '
        Me.GroupBoxBasicMeac.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBoxBasicMeac.Controls.Add(Me.cbbMeasure)
        Me.GroupBoxBasicMeac.Controls.Add(Me.rb2)
        Me.GroupBoxBasicMeac.Controls.Add(Me.rb1)
        Me.GroupBoxBasicMeac.Controls.Add(Me.btnBasicMeacDel)
        Me.GroupBoxBasicMeac.Controls.Add(Me.btnBasicMeacAdd)
        Me.GroupBoxBasicMeac.Controls.Add(Me.listBasicMeac)
        Me.GroupBoxBasicMeac.Controls.Add(Me.txtBasicMeacRightValue)
        Me.GroupBoxBasicMeac.Controls.Add(Me.cboBasicMeacSign)
        Me.GroupBoxBasicMeac.Controls.Add(Me.cboBasicMeacLeftValue)
        Me.GroupBoxBasicMeac.Controls.Add(Me.cboBasicMeac1)
        Me.GroupBoxBasicMeac.Controls.Add(Me.Label4)
        Me.GroupBoxBasicMeac.Controls.Add(Me.Label3)
        Me.GroupBoxBasicMeac.Controls.Add(Me.Label2)
        Me.GroupBoxBasicMeac.Controls.Add(Me.Label1)
        Me.GroupBoxBasicMeac.Location = New System.Drawing.Point(0, 0)
        Me.GroupBoxBasicMeac.Name = "GroupBoxBasicMeac"
        Me.GroupBoxBasicMeac.Size = New System.Drawing.Size(371, 172)
        Me.GroupBoxBasicMeac.TabIndex = 68
        Me.GroupBoxBasicMeac.TabStop = False
        Me.GroupBoxBasicMeac.Text = "度量值大小条件设置"
        '
        'cbbMeasure
        '
        Me.cbbMeasure.DropDownWidth = 150
        Me.cbbMeasure.FormattingEnabled = True
        Me.cbbMeasure.Location = New System.Drawing.Point(254, 60)
        Me.cbbMeasure.Name = "cbbMeasure"
        Me.cbbMeasure.Size = New System.Drawing.Size(107, 20)
        Me.cbbMeasure.TabIndex = 15
        '
        'rb2
        '
        Me.rb2.AutoSize = True
        Me.rb2.Location = New System.Drawing.Point(234, 64)
        Me.rb2.Name = "rb2"
        Me.rb2.Size = New System.Drawing.Size(14, 13)
        Me.rb2.TabIndex = 14
        Me.rb2.TabStop = True
        Me.rb2.UseVisualStyleBackColor = True
        '
        'rb1
        '
        Me.rb1.AutoSize = True
        Me.rb1.Location = New System.Drawing.Point(234, 39)
        Me.rb1.Name = "rb1"
        Me.rb1.Size = New System.Drawing.Size(14, 13)
        Me.rb1.TabIndex = 14
        Me.rb1.TabStop = True
        Me.rb1.UseVisualStyleBackColor = True
        '
        'btnBasicMeacSetNull
        '
        Me.btnBasicMeacSetNull.Location = New System.Drawing.Point(265, 178)
        Me.btnBasicMeacSetNull.Name = "btnBasicMeacSetNull"
        Me.btnBasicMeacSetNull.Size = New System.Drawing.Size(46, 23)
        Me.btnBasicMeacSetNull.TabIndex = 12
        Me.btnBasicMeacSetNull.Text = "置空"
        Me.btnBasicMeacSetNull.UseVisualStyleBackColor = True
        '
        'btnBasicMeacDel
        '
        Me.btnBasicMeacDel.Location = New System.Drawing.Point(59, 61)
        Me.btnBasicMeacDel.Name = "btnBasicMeacDel"
        Me.btnBasicMeacDel.Size = New System.Drawing.Size(45, 23)
        Me.btnBasicMeacDel.TabIndex = 11
        Me.btnBasicMeacDel.Text = "删除"
        Me.btnBasicMeacDel.UseVisualStyleBackColor = True
        '
        'btnBasicMeacAdd
        '
        Me.btnBasicMeacAdd.Location = New System.Drawing.Point(6, 61)
        Me.btnBasicMeacAdd.Name = "btnBasicMeacAdd"
        Me.btnBasicMeacAdd.Size = New System.Drawing.Size(47, 23)
        Me.btnBasicMeacAdd.TabIndex = 10
        Me.btnBasicMeacAdd.Text = "增加"
        Me.btnBasicMeacAdd.UseVisualStyleBackColor = True
        '
        'listBasicMeac
        '
        Me.listBasicMeac.FormattingEnabled = True
        Me.listBasicMeac.HorizontalScrollbar = True
        Me.listBasicMeac.ItemHeight = 12
        Me.listBasicMeac.Location = New System.Drawing.Point(6, 88)
        Me.listBasicMeac.Name = "listBasicMeac"
        Me.listBasicMeac.Size = New System.Drawing.Size(355, 76)
        Me.listBasicMeac.TabIndex = 8
        '
        'txtBasicMeacRightValue
        '
        Me.txtBasicMeacRightValue.Location = New System.Drawing.Point(254, 35)
        Me.txtBasicMeacRightValue.Name = "txtBasicMeacRightValue"
        Me.txtBasicMeacRightValue.Size = New System.Drawing.Size(107, 21)
        Me.txtBasicMeacRightValue.TabIndex = 7
        '
        'cboBasicMeacSign
        '
        Me.cboBasicMeacSign.DisplayMember = ">"
        Me.cboBasicMeacSign.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBasicMeacSign.FormattingEnabled = True
        Me.cboBasicMeacSign.Items.AddRange(New Object() {">", "<"})
        Me.cboBasicMeacSign.Location = New System.Drawing.Point(180, 35)
        Me.cboBasicMeacSign.Name = "cboBasicMeacSign"
        Me.cboBasicMeacSign.Size = New System.Drawing.Size(44, 20)
        Me.cboBasicMeacSign.TabIndex = 6
        Me.cboBasicMeacSign.ValueMember = ">"
        '
        'cboBasicMeacLeftValue
        '
        Me.cboBasicMeacLeftValue.DropDownWidth = 150
        Me.cboBasicMeacLeftValue.FormattingEnabled = True
        Me.cboBasicMeacLeftValue.IntegralHeight = False
        Me.cboBasicMeacLeftValue.Location = New System.Drawing.Point(67, 35)
        Me.cboBasicMeacLeftValue.Name = "cboBasicMeacLeftValue"
        Me.cboBasicMeacLeftValue.Size = New System.Drawing.Size(107, 20)
        Me.cboBasicMeacLeftValue.Sorted = True
        Me.cboBasicMeacLeftValue.TabIndex = 5
        '
        'cboBasicMeac1
        '
        Me.cboBasicMeac1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBasicMeac1.FormattingEnabled = True
        Me.cboBasicMeac1.Items.AddRange(New Object() {"AND", "OR"})
        Me.cboBasicMeac1.Location = New System.Drawing.Point(7, 35)
        Me.cboBasicMeac1.Name = "cboBasicMeac1"
        Me.cboBasicMeac1.Size = New System.Drawing.Size(54, 20)
        Me.cboBasicMeac1.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(252, 17)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 12)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "右比较值"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(176, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(29, 12)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "符号"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(65, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "左比较值"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "与或"
        '
        'btnBasicMeacCancel
        '
        Me.btnBasicMeacCancel.Location = New System.Drawing.Point(317, 178)
        Me.btnBasicMeacCancel.Name = "btnBasicMeacCancel"
        Me.btnBasicMeacCancel.Size = New System.Drawing.Size(46, 23)
        Me.btnBasicMeacCancel.TabIndex = 13
        Me.btnBasicMeacCancel.Text = "关闭"
        Me.btnBasicMeacCancel.UseVisualStyleBackColor = True
        '
        'btnBasicMeacSave
        '
        Me.btnBasicMeacSave.Location = New System.Drawing.Point(210, 178)
        Me.btnBasicMeacSave.Name = "btnBasicMeacSave"
        Me.btnBasicMeacSave.Size = New System.Drawing.Size(49, 23)
        Me.btnBasicMeacSave.TabIndex = 9
        Me.btnBasicMeacSave.Text = "提交"
        Me.btnBasicMeacSave.UseVisualStyleBackColor = True
        '
        'frmCondition
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(374, 205)
        Me.Controls.Add(Me.GroupBoxBasicMeac)
        Me.Controls.Add(Me.btnBasicMeacCancel)
        Me.Controls.Add(Me.btnBasicMeacSave)
        Me.Controls.Add(Me.btnBasicMeacSetNull)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCondition"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "度量值大小条件"
        Me.GroupBoxBasicMeac.ResumeLayout(False)
        Me.GroupBoxBasicMeac.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBoxBasicMeac As System.Windows.Forms.GroupBox
    Friend WithEvents btnBasicMeacCancel As System.Windows.Forms.Button
    Friend WithEvents btnBasicMeacSetNull As System.Windows.Forms.Button
    Friend WithEvents btnBasicMeacDel As System.Windows.Forms.Button
    Friend WithEvents btnBasicMeacAdd As System.Windows.Forms.Button
    Friend WithEvents btnBasicMeacSave As System.Windows.Forms.Button
    Friend WithEvents listBasicMeac As System.Windows.Forms.ListBox
    Friend WithEvents txtBasicMeacRightValue As System.Windows.Forms.TextBox
    Friend WithEvents cboBasicMeacSign As System.Windows.Forms.ComboBox
    Friend WithEvents cboBasicMeacLeftValue As System.Windows.Forms.ComboBox
    Friend WithEvents cboBasicMeac1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbbMeasure As System.Windows.Forms.ComboBox
    Friend WithEvents rb2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb1 As System.Windows.Forms.RadioButton
End Class
