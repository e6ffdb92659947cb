' Edits the filter rows of one tablix in a report definition through a GlacialList, then writes
' them back to the report. The constructor stores the caller's objects and picks the dataset name
' before filling the list by calling the load routine directly. Rows are added through
' biform.addfilters and removed or selected through birptweb. Saving reads the list back into
' object1, stores it in tablix_object1, rebuilds and publishes the report, and closes the panel by
' removing its host container.
Imports GlacialComponents.Controls
Imports public_rpt
Public Class tablix_filter
    
    Public object1 As Object
    Public birptweb As New public_rpt.PowerbiRptWeb
    Public biform As New PowerbiPublicForm
    Public node As New TreeNode
    Public reportnode As New TreeNode
    Public modify_object1 As Object
    Public tablix_object1 As Object
    Public tablixname1 As String
    Public datasetname1 As String
    Public Sub New(ByVal modify_object As Object, ByVal tablix_object As Object, ByVal ob As Object, ByVal tablixname As String, Optional ByVal datasetname As String = Nothing)
        InitializeComponent()
        modify_object1 = modify_object
        tablix_object1 = tablix_object
        object1 = ob
        tablixname1 = tablixname
        If Not tablixname Is Nothing Then
            ' When a tablix name is given, the dataset name is the third element of the first
            ' entry in tablix_object1.ob; the filter list itself sits at index 1 of the same ob.
            datasetname1 = tablix_object1.ob.item(0).item(2)
        Else
            datasetname1 = datasetname
        End If
        reportnode = modify_object.reportnode
        ' Load runs here so the list is filled during construction; because Load starts with
        ' Items.Clear, a later Load event rebuilds the rows rather than appending them.
        tablix_filter_Load(Nothing, Nothing)
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Adds one blank filter row, with every criterion passed as Nothing.
        biform.addfilters(modify_object1.report, datasetname1, Me.GlacialList1, reportnode, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        birptweb.delglrow(Me.GlacialList1, 0)
    End Sub

    Private Sub GlacialList1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GlacialList1.Click
        birptweb.selectglrow(Me.GlacialList1, 1)
    End Sub

    Private Sub tablix_filter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        ' Item height 120 is reapplied on click, hover and cursor changes and then redrawn.
        Me.GlacialList1.ItemHeight = 120
        Me.GlacialList1.Refresh()
    End Sub

    Private Sub GlacialList1_CursorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GlacialList1.CursorChanged
        Me.GlacialList1.ItemHeight = 120
        Me.GlacialList1.Refresh()
    End Sub

    Private Sub GlacialList1_ColumnClickedEvent(ByVal source As Object, ByVal e As GlacialComponents.Controls.ClickEventArgs) Handles GlacialList1.ColumnClickedEvent
        
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        ' Closes without saving by removing the hosting container from its own parent.
        Me.Parent.Parent.Controls.Remove(Me.Parent)
    End Sub

    Private Sub tablix_filter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.GlacialList1.Items.Clear()

        Dim value1 As Object
        ' Each entry of object1 is one filter row; elements 0 to 3 become the row's fields.
        For n As Integer = 0 To object1.count - 1
            value1 = Nothing
            ' Rows with five or fewer elements get Nothing as their value.
            If object1.item(n).count > 5 Then
                value1 = object1.item(n).item(5)
            End If
            biform.addfilters(modify_object1.report, datasetname1, Me.GlacialList1, reportnode, object1.item(n).item(0), object1.item(n).item(1), object1.item(n).item(2), object1.item(n).item(3), value1, Nothing)
        Next
    End Sub

    Private Sub tablix_filter_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseEnter
        tablix_filter_Click(Nothing, Nothing)
    End Sub

    Sub savedata()
        object1 = birptweb.getfilterlist(Me.GlacialList1)
    End Sub
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        Try
            savedata()
            Dim parentobject = Me.Parent.Parent
            ' The tablix's filter list is updated before publishing, so it holds the new rows even
            ' when no definition comes back.
            tablix_object1.ob.item(1) = object1
            Dim ReportDef = public_rpt.PowerbiRptModify.savebody_tablix_filter(modify_object1.report, tablixname1, object1)
            If Not ReportDef Is Nothing Then
                public_rpt.PowerbiRptModify.PublishReportDefinition(modify_object1.rs, ReportDef, modify_object1.reportpath)
                ' Keeping the returned definition means later edits start from the published
                ' report.
                modify_object1.report = ReportDef
            End If
            Me.Parent.Parent.Controls.Remove(Me.Parent)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "温馨提示！")
            Exit Sub
        End Try
    End Sub

    Private Sub GlacialList1_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles GlacialList1.MouseEnter
        Me.GlacialList1.ItemHeight = 120
        Me.GlacialList1.Refresh()
    End Sub
End Class
