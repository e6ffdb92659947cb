Partial Class frmmain
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmmain))
        Me.TabPage读取物理表.Controls.Add(Me.ToolStrip6)
        Me.TabPage读取物理表.Location = New System.Drawing.Point(4, 22)
        Me.TabPage读取物理表.Name = "TabPage读取物理表"
        Me.TabPage读取物理表.Size = New System.Drawing.Size(644, 602)
        Me.TabPage读取物理表.TabIndex = 3
        Me.TabPage读取物理表.Text = "读取物理表"
        Me.TabPage读取物理表.UseVisualStyleBackColor = True
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 25)
        Me.SplitContainer3.Name = "SplitContainer3"
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.PropertyGrid19)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.ComboBox38)
        Me.SplitContainer3.Panel2MinSize = 1
        Me.SplitContainer3.Size = New System.Drawing.Size(644, 577)
        Me.SplitContainer3.SplitterDistance = 292
        Me.SplitContainer3.TabIndex = 35
        '
        'PropertyGrid19
        '
        Me.PropertyGrid19.Location = New System.Drawing.Point(3, 3)
        Me.PropertyGrid19.Name = "PropertyGrid19"
        Me.PropertyGrid19.PropertySort = System.Windows.Forms.PropertySort.Categorized
        Me.PropertyGrid19.Size = New System.Drawing.Size(289, 578)
        Me.PropertyGrid19.TabIndex = 32
        Me.PropertyGrid19.ToolbarVisible = False
        '
        'ComboBox38
        '
        Me.ComboBox38.FormattingEnabled = True
        Me.ComboBox38.Location = New System.Drawing.Point(312, 535)
        Me.ComboBox38.Name = "ComboBox38"
        Me.ComboBox38.Size = New System.Drawing.Size(63, 20)
        Me.ComboBox38.TabIndex = 9
        Me.ComboBox38.Visible = False
        '
        'ComboBox36
        '
        Me.ComboBox36.FormattingEnabled = True
        Me.ComboBox36.Location = New System.Drawing.Point(453, 557)
        Me.ComboBox36.Name = "ComboBox36"
        Me.ComboBox36.Size = New System.Drawing.Size(86, 20)
        Me.ComboBox36.TabIndex = 34
        Me.ComboBox36.Visible = False
        '
        'Label130
        '
        Me.Label130.AutoSize = True
        Me.Label130.Location = New System.Drawing.Point(380, 560)
        Me.Label130.Name = "Label130"
        Me.Label130.Size = New System.Drawing.Size(77, 12)
        Me.Label130.TabIndex = 10
        Me.Label130.Text = "来源数据源："
        Me.Label130.Visible = False
        '
        'ToolStrip6
        '
        Me.ToolStrip6.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton11, Me.ToolBar_ReadPhysicsTable})
        Me.ToolStrip6.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip6.Name = "ToolStrip6"
        Me.ToolStrip6.Size = New System.Drawing.Size(644, 25)
        Me.ToolStrip6.TabIndex = 33
        Me.ToolStrip6.Text = "ToolStrip6"
        '
        'ToolStripButton11
        '
        Me.ToolStripButton11.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton11.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton11.Image = CType(resources.GetObject("ToolStripButton11.Image"), System.Drawing.Image)
        Me.ToolStripButton11.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton11.Name = "ToolStripButton11"
        Me.ToolStripButton11.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton11.Text = "关闭"
        '
        'ToolBar_ReadPhysicsTable
        '
        Me.ToolBar_ReadPhysicsTable.Image = CType(resources.GetObject("ToolBar_ReadPhysicsTable.Image"), System.Drawing.Image)
        Me.ToolBar_ReadPhysicsTable.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBar_ReadPhysicsTable.Name = "ToolBar_ReadPhysicsTable"
        Me.ToolBar_ReadPhysicsTable.Size = New System.Drawing.Size(76, 22)
        Me.ToolBar_ReadPhysicsTable.Text = "读取对象"
        '
        'TabPage标准库设计
        '
        Me.TabPage标准库设计.Controls.Add(Me.SplitContainer14)
        Me.TabPage标准库设计.Controls.Add(Me.GroupBox7)
        Me.TabPage标准库设计.Controls.Add(Me.ToolStrip16)
        Me.TabPage标准库设计.Location = New System.Drawing.Point(4, 22)
        Me.TabPage标准库设计.Name = "TabPage标准库设计"
        Me.TabPage标准库设计.Size = New System.Drawing.Size(644, 602)
        Me.TabPage标准库设计.TabIndex = 4
        Me.TabPage标准库设计.Text = "标准库设计"
        Me.TabPage标准库设计.UseVisualStyleBackColor = True
        '
        'SplitContainer14
        '
        Me.SplitContainer14.Location = New System.Drawing.Point(3, 26)
        Me.SplitContainer14.Name = "SplitContainer14"
        '
        'SplitContainer14.Panel1
        '
        Me.SplitContainer14.Panel1.Controls.Add(Me.Panel8)
        Me.SplitContainer14.Panel1.Controls.Add(Me.PropertyGrid23)
        '
        'SplitContainer14.Panel2
        '
        Me.SplitContainer14.Panel2.Controls.Add(Me.GroupBox3)
        Me.SplitContainer14.Size = New System.Drawing.Size(641, 271)
        Me.SplitContainer14.SplitterDistance = 275
        Me.SplitContainer14.TabIndex = 37
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.Label20)
        Me.Panel8.Controls.Add(Me.ComboBox7)
        Me.Panel8.Controls.Add(Me.Label17)
        Me.Panel8.Controls.Add(Me.ComboBox6)
        Me.Panel8.Location = New System.Drawing.Point(6, 205)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(200, 63)
        Me.Panel8.TabIndex = 36
        Me.Panel8.Visible = False
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(119, 12)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(65, 12)
        Me.Label20.TabIndex = 21
        Me.Label20.Text = "对象属性："
        Me.Label20.Visible = False
        '
        'ComboBox7
        '
        Me.ComboBox7.FormattingEnabled = True
        Me.ComboBox7.Location = New System.Drawing.Point(121, 27)
        Me.ComboBox7.Name = "ComboBox7"
        Me.ComboBox7.Size = New System.Drawing.Size(52, 20)
        Me.ComboBox7.TabIndex = 22
        Me.ComboBox7.Visible = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(6, 12)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(65, 12)
        Me.Label17.TabIndex = 15
        Me.Label17.Text = "对象大类："
        Me.Label17.Visible = False
        '
        'ComboBox6
        '
        Me.ComboBox6.FormattingEnabled = True
        Me.ComboBox6.Items.AddRange(New Object() {"数据仓库元数据", "数据转换元数据", "OLAP数据库元数据"})
        Me.ComboBox6.Location = New System.Drawing.Point(8, 30)
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.Size = New System.Drawing.Size(106, 20)
        Me.ComboBox6.TabIndex = 18
        Me.ComboBox6.Text = "数据仓库元数据"
        Me.ComboBox6.Visible = False
        '
        'PropertyGrid23
        '
        Me.PropertyGrid23.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyGrid23.Location = New System.Drawing.Point(0, 0)
        Me.PropertyGrid23.Name = "PropertyGrid23"
        Me.PropertyGrid23.PropertySort = System.Windows.Forms.PropertySort.Categorized
        Me.PropertyGrid23.Size = New System.Drawing.Size(275, 271)
        Me.PropertyGrid23.TabIndex = 35
        Me.PropertyGrid23.ToolbarVisible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.tvwlibclass)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox3.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(362, 271)
        Me.GroupBox3.TabIndex = 36
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "对象属性"
        '
        'tvwlibclass
        '
        Me.tvwlibclass.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                        Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvwlibclass.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tvwlibclass.ItemHeight = 16
        Me.tvwlibclass.Location = New System.Drawing.Point(4, 18)
        Me.tvwlibclass.Name = "tvwlibclass"
        Me.tvwlibclass.ShowNodeToolTips = True
        Me.tvwlibclass.Size = New System.Drawing.Size(354, 249)
        Me.tvwlibclass.TabIndex = 0
        '
        'GroupBox7
        '
        Me.GroupBox7.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                        Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox7.Controls.Add(Me.ToolStrip17)
        Me.GroupBox7.Controls.Add(Me.DataGridView4)
        Me.GroupBox7.Location = New System.Drawing.Point(3, 303)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(638, 298)
        Me.GroupBox7.TabIndex = 24
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "标准库"
        Me.GroupBox7.Visible = False
        '
        'ToolStrip17
        '
        Me.ToolStrip17.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton23, Me.ToolStripButton24})
        Me.ToolStrip17.Location = New System.Drawing.Point(3, 17)
        Me.ToolStrip17.Name = "ToolStrip17"
        Me.ToolStrip17.Size = New System.Drawing.Size(632, 25)
        Me.ToolStrip17.TabIndex = 35
        Me.ToolStrip17.Text = "ToolStrip17"
        '
        'ToolStripButton23
        '
        Me.ToolStripButton23.Image = CType(resources.GetObject("ToolStripButton23.Image"), System.Drawing.Image)
        Me.ToolStripButton23.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton23.Name = "ToolStripButton23"
        Me.ToolStripButton23.Size = New System.Drawing.Size(52, 22)
        Me.ToolStripButton23.Text = "取消"
        '
        'ToolStripButton24
        '
        Me.ToolStripButton24.Image = CType(resources.GetObject("ToolStripButton24.Image"), System.Drawing.Image)
        Me.ToolStripButton24.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton24.Name = "ToolStripButton24"
        Me.ToolStripButton24.Size = New System.Drawing.Size(52, 22)
        Me.ToolStripButton24.Text = "保存"
        '
        'DataGridView4
        '
        Me.DataGridView4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                        Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView4.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView4.ContextMenuStrip = Me.CMenu字段
        Me.DataGridView4.Location = New System.Drawing.Point(2, 45)
        Me.DataGridView4.Name = "DataGridView4"
        Me.DataGridView4.RowTemplate.Height = 23
        Me.DataGridView4.Size = New System.Drawing.Size(633, 248)
        Me.DataGridView4.TabIndex = 0
        '
        'ToolStrip16
        '
        Me.ToolStrip16.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton22, Me.Tool_StandardLibrary_Save})
        Me.ToolStrip16.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip16.Name = "ToolStrip16"
        Me.ToolStrip16.Size = New System.Drawing.Size(644, 25)
        Me.ToolStrip16.TabIndex = 34
        Me.ToolStrip16.Text = "ToolStrip16"
        '
        'ToolStripButton22
        '
        Me.ToolStripButton22.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton22.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton22.Image = CType(resources.GetObject("ToolStripButton22.Image"), System.Drawing.Image)
        Me.ToolStripButton22.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton22.Name = "ToolStripButton22"
        Me.ToolStripButton22.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton22.Text = "关闭"
        '
        'Tool_StandardLibrary_Save
        '
        Me.Tool_StandardLibrary_Save.Image = CType(resources.GetObject("Tool_StandardLibrary_Save.Image"), System.Drawing.Image)
        Me.Tool_StandardLibrary_Save.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Tool_StandardLibrary_Save.Name = "Tool_StandardLibrary_Save"
        Me.Tool_StandardLibrary_Save.Size = New System.Drawing.Size(52, 22)
        Me.Tool_StandardLibrary_Save.Text = "保存"
        '
        'TabPage读取Dtsx文件
        '
        Me.TabPage读取Dtsx文件.Controls.Add(Me.SplitContainer4)
        Me.TabPage读取Dtsx文件.Controls.Add(Me.ComboBox8)
        Me.TabPage读取Dtsx文件.Controls.Add(Me.Label13)
        Me.TabPage读取Dtsx文件.Controls.Add(Me.ToolStrip5)
        Me.TabPage读取Dtsx文件.Controls.Add(Me.ToolStrip4)
        Me.TabPage读取Dtsx文件.Location = New System.Drawing.Point(4, 22)
        Me.TabPage读取Dtsx文件.Name = "TabPage读取Dtsx文件"
        Me.TabPage读取Dtsx文件.Size = New System.Drawing.Size(644, 602)
        Me.TabPage读取Dtsx文件.TabIndex = 5
        Me.TabPage读取Dtsx文件.Text = "读取Dtsx文件"
        Me.TabPage读取Dtsx文件.UseVisualStyleBackColor = True
        '
        'SplitContainer4
        '
        Me.SplitContainer4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer4.Location = New System.Drawing.Point(0, 25)
        Me.SplitContainer4.Name = "SplitContainer4"
        '
        'SplitContainer4.Panel1
        '
        Me.SplitContainer4.Panel1.Controls.Add(Me.ComboBox39)
        Me.SplitContainer4.Panel1.Controls.Add(Me.PropertyGrid18)
        Me.SplitContainer4.Panel2MinSize = 1
        Me.SplitContainer4.Size = New System.Drawing.Size(644, 577)
        Me.SplitContainer4.SplitterDistance = 293
        Me.SplitContainer4.TabIndex = 36
        '
        'ComboBox39
        '
        Me.ComboBox39.FormattingEnabled = True
        Me.ComboBox39.Location = New System.Drawing.Point(209, 535)
        Me.ComboBox39.Name = "ComboBox39"
        Me.ComboBox39.Size = New System.Drawing.Size(63, 20)
        Me.ComboBox39.TabIndex = 9
        Me.ComboBox39.Visible = False
        '
        'PropertyGrid18
        '
        Me.PropertyGrid18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyGrid18.Location = New System.Drawing.Point(0, 0)
        Me.PropertyGrid18.Name = "PropertyGrid18"
        Me.PropertyGrid18.PropertySort = System.Windows.Forms.PropertySort.Categorized
        Me.PropertyGrid18.Size = New System.Drawing.Size(293, 577)
        Me.PropertyGrid18.TabIndex = 29
        Me.PropertyGrid18.ToolbarVisible = False
        '
        'ComboBox8
        '
        Me.ComboBox8.FormattingEnabled = True
        Me.ComboBox8.Location = New System.Drawing.Point(475, 557)
        Me.ComboBox8.Name = "ComboBox8"
        Me.ComboBox8.Size = New System.Drawing.Size(69, 20)
        Me.ComboBox8.TabIndex = 22
        Me.ComboBox8.Visible = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(406, 560)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(65, 12)
        Me.Label13.TabIndex = 21
        Me.Label13.Text = "主题类型："
        Me.Label13.Visible = False
        '
        'ToolStrip5
        '
        Me.ToolStrip5.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton10, Me.ToolBar_ReadDTSXobj})
        Me.ToolStrip5.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip5.Name = "ToolStrip5"
        Me.ToolStrip5.Size = New System.Drawing.Size(644, 25)
        Me.ToolStrip5.TabIndex = 31
        Me.ToolStrip5.Text = "ToolStrip5"
        '
        'ToolStripButton10
        '
        Me.ToolStripButton10.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton10.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton10.Image = CType(resources.GetObject("ToolStripButton10.Image"), System.Drawing.Image)
        Me.ToolStripButton10.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton10.Name = "ToolStripButton10"
        Me.ToolStripButton10.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton10.Text = "关闭"
        '
        'ToolBar_ReadDTSXobj
        '
        Me.ToolBar_ReadDTSXobj.Image = CType(resources.GetObject("ToolBar_ReadDTSXobj.Image"), System.Drawing.Image)
        Me.ToolBar_ReadDTSXobj.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBar_ReadDTSXobj.Name = "ToolBar_ReadDTSXobj"
        Me.ToolBar_ReadDTSXobj.Size = New System.Drawing.Size(76, 22)
        Me.ToolBar_ReadDTSXobj.Text = "读取对象"
        '
        'ToolStrip4
        '
        Me.ToolStrip4.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton4, Me.ToolStripButton9})
        Me.ToolStrip4.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip4.Name = "ToolStrip4"
        Me.ToolStrip4.Size = New System.Drawing.Size(644, 25)
        Me.ToolStrip4.TabIndex = 30
        Me.ToolStrip4.Text = "ToolStrip4"
        Me.ToolStrip4.Visible = False
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton4.Text = "关闭"
        '
        'ToolStripButton9
        '
        Me.ToolStripButton9.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton9.Image = CType(resources.GetObject("ToolStripButton9.Image"), System.Drawing.Image)
        Me.ToolStripButton9.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton9.Name = "ToolStripButton9"
        Me.ToolStripButton9.Size = New System.Drawing.Size(76, 22)
        Me.ToolStripButton9.Text = "读取对象"
        '
        'TabPage数据转换主题设计
        '
        Me.TabPage数据转换主题设计.Controls.Add(Me.SplitContainer5)
        Me.TabPage数据转换主题设计.Controls.Add(Me.ToolStrip9)
        Me.TabPage数据转换主题设计.Controls.Add(Me.ComboBox9)
        Me.TabPage数据转换主题设计.Controls.Add(Me.Label22)
        Me.TabPage数据转换主题设计.Location = New System.Drawing.Point(4, 22)
        Me.TabPage数据转换主题设计.Name = "TabPage数据转换主题设计"
        Me.TabPage数据转换主题设计.Size = New System.Drawing.Size(644, 602)
        Me.TabPage数据转换主题设计.TabIndex = 6
        Me.TabPage数据转换主题设计.Text = "数据转换主题设计"
        Me.TabPage数据转换主题设计.UseVisualStyleBackColor = True
        '
        'SplitContainer5
        '
        Me.SplitContainer5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer5.Location = New System.Drawing.Point(0, 25)
        Me.SplitContainer5.Name = "SplitContainer5"
        '
        'SplitContainer5.Panel1
        '
        Me.SplitContainer5.Panel1.Controls.Add(Me.ComboBox40)
        Me.SplitContainer5.Panel1.Controls.Add(Me.PropertyGrid16)
        Me.SplitContainer5.Panel2MinSize = 1
        Me.SplitContainer5.Size = New System.Drawing.Size(644, 577)
        Me.SplitContainer5.SplitterDistance = 293
        Me.SplitContainer5.TabIndex = 36
        '
        'ComboBox40
        '
        Me.ComboBox40.FormattingEnabled = True
        Me.ComboBox40.Location = New System.Drawing.Point(212, 537)
        Me.ComboBox40.Name = "ComboBox40"
        Me.ComboBox40.Size = New System.Drawing.Size(63, 20)
        Me.ComboBox40.TabIndex = 9
        Me.ComboBox40.Visible = False
        '
        'PropertyGrid16
        '
        Me.PropertyGrid16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyGrid16.Location = New System.Drawing.Point(0, 0)
        Me.PropertyGrid16.Name = "PropertyGrid16"
        Me.PropertyGrid16.PropertySort = System.Windows.Forms.PropertySort.Categorized
        Me.PropertyGrid16.Size = New System.Drawing.Size(293, 577)
        Me.PropertyGrid16.TabIndex = 14
        Me.PropertyGrid16.ToolbarVisible = False
        '
        'ToolStrip9
        '
        Me.ToolStrip9.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton14})
        Me.ToolStrip9.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip9.Name = "ToolStrip9"
        Me.ToolStrip9.Size = New System.Drawing.Size(644, 25)
        Me.ToolStrip9.TabIndex = 32
        Me.ToolStrip9.Text = "ToolStrip9"
        '
        'ToolStripButton14
        '
        Me.ToolStripButton14.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton14.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton14.Image = CType(resources.GetObject("ToolStripButton14.Image"), System.Drawing.Image)
        Me.ToolStripButton14.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton14.Name = "ToolStripButton14"
        Me.ToolStripButton14.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton14.Text = "关闭"
        '
        'ComboBox9
        '
        Me.ComboBox9.FormattingEnabled = True
        Me.ComboBox9.Location = New System.Drawing.Point(437, 541)
        Me.ComboBox9.Name = "ComboBox9"
        Me.ComboBox9.Size = New System.Drawing.Size(81, 20)
        Me.ComboBox9.TabIndex = 9
        Me.ComboBox9.Visible = False
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(366, 544)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(65, 12)
        Me.Label22.TabIndex = 4
        Me.Label22.Text = "主题类型："
        Me.Label22.Visible = False
        '
        'TabPage生成Dtsx文件
        '
        Me.TabPage生成Dtsx文件.Controls.Add(Me.SplitContainer6)
        Me.TabPage生成Dtsx文件.Controls.Add(Me.ToolStrip3)
        Me.TabPage生成Dtsx文件.Location = New System.Drawing.Point(4, 22)
        Me.TabPage生成Dtsx文件.Name = "TabPage生成Dtsx文件"
        Me.TabPage生成Dtsx文件.Size = New System.Drawing.Size(644, 602)
        Me.TabPage生成Dtsx文件.TabIndex = 7
        Me.TabPage生成Dtsx文件.Text = "生成Dtsx文件"
        Me.TabPage生成Dtsx文件.UseVisualStyleBackColor = True
        '
        'SplitContainer6
        '
        Me.SplitContainer6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer6.Location = New System.Drawing.Point(0, 25)
        Me.SplitContainer6.Name = "SplitContainer6"
        '
        'SplitContainer6.Panel1
        '
        Me.SplitContainer6.Panel1.Controls.Add(Me.ComboBox41)
        Me.SplitContainer6.Panel1.Controls.Add(Me.PropertyGrid17)
        Me.SplitContainer6.Panel2MinSize = 1
        Me.SplitContainer6.Size = New System.Drawing.Size(644, 577)
        Me.SplitContainer6.SplitterDistance = 293
        Me.SplitContainer6.TabIndex = 36
        '
        'ComboBox41
        '
        Me.ComboBox41.FormattingEnabled = True
        Me.ComboBox41.Location = New System.Drawing.Point(212, 528)
        Me.ComboBox41.Name = "ComboBox41"
        Me.ComboBox41.Size = New System.Drawing.Size(63, 20)
        Me.ComboBox41.TabIndex = 9
        Me.ComboBox41.Visible = False
        '
        'PropertyGrid17
        '
        Me.PropertyGrid17.Location = New System.Drawing.Point(3, 3)
        Me.PropertyGrid17.Name = "PropertyGrid17"
        Me.PropertyGrid17.PropertySort = System.Windows.Forms.PropertySort.Categorized
        Me.PropertyGrid17.Size = New System.Drawing.Size(289, 578)
        Me.PropertyGrid17.TabIndex = 27
        Me.PropertyGrid17.ToolbarVisible = False
        '
        'ToolStrip3
        '
        Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolBar_Exit, Me.ToolBar_GenerationObj})
        Me.ToolStrip3.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip3.Name = "ToolStrip3"
        Me.ToolStrip3.Size = New System.Drawing.Size(644, 25)
        Me.ToolStrip3.TabIndex = 28
        Me.ToolStrip3.Text = "ToolStrip3"
        '
        'ToolBar_Exit
        '
        Me.ToolBar_Exit.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolBar_Exit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBar_Exit.Image = CType(resources.GetObject("ToolBar_Exit.Image"), System.Drawing.Image)
        Me.ToolBar_Exit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBar_Exit.Name = "ToolBar_Exit"
        Me.ToolBar_Exit.Size = New System.Drawing.Size(23, 22)
        Me.ToolBar_Exit.Text = "关闭"
        '
        'ToolBar_GenerationObj
        '
        Me.ToolBar_GenerationObj.Image = CType(resources.GetObject("ToolBar_GenerationObj.Image"), System.Drawing.Image)
        Me.ToolBar_GenerationObj.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBar_GenerationObj.Name = "ToolBar_GenerationObj"
        Me.ToolBar_GenerationObj.Size = New System.Drawing.Size(76, 22)
        Me.ToolBar_GenerationObj.Text = "生成对象"
        '
        'TabPage数据源设计
        '
        Me.TabPage数据源设计.Controls.Add(Me.SplitContainer7)
        Me.TabPage数据源设计.Controls.Add(Me.ToolStrip11)
        Me.TabPage数据源设计.Controls.Add(Me.ComboBox10)
        Me.TabPage数据源设计.Location = New System.Drawing.Point(4, 22)
        Me.TabPage数据源设计.Name = "TabPage数据源设计"
        Me.TabPage数据源设计.Size = New System.Drawing.Size(644, 602)
        Me.TabPage数据源设计.TabIndex = 8
        Me.TabPage数据源设计.Text = "数据源设计"
        Me.TabPage数据源设计.UseVisualStyleBackColor = True
        '
        'SplitContainer7
        '
        Me.SplitContainer7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer7.Location = New System.Drawing.Point(0, 25)
        Me.SplitContainer7.Name = "SplitContainer7"
        '
        'SplitContainer7.Panel1
        '
        Me.SplitContainer7.Panel1.Controls.Add(Me.ComboBox42)
        Me.SplitContainer7.Panel1.Controls.Add(Me.PropertyGrid6)
        Me.SplitContainer7.Panel2MinSize = 1
        Me.SplitContainer7.Size = New System.Drawing.Size(644, 577)
        Me.SplitContainer7.SplitterDistance = 292
        Me.SplitContainer7.TabIndex = 36
        '
        'ComboBox42
        '
        Me.ComboBox42.FormattingEnabled = True
        Me.ComboBox42.Location = New System.Drawing.Point(212, 527)
        Me.ComboBox42.Name = "ComboBox42"
        Me.ComboBox42.Size = New System.Drawing.Size(63, 20)
        Me.ComboBox42.TabIndex = 9
        Me.ComboBox42.Visible = False
        '
        'PropertyGrid6
        '
        Me.PropertyGrid6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyGrid6.Location = New System.Drawing.Point(0, 0)
        Me.PropertyGrid6.Name = "PropertyGrid6"
        Me.PropertyGrid6.PropertySort = System.Windows.Forms.PropertySort.Categorized
        Me.PropertyGrid6.Size = New System.Drawing.Size(292, 577)
        Me.PropertyGrid6.TabIndex = 13
        Me.PropertyGrid6.ToolbarVisible = False
        '
        'ToolStrip11
        '
        Me.ToolStrip11.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton16, Me.ToolBar_DataSourceDesign, Me.ToolBar_ConnTest})
        Me.ToolStrip11.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip11.Name = "ToolStrip11"
        Me.ToolStrip11.Size = New System.Drawing.Size(644, 25)
        Me.ToolStrip11.TabIndex = 29
        Me.ToolStrip11.Text = "ToolStrip11"
        '
        'ToolStripButton16
        '
        Me.ToolStripButton16.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton16.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton16.Image = CType(resources.GetObject("ToolStripButton16.Image"), System.Drawing.Image)
        Me.ToolStripButton16.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton16.Name = "ToolStripButton16"
        Me.ToolStripButton16.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton16.Text = "关闭"
        '
        'ToolBar_DataSourceDesign
        '
        Me.ToolBar_DataSourceDesign.Image = CType(resources.GetObject("ToolBar_DataSourceDesign.Image"), System.Drawing.Image)
        Me.ToolBar_DataSourceDesign.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBar_DataSourceDesign.Name = "ToolBar_DataSourceDesign"
        Me.ToolBar_DataSourceDesign.Size = New System.Drawing.Size(52, 22)
        Me.ToolBar_DataSourceDesign.Text = "保存"
        '
        'ToolBar_ConnTest
        '
        Me.ToolBar_ConnTest.Image = CType(resources.GetObject("ToolBar_ConnTest.Image"), System.Drawing.Image)
        Me.ToolBar_ConnTest.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBar_ConnTest.Name = "ToolBar_ConnTest"
        Me.ToolBar_ConnTest.Size = New System.Drawing.Size(76, 22)
        Me.ToolBar_ConnTest.Text = "测试连接"
        '
        'ComboBox10
        '
        Me.ComboBox10.Enabled = False
        Me.ComboBox10.FormattingEnabled = True
        Me.ComboBox10.Location = New System.Drawing.Point(541, 541)
        Me.ComboBox10.Name = "ComboBox10"
        Me.ComboBox10.Size = New System.Drawing.Size(81, 20)
        Me.ComboBox10.TabIndex = 9
        Me.ComboBox10.Visible = False
        '
        'TabPage变量设计
        '
        Me.TabPage变量设计.Controls.Add(Me.SplitContainer8)
        Me.TabPage变量设计.Controls.Add(Me.ToolStrip12)
        Me.TabPage变量设计.Controls.Add(Me.ComboBox11)
        Me.TabPage变量设计.Controls.Add(Me.Label32)
        Me.TabPage变量设计.Location = New System.Drawing.Point(4, 22)
        Me.TabPage变量设计.Name = "TabPage变量设计"
        Me.TabPage变量设计.Size = New System.Drawing.Size(644, 602)
        Me.TabPage变量设计.TabIndex = 9
        Me.TabPage变量设计.Text = "变量设计"
        Me.TabPage变量设计.UseVisualStyleBackColor = True
        '
        'SplitContainer8
        '
        Me.SplitContainer8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer8.Location = New System.Drawing.Point(0, 25)
        Me.SplitContainer8.Name = "SplitContainer8"
        '
        'SplitContainer8.Panel1
        '
        Me.SplitContainer8.Panel1.Controls.Add(Me.ComboBox43)
        Me.SplitContainer8.Panel1.Controls.Add(Me.PropertyGrid15)
        Me.SplitContainer8.Panel2MinSize = 1
        Me.SplitContainer8.Size = New System.Drawing.Size(644, 577)
        Me.SplitContainer8.SplitterDistance = 293
        Me.SplitContainer8.TabIndex = 36
        '
        'ComboBox43
        '
        Me.ComboBox43.FormattingEnabled = True
        Me.ComboBox43.Location = New System.Drawing.Point(214, 537)
        Me.ComboBox43.Name = "ComboBox43"
        Me.ComboBox43.Size = New System.Drawing.Size(63, 20)
        Me.ComboBox43.TabIndex = 9
        Me.ComboBox43.Visible = False
        '
        'PropertyGrid15
        '
        Me.PropertyGrid15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyGrid15.Location = New System.Drawing.Point(0, 0)
        Me.PropertyGrid15.Name = "PropertyGrid15"
        Me.PropertyGrid15.PropertySort = System.Windows.Forms.PropertySort.Categorized
        Me.PropertyGrid15.Size = New System.Drawing.Size(293, 577)
        Me.PropertyGrid15.TabIndex = 14
        Me.PropertyGrid15.ToolbarVisible = False
        '
        'ToolStrip12
        '
        Me.ToolStrip12.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton17})
        Me.ToolStrip12.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip12.Name = "ToolStrip12"
        Me.ToolStrip12.Size = New System.Drawing.Size(644, 25)
        Me.ToolStrip12.TabIndex = 30
        Me.ToolStrip12.Text = "ToolStrip12"
        '
        'ToolStripButton17
        '
        Me.ToolStripButton17.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton17.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton17.Image = CType(resources.GetObject("ToolStripButton17.Image"), System.Drawing.Image)
        Me.ToolStripButton17.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton17.Name = "ToolStripButton17"
        Me.ToolStripButton17.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton17.Text = "关闭"
        '
        'ComboBox11
        '
        Me.ComboBox11.FormattingEnabled = True
        Me.ComboBox11.Location = New System.Drawing.Point(450, 549)
        Me.ComboBox11.Name = "ComboBox11"
        Me.ComboBox11.Size = New System.Drawing.Size(81, 20)
        Me.ComboBox11.TabIndex = 9
        Me.ComboBox11.Visible = False
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(379, 552)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(65, 12)
        Me.Label32.TabIndex = 4
        Me.Label32.Text = "数据类型："
        Me.Label32.Visible = False
        '
        'TabPage数据源选择
        '
        Me.TabPage数据源选择.Controls.Add(Me.GroupBox13)
        Me.TabPage数据源选择.Location = New System.Drawing.Point(4, 22)
        Me.TabPage数据源选择.Name = "TabPage数据源选择"
        Me.TabPage数据源选择.Size = New System.Drawing.Size(644, 602)
        Me.TabPage数据源选择.TabIndex = 10
        Me.TabPage数据源选择.Text = "数据源选择"
        Me.TabPage数据源选择.UseVisualStyleBackColor = True
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.ListBox1)
        Me.GroupBox13.Controls.Add(Me.TextBox23)
        Me.GroupBox13.Controls.Add(Me.Label35)
        Me.GroupBox13.Controls.Add(Me.Button30)
        Me.GroupBox13.Controls.Add(Me.ComboBox12)
        Me.GroupBox13.Controls.Add(Me.Label36)
        Me.GroupBox13.Controls.Add(Me.TextBox24)
        Me.GroupBox13.Controls.Add(Me.Label37)
        Me.GroupBox13.Controls.Add(Me.TextBox25)
        Me.GroupBox13.Controls.Add(Me.Label38)
        Me.GroupBox13.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox13.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(644, 313)
        Me.GroupBox13.TabIndex = 11
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "数据源选择"
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 12
        Me.ListBox1.Location = New System.Drawing.Point(19, 106)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(553, 136)
        Me.ListBox1.TabIndex = 12
        '
        'TextBox23
        '
        Me.TextBox23.Location = New System.Drawing.Point(235, 62)
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New System.Drawing.Size(337, 21)
        Me.TextBox23.TabIndex = 11
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(188, 66)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(53, 12)
        Me.Label35.TabIndex = 10
        Me.Label35.Text = "连接串："
        '
        'Button30
        '
        Me.Button30.Location = New System.Drawing.Point(504, 257)
        Me.Button30.Name = "Button30"
        Me.Button30.Size = New System.Drawing.Size(68, 28)
        Me.Button30.TabIndex = 0
        Me.Button30.Text = "保存"
        Me.Button30.UseVisualStyleBackColor = True
        '
        'ComboBox12
        '
        Me.ComboBox12.FormattingEnabled = True
        Me.ComboBox12.Location = New System.Drawing.Point(88, 63)
        Me.ComboBox12.Name = "ComboBox12"
        Me.ComboBox12.Size = New System.Drawing.Size(94, 20)
        Me.ComboBox12.TabIndex = 9
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(17, 66)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(77, 12)
        Me.Label36.TabIndex = 4
        Me.Label36.Text = "数据源类型："
        '
        'TextBox24
        '
        Me.TextBox24.Location = New System.Drawing.Point(235, 26)
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New System.Drawing.Size(337, 21)
        Me.TextBox24.TabIndex = 5
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(188, 29)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(41, 12)
        Me.Label37.TabIndex = 4
        Me.Label37.Text = "说明："
        '
        'TextBox25
        '
        Me.TextBox25.Location = New System.Drawing.Point(88, 26)
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New System.Drawing.Size(96, 21)
        Me.TextBox25.TabIndex = 3
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(17, 29)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(77, 12)
        Me.Label38.TabIndex = 2
        Me.Label38.Text = "数据源名称："
        '
        'TabPageSQL任务设计
        '
        Me.TabPageSQL任务设计.Controls.Add(Me.GroupBox14)
        Me.TabPageSQL任务设计.Controls.Add(Me.ToolStrip23)
        Me.TabPageSQL任务设计.Location = New System.Drawing.Point(4, 22)
        Me.TabPageSQL任务设计.Name = "TabPageSQL任务设计"
        Me.TabPageSQL任务设计.Size = New System.Drawing.Size(644, 602)
        Me.TabPageSQL任务设计.TabIndex = 11
        Me.TabPageSQL任务设计.Text = "SQL任务设计"
        Me.TabPageSQL任务设计.UseVisualStyleBackColor = True
        '
        'GroupBox14
        '
        Me.GroupBox14.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                        Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox14.Controls.Add(Me.SplitContainer15)
        Me.GroupBox14.Controls.Add(Me.GroupBox8)
        Me.GroupBox14.Controls.Add(Me.RichTextBox2)
        Me.GroupBox14.Controls.Add(Me.TextBox30)
        Me.GroupBox14.Controls.Add(Me.GroupBox15)
        Me.GroupBox14.Location = New System.Drawing.Point(0, 26)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(644, 577)
        Me.GroupBox14.TabIndex = 12
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "任务属性"
        '
        'SplitContainer15
        '
        Me.SplitContainer15.Location = New System.Drawing.Point(3, 14)
        Me.SplitContainer15.Name = "SplitContainer15"
        '
        'SplitContainer15.Panel1
        '
        Me.SplitContainer15.Panel1.Controls.Add(Me.Panel9)
        Me.SplitContainer15.Panel1.Controls.Add(Me.PropertyGrid26)
        '
        'SplitContainer15.Panel2
        '
        Me.SplitContainer15.Panel2.Controls.Add(Me.GroupBox5)
        Me.SplitContainer15.Panel2.Controls.Add(Me.GroupBox6)
        Me.SplitContainer15.Panel2.Controls.Add(Me.ListView15)
        Me.SplitContainer15.Size = New System.Drawing.Size(638, 273)
        Me.SplitContainer15.SplitterDistance = 275
        Me.SplitContainer15.TabIndex = 42
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.Label47)
        Me.Panel9.Controls.Add(Me.Label40)
        Me.Panel9.Controls.Add(Me.Label48)
        Me.Panel9.Controls.Add(Me.Label44)
        Me.Panel9.Controls.Add(Me.ComboBox16)
        Me.Panel9.Controls.Add(Me.ComboBox15)
        Me.Panel9.Controls.Add(Me.ComboBox14)
        Me.Panel9.Controls.Add(Me.Label39)
        Me.Panel9.Controls.Add(Me.ComboBox17)
        Me.Panel9.Controls.Add(Me.ComboBox13)
        Me.Panel9.Location = New System.Drawing.Point(3, 205)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(276, 65)
        Me.Panel9.TabIndex = 16
        Me.Panel9.Visible = False
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(193, 38)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(41, 12)
        Me.Label47.TabIndex = 29
        Me.Label47.Text = "目的："
        Me.Label47.Visible = False
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(119, 9)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(65, 12)
        Me.Label40.TabIndex = 4
        Me.Label40.Text = "任务类型："
        Me.Label40.Visible = False
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(102, 36)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(53, 12)
        Me.Label48.TabIndex = 32
        Me.Label48.Text = "目的表："
        Me.Label48.Visible = False
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(5, 12)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(53, 12)
        Me.Label44.TabIndex = 16
        Me.Label44.Text = "数据源："
        Me.Label44.Visible = False
        '
        'ComboBox16
        '
        Me.ComboBox16.FormattingEnabled = True
        Me.ComboBox16.Location = New System.Drawing.Point(229, 35)
        Me.ComboBox16.Name = "ComboBox16"
        Me.ComboBox16.Size = New System.Drawing.Size(59, 20)
        Me.ComboBox16.TabIndex = 30
        Me.ComboBox16.Visible = False
        '
        'ComboBox15
        '
        Me.ComboBox15.FormattingEnabled = True
        Me.ComboBox15.Location = New System.Drawing.Point(76, 9)
        Me.ComboBox15.Name = "ComboBox15"
        Me.ComboBox15.Size = New System.Drawing.Size(37, 20)
        Me.ComboBox15.TabIndex = 17
        Me.ComboBox15.Visible = False
        '
        'ComboBox14
        '
        Me.ComboBox14.FormattingEnabled = True
        Me.ComboBox14.Location = New System.Drawing.Point(56, 35)
        Me.ComboBox14.Name = "ComboBox14"
        Me.ComboBox14.Size = New System.Drawing.Size(42, 20)
        Me.ComboBox14.TabIndex = 13
        Me.ComboBox14.Visible = False
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(5, 38)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(59, 12)
        Me.Label39.TabIndex = 10
        Me.Label39.Text = "SQL来源："
        Me.Label39.Visible = False
        '
        'ComboBox17
        '
        Me.ComboBox17.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBox17.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBox17.FormattingEnabled = True
        Me.ComboBox17.Location = New System.Drawing.Point(150, 32)
        Me.ComboBox17.Name = "ComboBox17"
        Me.ComboBox17.Size = New System.Drawing.Size(44, 20)
        Me.ComboBox17.TabIndex = 31
        Me.ComboBox17.Visible = False
        '
        'ComboBox13
        '
        Me.ComboBox13.FormattingEnabled = True
        Me.ComboBox13.Location = New System.Drawing.Point(190, 6)
        Me.ComboBox13.Name = "ComboBox13"
        Me.ComboBox13.Size = New System.Drawing.Size(44, 20)
        Me.ComboBox13.TabIndex = 9
        Me.ComboBox13.Visible = False
        '
        'PropertyGrid26
        '
        Me.PropertyGrid26.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyGrid26.Location = New System.Drawing.Point(0, 0)
        Me.PropertyGrid26.Name = "PropertyGrid26"
        Me.PropertyGrid26.PropertySort = System.Windows.Forms.PropertySort.Categorized
        Me.PropertyGrid26.Size = New System.Drawing.Size(275, 273)
        Me.PropertyGrid26.TabIndex = 42
        Me.PropertyGrid26.ToolbarVisible = False
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.CheckedListBox1)
        Me.GroupBox5.Location = New System.Drawing.Point(2, 0)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(178, 273)
        Me.GroupBox5.TabIndex = 40
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "读入变量"
        '
        'CheckedListBox1
        '
        Me.CheckedListBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                        Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckedListBox1.CheckOnClick = True
        Me.CheckedListBox1.FormattingEnabled = True
        Me.CheckedListBox1.Location = New System.Drawing.Point(3, 11)
        Me.CheckedListBox1.Name = "CheckedListBox1"
        Me.CheckedListBox1.Size = New System.Drawing.Size(171, 260)
        Me.CheckedListBox1.TabIndex = 25
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.CheckedListBox2)
        Me.GroupBox6.Location = New System.Drawing.Point(184, 0)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(178, 276)
        Me.GroupBox6.TabIndex = 40
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "返回变量"
        '
        'CheckedListBox2
        '
        Me.CheckedListBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                        Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckedListBox2.CheckOnClick = True
        Me.CheckedListBox2.FormattingEnabled = True
        Me.CheckedListBox2.Location = New System.Drawing.Point(3, 11)
        Me.CheckedListBox2.Name = "CheckedListBox2"
        Me.CheckedListBox2.Size = New System.Drawing.Size(171, 260)
        Me.CheckedListBox2.TabIndex = 26
        '
        'ListView15
        '
        Me.ListView15.AllowDrop = True
        Me.ListView15.Location = New System.Drawing.Point(3, 3)
        Me.ListView15.Name = "ListView15"
        Me.ListView15.Size = New System.Drawing.Size(177, 267)
        Me.ListView15.StateImageList = Me.ImageList1
        Me.ListView15.TabIndex = 36
        Me.ListView15.UseCompatibleStateImageBehavior = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "pub.ico")
        Me.ImageList1.Images.SetKeyName(1, "calc.ico")
        Me.ImageList1.Images.SetKeyName(2, "table.ico")
        Me.ImageList1.Images.SetKeyName(3, "view.ico")
        Me.ImageList1.Images.SetKeyName(4, "BusinessIntelligenceSolution.ico")
        Me.ImageList1.Images.SetKeyName(5, "Cube.ico")
        Me.ImageList1.Images.SetKeyName(6, "dataflow.ico")
        Me.ImageList1.Images.SetKeyName(7, "DataSource.ico")
        Me.ImageList1.Images.SetKeyName(8, "DataSourceview.ico")
        Me.ImageList1.Images.SetKeyName(9, "dim.ico")
        Me.ImageList1.Images.SetKeyName(10, "dim1.ico")
        Me.ImageList1.Images.SetKeyName(11, "Dimension.ico")
        Me.ImageList1.Images.SetKeyName(12, "dsv.ico")
        Me.ImageList1.Images.SetKeyName(13, "dts.ico")
        Me.ImageList1.Images.SetKeyName(14, "dw.ico")
        Me.ImageList1.Images.SetKeyName(15, "folder.ico")
        Me.ImageList1.Images.SetKeyName(16, "measure.ico")
        Me.ImageList1.Images.SetKeyName(17, "olap.ico")
        Me.ImageList1.Images.SetKeyName(18, "project.ico")
        Me.ImageList1.Images.SetKeyName(19, "Role.ico")
        Me.ImageList1.Images.SetKeyName(20, "root.ico")
        Me.ImageList1.Images.SetKeyName(21, "share.ico")
        Me.ImageList1.Images.SetKeyName(22, "table1.ico")
        Me.ImageList1.Images.SetKeyName(23, "task.ico")
        Me.ImageList1.Images.SetKeyName(24, "var.ico")
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.RichTextBox1)
        Me.GroupBox8.Location = New System.Drawing.Point(0, 293)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(645, 135)
        Me.GroupBox8.TabIndex = 41
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "SQL脚本"
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                        Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBox1.EnableAutoDragDrop = True
        Me.RichTextBox1.Location = New System.Drawing.Point(3, 20)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(638, 110)
        Me.RichTextBox1.TabIndex = 15
        Me.RichTextBox1.Text = ""
        '
        'RichTextBox2
        '
        Me.RichTextBox2.Location = New System.Drawing.Point(121, 548)
        Me.RichTextBox2.Name = "RichTextBox2"
        Me.RichTextBox2.Size = New System.Drawing.Size(484, 21)
        Me.RichTextBox2.TabIndex = 30
        Me.RichTextBox2.Text = ""
        Me.RichTextBox2.Visible = False
        '
        'TextBox30
        '
        Me.TextBox30.Location = New System.Drawing.Point(3, 548)
        Me.TextBox30.Name = "TextBox30"
        Me.TextBox30.Size = New System.Drawing.Size(193, 21)
        Me.TextBox30.TabIndex = 29
        Me.TextBox30.Visible = False
        '
        'GroupBox15
        '
        Me.GroupBox15.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                        Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox15.Controls.Add(Me.Button32)
        Me.GroupBox15.Controls.Add(Me.Button33)
        Me.GroupBox15.Controls.Add(Me.Button34)
        Me.GroupBox15.Controls.Add(Me.Button35)
        Me.GroupBox15.Controls.Add(Me.Button36)
        Me.GroupBox15.Controls.Add(Me.Button37)
        Me.GroupBox15.Controls.Add(Me.DataGridView5)
        Me.GroupBox15.Controls.Add(Me.ListBox2)
        Me.GroupBox15.Location = New System.Drawing.Point(0, 434)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(644, 140)
        Me.GroupBox15.TabIndex = 35
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "测试结果集"
    End Sub

End Class
