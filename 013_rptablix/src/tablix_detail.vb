' Provides a dialog that edits one level of a tablix's cells in a GlacialList grid and writes the
' edits back into the report held by modify_object. The constructor picks the working rows ob_1
' out of ob according to detail_type1. Load then builds one grid column per cell of a row and puts
' a detail_textbox editor in grid item 1 for each column, while item 0 stays a placeholder and
' column 0 is a narrow selector. The add and delete column buttons also insert or remove the
' matching cell in every row of ob_1, which keeps the cells and the grid columns aligned. The OK
' button collects the editors through saverows_columns and hands the result to a PowerbiRptModify
' routine chosen by detail_type1.
Imports public_rpt
Imports Microsoft.ReportingServices
Imports System.Windows.Forms
Imports Microsoft.ReportingServices.RdlExpressions.ExpressionHostObjectModel
Imports System.Drawing
Imports Microsoft.ReportingServices.RdlObjectModel
Imports GlacialComponents.Controls
Imports GlacialComponents

''' <summary>
''' Each cell in ob_1 is a list shaped as getlist builds it: item(0) is a header list,
''' item(2).item(0).item(0) is a text and style pair, and item(3) is the cell style, so the cell
''' text is reached as item(2).item(0).item(0).item(0).
''' </summary>
Public Class tablix_detail
    ''' <summary>
    ''' Rows handed in by the caller: under 数值 the rows are its item(1), otherwise ob itself, and
    ''' the OK button stores the saved rows back here.
    ''' </summary>
    Public ob As Object
    ''' <summary>
    ''' Working rows edited by this form, a list of rows that each hold a list of cells; it stays
    ''' Nothing when ob is empty.
    ''' </summary>
    Public ob_1 As Object
    Public birptweb As New PowerbiRptWeb
    Public node As New TreeNode
    Public reportnode As New TreeNode
    Public tablixname As String
    Public modify_object As Object
    Dim dataset As String
    ''' <summary>
    ''' Chooses which row of ob_1 feeds the editors and which report routine the OK button calls;
    ''' the full constructor overwrites this default.
    ''' </summary>
    Public detail_type1 As PowerbiPublicForm.modifytype = PowerbiPublicForm.modifytype.数值
    ''' <summary>
    ''' Per-column sort expressions and scopes, read by index in loadrows_columns (sortexp for 数值标题,
    ''' both lists for 行标题), so they need one entry per cell of the first row before Load runs.
    ''' </summary>
    Public sortexp As New List(Of Object)
    Public sortscope As New List(Of Object)

    Public Sub New(ByVal reportnode1 As TreeNode, ByVal modify_object1 As Object, ByVal ob1 As Object, ByVal tablixname1 As String, ByVal dataset1 As String, ByVal detail_type11 As PowerbiPublicForm.modifytype)
        MyBase.New()

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        detail_type1 = detail_type11
        tablixname = tablixname1
        modify_object = modify_object1
        reportnode = modify_object.reportnode
        ob = ob1
        dataset = dataset1
        ' With an empty ob, ob_1 stays Nothing and Load does not build the grid.
        If ob.count > 0 Then
            If detail_type1 = PowerbiPublicForm.modifytype.数值 Then
                ob_1 = ob.item(1)
            Else
                ob_1 = ob
            End If

        End If
    End Sub

    Public Sub New()
        MyBase.New()

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

    End Sub


    Private Sub GlacialList1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        birptweb.selectglrow(GlacialList1, 1)
    End Sub

    Private Sub GlacialList1_ColumnClickedEvent(ByVal source As Object, ByVal e As GlacialComponents.Controls.ClickEventArgs)
        birptweb.selectglcolumns(GlacialList1, e.ColumnIndex)
    End Sub

    ''' <summary>
    ''' The grid has no items yet, so adddetailscolumns only adds columns and touches no cells. Item
    ''' 0 is added next, and the first addonerows call (rowsnum 0 equals Items.count - 1) adds item
    ''' 1, which receives every editor.
    ''' </summary>
    Public Sub loadrows_columns()
        If ob.count = 1 Then

        End If

        Dim rowscount As Integer
        Dim columnscount As Integer
        rowscount = ob_1.count
        ' The column count comes from the first row only; for example, rows of 3 cells give the
        ' selector column plus data columns 1 to 3.
        columnscount = ob_1.item(0).count
        GlacialList1.ItemHeight = 30

        For columnsnum As Integer = 0 To columnscount - 1
            adddetailscolumns(Nothing, Nothing)
        Next
        If GlacialList1.Items.count <= 0 Then
            GlacialList1.Items.Add(GlacialList1.Items.count.ToString)
        End If
        If rowscount > 0 Then
            For columnsnum As Integer = 0 To columnscount - 1
                ' 数值 and 数值标题 edit the first row of ob_1, 行标题 edits its last row; columnsnum + 1
                ' skips the selector column.
                If detail_type1 = PowerbiPublicForm.modifytype.数值 Then
                    addonerows(modify_object, ob_1.item(0).item(columnsnum), reportnode, ob_1.item(0).item(columnsnum).item(2).item(0).item(0).item(0), 0, columnsnum + 1, Nothing, Nothing)
                ElseIf detail_type1 = PowerbiPublicForm.modifytype.数值标题 Then
                    addonerows(modify_object, ob_1.item(0).item(columnsnum), reportnode, ob_1.item(0).item(columnsnum).item(2).item(0).item(0).item(0), 0, columnsnum + 1, sortexp(columnsnum), Nothing)
                ElseIf detail_type1 = PowerbiPublicForm.modifytype.行标题 Then
                    If rowscount > 0 Then
                        addonerows(modify_object, ob_1.item(rowscount - 1).item(columnsnum), reportnode, ob_1.item(rowscount - 1).item(columnsnum).item(2).item(0).item(0).item(0), 0, columnsnum + 1, sortexp(columnsnum), sortscope(columnsnum))
                    End If

                End If
            Next
        End If


    End Sub
    ''' <summary>
    ''' Every editor is read from grid item 1, its textbox text is written into the cell text of its
    ''' listobject, and one list per row of ob_1 is returned; for example, two rows and three data
    ''' columns give two lists of three cells.
    ''' </summary>
    Public Function saverows_columns() As List(Of Object)
        Dim rrows_columns_list As New List(Of Object)
        If ob_1 IsNot Nothing Then
            If ob_1.count > 0 Then
                For rowsnum As Integer = 1 To ob_1.count

                    Dim list_1 As New List(Of Object)

                    For columnsnum As Integer = 1 To GlacialList1.Columns.count - 1
                        ' Grid column columnsnum holds the editor for cell columnsnum - 1, because
                        ' column 0 is the selector.
                        Dim cont1 As Object = GlacialList1.Items.item(1).subitems(columnsnum).control
                        Dim fvalue As Object
                        fvalue = cont1.listobject
                        cont1.listobject.item(2).item(0).item(0).item(0) = cont1.TextBox1.text
                        If detail_type1 = PowerbiPublicForm.modifytype.数值 Then
                            ' Under 数值 the text goes into row rowsnum - 1, and the editor's cell
                            ' then replaces the cell of row 0, so the first row carries the edited
                            ' objects.
                            ob_1.item(rowsnum - 1).item(columnsnum - 1).item(2).item(0).item(0).item(0) = cont1.TextBox1.text
                            ob_1.item(0).item(columnsnum - 1) = cont1.listobject
                            list_1.Add(ob_1.item(rowsnum - 1).item(columnsnum - 1))

                        ElseIf detail_type1 = PowerbiPublicForm.modifytype.行标题 Then
                            ' Under 行标题 the editor's cell replaces the cell of the last row, which
                            ' is the row loadrows_columns fed the editors from.
                            ob_1.item(ob_1.count - 1).item(columnsnum - 1) = cont1.listobject
                            list_1.Add(ob_1.item(rowsnum - 1).item(columnsnum - 1))
                        ElseIf detail_type1 = PowerbiPublicForm.modifytype.数值标题 Then
                            ' Under 数值标题 each row's list holds the editor cells themselves, so
                            ' every returned row holds the same objects.
                            list_1.Add(cont1.listobject)
                        End If

                    Next
                    rrows_columns_list.Add(list_1)

                Next
            End If


        End If

        Return rrows_columns_list
    End Function


    ''' <summary>
    ''' Adds a new grid item first when the last index equals rowsnum, so rowsnum 0 with only item 0
    ''' present creates item 1; the editor always goes into the last item.
    ''' </summary>
    Public Sub addonerows(ByVal modify_object As Object, ByVal listobject As Object, ByVal treenode As TreeNode, ByVal fvalue As String, ByVal rowsnum As Integer, ByVal columnsnum As Integer, ByVal sortexp1 As String, ByVal sortscope1 As String)
        GlacialList1.ItemHeight = 30
        If GlacialList1.Items.count - 1 = rowsnum Then
            GlacialList1.Items.Add(GlacialList1.Items.count.ToString)
        End If

        ' Without a cell, the editor receives getlist's result, a list of new cells with one per
        ' non-empty row.
        If listobject Is Nothing Then
            listobject = getlist()
        End If
        Dim detailtext As New detail_textbox(modify_object, tablixname, listobject, fvalue, dataset)
        detailtext.modifytype = detail_type1
        detailtext.sortexp = sortexp1
        detailtext.sortscope = sortscope1
        GlacialList1.Items.item(GlacialList1.Items.count - 1).subitems(columnsnum).Control = detailtext


    End Sub
    ''' <summary>
    ''' Builds one new, empty cell per non-empty row of ob_1, in the same nested shape as existing
    ''' cells and with a generated textbox name. The text style is a deep clone of the row's first
    ''' cell text style with its color set to black, while the cell style item(3) is assigned from
    ''' that first cell without DeepClone.
    ''' </summary>
    Public Function getlist() As List(Of Object)
        Dim aa As New List(Of Object)
        If ob_1 IsNot Nothing AndAlso ob_1.count > 0 Then
            For index As Integer = 0 To ob_1.count - 1

                Dim item = (ob_1.item(index))
                If item.count > 0 Then
                    Dim list1, list2, list3, list4, list5 As New List(Of Object)
                    Dim background_list As New List(Of Object)
                    Dim style1 As New Style
                    Dim style2 As New Style
                    style1 = CType(CType(ob_1.item(index).item(0).item(2).item(0).item(0).item(1), Style).DeepClone(), Style)
                    style1.Color = New ReportExpression(Of ReportColor) With {.Value = New ReportColor(Drawing.Color.Black)}
                    style2 = ob_1.item(index).item(0).item(3)

                    ' Header list: the type, a generated name, two empty strings and Nothing.
                    list1.Add("Textbox")
                    list1.Add(birptweb.generateobname(PowerbiRptModify.public_textboxname, 1))
                    list1.Add("")
                    list1.Add("")
                    list1.Add(Nothing)

                    ' Text and style pair; the empty text is what the editors later overwrite
                    ' through item(2).item(0).item(0).item(0).
                    background_list.Add("")
                    background_list.Add(style1)
                    list5.Add(background_list)

                    list4.Add(list5)

                    list2.Add(list1)
                    list2.Add(list3)
                    list2.Add(list4)
                    list2.Add(style2)

                    aa.Add(list2)
                End If

            Next

        End If
        Return aa
    End Function
    ''行
    Public Sub adddetailsrows(ByVal treenode As TreeNode, ByVal fvalue As String)
        GlacialList1.ItemHeight = 30
        ' Adds placeholder item 0 first when the grid is empty, so the new item is never index 0.
        If GlacialList1.Items.count <= 0 Then
            GlacialList1.Items.Add(GlacialList1.Items.count.ToString)
        End If
        GlacialList1.Items.Add(GlacialList1.Items.count.ToString)
        ' Each editor gets a new cell from getlist, but ob_1 is left unchanged here; only the
        ' editor's listobject holds that cell.
        For columnsnum As Integer = 1 To GlacialList1.Columns.count - 1
            Dim listobject = getlist()

            ' The editor holds one cell, the new cell of the first data row, as in adddetailscolumns.
            Dim detailtext As New detail_textbox(modify_object, tablixname, If(listobject.count > 0, listobject.item(0), Nothing), Nothing, dataset)
            detailtext.modifytype = detail_type1
            GlacialList1.Items.item(GlacialList1.Items.count - 1).subitems(columnsnum).Control = detailtext

        Next

        GlacialList1.Refresh()

    End Sub
    ''列
    Public Sub adddetailscolumns(ByVal treenode As TreeNode, ByVal fvalue As String)
        GlacialList1.ItemHeight = 30
        ' The first column added is the 20-pixel selector. Data columns are 140 pixels wide and
        ' titled 列 plus the column count before adding, for example 列1 when only the selector
        ' exists.
        If GlacialList1.Columns.count <= 0 Then
            Dim col As New GLColumn
            col.Width = 20
            col.Text = "选择"
            GlacialList1.Columns.Add(col)
        End If

        Dim col_b As New GLColumn
        col_b.Width = 140
        col_b.Text = "列" & GlacialList1.Columns.count
        GlacialList1.Columns.Add(col_b)

        ' Item 0 is the placeholder, so editors start at item 1; while loadrows_columns runs there
        ' are no items yet and this loop does nothing.
        For iii As Integer = 1 To GlacialList1.Items.count - 1

            Dim listobject As Object = getlist()
            If listobject.count > 0 Then

                ' The new cells are appended to the rows of ob_1 (one per row) only on the first
                ' data item, which keeps each row's cell count equal to the number of data
                ' columns.
                If iii = 1 Then
                    For a As Integer = 0 To ob_1.count - 1

                        ob_1.item(a).add(listobject(a)) '插入一个单元格

                    Next
                End If

                ' For item 1 this is the cell just appended to row 0; later items get a fresh cell
                ' from a new getlist call.
                Dim detailtext As New detail_textbox(modify_object, tablixname, listobject.item(0), Nothing, dataset)
                detailtext.modifytype = detail_type1
                GlacialList1.Items.item(iii).subitems(GlacialList1.Columns.count - 1).Control = detailtext
            End If


        Next
        GlacialList1.Refresh()
    End Sub

    ''' <summary>
    ''' Clears the highlight and selection of every cell in placeholder item 0 whenever a selection
    ''' exists.
    ''' </summary>
    Private Sub GlacialList1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GlacialList1.Click
        If GlacialList1.SelectedItems.Count > 0 Then
            Dim i As Integer
            If GlacialList1.Items.count > 1 Then
                For i = 0 To GlacialList1.Columns.count - 1
                    GlacialList1.Items.item(0).subitems(i).backcolor = Drawing.Color.Empty
                    GlacialList1.Items.item(0).subitems(i).Selected = False
                Next
            End If

        End If
    End Sub

    ''' <summary>
    ''' Clears any earlier selection before birptweb selects the clicked column.
    ''' </summary>
    Private Sub GlacialList1_ColumnClickedEvent_1(ByVal source As Object, ByVal e As GlacialComponents.Controls.ClickEventArgs) Handles GlacialList1.ColumnClickedEvent
        GlacialList1.Items.ClearSelection()
        birptweb.selectglcolumns(GlacialList1, e.ColumnIndex)
    End Sub
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles addrows.Click
        adddetailsrows(reportnode, Nothing)
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles addcolumns.Click
        adddetailscolumns(reportnode, Nothing)

    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles del.Click
        Dim j, i, colpos As Integer
        ' Requires more than two grid columns, so the selector column and the last data column
        ' cannot be deleted.
        If GlacialList1.Columns.Count > 2 Then
            ' colpos ends as the last selected cell found in row-major order; for example, a
            ' selected cell in grid column 3 gives colpos 3 and removes cell 2 of every row. With
            ' no selection colpos stays 0 and ob_1 is left unchanged.
            For i = 0 To GlacialList1.Items.Count - 1
                For j = 1 To GlacialList1.Columns.Count - 1
                    If GlacialList1.Items(i).SubItems(j).Selected = True Then
                        colpos = j
                    End If
                Next
            Next

            birptweb.delglrow(GlacialList1, Nothing)

            For a As Integer = 0 To ob_1.count - 1
                Dim b = New List(Of Object)
                If colpos > 0 Then ob_1.item(a).RemoveAt(colpos - 1)
            Next
        End If

    End Sub

    ''' <summary>
    ''' The grid is built only when the caller passed rows.
    ''' </summary>
    Private Sub tablix_detail_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If ob.count > 0 Then
            loadrows_columns()
        End If
    End Sub

    ''' <summary>
    ''' Saves the edits into modify_object.report and closes the dialog with OK; any exception is
    ''' shown in a message box and leaves the dialog open.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        Try
            Dim list1 As List(Of Object) = saverows_columns()
            ' 数值 stores the rows into ob.item(1) before the body detail routine rebuilds the
            ' report; 行标题 replaces ob and uses the left routine instead.
            If detail_type1 = PowerbiPublicForm.modifytype.数值 Then
                ob.item(1) = list1
                modify_object.report = PowerbiRptModify.modifybody_tablix_detail(modify_object.report, tablixname, list1)
            ElseIf detail_type1 = PowerbiPublicForm.modifytype.行标题 Then
                ob = list1
                modify_object.report = PowerbiRptModify.modifybody_tablix_left(modify_object.report, tablixname, list1)
            ElseIf detail_type1 = PowerbiPublicForm.modifytype.数值标题 Then
                ob = list1

                ' Every saved cell, taken row by row, is passed through modify_detaillable_textbox
                ' against every column member of the tablix; the inner bound uses the first row's
                ' width for every row.
                For a As Integer = 0 To list1.Count - 1
                    For b As Integer = 0 To list1(0).Count - 1

                        Dim report As Report = modify_object.report
                        ' The tablix is found by name among the body's report items and written
                        ' back at the same index.
                        For i As Integer = 0 To report.Body.ReportItems.Count - 1
                            If report.Body.ReportItems(i).Name = tablixname Then

                                Dim tablix_1 As Tablix = report.Body.ReportItems(i)
                                For columnsnum As Integer = 0 To tablix_1.TablixColumnHierarchy.TablixMembers.Count - 1
                                    tablix_1.TablixColumnHierarchy.TablixMembers(columnsnum) = PowerbiRptModify.modify_detaillable_textbox(tablix_1.TablixColumnHierarchy.TablixMembers(columnsnum), list1(a).item(b))
                                Next

                                report.Body.ReportItems(i) = tablix_1
                                modify_object.report = report
                            End If
                        Next
                    Next
                Next

            End If
            DialogResult = Windows.Forms.DialogResult.OK
        Catch ee As Exception
            MsgBox(ee.Message, MsgBoxStyle.Information, "温馨提示！")
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Closes without saving; changes that the add and delete buttons already made to ob_1 are not
    ''' undone.
    ''' </summary>
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
