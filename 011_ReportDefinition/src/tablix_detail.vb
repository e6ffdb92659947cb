' Edits a report tablix's detail cells as a grid of detail_textbox controls. The constructor picks
' the nested cell list out of ob, loading turns each inner list into a grid row, and toolbar
' buttons add rows or columns, delete, save or cancel. Grid item 0 and column 0 are placeholders,
' so cell list entry (i)(j) sits at item i+1, column j+1. Saving reads every cell's listobject
' back with its current text and hands the nested list to PowerbiRptModify to rebuild and publish
' the report. It then writes the list into ob and the main form's ob and removes the host
' container.
Imports GlacialComponents.Controls
Imports public_rpt
Imports Microsoft.ReportingServices.RdlObjectModel
Public Class tablix_detail
    Public ob As Object
    Public ob_1 As Object
    Public birptweb As New PowerbiRptWeb
    Public node As New TreeNode
    Public reportnode As New TreeNode
    Public tablixname As String
    Public modify_object As Object
    Private dataset As String
    ''' <summary>
    ''' reportnode1 is not used; reportnode is taken from modify_object.reportnode instead. If ob's
    ''' first entry begins with a String, the cell lists are at ob.item(1); otherwise ob itself is
    ''' the cell list. When ob is empty, ob_1 stays Nothing and Load skips loading.
    ''' </summary>
    Public Sub New(ByVal reportnode1 As TreeNode, ByVal treenode As TreeNode, ByVal modify_object1 As Object, ByVal ob1 As Object, ByVal tablixname1 As String, ByVal dataset1 As String)

        ' 此调用是设计器所必需的。
        InitializeComponent()
        Me.tablixname = tablixname1
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        modify_object = modify_object1
        reportnode = modify_object.reportnode
        ob = ob1
        node = treenode
        dataset = dataset1
        If ob.count > 0 Then
            Dim type_a
            Dim fvalue = ob.item(0).item(0)
            type_a = fvalue.GetType.Name
            If type_a = "String" Then
                ob_1 = ob.item(1)
            Else
                ob_1 = ob
            End If

        End If
    End Sub
    Private Sub GlacialList1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        birptweb.selectglrow(GlacialList1, 1)
    End Sub
    Private Sub GlacialList1_ColumnClickedEvent(ByVal source As Object, ByVal e As GlacialComponents.Controls.ClickEventArgs)
        birptweb.selectglcolumns(GlacialList1, e.ColumnIndex)
    End Sub
   
    ''' <summary>
    ''' The outer count of ob_1 becomes the number of data items, and the first inner list's count
    ''' becomes the number of data columns. For example, 2 lists of 3 cells give 3 data columns plus
    ''' the selection column, and 3 items (placeholder plus 2). Every inner list is assumed to be as
    ''' long as the first.
    ''' </summary>
    Public Sub loadrows_columns()
        Dim rows1, columns1 As Integer
        If ob.count = 1 Then
            
        End If
        columns1 = ob_1.count
        rows1 = ob_1.item(0).count
        Me.GlacialList1.ItemHeight = 35
        For i = 0 To rows1 - 1
            Me.adddetailscolumns(Nothing, Nothing)
        Next i
        ' The placeholder item 0 makes addonerows's Count-1 test line up with the outer index i.
        If Me.GlacialList1.Items.Count <= 0 Then
            Me.GlacialList1.Items.Add(Me.GlacialList1.Items.Count.ToString)
        End If
        For i = 0 To columns1 - 1 Step 1
            For j = 0 To rows1 - 1

                ' fvalue is the cell's text slot, item(2)(0)(0)(0) of its listobject.
                Me.addonerows(modify_object, ob_1.item(i).item(j), node, reportnode, ob_1.item(i).item(j).item(2).item(0).item(0).item(0), i, j + 1)
            Next
        Next
    End Sub
    ''' <summary>
    ''' Returns the same shape loadrows_columns reads: one inner list per data item and one entry
    ''' per data column, skipping item 0 and column 0. Each box's text is written into its
    ''' listobject before it is collected, so listobjects that came from ob are changed in place.
    ''' </summary>
    Public Function saverows_columns() As List(Of Object)
        Dim ar As New List(Of Object)
        For i = 1 To Me.GlacialList1.Items.Count - 1 Step 1
            Dim alist As New List(Of Object)
            For j = 1 To Me.GlacialList1.Columns.Count - 1 Step 1
                Dim control1 As Object
                control1 = Me.GlacialList1.Items.Item(i).SubItems(j).Control
                Dim listobject As Object = control1.listobject
                control1.listobject.item(2).item(0).item(0).item(0) = control1.TextBox1.text
                alist.Add(control1.listobject)
            Next
            ar.Add(alist)
        Next
        Return ar
    End Function
    Public Sub addonerows(ByVal modify_object As Object, ByVal listobject As Object, ByVal node As TreeNode, ByVal reportnode As TreeNode, ByVal fvalue As String, ByVal rowsnum As Integer, ByVal columnsnum As Integer)
        Me.GlacialList1.ItemHeight = 35
        ' A new item is added only when the last index equals rowsnum. With the placeholder at 0,
        ' the first cell of row 0 adds item 1, and later cells of that row reuse it. Cells must
        ' therefore arrive in row order.
        If (Me.GlacialList1.Items.Count - 1) = rowsnum Then
            Me.GlacialList1.Items.Add(Me.GlacialList1.Items.Count.ToString)
        End If
        If listobject Is Nothing Then
            listobject = getlist()
        End If
        Dim texbox As detail_textbox = New detail_textbox(modify_object, tablixname, listobject, fvalue, dataset)
        Me.GlacialList1.Items(Me.GlacialList1.Items.Count - 1).SubItems(columnsnum).Control = texbox
    End Sub
    Public Function getlist() As List(Of Object)
        Dim list_all As New List(Of Object)
        ' With As New, each name gets its own list. The returned list is objectlist, an empty
        ' list, exprlist, whose item(0).item(0).item(0) is the empty text slot, then the cell style.
        Dim objectlist, objectlistlist, exprlist, stylelist1, stylelist2 As New List(Of Object)
        Dim tablixlist, tablixrowlist As New Style
        objectlist.Add("Textbox")
        objectlist.Add(birptweb.generateobname(PowerbiRptModify.public_textboxname, 1))
        objectlist.Add("")
        objectlist.Add("")
        objectlist.Add(Nothing)
        stylelist1.Add("")
        stylelist1.Add(Nothing)
        stylelist2.Add(stylelist1)
        exprlist.Add(stylelist2)


        list_all.Add(objectlist)
        list_all.Add(objectlistlist)
        list_all.Add(exprlist)
        list_all.Add(tablixlist) ' the cell style, which modifybody_tablix_detail reads as item 3
        Return list_all
    End Function
    ''' <summary>
    ''' Appends one data item and gives every data column a fresh getlist cell with no text. The
    ''' placeholder item is created first if the list is empty.
    ''' </summary>
    Public Sub adddetailsrows(ByVal node As TreeNode, ByVal repotnode As TreeNode, ByVal fvalue As String)
        Me.GlacialList1.ItemHeight = 35
        If GlacialList1.Items.Count <= 0 Then
            Me.GlacialList1.Items.Add(Me.GlacialList1.Items.Count.ToString)
        End If
        Me.GlacialList1.Items.Add(Me.GlacialList1.Items.Count.ToString)
        For i As Integer = 1 To Me.GlacialList1.Columns.Count - 1 Step 1
            Dim listobject = getlist()
            Dim texbox As detail_textbox = New detail_textbox(modify_object, tablixname, listobject, Nothing, dataset)
            Me.GlacialList1.Items(Me.GlacialList1.Items.Count - 1).SubItems(i).Control = texbox
        Next

        Me.GlacialList1.Refresh()
    End Sub

    ''' <summary>
    ''' The header uses the column count before the add, so the first data column is 列1. Each
    ''' existing data item gets an empty cell in the new column. During loadrows_columns no data
    ''' items exist yet, so that loop does nothing.
    ''' </summary>
    Public Sub adddetailscolumns(ByVal treenode As TreeNode, ByVal fvalue As String)
        Me.GlacialList1.ItemHeight = 35
        If GlacialList1.Columns.Count <= 0 Then
            Dim columns = New GLColumn()
            columns.Width = 20
            columns.Text = "选择"
            GlacialList1.Columns.Add(columns)
        End If

        Dim gridList1ColumnTest As GLColumn = New GLColumn()
        gridList1ColumnTest.Width = 220
        gridList1ColumnTest.Text = "列" & Me.GlacialList1.Columns.Count
        GlacialList1.Columns.Add(gridList1ColumnTest)

        For i = 1 To Me.GlacialList1.Items.Count - 1 Step 1
            Dim listobject = getlist()

            Dim texbox As detail_textbox = New detail_textbox(modify_object, tablixname, listobject, Nothing, dataset)
            Me.GlacialList1.Items(i).SubItems(Me.GlacialList1.Columns.Count - 1).Control = texbox
        Next

        Me.GlacialList1.Refresh()
    End Sub
    ''' <summary>
    ''' Once data items exist, this clears selection and colour from placeholder item 0 so it never
    ''' shows as selected.
    ''' </summary>
    Private Sub GlacialList1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GlacialList1.Click
        If Me.GlacialList1.SelectedItems.Count > 0 Then
            If Me.GlacialList1.Items.Count > 1 Then
                For i = 0 To Me.GlacialList1.Columns.Count - 1 Step 1
                    Me.GlacialList1.Items(0).SubItems(i).BackColor = Nothing
                    Me.GlacialList1.Items(0).SubItems(i).Selected = False

                Next
               
            End If
        End If
    End Sub
    Private Sub GlacialList1_ColumnClickedEvent_1(ByVal source As Object, ByVal e As GlacialComponents.Controls.ClickEventArgs) Handles GlacialList1.ColumnClickedEvent
        GlacialList1.Items.ClearSelection()
        birptweb.selectglcolumns(GlacialList1, e.ColumnIndex)
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles addrows.Click
        adddetailsrows(node, reportnode, Nothing)
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles addcolumns.Click
        adddetailscolumns(reportnode, Nothing)
    End Sub


    ''' <summary>
    ''' delglrow is called only while the selection column and at least two data columns exist.
    ''' </summary>
    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles del.Click
        If Me.GlacialList1.Columns.Count > 2 Then
            birptweb.delglrow(GlacialList1, 0)
        End If
    End Sub

    Private Sub tablix_detail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If ob.count > 0 Then
            loadrows_columns()
            ' This runs only when ob had content. It sets the base name that getlist passes to
            ' generateobname, so the next new textboxes get names from this report.
            PowerbiRptModify.public_textboxname = birptweb.getobjectname(modify_object.reportpath, 1)
        End If
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton3.Click

        Try
            Dim type_a
            type_a = ""
            ' This is the same test the constructor uses. An empty ob leaves type_a as "", which
            ' takes the modifybody_tablix_left path.
            If ob.count > 0 Then
                Dim fvalue = ob.item(0).item(0)
                type_a = fvalue.GetType.Name
            End If
            Dim saverows_columns As List(Of Object) = Me.saverows_columns
            Dim reportdef As New Report
            If type_a = "String" Then
                reportdef = PowerbiRptModify.modifybody_tablix_detail(modify_object.report, Me.tablixname, saverows_columns)
            Else
                reportdef = PowerbiRptModify.modifybody_tablix_left(modify_object.report, Me.tablixname, saverows_columns)
            End If
            ' The control five levels up is treated as the main form that holds ob.
            Dim MainForm As Object = Me.Parent.Parent.Parent.Parent.Parent
            If Not (reportdef Is Nothing) Then
                PowerbiRptModify.PublishReportDefinition(modify_object.rs, reportdef, modify_object.reportpath)
                modify_object.report = reportdef
            End If
            ' This runs even when reportdef is Nothing. The String layout replaces only ob.item(1)
            ' and stores the whole ob in MainForm.ob.item(2). The other layout replaces ob with
            ' the cell list and stores it at item(3).
            If type_a = "String" Then

                ob.item(1) = saverows_columns

                MainForm.ob.item(2) = Me.ob
            Else
                ob = saverows_columns
                MainForm.ob.item(3) = Me.ob
            End If
            ' This closes the editor by removing its host; it is skipped when an earlier step
            ' throws.
            Me.Parent.Parent.Controls.Remove(Me.Parent)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "温馨提示！")
        Finally
            ' On both success and failure, the report is reloaded through public_rs2010 and item 1
            ' of the result is kept, so modify_object.report follows what the server holds.
            modify_object.report = CType(PowerbiRptModify.LoadReportDefinition(PowerbiRptModify.public_rs2010, modify_object.report, modify_object.reportpath), List(Of Object))(1)
        End Try
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click

        ' Cancel removes the host without saving, leaving ob and the report unchanged.
        Me.Parent.Parent.Controls.Remove(Me.Parent)

    End Sub
End Class
