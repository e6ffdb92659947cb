<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fbudget_data
    Inherits System.Windows.Forms.Form
#Region "Windows 窗体设计器生成的代码 "
    Public Sub New()
        MyBase.New()
        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
    End Sub
    '窗体重写 Dispose，以清理组件列表。
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer
    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fbudget_data))
        Me.duserpass = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.C_acctname = New System.Windows.Forms.ComboBox
        Me.Tdestdataname = New System.Windows.Forms.TextBox
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.Text6 = New System.Windows.Forms.TextBox
        Me.destserver = New System.Windows.Forms.TextBox
        Me.dusername = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Option1 = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me._Option1_2 = New System.Windows.Forms.RadioButton
        Me._Option1_1 = New System.Windows.Forms.RadioButton
        Me._Option1_0 = New System.Windows.Forms.RadioButton
        Me.Option2 = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me._Option2_2 = New System.Windows.Forms.RadioButton
        Me._Option2_1 = New System.Windows.Forms.RadioButton
        Me._Option2_0 = New System.Windows.Forms.RadioButton
        Me.Option3 = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me._Option3_0 = New System.Windows.Forms.RadioButton
        Me._Option3_1 = New System.Windows.Forms.RadioButton
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Command3 = New System.Windows.Forms.Button
        Me.Command2 = New System.Windows.Forms.Button
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
        Me.fdate = New System.Windows.Forms.TextBox
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.Frame4 = New System.Windows.Forms.GroupBox
        Me.Command1 = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.del = New System.Windows.Forms.Button
        Me.Command4 = New System.Windows.Forms.Button
        Me.c_ok = New System.Windows.Forms.Button
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.TreeView2 = New System.Windows.Forms.TreeView
        Me.Frame3.SuspendLayout()
        CType(Me.Option1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Option2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Option3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame2.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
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
        Me.Frame3.Location = New System.Drawing.Point(12, 12)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(569, 129)
        Me.Frame3.TabIndex = 39
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "数据仓库连接测试"
        '
        'Text6
        '
        Me.Text6.AcceptsReturn = True
        Me.Text6.Location = New System.Drawing.Point(426, 382)
        Me.Text6.Name = "Text6"
        Me.Text6.Size = New System.Drawing.Size(100, 21)
        Me.Text6.TabIndex = 12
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
        'Option1
        '
        '
        '_Option1_2
        '
        Me._Option1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.SetIndex(Me._Option1_2, CType(2, Short))
        Me._Option1_2.Location = New System.Drawing.Point(160, 24)
        Me._Option1_2.Name = "_Option1_2"
        Me._Option1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_2.Size = New System.Drawing.Size(49, 17)
        Me._Option1_2.TabIndex = 24
        Me._Option1_2.TabStop = True
        Me._Option1_2.Text = "按月"
        Me._Option1_2.UseVisualStyleBackColor = False
        '
        '_Option1_1
        '
        Me._Option1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.SetIndex(Me._Option1_1, CType(1, Short))
        Me._Option1_1.Location = New System.Drawing.Point(88, 24)
        Me._Option1_1.Name = "_Option1_1"
        Me._Option1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_1.Size = New System.Drawing.Size(49, 17)
        Me._Option1_1.TabIndex = 23
        Me._Option1_1.TabStop = True
        Me._Option1_1.Text = "按季"
        Me._Option1_1.UseVisualStyleBackColor = False
        '
        '_Option1_0
        '
        Me._Option1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_0.Checked = True
        Me._Option1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.SetIndex(Me._Option1_0, CType(0, Short))
        Me._Option1_0.Location = New System.Drawing.Point(16, 24)
        Me._Option1_0.Name = "_Option1_0"
        Me._Option1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_0.Size = New System.Drawing.Size(57, 17)
        Me._Option1_0.TabIndex = 22
        Me._Option1_0.TabStop = True
        Me._Option1_0.Text = "按年"
        Me._Option1_0.UseVisualStyleBackColor = False
        '
        'Option2
        '
        '
        '_Option2_2
        '
        Me._Option2_2.BackColor = System.Drawing.SystemColors.Control
        Me._Option2_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option2_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option2.SetIndex(Me._Option2_2, CType(2, Short))
        Me._Option2_2.Location = New System.Drawing.Point(264, 8)
        Me._Option2_2.Name = "_Option2_2"
        Me._Option2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option2_2.Size = New System.Drawing.Size(81, 17)
        Me._Option2_2.TabIndex = 20
        Me._Option2_2.TabStop = True
        Me._Option2_2.Text = "预算科目3"
        Me._Option2_2.UseVisualStyleBackColor = False
        '
        '_Option2_1
        '
        Me._Option2_1.BackColor = System.Drawing.SystemColors.Control
        Me._Option2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option2.SetIndex(Me._Option2_1, CType(1, Short))
        Me._Option2_1.Location = New System.Drawing.Point(168, 8)
        Me._Option2_1.Name = "_Option2_1"
        Me._Option2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option2_1.Size = New System.Drawing.Size(89, 17)
        Me._Option2_1.TabIndex = 19
        Me._Option2_1.TabStop = True
        Me._Option2_1.Text = "预算科目2"
        Me._Option2_1.UseVisualStyleBackColor = False
        '
        '_Option2_0
        '
        Me._Option2_0.BackColor = System.Drawing.SystemColors.Control
        Me._Option2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option2.SetIndex(Me._Option2_0, CType(0, Short))
        Me._Option2_0.Location = New System.Drawing.Point(72, 8)
        Me._Option2_0.Name = "_Option2_0"
        Me._Option2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option2_0.Size = New System.Drawing.Size(97, 17)
        Me._Option2_0.TabIndex = 18
        Me._Option2_0.Text = "预算科目1"
        Me._Option2_0.UseVisualStyleBackColor = False
        '
        'Option3
        '
        '
        '_Option3_0
        '
        Me._Option3_0.BackColor = System.Drawing.SystemColors.Control
        Me._Option3_0.Checked = True
        Me._Option3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option3.SetIndex(Me._Option3_0, CType(0, Short))
        Me._Option3_0.Location = New System.Drawing.Point(8, 32)
        Me._Option3_0.Name = "_Option3_0"
        Me._Option3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option3_0.Size = New System.Drawing.Size(57, 17)
        Me._Option3_0.TabIndex = 35
        Me._Option3_0.TabStop = True
        Me._Option3_0.Text = "预算值"
        Me._Option3_0.UseVisualStyleBackColor = False
        '
        '_Option3_1
        '
        Me._Option3_1.BackColor = System.Drawing.SystemColors.Control
        Me._Option3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option3_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option3.SetIndex(Me._Option3_1, CType(1, Short))
        Me._Option3_1.Location = New System.Drawing.Point(8, 72)
        Me._Option3_1.Name = "_Option3_1"
        Me._Option3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option3_1.Size = New System.Drawing.Size(65, 17)
        Me._Option3_1.TabIndex = 36
        Me._Option3_1.TabStop = True
        Me._Option3_1.Text = "实际值"
        Me._Option3_1.UseVisualStyleBackColor = False
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(12, 468)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(217, 17)
        Me.Label15.TabIndex = 51
        Me.Label15.Text = "     3.如果按月,则输入该月第一天"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label14.Location = New System.Drawing.Point(12, 452)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(217, 17)
        Me.Label14.TabIndex = 50
        Me.Label14.Text = "     2.如果按季,则输入该季的第一天"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(12, 436)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(225, 17)
        Me.Label12.TabIndex = 49
        Me.Label12.Text = "说明:1.如果按年,则输入该年的第一天"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(12, 508)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(57, 17)
        Me.Label11.TabIndex = 47
        Me.Label11.Text = "日期:"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(12, 156)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(113, 17)
        Me.Label13.TabIndex = 44
        Me.Label13.Text = "预算维度:"
        '
        'Command3
        '
        Me.Command3.BackColor = System.Drawing.SystemColors.Control
        Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command3.Enabled = False
        Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command3.Location = New System.Drawing.Point(148, 148)
        Me.Command3.Name = "Command3"
        Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command3.Size = New System.Drawing.Size(65, 25)
        Me.Command3.TabIndex = 54
        Me.Command3.Text = "筛选"
        Me.Command3.UseVisualStyleBackColor = False
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.SystemColors.Control
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.Enabled = False
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(236, 148)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(65, 25)
        Me.Command2.TabIndex = 53
        Me.Command2.Text = "新增记录"
        Me.Command2.UseVisualStyleBackColor = False
        '
        'MSHFlexGrid1
        '
        Me.MSHFlexGrid1.DataSource = Nothing
        Me.MSHFlexGrid1.Location = New System.Drawing.Point(260, 372)
        Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
        Me.MSHFlexGrid1.OcxState = CType(resources.GetObject("MSHFlexGrid1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSHFlexGrid1.Size = New System.Drawing.Size(417, 241)
        Me.MSHFlexGrid1.TabIndex = 52
        '
        'fdate
        '
        Me.fdate.AcceptsReturn = True
        Me.fdate.BackColor = System.Drawing.SystemColors.Window
        Me.fdate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.fdate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.fdate.Location = New System.Drawing.Point(84, 500)
        Me.fdate.MaxLength = 0
        Me.fdate.Name = "fdate"
        Me.fdate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fdate.Size = New System.Drawing.Size(153, 21)
        Me.fdate.TabIndex = 48
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me._Option1_2)
        Me.Frame2.Controls.Add(Me._Option1_1)
        Me.Frame2.Controls.Add(Me._Option1_0)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(12, 372)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(225, 57)
        Me.Frame2.TabIndex = 46
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "时间维度设置"
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me._Option3_1)
        Me.Frame4.Controls.Add(Me._Option3_0)
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(596, 20)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(81, 121)
        Me.Frame4.TabIndex = 56
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "数据类型"
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(28, 588)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(65, 25)
        Me.Command1.TabIndex = 57
        Me.Command1.Text = "刷新"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me._Option2_2)
        Me.Frame1.Controls.Add(Me._Option2_1)
        Me.Frame1.Controls.Add(Me._Option2_0)
        Me.Frame1.Enabled = False
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(324, 148)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(353, 33)
        Me.Frame1.TabIndex = 45
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "预算科目"
        '
        'del
        '
        Me.del.BackColor = System.Drawing.SystemColors.Control
        Me.del.Cursor = System.Windows.Forms.Cursors.Default
        Me.del.Enabled = False
        Me.del.ForeColor = System.Drawing.SystemColors.ControlText
        Me.del.Location = New System.Drawing.Point(132, 548)
        Me.del.Name = "del"
        Me.del.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.del.Size = New System.Drawing.Size(65, 25)
        Me.del.TabIndex = 41
        Me.del.Text = "删除"
        Me.del.UseVisualStyleBackColor = False
        '
        'Command4
        '
        Me.Command4.BackColor = System.Drawing.SystemColors.Control
        Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command4.Location = New System.Drawing.Point(132, 588)
        Me.Command4.Name = "Command4"
        Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command4.Size = New System.Drawing.Size(65, 25)
        Me.Command4.TabIndex = 42
        Me.Command4.Text = "退出"
        Me.Command4.UseVisualStyleBackColor = False
        '
        'c_ok
        '
        Me.c_ok.BackColor = System.Drawing.SystemColors.Control
        Me.c_ok.Cursor = System.Windows.Forms.Cursors.Default
        Me.c_ok.Enabled = False
        Me.c_ok.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c_ok.Location = New System.Drawing.Point(28, 548)
        Me.c_ok.Name = "c_ok"
        Me.c_ok.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.c_ok.Size = New System.Drawing.Size(65, 25)
        Me.c_ok.TabIndex = 40
        Me.c_ok.Text = "保存"
        Me.c_ok.UseVisualStyleBackColor = False
        '
        'TreeView1
        '
        Me.TreeView1.CheckBoxes = True
        Me.TreeView1.Location = New System.Drawing.Point(260, 187)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(418, 179)
        Me.TreeView1.TabIndex = 58
        '
        'TreeView2
        '
        Me.TreeView2.CheckBoxes = True
        Me.TreeView2.Location = New System.Drawing.Point(14, 187)
        Me.TreeView2.Name = "TreeView2"
        Me.TreeView2.Size = New System.Drawing.Size(240, 179)
        Me.TreeView2.TabIndex = 59
        '
        'fbudget_data
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(691, 633)
        Me.Controls.Add(Me.Text6)
        Me.Controls.Add(Me.TreeView2)
        Me.Controls.Add(Me.TreeView1)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Command3)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.fdate)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame4)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.del)
        Me.Controls.Add(Me.Command4)
        Me.Controls.Add(Me.c_ok)
        Me.Controls.Add(Me.MSHFlexGrid1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "fbudget_data"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "预算数据录入"
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        CType(Me.Option1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Option2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Option3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame2.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents duserpass As System.Windows.Forms.TextBox
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents C_acctname As System.Windows.Forms.ComboBox
    Public WithEvents Tdestdataname As System.Windows.Forms.TextBox
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents destserver As System.Windows.Forms.TextBox
    Public WithEvents dusername As System.Windows.Forms.TextBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Option1 As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents _Option1_2 As System.Windows.Forms.RadioButton
    Public WithEvents _Option1_1 As System.Windows.Forms.RadioButton
    Public WithEvents _Option1_0 As System.Windows.Forms.RadioButton
    Public WithEvents Option2 As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents _Option2_2 As System.Windows.Forms.RadioButton
    Public WithEvents _Option2_1 As System.Windows.Forms.RadioButton
    Public WithEvents _Option2_0 As System.Windows.Forms.RadioButton
    Public WithEvents Option3 As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents _Option3_0 As System.Windows.Forms.RadioButton
    Public WithEvents _Option3_1 As System.Windows.Forms.RadioButton
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Command3 As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents fdate As System.Windows.Forms.TextBox
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents del As System.Windows.Forms.Button
    Public WithEvents Command4 As System.Windows.Forms.Button
    Public WithEvents c_ok As System.Windows.Forms.Button
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents TreeView2 As System.Windows.Forms.TreeView
    Public WithEvents Text6 As System.Windows.Forms.TextBox
#End Region
End Class
