Partial Class frmmain
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolBar_GenerationOLAPobj As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip14 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton19 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBar_ReadOLAPobj As System.Windows.Forms.ToolStripButton
    Friend WithEvents PropertyGrid22 As System.Windows.Forms.PropertyGrid
    Friend WithEvents ToolStrip15 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton21 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBar_TableDesign_Save As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton20 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBar_TableDesign_Cancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBar_TableDesign_GeneratedObj As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBar_TableDesign_ReadObj As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBar_TableDesign_ObjUpgrade As System.Windows.Forms.ToolStripButton
    Friend WithEvents PropertyGrid23 As System.Windows.Forms.PropertyGrid
    Friend WithEvents ToolStrip16 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton22 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Tool_StandardLibrary_Save As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip17 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton23 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton24 As System.Windows.Forms.ToolStripButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ToolStrip18 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton25 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip19 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton26 As System.Windows.Forms.ToolStripButton
    Friend WithEvents PropertyGrid24 As System.Windows.Forms.PropertyGrid
    Friend WithEvents ToolStrip20 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton27 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton28 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton29 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip21 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton30 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBar_CUBEGeneration As System.Windows.Forms.ToolStripButton
    Friend WithEvents PropertyGrid25 As System.Windows.Forms.PropertyGrid
    Friend WithEvents ToolStrip22 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton31 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBar_TestSQL As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBar_GenerationSQL As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBar_SQLSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents ListView16 As System.Windows.Forms.ListView
    Friend WithEvents Panel_SQLColumn As System.Windows.Forms.Panel
    Friend WithEvents Panel_SQLSort As System.Windows.Forms.Panel
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents ToolStrip23 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton32 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBar_SQLTest As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBar_CreateScript As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBar_SQLTaskSave As System.Windows.Forms.ToolStripButton

End Class
