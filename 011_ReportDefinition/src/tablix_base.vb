''' <summary>
''' Lets the user rebind a tablix to another dataset. Load lists the dataset names and shows the
''' stored name and dataset from object1. Confirming rewrites and publishes the report and, only on
''' success, updates the shared state and closes the hosting panel.
''' </summary>
Public Class tablix_base
    Public object1, modify_object1 As Object
    Public tablixname1 As String
    Public Sub New(ByVal modify_object As Object, ByVal ob As Object, ByVal tablixname As String)
        ' 此调用是设计器所必需的。
        InitializeComponent()
        object1 = ob
        modify_object1 = modify_object
        tablixname1 = tablixname
    End Sub

    '取消表设计
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        ' Closes the hosting panel by removing it from its container, without saving any changes.
        Me.Parent.Parent.Controls.Remove(Me.Parent)
    End Sub
    Public Sub tablix_base_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        datasetname.Items.Clear()
        Dim a As TreeNode = modify_object1.reportnode
        ' Dataset names are the children of the report node's third child.
        For Each b As TreeNode In a.FirstNode.NextNode.NextNode.Nodes
            datasetname.Items.Add(b.Text)
        Next
        tbname.Text = object1.item(1)
        tbname.Enabled = False

        datasetname.Text = object1.item(2)

    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        Dim report2 As Microsoft.ReportingServices.RdlObjectModel.Report = public_rpt.PowerbiRptModify.modifybody_tablix_base(modify_object1.report, tablixname1, datasetname.Text)

        ' On Nothing, nothing is published and the panel stays open.
        If Not report2 Is Nothing Then
            public_rpt.PowerbiRptModify.PublishReportDefinition(modify_object1.rs, report2, modify_object1.reportpath)
            modify_object1.report = report2
            object1.item(2) = datasetname.Text
            Me.Parent.Parent.Controls.Remove(Me.Parent)
        End If


    End Sub
End Class
