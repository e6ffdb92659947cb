Partial Class frmmain
    Inherits System.Windows.Forms.Form

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage表字段设计 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage表设计 As System.Windows.Forms.TabPage
    Friend WithEvents tvwmenu As System.Windows.Forms.TreeView
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CMenu表 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CMenu字段 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents CMenu解决方案 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CMenu表1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TabPage读取物理表 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage标准库设计 As System.Windows.Forms.TabPage
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents tvwlibclass As System.Windows.Forms.TreeView
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView4 As System.Windows.Forms.DataGridView
    Friend WithEvents CMenu数据转换 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TabPage读取Dtsx文件 As System.Windows.Forms.TabPage
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents TabPage数据转换主题设计 As System.Windows.Forms.TabPage
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents DirectorySearcher1 As System.DirectoryServices.DirectorySearcher
    Friend WithEvents TabPage生成Dtsx文件 As System.Windows.Forms.TabPage
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents CMenu数据源 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TabPage数据源设计 As System.Windows.Forms.TabPage
    Friend WithEvents ComboBox10 As System.Windows.Forms.ComboBox
    Friend WithEvents CMenu变量 As System.Windows.Forms.ContextMenuStrip
End Class
