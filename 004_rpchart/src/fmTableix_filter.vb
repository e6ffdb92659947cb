' Lets the user edit the filter rows of one report dataset or tablix in a grid paired with a
' property grid. The constructor stores the incoming filter list and the report, picks the dataset
' name and runs the Load handler. That handler fills the type, operator and expression choices
' from the report's datasets and copies each filter into a DataTable bound to the grid. Loading a
' row puts it into the my筛选器 object shown in the property grid, and property edits are written
' back to the selected rows. The OK button turns every grid row back into a seven-slot list and
' leaves the result in object1 and filterlist.
Imports public_rpt
Imports System.Windows.Forms

Public Class fmTableix_filter
    ''' <summary>
    ''' Filter rows in and out: each item is an indexable list where slot 0 is the expression, 1 the
    ''' type, 2 the operator, 3 the first value and 5 the second value; slots 4 and 6 are written as
    ''' Nothing.
    ''' </summary>
    Public object1 As Object
    Public birptweb As New PowerbiRptWeb
    Public biform As New PowerbiPublicForm
    Public node, reportnode As New TreeNode
    Public modify_object1, tablix_object1 As Object
    Public tablixname1, datasetname1 As String
    Public report As New Microsoft.ReportingServices.RdlObjectModel.Report

    ''' <summary>
    ''' The one object edited in PropertyGrid1; it mirrors the grid row last loaded, or is blanked
    ''' for a new row, and its edits reach the grid only through PropertyGrid1_PropertyValueChanged.
    ''' </summary>
    Private my筛选器 As New ucFilter
    Dim DT As DataTable
    Dim myReadOnlyPropertyGridProperties As New ReadOnlyPropertyGridProperties
    Public filterlist As New List(Of Object)
    ''' <summary>
    ''' Filled in step with cbexpress, so fieldtype(k) is the type slot of the field whose
    ''' expression is cbexpress item k.
    ''' </summary>
    Public fieldtype As New List(Of Object)
    Private list1 As New List(Of Object)

    Public Sub New(ByVal modify_object As Object, ByVal tablix_object As Object, ByVal ob As Object, ByVal tablixname As String, Optional ByVal datasetname As String = Nothing)
        InitializeComponent()
        Me.report = modify_object.report
        modify_object1 = modify_object
        tablix_object1 = tablix_object
        object1 = ob
        tablixname1 = tablixname
        If tablixname Is Nothing Then
            datasetname1 = datasetname
        Else
            ' With a tablix name given, the dataset name is read from slot 2 of the first entry of
            ' the tablix object's ob list, and the datasetname argument is ignored.
            Me.datasetname1 = tablix_object1.ob.item(0).item(2)
        End If
        reportnode = modify_object.reportnode
        ' Called directly so the grid and combos are ready after construction; because it also
        ' handles MyBase.Load, the table is rebuilt again when the form is shown.
        fmTableix_filter_Load(Nothing, Nothing)
    End Sub

    Private Sub fmTableix_filter_Load(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' These are set on the ucFilter type itself rather than on my筛选器, so they apply at
            ' type level.
            ucFilter.treenode = reportnode
            ucFilter.datasetname = datasetname1
            ComBoBoxBandingValue()
            isVisible()
            DT = New DataTable
            DataGridView1.DataSource = Nothing
            DataGridView1.Columns.Clear()
            DT.Columns.Add("表达式")
            DT.Columns.Add("类型")
            DT.Columns.Add("运算符")
            DT.Columns.Add("值1")
            DT.Columns.Add("值2")
            ' An empty incoming list gives count1 = -1, so the loop does not run and the else
            ' branch below blanks the property object.
            Dim count1 As Integer = object1.count - 1
            For i As Integer = 0 To count1
                DT.Rows.Add(1)
                DT.Rows(i).Item("表达式") = object1.item(i).item(0)
                ' Type and operator are matched by equality against the combo items, and the cell
                ' gets the combo's display text; a value not in the list leaves the cell empty.
                For t As Integer = 0 To cbtype.Items.Count - 1
                    If cbtype.Items(t) = object1.item(i).item(1) Then
                        cbtype.SelectedIndex = t
                        DT.Rows(i).Item("类型") = cbtype.Text
                        Exit For
                    End If
                Next
                For o As Integer = 0 To cboperator.Items.Count - 1
                    If cboperator.Items(o) = object1.item(i).item(2) Then
                        cboperator.SelectedIndex = o
                        DT.Rows(i).Item("运算符") = cboperator.Text
                        Exit For
                    End If
                Next
                DT.Rows(i).Item("值1") = object1.item(i).item(3)

                ' Slot 5 holds the second value; slot 4 is skipped.
                DT.Rows(i).Item("值2") = object1.item(i).item(5)
            Next
            DataGridView1.DataSource = DT
            ' The grid is never typed into; all edits go through the property grid.
            DataGridView1.ReadOnly = True
            If DataGridView1.Rows.Count > 0 Then
                DataGridView1.Rows(0).Selected = True
                PropertyValue(0)
            Else

                Me.my筛选器.编辑表达式 = ""
                Me.my筛选器.类型 = ""
                Me.my筛选器.运算符 = ""
                Me.my筛选器.值1 = ""
                Me.my筛选器.值2 = ""
            End If
            PropertyGrid1.SelectedObject = Me.my筛选器
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds object1 in place from the grid by column position, in the same seven-slot layout as
    ''' the OK button but with type and operator stored as text.
    ''' </summary>
    Sub savedata()
        object1.clear()
        list1 = New List(Of Object)
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            list1 = New List(Of Object)
            list1.Add(DataGridView1.Item(0, i).Value.ToString())
            list1.Add(DataGridView1.Item(1, i).Value.ToString())
            list1.Add(DataGridView1.Item(2, i).Value.ToString())
            list1.Add(DataGridView1.Item(3, i).Value.ToString())
            list1.Add(Nothing)
            list1.Add(DataGridView1.Item(4, i).Value.ToString())
            list1.Add(Nothing)
            Me.object1.add(list1)
        Next
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ' Only the first selected row is removed; afterwards the first row, not the neighbour of
        ' the removed one, is selected and loaded.
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1.Rows(i).Selected Then
                DataGridView1.Rows.RemoveAt(i)
                If DataGridView1.Rows.Count > 0 Then
                    DataGridView1.Rows(0).Selected = True
                    PropertyValue(0)
                End If

                Exit For
            End If
        Next
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        DT = DataGridView1.DataSource
        ' The new row has DBNull in every column, which PropertyValue later reads as empty
        ' strings.
        DT.Rows.Add()
        Me.my筛选器.编辑表达式 = ""
        Me.my筛选器.类型 = ""
        Me.my筛选器.运算符 = ""
        Me.my筛选器.值1 = ""
        Me.my筛选器.值2 = ""
        ' Setting the source to Nothing and back makes the grid show the added row before it is
        ' selected.
        DataGridView1.DataSource = Nothing
        DataGridView1.DataSource = DT

        PropertyGrid1.Refresh()
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Selected = True
        isVisible()
    End Sub

    Private Sub PropertyGrid1_PropertyValueChanged(ByVal s As System.Object, _
    ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles PropertyGrid1.PropertyValueChanged
        isVisible()
        ' Every selected row receives the same five values, so with several rows selected one edit
        ' overwrites all of them.
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1.Rows(i).Selected Then
                DataGridView1.Item("表达式", i).Value = Me.my筛选器.编辑表达式
                DataGridView1.Item("类型", i).Value = Me.my筛选器.类型
                DataGridView1.Item("运算符", i).Value = Me.my筛选器.运算符
                DataGridView1.Item("值1", i).Value = Me.my筛选器.值1
                DataGridView1.Item("值2", i).Value = Me.my筛选器.值2
            End If
        Next
        PropertyGrid1.Refresh()
    End Sub
    Private Sub isVisible()
        ' 值2 is shown only when the operator is exactly "Between"; for example "Equal" hides it.
        If Me.my筛选器.运算符 = "Between" Then
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my筛选器, "值2", True)
        Else
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my筛选器, "值2", False)
        End If
        PropertyGrid1.SelectedObject = Me.my筛选器
    End Sub
    Private Sub DataGridView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseClick
        isVisible()
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            ' The current cell's row is forced into the selection on each pass, so a click always
            ' loads that row; with several rows selected, the last one in grid order ends up in
            ' the property object.
            DataGridView1.Rows(DataGridView1.CurrentCell.RowIndex).Selected = True
            If DataGridView1.Rows(i).Selected Then
                PropertyValue(i)
                isVisible()
            End If
        Next

    End Sub

    Private Sub PropertyValue(ByVal i As Integer)
        ' DBNull cells from added rows convert to "" through ToString, so blank rows load as empty
        ' fields.
        My筛选器.编辑表达式 = DataGridView1.Item("表达式", i).Value.ToString
        My筛选器.运算符 = DataGridView1.Item("运算符", i).Value.ToString
        My筛选器.类型 = DataGridView1.Item("类型", i).Value.ToString
        My筛选器.值1 = DataGridView1.Item("值1", i).Value.ToString
        My筛选器.值2 = DataGridView1.Item("值2", i).Value.ToString
        PropertyGrid1.Refresh()
    End Sub

    Private Sub ComBoBoxBandingValue()
        ' Each dataset entry holds its name in item(0).item(1) and its field list in item(1); each
        ' field gives its name in slot 0 and its type in slot 2.
        Dim rptfileds As List(Of Object) = PowerbiRptModify.readDataSets(Me.report)
        Me.fieldtype.Clear()
        cbexpress.Items.Clear()
        cbtype.Items.Clear()
        cboperator.Items.Clear()
        Dim expressions As String = ""
        For i As Integer = 0 To rptfileds.Count - 1
            ' Only fields of this form's dataset are offered. If there are none, the global
            ' expression list is cleared.
            If rptfileds.Item(i).item(0).item(1) = datasetname1 Then
                For t As Integer = 0 To (rptfileds.Item(i).item(1).count - 1)
                    cbexpress.Items.Add("=Fields!" + rptfileds.Item(i).item(1).item(t).item(0) + ".Value")
                    fieldtype.Add(
                        rptfileds.Item(i).item(1).item(t).item(2))
                    expressions &= "=Fields!" + rptfileds.Item(i).item(1).item(t).item(0) + ".Value" & ","
                Next
            End If
        Next
        ' The joined string ends with a comma, which is cut off before splitting; fields A and B
        ' give "=Fields!A.Value,=Fields!B.Value," which becomes a two-item array.
        If expressions.Length > 0 Then
            expressions = expressions.Substring(0, expressions.Length - 1)
            GlobalClass._筛选器_表达式 = Split(expressions, ",")
        Else
            GlobalClass._筛选器_表达式 = New String() {}
        End If

        ' Order matters: Between must stay at index 0 because the OK button tests SelectedIndex =
        ' 0, and LessThan and GreaterThan sit before the longer names starting with them so
        ' FindString's prefix match picks the exact one.
        cboperator.Items.Add(Microsoft.ReportingServices.RdlObjectModel.Operators.Between)
        cboperator.Items.Add(Microsoft.ReportingServices.RdlObjectModel.Operators.In)
        cboperator.Items.Add(Microsoft.ReportingServices.RdlObjectModel.Operators.Equal)
        cboperator.Items.Add(Microsoft.ReportingServices.RdlObjectModel.Operators.NotEqual)
        cboperator.Items.Add(Microsoft.ReportingServices.RdlObjectModel.Operators.LessThan)
        cboperator.Items.Add(Microsoft.ReportingServices.RdlObjectModel.Operators.LessThanOrEqual)
        cboperator.Items.Add(Microsoft.ReportingServices.RdlObjectModel.Operators.GreaterThan)
        cboperator.Items.Add(Microsoft.ReportingServices.RdlObjectModel.Operators.GreaterThanOrEqual)
        cboperator.Items.Add(Microsoft.ReportingServices.RdlObjectModel.Operators.BottomN)
        cboperator.Items.Add(Microsoft.ReportingServices.RdlObjectModel.Operators.BottomPercent)
        cboperator.Items.Add(Microsoft.ReportingServices.RdlObjectModel.Operators.TopN)
        cboperator.Items.Add(Microsoft.ReportingServices.RdlObjectModel.Operators.TopPercent)
        cboperator.Items.Add(Microsoft.ReportingServices.RdlObjectModel.Operators.Like)
        ' These string arrays list the same names in the same order as the combo items added
        ' above.
        GlobalClass._筛选器_运算符 = Split("Between,In,Equal,NotEqual,LessThan,LessThanOrEqual,GreaterThan,GreaterThanOrEqual,BottomN,BottomPercent,TopN,TopPercent,Like", ",")

        cbtype.Items.Add(Microsoft.ReportingServices.RdlObjectModel.DataTypes.[String])
        cbtype.Items.Add(Microsoft.ReportingServices.RdlObjectModel.DataTypes.Boolean)
        cbtype.Items.Add(Microsoft.ReportingServices.RdlObjectModel.DataTypes.DateTime)
        cbtype.Items.Add(Microsoft.ReportingServices.RdlObjectModel.DataTypes.Integer)
        cbtype.Items.Add(Microsoft.ReportingServices.RdlObjectModel.DataTypes.Float)
        GlobalClass._筛选器_类型 = Split("String,Boolean,DateTime,Integer,Float", ",")
        ' Restores the combo selections from the property object by prefix match; no match sets
        ' the index to -1.
        cbexpress.SelectedIndex = cbexpress.FindString(My筛选器.编辑表达式)
        cbtype.SelectedIndex = cbtype.FindString(My筛选器.类型)
        cboperator.SelectedIndex = cboperator.FindString(My筛选器.运算符)
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        ' Cancel leaves object1 and filterlist untouched.
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            Dim filter As New List(Of Object)
            filter.Add(DataGridView1.Item("表达式", i).Value.ToString())
            ' The grid holds text, so type and operator are turned back into combo items via
            ' FindString; text that matches nothing puts Nothing in that slot.
            cbtype.SelectedIndex = cbtype.FindString(DataGridView1.Item("类型", i).Value.ToString())
            filter.Add(cbtype.SelectedItem)
            cboperator.SelectedIndex = cboperator.FindString(DataGridView1.Item("运算符", i).Value.ToString())
            filter.Add(cboperator.SelectedItem)
            filter.Add(DataGridView1.Item("值1", i).Value.ToString())
            filter.Add(Nothing)
            ' Index 0 is Between, so only Between rows keep their second value; every other
            ' operator stores Nothing in slot 5.
            If cboperator.SelectedIndex = 0 Then
                filter.Add(DataGridView1.Item("值2", i).Value.ToString())
            Else
                filter.Add(Nothing)
            End If
            filter.Add(Nothing)
            filterlist.Add(filter)
        Next
        ' object1 now points at filterlist instead of the list passed to the constructor, so a
        ' caller holding the original reference sees no change and must read object1 or
        ' filterlist.
        object1 = filterlist
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
