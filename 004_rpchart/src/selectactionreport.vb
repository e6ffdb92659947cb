' A dialog that shows items of one item type in a tree and returns the path of a double-clicked
' node. The constructor stores the type, and Load fills the tree through birptweb.loadtree with
' the shared PowerbiRptModify.public_rs2005. A double-click is accepted only when the node's image
' index matches that type; then the node's Tag goes to reportpath and the dialog closes with OK.
Imports public_rpt

Public Class selectactionreport

    Public birptweb As New PowerbiRptWeb
    Public rs As ReportService2005.ReportingService2005
    Public rootTreeNode As New System.Windows.Forms.TreeNode
    Public connstr As String
    Public reportpath As String
    Public itemtype As ReportService2005.ItemTypeEnum

    Public Sub New(ByVal itemtype1 As ReportService2005.ItemTypeEnum)

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        itemtype = itemtype1

    End Sub

    Private Sub selectactionreport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        birptweb.loadtree(PowerbiRptModify.public_rs2005, TreeView1, rootTreeNode, itemtype)
    End Sub

    Private Sub TreeView1_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseDoubleClick
        Dim selecttreenode As System.Windows.Forms.TreeNode = TreeView1.SelectedNode

        ' Other nodes, such as those with another type's image, are rejected with a prompt and the
        ' dialog stays open.
        If selecttreenode.ImageIndex = birptweb.GetItemTypeIndex(itemtype) Then
            reportpath = TreeView1.SelectedNode.Tag
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            MsgBox("请选择报表！", , "温馨提示！")
        End If
    End Sub

    Private Sub TreeView1_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        ' A single click makes the clicked node the selected one, so the double-click handler
        ' reads the right node from SelectedNode.
        Me.TreeView1.SelectedNode = e.Node
    End Sub
End Class
