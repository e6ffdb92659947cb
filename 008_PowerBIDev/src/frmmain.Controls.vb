' Fields of the controls that frmmain's InitializeComponent (frmmain.Designer.vb) creates and that no
' designer file declares.
Partial Public Class frmmain
    ''' <summary>
    ''' Each field is declared WithEvents, so any frmmain method with a Handles clause naming one of
    ''' these fields is wired to whatever control the field holds, and assigning a new control to
    ''' the field moves those handlers to it.
    ''' </summary>
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents SplitContainer16 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer17 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer18 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer19 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer20 As System.Windows.Forms.SplitContainer
    Friend WithEvents ToolStripButton37 As System.Windows.Forms.ToolStripButton
End Class
