' Lets the user pick a report-server item of one type from a tree. The item type is fixed by the
' constructor, and Load fills the tree from the server. A double-click on a node of that type
' stores the node's Tag in reportpath and closes the dialog with OK. Any other node shows a prompt
' and keeps the dialog open.
Imports public_rpt
Imports public_rpt.ReportService2005

Public Class selectactionreport

    Public birptweb As New PowerbiRptWeb
    Public rs As ReportingService2005
    Public rootTreeNode As New TreeNode
    Public connstr As String
    Public reportpath As String
    Public itemtype As ReportService2005.ItemTypeEnum
    Sub New(ByVal itemtype1 As ReportService2005.ItemTypeEnum)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        itemtype = itemtype1
    End Sub

    Private Sub selectactionreport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        birptweb.loadtree(PowerbiRptModify.public_rs2005, TreeView1, rootTreeNode, itemtype)
    End Sub


    Private Sub TreeView1_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseDoubleClick
        Dim sel As TreeNode
        sel = TreeView1.SelectedNode
        ' A node is accepted only when its image index equals the index used for the requested
        ' item type, so folders and other types are rejected.
        If sel.ImageIndex = birptweb.GetItemTypeIndex(itemtype) Then
            reportpath = CStr(TreeView1.SelectedNode.Tag)
            Me.DialogResult = Windows.Forms.DialogResult.OK

        Else
            MsgBox("请选择报表！", , "温馨提示！")
        End If
    End Sub


    Private Sub TreeView1_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick

        ' The click selects the node so the following double-click reads the node under the
        ' pointer.
        TreeView1.SelectedNode = e.Node
    End Sub

End Class
