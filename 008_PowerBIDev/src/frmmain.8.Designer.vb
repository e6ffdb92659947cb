Partial Class frmmain
    Inherits System.Windows.Forms.Form

    Friend WithEvents CMenu维度 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TabPage维度设计 As System.Windows.Forms.TabPage
    Friend WithEvents ComboBox22 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox21 As System.Windows.Forms.ComboBox
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents ComboBox24 As System.Windows.Forms.ComboBox
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ListView2 As System.Windows.Forms.ListView
    Friend WithEvents ListView3 As System.Windows.Forms.ListView
    Friend WithEvents CMenu来源字段 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CMenu维度属性 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CMenu层次级别 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TabPage数据源视图设计 As System.Windows.Forms.TabPage
    Friend WithEvents ListView5 As System.Windows.Forms.ListView
    Friend WithEvents ComboBox30 As System.Windows.Forms.ComboBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents ListView7 As System.Windows.Forms.ListView
    Friend WithEvents ListView6 As System.Windows.Forms.ListView
    Friend WithEvents ListView4 As System.Windows.Forms.ListView
    Friend WithEvents RichTextBox4 As System.Windows.Forms.RichTextBox
    Friend WithEvents CMenu视图表 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents GroupBox22 As System.Windows.Forms.GroupBox
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents CMenu计算单元 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CMenu计算单元1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TabPageOLAP数据库设计 As System.Windows.Forms.TabPage
    Friend WithEvents CMenu数据源视图 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CMenu表关联 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ListView9 As System.Windows.Forms.ListView
    Friend WithEvents ListView8 As System.Windows.Forms.ListView
    Friend WithEvents TabPage多维数据集设计 As System.Windows.Forms.TabPage
    Friend WithEvents tvwcube1 As System.Windows.Forms.TreeView
End Class
