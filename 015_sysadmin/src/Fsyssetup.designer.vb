Partial Class Fsyssetup
    Inherits System.Windows.Forms.Form
#Region "Windows 窗体设计器生成的代码 "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Command14 = New System.Windows.Forms.Button()
        Me._Option7_1 = New System.Windows.Forms.RadioButton()
        Me.csubstock = New System.Windows.Forms.CheckBox()
        Me.ctracechange = New System.Windows.Forms.CheckBox()
        Me.cincluderedout = New System.Windows.Forms.CheckBox()
        Me.ctracebatchno = New System.Windows.Forms.CheckBox()
        Me._Option7_0 = New System.Windows.Forms.RadioButton()
        Me.Command8 = New System.Windows.Forms.Button()
        Me.Command9 = New System.Windows.Forms.Button()
        Me.Frame12 = New System.Windows.Forms.GroupBox()
        Me.Text10 = New System.Windows.Forms.TextBox()
        Me.Text9 = New System.Windows.Forms.TextBox()
        Me.Text8 = New System.Windows.Forms.TextBox()
        Me.Text7 = New System.Windows.Forms.TextBox()
        Me.Text6 = New System.Windows.Forms.TextBox()
        Me.Text5 = New System.Windows.Forms.TextBox()
        Me.Text4 = New System.Windows.Forms.TextBox()
        Me.Text3 = New System.Windows.Forms.TextBox()
        Me.Text2 = New System.Windows.Forms.TextBox()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Line2 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Line1 = New System.Windows.Forms.Label()
        Me._Label16_0 = New System.Windows.Forms.Label()
        Me._Option9_0 = New System.Windows.Forms.RadioButton()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Option1 = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(components)
        Me._Option1_0 = New System.Windows.Forms.RadioButton()
        Me._Option1_1 = New System.Windows.Forms.RadioButton()
        Me._Option1_2 = New System.Windows.Forms.RadioButton()
        Me._Option1_3 = New System.Windows.Forms.RadioButton()
        Me._Option1_4 = New System.Windows.Forms.RadioButton()
        Me.Label16 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(components)
        Me.Command16 = New System.Windows.Forms.Button()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Frame14 = New System.Windows.Forms.GroupBox()
        Me._Option9_1 = New System.Windows.Forms.RadioButton()
        Me.Option7 = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(components)
        Me.Option6 = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(components)
        Me._Option6_1 = New System.Windows.Forms.RadioButton()
        Me._Option6_0 = New System.Windows.Forms.RadioButton()
        Me.Option9 = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(components)
        Me.Option8 = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(components)
        Me._Option8_0 = New System.Windows.Forms.RadioButton()
        Me._Option8_1 = New System.Windows.Forms.RadioButton()
        Me.Option3 = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(components)
        Me._Option3_0 = New System.Windows.Forms.RadioButton()
        Me._Option3_1 = New System.Windows.Forms.RadioButton()
        Me.Option2 = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(components)
        Me._Option2_1 = New System.Windows.Forms.RadioButton()
        Me._Option2_0 = New System.Windows.Forms.RadioButton()
        Me.Option5 = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(components)
        Me._Option5_1 = New System.Windows.Forms.RadioButton()
        Me._Option5_0 = New System.Windows.Forms.RadioButton()
        Me.Option4 = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(components)
        Me._Option4_0 = New System.Windows.Forms.RadioButton()
        Me._Option4_1 = New System.Windows.Forms.RadioButton()
        Me.Command15 = New System.Windows.Forms.Button()
        Me.Tenddate = New System.Windows.Forms.TextBox()
        Me.C_brname = New System.Windows.Forms.ComboBox()
        Me.Command11 = New System.Windows.Forms.Button()
        Me.Tstartdate = New System.Windows.Forms.TextBox()
        Me._SSTab1_TabPage2 = New System.Windows.Forms.TabPage()
        Me.Frame10 = New System.Windows.Forms.GroupBox()
        Me.Command12 = New System.Windows.Forms.Button()
        Me.Cdataname = New System.Windows.Forms.ComboBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me._SSTab1_TabPage3 = New System.Windows.Forms.TabPage()
        Me.Frame13 = New System.Windows.Forms.GroupBox()
        Me.Text11 = New System.Windows.Forms.TextBox()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.maxheight = New System.Windows.Forms.TextBox()
        Me.curdate = New System.Windows.Forms.TextBox()
        Me.Command5 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.maxwidth = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.duserpass = New System.Windows.Forms.TextBox()
        Me.dusername = New System.Windows.Forms.TextBox()
        Me.destserver = New System.Windows.Forms.TextBox()
        Me.Tdestdataname = New System.Windows.Forms.TextBox()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Text13 = New System.Windows.Forms.TextBox()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.C_acctname = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.SSTab1 = New System.Windows.Forms.TabControl()
        Me._SSTab1_TabPage0 = New System.Windows.Forms.TabPage()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Frame6 = New System.Windows.Forms.GroupBox()
        Me.Command6 = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Frame7 = New System.Windows.Forms.GroupBox()
        Me.Command7 = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Frame9 = New System.Windows.Forms.GroupBox()
        Me.Command10 = New System.Windows.Forms.Button()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me.Frame11 = New System.Windows.Forms.GroupBox()
        Me.Command13 = New System.Windows.Forms.Button()
        Me.Label27 = New System.Windows.Forms.Label()
        Me._SSTab1_TabPage1 = New System.Windows.Forms.TabPage()
        Me.Line3 = New System.Windows.Forms.Label()
        Me.Frame8 = New System.Windows.Forms.GroupBox()
        Me.Text12 = New System.Windows.Forms.TextBox()
        Me.Frame12.SuspendLayout()
        CType(Me.Option1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label16, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame14.SuspendLayout()
        CType(Me.Option7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Option6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Option9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Option8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Option3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Option2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Option5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Option4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._SSTab1_TabPage2.SuspendLayout()
        Me.Frame10.SuspendLayout()
        Me._SSTab1_TabPage3.SuspendLayout()
        Me.Frame13.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.SSTab1.SuspendLayout()
        Me._SSTab1_TabPage0.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.Frame6.SuspendLayout()
        Me.Frame7.SuspendLayout()
        Me.Frame9.SuspendLayout()
        Me.Frame11.SuspendLayout()
        Me._SSTab1_TabPage1.SuspendLayout()
        Me.Frame8.SuspendLayout()
        Me.SuspendLayout()
        '
        'Command14
        '
        Me.Command14.BackColor = System.Drawing.SystemColors.Control
        Me.Command14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command14.Location = New System.Drawing.Point(464, 24)
        Me.Command14.Name = "Command14"
        Me.Command14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command14.Size = New System.Drawing.Size(65, 25)
        Me.Command14.TabIndex = 104
        Me.Command14.Text = "设置"
        Me.Command14.UseVisualStyleBackColor = False
        '
        '_Option7_1
        '
        Me._Option7_1.BackColor = System.Drawing.SystemColors.Control
        Me._Option7_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option7_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option7.SetIndex(Me._Option7_1, CType(1, Short))
        Me._Option7_1.Location = New System.Drawing.Point(280, 24)
        Me._Option7_1.Name = "_Option7_1"
        Me._Option7_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option7_1.Size = New System.Drawing.Size(177, 25)
        Me._Option7_1.TabIndex = 103
        Me._Option7_1.TabStop = True
        Me._Option7_1.Text = "入库日期+供应商信用期限"
        Me._Option7_1.UseVisualStyleBackColor = False
        '
        'csubstock
        '
        Me.csubstock.BackColor = System.Drawing.SystemColors.Control
        Me.csubstock.Cursor = System.Windows.Forms.Cursors.Default
        Me.csubstock.ForeColor = System.Drawing.SystemColors.ControlText
        Me.csubstock.Location = New System.Drawing.Point(408, 72)
        Me.csubstock.Name = "csubstock"
        Me.csubstock.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.csubstock.Size = New System.Drawing.Size(129, 25)
        Me.csubstock.TabIndex = 74
        Me.csubstock.Text = "是否分仓计算库龄"
        Me.csubstock.UseVisualStyleBackColor = False
        '
        'ctracechange
        '
        Me.ctracechange.BackColor = System.Drawing.SystemColors.Control
        Me.ctracechange.Cursor = System.Windows.Forms.Cursors.Default
        Me.ctracechange.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ctracechange.Location = New System.Drawing.Point(408, 104)
        Me.ctracechange.Name = "ctracechange"
        Me.ctracechange.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ctracechange.Size = New System.Drawing.Size(129, 25)
        Me.ctracechange.TabIndex = 75
        Me.ctracechange.Text = "是否考虑调拔单"
        Me.ctracechange.UseVisualStyleBackColor = False
        '
        'cincluderedout
        '
        Me.cincluderedout.BackColor = System.Drawing.SystemColors.Control
        Me.cincluderedout.Cursor = System.Windows.Forms.Cursors.Default
        Me.cincluderedout.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cincluderedout.Location = New System.Drawing.Point(408, 136)
        Me.cincluderedout.Name = "cincluderedout"
        Me.cincluderedout.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cincluderedout.Size = New System.Drawing.Size(137, 33)
        Me.cincluderedout.TabIndex = 76
        Me.cincluderedout.Text = "是否考虑红字出库单"
        Me.cincluderedout.UseVisualStyleBackColor = False
        '
        'ctracebatchno
        '
        Me.ctracebatchno.BackColor = System.Drawing.SystemColors.Control
        Me.ctracebatchno.Cursor = System.Windows.Forms.Cursors.Default
        Me.ctracebatchno.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ctracebatchno.Location = New System.Drawing.Point(408, 175)
        Me.ctracebatchno.Name = "ctracebatchno"
        Me.ctracebatchno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ctracebatchno.Size = New System.Drawing.Size(149, 34)
        Me.ctracebatchno.TabIndex = 77
        Me.ctracebatchno.Text = "是否按批次计算库龄"
        Me.ctracebatchno.UseVisualStyleBackColor = False
        '
        '_Option7_0
        '
        Me._Option7_0.BackColor = System.Drawing.SystemColors.Control
        Me._Option7_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option7_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option7.SetIndex(Me._Option7_0, CType(0, Short))
        Me._Option7_0.Location = New System.Drawing.Point(16, 24)
        Me._Option7_0.Name = "_Option7_0"
        Me._Option7_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option7_0.Size = New System.Drawing.Size(258, 25)
        Me._Option7_0.TabIndex = 102
        Me._Option7_0.TabStop = True
        Me._Option7_0.Text = "采购发票的应付日期,采购入库的入库日期"
        Me._Option7_0.UseVisualStyleBackColor = False
        '
        'Command8
        '
        Me.Command8.BackColor = System.Drawing.SystemColors.Control
        Me.Command8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command8.Location = New System.Drawing.Point(408, 240)
        Me.Command8.Name = "Command8"
        Me.Command8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command8.Size = New System.Drawing.Size(57, 25)
        Me.Command8.TabIndex = 78
        Me.Command8.Text = "设置"
        Me.Command8.UseVisualStyleBackColor = False
        '
        'Command9
        '
        Me.Command9.BackColor = System.Drawing.SystemColors.Control
        Me.Command9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command9.Location = New System.Drawing.Point(496, 240)
        Me.Command9.Name = "Command9"
        Me.Command9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command9.Size = New System.Drawing.Size(49, 25)
        Me.Command9.TabIndex = 79
        Me.Command9.Text = "刷新"
        Me.Command9.UseVisualStyleBackColor = False
        '
        'Frame12
        '
        Me.Frame12.BackColor = System.Drawing.SystemColors.Control
        Me.Frame12.Controls.Add(Me.Command14)
        Me.Frame12.Controls.Add(Me._Option7_1)
        Me.Frame12.Controls.Add(Me._Option7_0)
        Me.Frame12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame12.Location = New System.Drawing.Point(32, 304)
        Me.Frame12.Name = "Frame12"
        Me.Frame12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame12.Size = New System.Drawing.Size(545, 65)
        Me.Frame12.TabIndex = 101
        Me.Frame12.TabStop = False
        Me.Frame12.Text = "应付日期计算来源设置"
        '
        'Text10
        '
        Me.Text10.AcceptsReturn = True
        Me.Text10.BackColor = System.Drawing.SystemColors.Window
        Me.Text10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text10.Enabled = False
        Me.Text10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text10.Location = New System.Drawing.Point(16, 152)
        Me.Text10.MaxLength = 0
        Me.Text10.Name = "Text10"
        Me.Text10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text10.Size = New System.Drawing.Size(49, 21)
        Me.Text10.TabIndex = 63
        '
        'Text9
        '
        Me.Text9.AcceptsReturn = True
        Me.Text9.BackColor = System.Drawing.SystemColors.Window
        Me.Text9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text9.Location = New System.Drawing.Point(192, 120)
        Me.Text9.MaxLength = 0
        Me.Text9.Name = "Text9"
        Me.Text9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text9.Size = New System.Drawing.Size(49, 21)
        Me.Text9.TabIndex = 62
        '
        'Text8
        '
        Me.Text8.AcceptsReturn = True
        Me.Text8.BackColor = System.Drawing.SystemColors.Window
        Me.Text8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text8.Enabled = False
        Me.Text8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text8.Location = New System.Drawing.Point(96, 120)
        Me.Text8.MaxLength = 0
        Me.Text8.Name = "Text8"
        Me.Text8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text8.Size = New System.Drawing.Size(49, 21)
        Me.Text8.TabIndex = 61
        '
        'Text7
        '
        Me.Text7.AcceptsReturn = True
        Me.Text7.BackColor = System.Drawing.SystemColors.Window
        Me.Text7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text7.Enabled = False
        Me.Text7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text7.Location = New System.Drawing.Point(16, 120)
        Me.Text7.MaxLength = 0
        Me.Text7.Name = "Text7"
        Me.Text7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text7.Size = New System.Drawing.Size(49, 21)
        Me.Text7.TabIndex = 60
        '
        'Text6
        '
        Me.Text6.AcceptsReturn = True
        Me.Text6.BackColor = System.Drawing.SystemColors.Window
        Me.Text6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text6.Location = New System.Drawing.Point(192, 88)
        Me.Text6.MaxLength = 0
        Me.Text6.Name = "Text6"
        Me.Text6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text6.Size = New System.Drawing.Size(49, 21)
        Me.Text6.TabIndex = 59
        '
        'Text5
        '
        Me.Text5.AcceptsReturn = True
        Me.Text5.BackColor = System.Drawing.SystemColors.Window
        Me.Text5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text5.Enabled = False
        Me.Text5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text5.Location = New System.Drawing.Point(96, 88)
        Me.Text5.MaxLength = 0
        Me.Text5.Name = "Text5"
        Me.Text5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text5.Size = New System.Drawing.Size(49, 21)
        Me.Text5.TabIndex = 58
        '
        'Text4
        '
        Me.Text4.AcceptsReturn = True
        Me.Text4.BackColor = System.Drawing.SystemColors.Window
        Me.Text4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text4.Enabled = False
        Me.Text4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text4.Location = New System.Drawing.Point(16, 88)
        Me.Text4.MaxLength = 0
        Me.Text4.Name = "Text4"
        Me.Text4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text4.Size = New System.Drawing.Size(49, 21)
        Me.Text4.TabIndex = 57
        '
        'Text3
        '
        Me.Text3.AcceptsReturn = True
        Me.Text3.BackColor = System.Drawing.SystemColors.Window
        Me.Text3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text3.Location = New System.Drawing.Point(192, 56)
        Me.Text3.MaxLength = 0
        Me.Text3.Name = "Text3"
        Me.Text3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text3.Size = New System.Drawing.Size(49, 21)
        Me.Text3.TabIndex = 55
        '
        'Text2
        '
        Me.Text2.AcceptsReturn = True
        Me.Text2.BackColor = System.Drawing.SystemColors.Window
        Me.Text2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text2.Enabled = False
        Me.Text2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text2.Location = New System.Drawing.Point(96, 56)
        Me.Text2.MaxLength = 0
        Me.Text2.Name = "Text2"
        Me.Text2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text2.Size = New System.Drawing.Size(49, 21)
        Me.Text2.TabIndex = 52
        '
        'Text1
        '
        Me.Text1.AcceptsReturn = True
        Me.Text1.BackColor = System.Drawing.SystemColors.Window
        Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1.Enabled = False
        Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.Location = New System.Drawing.Point(16, 56)
        Me.Text1.MaxLength = 0
        Me.Text1.Name = "Text1"
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.Size = New System.Drawing.Size(49, 21)
        Me.Text1.TabIndex = 50
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.SystemColors.Control
        Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label26.Location = New System.Drawing.Point(72, 160)
        Me.Label26.Name = "Label26"
        Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label26.Size = New System.Drawing.Size(25, 17)
        Me.Label26.TabIndex = 73
        Me.Label26.Text = "至"
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.SystemColors.Control
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label25.Location = New System.Drawing.Point(72, 128)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label25.Size = New System.Drawing.Size(17, 17)
        Me.Label25.TabIndex = 72
        Me.Label25.Text = "至"
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.SystemColors.Control
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(72, 96)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(17, 17)
        Me.Label24.TabIndex = 71
        Me.Label24.Text = "至"
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.SystemColors.Control
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(72, 192)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(41, 17)
        Me.Label23.TabIndex = 70
        Me.Label23.Text = "天以上"
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.SystemColors.Control
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(152, 160)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(17, 17)
        Me.Label22.TabIndex = 69
        Me.Label22.Text = "天"
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.SystemColors.Control
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(152, 128)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(17, 17)
        Me.Label21.TabIndex = 68
        Me.Label21.Text = "天"
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.SystemColors.Control
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(152, 96)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(17, 17)
        Me.Label20.TabIndex = 67
        Me.Label20.Text = "天"
        '
        'Line2
        '
        Me.Line2.BackColor = System.Drawing.SystemColors.WindowText
        Me.Line2.Location = New System.Drawing.Point(176, 40)
        Me.Line2.Name = "Line2"
        Me.Line2.Size = New System.Drawing.Size(1, 184)
        Me.Line2.TabIndex = 74
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.SystemColors.Control
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(152, 64)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(25, 17)
        Me.Label19.TabIndex = 56
        Me.Label19.Text = "天"
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.SystemColors.Control
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(200, 16)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(33, 17)
        Me.Label18.TabIndex = 54
        Me.Label18.Text = "天数"
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.SystemColors.Control
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(24, 16)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(121, 17)
        Me.Label17.TabIndex = 53
        Me.Label17.Text = "库龄"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Line1
        '
        Me.Line1.BackColor = System.Drawing.SystemColors.WindowText
        Me.Line1.Location = New System.Drawing.Point(16, 40)
        Me.Line1.Name = "Line1"
        Me.Line1.Size = New System.Drawing.Size(232, 1)
        Me.Line1.TabIndex = 75
        '
        '_Label16_0
        '
        Me._Label16_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label16_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label16_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.SetIndex(Me._Label16_0, CType(0, Short))
        Me._Label16_0.Location = New System.Drawing.Point(72, 64)
        Me._Label16_0.Name = "_Label16_0"
        Me._Label16_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label16_0.Size = New System.Drawing.Size(17, 17)
        Me._Label16_0.TabIndex = 51
        Me._Label16_0.Text = "至"
        '
        '_Option9_0
        '
        Me._Option9_0.BackColor = System.Drawing.SystemColors.Control
        Me._Option9_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option9_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option9.SetIndex(Me._Option9_0, CType(0, Short))
        Me._Option9_0.Location = New System.Drawing.Point(32, 24)
        Me._Option9_0.Name = "_Option9_0"
        Me._Option9_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option9_0.Size = New System.Drawing.Size(90, 25)
        Me._Option9_0.TabIndex = 106
        Me._Option9_0.TabStop = True
        Me._Option9_0.Text = "旧会计准则"
        Me._Option9_0.UseVisualStyleBackColor = False
        '
        'Label33
        '
        Me.Label33.BackColor = System.Drawing.SystemColors.Control
        Me.Label33.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label33.ForeColor = System.Drawing.Color.FromArgb(192, 0, 0)
        Me.Label33.Location = New System.Drawing.Point(16, 56)
        Me.Label33.Name = "Label33"
        Me.Label33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label33.Size = New System.Drawing.Size(155, 41)
        Me.Label33.TabIndex = 109
        Me.Label33.Text = "提示：这将会影响资产负债表与损益表的科目分类以及绩效指标的公式设置。"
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
        Me._Option1_0.Size = New System.Drawing.Size(73, 25)
        Me._Option1_0.TabIndex = 24
        Me._Option1_0.TabStop = True
        Me._Option1_0.Text = "按当年"
        Me._Option1_0.UseVisualStyleBackColor = False
        '
        '_Option1_1
        '
        Me._Option1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.SetIndex(Me._Option1_1, CType(1, Short))
        Me._Option1_1.Location = New System.Drawing.Point(104, 24)
        Me._Option1_1.Name = "_Option1_1"
        Me._Option1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_1.Size = New System.Drawing.Size(65, 25)
        Me._Option1_1.TabIndex = 23
        Me._Option1_1.TabStop = True
        Me._Option1_1.Text = "按当月"
        Me._Option1_1.UseVisualStyleBackColor = False
        '
        '_Option1_2
        '
        Me._Option1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.SetIndex(Me._Option1_2, CType(2, Short))
        Me._Option1_2.Location = New System.Drawing.Point(184, 24)
        Me._Option1_2.Name = "_Option1_2"
        Me._Option1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_2.Size = New System.Drawing.Size(65, 25)
        Me._Option1_2.TabIndex = 22
        Me._Option1_2.TabStop = True
        Me._Option1_2.Text = "按上月"
        Me._Option1_2.UseVisualStyleBackColor = False
        '
        '_Option1_3
        '
        Me._Option1_3.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.SetIndex(Me._Option1_3, CType(3, Short))
        Me._Option1_3.Location = New System.Drawing.Point(16, 56)
        Me._Option1_3.Name = "_Option1_3"
        Me._Option1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_3.Size = New System.Drawing.Size(65, 25)
        Me._Option1_3.TabIndex = 21
        Me._Option1_3.TabStop = True
        Me._Option1_3.Text = "按当日"
        Me._Option1_3.UseVisualStyleBackColor = False
        '
        '_Option1_4
        '
        Me._Option1_4.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.SetIndex(Me._Option1_4, CType(4, Short))
        Me._Option1_4.Location = New System.Drawing.Point(104, 56)
        Me._Option1_4.Name = "_Option1_4"
        Me._Option1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_4.Size = New System.Drawing.Size(65, 25)
        Me._Option1_4.TabIndex = 20
        Me._Option1_4.TabStop = True
        Me._Option1_4.Text = "按全部"
        Me._Option1_4.UseVisualStyleBackColor = False
        '
        'Command16
        '
        Me.Command16.BackColor = System.Drawing.SystemColors.Control
        Me.Command16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command16.Location = New System.Drawing.Point(192, 64)
        Me.Command16.Name = "Command16"
        Me.Command16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command16.Size = New System.Drawing.Size(73, 25)
        Me.Command16.TabIndex = 108
        Me.Command16.Text = "设置"
        Me.Command16.UseVisualStyleBackColor = False
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.SystemColors.Control
        Me.Label32.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label32.ForeColor = System.Drawing.Color.FromArgb(192, 0, 0)
        Me.Label32.Location = New System.Drawing.Point(16, 56)
        Me.Label32.Name = "Label32"
        Me.Label32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label32.Size = New System.Drawing.Size(153, 41)
        Me.Label32.TabIndex = 114
        Me.Label32.Text = "提示：这将会影响库存周转与应收周转分析中的平均期末余额计算。"
        '
        'Frame14
        '
        Me.Frame14.BackColor = System.Drawing.SystemColors.Control
        Me.Frame14.Controls.Add(Me.Command16)
        Me.Frame14.Controls.Add(Me._Option9_1)
        Me.Frame14.Controls.Add(Me._Option9_0)
        Me.Frame14.Controls.Add(Me.Label33)
        Me.Frame14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame14.Location = New System.Drawing.Point(16, 32)
        Me.Frame14.Name = "Frame14"
        Me.Frame14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame14.Size = New System.Drawing.Size(289, 105)
        Me.Frame14.TabIndex = 105
        Me.Frame14.TabStop = False
        Me.Frame14.Text = "会计准则设置"
        '
        '_Option9_1
        '
        Me._Option9_1.BackColor = System.Drawing.SystemColors.Control
        Me._Option9_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option9_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option9.SetIndex(Me._Option9_1, CType(1, Short))
        Me._Option9_1.Location = New System.Drawing.Point(152, 24)
        Me._Option9_1.Name = "_Option9_1"
        Me._Option9_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option9_1.Size = New System.Drawing.Size(89, 25)
        Me._Option9_1.TabIndex = 107
        Me._Option9_1.TabStop = True
        Me._Option9_1.Text = "新会计准则"
        Me._Option9_1.UseVisualStyleBackColor = False
        '
        '_Option6_1
        '
        Me._Option6_1.BackColor = System.Drawing.SystemColors.Control
        Me._Option6_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option6_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option6.SetIndex(Me._Option6_1, CType(1, Short))
        Me._Option6_1.Location = New System.Drawing.Point(152, 20)
        Me._Option6_1.Name = "_Option6_1"
        Me._Option6_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option6_1.Size = New System.Drawing.Size(81, 21)
        Me._Option6_1.TabIndex = 98
        Me._Option6_1.TabStop = True
        Me._Option6_1.Text = "不含税"
        Me._Option6_1.UseVisualStyleBackColor = False
        '
        '_Option6_0
        '
        Me._Option6_0.BackColor = System.Drawing.SystemColors.Control
        Me._Option6_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option6_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option6.SetIndex(Me._Option6_0, CType(0, Short))
        Me._Option6_0.Location = New System.Drawing.Point(32, 20)
        Me._Option6_0.Name = "_Option6_0"
        Me._Option6_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option6_0.Size = New System.Drawing.Size(97, 21)
        Me._Option6_0.TabIndex = 97
        Me._Option6_0.TabStop = True
        Me._Option6_0.Text = "含税"
        Me._Option6_0.UseVisualStyleBackColor = False
        '
        '_Option8_0
        '
        Me._Option8_0.BackColor = System.Drawing.SystemColors.Control
        Me._Option8_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option8_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option8.SetIndex(Me._Option8_0, CType(0, Short))
        Me._Option8_0.Location = New System.Drawing.Point(16, 24)
        Me._Option8_0.Name = "_Option8_0"
        Me._Option8_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option8_0.Size = New System.Drawing.Size(129, 25)
        Me._Option8_0.TabIndex = 113
        Me._Option8_0.TabStop = True
        Me._Option8_0.Text = "按月(月初+月末)/2"
        Me._Option8_0.UseVisualStyleBackColor = False
        '
        '_Option8_1
        '
        Me._Option8_1.BackColor = System.Drawing.SystemColors.Control
        Me._Option8_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option8_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option8.SetIndex(Me._Option8_1, CType(1, Short))
        Me._Option8_1.Location = New System.Drawing.Point(144, 24)
        Me._Option8_1.Name = "_Option8_1"
        Me._Option8_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option8_1.Size = New System.Drawing.Size(129, 25)
        Me._Option8_1.TabIndex = 112
        Me._Option8_1.TabStop = True
        Me._Option8_1.Text = "按日AVG(每日余额)"
        Me._Option8_1.UseVisualStyleBackColor = False
        '
        '_Option3_0
        '
        Me._Option3_0.BackColor = System.Drawing.SystemColors.Control
        Me._Option3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option3.SetIndex(Me._Option3_0, CType(0, Short))
        Me._Option3_0.Location = New System.Drawing.Point(32, 24)
        Me._Option3_0.Name = "_Option3_0"
        Me._Option3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option3_0.Size = New System.Drawing.Size(97, 25)
        Me._Option3_0.TabIndex = 35
        Me._Option3_0.TabStop = True
        Me._Option3_0.Text = "销售出库单"
        Me._Option3_0.UseVisualStyleBackColor = False
        '
        '_Option3_1
        '
        Me._Option3_1.BackColor = System.Drawing.SystemColors.Control
        Me._Option3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option3_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option3.SetIndex(Me._Option3_1, CType(1, Short))
        Me._Option3_1.Location = New System.Drawing.Point(152, 24)
        Me._Option3_1.Name = "_Option3_1"
        Me._Option3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option3_1.Size = New System.Drawing.Size(73, 25)
        Me._Option3_1.TabIndex = 34
        Me._Option3_1.TabStop = True
        Me._Option3_1.Text = "销售发票"
        Me._Option3_1.UseVisualStyleBackColor = False
        '
        '_Option2_1
        '
        Me._Option2_1.BackColor = System.Drawing.SystemColors.Control
        Me._Option2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option2.SetIndex(Me._Option2_1, CType(1, Short))
        Me._Option2_1.Location = New System.Drawing.Point(96, 47)
        Me._Option2_1.Name = "_Option2_1"
        Me._Option2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option2_1.Size = New System.Drawing.Size(97, 26)
        Me._Option2_1.TabIndex = 83
        Me._Option2_1.TabStop = True
        Me._Option2_1.Text = "最近出库成本"
        Me._Option2_1.UseVisualStyleBackColor = False
        '
        '_Option2_0
        '
        Me._Option2_0.BackColor = System.Drawing.SystemColors.Control
        Me._Option2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option2.SetIndex(Me._Option2_0, CType(0, Short))
        Me._Option2_0.Location = New System.Drawing.Point(96, 20)
        Me._Option2_0.Name = "_Option2_0"
        Me._Option2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option2_0.Size = New System.Drawing.Size(101, 21)
        Me._Option2_0.TabIndex = 82
        Me._Option2_0.TabStop = True
        Me._Option2_0.Text = "最近入库成本"
        Me._Option2_0.UseVisualStyleBackColor = False
        '
        '_Option5_1
        '
        Me._Option5_1.BackColor = System.Drawing.SystemColors.Control
        Me._Option5_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option5_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option5.SetIndex(Me._Option5_1, CType(1, Short))
        Me._Option5_1.Location = New System.Drawing.Point(184, 24)
        Me._Option5_1.Name = "_Option5_1"
        Me._Option5_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option5_1.Size = New System.Drawing.Size(65, 25)
        Me._Option5_1.TabIndex = 45
        Me._Option5_1.TabStop = True
        Me._Option5_1.Text = "全部"
        Me._Option5_1.UseVisualStyleBackColor = False
        '
        '_Option5_0
        '
        Me._Option5_0.BackColor = System.Drawing.SystemColors.Control
        Me._Option5_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option5_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option5.SetIndex(Me._Option5_0, CType(0, Short))
        Me._Option5_0.Location = New System.Drawing.Point(104, 24)
        Me._Option5_0.Name = "_Option5_0"
        Me._Option5_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option5_0.Size = New System.Drawing.Size(73, 25)
        Me._Option5_0.TabIndex = 44
        Me._Option5_0.TabStop = True
        Me._Option5_0.Text = "已审核"
        Me._Option5_0.UseVisualStyleBackColor = False
        '
        '_Option4_0
        '
        Me._Option4_0.BackColor = System.Drawing.SystemColors.Control
        Me._Option4_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option4_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option4.SetIndex(Me._Option4_0, CType(0, Short))
        Me._Option4_0.Location = New System.Drawing.Point(112, 24)
        Me._Option4_0.Name = "_Option4_0"
        Me._Option4_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option4_0.Size = New System.Drawing.Size(73, 25)
        Me._Option4_0.TabIndex = 40
        Me._Option4_0.TabStop = True
        Me._Option4_0.Text = "已审核"
        Me._Option4_0.UseVisualStyleBackColor = False
        '
        '_Option4_1
        '
        Me._Option4_1.BackColor = System.Drawing.SystemColors.Control
        Me._Option4_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option4_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option4.SetIndex(Me._Option4_1, CType(1, Short))
        Me._Option4_1.Location = New System.Drawing.Point(184, 24)
        Me._Option4_1.Name = "_Option4_1"
        Me._Option4_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option4_1.Size = New System.Drawing.Size(65, 25)
        Me._Option4_1.TabIndex = 39
        Me._Option4_1.TabStop = True
        Me._Option4_1.Text = "全部"
        Me._Option4_1.UseVisualStyleBackColor = False
        '
        'Command15
        '
        Me.Command15.BackColor = System.Drawing.SystemColors.Control
        Me.Command15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command15.Location = New System.Drawing.Point(184, 64)
        Me.Command15.Name = "Command15"
        Me.Command15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command15.Size = New System.Drawing.Size(73, 25)
        Me.Command15.TabIndex = 111
        Me.Command15.Text = "设置"
        Me.Command15.UseVisualStyleBackColor = False
        '
        'Tenddate
        '
        Me.Tenddate.AcceptsReturn = True
        Me.Tenddate.BackColor = System.Drawing.SystemColors.Window
        Me.Tenddate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Tenddate.Enabled = False
        Me.Tenddate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Tenddate.Location = New System.Drawing.Point(336, 64)
        Me.Tenddate.MaxLength = 0
        Me.Tenddate.Name = "Tenddate"
        Me.Tenddate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Tenddate.Size = New System.Drawing.Size(105, 21)
        Me.Tenddate.TabIndex = 94
        '
        'C_brname
        '
        Me.C_brname.BackColor = System.Drawing.SystemColors.Window
        Me.C_brname.Cursor = System.Windows.Forms.Cursors.Default
        Me.C_brname.ForeColor = System.Drawing.SystemColors.WindowText
        Me.C_brname.Location = New System.Drawing.Point(88, 24)
        Me.C_brname.Name = "C_brname"
        Me.C_brname.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.C_brname.Size = New System.Drawing.Size(145, 20)
        Me.C_brname.TabIndex = 92
        '
        'Command11
        '
        Me.Command11.BackColor = System.Drawing.SystemColors.Control
        Me.Command11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command11.Location = New System.Drawing.Point(464, 24)
        Me.Command11.Name = "Command11"
        Me.Command11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command11.Size = New System.Drawing.Size(89, 25)
        Me.Command11.TabIndex = 90
        Me.Command11.Text = "增加跨年账套"
        Me.Command11.UseVisualStyleBackColor = False
        '
        'Tstartdate
        '
        Me.Tstartdate.AcceptsReturn = True
        Me.Tstartdate.BackColor = System.Drawing.SystemColors.Window
        Me.Tstartdate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Tstartdate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Tstartdate.Location = New System.Drawing.Point(336, 24)
        Me.Tstartdate.MaxLength = 0
        Me.Tstartdate.Name = "Tstartdate"
        Me.Tstartdate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Tstartdate.Size = New System.Drawing.Size(105, 21)
        Me.Tstartdate.TabIndex = 89
        '
        '_SSTab1_TabPage2
        '
        Me._SSTab1_TabPage2.Controls.Add(Me.Frame10)
        Me._SSTab1_TabPage2.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage2.Name = "_SSTab1_TabPage2"
        Me._SSTab1_TabPage2.Size = New System.Drawing.Size(609, 463)
        Me._SSTab1_TabPage2.TabIndex = 2
        Me._SSTab1_TabPage2.Text = "跨年账套设置"
        '
        'Frame10
        '
        Me.Frame10.BackColor = System.Drawing.SystemColors.Control
        Me.Frame10.Controls.Add(Me.Command12)
        Me.Frame10.Controls.Add(Me.Tenddate)
        Me.Frame10.Controls.Add(Me.C_brname)
        Me.Frame10.Controls.Add(Me.Command11)
        Me.Frame10.Controls.Add(Me.Tstartdate)
        Me.Frame10.Controls.Add(Me.Cdataname)
        Me.Frame10.Controls.Add(Me.Label31)
        Me.Frame10.Controls.Add(Me.Label30)
        Me.Frame10.Controls.Add(Me.Label29)
        Me.Frame10.Controls.Add(Me.Label28)
        Me.Frame10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame10.Location = New System.Drawing.Point(24, 40)
        Me.Frame10.Name = "Frame10"
        Me.Frame10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame10.Size = New System.Drawing.Size(569, 105)
        Me.Frame10.TabIndex = 85
        Me.Frame10.TabStop = False
        Me.Frame10.Text = "跨年账套设置"
        '
        'Command12
        '
        Me.Command12.BackColor = System.Drawing.SystemColors.Control
        Me.Command12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command12.Location = New System.Drawing.Point(464, 64)
        Me.Command12.Name = "Command12"
        Me.Command12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command12.Size = New System.Drawing.Size(89, 25)
        Me.Command12.TabIndex = 95
        Me.Command12.Text = "删除跨年账套"
        Me.Command12.UseVisualStyleBackColor = False
        '
        'Cdataname
        '
        Me.Cdataname.BackColor = System.Drawing.SystemColors.Window
        Me.Cdataname.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cdataname.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Cdataname.Location = New System.Drawing.Point(88, 64)
        Me.Cdataname.Name = "Cdataname"
        Me.Cdataname.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cdataname.Size = New System.Drawing.Size(145, 20)
        Me.Cdataname.TabIndex = 87
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.SystemColors.Control
        Me.Label31.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label31.Location = New System.Drawing.Point(256, 64)
        Me.Label31.Name = "Label31"
        Me.Label31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label31.Size = New System.Drawing.Size(71, 21)
        Me.Label31.TabIndex = 93
        Me.Label31.Text = "结束时间："
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.SystemColors.Control
        Me.Label30.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label30.Location = New System.Drawing.Point(6, 24)
        Me.Label30.Name = "Label30"
        Me.Label30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label30.Size = New System.Drawing.Size(76, 17)
        Me.Label30.TabIndex = 91
        Me.Label30.Text = "机构名称："
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.SystemColors.Control
        Me.Label29.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label29.Location = New System.Drawing.Point(256, 24)
        Me.Label29.Name = "Label29"
        Me.Label29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label29.Size = New System.Drawing.Size(74, 25)
        Me.Label29.TabIndex = 88
        Me.Label29.Text = "开始时间：YYYY-MM-DD"
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.SystemColors.Control
        Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label28.Location = New System.Drawing.Point(8, 64)
        Me.Label28.Name = "Label28"
        Me.Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label28.Size = New System.Drawing.Size(82, 17)
        Me.Label28.TabIndex = 86
        Me.Label28.Text = "跨年账套："
        '
        '_SSTab1_TabPage3
        '
        Me._SSTab1_TabPage3.Controls.Add(Me.Frame13)
        Me._SSTab1_TabPage3.Controls.Add(Me.Frame14)
        Me._SSTab1_TabPage3.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage3.Name = "_SSTab1_TabPage3"
        Me._SSTab1_TabPage3.Size = New System.Drawing.Size(609, 463)
        Me._SSTab1_TabPage3.TabIndex = 3
        Me._SSTab1_TabPage3.Text = "系统设置1"
        '
        'Frame13
        '
        Me.Frame13.BackColor = System.Drawing.SystemColors.Control
        Me.Frame13.Controls.Add(Me._Option8_0)
        Me.Frame13.Controls.Add(Me._Option8_1)
        Me.Frame13.Controls.Add(Me.Command15)
        Me.Frame13.Controls.Add(Me.Label32)
        Me.Frame13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame13.Location = New System.Drawing.Point(320, 32)
        Me.Frame13.Name = "Frame13"
        Me.Frame13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame13.Size = New System.Drawing.Size(281, 105)
        Me.Frame13.TabIndex = 110
        Me.Frame13.TabStop = False
        Me.Frame13.Text = "平均期末余额计算方法设置"
        '
        'Text11
        '
        Me.Text11.AcceptsReturn = True
        Me.Text11.BackColor = System.Drawing.SystemColors.Window
        Me.Text11.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text11.Enabled = False
        Me.Text11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text11.Location = New System.Drawing.Point(96, 152)
        Me.Text11.MaxLength = 0
        Me.Text11.Name = "Text11"
        Me.Text11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text11.Size = New System.Drawing.Size(49, 21)
        Me.Text11.TabIndex = 64
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me._Option1_0)
        Me.Frame2.Controls.Add(Me._Option1_1)
        Me.Frame2.Controls.Add(Me._Option1_2)
        Me.Frame2.Controls.Add(Me._Option1_3)
        Me.Frame2.Controls.Add(Me._Option1_4)
        Me.Frame2.Controls.Add(Me.Command1)
        Me.Frame2.Controls.Add(Me.Label1)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(312, 9)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(289, 121)
        Me.Frame2.TabIndex = 18
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "默认时间周期设置"
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(184, 56)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(65, 25)
        Me.Command1.TabIndex = 19
        Me.Command1.Text = "设置"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(192, 0, 0)
        Me.Label1.Location = New System.Drawing.Point(16, 88)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(267, 25)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "提示：设置销售分析图表的默认统计时间周期"
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.SystemColors.Control
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(192, 32)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(73, 25)
        Me.Command2.TabIndex = 29
        Me.Command2.Text = "设置"
        Me.Command2.UseVisualStyleBackColor = False
        '
        'maxheight
        '
        Me.maxheight.AcceptsReturn = True
        Me.maxheight.BackColor = System.Drawing.SystemColors.Window
        Me.maxheight.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.maxheight.ForeColor = System.Drawing.SystemColors.WindowText
        Me.maxheight.Location = New System.Drawing.Point(88, 16)
        Me.maxheight.MaxLength = 0
        Me.maxheight.Name = "maxheight"
        Me.maxheight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.maxheight.Size = New System.Drawing.Size(73, 21)
        Me.maxheight.TabIndex = 28
        '
        'curdate
        '
        Me.curdate.AcceptsReturn = True
        Me.curdate.BackColor = System.Drawing.SystemColors.Window
        Me.curdate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.curdate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.curdate.Location = New System.Drawing.Point(88, 32)
        Me.curdate.MaxLength = 0
        Me.curdate.Name = "curdate"
        Me.curdate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.curdate.Size = New System.Drawing.Size(89, 21)
        Me.curdate.TabIndex = 15
        '
        'Command5
        '
        Me.Command5.BackColor = System.Drawing.SystemColors.Control
        Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command5.Location = New System.Drawing.Point(192, 32)
        Me.Command5.Name = "Command5"
        Me.Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command5.Size = New System.Drawing.Size(73, 25)
        Me.Command5.TabIndex = 14
        Me.Command5.Text = "设置"
        Me.Command5.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(16, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(73, 17)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "当前日期："
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(192, 0, 0)
        Me.Label13.Location = New System.Drawing.Point(8, 72)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(275, 41)
        Me.Label13.TabIndex = 16
        Me.Label13.Text = "提示：本设置主要用在试用版状态下，设置当前固定的日期，一旦设置，系统显示的时间以此时间为基础进行计算。正式版用户请确保该值为空值。"
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.Command2)
        Me.Frame4.Controls.Add(Me.maxheight)
        Me.Frame4.Controls.Add(Me.maxwidth)
        Me.Frame4.Controls.Add(Me.Label3)
        Me.Frame4.Controls.Add(Me.Label4)
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(312, 369)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(289, 89)
        Me.Frame4.TabIndex = 26
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "透视表大小设置"
        '
        'maxwidth
        '
        Me.maxwidth.AcceptsReturn = True
        Me.maxwidth.BackColor = System.Drawing.SystemColors.Window
        Me.maxwidth.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.maxwidth.ForeColor = System.Drawing.SystemColors.WindowText
        Me.maxwidth.Location = New System.Drawing.Point(88, 56)
        Me.maxwidth.MaxLength = 0
        Me.maxwidth.Name = "maxwidth"
        Me.maxwidth.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.maxwidth.Size = New System.Drawing.Size(73, 21)
        Me.maxwidth.TabIndex = 27
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(6, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(75, 21)
        Me.Label3.TabIndex = 31
        Me.Label3.Text = "最大高度："
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(8, 56)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(73, 25)
        Me.Label4.TabIndex = 30
        Me.Label4.Text = "最大宽度："
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.curdate)
        Me.Frame1.Controls.Add(Me.Command5)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.Label13)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(16, 9)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(289, 121)
        Me.Frame1.TabIndex = 13
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "当前日期设置"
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
        Me.dusername.TabIndex = 1
        Me.dusername.Text = "sa"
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
        Me.destserver.TabIndex = 0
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
        Me.Tdestdataname.TabIndex = 4
        Me.Tdestdataname.Visible = False
        '
        'Command4
        '
        Me.Command4.BackColor = System.Drawing.SystemColors.Control
        Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command4.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command4.Location = New System.Drawing.Point(580, 116)
        Me.Command4.Name = "Command4"
        Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command4.Size = New System.Drawing.Size(57, 25)
        Me.Command4.TabIndex = 14
        Me.Command4.Text = "退出"
        Me.Command4.UseVisualStyleBackColor = False
        '
        'Text13
        '
        Me.Text13.AcceptsReturn = True
        Me.Text13.BackColor = System.Drawing.SystemColors.Window
        Me.Text13.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text13.Enabled = False
        Me.Text13.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text13.Location = New System.Drawing.Point(16, 184)
        Me.Text13.MaxLength = 0
        Me.Text13.Name = "Text13"
        Me.Text13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text13.Size = New System.Drawing.Size(49, 21)
        Me.Text13.TabIndex = 66
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.duserpass)
        Me.Frame3.Controls.Add(Me.dusername)
        Me.Frame3.Controls.Add(Me.destserver)
        Me.Frame3.Controls.Add(Me.Tdestdataname)
        Me.Frame3.Controls.Add(Me.C_acctname)
        Me.Frame3.Controls.Add(Me.Label7)
        Me.Frame3.Controls.Add(Me.Label6)
        Me.Frame3.Controls.Add(Me.Label5)
        Me.Frame3.Controls.Add(Me.Label10)
        Me.Frame3.Controls.Add(Me.Label9)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(4, 12)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(569, 129)
        Me.Frame3.TabIndex = 13
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "数据仓库连接测试"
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
        Me.C_acctname.TabIndex = 3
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
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "服务器名称："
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
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "用户名："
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
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "密码："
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
        Me.Label10.TabIndex = 7
        Me.Label10.Text = "数据仓库名称："
        Me.Label10.Visible = False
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
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "帐套名称："
        '
        'SSTab1
        '
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage0)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage1)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage2)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage3)
        Me.SSTab1.Enabled = False
        Me.SSTab1.ItemSize = New System.Drawing.Size(42, 18)
        Me.SSTab1.Location = New System.Drawing.Point(12, 156)
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.SelectedIndex = 0
        Me.SSTab1.Size = New System.Drawing.Size(617, 489)
        Me.SSTab1.TabIndex = 15
        '
        '_SSTab1_TabPage0
        '
        Me._SSTab1_TabPage0.Controls.Add(Me.Frame1)
        Me._SSTab1_TabPage0.Controls.Add(Me.Frame2)
        Me._SSTab1_TabPage0.Controls.Add(Me.Frame4)
        Me._SSTab1_TabPage0.Controls.Add(Me.Frame5)
        Me._SSTab1_TabPage0.Controls.Add(Me.Frame6)
        Me._SSTab1_TabPage0.Controls.Add(Me.Frame7)
        Me._SSTab1_TabPage0.Controls.Add(Me.Frame9)
        Me._SSTab1_TabPage0.Controls.Add(Me.Frame11)
        Me._SSTab1_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage0.Name = "_SSTab1_TabPage0"
        Me._SSTab1_TabPage0.Size = New System.Drawing.Size(609, 463)
        Me._SSTab1_TabPage0.TabIndex = 0
        Me._SSTab1_TabPage0.Text = "系统设置"
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me._Option3_0)
        Me.Frame5.Controls.Add(Me._Option3_1)
        Me.Frame5.Controls.Add(Me.Command3)
        Me.Frame5.Controls.Add(Me.Label8)
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(16, 137)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(289, 105)
        Me.Frame5.TabIndex = 32
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "销售收入分析来源设置"
        '
        'Command3
        '
        Me.Command3.BackColor = System.Drawing.SystemColors.Control
        Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command3.Location = New System.Drawing.Point(184, 64)
        Me.Command3.Name = "Command3"
        Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command3.Size = New System.Drawing.Size(73, 25)
        Me.Command3.TabIndex = 33
        Me.Command3.Text = "设置"
        Me.Command3.UseVisualStyleBackColor = False
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(192, 0, 0)
        Me.Label8.Location = New System.Drawing.Point(16, 56)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(145, 41)
        Me.Label8.TabIndex = 36
        Me.Label8.Text = "提示：这将会影响销售指标分析的分析模型。"
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame6.Controls.Add(Me._Option4_0)
        Me.Frame6.Controls.Add(Me._Option4_1)
        Me.Frame6.Controls.Add(Me.Command6)
        Me.Frame6.Controls.Add(Me.Label11)
        Me.Frame6.Controls.Add(Me.Label12)
        Me.Frame6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame6.Location = New System.Drawing.Point(312, 137)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(289, 105)
        Me.Frame6.TabIndex = 37
        Me.Frame6.TabStop = False
        Me.Frame6.Text = "销售发票取数来源"
        '
        'Command6
        '
        Me.Command6.BackColor = System.Drawing.SystemColors.Control
        Me.Command6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command6.Location = New System.Drawing.Point(192, 64)
        Me.Command6.Name = "Command6"
        Me.Command6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command6.Size = New System.Drawing.Size(73, 25)
        Me.Command6.TabIndex = 38
        Me.Command6.Text = "设置"
        Me.Command6.UseVisualStyleBackColor = False
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(16, 32)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(97, 17)
        Me.Label11.TabIndex = 42
        Me.Label11.Text = "发票单据状态："
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(192, 0, 0)
        Me.Label12.Location = New System.Drawing.Point(16, 56)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(177, 41)
        Me.Label12.TabIndex = 41
        Me.Label12.Text = "提示：本设置决定了发票收入计算单据的来源，仅影响数据仓库刷新周期内数据。"
        '
        'Frame7
        '
        Me.Frame7.BackColor = System.Drawing.SystemColors.Control
        Me.Frame7.Controls.Add(Me.Command7)
        Me.Frame7.Controls.Add(Me._Option5_1)
        Me.Frame7.Controls.Add(Me._Option5_0)
        Me.Frame7.Controls.Add(Me.Label14)
        Me.Frame7.Controls.Add(Me.Label15)
        Me.Frame7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame7.Location = New System.Drawing.Point(312, 249)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame7.Size = New System.Drawing.Size(289, 113)
        Me.Frame7.TabIndex = 43
        Me.Frame7.TabStop = False
        Me.Frame7.Text = "会计凭证取数来源"
        '
        'Command7
        '
        Me.Command7.BackColor = System.Drawing.SystemColors.Control
        Me.Command7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command7.Location = New System.Drawing.Point(192, 64)
        Me.Command7.Name = "Command7"
        Me.Command7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command7.Size = New System.Drawing.Size(73, 25)
        Me.Command7.TabIndex = 46
        Me.Command7.Text = "设置"
        Me.Command7.UseVisualStyleBackColor = False
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.ForeColor = System.Drawing.Color.FromArgb(192, 0, 0)
        Me.Label14.Location = New System.Drawing.Point(16, 56)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(129, 41)
        Me.Label14.TabIndex = 48
        Me.Label14.Text = "提示：本设置决定了凭证的来源，仅影响数据仓库刷新周期内数据。"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(16, 32)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(73, 17)
        Me.Label15.TabIndex = 47
        Me.Label15.Text = "凭证状态："
        '
        'Frame9
        '
        Me.Frame9.BackColor = System.Drawing.SystemColors.Control
        Me.Frame9.Controls.Add(Me.Command10)
        Me.Frame9.Controls.Add(Me._Option2_1)
        Me.Frame9.Controls.Add(Me._Option2_0)
        Me.Frame9.Controls.Add(Me.Check1)
        Me.Frame9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame9.Location = New System.Drawing.Point(16, 369)
        Me.Frame9.Name = "Frame9"
        Me.Frame9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame9.Size = New System.Drawing.Size(289, 89)
        Me.Frame9.TabIndex = 80
        Me.Frame9.TabStop = False
        Me.Frame9.Text = "零出库成本计算设置"
        '
        'Command10
        '
        Me.Command10.BackColor = System.Drawing.SystemColors.Control
        Me.Command10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command10.Location = New System.Drawing.Point(200, 32)
        Me.Command10.Name = "Command10"
        Me.Command10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command10.Size = New System.Drawing.Size(73, 25)
        Me.Command10.TabIndex = 84
        Me.Command10.Text = "设置"
        Me.Command10.UseVisualStyleBackColor = False
        '
        'Check1
        '
        Me.Check1.BackColor = System.Drawing.SystemColors.Control
        Me.Check1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1.Location = New System.Drawing.Point(8, 32)
        Me.Check1.Name = "Check1"
        Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check1.Size = New System.Drawing.Size(93, 33)
        Me.Check1.TabIndex = 81
        Me.Check1.Text = "重新计算零出库成本"
        Me.Check1.UseVisualStyleBackColor = False
        '
        'Frame11
        '
        Me.Frame11.BackColor = System.Drawing.SystemColors.Control
        Me.Frame11.Controls.Add(Me.Command13)
        Me.Frame11.Controls.Add(Me._Option6_1)
        Me.Frame11.Controls.Add(Me._Option6_0)
        Me.Frame11.Controls.Add(Me.Label27)
        Me.Frame11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame11.Location = New System.Drawing.Point(16, 249)
        Me.Frame11.Name = "Frame11"
        Me.Frame11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame11.Size = New System.Drawing.Size(289, 113)
        Me.Frame11.TabIndex = 96
        Me.Frame11.TabStop = False
        Me.Frame11.Text = "销售收入是否含税设置"
        '
        'Command13
        '
        Me.Command13.BackColor = System.Drawing.SystemColors.Control
        Me.Command13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command13.Location = New System.Drawing.Point(184, 72)
        Me.Command13.Name = "Command13"
        Me.Command13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command13.Size = New System.Drawing.Size(73, 25)
        Me.Command13.TabIndex = 99
        Me.Command13.Text = "设置"
        Me.Command13.UseVisualStyleBackColor = False
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.SystemColors.Control
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label27.ForeColor = System.Drawing.Color.FromArgb(192, 0, 0)
        Me.Label27.Location = New System.Drawing.Point(16, 56)
        Me.Label27.Name = "Label27"
        Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label27.Size = New System.Drawing.Size(145, 41)
        Me.Label27.TabIndex = 100
        Me.Label27.Text = "提示：这将影响销售收入/销售利润/利润率等与销售收入相关的所有度量值"
        '
        '_SSTab1_TabPage1
        '
        Me._SSTab1_TabPage1.Controls.Add(Me.Line3)
        Me._SSTab1_TabPage1.Controls.Add(Me.Frame8)
        Me._SSTab1_TabPage1.Controls.Add(Me.csubstock)
        Me._SSTab1_TabPage1.Controls.Add(Me.ctracechange)
        Me._SSTab1_TabPage1.Controls.Add(Me.cincluderedout)
        Me._SSTab1_TabPage1.Controls.Add(Me.ctracebatchno)
        Me._SSTab1_TabPage1.Controls.Add(Me.Command8)
        Me._SSTab1_TabPage1.Controls.Add(Me.Command9)
        Me._SSTab1_TabPage1.Controls.Add(Me.Frame12)
        Me._SSTab1_TabPage1.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage1.Name = "_SSTab1_TabPage1"
        Me._SSTab1_TabPage1.Size = New System.Drawing.Size(609, 463)
        Me._SSTab1_TabPage1.TabIndex = 1
        Me._SSTab1_TabPage1.Text = "账龄分析设置"
        '
        'Line3
        '
        Me.Line3.BackColor = System.Drawing.SystemColors.WindowText
        Me.Line3.Location = New System.Drawing.Point(-5000, 288)
        Me.Line3.Name = "Line3"
        Me.Line3.Size = New System.Drawing.Size(616, 1)
        Me.Line3.TabIndex = 0
        '
        'Frame8
        '
        Me.Frame8.BackColor = System.Drawing.SystemColors.Control
        Me.Frame8.Controls.Add(Me.Text13)
        Me.Frame8.Controls.Add(Me.Text12)
        Me.Frame8.Controls.Add(Me.Text11)
        Me.Frame8.Controls.Add(Me.Text10)
        Me.Frame8.Controls.Add(Me.Text9)
        Me.Frame8.Controls.Add(Me.Text8)
        Me.Frame8.Controls.Add(Me.Text7)
        Me.Frame8.Controls.Add(Me.Text6)
        Me.Frame8.Controls.Add(Me.Text5)
        Me.Frame8.Controls.Add(Me.Text4)
        Me.Frame8.Controls.Add(Me.Text3)
        Me.Frame8.Controls.Add(Me.Text2)
        Me.Frame8.Controls.Add(Me.Text1)
        Me.Frame8.Controls.Add(Me.Label26)
        Me.Frame8.Controls.Add(Me.Label25)
        Me.Frame8.Controls.Add(Me.Label24)
        Me.Frame8.Controls.Add(Me.Label23)
        Me.Frame8.Controls.Add(Me.Label22)
        Me.Frame8.Controls.Add(Me.Label21)
        Me.Frame8.Controls.Add(Me.Label20)
        Me.Frame8.Controls.Add(Me.Line2)
        Me.Frame8.Controls.Add(Me.Label19)
        Me.Frame8.Controls.Add(Me.Label18)
        Me.Frame8.Controls.Add(Me.Label17)
        Me.Frame8.Controls.Add(Me.Line1)
        Me.Frame8.Controls.Add(Me._Label16_0)
        Me.Frame8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame8.Location = New System.Drawing.Point(32, 40)
        Me.Frame8.Name = "Frame8"
        Me.Frame8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame8.Size = New System.Drawing.Size(265, 225)
        Me.Frame8.TabIndex = 49
        Me.Frame8.TabStop = False
        Me.Frame8.Text = "库龄设置"
        '
        'Text12
        '
        Me.Text12.AcceptsReturn = True
        Me.Text12.BackColor = System.Drawing.SystemColors.Window
        Me.Text12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text12.Location = New System.Drawing.Point(192, 152)
        Me.Text12.MaxLength = 0
        Me.Text12.Name = "Text12"
        Me.Text12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text12.Size = New System.Drawing.Size(49, 21)
        Me.Text12.TabIndex = 65
        '
        'Fsyssetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(643, 632)
        Me.Controls.Add(Me.Command4)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.SSTab1)
        Me.Name = "Fsyssetup"
        Me.Text = "Fsyssetup"
        Me.Frame12.ResumeLayout(False)
        CType(Me.Option1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label16, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame14.ResumeLayout(False)
        CType(Me.Option7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Option6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Option9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Option8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Option3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Option2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Option5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Option4, System.ComponentModel.ISupportInitialize).EndInit()
        Me._SSTab1_TabPage2.ResumeLayout(False)
        Me.Frame10.ResumeLayout(False)
        Me.Frame10.PerformLayout()
        Me._SSTab1_TabPage3.ResumeLayout(False)
        Me.Frame13.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.SSTab1.ResumeLayout(False)
        Me._SSTab1_TabPage0.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        Me.Frame6.ResumeLayout(False)
        Me.Frame7.ResumeLayout(False)
        Me.Frame9.ResumeLayout(False)
        Me.Frame11.ResumeLayout(False)
        Me._SSTab1_TabPage1.ResumeLayout(False)
        Me.Frame8.ResumeLayout(False)
        Me.Frame8.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
