Partial Class frmmain
    Inherits System.Windows.Forms.Form

    Friend WithEvents ListView13 As System.Windows.Forms.ListView
    Friend WithEvents ListView12 As System.Windows.Forms.ListView
    Friend WithEvents ListView11 As System.Windows.Forms.ListView
    Friend WithEvents ListView10 As System.Windows.Forms.ListView
    Friend WithEvents CMenuCube As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ListView14 As System.Windows.Forms.ListView
    Friend WithEvents CMenu计算成员 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CMenu度量值 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CMenuCube维度 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CMenuOlap数据源 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TabPage导入表字段说明 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage角色授权 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBoxCube As System.Windows.Forms.GroupBox
    Friend WithEvents tvwcube As System.Windows.Forms.TreeView
    Friend WithEvents cboCube As System.Windows.Forms.ComboBox
    Friend WithEvents labCube As System.Windows.Forms.Label
    Friend WithEvents Label109 As System.Windows.Forms.Label
    Friend WithEvents ComboBox32 As System.Windows.Forms.ComboBox
    Friend WithEvents ListView15 As System.Windows.Forms.ListView
    Friend WithEvents CheckBox10 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckedListBox4 As System.Windows.Forms.CheckedListBox
    Friend WithEvents TextBox72 As System.Windows.Forms.TextBox
    Friend WithEvents CMenurole As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CheckBox11 As System.Windows.Forms.CheckBox
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents CheckedListBox5 As System.Windows.Forms.CheckedListBox
    Friend WithEvents CMenu角色 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CMenucube1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CMenu钻取 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TabPage钻取SQL设计 As System.Windows.Forms.TabPage
    Friend WithEvents ListView18 As System.Windows.Forms.ListView
    Friend WithEvents Label121 As System.Windows.Forms.Label
    Friend WithEvents ComboBox33 As System.Windows.Forms.ComboBox
    Friend WithEvents RichTextBox8 As System.Windows.Forms.RichTextBox
    Friend WithEvents RichTextBox9 As System.Windows.Forms.RichTextBox
    Friend WithEvents RichTextBox6 As System.Windows.Forms.RichTextBox
    Friend WithEvents Label122 As System.Windows.Forms.Label
    Friend WithEvents ComboBox34 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox29 As System.Windows.Forms.GroupBox
    Friend WithEvents Button59 As System.Windows.Forms.Button
    Friend WithEvents Button60 As System.Windows.Forms.Button
    Friend WithEvents Button61 As System.Windows.Forms.Button
    Friend WithEvents Button62 As System.Windows.Forms.Button
    Friend WithEvents Button63 As System.Windows.Forms.Button
End Class
