<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fperiod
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

    '注意：以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fperiod))
        Me._Option1_7 = New System.Windows.Forms.RadioButton
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me._Option1_6 = New System.Windows.Forms.RadioButton
        Me._Option1_5 = New System.Windows.Forms.RadioButton
        Me._Option1_4 = New System.Windows.Forms.RadioButton
        Me._Option1_3 = New System.Windows.Forms.RadioButton
        Me._Option1_2 = New System.Windows.Forms.RadioButton
        Me._Option1_1 = New System.Windows.Forms.RadioButton
        Me._Option1_0 = New System.Windows.Forms.RadioButton
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.C_brname = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Option1 = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.Tdataname = New System.Windows.Forms.TextBox
        Me.Tpassword = New System.Windows.Forms.TextBox
        Me.Tusername = New System.Windows.Forms.TextBox
        Me.Tservername = New System.Windows.Forms.TextBox
        Me.C_acctname = New System.Windows.Forms.ComboBox
        Me.Tdestdataname = New System.Windows.Forms.TextBox
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.destserver = New System.Windows.Forms.TextBox
        Me.dusername = New System.Windows.Forms.TextBox
        Me.duserpass = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.b_del = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CancelButton_Renamed = New System.Windows.Forms.Button
        Me.Frame2.SuspendLayout()
        CType(Me.Option1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.SuspendLayout()
        '
        '_Option1_7
        '
        Me._Option1_7.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.SetIndex(Me._Option1_7, CType(7, Short))
        Me._Option1_7.Location = New System.Drawing.Point(568, 24)
        Me._Option1_7.Name = "_Option1_7"
        Me._Option1_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_7.Size = New System.Drawing.Size(65, 17)
        Me._Option1_7.TabIndex = 16
        Me._Option1_7.TabStop = True
        Me._Option1_7.Text = "不刷新"
        Me._Option1_7.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me._Option1_7)
        Me.Frame2.Controls.Add(Me._Option1_6)
        Me.Frame2.Controls.Add(Me._Option1_5)
        Me.Frame2.Controls.Add(Me._Option1_4)
        Me.Frame2.Controls.Add(Me._Option1_3)
        Me.Frame2.Controls.Add(Me._Option1_2)
        Me.Frame2.Controls.Add(Me._Option1_1)
        Me.Frame2.Controls.Add(Me._Option1_0)
        Me.Frame2.Controls.Add(Me.Label11)
        Me.Frame2.Controls.Add(Me.Label1)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(17, 281)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(681, 161)
        Me.Frame2.TabIndex = 39
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "增量更新周期设置"
        '
        '_Option1_6
        '
        Me._Option1_6.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.SetIndex(Me._Option1_6, CType(6, Short))
        Me._Option1_6.Location = New System.Drawing.Point(496, 24)
        Me._Option1_6.Name = "_Option1_6"
        Me._Option1_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_6.Size = New System.Drawing.Size(49, 17)
        Me._Option1_6.TabIndex = 15
        Me._Option1_6.TabStop = True
        Me._Option1_6.Text = "完整"
        Me._Option1_6.UseVisualStyleBackColor = False
        '
        '_Option1_5
        '
        Me._Option1_5.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.SetIndex(Me._Option1_5, CType(5, Short))
        Me._Option1_5.Location = New System.Drawing.Point(416, 24)
        Me._Option1_5.Name = "_Option1_5"
        Me._Option1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_5.Size = New System.Drawing.Size(65, 17)
        Me._Option1_5.TabIndex = 14
        Me._Option1_5.TabStop = True
        Me._Option1_5.Text = "12个月"
        Me._Option1_5.UseVisualStyleBackColor = False
        '
        '_Option1_4
        '
        Me._Option1_4.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.SetIndex(Me._Option1_4, CType(4, Short))
        Me._Option1_4.Location = New System.Drawing.Point(336, 24)
        Me._Option1_4.Name = "_Option1_4"
        Me._Option1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_4.Size = New System.Drawing.Size(57, 20)
        Me._Option1_4.TabIndex = 13
        Me._Option1_4.TabStop = True
        Me._Option1_4.Text = "6个月"
        Me._Option1_4.UseVisualStyleBackColor = False
        '
        '_Option1_3
        '
        Me._Option1_3.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.SetIndex(Me._Option1_3, CType(3, Short))
        Me._Option1_3.Location = New System.Drawing.Point(256, 24)
        Me._Option1_3.Name = "_Option1_3"
        Me._Option1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_3.Size = New System.Drawing.Size(57, 20)
        Me._Option1_3.TabIndex = 12
        Me._Option1_3.TabStop = True
        Me._Option1_3.Text = "3个月"
        Me._Option1_3.UseVisualStyleBackColor = False
        '
        '_Option1_2
        '
        Me._Option1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.SetIndex(Me._Option1_2, CType(2, Short))
        Me._Option1_2.Location = New System.Drawing.Point(176, 24)
        Me._Option1_2.Name = "_Option1_2"
        Me._Option1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_2.Size = New System.Drawing.Size(57, 17)
        Me._Option1_2.TabIndex = 11
        Me._Option1_2.TabStop = True
        Me._Option1_2.Text = "2个月"
        Me._Option1_2.UseVisualStyleBackColor = False
        '
        '_Option1_1
        '
        Me._Option1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.SetIndex(Me._Option1_1, CType(1, Short))
        Me._Option1_1.Location = New System.Drawing.Point(96, 24)
        Me._Option1_1.Name = "_Option1_1"
        Me._Option1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_1.Size = New System.Drawing.Size(57, 20)
        Me._Option1_1.TabIndex = 10
        Me._Option1_1.TabStop = True
        Me._Option1_1.Text = "1个月"
        Me._Option1_1.UseVisualStyleBackColor = False
        '
        '_Option1_0
        '
        Me._Option1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.SetIndex(Me._Option1_0, CType(0, Short))
        Me._Option1_0.Location = New System.Drawing.Point(16, 24)
        Me._Option1_0.Name = "_Option1_0"
        Me._Option1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_0.Size = New System.Drawing.Size(57, 20)
        Me._Option1_0.TabIndex = 9
        Me._Option1_0.TabStop = True
        Me._Option1_0.Text = "0个月"
        Me._Option1_0.UseVisualStyleBackColor = False
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.Color.Red
        Me.Label11.Location = New System.Drawing.Point(14, 101)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(650, 41)
        Me.Label11.TabIndex = 32
        Me.Label11.Text = "设置技巧：如当前日期为6月10号，5月份已经结帐，则选择""0个月""即可；如果5月份未结帐，则选择""1个月""；如果曾经反结帐到4月份，修改过4月" & _
            "份的单据，则选择""2个月""；如果发生过一些复杂的情况，想全部重新生成数据仓库，则选择""完整""！建议一般情况下采取系统默认值:1个月!"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(16, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(648, 49)
        Me.Label1.TabIndex = 31
        Me.Label1.Text = "提示：系统会根据你所设置的周期，在当前日期的基础上减去周期月份的第一天进行增量更新，如当前日期为6月10号，选择0个月，则从当月的1号即6月1日开始增量更新，" & _
            "如选择3个月，则从3月1日起增量更新，如选择完整，则系统会重新完整地更新一遍数据仓库。请根据实际情况进行合理设置，特别是当发生过反结帐时，为保证数据准确，请谨慎设置！"
        '
        'C_brname
        '
        Me.C_brname.BackColor = System.Drawing.SystemColors.Window
        Me.C_brname.Cursor = System.Windows.Forms.Cursors.Default
        Me.C_brname.ForeColor = System.Drawing.SystemColors.WindowText
        Me.C_brname.Location = New System.Drawing.Point(120, 32)
        Me.C_brname.Name = "C_brname"
        Me.C_brname.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.C_brname.Size = New System.Drawing.Size(177, 20)
        Me.C_brname.TabIndex = 33
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(24, 40)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(65, 25)
        Me.Label12.TabIndex = 34
        Me.Label12.Text = "机构名称："
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(24, 208)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(97, 25)
        Me.Label8.TabIndex = 23
        Me.Label8.Text = "数据库实体："
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(24, 160)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(81, 25)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "密码："
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(24, 120)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(81, 25)
        Me.Label6.TabIndex = 21
        Me.Label6.Text = "用户名："
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(24, 80)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(81, 25)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "服务器名称："
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.C_brname)
        Me.Frame1.Controls.Add(Me.Label12)
        Me.Frame1.Controls.Add(Me.Label8)
        Me.Frame1.Controls.Add(Me.Label7)
        Me.Frame1.Controls.Add(Me.Tdataname)
        Me.Frame1.Controls.Add(Me.Label6)
        Me.Frame1.Controls.Add(Me.Tpassword)
        Me.Frame1.Controls.Add(Me.Tusername)
        Me.Frame1.Controls.Add(Me.Label5)
        Me.Frame1.Controls.Add(Me.Tservername)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(352, 9)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(329, 257)
        Me.Frame1.TabIndex = 36
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "数据源"
        '
        'Tdataname
        '
        Me.Tdataname.AcceptsReturn = True
        Me.Tdataname.BackColor = System.Drawing.SystemColors.Window
        Me.Tdataname.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Tdataname.Enabled = False
        Me.Tdataname.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Tdataname.Location = New System.Drawing.Point(120, 205)
        Me.Tdataname.MaxLength = 0
        Me.Tdataname.Name = "Tdataname"
        Me.Tdataname.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Tdataname.Size = New System.Drawing.Size(185, 21)
        Me.Tdataname.TabIndex = 34
        '
        'Tpassword
        '
        Me.Tpassword.AcceptsReturn = True
        Me.Tpassword.BackColor = System.Drawing.SystemColors.Window
        Me.Tpassword.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Tpassword.Enabled = False
        Me.Tpassword.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Tpassword.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.Tpassword.Location = New System.Drawing.Point(120, 157)
        Me.Tpassword.MaxLength = 0
        Me.Tpassword.Name = "Tpassword"
        Me.Tpassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.Tpassword.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Tpassword.Size = New System.Drawing.Size(185, 21)
        Me.Tpassword.TabIndex = 33
        '
        'Tusername
        '
        Me.Tusername.AcceptsReturn = True
        Me.Tusername.BackColor = System.Drawing.SystemColors.Window
        Me.Tusername.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Tusername.Enabled = False
        Me.Tusername.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Tusername.Location = New System.Drawing.Point(120, 117)
        Me.Tusername.MaxLength = 0
        Me.Tusername.Name = "Tusername"
        Me.Tusername.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Tusername.Size = New System.Drawing.Size(185, 21)
        Me.Tusername.TabIndex = 32
        Me.Tusername.Text = "sa"
        '
        'Tservername
        '
        Me.Tservername.AcceptsReturn = True
        Me.Tservername.BackColor = System.Drawing.SystemColors.Window
        Me.Tservername.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Tservername.Enabled = False
        Me.Tservername.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Tservername.Location = New System.Drawing.Point(120, 77)
        Me.Tservername.MaxLength = 0
        Me.Tservername.Name = "Tservername"
        Me.Tservername.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Tservername.Size = New System.Drawing.Size(185, 21)
        Me.Tservername.TabIndex = 31
        '
        'C_acctname
        '
        Me.C_acctname.BackColor = System.Drawing.SystemColors.Window
        Me.C_acctname.Cursor = System.Windows.Forms.Cursors.Default
        Me.C_acctname.ForeColor = System.Drawing.SystemColors.WindowText
        Me.C_acctname.Location = New System.Drawing.Point(136, 160)
        Me.C_acctname.Name = "C_acctname"
        Me.C_acctname.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.C_acctname.Size = New System.Drawing.Size(161, 20)
        Me.C_acctname.TabIndex = 3
        '
        'Tdestdataname
        '
        Me.Tdestdataname.AcceptsReturn = True
        Me.Tdestdataname.BackColor = System.Drawing.SystemColors.Window
        Me.Tdestdataname.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Tdestdataname.Enabled = False
        Me.Tdestdataname.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Tdestdataname.Location = New System.Drawing.Point(136, 205)
        Me.Tdestdataname.MaxLength = 0
        Me.Tdestdataname.Name = "Tdestdataname"
        Me.Tdestdataname.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Tdestdataname.Size = New System.Drawing.Size(161, 21)
        Me.Tdestdataname.TabIndex = 4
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
        Me.Frame3.Controls.Add(Me.Label2)
        Me.Frame3.Controls.Add(Me.Label3)
        Me.Frame3.Controls.Add(Me.Label4)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(17, 9)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(329, 257)
        Me.Frame3.TabIndex = 38
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "数据仓库连接测试"
        '
        'destserver
        '
        Me.destserver.AcceptsReturn = True
        Me.destserver.BackColor = System.Drawing.SystemColors.Window
        Me.destserver.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.destserver.ForeColor = System.Drawing.SystemColors.WindowText
        Me.destserver.Location = New System.Drawing.Point(136, 32)
        Me.destserver.MaxLength = 0
        Me.destserver.Name = "destserver"
        Me.destserver.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.destserver.Size = New System.Drawing.Size(161, 21)
        Me.destserver.TabIndex = 0
        '
        'dusername
        '
        Me.dusername.AcceptsReturn = True
        Me.dusername.BackColor = System.Drawing.SystemColors.Window
        Me.dusername.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.dusername.Enabled = False
        Me.dusername.ForeColor = System.Drawing.SystemColors.WindowText
        Me.dusername.Location = New System.Drawing.Point(136, 74)
        Me.dusername.MaxLength = 0
        Me.dusername.Name = "dusername"
        Me.dusername.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.dusername.Size = New System.Drawing.Size(161, 21)
        Me.dusername.TabIndex = 1
        Me.dusername.Text = "sa"
        '
        'duserpass
        '
        Me.duserpass.AcceptsReturn = True
        Me.duserpass.BackColor = System.Drawing.SystemColors.Window
        Me.duserpass.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.duserpass.ForeColor = System.Drawing.SystemColors.WindowText
        Me.duserpass.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.duserpass.Location = New System.Drawing.Point(136, 117)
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
        Me.Label9.Location = New System.Drawing.Point(32, 163)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(73, 25)
        Me.Label9.TabIndex = 29
        Me.Label9.Text = "帐套名称："
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(24, 205)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(89, 25)
        Me.Label10.TabIndex = 28
        Me.Label10.Text = "数据仓库名称："
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(40, 120)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(81, 25)
        Me.Label2.TabIndex = 27
        Me.Label2.Text = "密码："
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(32, 77)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(81, 25)
        Me.Label3.TabIndex = 26
        Me.Label3.Text = "用户名："
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(32, 35)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(81, 25)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "服务器名称："
        '
        'b_del
        '
        Me.b_del.BackColor = System.Drawing.SystemColors.Control
        Me.b_del.Cursor = System.Windows.Forms.Cursors.Default
        Me.b_del.ForeColor = System.Drawing.SystemColors.ControlText
        Me.b_del.Location = New System.Drawing.Point(233, 457)
        Me.b_del.Name = "b_del"
        Me.b_del.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.b_del.Size = New System.Drawing.Size(81, 25)
        Me.b_del.TabIndex = 35
        Me.b_del.Text = "设置"
        Me.b_del.UseVisualStyleBackColor = False
        '
        'CancelButton_Renamed
        '
        Me.CancelButton_Renamed.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton_Renamed.Cursor = System.Windows.Forms.Cursors.Default
        Me.CancelButton_Renamed.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton_Renamed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CancelButton_Renamed.Location = New System.Drawing.Point(401, 457)
        Me.CancelButton_Renamed.Name = "CancelButton_Renamed"
        Me.CancelButton_Renamed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CancelButton_Renamed.Size = New System.Drawing.Size(81, 25)
        Me.CancelButton_Renamed.TabIndex = 37
        Me.CancelButton_Renamed.Text = "退出"
        Me.CancelButton_Renamed.UseVisualStyleBackColor = False
        '
        'fperiod
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(715, 503)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.b_del)
        Me.Controls.Add(Me.CancelButton_Renamed)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "fperiod"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "数据仓库增量更新设置"
        Me.Frame2.ResumeLayout(False)
        CType(Me.Option1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents _Option1_7 As System.Windows.Forms.RadioButton
    Public WithEvents Option1 As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents _Option1_6 As System.Windows.Forms.RadioButton
    Public WithEvents _Option1_5 As System.Windows.Forms.RadioButton
    Public WithEvents _Option1_4 As System.Windows.Forms.RadioButton
    Public WithEvents _Option1_3 As System.Windows.Forms.RadioButton
    Public WithEvents _Option1_2 As System.Windows.Forms.RadioButton
    Public WithEvents _Option1_1 As System.Windows.Forms.RadioButton
    Public WithEvents _Option1_0 As System.Windows.Forms.RadioButton
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents C_brname As System.Windows.Forms.ComboBox
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents C_acctname As System.Windows.Forms.ComboBox
    Public WithEvents Tdestdataname As System.Windows.Forms.TextBox
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents destserver As System.Windows.Forms.TextBox
    Public WithEvents dusername As System.Windows.Forms.TextBox
    Public WithEvents duserpass As System.Windows.Forms.TextBox
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents b_del As System.Windows.Forms.Button
    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents Tdataname As System.Windows.Forms.TextBox
    Public WithEvents Tpassword As System.Windows.Forms.TextBox
    Public WithEvents Tusername As System.Windows.Forms.TextBox
    Public WithEvents Tservername As System.Windows.Forms.TextBox
    Public WithEvents CancelButton_Renamed As System.Windows.Forms.Button
End Class
