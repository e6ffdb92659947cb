Partial Class rp_modify_gaugepanel
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(rp_modify_gaugepanel))
        Dim GLColumn1 As GlacialComponents.Controls.GLColumn = New GlacialComponents.Controls.GLColumn()
        Dim GLColumn2 As GlacialComponents.Controls.GLColumn = New GlacialComponents.Controls.GLColumn()
        Me.ToolStrip3 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.type = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.gaugeprompt = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.datasetname = New System.Windows.Forms.ComboBox()
        Me.gaugename = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.GlacialList1 = New GlacialComponents.Controls.GlacialList()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Button20 = New System.Windows.Forms.Button()
        Me.pointfill = New System.Windows.Forms.ComboBox()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.pointprompt = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.pointvalue = New System.Windows.Forms.TextBox()
        Me.pointname = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.scalefill = New System.Windows.Forms.ComboBox()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.scaleprompt = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.endvalue = New System.Windows.Forms.TextBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.startvalue = New System.Windows.Forms.TextBox()
        Me.scalename = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.scalefill2 = New System.Windows.Forms.ComboBox()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.scaleprompt2 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.endvalue2 = New System.Windows.Forms.TextBox()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.startvalue2 = New System.Windows.Forms.TextBox()
        Me.scalename2 = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.scalefill3 = New System.Windows.Forms.ComboBox()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.scaleprompt3 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.endvalue3 = New System.Windows.Forms.TextBox()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.startvalue3 = New System.Windows.Forms.TextBox()
        Me.scalename3 = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.minvalue = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.maxvalue = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.ToolStrip3.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        'ToolStrip3
        Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton3, Me.ToolStripButton4})
        Me.ToolStrip3.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip3.Name = "ToolStrip3"
        Me.ToolStrip3.Size = New System.Drawing.Size(661, 25)
        Me.ToolStrip3.TabIndex = 42
        Me.ToolStrip3.Text = "ToolStrip3"
        'ToolStripButton3
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(49, 22)
        Me.ToolStripButton3.Text = "确定"
        'ToolStripButton4
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(49, 22)
        Me.ToolStripButton4.Text = "退出"
        'TabControl1
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 25)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(661, 375)
        Me.TabControl1.TabIndex = 43
        'TabPage1
        Me.TabPage1.Controls.Add(Me.Button16)
        Me.TabPage1.Controls.Add(Me.Label29)
        Me.TabPage1.Controls.Add(Me.type)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.gaugeprompt)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.datasetname)
        Me.TabPage1.Controls.Add(Me.gaugename)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 21)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(653, 350)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "常规"
        Me.TabPage1.UseVisualStyleBackColor = True
        'Button16
        Me.Button16.Location = New System.Drawing.Point(438, 42)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(46, 24)
        Me.Button16.TabIndex = 59
        Me.Button16.Text = "编辑"
        Me.Button16.UseVisualStyleBackColor = True
        'Label29
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(463, 19)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(41, 12)
        Me.Label29.TabIndex = 58
        Me.Label29.Text = "类型："
        'type
        Me.type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.type.Enabled = False
        Me.type.FormattingEnabled = True
        Me.type.Location = New System.Drawing.Point(521, 15)
        Me.type.Name = "type"
        Me.type.Size = New System.Drawing.Size(103, 20)
        Me.type.TabIndex = 57
        'GroupBox1
        Me.GroupBox1.Location = New System.Drawing.Point(3, 85)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(647, 262)
        Me.GroupBox1.TabIndex = 56
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "筛选器"
        Me.GroupBox1.UseCompatibleTextRendering = True
        'gaugeprompt
        Me.gaugeprompt.Location = New System.Drawing.Point(235, 17)
        Me.gaugeprompt.Multiline = True
        Me.gaugeprompt.Name = "gaugeprompt"
        Me.gaugeprompt.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.gaugeprompt.Size = New System.Drawing.Size(197, 53)
        Me.gaugeprompt.TabIndex = 55
        'Label3
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(188, 23)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 12)
        Me.Label3.TabIndex = 54
        Me.Label3.Text = "提示："
        'Label2
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 54)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.TabIndex = 53
        Me.Label2.Text = "数据集："
        'datasetname
        Me.datasetname.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.datasetname.FormattingEnabled = True
        Me.datasetname.Location = New System.Drawing.Point(73, 50)
        Me.datasetname.Name = "datasetname"
        Me.datasetname.Size = New System.Drawing.Size(103, 20)
        Me.datasetname.TabIndex = 52
        'gaugename
        Me.gaugename.Location = New System.Drawing.Point(73, 19)
        Me.gaugename.Name = "gaugename"
        Me.gaugename.Size = New System.Drawing.Size(103, 21)
        Me.gaugename.TabIndex = 1
        'Label1
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(26, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "名称："
        'TabPage3
        Me.TabPage3.Location = New System.Drawing.Point(4, 21)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(653, 350)
        Me.TabPage3.TabIndex = 4
        Me.TabPage3.Text = "操作"
        Me.TabPage3.UseVisualStyleBackColor = True
        'TabPage4
        Me.TabPage4.Controls.Add(Me.GroupBox5)
        Me.TabPage4.Controls.Add(Me.GroupBox4)
        Me.TabPage4.Controls.Add(Me.GroupBox3)
        Me.TabPage4.Controls.Add(Me.GroupBox2)
        Me.TabPage4.Location = New System.Drawing.Point(4, 21)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(653, 350)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "仪表面板"
        Me.TabPage4.UseVisualStyleBackColor = True
        'GroupBox5
        Me.GroupBox5.Controls.Add(Me.GlacialList1)
        Me.GroupBox5.Location = New System.Drawing.Point(335, 12)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(300, 134)
        Me.GroupBox5.TabIndex = 7
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "标签"
        'GlacialList1
        Me.GlacialList1.AllowColumnResize = True
        Me.GlacialList1.AllowMultiselect = True
        Me.GlacialList1.AlternateBackground = System.Drawing.Color.FloralWhite
        Me.GlacialList1.AlternatingColors = True
        Me.GlacialList1.AutoHeight = True
        Me.GlacialList1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.GlacialList1.BackgroundStretchToFit = True
        GLColumn1.ActivatedEmbeddedType = GlacialComponents.Controls.GLActivatedEmbeddedTypes.None
        GLColumn1.CheckBoxes = False
        GLColumn1.ImageIndex = -1
        GLColumn1.Name = "Column1"
        GLColumn1.NumericSort = False
        GLColumn1.Text = "名称"
        GLColumn1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GLColumn1.Width = 80
        GLColumn2.ActivatedEmbeddedType = GlacialComponents.Controls.GLActivatedEmbeddedTypes.None
        GLColumn2.CheckBoxes = False
        GLColumn2.ImageIndex = -1
        GLColumn2.Name = "Column1x"
        GLColumn2.NumericSort = False
        GLColumn2.Text = "值"
        GLColumn2.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GLColumn2.Width = 175
        Me.GlacialList1.Columns.AddRange(New GlacialComponents.Controls.GLColumn() {GLColumn1, GLColumn2})
        Me.GlacialList1.ControlStyle = GlacialComponents.Controls.GLControlStyles.XP
        Me.GlacialList1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GlacialList1.FullRowSelect = True
        Me.GlacialList1.GridColor = System.Drawing.Color.LightGray
        Me.GlacialList1.GridLines = GlacialComponents.Controls.GLGridLines.gridBoth
        Me.GlacialList1.GridLineStyle = GlacialComponents.Controls.GLGridLineStyles.gridNone
        Me.GlacialList1.GridTypes = GlacialComponents.Controls.GLGridTypes.gridAlways
        Me.GlacialList1.HeaderHeight = 22
        Me.GlacialList1.HeaderVisible = True
        Me.GlacialList1.HeaderWordWrap = False
        Me.GlacialList1.HotColumnTracking = True
        Me.GlacialList1.HotItemTracking = True
        Me.GlacialList1.HotTrackingColor = System.Drawing.Color.LightGray
        Me.GlacialList1.HoverEvents = False
        Me.GlacialList1.HoverTime = 1
        Me.GlacialList1.ImageList = Nothing
        Me.GlacialList1.ItemHeight = 19
        Me.GlacialList1.ItemWordWrap = False
        Me.GlacialList1.Location = New System.Drawing.Point(3, 17)
        Me.GlacialList1.Name = "GlacialList1"
        Me.GlacialList1.Selectable = True
        Me.GlacialList1.SelectedTextColor = System.Drawing.Color.White
        Me.GlacialList1.SelectionColor = System.Drawing.Color.DarkBlue
        Me.GlacialList1.ShowBorder = True
        Me.GlacialList1.ShowFocusRect = False
        Me.GlacialList1.Size = New System.Drawing.Size(294, 114)
        Me.GlacialList1.SortType = GlacialComponents.Controls.SortTypes.None
        Me.GlacialList1.SuperFlatHeaderColor = System.Drawing.Color.White
        Me.GlacialList1.TabIndex = 29
        Me.GlacialList1.Text = "GlacialList1"
        'GroupBox4
        Me.GroupBox4.Controls.Add(Me.Button20)
        Me.GroupBox4.Controls.Add(Me.pointfill)
        Me.GroupBox4.Controls.Add(Me.Button15)
        Me.GroupBox4.Controls.Add(Me.Label27)
        Me.GroupBox4.Controls.Add(Me.pointprompt)
        Me.GroupBox4.Controls.Add(Me.Label28)
        Me.GroupBox4.Controls.Add(Me.Button9)
        Me.GroupBox4.Controls.Add(Me.Label18)
        Me.GroupBox4.Controls.Add(Me.pointvalue)
        Me.GroupBox4.Controls.Add(Me.pointname)
        Me.GroupBox4.Controls.Add(Me.Label19)
        Me.GroupBox4.Location = New System.Drawing.Point(335, 173)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(297, 157)
        Me.GroupBox4.TabIndex = 6
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "指针"
        'Button20
        Me.Button20.Location = New System.Drawing.Point(13, 115)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(46, 24)
        Me.Button20.TabIndex = 77
        Me.Button20.Text = "编辑"
        Me.Button20.UseVisualStyleBackColor = True
        'pointfill
        Me.pointfill.FormattingEnabled = True
        Me.pointfill.Location = New System.Drawing.Point(63, 69)
        Me.pointfill.Name = "pointfill"
        Me.pointfill.Size = New System.Drawing.Size(85, 20)
        Me.pointfill.TabIndex = 76
        'Button15
        Me.Button15.Location = New System.Drawing.Point(154, 68)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(46, 24)
        Me.Button15.TabIndex = 75
        Me.Button15.Text = "编辑"
        Me.Button15.UseVisualStyleBackColor = True
        'Label27
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(18, 74)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(41, 12)
        Me.Label27.TabIndex = 73
        Me.Label27.Text = "填充："
        'pointprompt
        Me.pointprompt.Location = New System.Drawing.Point(63, 95)
        Me.pointprompt.Multiline = True
        Me.pointprompt.Name = "pointprompt"
        Me.pointprompt.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.pointprompt.Size = New System.Drawing.Size(195, 44)
        Me.pointprompt.TabIndex = 72
        'Label28
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(17, 97)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(41, 12)
        Me.Label28.TabIndex = 71
        Me.Label28.Text = "提示："
        'Button9
        Me.Button9.Location = New System.Drawing.Point(154, 40)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(46, 24)
        Me.Button9.TabIndex = 67
        Me.Button9.Text = "编辑"
        Me.Button9.UseVisualStyleBackColor = True
        'Label18
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(30, 44)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(29, 12)
        Me.Label18.TabIndex = 65
        Me.Label18.Text = "值："
        'pointvalue
        Me.pointvalue.Location = New System.Drawing.Point(63, 41)
        Me.pointvalue.Name = "pointvalue"
        Me.pointvalue.Size = New System.Drawing.Size(85, 21)
        Me.pointvalue.TabIndex = 66
        'pointname
        Me.pointname.Location = New System.Drawing.Point(63, 15)
        Me.pointname.Name = "pointname"
        Me.pointname.Size = New System.Drawing.Size(85, 21)
        Me.pointname.TabIndex = 64
        'Label19
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(18, 21)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(41, 12)
        Me.Label19.TabIndex = 63
        Me.Label19.Text = "名称："
        'GroupBox3
        Me.GroupBox3.Controls.Add(Me.TabControl2)
        Me.GroupBox3.Location = New System.Drawing.Point(13, 106)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(300, 228)
        Me.GroupBox3.TabIndex = 5
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "范围"
        'TabControl2
        Me.TabControl2.Controls.Add(Me.TabPage2)
        Me.TabControl2.Controls.Add(Me.TabPage5)
        Me.TabControl2.Controls.Add(Me.TabPage6)
        Me.TabControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl2.Location = New System.Drawing.Point(3, 17)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(294, 208)
        Me.TabControl2.TabIndex = 0
        'TabPage2
        Me.TabPage2.Controls.Add(Me.Button17)
        Me.TabPage2.Controls.Add(Me.scalefill)
        Me.TabPage2.Controls.Add(Me.Button12)
        Me.TabPage2.Controls.Add(Me.Label24)
        Me.TabPage2.Controls.Add(Me.scaleprompt)
        Me.TabPage2.Controls.Add(Me.Label9)
        Me.TabPage2.Controls.Add(Me.Button4)
        Me.TabPage2.Controls.Add(Me.Label8)
        Me.TabPage2.Controls.Add(Me.endvalue)
        Me.TabPage2.Controls.Add(Me.Button3)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.startvalue)
        Me.TabPage2.Controls.Add(Me.scalename)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Location = New System.Drawing.Point(4, 21)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(286, 183)
        Me.TabPage2.TabIndex = 0
        Me.TabPage2.Text = "红"
        Me.TabPage2.UseVisualStyleBackColor = True
        'Button17
        Me.Button17.Location = New System.Drawing.Point(14, 139)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(46, 24)
        Me.Button17.TabIndex = 62
        Me.Button17.Text = "编辑"
        Me.Button17.UseVisualStyleBackColor = True
        'scalefill
        Me.scalefill.FormattingEnabled = True
        Me.scalefill.Location = New System.Drawing.Point(64, 93)
        Me.scalefill.Name = "scalefill"
        Me.scalefill.Size = New System.Drawing.Size(85, 20)
        Me.scalefill.TabIndex = 61
        'Button12
        Me.Button12.Location = New System.Drawing.Point(155, 89)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(46, 24)
        Me.Button12.TabIndex = 60
        Me.Button12.Text = "编辑"
        Me.Button12.UseVisualStyleBackColor = True
        'Label24
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(19, 95)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(41, 12)
        Me.Label24.TabIndex = 58
        Me.Label24.Text = "填充："
        'scaleprompt
        Me.scaleprompt.Location = New System.Drawing.Point(64, 117)
        Me.scaleprompt.Multiline = True
        Me.scaleprompt.Name = "scaleprompt"
        Me.scaleprompt.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.scaleprompt.Size = New System.Drawing.Size(192, 46)
        Me.scaleprompt.TabIndex = 57
        'Label9
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(18, 119)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(41, 12)
        Me.Label9.TabIndex = 56
        Me.Label9.Text = "提示："
        'Button4
        Me.Button4.Location = New System.Drawing.Point(155, 62)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(46, 24)
        Me.Button4.TabIndex = 10
        Me.Button4.Text = "编辑"
        Me.Button4.UseVisualStyleBackColor = True
        'Label8
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(7, 68)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(53, 12)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "终点值："
        'endvalue
        Me.endvalue.Location = New System.Drawing.Point(64, 63)
        Me.endvalue.Name = "endvalue"
        Me.endvalue.Size = New System.Drawing.Size(85, 21)
        Me.endvalue.TabIndex = 9
        'Button3
        Me.Button3.Location = New System.Drawing.Point(155, 35)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(46, 24)
        Me.Button3.TabIndex = 7
        Me.Button3.Text = "编辑"
        Me.Button3.UseVisualStyleBackColor = True
        'Label7
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(7, 41)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 12)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "起始值："
        'startvalue
        Me.startvalue.Location = New System.Drawing.Point(64, 36)
        Me.startvalue.Name = "startvalue"
        Me.startvalue.Size = New System.Drawing.Size(85, 21)
        Me.startvalue.TabIndex = 6
        'scalename
        Me.scalename.Location = New System.Drawing.Point(64, 10)
        Me.scalename.Name = "scalename"
        Me.scalename.Size = New System.Drawing.Size(85, 21)
        Me.scalename.TabIndex = 3
        'Label6
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(19, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 12)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "名称："
        'TabPage5
        Me.TabPage5.Controls.Add(Me.Button18)
        Me.TabPage5.Controls.Add(Me.scalefill2)
        Me.TabPage5.Controls.Add(Me.Button13)
        Me.TabPage5.Controls.Add(Me.Label25)
        Me.TabPage5.Controls.Add(Me.scaleprompt2)
        Me.TabPage5.Controls.Add(Me.Label10)
        Me.TabPage5.Controls.Add(Me.Button5)
        Me.TabPage5.Controls.Add(Me.Label11)
        Me.TabPage5.Controls.Add(Me.endvalue2)
        Me.TabPage5.Controls.Add(Me.Button6)
        Me.TabPage5.Controls.Add(Me.Label12)
        Me.TabPage5.Controls.Add(Me.startvalue2)
        Me.TabPage5.Controls.Add(Me.scalename2)
        Me.TabPage5.Controls.Add(Me.Label13)
        Me.TabPage5.Location = New System.Drawing.Point(4, 21)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(286, 183)
        Me.TabPage5.TabIndex = 1
        Me.TabPage5.Text = "黄"
        Me.TabPage5.UseVisualStyleBackColor = True
        'Button18
        Me.Button18.Location = New System.Drawing.Point(16, 138)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(46, 24)
        Me.Button18.TabIndex = 73
        Me.Button18.Text = "编辑"
        Me.Button18.UseVisualStyleBackColor = True
        'scalefill2
        Me.scalefill2.FormattingEnabled = True
        Me.scalefill2.Location = New System.Drawing.Point(68, 89)
        Me.scalefill2.Name = "scalefill2"
        Me.scalefill2.Size = New System.Drawing.Size(85, 20)
        Me.scalefill2.TabIndex = 72
        'Button13
        Me.Button13.Location = New System.Drawing.Point(159, 89)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(46, 24)
        Me.Button13.TabIndex = 70
        Me.Button13.Text = "编辑"
        Me.Button13.UseVisualStyleBackColor = True
        'Label25
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(21, 95)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(41, 12)
        Me.Label25.TabIndex = 68
        Me.Label25.Text = "填充："
        'scaleprompt2
        Me.scaleprompt2.Location = New System.Drawing.Point(68, 117)
        Me.scaleprompt2.Multiline = True
        Me.scaleprompt2.Name = "scaleprompt2"
        Me.scaleprompt2.Size = New System.Drawing.Size(195, 45)
        Me.scaleprompt2.TabIndex = 67
        'Label10
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(21, 119)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(41, 12)
        Me.Label10.TabIndex = 66
        Me.Label10.Text = "提示："
        'Button5
        Me.Button5.Location = New System.Drawing.Point(159, 63)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(46, 24)
        Me.Button5.TabIndex = 65
        Me.Button5.Text = "编辑"
        Me.Button5.UseVisualStyleBackColor = True
        'Label11
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(9, 69)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(53, 12)
        Me.Label11.TabIndex = 63
        Me.Label11.Text = "终点值："
        'endvalue2
        Me.endvalue2.Location = New System.Drawing.Point(68, 64)
        Me.endvalue2.Name = "endvalue2"
        Me.endvalue2.Size = New System.Drawing.Size(85, 21)
        Me.endvalue2.TabIndex = 64
        'Button6
        Me.Button6.Location = New System.Drawing.Point(159, 36)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(46, 24)
        Me.Button6.TabIndex = 62
        Me.Button6.Text = "编辑"
        Me.Button6.UseVisualStyleBackColor = True
        'Label12
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(10, 42)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(53, 12)
        Me.Label12.TabIndex = 60
        Me.Label12.Text = "起始值："
        'startvalue2
        Me.startvalue2.Location = New System.Drawing.Point(68, 37)
        Me.startvalue2.Name = "startvalue2"
        Me.startvalue2.Size = New System.Drawing.Size(85, 21)
        Me.startvalue2.TabIndex = 61
        'scalename2
        Me.scalename2.Location = New System.Drawing.Point(68, 11)
        Me.scalename2.Name = "scalename2"
        Me.scalename2.Size = New System.Drawing.Size(85, 21)
        Me.scalename2.TabIndex = 59
        'Label13
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(22, 17)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(41, 12)
        Me.Label13.TabIndex = 58
        Me.Label13.Text = "名称："
        'TabPage6
        Me.TabPage6.Controls.Add(Me.Button19)
        Me.TabPage6.Controls.Add(Me.scalefill3)
        Me.TabPage6.Controls.Add(Me.Button14)
        Me.TabPage6.Controls.Add(Me.Label26)
        Me.TabPage6.Controls.Add(Me.scaleprompt3)
        Me.TabPage6.Controls.Add(Me.Label14)
        Me.TabPage6.Controls.Add(Me.Button7)
        Me.TabPage6.Controls.Add(Me.Label15)
        Me.TabPage6.Controls.Add(Me.endvalue3)
        Me.TabPage6.Controls.Add(Me.Button8)
        Me.TabPage6.Controls.Add(Me.Label16)
        Me.TabPage6.Controls.Add(Me.startvalue3)
        Me.TabPage6.Controls.Add(Me.scalename3)
        Me.TabPage6.Controls.Add(Me.Label17)
        Me.TabPage6.Location = New System.Drawing.Point(4, 21)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(286, 183)
        Me.TabPage6.TabIndex = 2
        Me.TabPage6.Text = "绿"
        Me.TabPage6.UseVisualStyleBackColor = True
        'Button19
        Me.Button19.Location = New System.Drawing.Point(17, 133)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(46, 24)
        Me.Button19.TabIndex = 72
        Me.Button19.Text = "编辑"
        Me.Button19.UseVisualStyleBackColor = True
        'scalefill3
        Me.scalefill3.FormattingEnabled = True
        Me.scalefill3.Location = New System.Drawing.Point(68, 90)
        Me.scalefill3.Name = "scalefill3"
        Me.scalefill3.Size = New System.Drawing.Size(85, 20)
        Me.scalefill3.TabIndex = 71
        'Button14
        Me.Button14.Location = New System.Drawing.Point(159, 89)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(46, 24)
        Me.Button14.TabIndex = 70
        Me.Button14.Text = "编辑"
        Me.Button14.UseVisualStyleBackColor = True
        'Label26
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(21, 95)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(41, 12)
        Me.Label26.TabIndex = 68
        Me.Label26.Text = "填充："
        'scaleprompt3
        Me.scaleprompt3.Location = New System.Drawing.Point(68, 116)
        Me.scaleprompt3.Multiline = True
        Me.scaleprompt3.Name = "scaleprompt3"
        Me.scaleprompt3.Size = New System.Drawing.Size(195, 44)
        Me.scaleprompt3.TabIndex = 67
        'Label14
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(21, 118)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(41, 12)
        Me.Label14.TabIndex = 66
        Me.Label14.Text = "提示："
        'Button7
        Me.Button7.Location = New System.Drawing.Point(159, 63)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(46, 24)
        Me.Button7.TabIndex = 65
        Me.Button7.Text = "编辑"
        Me.Button7.UseVisualStyleBackColor = True
        'Label15
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(10, 69)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(53, 12)
        Me.Label15.TabIndex = 63
        Me.Label15.Text = "终点值："
        'endvalue3
        Me.endvalue3.Location = New System.Drawing.Point(68, 64)
        Me.endvalue3.Name = "endvalue3"
        Me.endvalue3.Size = New System.Drawing.Size(85, 21)
        Me.endvalue3.TabIndex = 64
        'Button8
        Me.Button8.Location = New System.Drawing.Point(159, 36)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(46, 24)
        Me.Button8.TabIndex = 62
        Me.Button8.Text = "编辑"
        Me.Button8.UseVisualStyleBackColor = True
        'Label16
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(10, 42)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(53, 12)
        Me.Label16.TabIndex = 60
        Me.Label16.Text = "起始值："
        'startvalue3
        Me.startvalue3.Location = New System.Drawing.Point(68, 37)
        Me.startvalue3.Name = "startvalue3"
        Me.startvalue3.Size = New System.Drawing.Size(85, 21)
        Me.startvalue3.TabIndex = 61
        'scalename3
        Me.scalename3.Location = New System.Drawing.Point(68, 11)
        Me.scalename3.Name = "scalename3"
        Me.scalename3.Size = New System.Drawing.Size(85, 21)
        Me.scalename3.TabIndex = 59
        'Label17
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(22, 17)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(41, 12)
        Me.Label17.TabIndex = 58
        Me.Label17.Text = "名称："
        'GroupBox2
        Me.GroupBox2.Controls.Add(Me.Button2)
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.minvalue)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.maxvalue)
        Me.GroupBox2.Location = New System.Drawing.Point(13, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(232, 86)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "刻度"
        'Button2
        Me.Button2.Location = New System.Drawing.Point(172, 47)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(46, 24)
        Me.Button2.TabIndex = 5
        Me.Button2.Text = "编辑"
        Me.Button2.UseVisualStyleBackColor = True
        'Button1
        Me.Button1.Location = New System.Drawing.Point(171, 15)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(46, 24)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "编辑"
        Me.Button1.UseVisualStyleBackColor = True
        'Label5
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(5, 21)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 12)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "最小值："
        'minvalue
        Me.minvalue.Location = New System.Drawing.Point(62, 16)
        Me.minvalue.Name = "minvalue"
        Me.minvalue.Size = New System.Drawing.Size(103, 21)
        Me.minvalue.TabIndex = 3
        'Label4
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 54)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 12)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "最大值："
        'maxvalue
        Me.maxvalue.Location = New System.Drawing.Point(63, 49)
        Me.maxvalue.Name = "maxvalue"
        Me.maxvalue.Size = New System.Drawing.Size(103, 21)
        Me.maxvalue.TabIndex = 3
        'TextBox7
        Me.TextBox7.Location = New System.Drawing.Point(64, 117)
        Me.TextBox7.Multiline = True
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(195, 46)
        Me.TextBox7.TabIndex = 57
        'Label20
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(21, 119)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(41, 12)
        Me.Label20.TabIndex = 56
        Me.Label20.Text = "提示："
        'Button10
        Me.Button10.Location = New System.Drawing.Point(155, 62)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(46, 24)
        Me.Button10.TabIndex = 10
        Me.Button10.Text = "编辑"
        Me.Button10.UseVisualStyleBackColor = True
        'Label21
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(11, 68)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(53, 12)
        Me.Label21.TabIndex = 8
        Me.Label21.Text = "终点值："
        'TextBox8
        Me.TextBox8.Location = New System.Drawing.Point(64, 63)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(85, 21)
        Me.TextBox8.TabIndex = 9
        'Button11
        Me.Button11.Location = New System.Drawing.Point(155, 35)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(46, 24)
        Me.Button11.TabIndex = 7
        Me.Button11.Text = "编辑"
        Me.Button11.UseVisualStyleBackColor = True
        'Label22
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(11, 41)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(53, 12)
        Me.Label22.TabIndex = 5
        Me.Label22.Text = "起始值："
        'TextBox9
        Me.TextBox9.Location = New System.Drawing.Point(64, 36)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(85, 21)
        Me.TextBox9.TabIndex = 6
        'TextBox10
        Me.TextBox10.Location = New System.Drawing.Point(64, 10)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(85, 21)
        Me.TextBox10.TabIndex = 3
        'Label23
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(17, 16)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(41, 12)
        Me.Label23.TabIndex = 2
        Me.Label23.Text = "名称："
        'rp_modify_gaugepanel
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.ToolStrip3)
        Me.Name = "rp_modify_gaugepanel"
        Me.Size = New System.Drawing.Size(661, 400)
        Me.ToolStrip3.ResumeLayout(False)
        Me.ToolStrip3.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
