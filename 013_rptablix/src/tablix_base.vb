' Edits a tablix's dataset binding inside a host container. Load lists dataset names from the
' report tree into the combo and the shared _常规_数据集 array, then shows a General object seeded from
' object1 in the PropertyGrid. The apply button syncs the combo from the grid, rebinds the tablix
' through PowerbiRptModify, publishes the result and removes the hosting container. Load must run
' before apply, because my常规 is filled there.
Imports rp_tablix.GlobalClass
Imports public_rpt
Imports Microsoft.ReportingServices.RdlObjectModel
Public Class tablix_base
    Public object1 As Object
    Public modify_object1 As Object
    Public tablixname1 As String

    ''' <summary>
    ''' object1.item(1) holds the table name and item(2) the dataset name. modify_object1 is
    ''' late-bound and supplies reportnode, report, rs and reportpath.
    ''' </summary>
    Public Sub New(ByVal modify_object As Object, ByVal ob As Object, ByVal tablixname As String)
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.object1 = ob
        Me.modify_object1 = modify_object
        Me.tablixname1 = tablixname
        'Add any initialization after the InitializeComponent() call
    End Sub
    Sub New()
        InitializeComponent()
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        ' Closing removes and disposes the parent container, discarding any edits.
        Me.Parent.Parent.Controls.Remove(Parent)
        Parent.Dispose()
    End Sub

    Dim my常规 As New General
    Public Sub tablix_base_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim column_list As String = ""
        Dim tempnode As TreeNode
        Dim pnode As TreeNode

        datasetname.Items.Clear()
        pnode = modify_object1.reportnode
        ' Datasets come from the report node's third child, so that node must have at least three
        ' children.
        For Each tempnode In pnode.FirstNode.NextNode.NextNode.Nodes
            datasetname.Items.Add(tempnode.Text)
            column_list = column_list & tempnode.Text & ","
        Next
        ' The trailing comma is trimmed before splitting, so datasets A and B give "A,B," then
        ' "A,B" then {"A","B"}. With no datasets the shared array keeps its previous value.
        If column_list.Length > 0 Then
            column_list = column_list.Substring(0, column_list.Length - 1)
            _常规_数据集 = Split(column_list, ",")
        End If

        Me.my常规.表名称 = object1.item(1)
        Me.datasetname.Text = object1.item(2)
        my常规.数据集 = datasetname.Text
        PropertyGrid1.SelectedObject = my常规
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        Dim reportobject As Report

        ' The combo sits in a hidden panel, so it is synced from the grid value. An exact
        ' match is required, and with no match the current Text is kept.
        Dim idx As Integer = datasetname.FindStringExact(my常规.数据集)
        If idx >= 0 Then datasetname.SelectedIndex = idx
        reportobject = PowerbiRptModify.modifybody_tablix_base(modify_object1.report, tablixname1, datasetname.Text)
        object1.item(2) = datasetname.Text

        ' Only a non-Nothing result is published and kept as the current report, but the panel
        ' closes either way.
        If reportobject Is Nothing = False Then
            PowerbiRptModify.PublishReportDefinition(modify_object1.rs, reportobject, modify_object1.reportpath)
            modify_object1.report = reportobject
        End If
        Me.Parent.Parent.Controls.Remove(Parent)
        Parent.Dispose()
    End Sub
End Class
