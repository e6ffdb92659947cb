<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmodiuser
    Inherits System.Windows.Forms.Form
#Region "Windows 窗体设计器生成的代码"

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ' Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fmodiuser))
        Me.Tdestdataname = New System.Windows.Forms.TextBox
        Me.destserver = New System.Windows.Forms.TextBox
        Me.dusername = New System.Windows.Forms.TextBox
        Me.C_acctname = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.duserpass = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.sale0 = New System.Windows.Forms.CheckBox
        Me.b5 = New System.Windows.Forms.Button
        Me.realname = New System.Windows.Forms.TextBox
        Me.Command1 = New System.Windows.Forms.Button
        Me.Command4 = New System.Windows.Forms.Button
        Me.inventory0 = New System.Windows.Forms.CheckBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.username = New System.Windows.Forms.TextBox
        Me.b3 = New System.Windows.Forms.Button
        Me.b4 = New System.Windows.Forms.Button
        Me.s_username = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.Frame3.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Tdestdataname
        '
        Me.Tdestdataname.AcceptsReturn = True
        Me.Tdestdataname.BackColor = System.Drawing.SystemColors.Window
        Me.Tdestdataname.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Tdestdataname.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Tdestdataname.Location = New System.Drawing.Point(224, 8)
        Me.Tdestdataname.MaxLength = 0
        Me.Tdestdataname.Name = "Tdestdataname"
        Me.Tdestdataname.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Tdestdataname.Size = New System.Drawing.Size(161, 21)
        Me.Tdestdataname.TabIndex = 5
        Me.Tdestdataname.Visible = False
        '
        'destserver
        '
        Me.destserver.AcceptsReturn = True
        Me.destserver.BackColor = System.Drawing.SystemColors.Window
        Me.destserver.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.destserver.ForeColor = System.Drawing.SystemColors.WindowText
        Me.destserver.Location = New System.Drawing.Point(120, 40)
        Me.destserver.MaxLength = 0
        Me.destserver.Name = "destserver"
        Me.destserver.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.destserver.Size = New System.Drawing.Size(161, 21)
        Me.destserver.TabIndex = 4
        '
        'dusername
        '
        Me.dusername.AcceptsReturn = True
        Me.dusername.BackColor = System.Drawing.SystemColors.Window
        Me.dusername.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.dusername.Enabled = False
        Me.dusername.ForeColor = System.Drawing.SystemColors.WindowText
        Me.dusername.Location = New System.Drawing.Point(120, 80)
        Me.dusername.MaxLength = 0
        Me.dusername.Name = "dusername"
        Me.dusername.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.dusername.Size = New System.Drawing.Size(161, 21)
        Me.dusername.TabIndex = 3
        Me.dusername.Text = "sa"
        '
        'C_acctname
        '
        Me.C_acctname.BackColor = System.Drawing.SystemColors.Window
        Me.C_acctname.Cursor = System.Windows.Forms.Cursors.Default
        Me.C_acctname.ForeColor = System.Drawing.SystemColors.WindowText
        Me.C_acctname.Location = New System.Drawing.Point(384, 80)
        Me.C_acctname.Name = "C_acctname"
        Me.C_acctname.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.C_acctname.Size = New System.Drawing.Size(161, 20)
        Me.C_acctname.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(24, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(57, 17)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "用户名："
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(24, 32)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(73, 25)
        Me.Label12.TabIndex = 14
        Me.Label12.Text = "用户列表："
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.C_acctname)
        Me.Frame3.Controls.Add(Me.Tdestdataname)
        Me.Frame3.Controls.Add(Me.destserver)
        Me.Frame3.Controls.Add(Me.dusername)
        Me.Frame3.Controls.Add(Me.duserpass)
        Me.Frame3.Controls.Add(Me.Label9)
        Me.Frame3.Controls.Add(Me.Label10)
        Me.Frame3.Controls.Add(Me.Label5)
        Me.Frame3.Controls.Add(Me.Label6)
        Me.Frame3.Controls.Add(Me.Label7)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(21, 12)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(585, 129)
        Me.Frame3.TabIndex = 17
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "数据仓库连接测试"
        '
        'duserpass
        '
        Me.duserpass.AcceptsReturn = True
        Me.duserpass.BackColor = System.Drawing.SystemColors.Window
        Me.duserpass.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.duserpass.ForeColor = System.Drawing.SystemColors.WindowText
        Me.duserpass.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.duserpass.Location = New System.Drawing.Point(384, 40)
        Me.duserpass.MaxLength = 0
        Me.duserpass.Name = "duserpass"
        Me.duserpass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.duserpass.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.duserpass.Size = New System.Drawing.Size(161, 21)
        Me.duserpass.TabIndex = 2
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(296, 80)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(73, 25)
        Me.Label9.TabIndex = 11
        Me.Label9.Text = "帐套名称："
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(136, 8)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(89, 25)
        Me.Label10.TabIndex = 10
        Me.Label10.Text = "数据仓库名称："
        Me.Label10.Visible = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(296, 48)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(81, 25)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "密码："
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(24, 88)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(81, 25)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "用户名："
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(24, 48)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(81, 25)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "服务器名称："
        '
        'sale0
        '
        Me.sale0.BackColor = System.Drawing.SystemColors.Control
        Me.sale0.Cursor = System.Windows.Forms.Cursors.Default
        Me.sale0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.sale0.Location = New System.Drawing.Point(176, 168)
        Me.sale0.Name = "sale0"
        Me.sale0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.sale0.Size = New System.Drawing.Size(113, 25)
        Me.sale0.TabIndex = 23
        Me.sale0.Text = "成本利润查看"
        Me.sale0.UseVisualStyleBackColor = False
        '
        'b5
        '
        Me.b5.BackColor = System.Drawing.SystemColors.Control
        Me.b5.Cursor = System.Windows.Forms.Cursors.Default
        Me.b5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.b5.Location = New System.Drawing.Point(40, 256)
        Me.b5.Name = "b5"
        Me.b5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.b5.Size = New System.Drawing.Size(81, 25)
        Me.b5.TabIndex = 22
        Me.b5.Text = "删除"
        Me.b5.UseVisualStyleBackColor = False
        '
        'realname
        '
        Me.realname.AcceptsReturn = True
        Me.realname.BackColor = System.Drawing.SystemColors.Window
        Me.realname.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.realname.ForeColor = System.Drawing.SystemColors.WindowText
        Me.realname.Location = New System.Drawing.Point(96, 88)
        Me.realname.MaxLength = 0
        Me.realname.Name = "realname"
        Me.realname.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.realname.Size = New System.Drawing.Size(169, 21)
        Me.realname.TabIndex = 21
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(40, 136)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(81, 25)
        Me.Command1.TabIndex = 26
        Me.Command1.Text = "同步NT用户"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'Command4
        '
        Me.Command4.BackColor = System.Drawing.SystemColors.Control
        Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command4.Location = New System.Drawing.Point(40, 287)
        Me.Command4.Name = "Command4"
        Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command4.Size = New System.Drawing.Size(81, 25)
        Me.Command4.TabIndex = 19
        Me.Command4.Text = "退出"
        Me.Command4.UseVisualStyleBackColor = False
        '
        'inventory0
        '
        Me.inventory0.BackColor = System.Drawing.SystemColors.Control
        Me.inventory0.Cursor = System.Windows.Forms.Cursors.Default
        Me.inventory0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.inventory0.Location = New System.Drawing.Point(176, 200)
        Me.inventory0.Name = "inventory0"
        Me.inventory0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.inventory0.Size = New System.Drawing.Size(121, 17)
        Me.inventory0.TabIndex = 24
        Me.inventory0.Text = "库存成本查看"
        Me.inventory0.UseVisualStyleBackColor = False
        '
        'username
        '
        Me.username.AcceptsReturn = True
        Me.username.BackColor = System.Drawing.SystemColors.Window
        Me.username.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.username.ForeColor = System.Drawing.SystemColors.WindowText
        Me.username.Location = New System.Drawing.Point(96, 56)
        Me.username.MaxLength = 0
        Me.username.Name = "username"
        Me.username.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.username.Size = New System.Drawing.Size(169, 21)
        Me.username.TabIndex = 18
        '
        'b3
        '
        Me.b3.BackColor = System.Drawing.SystemColors.Control
        Me.b3.Cursor = System.Windows.Forms.Cursors.Default
        Me.b3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.b3.Location = New System.Drawing.Point(40, 216)
        Me.b3.Name = "b3"
        Me.b3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.b3.Size = New System.Drawing.Size(81, 25)
        Me.b3.TabIndex = 17
        Me.b3.Text = "修改"
        Me.b3.UseVisualStyleBackColor = False
        '
        'b4
        '
        Me.b4.BackColor = System.Drawing.SystemColors.Control
        Me.b4.Cursor = System.Windows.Forms.Cursors.Default
        Me.b4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.b4.Location = New System.Drawing.Point(40, 176)
        Me.b4.Name = "b4"
        Me.b4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.b4.Size = New System.Drawing.Size(81, 25)
        Me.b4.TabIndex = 16
        Me.b4.Text = "新增"
        Me.b4.UseVisualStyleBackColor = False
        '
        's_username
        '
        Me.s_username.BackColor = System.Drawing.SystemColors.Window
        Me.s_username.Cursor = System.Windows.Forms.Cursors.Default
        Me.s_username.ForeColor = System.Drawing.SystemColors.WindowText
        Me.s_username.Location = New System.Drawing.Point(96, 32)
        Me.s_username.Name = "s_username"
        Me.s_username.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.s_username.Size = New System.Drawing.Size(169, 20)
        Me.s_username.TabIndex = 13
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(160, 136)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(121, 25)
        Me.Label3.TabIndex = 25
        Me.Label3.Text = "明细数据查看权限："
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(24, 96)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(65, 17)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "真实姓名："
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.Command1)
        Me.Frame1.Controls.Add(Me.inventory0)
        Me.Frame1.Controls.Add(Me.Command4)
        Me.Frame1.Controls.Add(Me.sale0)
        Me.Frame1.Controls.Add(Me.b5)
        Me.Frame1.Controls.Add(Me.realname)
        Me.Frame1.Controls.Add(Me.username)
        Me.Frame1.Controls.Add(Me.b3)
        Me.Frame1.Controls.Add(Me.b4)
        Me.Frame1.Controls.Add(Me.s_username)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Controls.Add(Me.Label12)
        Me.Frame1.Enabled = False
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(21, 148)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(321, 337)
        Me.Frame1.TabIndex = 18
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "用户及菜单授权管理"
        '
        'TreeView1
        '
        Me.TreeView1.CheckBoxes = True
        Me.TreeView1.Location = New System.Drawing.Point(355, 148)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(251, 337)
        Me.TreeView1.TabIndex = 20
        '
        'fmodiuser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(623, 516)
        Me.Controls.Add(Me.TreeView1)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Frame1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "fmodiuser"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "用户管理"
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Tdestdataname As System.Windows.Forms.TextBox
    Public WithEvents destserver As System.Windows.Forms.TextBox
    Public WithEvents dusername As System.Windows.Forms.TextBox
    Public WithEvents C_acctname As System.Windows.Forms.ComboBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents duserpass As System.Windows.Forms.TextBox
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents sale0 As System.Windows.Forms.CheckBox
    Public WithEvents b5 As System.Windows.Forms.Button
    Public WithEvents realname As System.Windows.Forms.TextBox
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Command4 As System.Windows.Forms.Button
    Public WithEvents inventory0 As System.Windows.Forms.CheckBox
    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents username As System.Windows.Forms.TextBox
    Public WithEvents b3 As System.Windows.Forms.Button
    Public WithEvents b4 As System.Windows.Forms.Button
    Public WithEvents s_username As System.Windows.Forms.ComboBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
#End Region
End Class
