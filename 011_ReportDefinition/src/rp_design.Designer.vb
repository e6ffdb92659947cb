Partial Class rp_design
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ListViewGroup1 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("柱形图", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup2 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("折线图", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup3 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("饼图", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup4 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("条形图", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("柱形图", 0)
        Dim ListViewItem16 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("堆积柱形图", 1)
        Dim ListViewItem27 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("百分比堆积柱形图", 2)
        Dim ListViewItem37 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维柱形图", 3)
        Dim ListViewItem38 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维堆积柱形图", 4)
        Dim ListViewItem39 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维百分比堆积柱形图", 5)
        Dim ListViewItem40 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维簇状柱形图", 6)
        Dim ListViewItem41 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维圆柱图", 7)
        Dim ListViewItem42 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维堆积圆柱图", 8)
        Dim ListViewItem43 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维百分比堆积圆柱图", 9)
        Dim ListViewItem44 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维簇状圆柱图", 10)
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("折线图", 11)
        Dim ListViewItem3 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("平滑线图", 12)
        Dim ListViewItem4 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("渐变线图", 13)
        Dim ListViewItem5 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维折线图", 14)
        Dim ListViewItem6 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("有标记的折线图", 15)
        Dim ListViewItem7 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("有标记的平滑线图", 16)
        Dim ListViewItem8 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("饼图", 17)
        Dim ListViewItem9 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("分离型饼图", 18)
        Dim ListViewItem10 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维饼图", 19)
        Dim ListViewItem11 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维分离型饼图", 20)
        Dim ListViewItem12 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("圆环图", 21)
        Dim ListViewItem13 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("分离型圆环图", 22)
        Dim ListViewItem14 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("漏斗图", 23)
        Dim ListViewItem15 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维漏斗", 24)
        Dim ListViewItem17 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("棱锥图", 25)
        Dim ListViewItem18 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维棱锥图", 26)
        Dim ListViewItem19 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("条形图", 27)
        Dim ListViewItem20 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("堆积条形图", 28)
        Dim ListViewItem21 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("百分比堆积条形图", 29)
        Dim ListViewItem22 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维条型图", 30)
        Dim ListViewItem23 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维堆积条形图", 31)
        Dim ListViewItem24 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维百分比堆积条件图", 32)
        Dim ListViewItem25 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维簇状条形图", 33)
        Dim ListViewItem26 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维水平圆柱图", 34)
        Dim ListViewItem28 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维堆积水平圆柱图", 35)
        Dim ListViewItem29 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维百分比堆积水平圆柱图", 36)
        Dim ListViewItem30 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维簇状水平圆柱图", 37)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(rp_design))
        Me.PropertyEditor1 = New Global.EasyIDE.Controls.PropertyEditor
        Me.toolStrip1 = New System.Windows.Forms.ToolStrip
        Me.新建NToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.保存SToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.浏览ToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.剪切UToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.复制CToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.粘贴PToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.删除ToolStripButton2 = New System.Windows.Forms.ToolStripButton
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.帮助LToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.menuStrip1 = New System.Windows.Forms.MenuStrip
        Me.文件FToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.toolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.保存SToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.退出XToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.编辑EToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.toolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.剪切TToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.复制CToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.粘贴PToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.toolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.全选AToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.miEditViewCode = New System.Windows.Forms.ToolStripMenuItem
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.datasetname = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.type = New System.Windows.Forms.ComboBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.scalefill = New System.Windows.Forms.ComboBox
        Me.pointfill = New System.Windows.Forms.ComboBox
        Me.scalefill3 = New System.Windows.Forms.ComboBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.scalefill2 = New System.Windows.Forms.ComboBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.imageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.lvimage = New System.Windows.Forms.ListView
        Me.toolStrip1.SuspendLayout()
        Me.menuStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'PropertyEditor1
        '
        Me.PropertyEditor1.Dock = System.Windows.Forms.DockStyle.Right
        Me.PropertyEditor1.Location = New System.Drawing.Point(482, 50)
        Me.PropertyEditor1.Name = "PropertyEditor1"
        Me.PropertyEditor1.Size = New System.Drawing.Size(214, 323)
        Me.PropertyEditor1.TabIndex = 11
        Me.PropertyEditor1.Text = "PropertyEditor1"
        '
        'toolStrip1
        '
        Me.toolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.新建NToolStripButton, Me.保存SToolStripButton, Me.浏览ToolStripButton1, Me.toolStripSeparator, Me.剪切UToolStripButton, Me.复制CToolStripButton, Me.粘贴PToolStripButton, Me.删除ToolStripButton2, Me.toolStripSeparator1, Me.帮助LToolStripButton})
        Me.toolStrip1.Location = New System.Drawing.Point(0, 25)
        Me.toolStrip1.Name = "toolStrip1"
        Me.toolStrip1.Size = New System.Drawing.Size(696, 25)
        Me.toolStrip1.TabIndex = 13
        Me.toolStrip1.Text = "toolStrip1"
        '
        '新建NToolStripButton
        '
        Me.新建NToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.新建NToolStripButton.Image = CType(resources.GetObject("新建NToolStripButton.Image"), System.Drawing.Image)
        Me.新建NToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.新建NToolStripButton.Name = "新建NToolStripButton"
        Me.新建NToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.新建NToolStripButton.Text = "新建向导(&N)"
        '
        '保存SToolStripButton
        '
        Me.保存SToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.保存SToolStripButton.Image = CType(resources.GetObject("保存SToolStripButton.Image"), System.Drawing.Image)
        Me.保存SToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.保存SToolStripButton.Name = "保存SToolStripButton"
        Me.保存SToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.保存SToolStripButton.Text = "保存(&S)"
        '
        '浏览ToolStripButton1
        '
        Me.浏览ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.浏览ToolStripButton1.Image = CType(resources.GetObject("浏览ToolStripButton1.Image"), System.Drawing.Image)
        Me.浏览ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.浏览ToolStripButton1.Name = "浏览ToolStripButton1"
        Me.浏览ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.浏览ToolStripButton1.Text = "ToolStripButton1"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(6, 25)
        '
        '剪切UToolStripButton
        '
        Me.剪切UToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.剪切UToolStripButton.Image = CType(resources.GetObject("剪切UToolStripButton.Image"), System.Drawing.Image)
        Me.剪切UToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.剪切UToolStripButton.Name = "剪切UToolStripButton"
        Me.剪切UToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.剪切UToolStripButton.Text = "剪切(&U)"
        '
        '复制CToolStripButton
        '
        Me.复制CToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.复制CToolStripButton.Image = CType(resources.GetObject("复制CToolStripButton.Image"), System.Drawing.Image)
        Me.复制CToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.复制CToolStripButton.Name = "复制CToolStripButton"
        Me.复制CToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.复制CToolStripButton.Text = "复制(&C)"
        '
        '粘贴PToolStripButton
        '
        Me.粘贴PToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.粘贴PToolStripButton.Image = CType(resources.GetObject("粘贴PToolStripButton.Image"), System.Drawing.Image)
        Me.粘贴PToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.粘贴PToolStripButton.Name = "粘贴PToolStripButton"
        Me.粘贴PToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.粘贴PToolStripButton.Text = "粘贴(&P)"
        '
        '删除ToolStripButton2
        '
        Me.删除ToolStripButton2.Image = CType(resources.GetObject("删除ToolStripButton2.Image"), System.Drawing.Image)
        Me.删除ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.删除ToolStripButton2.Name = "删除ToolStripButton2"
        Me.删除ToolStripButton2.Size = New System.Drawing.Size(23, 22)
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        Me.toolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        '帮助LToolStripButton
        '
        Me.帮助LToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.帮助LToolStripButton.Image = CType(resources.GetObject("帮助LToolStripButton.Image"), System.Drawing.Image)
        Me.帮助LToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.帮助LToolStripButton.Name = "帮助LToolStripButton"
        Me.帮助LToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.帮助LToolStripButton.Text = "帮助(&L)"
        '
        'menuStrip1
        '
        Me.menuStrip1.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.menuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.文件FToolStripMenuItem1, Me.编辑EToolStripMenuItem})
        Me.menuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.menuStrip1.Name = "menuStrip1"
        Me.menuStrip1.Size = New System.Drawing.Size(696, 25)
        Me.menuStrip1.TabIndex = 12
        Me.menuStrip1.Text = "menuStrip1"
        '
        '文件FToolStripMenuItem1
        '
        Me.文件FToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolStripSeparator2, Me.保存SToolStripMenuItem, Me.退出XToolStripMenuItem})
        Me.文件FToolStripMenuItem1.Name = "文件FToolStripMenuItem1"
        Me.文件FToolStripMenuItem1.Size = New System.Drawing.Size(58, 21)
        Me.文件FToolStripMenuItem1.Text = "文件(&F)"
        '
        'toolStripSeparator2
        '
        Me.toolStripSeparator2.Name = "toolStripSeparator2"
        Me.toolStripSeparator2.Size = New System.Drawing.Size(156, 6)
        '
        '保存SToolStripMenuItem
        '
        Me.保存SToolStripMenuItem.Image = CType(resources.GetObject("保存SToolStripMenuItem.Image"), System.Drawing.Image)
        Me.保存SToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.保存SToolStripMenuItem.Name = "保存SToolStripMenuItem"
        Me.保存SToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.保存SToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.保存SToolStripMenuItem.Text = "保存(&S)"
        '
        '退出XToolStripMenuItem
        '
        Me.退出XToolStripMenuItem.Name = "退出XToolStripMenuItem"
        Me.退出XToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.退出XToolStripMenuItem.Text = "退出(&X)"
        '
        '编辑EToolStripMenuItem
        '
        Me.编辑EToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolStripSeparator5, Me.剪切TToolStripMenuItem, Me.复制CToolStripMenuItem, Me.粘贴PToolStripMenuItem, Me.toolStripSeparator6, Me.全选AToolStripMenuItem, Me.miEditViewCode})
        Me.编辑EToolStripMenuItem.Name = "编辑EToolStripMenuItem"
        Me.编辑EToolStripMenuItem.Size = New System.Drawing.Size(59, 21)
        Me.编辑EToolStripMenuItem.Text = "编辑(&E)"
        '
        'toolStripSeparator5
        '
        Me.toolStripSeparator5.Name = "toolStripSeparator5"
        Me.toolStripSeparator5.Size = New System.Drawing.Size(158, 6)
        '
        '剪切TToolStripMenuItem
        '
        Me.剪切TToolStripMenuItem.Image = CType(resources.GetObject("剪切TToolStripMenuItem.Image"), System.Drawing.Image)
        Me.剪切TToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.剪切TToolStripMenuItem.Name = "剪切TToolStripMenuItem"
        Me.剪切TToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.剪切TToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.剪切TToolStripMenuItem.Text = "剪切(&T)"
        '
        '复制CToolStripMenuItem
        '
        Me.复制CToolStripMenuItem.Image = CType(resources.GetObject("复制CToolStripMenuItem.Image"), System.Drawing.Image)
        Me.复制CToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.复制CToolStripMenuItem.Name = "复制CToolStripMenuItem"
        Me.复制CToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.复制CToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.复制CToolStripMenuItem.Text = "复制(&C)"
        '
        '粘贴PToolStripMenuItem
        '
        Me.粘贴PToolStripMenuItem.Image = CType(resources.GetObject("粘贴PToolStripMenuItem.Image"), System.Drawing.Image)
        Me.粘贴PToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.粘贴PToolStripMenuItem.Name = "粘贴PToolStripMenuItem"
        Me.粘贴PToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.粘贴PToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.粘贴PToolStripMenuItem.Text = "粘贴(&P)"
        '
        'toolStripSeparator6
        '
        Me.toolStripSeparator6.Name = "toolStripSeparator6"
        Me.toolStripSeparator6.Size = New System.Drawing.Size(158, 6)
        '
        '全选AToolStripMenuItem
        '
        Me.全选AToolStripMenuItem.Name = "全选AToolStripMenuItem"
        Me.全选AToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.全选AToolStripMenuItem.Text = "新建向导"
        '
        'miEditViewCode
        '
        Me.miEditViewCode.Name = "miEditViewCode"
        Me.miEditViewCode.Size = New System.Drawing.Size(161, 22)
        Me.miEditViewCode.Text = "浏览"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.datasetname)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label29)
        Me.Panel1.Controls.Add(Me.type)
        Me.Panel1.Location = New System.Drawing.Point(483, 216)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(131, 49)
        Me.Panel1.TabIndex = 15
        Me.Panel1.Visible = False
        '
        'datasetname
        '
        Me.datasetname.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.datasetname.FormattingEnabled = True
        Me.datasetname.Location = New System.Drawing.Point(65, 27)
        Me.datasetname.Name = "datasetname"
        Me.datasetname.Size = New System.Drawing.Size(58, 20)
        Me.datasetname.TabIndex = 52
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.TabIndex = 53
        Me.Label2.Text = "数据集："
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(14, 5)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(41, 12)
        Me.Label29.TabIndex = 58
        Me.Label29.Text = "类型："
        '
        'type
        '
        Me.type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.type.Enabled = False
        Me.type.FormattingEnabled = True
        Me.type.Location = New System.Drawing.Point(61, 1)
        Me.type.Name = "type"
        Me.type.Size = New System.Drawing.Size(50, 20)
        Me.type.TabIndex = 57
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.scalefill)
        Me.Panel2.Controls.Add(Me.pointfill)
        Me.Panel2.Controls.Add(Me.scalefill3)
        Me.Panel2.Controls.Add(Me.Label27)
        Me.Panel2.Controls.Add(Me.scalefill2)
        Me.Panel2.Controls.Add(Me.Label26)
        Me.Panel2.Controls.Add(Me.Label24)
        Me.Panel2.Controls.Add(Me.Label25)
        Me.Panel2.Location = New System.Drawing.Point(431, 292)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(253, 81)
        Me.Panel2.TabIndex = 62
        Me.Panel2.Visible = False
        '
        'scalefill
        '
        Me.scalefill.FormattingEnabled = True
        Me.scalefill.Location = New System.Drawing.Point(48, 3)
        Me.scalefill.Name = "scalefill"
        Me.scalefill.Size = New System.Drawing.Size(85, 20)
        Me.scalefill.TabIndex = 61
        '
        'pointfill
        '
        Me.pointfill.FormattingEnabled = True
        Me.pointfill.Location = New System.Drawing.Point(169, 3)
        Me.pointfill.Name = "pointfill"
        Me.pointfill.Size = New System.Drawing.Size(85, 20)
        Me.pointfill.TabIndex = 76
        '
        'scalefill3
        '
        Me.scalefill3.FormattingEnabled = True
        Me.scalefill3.Location = New System.Drawing.Point(48, 55)
        Me.scalefill3.Name = "scalefill3"
        Me.scalefill3.Size = New System.Drawing.Size(85, 20)
        Me.scalefill3.TabIndex = 71
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(139, 6)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(41, 12)
        Me.Label27.TabIndex = 73
        Me.Label27.Text = "填充："
        '
        'scalefill2
        '
        Me.scalefill2.FormattingEnabled = True
        Me.scalefill2.Location = New System.Drawing.Point(48, 29)
        Me.scalefill2.Name = "scalefill2"
        Me.scalefill2.Size = New System.Drawing.Size(85, 20)
        Me.scalefill2.TabIndex = 72
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(1, 60)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(41, 12)
        Me.Label26.TabIndex = 68
        Me.Label26.Text = "填充："
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(3, 5)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(41, 12)
        Me.Label24.TabIndex = 58
        Me.Label24.Text = "填充："
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(1, 35)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(41, 12)
        Me.Label25.TabIndex = 68
        Me.Label25.Text = "填充："
        '
        'imageList1
        '
        Me.imageList1.ImageStream = CType(resources.GetObject("imageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.imageList1.Images.SetKeyName(0, "1.1柱形图.bmp")
        Me.imageList1.Images.SetKeyName(1, "1.2堆积柱形图.bmp")
        Me.imageList1.Images.SetKeyName(2, "1.3百分比堆积柱形图.bmp")
        Me.imageList1.Images.SetKeyName(3, "1.4三维柱形图.bmp")
        Me.imageList1.Images.SetKeyName(4, "1.5三维堆积柱形图.bmp")
        Me.imageList1.Images.SetKeyName(5, "1.6三维百分比堆积柱形图.bmp")
        Me.imageList1.Images.SetKeyName(6, "1.7三维簇状柱形图.bmp")
        Me.imageList1.Images.SetKeyName(7, "1.8三维圆柱图.bmp")
        Me.imageList1.Images.SetKeyName(8, "1.9三维堆积圆柱图.bmp")
        Me.imageList1.Images.SetKeyName(9, "1.10 三维百分比堆积圆柱图.bmp")
        Me.imageList1.Images.SetKeyName(10, "1.11三维簇状圆柱图.bmp")
        Me.imageList1.Images.SetKeyName(11, "2.1折线图.bmp")
        Me.imageList1.Images.SetKeyName(12, "2.2 平滑线图.bmp")
        Me.imageList1.Images.SetKeyName(13, "2.3渐变线图.bmp")
        Me.imageList1.Images.SetKeyName(14, "2.4三维折线图.bmp")
        Me.imageList1.Images.SetKeyName(15, "2.5 有标记的折线图.bmp")
        Me.imageList1.Images.SetKeyName(16, "2.6有标记的平滑线图.bmp")
        Me.imageList1.Images.SetKeyName(17, "3.1饼图.bmp")
        Me.imageList1.Images.SetKeyName(18, "3.2分离型饼图.bmp")
        Me.imageList1.Images.SetKeyName(19, "3.3三维饼图.bmp")
        Me.imageList1.Images.SetKeyName(20, "3.4 三维分离型饼图.bmp")
        Me.imageList1.Images.SetKeyName(21, "3.5圆环图.bmp")
        Me.imageList1.Images.SetKeyName(22, "3.6分离型圆环图.bmp")
        Me.imageList1.Images.SetKeyName(23, "3.7漏斗图.bmp")
        Me.imageList1.Images.SetKeyName(24, "3.8三维漏斗图.bmp")
        Me.imageList1.Images.SetKeyName(25, "3.9 棱锥图.bmp")
        Me.imageList1.Images.SetKeyName(26, "3.10 三维棱锥图.bmp")
        Me.imageList1.Images.SetKeyName(27, "4.1条形图.bmp")
        Me.imageList1.Images.SetKeyName(28, "4.2堆积条形图.bmp")
        Me.imageList1.Images.SetKeyName(29, "4.3百分比堆积条形图.bmp")
        Me.imageList1.Images.SetKeyName(30, "4.31三维条型图")
        Me.imageList1.Images.SetKeyName(31, "4.4三维堆积条形图.bmp")
        Me.imageList1.Images.SetKeyName(32, "4.5三维百分比堆积条形图.bmp")
        Me.imageList1.Images.SetKeyName(33, "4.6 三维簇状条形图.bmp")
        Me.imageList1.Images.SetKeyName(34, "4.61 三维水平圆柱图")
        Me.imageList1.Images.SetKeyName(35, "4.7三维堆积水平圆柱图.bmp")
        Me.imageList1.Images.SetKeyName(36, "4.8 三维百分比堆积水平圆柱图.bmp")
        Me.imageList1.Images.SetKeyName(37, "4.9三维簇状水平圆柱图.bmp")
        '
        'lvimage
        '
        Me.lvimage.GridLines = True
        ListViewGroup1.Header = "柱形图"
        ListViewGroup1.Name = "listViewGroup1"
        ListViewGroup2.Header = "折线图"
        ListViewGroup2.Name = "listViewGroup4"
        ListViewGroup3.Header = "饼图"
        ListViewGroup3.Name = "listViewGroup3"
        ListViewGroup4.Header = "条形图"
        ListViewGroup4.Name = "listViewGroup2"
        Me.lvimage.Groups.AddRange(New System.Windows.Forms.ListViewGroup() {ListViewGroup1, ListViewGroup2, ListViewGroup3, ListViewGroup4})
        Me.lvimage.HoverSelection = True
        ListViewItem1.Group = ListViewGroup1
        ListViewItem1.ToolTipText = "柱形图"
        ListViewItem16.Group = ListViewGroup1
        ListViewItem16.ToolTipText = "堆积柱形图"
        ListViewItem27.Group = ListViewGroup1
        ListViewItem27.ToolTipText = "百分比堆积柱形图"
        ListViewItem37.Group = ListViewGroup1
        ListViewItem37.ToolTipText = "三维柱形图"
        ListViewItem38.Group = ListViewGroup1
        ListViewItem38.ToolTipText = "三维堆积柱形图"
        ListViewItem39.Group = ListViewGroup1
        ListViewItem39.ToolTipText = "三维百分比堆积柱形图"
        ListViewItem40.Group = ListViewGroup1
        ListViewItem40.ToolTipText = "三维簇状柱形图"
        ListViewItem41.Group = ListViewGroup1
        ListViewItem41.ToolTipText = "三维圆柱图"
        ListViewItem42.Group = ListViewGroup1
        ListViewItem42.ToolTipText = "三维堆积圆柱图"
        ListViewItem43.Group = ListViewGroup1
        ListViewItem43.ToolTipText = "三维百分比堆积圆柱图"
        ListViewItem44.Group = ListViewGroup1
        ListViewItem44.ToolTipText = "三维簇状圆柱图"
        ListViewItem2.Group = ListViewGroup2
        ListViewItem2.ToolTipText = "折线图"
        ListViewItem3.Group = ListViewGroup2
        ListViewItem3.ToolTipText = "平滑线图"
        ListViewItem4.Group = ListViewGroup2
        ListViewItem4.ToolTipText = "渐变线图"
        ListViewItem5.Group = ListViewGroup2
        ListViewItem5.ToolTipText = "三维折线图"
        ListViewItem6.Group = ListViewGroup2
        ListViewItem6.ToolTipText = "有标记的折线图"
        ListViewItem7.Group = ListViewGroup2
        ListViewItem7.ToolTipText = "有标记的平滑线图"
        ListViewItem8.Group = ListViewGroup3
        ListViewItem8.ToolTipText = "饼图"
        ListViewItem9.Group = ListViewGroup3
        ListViewItem9.ToolTipText = "分离型饼图"
        ListViewItem10.Group = ListViewGroup3
        ListViewItem10.ToolTipText = "三维饼图"
        ListViewItem11.Group = ListViewGroup3
        ListViewItem11.ToolTipText = "三维分离型饼图"
        ListViewItem12.Group = ListViewGroup3
        ListViewItem12.ToolTipText = "圆环图"
        ListViewItem13.Group = ListViewGroup3
        ListViewItem13.ToolTipText = "分离型圆环图"
        ListViewItem14.Group = ListViewGroup3
        ListViewItem14.ToolTipText = "漏斗图"
        ListViewItem15.Group = ListViewGroup3
        ListViewItem15.ToolTipText = "三维漏斗"
        ListViewItem17.Group = ListViewGroup3
        ListViewItem17.ToolTipText = "棱锥图"
        ListViewItem18.Group = ListViewGroup3
        ListViewItem18.ToolTipText = "三维棱锥图"
        ListViewItem19.Group = ListViewGroup4
        ListViewItem19.ToolTipText = "条形图"
        ListViewItem20.Group = ListViewGroup4
        ListViewItem20.ToolTipText = "堆积条形图"
        ListViewItem21.Group = ListViewGroup4
        ListViewItem21.ToolTipText = "百分比堆积条形图"
        ListViewItem22.Group = ListViewGroup4
        ListViewItem22.ToolTipText = "三维条型图"
        ListViewItem23.Group = ListViewGroup4
        ListViewItem23.ToolTipText = "三维堆积条形图"
        ListViewItem24.Group = ListViewGroup4
        ListViewItem24.ToolTipText = "三维百分比堆积条件图"
        ListViewItem25.Group = ListViewGroup4
        ListViewItem25.ToolTipText = "三维簇状条形图"
        ListViewItem26.Group = ListViewGroup4
        ListViewItem26.ToolTipText = "三维水平圆柱图"
        ListViewItem28.Group = ListViewGroup4
        ListViewItem28.ToolTipText = "三维堆积水平圆柱图"
        ListViewItem29.Group = ListViewGroup4
        ListViewItem29.ToolTipText = "三维百分比堆积水平圆柱图"
        ListViewItem30.Group = ListViewGroup4
        ListViewItem30.ToolTipText = "三维簇状水平圆柱图"
        Me.lvimage.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1, ListViewItem16, ListViewItem27, ListViewItem37, ListViewItem38, ListViewItem39, ListViewItem40, ListViewItem41, ListViewItem42, ListViewItem43, ListViewItem44, ListViewItem2, ListViewItem3, ListViewItem4, ListViewItem5, ListViewItem6, ListViewItem7, ListViewItem8, ListViewItem9, ListViewItem10, ListViewItem11, ListViewItem12, ListViewItem13, ListViewItem14, ListViewItem15, ListViewItem17, ListViewItem18, ListViewItem19, ListViewItem20, ListViewItem21, ListViewItem22, ListViewItem23, ListViewItem24, ListViewItem25, ListViewItem26, ListViewItem28, ListViewItem29, ListViewItem30})
        Me.lvimage.LargeImageList = Me.imageList1
        Me.lvimage.Location = New System.Drawing.Point(223, 261)
        Me.lvimage.MultiSelect = False
        Me.lvimage.Name = "lvimage"
        Me.lvimage.ShowItemToolTips = True
        Me.lvimage.Size = New System.Drawing.Size(75, 80)
        Me.lvimage.TabIndex = 64
        Me.lvimage.UseCompatibleStateImageBehavior = False
        Me.lvimage.Visible = False
        '
        'rp_design
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(696, 373)
        Me.Controls.Add(Me.lvimage)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PropertyEditor1)
        Me.Controls.Add(Me.toolStrip1)
        Me.Controls.Add(Me.menuStrip1)
        Me.IsMdiContainer = True
        Me.Name = "rp_design"
        Me.Text = "rp_design"
        Me.toolStrip1.ResumeLayout(False)
        Me.toolStrip1.PerformLayout()
        Me.menuStrip1.ResumeLayout(False)
        Me.menuStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
