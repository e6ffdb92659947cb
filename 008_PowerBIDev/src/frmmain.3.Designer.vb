Partial Public Class frmmain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmmain))
        '
        'Button32
        '
        Me.Button32.Location = New System.Drawing.Point(390, 383)
        Me.Button32.Name = "Button32"
        Me.Button32.Size = New System.Drawing.Size(85, 28)
        Me.Button32.TabIndex = 14
        Me.Button32.Text = "保存到标准库"
        Me.Button32.UseVisualStyleBackColor = True
        '
        'Button33
        '
        Me.Button33.Enabled = False
        Me.Button33.Location = New System.Drawing.Point(503, 383)
        Me.Button33.Name = "Button33"
        Me.Button33.Size = New System.Drawing.Size(68, 28)
        Me.Button33.TabIndex = 13
        Me.Button33.Text = "对象升级"
        Me.Button33.UseVisualStyleBackColor = True
        '
        'Button34
        '
        Me.Button34.Location = New System.Drawing.Point(294, 383)
        Me.Button34.Name = "Button34"
        Me.Button34.Size = New System.Drawing.Size(68, 28)
        Me.Button34.TabIndex = 12
        Me.Button34.Text = "读取对象"
        Me.Button34.UseVisualStyleBackColor = True
        '
        'Button35
        '
        Me.Button35.Location = New System.Drawing.Point(198, 383)
        Me.Button35.Name = "Button35"
        Me.Button35.Size = New System.Drawing.Size(68, 28)
        Me.Button35.TabIndex = 11
        Me.Button35.Text = "生成对象"
        Me.Button35.UseVisualStyleBackColor = True
        '
        'Button36
        '
        Me.Button36.Location = New System.Drawing.Point(102, 383)
        Me.Button36.Name = "Button36"
        Me.Button36.Size = New System.Drawing.Size(68, 28)
        Me.Button36.TabIndex = 10
        Me.Button36.Text = "取消"
        Me.Button36.UseVisualStyleBackColor = True
        '
        'Button37
        '
        Me.Button37.Location = New System.Drawing.Point(6, 383)
        Me.Button37.Name = "Button37"
        Me.Button37.Size = New System.Drawing.Size(68, 28)
        Me.Button37.TabIndex = 9
        Me.Button37.Text = "保存"
        Me.Button37.UseVisualStyleBackColor = True
        '
        'DataGridView5
        '
        Me.DataGridView5.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView5.Location = New System.Drawing.Point(3, 17)
        Me.DataGridView5.Name = "DataGridView5"
        Me.DataGridView5.RowTemplate.Height = 23
        Me.DataGridView5.Size = New System.Drawing.Size(638, 120)
        Me.DataGridView5.TabIndex = 0
        '
        'ListBox2
        '
        Me.ListBox2.AllowDrop = True
        Me.ListBox2.FormattingEnabled = True
        Me.ListBox2.ItemHeight = 12
        Me.ListBox2.Location = New System.Drawing.Point(472, 44)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(143, 64)
        Me.ListBox2.TabIndex = 33
        Me.ListBox2.Visible = False
        '
        'ToolStrip23
        '
        Me.ToolStrip23.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton32, Me.ToolBar_SQLTaskSave, Me.ToolBar_CreateScript, Me.ToolBar_SQLTest})
        Me.ToolStrip23.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip23.Name = "ToolStrip23"
        Me.ToolStrip23.Size = New System.Drawing.Size(644, 25)
        Me.ToolStrip23.TabIndex = 35
        Me.ToolStrip23.Text = "ToolStrip23"
        '
        'ToolStripButton32
        '
        Me.ToolStripButton32.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton32.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton32.Image = CType(resources.GetObject("ToolStripButton32.Image"), System.Drawing.Image)
        Me.ToolStripButton32.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton32.Name = "ToolStripButton32"
        Me.ToolStripButton32.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton32.Text = "关闭"
        '
        'ToolBar_SQLTaskSave
        '
        Me.ToolBar_SQLTaskSave.Image = CType(resources.GetObject("ToolBar_SQLTaskSave.Image"), System.Drawing.Image)
        Me.ToolBar_SQLTaskSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBar_SQLTaskSave.Name = "ToolBar_SQLTaskSave"
        Me.ToolBar_SQLTaskSave.Size = New System.Drawing.Size(52, 22)
        Me.ToolBar_SQLTaskSave.Text = "保存"
        '
        'ToolBar_CreateScript
        '
        Me.ToolBar_CreateScript.Image = CType(resources.GetObject("ToolBar_CreateScript.Image"), System.Drawing.Image)
        Me.ToolBar_CreateScript.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBar_CreateScript.Name = "ToolBar_CreateScript"
        Me.ToolBar_CreateScript.Size = New System.Drawing.Size(76, 22)
        Me.ToolBar_CreateScript.Text = "创建脚本"
        '
        'ToolBar_SQLTest
        '
        Me.ToolBar_SQLTest.Image = CType(resources.GetObject("ToolBar_SQLTest.Image"), System.Drawing.Image)
        Me.ToolBar_SQLTest.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBar_SQLTest.Name = "ToolBar_SQLTest"
        Me.ToolBar_SQLTest.Size = New System.Drawing.Size(75, 22)
        Me.ToolBar_SQLTest.Text = "SQL测试"
        '
        'TabPage读取OLAP数据库
        '
        Me.TabPage读取OLAP数据库.Controls.Add(Me.SplitContainer9)
        Me.TabPage读取OLAP数据库.Controls.Add(Me.Label49)
        Me.TabPage读取OLAP数据库.Controls.Add(Me.ComboBox18)
        Me.TabPage读取OLAP数据库.Controls.Add(Me.ToolStrip14)
        Me.TabPage读取OLAP数据库.Location = New System.Drawing.Point(4, 22)
        Me.TabPage读取OLAP数据库.Name = "TabPage读取OLAP数据库"
        Me.TabPage读取OLAP数据库.Size = New System.Drawing.Size(644, 602)
        Me.TabPage读取OLAP数据库.TabIndex = 12
        Me.TabPage读取OLAP数据库.Text = "读取OLAP数据库"
        Me.TabPage读取OLAP数据库.UseVisualStyleBackColor = True
        '
        'SplitContainer9
        '
        Me.SplitContainer9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer9.Location = New System.Drawing.Point(0, 25)
        Me.SplitContainer9.Name = "SplitContainer9"
        '
        'SplitContainer9.Panel1
        '
        Me.SplitContainer9.Panel1.Controls.Add(Me.PropertyGrid22)
        '
        'SplitContainer9.Panel2
        '
        Me.SplitContainer9.Panel2.Controls.Add(Me.ComboBox44)
        Me.SplitContainer9.Panel2MinSize = 1
        Me.SplitContainer9.Size = New System.Drawing.Size(644, 577)
        Me.SplitContainer9.SplitterDistance = 293
        Me.SplitContainer9.TabIndex = 36
        '
        'PropertyGrid22
        '
        Me.PropertyGrid22.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyGrid22.Location = New System.Drawing.Point(0, 0)
        Me.PropertyGrid22.Name = "PropertyGrid22"
        Me.PropertyGrid22.PropertySort = System.Windows.Forms.PropertySort.Categorized
        Me.PropertyGrid22.Size = New System.Drawing.Size(293, 577)
        Me.PropertyGrid22.TabIndex = 33
        Me.PropertyGrid22.ToolbarVisible = False
        '
        'ComboBox44
        '
        Me.ComboBox44.FormattingEnabled = True
        Me.ComboBox44.Location = New System.Drawing.Point(312, 535)
        Me.ComboBox44.Name = "ComboBox44"
        Me.ComboBox44.Size = New System.Drawing.Size(63, 20)
        Me.ComboBox44.TabIndex = 9
        Me.ComboBox44.Visible = False
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(400, 549)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(101, 12)
        Me.Label49.TabIndex = 29
        Me.Label49.Text = "OLAP数据库名称："
        Me.Label49.Visible = False
        '
        'ComboBox18
        '
        Me.ComboBox18.FormattingEnabled = True
        Me.ComboBox18.Location = New System.Drawing.Point(507, 546)
        Me.ComboBox18.Name = "ComboBox18"
        Me.ComboBox18.Size = New System.Drawing.Size(77, 20)
        Me.ComboBox18.TabIndex = 22
        Me.ComboBox18.Visible = False
        '
        'ToolStrip14
        '
        Me.ToolStrip14.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton19, Me.ToolBar_ReadOLAPobj})
        Me.ToolStrip14.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip14.Name = "ToolStrip14"
        Me.ToolStrip14.Size = New System.Drawing.Size(644, 25)
        Me.ToolStrip14.TabIndex = 34
        Me.ToolStrip14.Text = "ToolStrip14"
        '
        'ToolStripButton19
        '
        Me.ToolStripButton19.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton19.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton19.Image = CType(resources.GetObject("ToolStripButton19.Image"), System.Drawing.Image)
        Me.ToolStripButton19.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton19.Name = "ToolStripButton19"
        Me.ToolStripButton19.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton19.Text = "关闭"
        '
        'ToolBar_ReadOLAPobj
        '
        Me.ToolBar_ReadOLAPobj.Image = CType(resources.GetObject("ToolBar_ReadOLAPobj.Image"), System.Drawing.Image)
        Me.ToolBar_ReadOLAPobj.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBar_ReadOLAPobj.Name = "ToolBar_ReadOLAPobj"
        Me.ToolBar_ReadOLAPobj.Size = New System.Drawing.Size(76, 22)
        Me.ToolBar_ReadOLAPobj.Text = "读取对象"
        '
        'TabPage生成OLAP数据库
        '
        Me.TabPage生成OLAP数据库.Controls.Add(Me.SplitContainer10)
        Me.TabPage生成OLAP数据库.Controls.Add(Me.ToolStrip13)
        Me.TabPage生成OLAP数据库.Location = New System.Drawing.Point(4, 22)
        Me.TabPage生成OLAP数据库.Name = "TabPage生成OLAP数据库"
        Me.TabPage生成OLAP数据库.Size = New System.Drawing.Size(644, 602)
        Me.TabPage生成OLAP数据库.TabIndex = 13
        Me.TabPage生成OLAP数据库.Text = "生成OLAP数据库"
        Me.TabPage生成OLAP数据库.UseVisualStyleBackColor = True
        '
        'SplitContainer10
        '
        Me.SplitContainer10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer10.Location = New System.Drawing.Point(0, 25)
        Me.SplitContainer10.Name = "SplitContainer10"
        '
        'SplitContainer10.Panel1
        '
        Me.SplitContainer10.Panel1.Controls.Add(Me.PropertyGrid21)
        Me.SplitContainer10.Panel1MinSize = 1
        '
        'SplitContainer10.Panel2
        '
        Me.SplitContainer10.Panel2.Controls.Add(Me.ComboBox45)
        Me.SplitContainer10.Size = New System.Drawing.Size(644, 577)
        Me.SplitContainer10.SplitterDistance = 292
        Me.SplitContainer10.TabIndex = 36
        '
        'PropertyGrid21
        '
        Me.PropertyGrid21.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyGrid21.Location = New System.Drawing.Point(0, 0)
        Me.PropertyGrid21.Name = "PropertyGrid21"
        Me.PropertyGrid21.PropertySort = System.Windows.Forms.PropertySort.Categorized
        Me.PropertyGrid21.Size = New System.Drawing.Size(292, 577)
        Me.PropertyGrid21.TabIndex = 31
        Me.PropertyGrid21.ToolbarVisible = False
        '
        'ComboBox45
        '
        Me.ComboBox45.FormattingEnabled = True
        Me.ComboBox45.Location = New System.Drawing.Point(312, 535)
        Me.ComboBox45.Name = "ComboBox45"
        Me.ComboBox45.Size = New System.Drawing.Size(63, 20)
        Me.ComboBox45.TabIndex = 9
        Me.ComboBox45.Visible = False
        '
        'ToolStrip13
        '
        Me.ToolStrip13.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton18, Me.ToolBar_GenerationOLAPobj})
        Me.ToolStrip13.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip13.Name = "ToolStrip13"
        Me.ToolStrip13.Size = New System.Drawing.Size(644, 25)
        Me.ToolStrip13.TabIndex = 32
        Me.ToolStrip13.Text = "ToolStrip13"
        '
        'ToolStripButton18
        '
        Me.ToolStripButton18.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton18.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton18.Image = CType(resources.GetObject("ToolStripButton18.Image"), System.Drawing.Image)
        Me.ToolStripButton18.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton18.Name = "ToolStripButton18"
        Me.ToolStripButton18.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton18.Text = "关闭"
        '
        'ToolBar_GenerationOLAPobj
        '
        Me.ToolBar_GenerationOLAPobj.Image = CType(resources.GetObject("ToolBar_GenerationOLAPobj.Image"), System.Drawing.Image)
        Me.ToolBar_GenerationOLAPobj.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBar_GenerationOLAPobj.Name = "ToolBar_GenerationOLAPobj"
        Me.ToolBar_GenerationOLAPobj.Size = New System.Drawing.Size(76, 22)
        Me.ToolBar_GenerationOLAPobj.Text = "生成对象"
        '
        'TabPage维度设计
        '
        Me.TabPage维度设计.Controls.Add(Me.SplitContainer16)
        Me.TabPage维度设计.Controls.Add(Me.ToolStrip18)
        Me.TabPage维度设计.Location = New System.Drawing.Point(4, 22)
        Me.TabPage维度设计.Name = "TabPage维度设计"
        Me.TabPage维度设计.Size = New System.Drawing.Size(644, 602)
        Me.TabPage维度设计.TabIndex = 15
        Me.TabPage维度设计.Text = "维度设计"
        Me.TabPage维度设计.UseVisualStyleBackColor = True
        '
        'SplitContainer16
        '
        Me.SplitContainer16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer16.Location = New System.Drawing.Point(0, 25)
        Me.SplitContainer16.Name = "SplitContainer16"
        '
        'SplitContainer16.Panel1
        '
        Me.SplitContainer16.Panel1.Controls.Add(Me.TabControl4)
        '
        'SplitContainer16.Panel2
        '
        Me.SplitContainer16.Panel2.Controls.Add(Me.GroupBox10)
        Me.SplitContainer16.Panel2.Controls.Add(Me.GroupBox9)
        Me.SplitContainer16.Size = New System.Drawing.Size(644, 577)
        Me.SplitContainer16.SplitterDistance = 297
        Me.SplitContainer16.TabIndex = 47
        '
        'TabControl4
        '
        Me.TabControl4.Controls.Add(Me.TabPage7)
        Me.TabControl4.Controls.Add(Me.TabPage8)
        Me.TabControl4.Controls.Add(Me.TabPage9)
        Me.TabControl4.Controls.Add(Me.TabPage10)
        Me.TabControl4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl4.Location = New System.Drawing.Point(0, 0)
        Me.TabControl4.Name = "TabControl4"
        Me.TabControl4.SelectedIndex = 0
        Me.TabControl4.Size = New System.Drawing.Size(297, 577)
        Me.TabControl4.TabIndex = 45
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.Panel1)
        Me.TabPage7.Controls.Add(Me.PropertyGrid9)
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(289, 551)
        Me.TabPage7.TabIndex = 0
        Me.TabPage7.Text = "维度基本信息"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label72)
        Me.Panel1.Controls.Add(Me.Label71)
        Me.Panel1.Controls.Add(Me.ComboBox26)
        Me.Panel1.Controls.Add(Me.Label73)
        Me.Panel1.Controls.Add(Me.Label74)
        Me.Panel1.Controls.Add(Me.ComboBox28)
        Me.Panel1.Controls.Add(Me.ComboBox27)
        Me.Panel1.Controls.Add(Me.ComboBox25)
        Me.Panel1.Controls.Add(Me.Label60)
        Me.Panel1.Controls.Add(Me.ComboBox21)
        Me.Panel1.Controls.Add(Me.ComboBox22)
        Me.Panel1.Controls.Add(Me.Label58)
        Me.Panel1.Location = New System.Drawing.Point(73, 379)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(194, 165)
        Me.Panel1.TabIndex = 0
        Me.Panel1.Visible = False
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(6, 119)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(65, 12)
        Me.Label72.TabIndex = 33
        Me.Label72.Text = "依据属性："
        Me.Label72.Visible = False
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(6, 97)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(65, 12)
        Me.Label71.TabIndex = 33
        Me.Label71.Text = "排序依据："
        Me.Label71.Visible = False
        '
        'ComboBox26
        '
        Me.ComboBox26.FormattingEnabled = True
        Me.ComboBox26.Location = New System.Drawing.Point(77, 116)
        Me.ComboBox26.Name = "ComboBox26"
        Me.ComboBox26.Size = New System.Drawing.Size(95, 20)
        Me.ComboBox26.TabIndex = 35
        Me.ComboBox26.Visible = False
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(6, 141)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(65, 12)
        Me.Label73.TabIndex = 33
        Me.Label73.Text = "对应类型："
        Me.Label73.Visible = False
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(6, 77)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(41, 12)
        Me.Label74.TabIndex = 33
        Me.Label74.Text = "用途："
        Me.Label74.Visible = False
        '
        'ComboBox28
        '
        Me.ComboBox28.FormattingEnabled = True
        Me.ComboBox28.Location = New System.Drawing.Point(77, 72)
        Me.ComboBox28.Name = "ComboBox28"
        Me.ComboBox28.Size = New System.Drawing.Size(95, 20)
        Me.ComboBox28.TabIndex = 35
        Me.ComboBox28.Visible = False
        '
        'ComboBox27
        '
        Me.ComboBox27.FormattingEnabled = True
        Me.ComboBox27.Location = New System.Drawing.Point(77, 138)
        Me.ComboBox27.Name = "ComboBox27"
        Me.ComboBox27.Size = New System.Drawing.Size(95, 20)
        Me.ComboBox27.TabIndex = 35
        Me.ComboBox27.Visible = False
        '
        'ComboBox25
        '
        Me.ComboBox25.FormattingEnabled = True
        Me.ComboBox25.Location = New System.Drawing.Point(77, 94)
        Me.ComboBox25.Name = "ComboBox25"
        Me.ComboBox25.Size = New System.Drawing.Size(95, 20)
        Me.ComboBox25.TabIndex = 35
        Me.ComboBox25.Visible = False
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(6, 10)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(65, 12)
        Me.Label60.TabIndex = 33
        Me.Label60.Text = "来源视图："
        Me.Label60.Visible = False
        '
        'ComboBox21
        '
        Me.ComboBox21.FormattingEnabled = True
        Me.ComboBox21.Location = New System.Drawing.Point(78, 33)
        Me.ComboBox21.Name = "ComboBox21"
        Me.ComboBox21.Size = New System.Drawing.Size(73, 20)
        Me.ComboBox21.TabIndex = 38
        Me.ComboBox21.Visible = False
        '
        'ComboBox22
        '
        Me.ComboBox22.Enabled = False
        Me.ComboBox22.FormattingEnabled = True
        Me.ComboBox22.Location = New System.Drawing.Point(77, 7)
        Me.ComboBox22.Name = "ComboBox22"
        Me.ComboBox22.Size = New System.Drawing.Size(74, 20)
        Me.ComboBox22.TabIndex = 38
        Me.ComboBox22.Visible = False
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(7, 36)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(65, 12)
        Me.Label58.TabIndex = 33
        Me.Label58.Text = "维度类型："
        Me.Label58.Visible = False
        '
        'PropertyGrid9
        '
        Me.PropertyGrid9.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PropertyGrid9.Location = New System.Drawing.Point(0, 0)
        Me.PropertyGrid9.Name = "PropertyGrid9"
        Me.PropertyGrid9.PropertySort = System.Windows.Forms.PropertySort.Categorized
        Me.PropertyGrid9.Size = New System.Drawing.Size(289, 548)
        Me.PropertyGrid9.TabIndex = 2
        Me.PropertyGrid9.ToolbarVisible = False
        '
        'TabPage8
        '
        Me.TabPage8.Controls.Add(Me.PropertyGrid10)
        Me.TabPage8.Location = New System.Drawing.Point(4, 22)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage8.Size = New System.Drawing.Size(289, 552)
        Me.TabPage8.TabIndex = 1
        Me.TabPage8.Text = "维度属性"
        Me.TabPage8.UseVisualStyleBackColor = True
        '
        'PropertyGrid10
        '
        Me.PropertyGrid10.AllowDrop = True
        Me.PropertyGrid10.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PropertyGrid10.Location = New System.Drawing.Point(0, 0)
        Me.PropertyGrid10.Name = "PropertyGrid10"
        Me.PropertyGrid10.PropertySort = System.Windows.Forms.PropertySort.Categorized
        Me.PropertyGrid10.Size = New System.Drawing.Size(289, 552)
        Me.PropertyGrid10.TabIndex = 3
        Me.PropertyGrid10.ToolbarVisible = False
        '
        'TabPage9
        '
        Me.TabPage9.Controls.Add(Me.PropertyGrid11)
        Me.TabPage9.Location = New System.Drawing.Point(4, 22)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Size = New System.Drawing.Size(289, 552)
        Me.TabPage9.TabIndex = 2
        Me.TabPage9.Text = "层次结构"
        Me.TabPage9.UseVisualStyleBackColor = True
        '
        'PropertyGrid11
        '
        Me.PropertyGrid11.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PropertyGrid11.Location = New System.Drawing.Point(0, 0)
        Me.PropertyGrid11.Name = "PropertyGrid11"
        Me.PropertyGrid11.PropertySort = System.Windows.Forms.PropertySort.Categorized
        Me.PropertyGrid11.Size = New System.Drawing.Size(289, 552)
        Me.PropertyGrid11.TabIndex = 3
        Me.PropertyGrid11.ToolbarVisible = False
        '
        'TabPage10
        '
        Me.TabPage10.Controls.Add(Me.PropertyGrid12)
        Me.TabPage10.Location = New System.Drawing.Point(4, 22)
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.Size = New System.Drawing.Size(289, 552)
        Me.TabPage10.TabIndex = 3
        Me.TabPage10.Text = "层次结构级别"
        Me.TabPage10.UseVisualStyleBackColor = True
        '
        'PropertyGrid12
        '
        Me.PropertyGrid12.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PropertyGrid12.Location = New System.Drawing.Point(0, 0)
        Me.PropertyGrid12.Name = "PropertyGrid12"
        Me.PropertyGrid12.PropertySort = System.Windows.Forms.PropertySort.Categorized
        Me.PropertyGrid12.Size = New System.Drawing.Size(289, 552)
        Me.PropertyGrid12.TabIndex = 3
        Me.PropertyGrid12.ToolbarVisible = False
        '
        'GroupBox10
        '
        Me.GroupBox10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox10.Controls.Add(Me.ListView2)
        Me.GroupBox10.Controls.Add(Me.Panel7)
        Me.GroupBox10.Controls.Add(Me.ListView1)
        Me.GroupBox10.Controls.Add(Me.ListView3)
        Me.GroupBox10.Location = New System.Drawing.Point(0, 207)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(340, 364)
        Me.GroupBox10.TabIndex = 39
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "表字段与属性"
        '
        'ListView2
        '
        Me.ListView2.AllowDrop = True
        Me.ListView2.ContextMenuStrip = Me.CMenu维度属性
        Me.ListView2.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ListView2.Location = New System.Drawing.Point(171, 15)
        Me.ListView2.MultiSelect = False
        Me.ListView2.Name = "ListView2"
        Me.ListView2.Size = New System.Drawing.Size(164, 173)
        Me.ListView2.TabIndex = 44
        Me.ListView2.UseCompatibleStateImageBehavior = False
        '
        'CMenu维度属性
        '
        Me.CMenu维度属性.Name = "CMenu数据源"
        Me.CMenu维度属性.Size = New System.Drawing.Size(61, 4)
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.ComboBox24)
        Me.Panel7.Controls.Add(Me.Label65)
        Me.Panel7.Location = New System.Drawing.Point(170, 194)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(168, 28)
        Me.Panel7.TabIndex = 47
        '
        'ComboBox24
        '
        Me.ComboBox24.FormattingEnabled = True
        Me.ComboBox24.Location = New System.Drawing.Point(59, 3)
        Me.ComboBox24.Name = "ComboBox24"
        Me.ComboBox24.Size = New System.Drawing.Size(109, 20)
        Me.ComboBox24.TabIndex = 38
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(0, 6)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(65, 12)
        Me.Label65.TabIndex = 33
        Me.Label65.Text = "层次结构："
        '
        'ListView1
        '
        Me.ListView1.AllowDrop = True
        Me.ListView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListView1.ContextMenuStrip = Me.CMenu来源字段
        Me.ListView1.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ListView1.Location = New System.Drawing.Point(3, 15)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(167, 343)
        Me.ListView1.StateImageList = Me.ImageList1
        Me.ListView1.TabIndex = 44
        Me.ListView1.UseCompatibleStateImageBehavior = False
        '
        'CMenu来源字段
        '
        Me.CMenu来源字段.Name = "CMenu数据源"
        Me.CMenu来源字段.Size = New System.Drawing.Size(61, 4)
        '
        'ListView3
        '
        Me.ListView3.AllowDrop = True
        Me.ListView3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListView3.ContextMenuStrip = Me.CMenu层次级别
        Me.ListView3.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ListView3.Location = New System.Drawing.Point(171, 223)
        Me.ListView3.MultiSelect = False
        Me.ListView3.Name = "ListView3"
        Me.ListView3.Size = New System.Drawing.Size(164, 137)
        Me.ListView3.TabIndex = 44
        Me.ListView3.UseCompatibleStateImageBehavior = False
        '
        'CMenu层次级别
        '
        Me.CMenu层次级别.Name = "CMenu数据源"
        Me.CMenu层次级别.Size = New System.Drawing.Size(61, 4)
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.ListView9)
        Me.GroupBox9.Controls.Add(Me.ListView8)
        Me.GroupBox9.Location = New System.Drawing.Point(0, 1)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(341, 204)
        Me.GroupBox9.TabIndex = 39
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "表信息"
        '
        'ListView9
        '
        Me.ListView9.AllowDrop = True
        Me.ListView9.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ListView9.Location = New System.Drawing.Point(171, 12)
        Me.ListView9.MultiSelect = False
        Me.ListView9.Name = "ListView9"
        Me.ListView9.Size = New System.Drawing.Size(164, 189)
        Me.ListView9.TabIndex = 44
        Me.ListView9.UseCompatibleStateImageBehavior = False
        '
        'ListView8
        '
        Me.ListView8.AllowDrop = True
        Me.ListView8.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ListView8.Location = New System.Drawing.Point(3, 12)
        Me.ListView8.Name = "ListView8"
        Me.ListView8.Size = New System.Drawing.Size(167, 189)
        Me.ListView8.TabIndex = 44
        Me.ListView8.UseCompatibleStateImageBehavior = False
        '
        'ToolStrip18
        '
        Me.ToolStrip18.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton25})
        Me.ToolStrip18.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip18.Name = "ToolStrip18"
        Me.ToolStrip18.Size = New System.Drawing.Size(644, 25)
        Me.ToolStrip18.TabIndex = 46
        Me.ToolStrip18.Text = "ToolStrip18"
        '
        'ToolStripButton25
        '
        Me.ToolStripButton25.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton25.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton25.Image = CType(resources.GetObject("ToolStripButton25.Image"), System.Drawing.Image)
        Me.ToolStripButton25.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton25.Name = "ToolStripButton25"
        Me.ToolStripButton25.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton25.Text = "关闭"
        '
        'TabPage数据源视图设计
        '
        Me.TabPage数据源视图设计.Controls.Add(Me.SplitContainer17)
        Me.TabPage数据源视图设计.Controls.Add(Me.ToolStrip19)
        Me.TabPage数据源视图设计.Controls.Add(Me.GroupBox22)
        Me.TabPage数据源视图设计.Location = New System.Drawing.Point(4, 22)
        Me.TabPage数据源视图设计.Name = "TabPage数据源视图设计"
        Me.TabPage数据源视图设计.Size = New System.Drawing.Size(644, 602)
        Me.TabPage数据源视图设计.TabIndex = 16
        Me.TabPage数据源视图设计.Text = "数据源视图设计"
        Me.TabPage数据源视图设计.UseVisualStyleBackColor = True
        '
        'SplitContainer17
        '
        Me.SplitContainer17.Dock = System.Windows.Forms.DockStyle.Top
        Me.SplitContainer17.Location = New System.Drawing.Point(0, 25)
        Me.SplitContainer17.Name = "SplitContainer17"
        '
        'SplitContainer17.Panel1
        '
        Me.SplitContainer17.Panel1.Controls.Add(Me.TabControl2)
        '
        'SplitContainer17.Panel2
        '
        Me.SplitContainer17.Panel2.Controls.Add(Me.ListView5)
        Me.SplitContainer17.Panel2.Controls.Add(Me.ListView4)
        Me.SplitContainer17.Size = New System.Drawing.Size(644, 283)
        Me.SplitContainer17.SplitterDistance = 305
        Me.SplitContainer17.TabIndex = 61
        '
        'TabControl2
        '
        Me.TabControl2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl2.Controls.Add(Me.TabPage5)
        Me.TabControl2.Controls.Add(Me.TabPage6)
        Me.TabControl2.Location = New System.Drawing.Point(2, 1)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(303, 279)
        Me.TabControl2.TabIndex = 59
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.ComboBox30)
        Me.TabPage5.Controls.Add(Me.PropertyGrid7)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(295, 253)
        Me.TabPage5.TabIndex = 0
        Me.TabPage5.Text = "数据源视图信息"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'ComboBox30
        '
        Me.ComboBox30.FormattingEnabled = True
        Me.ComboBox30.Location = New System.Drawing.Point(182, 224)
        Me.ComboBox30.Name = "ComboBox30"
        Me.ComboBox30.Size = New System.Drawing.Size(108, 20)
        Me.ComboBox30.TabIndex = 51
        Me.ComboBox30.Visible = False
        '
        'PropertyGrid7
        '
        Me.PropertyGrid7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PropertyGrid7.Location = New System.Drawing.Point(0, 1)
        Me.PropertyGrid7.Name = "PropertyGrid7"
        Me.PropertyGrid7.PropertySort = System.Windows.Forms.PropertySort.Categorized
        Me.PropertyGrid7.Size = New System.Drawing.Size(295, 249)
        Me.PropertyGrid7.TabIndex = 2
        Me.PropertyGrid7.ToolbarVisible = False
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.Panel_DBView)
        Me.TabPage6.Controls.Add(Me.PropertyGrid8)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(295, 253)
        Me.TabPage6.TabIndex = 1
        Me.TabPage6.Text = "命名计算信息"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'Panel_DBView
        '
        Me.Panel_DBView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel_DBView.Controls.Add(Me.txt_ConditionsValue)
        Me.Panel_DBView.Location = New System.Drawing.Point(0, 87)
        Me.Panel_DBView.Name = "Panel_DBView"
        Me.Panel_DBView.Size = New System.Drawing.Size(295, 101)
        Me.Panel_DBView.TabIndex = 58
        '
        'txt_ConditionsValue
        '
        Me.txt_ConditionsValue.AllowDrop = True
        Me.txt_ConditionsValue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_ConditionsValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_ConditionsValue.Location = New System.Drawing.Point(0, 3)
        Me.txt_ConditionsValue.Multiline = True
        Me.txt_ConditionsValue.Name = "txt_ConditionsValue"
        Me.txt_ConditionsValue.Size = New System.Drawing.Size(295, 135)
        Me.txt_ConditionsValue.TabIndex = 56
        '
        'PropertyGrid8
        '
        Me.PropertyGrid8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PropertyGrid8.Location = New System.Drawing.Point(0, 1)
        Me.PropertyGrid8.Name = "PropertyGrid8"
        Me.PropertyGrid8.PropertySort = System.Windows.Forms.PropertySort.Categorized
        Me.PropertyGrid8.Size = New System.Drawing.Size(295, 253)
        Me.PropertyGrid8.TabIndex = 3
        Me.PropertyGrid8.ToolbarVisible = False
        '
        'ListView5
        '
        Me.ListView5.AllowDrop = True
        Me.ListView5.ContextMenuStrip = Me.CMenu视图表
        Me.ListView5.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ListView5.Location = New System.Drawing.Point(3, 3)
        Me.ListView5.Name = "ListView5"
        Me.ListView5.Size = New System.Drawing.Size(161, 277)
        Me.ListView5.StateImageList = Me.ImageList1
        Me.ListView5.TabIndex = 53
        Me.ListView5.UseCompatibleStateImageBehavior = False
        '
        'CMenu视图表
        '
        Me.CMenu视图表.Name = "CMenu数据源"
        Me.CMenu视图表.Size = New System.Drawing.Size(61, 4)
        '
        'ListView4
        '
        Me.ListView4.AllowDrop = True
        Me.ListView4.ContextMenuStrip = Me.CMenu数据源视图表
        Me.ListView4.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ListView4.Location = New System.Drawing.Point(168, 3)
        Me.ListView4.MultiSelect = False
        Me.ListView4.Name = "ListView4"
        Me.ListView4.Size = New System.Drawing.Size(161, 277)
        Me.ListView4.TabIndex = 53
        Me.ListView4.UseCompatibleStateImageBehavior = False
        '
        'CMenu数据源视图表
        '
        Me.CMenu数据源视图表.Name = "CMenu变量"
        Me.CMenu数据源视图表.Size = New System.Drawing.Size(61, 4)
        '
        'ToolStrip19
        '
        Me.ToolStrip19.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton26, Me.ToolStripButton34})
        Me.ToolStrip19.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip19.Name = "ToolStrip19"
        Me.ToolStrip19.Size = New System.Drawing.Size(644, 25)
        Me.ToolStrip19.TabIndex = 60
        Me.ToolStrip19.Text = "ToolStrip19"
        '
        'ToolStripButton26
        '
        Me.ToolStripButton26.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton26.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton26.Image = CType(resources.GetObject("ToolStripButton26.Image"), System.Drawing.Image)
        Me.ToolStripButton26.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton26.Name = "ToolStripButton26"
        Me.ToolStripButton26.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton26.Text = "关闭"
        '
        'ToolStripButton34
        '
        Me.ToolStripButton34.Image = CType(resources.GetObject("ToolStripButton34.Image"), System.Drawing.Image)
        Me.ToolStripButton34.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton34.Name = "ToolStripButton34"
        Me.ToolStripButton34.Size = New System.Drawing.Size(76, 22)
        Me.ToolStripButton34.Text = "全景视图"
        '
        'GroupBox22
        '
        Me.GroupBox22.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox22.Controls.Add(Me.ListView6)
        Me.GroupBox22.Controls.Add(Me.ListView7)
        Me.GroupBox22.Controls.Add(Me.Label88)
        Me.GroupBox22.Controls.Add(Me.Label83)
        Me.GroupBox22.Controls.Add(Me.Panel3)
        Me.GroupBox22.Location = New System.Drawing.Point(3, 317)
        Me.GroupBox22.Name = "GroupBox22"
        Me.GroupBox22.Size = New System.Drawing.Size(638, 283)
        Me.GroupBox22.TabIndex = 58
        Me.GroupBox22.TabStop = False
        Me.GroupBox22.Text = "设置源表与目标表的关联关系"
        '
        'ListView6
        '
        Me.ListView6.AllowDrop = True
        Me.ListView6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListView6.ContextMenuStrip = Me.CMenu计算单元
        Me.ListView6.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ListView6.Location = New System.Drawing.Point(3, 36)
        Me.ListView6.MultiSelect = False
        Me.ListView6.Name = "ListView6"
        Me.ListView6.Size = New System.Drawing.Size(209, 243)
        Me.ListView6.StateImageList = Me.ImageList1
        Me.ListView6.TabIndex = 53
        Me.ListView6.UseCompatibleStateImageBehavior = False
        '
        'CMenu计算单元
        '
        Me.CMenu计算单元.Name = "CMenu变量"
        Me.CMenu计算单元.Size = New System.Drawing.Size(61, 4)
        '
        'ListView7
        '
        Me.ListView7.AllowDrop = True
        Me.ListView7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListView7.ContextMenuStrip = Me.CMenu计算单元1
        Me.ListView7.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ListView7.Location = New System.Drawing.Point(425, 36)
        Me.ListView7.MultiSelect = False
        Me.ListView7.Name = "ListView7"
        Me.ListView7.Size = New System.Drawing.Size(209, 243)
        Me.ListView7.StateImageList = Me.ImageList1
        Me.ListView7.TabIndex = 53
        Me.ListView7.UseCompatibleStateImageBehavior = False
        '
        'CMenu计算单元1
        '
        Me.CMenu计算单元1.Name = "CMenu变量"
        Me.CMenu计算单元1.Size = New System.Drawing.Size(61, 4)
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Location = New System.Drawing.Point(438, 18)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(137, 12)
        Me.Label88.TabIndex = 57
        Me.Label88.Text = "目标表：请拖动表到此处"
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Location = New System.Drawing.Point(7, 18)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(125, 12)
        Me.Label83.TabIndex = 57
        Me.Label83.Text = "源表：请拖动表到此处"
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel3.ContextMenuStrip = Me.CMenu表关联
        Me.Panel3.Controls.Add(Me.RichTextBox4)
        Me.Panel3.Location = New System.Drawing.Point(211, 36)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(217, 243)
        Me.Panel3.TabIndex = 56
        '
        'CMenu表关联
        '
        Me.CMenu表关联.Name = "CMenu变量"
        Me.CMenu表关联.Size = New System.Drawing.Size(61, 4)
        '
        'RichTextBox4
        '
        Me.RichTextBox4.BackColor = System.Drawing.SystemColors.Window
        Me.RichTextBox4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBox4.ForeColor = System.Drawing.Color.Blue
        Me.RichTextBox4.Location = New System.Drawing.Point(0, 116)
        Me.RichTextBox4.Name = "RichTextBox4"
        Me.RichTextBox4.ReadOnly = True
        Me.RichTextBox4.Size = New System.Drawing.Size(215, 75)
        Me.RichTextBox4.TabIndex = 0
        Me.RichTextBox4.Text = ""
        '
        'TabPageOLAP数据库设计
        '
        Me.TabPageOLAP数据库设计.Controls.Add(Me.SplitContainer11)
        Me.TabPageOLAP数据库设计.Controls.Add(Me.ToolStrip10)
        Me.TabPageOLAP数据库设计.Controls.Add(Me.ComboBox29)
        Me.TabPageOLAP数据库设计.Location = New System.Drawing.Point(4, 22)
        Me.TabPageOLAP数据库设计.Name = "TabPageOLAP数据库设计"
        Me.TabPageOLAP数据库设计.Size = New System.Drawing.Size(644, 602)
        Me.TabPageOLAP数据库设计.TabIndex = 17
        Me.TabPageOLAP数据库设计.Text = "OLAP数据库设计"
        Me.TabPageOLAP数据库设计.UseVisualStyleBackColor = True
        '
        'SplitContainer11
        '
        Me.SplitContainer11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer11.Location = New System.Drawing.Point(0, 25)
        Me.SplitContainer11.Name = "SplitContainer11"
        '
        'SplitContainer11.Panel1
        '
        Me.SplitContainer11.Panel1.Controls.Add(Me.ComboBox46)
        Me.SplitContainer11.Panel1.Controls.Add(Me.PropertyGrid5)
        Me.SplitContainer11.Panel1MinSize = 1
        Me.SplitContainer11.Size = New System.Drawing.Size(644, 577)
        Me.SplitContainer11.SplitterDistance = 293
        Me.SplitContainer11.TabIndex = 36
        '
        'ComboBox46
        '
        Me.ComboBox46.FormattingEnabled = True
        Me.ComboBox46.Location = New System.Drawing.Point(227, 524)
        Me.ComboBox46.Name = "ComboBox46"
        Me.ComboBox46.Size = New System.Drawing.Size(63, 20)
        Me.ComboBox46.TabIndex = 9
        Me.ComboBox46.Visible = False
        '
        'PropertyGrid5
        '
        Me.PropertyGrid5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyGrid5.Location = New System.Drawing.Point(0, 0)
        Me.PropertyGrid5.Name = "PropertyGrid5"
        Me.PropertyGrid5.PropertySort = System.Windows.Forms.PropertySort.Categorized
        Me.PropertyGrid5.Size = New System.Drawing.Size(293, 577)
        Me.PropertyGrid5.TabIndex = 12
        Me.PropertyGrid5.ToolbarVisible = False
        '
        'ToolStrip10
        '
        Me.ToolStrip10.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton15})
        Me.ToolStrip10.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip10.Name = "ToolStrip10"
        Me.ToolStrip10.Size = New System.Drawing.Size(644, 25)
        Me.ToolStrip10.TabIndex = 33
        Me.ToolStrip10.Text = "ToolStrip10"
        '
        'ToolStripButton15
        '
        Me.ToolStripButton15.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton15.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton15.Image = CType(resources.GetObject("ToolStripButton15.Image"), System.Drawing.Image)
        Me.ToolStripButton15.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton15.Name = "ToolStripButton15"
        Me.ToolStripButton15.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton15.Text = "关闭"
        '
        'ComboBox29
        '
        Me.ComboBox29.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBox29.FormattingEnabled = True
        Me.ComboBox29.Location = New System.Drawing.Point(520, 522)
        Me.ComboBox29.Name = "ComboBox29"
        Me.ComboBox29.Size = New System.Drawing.Size(121, 20)
        Me.ComboBox29.TabIndex = 13
        Me.ComboBox29.Visible = False
        '
        'TabPage多维数据集设计
        '
        Me.TabPage多维数据集设计.Controls.Add(Me.SplitContainer18)
        Me.TabPage多维数据集设计.Controls.Add(Me.ToolStrip21)
        Me.TabPage多维数据集设计.Controls.Add(Me.ListView14)
        Me.TabPage多维数据集设计.Controls.Add(Me.ListView13)
        Me.TabPage多维数据集设计.Controls.Add(Me.ListView12)
        Me.TabPage多维数据集设计.Controls.Add(Me.ListView11)
        Me.TabPage多维数据集设计.Controls.Add(Me.ListView10)
        Me.TabPage多维数据集设计.Location = New System.Drawing.Point(4, 22)
        Me.TabPage多维数据集设计.Name = "TabPage多维数据集设计"
        Me.TabPage多维数据集设计.Size = New System.Drawing.Size(644, 602)
        Me.TabPage多维数据集设计.TabIndex = 18
        Me.TabPage多维数据集设计.Text = "多维数据集设计"
        Me.TabPage多维数据集设计.UseVisualStyleBackColor = True
        '
        'SplitContainer18
        '
        Me.SplitContainer18.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer18.Location = New System.Drawing.Point(2, 231)
        Me.SplitContainer18.Name = "SplitContainer18"
        '
        'SplitContainer18.Panel1
        '
        Me.SplitContainer18.Panel1.Controls.Add(Me.TabControl3)
        '
        'SplitContainer18.Panel2
        '
        Me.SplitContainer18.Panel2.Controls.Add(Me.tvwcube1)
        Me.SplitContainer18.Size = New System.Drawing.Size(642, 365)
        Me.SplitContainer18.SplitterDistance = 326
        Me.SplitContainer18.TabIndex = 57
        '
        'TabControl3
        '
        Me.TabControl3.AllowDrop = True
        Me.TabControl3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl3.Controls.Add(Me.TabPage1)
        Me.TabControl3.Controls.Add(Me.TabPage2)
        Me.TabControl3.Controls.Add(Me.TabPage3)
        Me.TabControl3.Controls.Add(Me.TabPage4)
        Me.TabControl3.Location = New System.Drawing.Point(2, 3)
        Me.TabControl3.Multiline = True
        Me.TabControl3.Name = "TabControl3"
        Me.TabControl3.SelectedIndex = 0
        Me.TabControl3.Size = New System.Drawing.Size(324, 365)
        Me.TabControl3.TabIndex = 55
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.ComboBox20)
        Me.TabPage1.Controls.Add(Me.PropertyGrid1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(316, 339)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "CUBE基本信息"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'ComboBox20
        '
        Me.ComboBox20.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBox20.DropDownHeight = 90
        Me.ComboBox20.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboBox20.FormattingEnabled = True
        Me.ComboBox20.IntegralHeight = False
        Me.ComboBox20.Location = New System.Drawing.Point(181, 294)
        Me.ComboBox20.Name = "ComboBox20"
        Me.ComboBox20.Size = New System.Drawing.Size(101, 20)
        Me.ComboBox20.TabIndex = 38
        Me.ComboBox20.Visible = False
        '
        'PropertyGrid1
        '
        Me.PropertyGrid1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PropertyGrid1.Location = New System.Drawing.Point(0, 0)
        Me.PropertyGrid1.Name = "PropertyGrid1"
        Me.PropertyGrid1.PropertySort = System.Windows.Forms.PropertySort.Categorized
        Me.PropertyGrid1.Size = New System.Drawing.Size(316, 339)
        Me.PropertyGrid1.TabIndex = 1
        Me.PropertyGrid1.ToolbarVisible = False
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.ComboBox19)
        Me.TabPage2.Controls.Add(Me.PropertyGrid2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(316, 339)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "生成度量值/计算成员"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'ComboBox19
        '
        Me.ComboBox19.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBox19.FormattingEnabled = True
        Me.ComboBox19.Location = New System.Drawing.Point(231, 313)
        Me.ComboBox19.Name = "ComboBox19"
    End Sub

End Class
