<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Global.System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Naming", "CA1726")> _
Partial Class rp_addfilters
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cbexpress = New System.Windows.Forms.ComboBox()
        Me.cboperator = New System.Windows.Forms.ComboBox()
        Me.cbtype = New System.Windows.Forms.ComboBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.tbvalue = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.tbvalue1 = New System.Windows.Forms.TextBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.tbvalue2 = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "表达式："
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "运算符："
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(29, 62)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(29, 12)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "值："
        '
        'cbexpress
        '
        Me.cbexpress.FormattingEnabled = True
        Me.cbexpress.Location = New System.Drawing.Point(64, 4)
        Me.cbexpress.Name = "cbexpress"
        Me.cbexpress.Size = New System.Drawing.Size(190, 20)
        Me.cbexpress.TabIndex = 3
        '
        'cboperator
        '
        Me.cboperator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboperator.FormattingEnabled = True
        Me.cboperator.Location = New System.Drawing.Point(64, 28)
        Me.cboperator.Name = "cboperator"
        Me.cboperator.Size = New System.Drawing.Size(190, 20)
        Me.cboperator.TabIndex = 4
        '
        'cbtype
        '
        Me.cbtype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbtype.FormattingEnabled = True
        Me.cbtype.Location = New System.Drawing.Point(332, 4)
        Me.cbtype.Name = "cbtype"
        Me.cbtype.Size = New System.Drawing.Size(79, 20)
        Me.cbtype.TabIndex = 5
        '
        'Button1
        '
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button1.Location = New System.Drawing.Point(260, 2)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(45, 23)
        Me.Button1.TabIndex = 6
        Me.Button1.Text = "编辑"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'tbvalue
        '
        Me.tbvalue.Location = New System.Drawing.Point(70, 60)
        Me.tbvalue.Name = "tbvalue"
        Me.tbvalue.Size = New System.Drawing.Size(272, 21)
        Me.tbvalue.TabIndex = 7
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(357, 64)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(45, 23)
        Me.Button2.TabIndex = 8
        Me.Button2.Text = "编辑"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button3.Location = New System.Drawing.Point(124, 16)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(45, 23)
        Me.Button3.TabIndex = 10
        Me.Button3.Text = "编辑"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'tbvalue1
        '
        Me.tbvalue1.Location = New System.Drawing.Point(6, 16)
        Me.tbvalue1.Name = "tbvalue1"
        Me.tbvalue1.Size = New System.Drawing.Size(116, 21)
        Me.tbvalue1.TabIndex = 9
        '
        'Button4
        '
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button4.Location = New System.Drawing.Point(294, 16)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(45, 23)
        Me.Button4.TabIndex = 12
        Me.Button4.Text = "编辑"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'tbvalue2
        '
        Me.tbvalue2.Location = New System.Drawing.Point(177, 16)
        Me.tbvalue2.Name = "tbvalue2"
        Me.tbvalue2.Size = New System.Drawing.Size(114, 21)
        Me.tbvalue2.TabIndex = 11
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.tbvalue1)
        Me.GroupBox1.Controls.Add(Me.Button4)
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Controls.Add(Me.tbvalue2)
        Me.GroupBox1.Location = New System.Drawing.Point(58, 50)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(347, 45)
        Me.GroupBox1.TabIndex = 13
        Me.GroupBox1.TabStop = False
        '
        'rp_addfilters
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.tbvalue)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.cbtype)
        Me.Controls.Add(Me.cboperator)
        Me.Controls.Add(Me.cbexpress)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Name = "rp_addfilters"
        Me.Size = New System.Drawing.Size(414, 99)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents cbexpress As System.Windows.Forms.ComboBox
    Public WithEvents cboperator As System.Windows.Forms.ComboBox
    Public WithEvents cbtype As System.Windows.Forms.ComboBox
    Public WithEvents tbvalue As System.Windows.Forms.TextBox
    Public WithEvents tbvalue1 As System.Windows.Forms.TextBox
    Public WithEvents tbvalue2 As System.Windows.Forms.TextBox

End Class
