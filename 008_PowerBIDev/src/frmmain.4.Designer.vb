Partial Class frmmain
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmmain))
        Me.ComboBox19.Size = New System.Drawing.Size(79, 20)
        Me.ComboBox19.TabIndex = 55
        Me.ComboBox19.Visible = False
        '
        'PropertyGrid2
        '
        Me.PropertyGrid2.AllowDrop = True
        Me.PropertyGrid2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PropertyGrid2.Location = New System.Drawing.Point(0, 0)
        Me.PropertyGrid2.Name = "PropertyGrid2"
        Me.PropertyGrid2.PropertySort = System.Windows.Forms.PropertySort.Categorized
        Me.PropertyGrid2.Size = New System.Drawing.Size(316, 339)
        Me.PropertyGrid2.TabIndex = 0
        Me.PropertyGrid2.ToolbarVisible = False
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Panel_Formula)
        Me.TabPage3.Controls.Add(Me.ComboBox23)
        Me.TabPage3.Controls.Add(Me.TextBox76)
        Me.TabPage3.Controls.Add(Me.PropertyGrid3)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(316, 339)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "计算成员"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Panel_Formula
        '
        Me.Panel_Formula.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel_Formula.Controls.Add(Me.txt_FormulaValue)
        Me.Panel_Formula.Location = New System.Drawing.Point(-3, 138)
        Me.Panel_Formula.Name = "Panel_Formula"
        Me.Panel_Formula.Size = New System.Drawing.Size(323, 137)
        Me.Panel_Formula.TabIndex = 57
        '
        'txt_FormulaValue
        '
        Me.txt_FormulaValue.AllowDrop = True
        Me.txt_FormulaValue.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_FormulaValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_FormulaValue.Location = New System.Drawing.Point(3, 3)
        Me.txt_FormulaValue.Multiline = True
        Me.txt_FormulaValue.Name = "txt_FormulaValue"
        Me.txt_FormulaValue.Size = New System.Drawing.Size(316, 158)
        Me.txt_FormulaValue.TabIndex = 56
        '
        'ComboBox23
        '
        Me.ComboBox23.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBox23.FormattingEnabled = True
        Me.ComboBox23.Location = New System.Drawing.Point(237, 316)
        Me.ComboBox23.Name = "ComboBox23"
        Me.ComboBox23.Size = New System.Drawing.Size(79, 20)
        Me.ComboBox23.TabIndex = 45
        Me.ComboBox23.Visible = False
        '
        'TextBox76
        '
        Me.TextBox76.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox76.Location = New System.Drawing.Point(154, 316)
        Me.TextBox76.Name = "TextBox76"
        Me.TextBox76.Size = New System.Drawing.Size(64, 21)
        Me.TextBox76.TabIndex = 55
        Me.TextBox76.Visible = False
        '
        'PropertyGrid3
        '
        Me.PropertyGrid3.AllowDrop = True
        Me.PropertyGrid3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PropertyGrid3.Location = New System.Drawing.Point(0, 0)
        Me.PropertyGrid3.Name = "PropertyGrid3"
        Me.PropertyGrid3.PropertySort = System.Windows.Forms.PropertySort.Categorized
        Me.PropertyGrid3.Size = New System.Drawing.Size(316, 339)
        Me.PropertyGrid3.TabIndex = 0
        Me.PropertyGrid3.ToolbarVisible = False
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.ComboBox31)
        Me.TabPage4.Controls.Add(Me.PropertyGrid4)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(316, 339)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "度量值"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'ComboBox31
        '
        Me.ComboBox31.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBox31.FormattingEnabled = True
        Me.ComboBox31.Location = New System.Drawing.Point(196, 316)
        Me.ComboBox31.Name = "ComboBox31"
        Me.ComboBox31.Size = New System.Drawing.Size(117, 20)
        Me.ComboBox31.TabIndex = 56
        Me.ComboBox31.Visible = False
        '
        'PropertyGrid4
        '
        Me.PropertyGrid4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PropertyGrid4.Location = New System.Drawing.Point(0, 0)
        Me.PropertyGrid4.Name = "PropertyGrid4"
        Me.PropertyGrid4.PropertySort = System.Windows.Forms.PropertySort.Categorized
        Me.PropertyGrid4.Size = New System.Drawing.Size(316, 339)
        Me.PropertyGrid4.TabIndex = 0
        Me.PropertyGrid4.ToolbarVisible = False
        '
        'tvwcube1
        '
        Me.tvwcube1.AllowDrop = True
        Me.tvwcube1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tvwcube1.Enabled = False
        Me.tvwcube1.Location = New System.Drawing.Point(2, 3)
        Me.tvwcube1.Name = "tvwcube1"
        Me.tvwcube1.Size = New System.Drawing.Size(310, 361)
        Me.tvwcube1.TabIndex = 0
        '
        'ToolStrip21
        '
        Me.ToolStrip21.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton30, Me.ToolBar_CUBEGeneration})
        Me.ToolStrip21.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip21.Name = "ToolStrip21"
        Me.ToolStrip21.Size = New System.Drawing.Size(644, 25)
        Me.ToolStrip21.TabIndex = 56
        Me.ToolStrip21.Text = "ToolStrip21"
        '
        'ToolStripButton30
        '
        Me.ToolStripButton30.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton30.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton30.Image = CType(resources.GetObject("ToolStripButton30.Image"), System.Drawing.Image)
        Me.ToolStripButton30.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton30.Name = "ToolStripButton30"
        Me.ToolStripButton30.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton30.Text = "关闭"
        '
        'ToolBar_CUBEGeneration
        '
        Me.ToolBar_CUBEGeneration.Image = CType(resources.GetObject("ToolBar_CUBEGeneration.Image"), System.Drawing.Image)
        Me.ToolBar_CUBEGeneration.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBar_CUBEGeneration.Name = "ToolBar_CUBEGeneration"
        Me.ToolBar_CUBEGeneration.Size = New System.Drawing.Size(52, 22)
        Me.ToolBar_CUBEGeneration.Text = "生成"
        '
        'ListView14
        '
        Me.ListView14.Location = New System.Drawing.Point(166, 89)
        Me.ListView14.Name = "ListView14"
        Me.ListView14.Size = New System.Drawing.Size(155, 140)
        Me.ListView14.TabIndex = 52
        Me.ListView14.UseCompatibleStateImageBehavior = False
        '
        'ListView13
        '
        Me.ListView13.ContextMenuStrip = Me.CMenuCube维度
        Me.ListView13.Enabled = False
        Me.ListView13.Location = New System.Drawing.Point(487, 25)
        Me.ListView13.MultiSelect = False
        Me.ListView13.Name = "ListView13"
        Me.ListView13.Size = New System.Drawing.Size(155, 204)
        Me.ListView13.TabIndex = 51
        Me.ListView13.UseCompatibleStateImageBehavior = False
        '
        'CMenuCube维度
        '
        Me.CMenuCube维度.Name = "CMenu变量"
        Me.CMenuCube维度.Size = New System.Drawing.Size(61, 4)
        '
        'ListView12
        '
        Me.ListView12.Enabled = False
        Me.ListView12.Location = New System.Drawing.Point(326, 25)
        Me.ListView12.Name = "ListView12"
        Me.ListView12.Size = New System.Drawing.Size(155, 204)
        Me.ListView12.TabIndex = 50
        Me.ListView12.UseCompatibleStateImageBehavior = False
        '
        'ListView11
        '
        Me.ListView11.Enabled = False
        Me.ListView11.Location = New System.Drawing.Point(166, 25)
        Me.ListView11.MultiSelect = False
        Me.ListView11.Name = "ListView11"
        Me.ListView11.Size = New System.Drawing.Size(155, 65)
        Me.ListView11.TabIndex = 49
        Me.ListView11.UseCompatibleStateImageBehavior = False
        '
        'ListView10
        '
        Me.ListView10.AllowDrop = True
        Me.ListView10.Enabled = False
        Me.ListView10.Location = New System.Drawing.Point(5, 25)
        Me.ListView10.MultiSelect = False
        Me.ListView10.Name = "ListView10"
        Me.ListView10.Size = New System.Drawing.Size(155, 204)
        Me.ListView10.TabIndex = 48
        Me.ListView10.UseCompatibleStateImageBehavior = False
        '
        'TabPage导入表字段说明
        '
        Me.TabPage导入表字段说明.Controls.Add(Me.SplitContainer12)
        Me.TabPage导入表字段说明.Controls.Add(Me.ToolStrip7)
        Me.TabPage导入表字段说明.Location = New System.Drawing.Point(4, 22)
        Me.TabPage导入表字段说明.Name = "TabPage导入表字段说明"
        Me.TabPage导入表字段说明.Size = New System.Drawing.Size(644, 602)
        Me.TabPage导入表字段说明.TabIndex = 19
        Me.TabPage导入表字段说明.Text = "导入表字段说明"
        Me.TabPage导入表字段说明.UseVisualStyleBackColor = True
        '
        'SplitContainer12
        '
        Me.SplitContainer12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer12.Location = New System.Drawing.Point(0, 25)
        Me.SplitContainer12.Name = "SplitContainer12"
        '
        'SplitContainer12.Panel1
        '
        Me.SplitContainer12.Panel1.Controls.Add(Me.ComboBox47)
        Me.SplitContainer12.Panel1.Controls.Add(Me.PropertyGrid20)
        Me.SplitContainer12.Panel1MinSize = 1
        Me.SplitContainer12.Size = New System.Drawing.Size(644, 577)
        Me.SplitContainer12.SplitterDistance = 293
        Me.SplitContainer12.TabIndex = 36
        '
        'ComboBox47
        '
        Me.ComboBox47.FormattingEnabled = True
        Me.ComboBox47.Location = New System.Drawing.Point(227, 531)
        Me.ComboBox47.Name = "ComboBox47"
        Me.ComboBox47.Size = New System.Drawing.Size(63, 20)
        Me.ComboBox47.TabIndex = 9
        Me.ComboBox47.Visible = False
        '
        'PropertyGrid20
        '
        Me.PropertyGrid20.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyGrid20.Location = New System.Drawing.Point(0, 0)
        Me.PropertyGrid20.Name = "PropertyGrid20"
        Me.PropertyGrid20.PropertySort = System.Windows.Forms.PropertySort.Categorized
        Me.PropertyGrid20.Size = New System.Drawing.Size(293, 577)
        Me.PropertyGrid20.TabIndex = 29
        Me.PropertyGrid20.ToolbarVisible = False
        '
        'ToolStrip7
        '
        Me.ToolStrip7.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton12, Me.ToolBar_InExcel, Me.ToolBar_OutExcel})
        Me.ToolStrip7.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip7.Name = "ToolStrip7"
        Me.ToolStrip7.Size = New System.Drawing.Size(644, 25)
        Me.ToolStrip7.TabIndex = 30
        Me.ToolStrip7.Text = "ToolStrip7"
        '
        'ToolStripButton12
        '
        Me.ToolStripButton12.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton12.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton12.Image = CType(resources.GetObject("ToolStripButton12.Image"), System.Drawing.Image)
        Me.ToolStripButton12.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton12.Name = "ToolStripButton12"
        Me.ToolStripButton12.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton12.Text = "关闭"
        '
        'ToolBar_InExcel
        '
        Me.ToolBar_InExcel.Image = CType(resources.GetObject("ToolBar_InExcel.Image"), System.Drawing.Image)
        Me.ToolBar_InExcel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBar_InExcel.Name = "ToolBar_InExcel"
        Me.ToolBar_InExcel.Size = New System.Drawing.Size(52, 22)
        Me.ToolBar_InExcel.Text = "导入"
        '
        'ToolBar_OutExcel
        '
        Me.ToolBar_OutExcel.Image = CType(resources.GetObject("ToolBar_OutExcel.Image"), System.Drawing.Image)
        Me.ToolBar_OutExcel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBar_OutExcel.Name = "ToolBar_OutExcel"
        Me.ToolBar_OutExcel.Size = New System.Drawing.Size(52, 22)
        Me.ToolBar_OutExcel.Text = "导出"
        '
        'TabPage角色授权
        '
        Me.TabPage角色授权.Controls.Add(Me.SplitContainer19)
        Me.TabPage角色授权.Controls.Add(Me.ToolStrip24)
        Me.TabPage角色授权.Location = New System.Drawing.Point(4, 22)
        Me.TabPage角色授权.Name = "TabPage角色授权"
        Me.TabPage角色授权.Size = New System.Drawing.Size(644, 602)
        Me.TabPage角色授权.TabIndex = 20
        Me.TabPage角色授权.Text = "角色授权"
        Me.TabPage角色授权.UseVisualStyleBackColor = True
        '
        'SplitContainer19
        '
        Me.SplitContainer19.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer19.Location = New System.Drawing.Point(0, 28)
        Me.SplitContainer19.Name = "SplitContainer19"
        '
        'SplitContainer19.Panel1
        '
        Me.SplitContainer19.Panel1.Controls.Add(Me.GroupBox11)
        Me.SplitContainer19.Panel1.Controls.Add(Me.Panel2)
        Me.SplitContainer19.Panel1.Controls.Add(Me.Panel5)
        Me.SplitContainer19.Panel1.Controls.Add(Me.PropertyGrid27)
        '
        'SplitContainer19.Panel2
        '
        Me.SplitContainer19.Panel2.Controls.Add(Me.GroupBoxCube)
        Me.SplitContainer19.Size = New System.Drawing.Size(644, 575)
        Me.SplitContainer19.SplitterDistance = 280
        Me.SplitContainer19.TabIndex = 104
        '
        'GroupBox11
        '
        Me.GroupBox11.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox11.Controls.Add(Me.RichTextBox7)
        Me.GroupBox11.Location = New System.Drawing.Point(3, 304)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(274, 266)
        Me.GroupBox11.TabIndex = 103
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "允许成员"
        '
        'RichTextBox7
        '
        Me.RichTextBox7.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBox7.Enabled = False
        Me.RichTextBox7.Location = New System.Drawing.Point(1, 16)
        Me.RichTextBox7.Name = "RichTextBox7"
        Me.RichTextBox7.Size = New System.Drawing.Size(271, 244)
        Me.RichTextBox7.TabIndex = 94
        Me.RichTextBox7.Text = ""
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.CheckedListBox5)
        Me.Panel2.Location = New System.Drawing.Point(3, 141)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(274, 99)
        Me.Panel2.TabIndex = 100
        '
        'CheckedListBox5
        '
        Me.CheckedListBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckedListBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CheckedListBox5.CheckOnClick = True
        Me.CheckedListBox5.FormattingEnabled = True
        Me.CheckedListBox5.Location = New System.Drawing.Point(0, 2)
        Me.CheckedListBox5.Name = "CheckedListBox5"
        Me.CheckedListBox5.Size = New System.Drawing.Size(274, 162)
        Me.CheckedListBox5.TabIndex = 101
        '
        'Panel5
        '
        Me.Panel5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel5.Controls.Add(Me.CheckedListBox4)
        Me.Panel5.Location = New System.Drawing.Point(3, 141)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(274, 99)
        Me.Panel5.TabIndex = 1
        '
        'CheckedListBox4
        '
        Me.CheckedListBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckedListBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CheckedListBox4.CheckOnClick = True
        Me.CheckedListBox4.FormattingEnabled = True
        Me.CheckedListBox4.Location = New System.Drawing.Point(0, 2)
        Me.CheckedListBox4.Name = "CheckedListBox4"
        Me.CheckedListBox4.Size = New System.Drawing.Size(274, 162)
        Me.CheckedListBox4.TabIndex = 91
        '
        'PropertyGrid27
        '
        Me.PropertyGrid27.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PropertyGrid27.Location = New System.Drawing.Point(3, 2)
        Me.PropertyGrid27.Name = "PropertyGrid27"
        Me.PropertyGrid27.PropertySort = System.Windows.Forms.PropertySort.Categorized
        Me.PropertyGrid27.Size = New System.Drawing.Size(274, 300)
        Me.PropertyGrid27.TabIndex = 102
        Me.PropertyGrid27.ToolbarVisible = False
        '
        'GroupBoxCube
        '
        Me.GroupBoxCube.Controls.Add(Me.Panel6)
        Me.GroupBoxCube.Controls.Add(Me.TreeView1)
        Me.GroupBoxCube.Controls.Add(Me.tvwcube)
        Me.GroupBoxCube.Controls.Add(Me.CheckBox11)
        Me.GroupBoxCube.Dock = System.Windows.Forms.DockStyle.Left
        Me.GroupBoxCube.Location = New System.Drawing.Point(0, 0)
        Me.GroupBoxCube.Name = "GroupBoxCube"
        Me.GroupBoxCube.Size = New System.Drawing.Size(359, 575)
        Me.GroupBoxCube.TabIndex = 85
        Me.GroupBoxCube.TabStop = False
        Me.GroupBoxCube.Text = "选择要设置权限的数据"
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.labCube)
        Me.Panel6.Controls.Add(Me.ComboBox32)
        Me.Panel6.Controls.Add(Me.TextBox72)
        Me.Panel6.Controls.Add(Me.CheckBox10)
        Me.Panel6.Controls.Add(Me.cboCube)
        Me.Panel6.Controls.Add(Me.Label109)
        Me.Panel6.Location = New System.Drawing.Point(33, 464)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(200, 100)
        Me.Panel6.TabIndex = 100
        Me.Panel6.Visible = False
        '
        'labCube
        '
        Me.labCube.AutoSize = True
        Me.labCube.Location = New System.Drawing.Point(3, 60)
        Me.labCube.Name = "labCube"
        Me.labCube.Size = New System.Drawing.Size(83, 12)
        Me.labCube.TabIndex = 28
        Me.labCube.Text = "维度/数据集："
        Me.labCube.Visible = False
        '
        'ComboBox32
        '
        Me.ComboBox32.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox32.Enabled = False
        Me.ComboBox32.FormattingEnabled = True
        Me.ComboBox32.Location = New System.Drawing.Point(86, 20)
        Me.ComboBox32.Name = "ComboBox32"
        Me.ComboBox32.Size = New System.Drawing.Size(54, 20)
        Me.ComboBox32.TabIndex = 86
        Me.ComboBox32.Visible = False
        '
        'TextBox72
        '
        Me.TextBox72.Enabled = False
        Me.TextBox72.Location = New System.Drawing.Point(159, 23)
        Me.TextBox72.Name = "TextBox72"
        Me.TextBox72.Size = New System.Drawing.Size(42, 21)
        Me.TextBox72.TabIndex = 86
        Me.TextBox72.Visible = False
        '
        'CheckBox10
        '
        Me.CheckBox10.AutoSize = True
        Me.CheckBox10.Checked = True
        Me.CheckBox10.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox10.Location = New System.Drawing.Point(146, 55)
        Me.CheckBox10.Name = "CheckBox10"
        Me.CheckBox10.Size = New System.Drawing.Size(72, 16)
        Me.CheckBox10.TabIndex = 92
        Me.CheckBox10.Text = "允许查看"
        Me.CheckBox10.UseVisualStyleBackColor = True
        Me.CheckBox10.Visible = False
        '
        'cboCube
        '
        Me.cboCube.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCube.FormattingEnabled = True
        Me.cboCube.Location = New System.Drawing.Point(86, 57)
        Me.cboCube.Name = "cboCube"
        Me.cboCube.Size = New System.Drawing.Size(54, 20)
        Me.cboCube.TabIndex = 27
        Me.cboCube.Visible = False
        '
        'Label109
        '
        Me.Label109.AutoSize = True
        Me.Label109.Location = New System.Drawing.Point(3, 23)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(77, 12)
        Me.Label109.TabIndex = 87
        Me.Label109.Text = "OLAP数据库："
        Me.Label109.Visible = False
        '
        'TreeView1
        '
        Me.TreeView1.AllowDrop = True
        Me.TreeView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TreeView1.CheckBoxes = True
        Me.TreeView1.HotTracking = True
        Me.TreeView1.Indent = 19
        Me.TreeView1.ItemHeight = 19
        Me.TreeView1.Location = New System.Drawing.Point(3, 246)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.SelectedImageKey = "21.bmp"
        Me.TreeView1.ShowNodeToolTips = True
        Me.TreeView1.Size = New System.Drawing.Size(353, 325)
        Me.TreeView1.TabIndex = 26
        '
        'tvwcube
        '
        Me.tvwcube.AllowDrop = True
        Me.tvwcube.HotTracking = True
        Me.tvwcube.Indent = 19
        Me.tvwcube.ItemHeight = 16
        Me.tvwcube.Location = New System.Drawing.Point(4, 16)
        Me.tvwcube.Name = "tvwcube"
        Me.tvwcube.SelectedImageKey = "21.bmp"
        Me.tvwcube.ShowNodeToolTips = True
        Me.tvwcube.Size = New System.Drawing.Size(353, 224)
        Me.tvwcube.TabIndex = 26
        '
        'CheckBox11
        '
        Me.CheckBox11.AutoSize = True
        Me.CheckBox11.Location = New System.Drawing.Point(-27, 3)
        Me.CheckBox11.Name = "CheckBox11"
        Me.CheckBox11.Size = New System.Drawing.Size(84, 16)
        Me.CheckBox11.TabIndex = 99
        Me.CheckBox11.Text = "系统管理员"
        Me.CheckBox11.UseVisualStyleBackColor = True
        Me.CheckBox11.Visible = False
        '
        'ToolStrip24
        '
        Me.ToolStrip24.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton33, Me.ToolBar_RoleSave, Me.ToolBar_RoleUpdate})
        Me.ToolStrip24.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip24.Name = "ToolStrip24"
        Me.ToolStrip24.Size = New System.Drawing.Size(644, 25)
        Me.ToolStrip24.TabIndex = 103
        Me.ToolStrip24.Text = "ToolStrip24"
        '
        'ToolStripButton33
        '
        Me.ToolStripButton33.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton33.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton33.Image = CType(resources.GetObject("ToolStripButton33.Image"), System.Drawing.Image)
        Me.ToolStripButton33.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton33.Name = "ToolStripButton33"
        Me.ToolStripButton33.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton33.Text = "关闭"
        '
        'ToolBar_RoleSave
        '
        Me.ToolBar_RoleSave.Image = CType(resources.GetObject("ToolBar_RoleSave.Image"), System.Drawing.Image)
        Me.ToolBar_RoleSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBar_RoleSave.Name = "ToolBar_RoleSave"
        Me.ToolBar_RoleSave.Size = New System.Drawing.Size(52, 22)
        Me.ToolBar_RoleSave.Text = "保存"
        '
        'ToolBar_RoleUpdate
        '
        Me.ToolBar_RoleUpdate.Image = CType(resources.GetObject("ToolBar_RoleUpdate.Image"), System.Drawing.Image)
        Me.ToolBar_RoleUpdate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBar_RoleUpdate.Name = "ToolBar_RoleUpdate"
        Me.ToolBar_RoleUpdate.Size = New System.Drawing.Size(52, 22)
        Me.ToolBar_RoleUpdate.Text = "更新"
        '
        'TabPage钻取SQL设计
        '
        Me.TabPage钻取SQL设计.Controls.Add(Me.SplitContainer20)
        Me.TabPage钻取SQL设计.Controls.Add(Me.GroupBox4)
        Me.TabPage钻取SQL设计.Controls.Add(Me.ToolStrip22)
        Me.TabPage钻取SQL设计.Controls.Add(Me.GroupBox29)
        Me.TabPage钻取SQL设计.Location = New System.Drawing.Point(4, 22)
        Me.TabPage钻取SQL设计.Name = "TabPage钻取SQL设计"
        Me.TabPage钻取SQL设计.Size = New System.Drawing.Size(644, 602)
        Me.TabPage钻取SQL设计.TabIndex = 21
        Me.TabPage钻取SQL设计.Text = "钻取SQL设计"
        Me.TabPage钻取SQL设计.UseVisualStyleBackColor = True
        '
        'SplitContainer20
        '
        Me.SplitContainer20.Dock = System.Windows.Forms.DockStyle.Top
        Me.SplitContainer20.Location = New System.Drawing.Point(0, 25)
        Me.SplitContainer20.Name = "SplitContainer20"
        '
        'SplitContainer20.Panel1
        '
        Me.SplitContainer20.Panel1.Controls.Add(Me.Panel_SQLSort)
        Me.SplitContainer20.Panel1.Controls.Add(Me.Panel_SQLColumn)
        Me.SplitContainer20.Panel1.Controls.Add(Me.PropertyGrid25)
        '
        'SplitContainer20.Panel2
        '
        Me.SplitContainer20.Panel2.Controls.Add(Me.ListView16)
        Me.SplitContainer20.Panel2.Controls.Add(Me.ListView18)
        Me.SplitContainer20.Size = New System.Drawing.Size(644, 250)
        Me.SplitContainer20.SplitterDistance = 319
        Me.SplitContainer20.TabIndex = 71
        '
        'Panel_SQLSort
        '
        Me.Panel_SQLSort.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel_SQLSort.Controls.Add(Me.RichTextBox8)
        Me.Panel_SQLSort.Location = New System.Drawing.Point(3, 156)
        Me.Panel_SQLSort.Name = "Panel_SQLSort"
        Me.Panel_SQLSort.Size = New System.Drawing.Size(314, 94)
        Me.Panel_SQLSort.TabIndex = 70
        '
        'RichTextBox8
        '
        Me.RichTextBox8.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBox8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RichTextBox8.AllowDrop = True
        Me.RichTextBox8.EnableAutoDragDrop = True
        Me.RichTextBox8.Location = New System.Drawing.Point(3, 3)
        Me.RichTextBox8.Name = "RichTextBox8"
        Me.RichTextBox8.Size = New System.Drawing.Size(314, 91)
        Me.RichTextBox8.TabIndex = 58
        Me.RichTextBox8.Text = ""
        '
        'Panel_SQLColumn
        '
        Me.Panel_SQLColumn.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel_SQLColumn.Controls.Add(Me.RichTextBox6)
        Me.Panel_SQLColumn.Location = New System.Drawing.Point(3, 156)
        Me.Panel_SQLColumn.Name = "Panel_SQLColumn"
        Me.Panel_SQLColumn.Size = New System.Drawing.Size(314, 94)
        Me.Panel_SQLColumn.TabIndex = 70
        '
        'RichTextBox6
        '
        Me.RichTextBox6.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RichTextBox6.AllowDrop = True
        Me.RichTextBox6.EnableAutoDragDrop = True
        Me.RichTextBox6.Location = New System.Drawing.Point(0, 3)
        Me.RichTextBox6.Name = "RichTextBox6"
        Me.RichTextBox6.Size = New System.Drawing.Size(314, 91)
        Me.RichTextBox6.TabIndex = 58
        Me.RichTextBox6.Text = ""
        '
        'PropertyGrid25
        '
        Me.PropertyGrid25.AllowDrop = True
        Me.PropertyGrid25.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PropertyGrid25.Location = New System.Drawing.Point(3, 3)
        Me.PropertyGrid25.Name = "PropertyGrid25"
        Me.PropertyGrid25.PropertySort = System.Windows.Forms.PropertySort.Categorized
        Me.PropertyGrid25.Size = New System.Drawing.Size(314, 247)
        Me.PropertyGrid25.TabIndex = 65
        Me.PropertyGrid25.ToolbarVisible = False
        '
        'ListView16
        '
        Me.ListView16.AllowDrop = True
        Me.ListView16.ContextMenuStrip = Me.CMenu钻取字段
        Me.ListView16.Location = New System.Drawing.Point(145, 3)
        Me.ListView16.Name = "ListView16"
        Me.ListView16.Size = New System.Drawing.Size(173, 247)
        Me.ListView16.StateImageList = Me.ImageList1
        Me.ListView16.TabIndex = 69
        Me.ListView16.UseCompatibleStateImageBehavior = False
        '
        'CMenu钻取字段
        '
        Me.CMenu钻取字段.Name = "CMenu角色"
        Me.CMenu钻取字段.Size = New System.Drawing.Size(61, 4)
        '
        'ListView18
        '
        Me.ListView18.AllowDrop = True
        Me.ListView18.Location = New System.Drawing.Point(1, 3)
        Me.ListView18.MultiSelect = False
        Me.ListView18.Name = "ListView18"
        Me.ListView18.Size = New System.Drawing.Size(142, 247)
        Me.ListView18.TabIndex = 53
        Me.ListView18.UseCompatibleStateImageBehavior = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.RichTextBox9)
        Me.GroupBox4.Location = New System.Drawing.Point(3, 281)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(641, 153)
        Me.GroupBox4.TabIndex = 67
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "钻取SQL"
        '
        'RichTextBox9
        '
        Me.RichTextBox9.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBox9.Location = New System.Drawing.Point(3, 20)
        Me.RichTextBox9.Name = "RichTextBox9"
        Me.RichTextBox9.Size = New System.Drawing.Size(634, 127)
        Me.RichTextBox9.TabIndex = 58
        Me.RichTextBox9.Text = ""
        '
        'ToolStrip22
        '
        Me.ToolStrip22.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolBar_SQLSave, Me.ToolBar_GenerationSQL, Me.ToolBar_TestSQL, Me.ToolStripButton35, Me.ToolStripButton31})
        Me.ToolStrip22.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip22.Name = "ToolStrip22"
        Me.ToolStrip22.Size = New System.Drawing.Size(644, 25)
        Me.ToolStrip22.TabIndex = 66
        Me.ToolStrip22.Text = "ToolStrip22"
        '
        'ToolBar_SQLSave
        '
        Me.ToolBar_SQLSave.Image = CType(resources.GetObject("ToolBar_SQLSave.Image"), System.Drawing.Image)
        Me.ToolBar_SQLSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBar_SQLSave.Name = "ToolBar_SQLSave"
        Me.ToolBar_SQLSave.Size = New System.Drawing.Size(75, 22)
        Me.ToolBar_SQLSave.Text = "保存SQL"
        '
        'ToolBar_GenerationSQL
        '
        Me.ToolBar_GenerationSQL.Image = CType(resources.GetObject("ToolBar_GenerationSQL.Image"), System.Drawing.Image)
        Me.ToolBar_GenerationSQL.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBar_GenerationSQL.Name = "ToolBar_GenerationSQL"
        Me.ToolBar_GenerationSQL.Size = New System.Drawing.Size(75, 22)
        Me.ToolBar_GenerationSQL.Text = "生成SQL"
        '
        'ToolBar_TestSQL
        '
        Me.ToolBar_TestSQL.Image = CType(resources.GetObject("ToolBar_TestSQL.Image"), System.Drawing.Image)
        Me.ToolBar_TestSQL.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBar_TestSQL.Name = "ToolBar_TestSQL"
        Me.ToolBar_TestSQL.Size = New System.Drawing.Size(75, 22)
        Me.ToolBar_TestSQL.Text = "测试SQL"
        '
        'ToolStripButton35
        '
        Me.ToolStripButton35.Image = CType(resources.GetObject("ToolStripButton35.Image"), System.Drawing.Image)
        Me.ToolStripButton35.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton35.Name = "ToolStripButton35"
        Me.ToolStripButton35.Size = New System.Drawing.Size(76, 22)
        Me.ToolStripButton35.Text = "全景视图"
        '
        'ToolStripButton31
        '
        Me.ToolStripButton31.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton31.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton31.Image = CType(resources.GetObject("ToolStripButton31.Image"), System.Drawing.Image)
        Me.ToolStripButton31.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton31.Name = "ToolStripButton31"
        Me.ToolStripButton31.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton31.Text = "关闭"
        '
        'GroupBox29
        '
        Me.GroupBox29.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox29.Controls.Add(Me.Panel4)
        Me.GroupBox29.Controls.Add(Me.Button59)
        Me.GroupBox29.Controls.Add(Me.Button60)
        Me.GroupBox29.Controls.Add(Me.Button61)
        Me.GroupBox29.Controls.Add(Me.Button62)
        Me.GroupBox29.Controls.Add(Me.Button63)
        Me.GroupBox29.Controls.Add(Me.Button64)
        Me.GroupBox29.Controls.Add(Me.DataGridView6)
        Me.GroupBox29.Location = New System.Drawing.Point(3, 440)
        Me.GroupBox29.Name = "GroupBox29"
        Me.GroupBox29.Size = New System.Drawing.Size(641, 160)
        Me.GroupBox29.TabIndex = 63
        Me.GroupBox29.TabStop = False
        Me.GroupBox29.Text = "测试结果集"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.ComboBox34)
        Me.Panel4.Controls.Add(Me.ComboBox33)
        Me.Panel4.Controls.Add(Me.Label121)
        Me.Panel4.Controls.Add(Me.Label122)
        Me.Panel4.Location = New System.Drawing.Point(427, 20)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(196, 56)
        Me.Panel4.TabIndex = 59
        Me.Panel4.Visible = False
        '
        'ComboBox34
        '
        Me.ComboBox34.FormattingEnabled = True
        Me.ComboBox34.Location = New System.Drawing.Point(81, 3)
        Me.ComboBox34.Name = "ComboBox34"
        Me.ComboBox34.Size = New System.Drawing.Size(91, 20)
        Me.ComboBox34.TabIndex = 38
        Me.ComboBox34.Visible = False
        '
        'ComboBox33
        '
        Me.ComboBox33.FormattingEnabled = True
        Me.ComboBox33.Location = New System.Drawing.Point(81, 29)
        Me.ComboBox33.Name = "ComboBox33"
        Me.ComboBox33.Size = New System.Drawing.Size(91, 20)
        Me.ComboBox33.TabIndex = 38
        Me.ComboBox33.Visible = False
        '
        'Label121
        '
        Me.Label121.AutoSize = True
        Me.Label121.Location = New System.Drawing.Point(10, 37)
        Me.Label121.Name = "Label121"
        Me.Label121.Size = New System.Drawing.Size(65, 12)
        Me.Label121.TabIndex = 33
        Me.Label121.Text = "来源CUBE："
        Me.Label121.Visible = False
        '
        'Label122
        '
        Me.Label122.AutoSize = True
        Me.Label122.Location = New System.Drawing.Point(10, 11)
        Me.Label122.Name = "Label122"
        Me.Label122.Size = New System.Drawing.Size(65, 12)
        Me.Label122.TabIndex = 33
        Me.Label122.Text = "来源OLAP："
        Me.Label122.Visible = False
        '
        'Button59
        '
        Me.Button59.Location = New System.Drawing.Point(390, 383)
        Me.Button59.Name = "Button59"
        Me.Button59.Size = New System.Drawing.Size(85, 28)
        Me.Button59.TabIndex = 14
        Me.Button59.Text = "保存到标准库"
        Me.Button59.UseVisualStyleBackColor = True
        '
        'Button60
        '
        Me.Button60.Enabled = False
        Me.Button60.Location = New System.Drawing.Point(503, 383)
        Me.Button60.Name = "Button60"
        Me.Button60.Size = New System.Drawing.Size(68, 28)
        Me.Button60.TabIndex = 13
        Me.Button60.Text = "对象升级"
        Me.Button60.UseVisualStyleBackColor = True
        '
        'Button61
        '
        Me.Button61.Location = New System.Drawing.Point(294, 383)
        Me.Button61.Name = "Button61"
        Me.Button61.Size = New System.Drawing.Size(68, 28)
        Me.Button61.TabIndex = 12
        Me.Button61.Text = "读取对象"
        Me.Button61.UseVisualStyleBackColor = True
        '
        'Button62
        '
        Me.Button62.Location = New System.Drawing.Point(198, 383)
        Me.Button62.Name = "Button62"
        Me.Button62.Size = New System.Drawing.Size(68, 28)
        Me.Button62.TabIndex = 11
        Me.Button62.Text = "生成对象"
        Me.Button62.UseVisualStyleBackColor = True
        '
        'Button63
        '
        Me.Button63.Location = New System.Drawing.Point(102, 383)
        Me.Button63.Name = "Button63"
        Me.Button63.Size = New System.Drawing.Size(68, 28)
        Me.Button63.TabIndex = 10
        Me.Button63.Text = "取消"
        Me.Button63.UseVisualStyleBackColor = True
        '
        'Button64
        '
        Me.Button64.Location = New System.Drawing.Point(6, 383)
        Me.Button64.Name = "Button64"
        Me.Button64.Size = New System.Drawing.Size(68, 28)
        Me.Button64.TabIndex = 9
        Me.Button64.Text = "保存"
        Me.Button64.UseVisualStyleBackColor = True
        '
        'DataGridView6
        '
        Me.DataGridView6.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView6.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView6.ContextMenuStrip = Me.CMenu字段
        Me.DataGridView6.Location = New System.Drawing.Point(3, 17)
        Me.DataGridView6.Name = "DataGridView6"
        Me.DataGridView6.RowTemplate.Height = 23
        Me.DataGridView6.Size = New System.Drawing.Size(634, 140)
        Me.DataGridView6.TabIndex = 0
        '
        'TabPage标准库导入导出
        '
        Me.TabPage标准库导入导出.Controls.Add(Me.ToolStrip20)
        Me.TabPage标准库导入导出.Controls.Add(Me.PropertyGrid24)
        Me.TabPage标准库导入导出.Controls.Add(Me.GroupBox30)
        Me.TabPage标准库导入导出.Location = New System.Drawing.Point(4, 22)
        Me.TabPage标准库导入导出.Name = "TabPage标准库导入导出"
        Me.TabPage标准库导入导出.Size = New System.Drawing.Size(644, 602)
        Me.TabPage标准库导入导出.TabIndex = 22
        Me.TabPage标准库导入导出.Text = "标准库导入导出"
        Me.TabPage标准库导入导出.UseVisualStyleBackColor = True
        '
        'ToolStrip20
        '
        Me.ToolStrip20.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton27, Me.ToolStripButton28, Me.ToolStripButton29})
        Me.ToolStrip20.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip20.Name = "ToolStrip20"
        Me.ToolStrip20.Size = New System.Drawing.Size(644, 25)
        Me.ToolStrip20.TabIndex = 33
        Me.ToolStrip20.Text = "ToolStrip20"
        '
        'ToolStripButton27
        '
        Me.ToolStripButton27.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton27.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton27.Image = CType(resources.GetObject("ToolStripButton27.Image"), System.Drawing.Image)
        Me.ToolStripButton27.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton27.Name = "ToolStripButton27"
        Me.ToolStripButton27.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton27.Text = "关闭"
        '
        'ToolStripButton28
        '
        Me.ToolStripButton28.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton28.Image = CType(resources.GetObject("ToolStripButton28.Image"), System.Drawing.Image)
        Me.ToolStripButton28.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton28.Name = "ToolStripButton28"
        Me.ToolStripButton28.Size = New System.Drawing.Size(52, 22)
        Me.ToolStripButton28.Text = "导出"
        '
        'ToolStripButton29
        '
        Me.ToolStripButton29.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton29.Image = CType(resources.GetObject("ToolStripButton29.Image"), System.Drawing.Image)
        Me.ToolStripButton29.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton29.Name = "ToolStripButton29"
        Me.ToolStripButton29.Size = New System.Drawing.Size(52, 22)
        Me.ToolStripButton29.Text = "导入"
        '
        'PropertyGrid24
        '
        Me.PropertyGrid24.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PropertyGrid24.Location = New System.Drawing.Point(367, 27)
        Me.PropertyGrid24.Name = "PropertyGrid24"
        Me.PropertyGrid24.PropertySort = System.Windows.Forms.PropertySort.Categorized
        Me.PropertyGrid24.Size = New System.Drawing.Size(274, 575)
        Me.PropertyGrid24.TabIndex = 32
        Me.PropertyGrid24.ToolbarVisible = False
        '
        'GroupBox30
        '
        Me.GroupBox30.Controls.Add(Me.Button66)
        Me.GroupBox30.Controls.Add(Me.Label129)
        Me.GroupBox30.Controls.Add(Me.Button67)
        Me.GroupBox30.Controls.Add(Me.TextBox74)
        Me.GroupBox30.Controls.Add(Me.Button68)
        Me.GroupBox30.Location = New System.Drawing.Point(3, 28)
        Me.GroupBox30.Name = "GroupBox30"
        Me.GroupBox30.Size = New System.Drawing.Size(302, 208)
        Me.GroupBox30.TabIndex = 27
        Me.GroupBox30.TabStop = False
        Me.GroupBox30.Text = "标准库文件"
        '
        'Button66
        '
        Me.Button66.Location = New System.Drawing.Point(50, 142)
        Me.Button66.Name = "Button66"
        Me.Button66.Size = New System.Drawing.Size(68, 23)
        Me.Button66.TabIndex = 33
        Me.Button66.Text = "导出"
        Me.Button66.UseVisualStyleBackColor = True
        '
        'Label129
        '
        Me.Label129.AutoSize = True
        Me.Label129.Location = New System.Drawing.Point(17, 45)
        Me.Label129.Name = "Label129"
        Me.Label129.Size = New System.Drawing.Size(83, 12)
        Me.Label129.TabIndex = 29
        Me.Label129.Text = "TXT文件名称："
        '
        'Button67
        '
        Me.Button67.Location = New System.Drawing.Point(50, 101)
        Me.Button67.Name = "Button67"
        Me.Button67.Size = New System.Drawing.Size(68, 23)
        Me.Button67.TabIndex = 32
        Me.Button67.Text = "导入"
        Me.Button67.UseVisualStyleBackColor = True
        '
        'TextBox74
        '
        Me.TextBox74.Location = New System.Drawing.Point(111, 42)
        Me.TextBox74.Name = "TextBox74"
        Me.TextBox74.Size = New System.Drawing.Size(57, 21)
        Me.TextBox74.TabIndex = 11
        '
        'Button68
        '
        Me.Button68.Location = New System.Drawing.Point(174, 40)
        Me.Button68.Name = "Button68"
        Me.Button68.Size = New System.Drawing.Size(31, 23)
        Me.Button68.TabIndex = 12
        Me.Button68.Text = "..."
        Me.Button68.UseVisualStyleBackColor = True
        '
        'tvwmenu
        '
        Me.tvwmenu.AllowDrop = True
        Me.tvwmenu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwmenu.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tvwmenu.ItemHeight = 16
        Me.tvwmenu.Location = New System.Drawing.Point(0, 0)
        Me.tvwmenu.Name = "tvwmenu"
        Me.tvwmenu.ShowNodeToolTips = True
        Me.tvwmenu.Size = New System.Drawing.Size(328, 628)
        Me.tvwmenu.TabIndex = 0
        '
        'CMenu表
        '
        Me.CMenu表.Name = "ContextMenuStrip1"
        Me.CMenu表.Size = New System.Drawing.Size(61, 4)
        '
        'CMenu解决方案
        '
        Me.CMenu解决方案.Name = "ContextMenuStrip1"
        Me.CMenu解决方案.Size = New System.Drawing.Size(61, 4)
        '
        'CMenu表1
        '
        Me.CMenu表1.Name = "ContextMenuStrip1"
        Me.CMenu表1.Size = New System.Drawing.Size(61, 4)
        '
        'CMenu数据转换
        '
        Me.CMenu数据转换.Name = "CMenu数据转换"
        Me.CMenu数据转换.Size = New System.Drawing.Size(61, 4)
        '
        'DirectorySearcher1
        '
        Me.DirectorySearcher1.ClientTimeout = System.TimeSpan.Parse("-00:00:01")
        Me.DirectorySearcher1.ServerPageTimeLimit = System.TimeSpan.Parse("-00:00:01")
        Me.DirectorySearcher1.ServerTimeLimit = System.TimeSpan.Parse("-00:00:01")
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'CMenu数据源
        '
        Me.CMenu数据源.Name = "CMenu数据源"
        Me.CMenu数据源.Size = New System.Drawing.Size(61, 4)
        '
        'CMenu变量
        '
        Me.CMenu变量.Name = "CMenu变量"
        Me.CMenu变量.Size = New System.Drawing.Size(61, 4)
        '
        'CMenu数据源1
        '
        Me.CMenu数据源1.Name = "CMenu数据源1"
        Me.CMenu数据源1.Size = New System.Drawing.Size(61, 4)
        '
        'CMenu变量1
        '
        Me.CMenu变量1.Name = "CMenu变量1"
        Me.CMenu变量1.Size = New System.Drawing.Size(61, 4)
        '
        'CMenuDtx数据源
        '
        Me.CMenuDtx数据源.Name = "CMenu数据源1"
        Me.CMenuDtx数据源.Size = New System.Drawing.Size(61, 4)
        '
        'CMenuDts变量
        '
        Me.CMenuDts变量.Name = "CMenu变量"
        Me.CMenuDts变量.Size = New System.Drawing.Size(61, 4)
        '
        'CMenu任务
        '
        Me.CMenu任务.Name = "CMenu变量"
        Me.CMenu任务.Size = New System.Drawing.Size(61, 4)
        '
        'CMenu任务1
        '
        Me.CMenu任务1.Name = "CMenu变量"
        Me.CMenu任务1.Size = New System.Drawing.Size(61, 4)
        '
        'CMenuOLAP
        '
        Me.CMenuOLAP.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1})
        Me.CMenuOLAP.Name = "CMenu变量"
        Me.CMenuOLAP.Size = New System.Drawing.Size(101, 26)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(100, 22)
        Me.ToolStripMenuItem1.Text = "关闭"
        '
        'CMenu维度
        '
        Me.CMenu维度.Name = "CMenu变量"
        Me.CMenu维度.Size = New System.Drawing.Size(61, 4)
        '
        'CMenu数据源视图
        '
        Me.CMenu数据源视图.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2})
        Me.CMenu数据源视图.Name = "CMenu变量"
        Me.CMenu数据源视图.Size = New System.Drawing.Size(101, 26)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(100, 22)
        Me.ToolStripMenuItem2.Text = "关闭"
        '
        'CMenuCube
        '
        Me.CMenuCube.Name = "CMenu变量"
        Me.CMenuCube.Size = New System.Drawing.Size(61, 4)
        '
        'CMenu计算成员
        '
        Me.CMenu计算成员.Name = "CMenu变量"
        Me.CMenu计算成员.Size = New System.Drawing.Size(61, 4)
        '
        'CMenu度量值
        '
        Me.CMenu度量值.Name = "CMenu变量"
        Me.CMenu度量值.Size = New System.Drawing.Size(61, 4)
        '
        'CMenuOlap数据源
        '
        Me.CMenuOlap数据源.Name = "CMenu变量"
        Me.CMenuOlap数据源.Size = New System.Drawing.Size(61, 4)
        '
        'CMenurole
        '
        Me.CMenurole.Name = "CMenu变量"
        Me.CMenurole.Size = New System.Drawing.Size(61, 4)
        '
        'CMenu角色
        '
        Me.CMenu角色.Name = "CMenu角色"
        Me.CMenu角色.Size = New System.Drawing.Size(61, 4)
        '
        'CMenucube1
        '
        Me.CMenucube1.Name = "CMenu变量"
        Me.CMenucube1.Size = New System.Drawing.Size(61, 4)
        '
        'CMenu钻取
        '
        Me.CMenu钻取.Name = "CMenu数据源"
        Me.CMenu钻取.Size = New System.Drawing.Size(61, 4)
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripButton5, Me.ToolStripButton37, Me.ToolStripButton36, Me.ToolStripButton3, Me.ToolStripButton6, Me.ToolStripButton7, Me.ToolStripButton8, Me.ToolStripComboBox1})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(984, 25)
        Me.ToolStrip1.TabIndex = 35
    End Sub
End Class
