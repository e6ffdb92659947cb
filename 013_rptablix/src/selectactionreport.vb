' Shows a dialog tree of report server items of one requested type so the user can pick one. On
' load the tree is filled through birptweb.loadtree from PowerbiRptModify.public_rs2005. A
' double-click accepts only nodes of that type, storing the node's Tag in reportpath and setting
' DialogResult, so callers read reportpath after the dialog closes with OK.
Imports public_rpt
Imports public_rpt.ReportService2005

Public Class selectactionreport
    Inherits System.Windows.Forms.Form
    Public birptweb As New PowerbiRptWeb()
    Public rs As ReportService2005.ReportingService2005
    Public rootTreeNode As New TreeNode
    Public connstr As String
    Public reportpath As String
    Public itemtype As ReportService2005.ItemTypeEnum

Public Sub New(ByVal itemtype1 As ReportService2005.ItemTypeEnum)
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        itemtype = itemtype1
        'Add any initialization after the InitializeComponent() call
    End Sub

    Private Sub selectactionreport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        birptweb.loadtree(PowerbiRptModify.public_rs2005, Me.TreeView1, rootTreeNode, itemtype)
    End Sub
    Private Sub TreeView1_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseDoubleClick
        Dim sitetnd As TreeNode

        sitetnd = TreeView1.SelectedNode

        ' A node counts as the requested type only when its image index equals
        ' GetItemTypeIndex(itemtype); any other node shows a prompt and the dialog stays open.
        If sitetnd.ImageIndex = birptweb.GetItemTypeIndex(itemtype) Then
            reportpath = TreeView1.SelectedNode.Tag
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            MsgBox("请选择报表！", MsgBoxStyle.OkOnly, "温馨提示！")
        End If

    End Sub

    Private Sub TreeView1_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        ' Selecting the clicked node on every click means the double-click handler, which reads
        ' SelectedNode, always works on the node under the cursor.
        TreeView1.SelectedNode = e.Node
    End Sub
End Class
