<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class navigation_add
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

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Column1 As GlacialComponents.Controls.GLColumn = New GlacialComponents.Controls.GLColumn
        Dim Column2 As GlacialComponents.Controls.GLColumn = New GlacialComponents.Controls.GLColumn
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("公司")
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("海洋")
        Dim ListViewItem3 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("红木")
        Dim ListViewItem4 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("石板")
        Dim ListViewItem5 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("通用")
        Dim ListViewItem6 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("", 0)
        Dim Column4 As GlacialComponents.Controls.GLColumn = New GlacialComponents.Controls.GLColumn
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(navigation_add))
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.RadioButton4 = New System.Windows.Forms.RadioButton
        Me.pageselecttype = New WizardControl.WizardPage
        Me.wenduji = New System.Windows.Forms.RadioButton
        Me.yibiaopan = New System.Windows.Forms.RadioButton
        Me.tubiao = New System.Windows.Forms.RadioButton
        Me.table = New System.Windows.Forms.RadioButton
        Me.Wizard1 = New WizardControl.Wizard
        Me.pageselectdataset = New WizardControl.WizardPage
        Me.cometable = New System.Windows.Forms.CheckBox
        Me.tablename = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.datasetname = New System.Windows.Forms.ComboBox
        Me.pageconfiguretablix = New WizardControl.WizardPage
        Me.dgfilter = New System.Windows.Forms.DataGridView
        Me.panelrow = New System.Windows.Forms.ListView
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.panelcolumns = New System.Windows.Forms.ListView
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.panelselect = New System.Windows.Forms.ListView
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.添加到行组列表ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.添加到列组列表ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.panelvalue = New GlacialComponents.Controls.GlacialList
        Me.pagetablixdefination = New WizardControl.WizardPage
        Me.columnsistotal = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.ListView2 = New System.Windows.Forms.ListView
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.rowistotal = New System.Windows.Forms.CheckBox
        Me.pagechartdefination = New WizardControl.WizardPage
        Me.Label4 = New System.Windows.Forms.Label
        Me.tblable = New System.Windows.Forms.TextBox
        Me.ImagelistCombo1 = New ExtensiveCombo.imagelistCombo
        Me.ExtCombo1 = New ExtensiveCombo.EXTCombo
        Me.Label2 = New System.Windows.Forms.Label
        Me.pagegaugedefination = New WizardControl.WizardPage
        Me.GlacialList1 = New GlacialComponents.Controls.GlacialList
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.ListView3 = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.添加到值ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.添加到筛选列表ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Label5 = New System.Windows.Forms.Label
        Me.yblabel = New System.Windows.Forms.TextBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.RadioButton5 = New System.Windows.Forms.RadioButton
        Me.RadioButton6 = New System.Windows.Forms.RadioButton
        Me.RadioButton7 = New System.Windows.Forms.RadioButton
        Me.RadioButton8 = New System.Windows.Forms.RadioButton
        Me.pageselecttype.SuspendLayout()
        Me.Wizard1.SuspendLayout()
        Me.pageselectdataset.SuspendLayout()
        Me.pageconfiguretablix.SuspendLayout()
        CType(Me.dgfilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.pagetablixdefination.SuspendLayout()
        Me.pagechartdefination.SuspendLayout()
        Me.pagegaugedefination.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(37, 144)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(83, 16)
        Me.RadioButton1.TabIndex = 9
        Me.RadioButton1.Text = "新建温度计"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Checked = True
        Me.RadioButton2.Location = New System.Drawing.Point(37, 95)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(83, 16)
        Me.RadioButton2.TabIndex = 8
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "新建仪表盘"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(37, 57)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(71, 16)
        Me.RadioButton3.TabIndex = 7
        Me.RadioButton3.Text = "新建图表"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(37, 16)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(59, 16)
        Me.RadioButton4.TabIndex = 6
        Me.RadioButton4.Text = "新建表"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'pageselecttype
        '
        Me.pageselecttype.Controls.Add(Me.wenduji)
        Me.pageselecttype.Controls.Add(Me.yibiaopan)
        Me.pageselecttype.Controls.Add(Me.tubiao)
        Me.pageselecttype.Controls.Add(Me.table)
        Me.pageselecttype.Location = New System.Drawing.Point(21, 71)
        Me.pageselecttype.Name = "pageselecttype"
        Me.pageselecttype.Size = New System.Drawing.Size(456, 230)
        Me.pageselecttype.TabIndex = 0
        '
        'wenduji
        '
        Me.wenduji.AutoSize = True
        Me.wenduji.Location = New System.Drawing.Point(59, 157)
        Me.wenduji.Name = "wenduji"
        Me.wenduji.Size = New System.Drawing.Size(83, 16)
        Me.wenduji.TabIndex = 65
        Me.wenduji.Text = "新建温度计"
        Me.wenduji.UseVisualStyleBackColor = True
        '
        'yibiaopan
        '
        Me.yibiaopan.AutoSize = True
        Me.yibiaopan.Checked = True
        Me.yibiaopan.Location = New System.Drawing.Point(59, 108)
        Me.yibiaopan.Name = "yibiaopan"
        Me.yibiaopan.Size = New System.Drawing.Size(83, 16)
        Me.yibiaopan.TabIndex = 64
        Me.yibiaopan.TabStop = True
        Me.yibiaopan.Text = "新建仪表盘"
        Me.yibiaopan.UseVisualStyleBackColor = True
        '
        'tubiao
        '
        Me.tubiao.AutoSize = True
        Me.tubiao.Location = New System.Drawing.Point(59, 70)
        Me.tubiao.Name = "tubiao"
        Me.tubiao.Size = New System.Drawing.Size(71, 16)
        Me.tubiao.TabIndex = 63
        Me.tubiao.Text = "新建图表"
        Me.tubiao.UseVisualStyleBackColor = True
        '
        'table
        '
        Me.table.AutoSize = True
        Me.table.Location = New System.Drawing.Point(59, 29)
        Me.table.Name = "table"
        Me.table.Size = New System.Drawing.Size(59, 16)
        Me.table.TabIndex = 62
        Me.table.Text = "新建表"
        Me.table.UseVisualStyleBackColor = True
        '
        'Wizard1
        '
        Me.Wizard1.AutoSize = True
        Me.Wizard1.BackColor = System.Drawing.SystemColors.Control
        Me.Wizard1.BannerBitmap = CType(resources.GetObject("Wizard1.BannerBitmap"), System.Drawing.Image)
        Me.Wizard1.Controls.Add(Me.pageselecttype)
        Me.Wizard1.Controls.Add(Me.pageselectdataset)
        Me.Wizard1.Controls.Add(Me.pageconfiguretablix)
        Me.Wizard1.Controls.Add(Me.pagetablixdefination)
        Me.Wizard1.Controls.Add(Me.pagechartdefination)
        Me.Wizard1.Controls.Add(Me.pagegaugedefination)
        Me.Wizard1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Wizard1.Location = New System.Drawing.Point(3, 3)
        Me.Wizard1.Name = "Wizard1"
        Me.Wizard1.Size = New System.Drawing.Size(497, 360)
        Me.Wizard1.TabIndex = 2
        Me.Wizard1.Title = "Application Update"
        Me.Wizard1.WelcomeBitmap = CType(resources.GetObject("Wizard1.WelcomeBitmap"), System.Drawing.Image)
        Me.Wizard1.WelcomeText = "若要进行下一步操作请按""下一步"",返回上一步请按""返回""！"
        '
        'pageselectdataset
        '
        Me.pageselectdataset.Controls.Add(Me.cometable)
        Me.pageselectdataset.Controls.Add(Me.tablename)
        Me.pageselectdataset.Controls.Add(Me.Label3)
        Me.pageselectdataset.Controls.Add(Me.datasetname)
        Me.pageselectdataset.Location = New System.Drawing.Point(21, 71)
        Me.pageselectdataset.Name = "pageselectdataset"
        Me.pageselectdataset.Size = New System.Drawing.Size(456, 230)
        Me.pageselectdataset.TabIndex = 1
        '
        'cometable
        '
        Me.cometable.AutoSize = True
        Me.cometable.Location = New System.Drawing.Point(46, 84)
        Me.cometable.Name = "cometable"
        Me.cometable.Size = New System.Drawing.Size(126, 16)
        Me.cometable.TabIndex = 67
        Me.cometable.Text = "数据集来自表/图表"
        Me.cometable.UseVisualStyleBackColor = True
        '
        'tablename
        '
        Me.tablename.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tablename.Enabled = False
        Me.tablename.FormattingEnabled = True
        Me.tablename.Location = New System.Drawing.Point(102, 106)
        Me.tablename.Name = "tablename"
        Me.tablename.Size = New System.Drawing.Size(103, 20)
        Me.tablename.TabIndex = 66
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(44, 38)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 12)
        Me.Label3.TabIndex = 63
        Me.Label3.Text = "数据集："
        '
        'datasetname
        '
        Me.datasetname.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.datasetname.FormattingEnabled = True
        Me.datasetname.Location = New System.Drawing.Point(102, 34)
        Me.datasetname.Name = "datasetname"
        Me.datasetname.Size = New System.Drawing.Size(103, 20)
        Me.datasetname.TabIndex = 62
        '
        'pageconfiguretablix
        '
        Me.pageconfiguretablix.Controls.Add(Me.dgfilter)
        Me.pageconfiguretablix.Controls.Add(Me.panelrow)
        Me.pageconfiguretablix.Controls.Add(Me.panelcolumns)
        Me.pageconfiguretablix.Controls.Add(Me.panelselect)
        Me.pageconfiguretablix.Controls.Add(Me.panelvalue)
        Me.pageconfiguretablix.Location = New System.Drawing.Point(21, 71)
        Me.pageconfiguretablix.Name = "pageconfiguretablix"
        Me.pageconfiguretablix.Size = New System.Drawing.Size(456, 230)
        Me.pageconfiguretablix.TabIndex = 2
        '
        'dgfilter
        '
        Me.dgfilter.AllowUserToAddRows = False
        Me.dgfilter.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgfilter.Location = New System.Drawing.Point(119, 11)
        Me.dgfilter.Name = "dgfilter"
        Me.dgfilter.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgfilter.RowHeadersWidth = 30
        Me.dgfilter.RowTemplate.Height = 23
        Me.dgfilter.Size = New System.Drawing.Size(306, 87)
        Me.dgfilter.TabIndex = 30
        '
        'panelrow
        '
        Me.panelrow.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader5})
        Me.panelrow.Location = New System.Drawing.Point(119, 101)
        Me.panelrow.MultiSelect = False
        Me.panelrow.Name = "panelrow"
        Me.panelrow.Size = New System.Drawing.Size(98, 57)
        Me.panelrow.TabIndex = 26
        Me.panelrow.UseCompatibleStateImageBehavior = False
        Me.panelrow.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "行组"
        Me.ColumnHeader5.Width = 93
        '
        'panelcolumns
        '
        Me.panelcolumns.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader4})
        Me.panelcolumns.Location = New System.Drawing.Point(119, 162)
        Me.panelcolumns.MultiSelect = False
        Me.panelcolumns.Name = "panelcolumns"
        Me.panelcolumns.Size = New System.Drawing.Size(98, 58)
        Me.panelcolumns.TabIndex = 25
        Me.panelcolumns.UseCompatibleStateImageBehavior = False
        Me.panelcolumns.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "列组"
        Me.ColumnHeader4.Width = 93
        '
        'panelselect
        '
        Me.panelselect.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3})
        Me.panelselect.ContextMenuStrip = Me.ContextMenuStrip2
        Me.panelselect.Location = New System.Drawing.Point(16, 8)
        Me.panelselect.MultiSelect = False
        Me.panelselect.Name = "panelselect"
        Me.panelselect.Size = New System.Drawing.Size(97, 215)
        Me.panelselect.TabIndex = 24
        Me.panelselect.UseCompatibleStateImageBehavior = False
        Me.panelselect.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "可选列"
        Me.ColumnHeader3.Width = 93
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem2, Me.添加到行组列表ToolStripMenuItem, Me.添加到列组列表ToolStripMenuItem})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(155, 92)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(154, 22)
        Me.ToolStripMenuItem1.Text = "添加到值列表"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(154, 22)
        Me.ToolStripMenuItem2.Text = "添加到筛选列表"
        '
        '添加到行组列表ToolStripMenuItem
        '
        Me.添加到行组列表ToolStripMenuItem.Name = "添加到行组列表ToolStripMenuItem"
        Me.添加到行组列表ToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.添加到行组列表ToolStripMenuItem.Text = "添加到行组列表"
        '
        '添加到列组列表ToolStripMenuItem
        '
        Me.添加到列组列表ToolStripMenuItem.Name = "添加到列组列表ToolStripMenuItem"
        Me.添加到列组列表ToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.添加到列组列表ToolStripMenuItem.Text = "添加到列组列表"
        '
        'panelvalue
        '
        Me.panelvalue.AllowColumnResize = True
        Me.panelvalue.AllowMultiselect = True
        Me.panelvalue.AlternateBackground = System.Drawing.Color.FloralWhite
        Me.panelvalue.AlternatingColors = False
        Me.panelvalue.AutoHeight = False
        Me.panelvalue.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.panelvalue.BackgroundStretchToFit = True
        Column1.ActivatedEmbeddedType = GlacialComponents.Controls.GLActivatedEmbeddedTypes.None
        Column1.CheckBoxes = False
        Column1.ImageIndex = -1
        Column1.Name = "Column1"
        Column1.NumericSort = False
        Column1.Text = "排序"
        Column1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Column1.Width = 50
        Column2.ActivatedEmbeddedType = GlacialComponents.Controls.GLActivatedEmbeddedTypes.None
        Column2.CheckBoxes = False
        Column2.ImageIndex = -1
        Column2.Name = "Column2"
        Column2.NumericSort = False
        Column2.Text = "值"
        Column2.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Column2.Width = 100
        Me.panelvalue.Columns.AddRange(New GlacialComponents.Controls.GLColumn() {Column1, Column2})
        Me.panelvalue.ControlStyle = GlacialComponents.Controls.GLControlStyles.HTML
        Me.panelvalue.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panelvalue.FullRowSelect = True
        Me.panelvalue.GridColor = System.Drawing.Color.Silver
        Me.panelvalue.GridLines = GlacialComponents.Controls.GLGridLines.None
        Me.panelvalue.GridLineStyle = GlacialComponents.Controls.GLGridLineStyles.DOT
        Me.panelvalue.GridTypes = GlacialComponents.Controls.GLGridTypes.Columns
        Me.panelvalue.HeaderHeight = 22
        Me.panelvalue.HeaderVisible = True
        Me.panelvalue.HeaderWordWrap = False
        Me.panelvalue.HotColumnTracking = True
        Me.panelvalue.HotItemTracking = True
        Me.panelvalue.HotTrackingColor = System.Drawing.Color.LightGray
        Me.panelvalue.HoverEvents = False
        Me.panelvalue.HoverTime = 1
        Me.panelvalue.ImageList = Nothing
        Me.panelvalue.ItemHeight = 19
        Me.panelvalue.ItemWordWrap = False
        Me.panelvalue.Location = New System.Drawing.Point(223, 96)
        Me.panelvalue.Name = "panelvalue"
        Me.panelvalue.Selectable = True
        Me.panelvalue.SelectedTextColor = System.Drawing.Color.White
        Me.panelvalue.SelectionColor = System.Drawing.Color.DarkBlue
        Me.panelvalue.ShowBorder = True
        Me.panelvalue.ShowFocusRect = False
        Me.panelvalue.Size = New System.Drawing.Size(202, 124)
        Me.panelvalue.SortType = GlacialComponents.Controls.SortTypes.None
        Me.panelvalue.SuperFlatHeaderColor = System.Drawing.Color.White
        Me.panelvalue.TabIndex = 23
        Me.panelvalue.Text = "GlacialList3"
        '
        'pagetablixdefination
        '
        Me.pagetablixdefination.Controls.Add(Me.columnsistotal)
        Me.pagetablixdefination.Controls.Add(Me.Label1)
        Me.pagetablixdefination.Controls.Add(Me.ListView2)
        Me.pagetablixdefination.Controls.Add(Me.ListView1)
        Me.pagetablixdefination.Controls.Add(Me.rowistotal)
        Me.pagetablixdefination.Location = New System.Drawing.Point(21, 71)
        Me.pagetablixdefination.Name = "pagetablixdefination"
        Me.pagetablixdefination.Size = New System.Drawing.Size(456, 230)
        Me.pagetablixdefination.TabIndex = 3
        '
        'columnsistotal
        '
        Me.columnsistotal.AutoSize = True
        Me.columnsistotal.Checked = True
        Me.columnsistotal.CheckState = System.Windows.Forms.CheckState.Checked
        Me.columnsistotal.Location = New System.Drawing.Point(35, 37)
        Me.columnsistotal.Name = "columnsistotal"
        Me.columnsistotal.Size = New System.Drawing.Size(84, 16)
        Me.columnsistotal.TabIndex = 5
        Me.columnsistotal.Text = "列显示总计"
        Me.columnsistotal.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(30, 71)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 12)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "选择表样式："
        '
        'ListView2
        '
        Me.ListView2.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1, ListViewItem2, ListViewItem3, ListViewItem4, ListViewItem5})
        Me.ListView2.Location = New System.Drawing.Point(31, 92)
        Me.ListView2.MultiSelect = False
        Me.ListView2.Name = "ListView2"
        Me.ListView2.Size = New System.Drawing.Size(36, 87)
        Me.ListView2.TabIndex = 2
        Me.ListView2.UseCompatibleStateImageBehavior = False
        Me.ListView2.View = System.Windows.Forms.View.List
        '
        'ListView1
        '
        Me.ListView1.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem6})
        Me.ListView1.LargeImageList = Me.ImageList1
        Me.ListView1.Location = New System.Drawing.Point(66, 92)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(314, 87)
        Me.ListView1.SmallImageList = Me.ImageList1
        Me.ListView1.TabIndex = 1
        Me.ListView1.UseCompatibleStateImageBehavior = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "公司.bmp")
        Me.ImageList1.Images.SetKeyName(1, "海洋.bmp")
        Me.ImageList1.Images.SetKeyName(2, "红木.bmp")
        Me.ImageList1.Images.SetKeyName(3, "石板.bmp")
        Me.ImageList1.Images.SetKeyName(4, "通用.bmp")
        '
        'rowistotal
        '
        Me.rowistotal.AutoSize = True
        Me.rowistotal.Checked = True
        Me.rowistotal.CheckState = System.Windows.Forms.CheckState.Checked
        Me.rowistotal.Location = New System.Drawing.Point(36, 15)
        Me.rowistotal.Name = "rowistotal"
        Me.rowistotal.Size = New System.Drawing.Size(84, 16)
        Me.rowistotal.TabIndex = 0
        Me.rowistotal.Text = "行显示总计"
        Me.rowistotal.UseVisualStyleBackColor = True
        '
        'pagechartdefination
        '
        Me.pagechartdefination.Controls.Add(Me.Label4)
        Me.pagechartdefination.Controls.Add(Me.tblable)
        Me.pagechartdefination.Controls.Add(Me.ImagelistCombo1)
        Me.pagechartdefination.Controls.Add(Me.ExtCombo1)
        Me.pagechartdefination.Controls.Add(Me.Label2)
        Me.pagechartdefination.Location = New System.Drawing.Point(21, 71)
        Me.pagechartdefination.Name = "pagechartdefination"
        Me.pagechartdefination.Size = New System.Drawing.Size(456, 230)
        Me.pagechartdefination.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(68, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 12)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "标题："
        '
        'tblable
        '
        Me.tblable.Location = New System.Drawing.Point(115, 17)
        Me.tblable.Name = "tblable"
        Me.tblable.Size = New System.Drawing.Size(127, 21)
        Me.tblable.TabIndex = 7
        Me.tblable.Text = "指标名称"
        '
        'ImagelistCombo1
        '
        Me.ImagelistCombo1.CloseComboDelegate = Nothing
        Me.ImagelistCombo1.Location = New System.Drawing.Point(280, 18)
        Me.ImagelistCombo1.Name = "ImagelistCombo1"
        Me.ImagelistCombo1.Size = New System.Drawing.Size(140, 106)
        Me.ImagelistCombo1.TabIndex = 4
        '
        'ExtCombo1
        '
        Me.ExtCombo1.Font = New System.Drawing.Font("宋体", 80.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ExtCombo1.FormattingEnabled = True
        Me.ExtCombo1.Location = New System.Drawing.Point(115, 53)
        Me.ExtCombo1.Name = "ExtCombo1"
        Me.ExtCombo1.Size = New System.Drawing.Size(148, 115)
        Me.ExtCombo1.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(44, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "图表样式："
        '
        'pagegaugedefination
        '
        Me.pagegaugedefination.Controls.Add(Me.GlacialList1)
        Me.pagegaugedefination.Controls.Add(Me.DataGridView1)
        Me.pagegaugedefination.Controls.Add(Me.ListView3)
        Me.pagegaugedefination.Controls.Add(Me.Label5)
        Me.pagegaugedefination.Controls.Add(Me.yblabel)
        Me.pagegaugedefination.Location = New System.Drawing.Point(21, 71)
        Me.pagegaugedefination.Name = "pagegaugedefination"
        Me.pagegaugedefination.Size = New System.Drawing.Size(456, 230)
        Me.pagegaugedefination.TabIndex = 5
        '
        'GlacialList1
        '
        Me.GlacialList1.AllowColumnResize = True
        Me.GlacialList1.AllowMultiselect = True
        Me.GlacialList1.AlternateBackground = System.Drawing.Color.FloralWhite
        Me.GlacialList1.AlternatingColors = False
        Me.GlacialList1.AutoHeight = False
        Me.GlacialList1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.GlacialList1.BackgroundStretchToFit = True
        Column4.ActivatedEmbeddedType = GlacialComponents.Controls.GLActivatedEmbeddedTypes.None
        Column4.CheckBoxes = False
        Column4.ImageIndex = -1
        Column4.Name = "Column2"
        Column4.NumericSort = False
        Column4.Text = "值"
        Column4.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Column4.Width = 100
        Me.GlacialList1.Columns.AddRange(New GlacialComponents.Controls.GLColumn() {Column4})
        Me.GlacialList1.ControlStyle = GlacialComponents.Controls.GLControlStyles.HTML
        Me.GlacialList1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GlacialList1.FullRowSelect = True
        Me.GlacialList1.GridColor = System.Drawing.Color.Silver
        Me.GlacialList1.GridLines = GlacialComponents.Controls.GLGridLines.None
        Me.GlacialList1.GridLineStyle = GlacialComponents.Controls.GLGridLineStyles.DOT
        Me.GlacialList1.GridTypes = GlacialComponents.Controls.GLGridTypes.Columns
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
        Me.GlacialList1.Location = New System.Drawing.Point(140, 61)
        Me.GlacialList1.Name = "GlacialList1"
        Me.GlacialList1.Selectable = True
        Me.GlacialList1.SelectedTextColor = System.Drawing.Color.White
        Me.GlacialList1.SelectionColor = System.Drawing.Color.DarkBlue
        Me.GlacialList1.ShowBorder = True
        Me.GlacialList1.ShowFocusRect = False
        Me.GlacialList1.Size = New System.Drawing.Size(135, 61)
        Me.GlacialList1.SortType = GlacialComponents.Controls.SortTypes.None
        Me.GlacialList1.SuperFlatHeaderColor = System.Drawing.Color.White
        Me.GlacialList1.TabIndex = 36
        Me.GlacialList1.Text = "GlacialList3"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(140, 128)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.DataGridView1.RowHeadersWidth = 30
        Me.DataGridView1.RowTemplate.Height = 23
        Me.DataGridView1.Size = New System.Drawing.Size(291, 87)
        Me.DataGridView1.TabIndex = 35
        '
        'ListView3
        '
        Me.ListView3.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.ListView3.ContextMenuStrip = Me.ContextMenuStrip1
        Me.ListView3.Location = New System.Drawing.Point(31, 15)
        Me.ListView3.MultiSelect = False
        Me.ListView3.Name = "ListView3"
        Me.ListView3.Size = New System.Drawing.Size(97, 203)
        Me.ListView3.TabIndex = 33
        Me.ListView3.UseCompatibleStateImageBehavior = False
        Me.ListView3.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "可选列"
        Me.ColumnHeader1.Width = 93
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.添加到值ToolStripMenuItem, Me.添加到筛选列表ToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(155, 48)
        '
        '添加到值ToolStripMenuItem
        '
        Me.添加到值ToolStripMenuItem.Name = "添加到值ToolStripMenuItem"
        Me.添加到值ToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.添加到值ToolStripMenuItem.Text = "添加到值列表"
        '
        '添加到筛选列表ToolStripMenuItem
        '
        Me.添加到筛选列表ToolStripMenuItem.Name = "添加到筛选列表ToolStripMenuItem"
        Me.添加到筛选列表ToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.添加到筛选列表ToolStripMenuItem.Text = "添加到筛选列表"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(138, 15)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 12)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "标题："
        '
        'yblabel
        '
        Me.yblabel.Location = New System.Drawing.Point(140, 34)
        Me.yblabel.Name = "yblabel"
        Me.yblabel.Size = New System.Drawing.Size(127, 21)
        Me.yblabel.TabIndex = 5
        Me.yblabel.Text = "指标名称"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(128, 174)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(74, 22)
        Me.Button1.TabIndex = 9
        Me.Button1.Text = ">>列组"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(128, 111)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(74, 22)
        Me.Button2.TabIndex = 8
        Me.Button2.Text = ">>值"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(128, 49)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(74, 22)
        Me.Button3.TabIndex = 7
        Me.Button3.Text = ">>行组"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(33, 10)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 12)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "可选列"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(215, 121)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(29, 12)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "列组"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(328, 10)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(17, 12)
        Me.Label9.TabIndex = 3
        Me.Label9.Text = "值"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(215, 10)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(29, 12)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "行组"
        '
        'RadioButton5
        '
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Location = New System.Drawing.Point(41, 140)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(83, 16)
        Me.RadioButton5.TabIndex = 61
        Me.RadioButton5.Text = "新建温度计"
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'RadioButton6
        '
        Me.RadioButton6.AutoSize = True
        Me.RadioButton6.Checked = True
        Me.RadioButton6.Location = New System.Drawing.Point(41, 91)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(83, 16)
        Me.RadioButton6.TabIndex = 60
        Me.RadioButton6.TabStop = True
        Me.RadioButton6.Text = "新建仪表盘"
        Me.RadioButton6.UseVisualStyleBackColor = True
        '
        'RadioButton7
        '
        Me.RadioButton7.AutoSize = True
        Me.RadioButton7.Location = New System.Drawing.Point(41, 53)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.Size = New System.Drawing.Size(71, 16)
        Me.RadioButton7.TabIndex = 59
        Me.RadioButton7.Text = "新建图表"
        Me.RadioButton7.UseVisualStyleBackColor = True
        '
        'RadioButton8
        '
        Me.RadioButton8.AutoSize = True
        Me.RadioButton8.Location = New System.Drawing.Point(41, 12)
        Me.RadioButton8.Name = "RadioButton8"
        Me.RadioButton8.Size = New System.Drawing.Size(59, 16)
        Me.RadioButton8.TabIndex = 58
        Me.RadioButton8.Text = "新建表"
        Me.RadioButton8.UseVisualStyleBackColor = True
        '
        'navigation_add
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(497, 360)
        Me.Controls.Add(Me.Wizard1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "navigation_add"
        Me.Text = "报表生成对象向导"
        Me.pageselecttype.ResumeLayout(False)
        Me.pageselecttype.PerformLayout()
        Me.Wizard1.ResumeLayout(False)
        Me.pageselectdataset.ResumeLayout(False)
        Me.pageselectdataset.PerformLayout()
        Me.pageconfiguretablix.ResumeLayout(False)
        CType(Me.dgfilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.pagetablixdefination.ResumeLayout(False)
        Me.pagetablixdefination.PerformLayout()
        Me.pagechartdefination.ResumeLayout(False)
        Me.pagechartdefination.PerformLayout()
        Me.pagegaugedefination.ResumeLayout(False)
        Me.pagegaugedefination.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents Wizard1 As WizardControl.Wizard
    Friend WithEvents pageselectdataset As WizardControl.WizardPage
    Friend WithEvents pageconfiguretablix As WizardControl.WizardPage
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents panelvalue As GlacialComponents.Controls.GlacialList
    Friend WithEvents pagetablixdefination As WizardControl.WizardPage
    Friend WithEvents rowistotal As System.Windows.Forms.CheckBox
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ListView2 As System.Windows.Forms.ListView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents columnsistotal As System.Windows.Forms.CheckBox
    Friend WithEvents panelselect As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents panelrow As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents panelcolumns As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents pagechartdefination As WizardControl.WizardPage
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ImagelistCombo1 As ExtensiveCombo.imagelistCombo
    Friend WithEvents ExtCombo1 As ExtensiveCombo.EXTCombo
    Friend WithEvents pagegaugedefination As WizardControl.WizardPage
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents yblabel As System.Windows.Forms.TextBox
    Friend WithEvents dgfilter As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents ListView3 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents GlacialList1 As GlacialComponents.Controls.GlacialList
    Friend WithEvents wenduji As System.Windows.Forms.RadioButton
    Friend WithEvents yibiaopan As System.Windows.Forms.RadioButton
    Friend WithEvents tubiao As System.Windows.Forms.RadioButton
    Friend WithEvents table As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents datasetname As System.Windows.Forms.ComboBox
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
    Public WithEvents tablename As System.Windows.Forms.ComboBox
    Friend WithEvents cometable As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tblable As System.Windows.Forms.TextBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 添加到值ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 添加到筛选列表ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 添加到行组列表ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 添加到列组列表ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pageselecttype As WizardControl.WizardPage
End Class
