Partial Class frmmain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmmain))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.SplitContainer13 = New System.Windows.Forms.SplitContainer()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ComboBox35 = New System.Windows.Forms.ComboBox()
        Me.Label127 = New System.Windows.Forms.Label()
        Me.Panel_Script = New System.Windows.Forms.Panel()
        Me.ComboBox37 = New System.Windows.Forms.ComboBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ComboBox5 = New System.Windows.Forms.ComboBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txt_Script = New System.Windows.Forms.TextBox()
        Me.PropertyGrid14 = New System.Windows.Forms.PropertyGrid()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.CMenu字段 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.CMenutabpage = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.关闭ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabPage表字段设计 = New System.Windows.Forms.TabPage()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.ToolBarTableField_Save = New System.Windows.Forms.ToolStripButton()
        Me.ToolBarTableField_Cancle = New System.Windows.Forms.ToolStripButton()
        Me.ToolBarTableField_CreateObj = New System.Windows.Forms.ToolStripButton()
        Me.ToolBarTableField_ReadObj = New System.Windows.Forms.ToolStripButton()
        Me.ToolBarTableField_SaveLibrary = New System.Windows.Forms.ToolStripButton()
        Me.ToolBarTableField_ObjUpgrade = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton20 = New System.Windows.Forms.ToolStripButton()
        Me.TabPage表设计 = New System.Windows.Forms.TabPage()
        Me.ToolStrip15 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton21 = New System.Windows.Forms.ToolStripButton()
        Me.ToolBar_TableDesign_Save = New System.Windows.Forms.ToolStripButton()
        Me.ToolBar_TableDesign_Cancel = New System.Windows.Forms.ToolStripButton()
        Me.ToolBar_TableDesign_GeneratedObj = New System.Windows.Forms.ToolStripButton()
        Me.ToolBar_TableDesign_ReadObj = New System.Windows.Forms.ToolStripButton()
        Me.ToolBar_TableDesign_ObjUpgrade = New System.Windows.Forms.ToolStripButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.DataGridView3 = New System.Windows.Forms.DataGridView()
        Me.TabPage解决方案设计 = New System.Windows.Forms.TabPage()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.PropertyGrid13 = New System.Windows.Forms.PropertyGrid()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.ToolStrip8 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton13 = New System.Windows.Forms.ToolStripButton()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TabPage读取物理表 = New System.Windows.Forms.TabPage()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.PropertyGrid19 = New System.Windows.Forms.PropertyGrid()
        Me.ComboBox38 = New System.Windows.Forms.ComboBox()
        Me.ComboBox36 = New System.Windows.Forms.ComboBox()
        Me.Label130 = New System.Windows.Forms.Label()
        Me.ToolStrip6 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton11 = New System.Windows.Forms.ToolStripButton()
        Me.ToolBar_ReadPhysicsTable = New System.Windows.Forms.ToolStripButton()
        Me.TabPage标准库设计 = New System.Windows.Forms.TabPage()
        Me.SplitContainer14 = New System.Windows.Forms.SplitContainer()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.ComboBox7 = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.ComboBox6 = New System.Windows.Forms.ComboBox()
        Me.PropertyGrid23 = New System.Windows.Forms.PropertyGrid()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.tvwlibclass = New System.Windows.Forms.TreeView()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.ToolStrip17 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton23 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton24 = New System.Windows.Forms.ToolStripButton()
        Me.DataGridView4 = New System.Windows.Forms.DataGridView()
        Me.ToolStrip16 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton22 = New System.Windows.Forms.ToolStripButton()
        Me.Tool_StandardLibrary_Save = New System.Windows.Forms.ToolStripButton()
        Me.TabPage读取Dtsx文件 = New System.Windows.Forms.TabPage()
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer()
        Me.ComboBox39 = New System.Windows.Forms.ComboBox()
        Me.PropertyGrid18 = New System.Windows.Forms.PropertyGrid()
        Me.ComboBox8 = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.ToolStrip5 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton10 = New System.Windows.Forms.ToolStripButton()
        Me.ToolBar_ReadDTSXobj = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip4 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton9 = New System.Windows.Forms.ToolStripButton()
        Me.TabPage数据转换主题设计 = New System.Windows.Forms.TabPage()
        Me.SplitContainer5 = New System.Windows.Forms.SplitContainer()
        Me.ComboBox40 = New System.Windows.Forms.ComboBox()
        Me.PropertyGrid16 = New System.Windows.Forms.PropertyGrid()
        Me.ToolStrip9 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton14 = New System.Windows.Forms.ToolStripButton()
        Me.ComboBox9 = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TabPage生成Dtsx文件 = New System.Windows.Forms.TabPage()
        Me.SplitContainer6 = New System.Windows.Forms.SplitContainer()
        Me.ComboBox41 = New System.Windows.Forms.ComboBox()
        Me.PropertyGrid17 = New System.Windows.Forms.PropertyGrid()
        Me.ToolStrip3 = New System.Windows.Forms.ToolStrip()
        Me.ToolBar_Exit = New System.Windows.Forms.ToolStripButton()
        Me.ToolBar_GenerationObj = New System.Windows.Forms.ToolStripButton()
        Me.TabPage数据源设计 = New System.Windows.Forms.TabPage()
        Me.SplitContainer7 = New System.Windows.Forms.SplitContainer()
        Me.ComboBox42 = New System.Windows.Forms.ComboBox()
        Me.PropertyGrid6 = New System.Windows.Forms.PropertyGrid()
        Me.ToolStrip11 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton16 = New System.Windows.Forms.ToolStripButton()
        Me.ToolBar_DataSourceDesign = New System.Windows.Forms.ToolStripButton()
        Me.ToolBar_ConnTest = New System.Windows.Forms.ToolStripButton()
        Me.ComboBox10 = New System.Windows.Forms.ComboBox()
        Me.TabPage变量设计 = New System.Windows.Forms.TabPage()
        Me.SplitContainer8 = New System.Windows.Forms.SplitContainer()
        Me.ComboBox43 = New System.Windows.Forms.ComboBox()
        Me.PropertyGrid15 = New System.Windows.Forms.PropertyGrid()
        Me.ToolStrip12 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton17 = New System.Windows.Forms.ToolStripButton()
        Me.ComboBox11 = New System.Windows.Forms.ComboBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.TabPage数据源选择 = New System.Windows.Forms.TabPage()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.TextBox23 = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Button30 = New System.Windows.Forms.Button()
        Me.ComboBox12 = New System.Windows.Forms.ComboBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.TextBox24 = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.TextBox25 = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.TabPageSQL任务设计 = New System.Windows.Forms.TabPage()
        Me.GroupBox14 = New System.Windows.Forms.GroupBox()
        Me.SplitContainer15 = New System.Windows.Forms.SplitContainer()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.ComboBox16 = New System.Windows.Forms.ComboBox()
        Me.ComboBox15 = New System.Windows.Forms.ComboBox()
        Me.ComboBox14 = New System.Windows.Forms.ComboBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.ComboBox17 = New System.Windows.Forms.ComboBox()
        Me.ComboBox13 = New System.Windows.Forms.ComboBox()
        Me.PropertyGrid26 = New System.Windows.Forms.PropertyGrid()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.CheckedListBox1 = New System.Windows.Forms.CheckedListBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.CheckedListBox2 = New System.Windows.Forms.CheckedListBox()
        Me.ListView15 = New System.Windows.Forms.ListView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox2 = New System.Windows.Forms.RichTextBox()
        Me.TextBox30 = New System.Windows.Forms.TextBox()
        Me.GroupBox15 = New System.Windows.Forms.GroupBox()
        Me.Button32 = New System.Windows.Forms.Button()
        Me.Button33 = New System.Windows.Forms.Button()
        Me.Button34 = New System.Windows.Forms.Button()
        Me.Button35 = New System.Windows.Forms.Button()
        Me.Button36 = New System.Windows.Forms.Button()
        Me.Button37 = New System.Windows.Forms.Button()
        Me.DataGridView5 = New System.Windows.Forms.DataGridView()
        Me.ListBox2 = New System.Windows.Forms.ListBox()
        Me.ToolStrip23 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton32 = New System.Windows.Forms.ToolStripButton()
        Me.ToolBar_SQLTaskSave = New System.Windows.Forms.ToolStripButton()
        Me.ToolBar_CreateScript = New System.Windows.Forms.ToolStripButton()
        Me.ToolBar_SQLTest = New System.Windows.Forms.ToolStripButton()
        Me.TabPage读取OLAP数据库 = New System.Windows.Forms.TabPage()
        Me.SplitContainer9 = New System.Windows.Forms.SplitContainer()
        Me.PropertyGrid22 = New System.Windows.Forms.PropertyGrid()
        Me.ComboBox44 = New System.Windows.Forms.ComboBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.ComboBox18 = New System.Windows.Forms.ComboBox()
        Me.ToolStrip14 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton19 = New System.Windows.Forms.ToolStripButton()
        Me.ToolBar_ReadOLAPobj = New System.Windows.Forms.ToolStripButton()
        Me.TabPage生成OLAP数据库 = New System.Windows.Forms.TabPage()
        Me.SplitContainer10 = New System.Windows.Forms.SplitContainer()
        Me.PropertyGrid21 = New System.Windows.Forms.PropertyGrid()
        Me.ComboBox45 = New System.Windows.Forms.ComboBox()
        Me.ToolStrip13 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton18 = New System.Windows.Forms.ToolStripButton()
        Me.ToolBar_GenerationOLAPobj = New System.Windows.Forms.ToolStripButton()
        Me.TabPage维度设计 = New System.Windows.Forms.TabPage()
        Me.SplitContainer16 = New System.Windows.Forms.SplitContainer()
        Me.TabControl4 = New System.Windows.Forms.TabControl()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.ComboBox26 = New System.Windows.Forms.ComboBox()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.ComboBox28 = New System.Windows.Forms.ComboBox()
        Me.ComboBox27 = New System.Windows.Forms.ComboBox()
        Me.ComboBox25 = New System.Windows.Forms.ComboBox()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.ComboBox21 = New System.Windows.Forms.ComboBox()
        Me.ComboBox22 = New System.Windows.Forms.ComboBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.PropertyGrid9 = New System.Windows.Forms.PropertyGrid()
        Me.TabPage8 = New System.Windows.Forms.TabPage()
        Me.PropertyGrid10 = New System.Windows.Forms.PropertyGrid()
        Me.TabPage9 = New System.Windows.Forms.TabPage()
        Me.PropertyGrid11 = New System.Windows.Forms.PropertyGrid()
        Me.TabPage10 = New System.Windows.Forms.TabPage()
        Me.PropertyGrid12 = New System.Windows.Forms.PropertyGrid()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.ListView2 = New System.Windows.Forms.ListView()
        Me.CMenu维度属性 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.ComboBox24 = New System.Windows.Forms.ComboBox()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.CMenu来源字段 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ListView3 = New System.Windows.Forms.ListView()
        Me.CMenu层次级别 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.ListView9 = New System.Windows.Forms.ListView()
        Me.ListView8 = New System.Windows.Forms.ListView()
        Me.ToolStrip18 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton25 = New System.Windows.Forms.ToolStripButton()
        Me.TabPage数据源视图设计 = New System.Windows.Forms.TabPage()
        Me.SplitContainer17 = New System.Windows.Forms.SplitContainer()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.ComboBox30 = New System.Windows.Forms.ComboBox()
        Me.PropertyGrid7 = New System.Windows.Forms.PropertyGrid()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.Panel_DBView = New System.Windows.Forms.Panel()
        Me.txt_ConditionsValue = New System.Windows.Forms.TextBox()
        Me.PropertyGrid8 = New System.Windows.Forms.PropertyGrid()
        Me.ListView5 = New System.Windows.Forms.ListView()
        Me.CMenu视图表 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ListView4 = New System.Windows.Forms.ListView()
        Me.CMenu数据源视图表 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStrip19 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton26 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton34 = New System.Windows.Forms.ToolStripButton()
        Me.GroupBox22 = New System.Windows.Forms.GroupBox()
        Me.ListView6 = New System.Windows.Forms.ListView()
        Me.CMenu计算单元 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ListView7 = New System.Windows.Forms.ListView()
        Me.CMenu计算单元1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Label88 = New System.Windows.Forms.Label()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.CMenu表关联 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RichTextBox4 = New System.Windows.Forms.RichTextBox()
        Me.TabPageOLAP数据库设计 = New System.Windows.Forms.TabPage()
        Me.SplitContainer11 = New System.Windows.Forms.SplitContainer()
        Me.ComboBox46 = New System.Windows.Forms.ComboBox()
        Me.PropertyGrid5 = New System.Windows.Forms.PropertyGrid()
        Me.ToolStrip10 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton15 = New System.Windows.Forms.ToolStripButton()
        Me.ComboBox29 = New System.Windows.Forms.ComboBox()
        Me.TabPage多维数据集设计 = New System.Windows.Forms.TabPage()
        Me.SplitContainer18 = New System.Windows.Forms.SplitContainer()
        Me.TabControl3 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.ComboBox20 = New System.Windows.Forms.ComboBox()
        Me.PropertyGrid1 = New System.Windows.Forms.PropertyGrid()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.ComboBox19 = New System.Windows.Forms.ComboBox()
        Me.PropertyGrid2 = New System.Windows.Forms.PropertyGrid()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Panel_Formula = New System.Windows.Forms.Panel()
        Me.txt_FormulaValue = New System.Windows.Forms.TextBox()
        Me.ComboBox23 = New System.Windows.Forms.ComboBox()
        Me.TextBox76 = New System.Windows.Forms.TextBox()
        Me.PropertyGrid3 = New System.Windows.Forms.PropertyGrid()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.ComboBox31 = New System.Windows.Forms.ComboBox()
        Me.PropertyGrid4 = New System.Windows.Forms.PropertyGrid()
        Me.tvwcube1 = New System.Windows.Forms.TreeView()
        Me.ToolStrip21 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton30 = New System.Windows.Forms.ToolStripButton()
        Me.ToolBar_CUBEGeneration = New System.Windows.Forms.ToolStripButton()
        Me.ListView14 = New System.Windows.Forms.ListView()
        Me.ListView13 = New System.Windows.Forms.ListView()
        Me.CMenuCube维度 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ListView12 = New System.Windows.Forms.ListView()
        Me.ListView11 = New System.Windows.Forms.ListView()
        Me.ListView10 = New System.Windows.Forms.ListView()
        Me.TabPage导入表字段说明 = New System.Windows.Forms.TabPage()
        Me.SplitContainer12 = New System.Windows.Forms.SplitContainer()
        Me.ComboBox47 = New System.Windows.Forms.ComboBox()
        Me.PropertyGrid20 = New System.Windows.Forms.PropertyGrid()
        Me.ToolStrip7 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton12 = New System.Windows.Forms.ToolStripButton()
        Me.ToolBar_InExcel = New System.Windows.Forms.ToolStripButton()
        Me.ToolBar_OutExcel = New System.Windows.Forms.ToolStripButton()
        Me.TabPage角色授权 = New System.Windows.Forms.TabPage()
        Me.SplitContainer19 = New System.Windows.Forms.SplitContainer()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.RichTextBox7 = New System.Windows.Forms.RichTextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.CheckedListBox5 = New System.Windows.Forms.CheckedListBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.CheckedListBox4 = New System.Windows.Forms.CheckedListBox()
        Me.PropertyGrid27 = New System.Windows.Forms.PropertyGrid()
        Me.GroupBoxCube = New System.Windows.Forms.GroupBox()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.labCube = New System.Windows.Forms.Label()
        Me.ComboBox32 = New System.Windows.Forms.ComboBox()
        Me.TextBox72 = New System.Windows.Forms.TextBox()
        Me.CheckBox10 = New System.Windows.Forms.CheckBox()
        Me.cboCube = New System.Windows.Forms.ComboBox()
        Me.Label109 = New System.Windows.Forms.Label()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.tvwcube = New System.Windows.Forms.TreeView()
        Me.CheckBox11 = New System.Windows.Forms.CheckBox()
        Me.ToolStrip24 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton33 = New System.Windows.Forms.ToolStripButton()
        Me.ToolBar_RoleSave = New System.Windows.Forms.ToolStripButton()
        Me.ToolBar_RoleUpdate = New System.Windows.Forms.ToolStripButton()
        Me.TabPage钻取SQL设计 = New System.Windows.Forms.TabPage()
        Me.SplitContainer20 = New System.Windows.Forms.SplitContainer()
        Me.Panel_SQLSort = New System.Windows.Forms.Panel()
        Me.RichTextBox8 = New System.Windows.Forms.RichTextBox()
        Me.Panel_SQLColumn = New System.Windows.Forms.Panel()
        Me.RichTextBox6 = New System.Windows.Forms.RichTextBox()
        Me.PropertyGrid25 = New System.Windows.Forms.PropertyGrid()
        Me.ListView16 = New System.Windows.Forms.ListView()
        Me.CMenu钻取字段 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ListView18 = New System.Windows.Forms.ListView()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.RichTextBox9 = New System.Windows.Forms.RichTextBox()
        Me.ToolStrip22 = New System.Windows.Forms.ToolStrip()
        Me.ToolBar_SQLSave = New System.Windows.Forms.ToolStripButton()
        Me.ToolBar_GenerationSQL = New System.Windows.Forms.ToolStripButton()
        Me.ToolBar_TestSQL = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton35 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton31 = New System.Windows.Forms.ToolStripButton()
        Me.GroupBox29 = New System.Windows.Forms.GroupBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.ComboBox34 = New System.Windows.Forms.ComboBox()
        Me.ComboBox33 = New System.Windows.Forms.ComboBox()
        Me.Label121 = New System.Windows.Forms.Label()
        Me.Label122 = New System.Windows.Forms.Label()
        Me.Button59 = New System.Windows.Forms.Button()
        Me.Button60 = New System.Windows.Forms.Button()
        Me.Button61 = New System.Windows.Forms.Button()
        Me.Button62 = New System.Windows.Forms.Button()
        Me.Button63 = New System.Windows.Forms.Button()
        Me.Button64 = New System.Windows.Forms.Button()
        Me.DataGridView6 = New System.Windows.Forms.DataGridView()
        Me.TabPage标准库导入导出 = New System.Windows.Forms.TabPage()
        Me.ToolStrip20 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton27 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton28 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton29 = New System.Windows.Forms.ToolStripButton()
        Me.PropertyGrid24 = New System.Windows.Forms.PropertyGrid()
        Me.GroupBox30 = New System.Windows.Forms.GroupBox()
        Me.Button66 = New System.Windows.Forms.Button()
        Me.Label129 = New System.Windows.Forms.Label()
        Me.Button67 = New System.Windows.Forms.Button()
        Me.TextBox74 = New System.Windows.Forms.TextBox()
        Me.Button68 = New System.Windows.Forms.Button()
        Me.tvwmenu = New System.Windows.Forms.TreeView()
        Me.CMenu表 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CMenu解决方案 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CMenu表1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CMenu数据转换 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.DirectorySearcher1 = New System.DirectoryServices.DirectorySearcher()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.CMenu数据源 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CMenu变量 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CMenu数据源1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CMenu变量1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CMenuDtx数据源 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CMenuDts变量 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CMenu任务 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CMenu任务1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CMenuOLAP = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CMenu维度 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CMenu数据源视图 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CMenuCube = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CMenu计算成员 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CMenu度量值 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CMenuOlap数据源 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CMenurole = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CMenu角色 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CMenucube1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CMenu钻取 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton37 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton36 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton7 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton8 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripComboBox1 = New System.Windows.Forms.ToolStripComboBox()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.CMenu共享数据源 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.SplitContainer13.Panel1.SuspendLayout()
        Me.SplitContainer13.Panel2.SuspendLayout()
        Me.SplitContainer13.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel_Script.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.CMenutabpage.SuspendLayout()
        Me.TabPage表字段设计.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.TabPage表设计.SuspendLayout()
        Me.ToolStrip15.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage解决方案设计.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.ToolStrip8.SuspendLayout()
        Me.TabPage读取物理表.SuspendLayout()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.ToolStrip6.SuspendLayout()
        Me.TabPage标准库设计.SuspendLayout()
        Me.SplitContainer14.Panel1.SuspendLayout()
        Me.SplitContainer14.Panel2.SuspendLayout()
        Me.SplitContainer14.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.ToolStrip17.SuspendLayout()
        CType(Me.DataGridView4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip16.SuspendLayout()
        Me.TabPage读取Dtsx文件.SuspendLayout()
        Me.SplitContainer4.Panel1.SuspendLayout()
        Me.SplitContainer4.SuspendLayout()
        Me.ToolStrip5.SuspendLayout()
        Me.ToolStrip4.SuspendLayout()
        Me.TabPage数据转换主题设计.SuspendLayout()
        Me.SplitContainer5.Panel1.SuspendLayout()
        Me.SplitContainer5.SuspendLayout()
        Me.ToolStrip9.SuspendLayout()
        Me.TabPage生成Dtsx文件.SuspendLayout()
        Me.SplitContainer6.Panel1.SuspendLayout()
        Me.SplitContainer6.SuspendLayout()
        Me.ToolStrip3.SuspendLayout()
        Me.TabPage数据源设计.SuspendLayout()
        Me.SplitContainer7.Panel1.SuspendLayout()
        Me.SplitContainer7.SuspendLayout()
        Me.ToolStrip11.SuspendLayout()
        Me.TabPage变量设计.SuspendLayout()
        Me.SplitContainer8.Panel1.SuspendLayout()
        Me.SplitContainer8.SuspendLayout()
        Me.ToolStrip12.SuspendLayout()
        Me.TabPage数据源选择.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.TabPageSQL任务设计.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.SplitContainer15.Panel1.SuspendLayout()
        Me.SplitContainer15.Panel2.SuspendLayout()
        Me.SplitContainer15.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        CType(Me.DataGridView5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip23.SuspendLayout()
        Me.TabPage读取OLAP数据库.SuspendLayout()
        Me.SplitContainer9.Panel1.SuspendLayout()
        Me.SplitContainer9.Panel2.SuspendLayout()
        Me.SplitContainer9.SuspendLayout()
        Me.ToolStrip14.SuspendLayout()
        Me.TabPage生成OLAP数据库.SuspendLayout()
        Me.SplitContainer10.Panel1.SuspendLayout()
        Me.SplitContainer10.Panel2.SuspendLayout()
        Me.SplitContainer10.SuspendLayout()
        Me.ToolStrip13.SuspendLayout()
        Me.TabPage维度设计.SuspendLayout()
        Me.SplitContainer16.Panel1.SuspendLayout()
        Me.SplitContainer16.Panel2.SuspendLayout()
        Me.SplitContainer16.SuspendLayout()
        Me.TabControl4.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        Me.TabPage9.SuspendLayout()
        Me.TabPage10.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.ToolStrip18.SuspendLayout()
        Me.TabPage数据源视图设计.SuspendLayout()
        Me.SplitContainer17.Panel1.SuspendLayout()
        Me.SplitContainer17.Panel2.SuspendLayout()
        Me.SplitContainer17.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.Panel_DBView.SuspendLayout()
        Me.ToolStrip19.SuspendLayout()
        Me.GroupBox22.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.TabPageOLAP数据库设计.SuspendLayout()
        Me.SplitContainer11.Panel1.SuspendLayout()
        Me.SplitContainer11.SuspendLayout()
        Me.ToolStrip10.SuspendLayout()
        Me.TabPage多维数据集设计.SuspendLayout()
        Me.SplitContainer18.Panel1.SuspendLayout()
        Me.SplitContainer18.Panel2.SuspendLayout()
        Me.SplitContainer18.SuspendLayout()
        Me.TabControl3.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.Panel_Formula.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.ToolStrip21.SuspendLayout()
        Me.TabPage导入表字段说明.SuspendLayout()
        Me.SplitContainer12.Panel1.SuspendLayout()
        Me.SplitContainer12.SuspendLayout()
        Me.ToolStrip7.SuspendLayout()
        Me.TabPage角色授权.SuspendLayout()
        Me.SplitContainer19.Panel1.SuspendLayout()
        Me.SplitContainer19.Panel2.SuspendLayout()
        Me.SplitContainer19.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.GroupBoxCube.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.ToolStrip24.SuspendLayout()
        Me.TabPage钻取SQL设计.SuspendLayout()
        Me.SplitContainer20.Panel1.SuspendLayout()
        Me.SplitContainer20.Panel2.SuspendLayout()
        Me.SplitContainer20.SuspendLayout()
        Me.Panel_SQLSort.SuspendLayout()
        Me.Panel_SQLColumn.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.ToolStrip22.SuspendLayout()
        Me.GroupBox29.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.DataGridView6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage标准库导入导出.SuspendLayout()
        Me.ToolStrip20.SuspendLayout()
        Me.GroupBox30.SuspendLayout()
        Me.CMenuOLAP.SuspendLayout()
        Me.CMenu数据源视图.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.SplitContainer13)
        Me.GroupBox1.Location = New System.Drawing.Point(0, 28)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(641, 576)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "字段属性"
        '
        'SplitContainer13
        '
        Me.SplitContainer13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer13.Location = New System.Drawing.Point(3, 17)
        Me.SplitContainer13.Name = "SplitContainer13"
        '
        'SplitContainer13.Panel1
        '
        Me.SplitContainer13.Panel1.Controls.Add(Me.Panel10)
        Me.SplitContainer13.Panel1.Controls.Add(Me.Panel_Script)
        Me.SplitContainer13.Panel1.Controls.Add(Me.PropertyGrid14)
        Me.SplitContainer13.Panel1MinSize = 100
        '
        'SplitContainer13.Panel2
        '
        Me.SplitContainer13.Panel2.Controls.Add(Me.DataGridView1)
        Me.SplitContainer13.Size = New System.Drawing.Size(635, 556)
        Me.SplitContainer13.SplitterDistance = 303
        Me.SplitContainer13.TabIndex = 0
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.ComboBox3)
        Me.Panel10.Controls.Add(Me.Label4)
        Me.Panel10.Controls.Add(Me.ComboBox35)
        Me.Panel10.Controls.Add(Me.Label127)
        Me.Panel10.Location = New System.Drawing.Point(72, 495)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(200, 67)
        Me.Panel10.TabIndex = 1
        Me.Panel10.Visible = False
        '
        'ComboBox3
        '
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Location = New System.Drawing.Point(119, 12)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(81, 20)
        Me.ComboBox3.TabIndex = 10
        Me.ComboBox3.Text = "日历时间"
        Me.ComboBox3.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(-3, 13)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(113, 12)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "增量更新时间基于："
        Me.Label4.Visible = False
        '
        'ComboBox35
        '
        Me.ComboBox35.FormattingEnabled = True
        Me.ComboBox35.Location = New System.Drawing.Point(57, 37)
        Me.ComboBox35.Name = "ComboBox35"
        Me.ComboBox35.Size = New System.Drawing.Size(81, 20)
        Me.ComboBox35.TabIndex = 9
        Me.ComboBox35.Visible = False
        '
        'Label127
        '
        Me.Label127.AutoSize = True
        Me.Label127.Location = New System.Drawing.Point(0, 36)
        Me.Label127.Name = "Label127"
        Me.Label127.Size = New System.Drawing.Size(53, 12)
        Me.Label127.TabIndex = 4
        Me.Label127.Text = "表属于："
        Me.Label127.Visible = False
        '
        'Panel_Script
        '
        Me.Panel_Script.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel_Script.Controls.Add(Me.ComboBox37)
        Me.Panel_Script.Controls.Add(Me.ComboBox1)
        Me.Panel_Script.Controls.Add(Me.Label3)
        Me.Panel_Script.Controls.Add(Me.ComboBox5)
        Me.Panel_Script.Controls.Add(Me.ComboBox2)
        Me.Panel_Script.Controls.Add(Me.Label6)
        Me.Panel_Script.Controls.Add(Me.Label12)
        Me.Panel_Script.Controls.Add(Me.txt_Script)
        Me.Panel_Script.Location = New System.Drawing.Point(3, 204)
        Me.Panel_Script.Name = "Panel_Script"
        Me.Panel_Script.Size = New System.Drawing.Size(300, 284)
        Me.Panel_Script.TabIndex = 59
        '
        'ComboBox37
        '
        Me.ComboBox37.FormattingEnabled = True
        Me.ComboBox37.Location = New System.Drawing.Point(64, 341)
        Me.ComboBox37.Name = "ComboBox37"
        Me.ComboBox37.Size = New System.Drawing.Size(56, 20)
        Me.ComboBox37.TabIndex = 9
        Me.ComboBox37.Visible = False
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(400, 394)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(50, 20)
        Me.ComboBox1.TabIndex = 8
        Me.ComboBox1.Text = "月"
        Me.ComboBox1.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(2, 397)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(89, 12)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "增量更新属性："
        Me.Label3.Visible = False
        '
        'ComboBox5
        '
        Me.ComboBox5.FormattingEnabled = True
        Me.ComboBox5.Location = New System.Drawing.Point(66, 372)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Size = New System.Drawing.Size(67, 20)
        Me.ComboBox5.TabIndex = 9
        Me.ComboBox5.Text = "维度表"
        Me.ComboBox5.Visible = False
        '
        'ComboBox2
        '
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Items.AddRange(New Object() {"1", "N", "不更新", "全部更新"})
        Me.ComboBox2.Location = New System.Drawing.Point(91, 394)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(42, 20)
        Me.ComboBox2.TabIndex = 9
        Me.ComboBox2.Text = "1"
        Me.ComboBox2.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(7, 374)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 12)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "表类型："
        Me.Label6.Visible = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(10, 343)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(53, 12)
        Me.Label12.TabIndex = 4
        Me.Label12.Text = "数据源："
        Me.Label12.Visible = False
        '
        'txt_Script
        '
        Me.txt_Script.AllowDrop = True
        Me.txt_Script.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_Script.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_Script.Location = New System.Drawing.Point(0, 3)
        Me.txt_Script.Multiline = True
        Me.txt_Script.Name = "txt_Script"
        Me.txt_Script.Size = New System.Drawing.Size(297, 314)
        Me.txt_Script.TabIndex = 56
        '
        'PropertyGrid14
        '
        Me.PropertyGrid14.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PropertyGrid14.Location = New System.Drawing.Point(3, 1)
        Me.PropertyGrid14.Name = "PropertyGrid14"
        Me.PropertyGrid14.PropertySort = System.Windows.Forms.PropertySort.Categorized
        Me.PropertyGrid14.Size = New System.Drawing.Size(297, 553)
        Me.PropertyGrid14.TabIndex = 14
        Me.PropertyGrid14.ToolbarVisible = False
        '
        'DataGridView1
        '
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.ContextMenuStrip = Me.CMenu字段
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowTemplate.Height = 23
        Me.DataGridView1.Size = New System.Drawing.Size(328, 556)
        Me.DataGridView1.TabIndex = 0
        '
        'CMenu字段
        '
        Me.CMenu字段.Name = "ContextMenuStrip2"
        Me.CMenu字段.Size = New System.Drawing.Size(61, 4)
        '
        'TabControl1
        '
        Me.TabControl1.ContextMenuStrip = Me.CMenutabpage
        Me.TabControl1.Controls.Add(Me.TabPage表字段设计)
        Me.TabControl1.Controls.Add(Me.TabPage表设计)
        Me.TabControl1.Controls.Add(Me.TabPage解决方案设计)
        Me.TabControl1.Controls.Add(Me.TabPage读取物理表)
        Me.TabControl1.Controls.Add(Me.TabPage标准库设计)
        Me.TabControl1.Controls.Add(Me.TabPage读取Dtsx文件)
        Me.TabControl1.Controls.Add(Me.TabPage数据转换主题设计)
        Me.TabControl1.Controls.Add(Me.TabPage生成Dtsx文件)
        Me.TabControl1.Controls.Add(Me.TabPage数据源设计)
        Me.TabControl1.Controls.Add(Me.TabPage变量设计)
        Me.TabControl1.Controls.Add(Me.TabPage数据源选择)
        Me.TabControl1.Controls.Add(Me.TabPageSQL任务设计)
        Me.TabControl1.Controls.Add(Me.TabPage读取OLAP数据库)
        Me.TabControl1.Controls.Add(Me.TabPage生成OLAP数据库)
        Me.TabControl1.Controls.Add(Me.TabPage维度设计)
        Me.TabControl1.Controls.Add(Me.TabPage数据源视图设计)
        Me.TabControl1.Controls.Add(Me.TabPageOLAP数据库设计)
        Me.TabControl1.Controls.Add(Me.TabPage多维数据集设计)
        Me.TabControl1.Controls.Add(Me.TabPage导入表字段说明)
        Me.TabControl1.Controls.Add(Me.TabPage角色授权)
        Me.TabControl1.Controls.Add(Me.TabPage钻取SQL设计)
        Me.TabControl1.Controls.Add(Me.TabPage标准库导入导出)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(652, 628)
        Me.TabControl1.TabIndex = 2
        '
        'CMenutabpage
        '
        Me.CMenutabpage.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.关闭ToolStripMenuItem})
        Me.CMenutabpage.Name = "CMenu变量"
        Me.CMenutabpage.Size = New System.Drawing.Size(101, 26)
        '
        '关闭ToolStripMenuItem
        '
        Me.关闭ToolStripMenuItem.Name = "关闭ToolStripMenuItem"
        Me.关闭ToolStripMenuItem.Size = New System.Drawing.Size(100, 22)
        Me.关闭ToolStripMenuItem.Text = "关闭"
        '
        'TabPage表字段设计
        '
        Me.TabPage表字段设计.Controls.Add(Me.ToolStrip2)
        Me.TabPage表字段设计.Controls.Add(Me.GroupBox1)
        Me.TabPage表字段设计.Location = New System.Drawing.Point(4, 22)
        Me.TabPage表字段设计.Name = "TabPage表字段设计"
        Me.TabPage表字段设计.Size = New System.Drawing.Size(644, 602)
        Me.TabPage表字段设计.TabIndex = 0
        Me.TabPage表字段设计.Text = "表字段设计"
        Me.TabPage表字段设计.UseVisualStyleBackColor = True
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolBarTableField_Save, Me.ToolBarTableField_Cancle, Me.ToolBarTableField_CreateObj, Me.ToolBarTableField_ReadObj, Me.ToolBarTableField_SaveLibrary, Me.ToolBarTableField_ObjUpgrade, Me.ToolStripButton20})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(644, 25)
        Me.ToolStrip2.TabIndex = 15
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'ToolBarTableField_Save
        '
        Me.ToolBarTableField_Save.Image = CType(resources.GetObject("ToolBarTableField_Save.Image"), System.Drawing.Image)
        Me.ToolBarTableField_Save.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBarTableField_Save.Name = "ToolBarTableField_Save"
        Me.ToolBarTableField_Save.Size = New System.Drawing.Size(52, 22)
        Me.ToolBarTableField_Save.Text = "保存"
        '
        'ToolBarTableField_Cancle
        '
        Me.ToolBarTableField_Cancle.Image = CType(resources.GetObject("ToolBarTableField_Cancle.Image"), System.Drawing.Image)
        Me.ToolBarTableField_Cancle.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBarTableField_Cancle.Name = "ToolBarTableField_Cancle"
        Me.ToolBarTableField_Cancle.Size = New System.Drawing.Size(52, 22)
        Me.ToolBarTableField_Cancle.Text = "取消"
        '
        'ToolBarTableField_CreateObj
        '
        Me.ToolBarTableField_CreateObj.Image = CType(resources.GetObject("ToolBarTableField_CreateObj.Image"), System.Drawing.Image)
        Me.ToolBarTableField_CreateObj.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBarTableField_CreateObj.Name = "ToolBarTableField_CreateObj"
        Me.ToolBarTableField_CreateObj.Size = New System.Drawing.Size(76, 22)
        Me.ToolBarTableField_CreateObj.Text = "生成对象"
        '
        'ToolBarTableField_ReadObj
        '
        Me.ToolBarTableField_ReadObj.Image = CType(resources.GetObject("ToolBarTableField_ReadObj.Image"), System.Drawing.Image)
        Me.ToolBarTableField_ReadObj.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBarTableField_ReadObj.Name = "ToolBarTableField_ReadObj"
        Me.ToolBarTableField_ReadObj.Size = New System.Drawing.Size(76, 22)
        Me.ToolBarTableField_ReadObj.Text = "读取对象"
        '
        'ToolBarTableField_SaveLibrary
        '
        Me.ToolBarTableField_SaveLibrary.Image = CType(resources.GetObject("ToolBarTableField_SaveLibrary.Image"), System.Drawing.Image)
        Me.ToolBarTableField_SaveLibrary.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBarTableField_SaveLibrary.Name = "ToolBarTableField_SaveLibrary"
        Me.ToolBarTableField_SaveLibrary.Size = New System.Drawing.Size(100, 22)
        Me.ToolBarTableField_SaveLibrary.Text = "保存到标准库"
        '
        'ToolBarTableField_ObjUpgrade
        '
        Me.ToolBarTableField_ObjUpgrade.Enabled = False
        Me.ToolBarTableField_ObjUpgrade.Image = CType(resources.GetObject("ToolBarTableField_ObjUpgrade.Image"), System.Drawing.Image)
        Me.ToolBarTableField_ObjUpgrade.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBarTableField_ObjUpgrade.Name = "ToolBarTableField_ObjUpgrade"
        Me.ToolBarTableField_ObjUpgrade.Size = New System.Drawing.Size(76, 22)
        Me.ToolBarTableField_ObjUpgrade.Text = "对象升级"
        '
        'ToolStripButton20
        '
        Me.ToolStripButton20.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton20.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton20.Image = CType(resources.GetObject("ToolStripButton20.Image"), System.Drawing.Image)
        Me.ToolStripButton20.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton20.Name = "ToolStripButton20"
        Me.ToolStripButton20.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton20.Text = "关闭"
        '
        'TabPage表设计
        '
        Me.TabPage表设计.Controls.Add(Me.ToolStrip15)
        Me.TabPage表设计.Controls.Add(Me.GroupBox2)
        Me.TabPage表设计.Location = New System.Drawing.Point(4, 22)
        Me.TabPage表设计.Name = "TabPage表设计"
        Me.TabPage表设计.Size = New System.Drawing.Size(644, 602)
        Me.TabPage表设计.TabIndex = 1
        Me.TabPage表设计.Text = "表设计"
        Me.TabPage表设计.UseVisualStyleBackColor = True
        '
        'ToolStrip15
        '
        Me.ToolStrip15.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton21, Me.ToolBar_TableDesign_Save, Me.ToolBar_TableDesign_Cancel, Me.ToolBar_TableDesign_GeneratedObj, Me.ToolBar_TableDesign_ReadObj, Me.ToolBar_TableDesign_ObjUpgrade})
        Me.ToolStrip15.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip15.Name = "ToolStrip15"
        Me.ToolStrip15.Size = New System.Drawing.Size(644, 25)
        Me.ToolStrip15.TabIndex = 32
        Me.ToolStrip15.Text = "ToolStrip15"
        '
        'ToolStripButton21
        '
        Me.ToolStripButton21.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton21.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton21.Image = CType(resources.GetObject("ToolStripButton21.Image"), System.Drawing.Image)
        Me.ToolStripButton21.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton21.Name = "ToolStripButton21"
        Me.ToolStripButton21.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton21.Text = "关闭"
        '
        'ToolBar_TableDesign_Save
        '
        Me.ToolBar_TableDesign_Save.Image = CType(resources.GetObject("ToolBar_TableDesign_Save.Image"), System.Drawing.Image)
        Me.ToolBar_TableDesign_Save.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBar_TableDesign_Save.Name = "ToolBar_TableDesign_Save"
        Me.ToolBar_TableDesign_Save.Size = New System.Drawing.Size(52, 22)
        Me.ToolBar_TableDesign_Save.Text = "保存"
        '
        'ToolBar_TableDesign_Cancel
        '
        Me.ToolBar_TableDesign_Cancel.Image = CType(resources.GetObject("ToolBar_TableDesign_Cancel.Image"), System.Drawing.Image)
        Me.ToolBar_TableDesign_Cancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBar_TableDesign_Cancel.Name = "ToolBar_TableDesign_Cancel"
        Me.ToolBar_TableDesign_Cancel.Size = New System.Drawing.Size(52, 22)
        Me.ToolBar_TableDesign_Cancel.Text = "取消"
        '
        'ToolBar_TableDesign_GeneratedObj
        '
        Me.ToolBar_TableDesign_GeneratedObj.Image = CType(resources.GetObject("ToolBar_TableDesign_GeneratedObj.Image"), System.Drawing.Image)
        Me.ToolBar_TableDesign_GeneratedObj.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBar_TableDesign_GeneratedObj.Name = "ToolBar_TableDesign_GeneratedObj"
        Me.ToolBar_TableDesign_GeneratedObj.Size = New System.Drawing.Size(76, 22)
        Me.ToolBar_TableDesign_GeneratedObj.Text = "生成对象"
        '
        'ToolBar_TableDesign_ReadObj
        '
        Me.ToolBar_TableDesign_ReadObj.Image = CType(resources.GetObject("ToolBar_TableDesign_ReadObj.Image"), System.Drawing.Image)
        Me.ToolBar_TableDesign_ReadObj.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBar_TableDesign_ReadObj.Name = "ToolBar_TableDesign_ReadObj"
        Me.ToolBar_TableDesign_ReadObj.Size = New System.Drawing.Size(76, 22)
        Me.ToolBar_TableDesign_ReadObj.Text = "读取对象"
        '
        'ToolBar_TableDesign_ObjUpgrade
        '
        Me.ToolBar_TableDesign_ObjUpgrade.Image = CType(resources.GetObject("ToolBar_TableDesign_ObjUpgrade.Image"), System.Drawing.Image)
        Me.ToolBar_TableDesign_ObjUpgrade.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBar_TableDesign_ObjUpgrade.Name = "ToolBar_TableDesign_ObjUpgrade"
        Me.ToolBar_TableDesign_ObjUpgrade.Size = New System.Drawing.Size(76, 22)
        Me.ToolBar_TableDesign_ObjUpgrade.Text = "对象升级"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.DataGridView3)
        Me.GroupBox2.Location = New System.Drawing.Point(0, 28)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(647, 575)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "表属性"
        '
        'DataGridView3
        '
        Me.DataGridView3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView3.ContextMenuStrip = Me.CMenu字段
        Me.DataGridView3.Location = New System.Drawing.Point(3, 17)
        Me.DataGridView3.Name = "DataGridView3"
        Me.DataGridView3.RowTemplate.Height = 23
        Me.DataGridView3.Size = New System.Drawing.Size(641, 555)
        Me.DataGridView3.TabIndex = 0
        '
        'TabPage解决方案设计
        '
        Me.TabPage解决方案设计.Controls.Add(Me.SplitContainer2)
        Me.TabPage解决方案设计.Controls.Add(Me.ToolStrip8)
        Me.TabPage解决方案设计.Controls.Add(Me.Label9)
        Me.TabPage解决方案设计.Location = New System.Drawing.Point(4, 22)
        Me.TabPage解决方案设计.Name = "TabPage解决方案设计"
        Me.TabPage解决方案设计.Size = New System.Drawing.Size(644, 602)
        Me.TabPage解决方案设计.TabIndex = 2
        Me.TabPage解决方案设计.Text = "解决方案设计"
        Me.TabPage解决方案设计.UseVisualStyleBackColor = True
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 25)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.PropertyGrid13)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.ComboBox4)
        Me.SplitContainer2.Panel2MinSize = 1
        Me.SplitContainer2.Size = New System.Drawing.Size(644, 577)
        Me.SplitContainer2.SplitterDistance = 295
        Me.SplitContainer2.TabIndex = 32
        '
        'PropertyGrid13
        '
        Me.PropertyGrid13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyGrid13.Location = New System.Drawing.Point(0, 0)
        Me.PropertyGrid13.Name = "PropertyGrid13"
        Me.PropertyGrid13.PropertySort = System.Windows.Forms.PropertySort.Categorized
        Me.PropertyGrid13.Size = New System.Drawing.Size(295, 577)
        Me.PropertyGrid13.TabIndex = 13
        Me.PropertyGrid13.ToolbarVisible = False
        '
        'ComboBox4
        '
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.Location = New System.Drawing.Point(312, 535)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(63, 20)
        Me.ComboBox4.TabIndex = 9
        Me.ComboBox4.Visible = False
        '
        'ToolStrip8
        '
        Me.ToolStrip8.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton13})
        Me.ToolStrip8.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip8.Name = "ToolStrip8"
        Me.ToolStrip8.Size = New System.Drawing.Size(644, 25)
        Me.ToolStrip8.TabIndex = 31
        Me.ToolStrip8.Text = "ToolStrip8"
        '
        'ToolStripButton13
        '
        Me.ToolStripButton13.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton13.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton13.Image = CType(resources.GetObject("ToolStripButton13.Image"), System.Drawing.Image)
        Me.ToolStripButton13.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton13.Name = "ToolStripButton13"
        Me.ToolStripButton13.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton13.Text = "关闭"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(528, 567)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(41, 12)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "行业："
        Me.Label9.Visible = False
        '
        'TabPage读取物理表
        '
        Me.TabPage读取物理表.Controls.Add(Me.SplitContainer3)
        Me.TabPage读取物理表.Controls.Add(Me.ComboBox36)
        Me.TabPage读取物理表.Controls.Add(Me.Label130)
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
    End Sub

End Class
