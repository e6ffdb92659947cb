<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmrpt_right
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

    '注意:  以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmrpt_right))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.listRight = New System.Windows.Forms.ListBox
        Me.listAll = New System.Windows.Forms.ListBox
        Me.btnDelRight = New System.Windows.Forms.Button
        Me.btnAddRight = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.txtSelUser = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.帐套选择ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.C_acctname = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripMenuItem关闭 = New System.Windows.Forms.ToolStripMenuItem
        Me.GroupBox2.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.listRight)
        Me.GroupBox2.Controls.Add(Me.listAll)
        Me.GroupBox2.Controls.Add(Me.btnDelRight)
        Me.GroupBox2.Controls.Add(Me.btnAddRight)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Location = New System.Drawing.Point(203, 27)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(423, 306)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "方案权限设置"
        '
        'listRight
        '
        Me.listRight.FormattingEnabled = True
        Me.listRight.HorizontalScrollbar = True
        Me.listRight.ItemHeight = 12
        Me.listRight.Location = New System.Drawing.Point(250, 43)
        Me.listRight.Name = "listRight"
        Me.listRight.Size = New System.Drawing.Size(154, 244)
        Me.listRight.TabIndex = 11
        '
        'listAll
        '
        Me.listAll.FormattingEnabled = True
        Me.listAll.HorizontalScrollbar = True
        Me.listAll.ItemHeight = 12
        Me.listAll.Location = New System.Drawing.Point(21, 43)
        Me.listAll.Name = "listAll"
        Me.listAll.Size = New System.Drawing.Size(154, 244)
        Me.listAll.TabIndex = 10
        '
        'btnDelRight
        '
        Me.btnDelRight.Location = New System.Drawing.Point(181, 165)
        Me.btnDelRight.Name = "btnDelRight"
        Me.btnDelRight.Size = New System.Drawing.Size(63, 23)
        Me.btnDelRight.TabIndex = 8
        Me.btnDelRight.Text = "<- 移除"
        Me.btnDelRight.UseVisualStyleBackColor = True
        '
        'btnAddRight
        '
        Me.btnAddRight.Location = New System.Drawing.Point(181, 121)
        Me.btnAddRight.Name = "btnAddRight"
        Me.btnAddRight.Size = New System.Drawing.Size(63, 23)
        Me.btnAddRight.TabIndex = 7
        Me.btnAddRight.Text = "添加 ->"
        Me.btnAddRight.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(271, 25)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(113, 12)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "已授权方案及标题："
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(19, 25)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(101, 12)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "所有方案及标题："
        '
        'TreeView1
        '
        Me.TreeView1.Location = New System.Drawing.Point(16, 60)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(171, 273)
        Me.TreeView1.TabIndex = 4
        '
        'txtSelUser
        '
        Me.txtSelUser.BackColor = System.Drawing.SystemColors.Control
        Me.txtSelUser.Location = New System.Drawing.Point(79, 33)
        Me.txtSelUser.Name = "txtSelUser"
        Me.txtSelUser.Size = New System.Drawing.Size(108, 21)
        Me.txtSelUser.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(14, 36)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 12)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "选择用户："
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.帐套选择ToolStripMenuItem, Me.C_acctname, Me.ToolStripMenuItem关闭})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(641, 24)
        Me.MenuStrip1.TabIndex = 83
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        '帐套选择ToolStripMenuItem
        '
        Me.帐套选择ToolStripMenuItem.Enabled = False
        Me.帐套选择ToolStripMenuItem.Name = "帐套选择ToolStripMenuItem"
        Me.帐套选择ToolStripMenuItem.Size = New System.Drawing.Size(65, 20)
        Me.帐套选择ToolStripMenuItem.Text = "帐套选择"
        '
        'C_acctname
        '
        Me.C_acctname.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.C_acctname.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.C_acctname.Name = "C_acctname"
        Me.C_acctname.Size = New System.Drawing.Size(123, 20)
        '
        'ToolStripMenuItem关闭
        '
        Me.ToolStripMenuItem关闭.Name = "ToolStripMenuItem关闭"
        Me.ToolStripMenuItem关闭.Size = New System.Drawing.Size(41, 20)
        Me.ToolStripMenuItem关闭.Text = "关闭"
        '
        'frmrpt_right
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(641, 345)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.txtSelUser)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TreeView1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmrpt_right"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "权限设置"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnDelRight As System.Windows.Forms.Button
    Friend WithEvents btnAddRight As System.Windows.Forms.Button
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents txtSelUser As System.Windows.Forms.TextBox
    Friend WithEvents listRight As System.Windows.Forms.ListBox
    Friend WithEvents listAll As System.Windows.Forms.ListBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents 帐套选择ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents C_acctname As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripMenuItem关闭 As System.Windows.Forms.ToolStripMenuItem
End Class
