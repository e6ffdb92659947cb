' A user control for editing one chart category group: its level, name, grouping and sorting
' expressions, sort direction, and a list of filters. Its state arrives and leaves through the
' shared list ob, laid out as level, name, group expression, sort expression, direction and filter
' list at indexes 0 to 5. Load fills the combo boxes from the report's dataset fields and the
' report-model enums, then copies ob into the property object my图表类别组 and the filters into a
' read-only grid. Clicking a grid row copies that row into the property grid, and edits there are
' written back to the selected rows. savedata rebuilds ob in the same layout.
Imports public_rpt
Public Class ucCharC
    ''' <summary>
    ''' When the first constructor receives a list, ob refers to that same list object, so
    ''' savedata's Clear and Add calls change it in place.
    ''' </summary>
    Public ob As New List(Of Object)
    Public birptweb As New PowerbiRptWeb
    Public biform As New PowerbiPublicForm
    Public reportnode As New TreeNode
    Public modify_object
    Dim datasetname1 As String
    ''' <summary>
    ''' A single edit buffer shared by the property grid and whichever grid row is selected. Its 值2
    ''' property is shown only when the operator is Between.
    ''' </summary>
    Public my图表类别组 As New CharCclass
    ''' <summary>
    ''' Backing table for DataGridView1, with one row per filter and columns matching the property
    ''' names.
    ''' </summary>
    Dim DT As DataTable
    Dim myReadOnlyPropertyGridProperties As New ReadOnlyPropertyGridProperties
    Public report As New Microsoft.ReportingServices.RdlObjectModel.Report
    ''' <summary>
    ''' modify_object1 must expose a report member, which is read late-bound. The dataset name
    ''' selects which dataset's fields are offered as filter expressions.
    ''' </summary>
    Public Sub New(ByVal modify_object1 As Object, ByVal listob As Object, ByVal reportnode1 As TreeNode, ByVal dataset1 As String)
        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        '设置属性表共享
        If listob IsNot Nothing Then
            ob = listob
        End If
        report = modify_object1.report
        reportnode = reportnode1
        datasetname1 = dataset1

        my图表类别组.datasetname = datasetname1
        my图表类别组.reportnode = reportnode

        modify_object = modify_object1

        ' Load is run here directly, so ob and the dataset name are already set when the lists and
        ' grid are built. Load clears every combo box first, so running it again rebuilds rather
        ' than duplicates.
        ucCharC_Load(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' A control built this way keeps an empty ob, so Load falls back to the default sort direction
    ''' and shows no filters.
    ''' </summary>
    Public Sub New()
        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。

    End Sub
    Private Sub ucCharC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        cbsort.Items.Clear()
        cbexpress.Items.Clear()
        cbtype.Items.Clear()
        cboperator.Items.Clear()
        ' The combo boxes must be filled before the loop below, because stored values are matched
        ' against their items.
        ComBoBoxBandingValue()
        Dim sort1 As New List(Of Object)

        If ob.Count > 0 Then
            ' ob(5) holds the filter list. Each filter is a list read at indexes 0 (expression), 1
            ' (type), 2 (operator), 3 (value 1) and 5 (value 2).
            sort1 = ob(5)
            my图表类别组.分组级别 = ob(0)
            my图表类别组.名称 = ob(1)
            my图表类别组.分组表达式 = ob(2)
            my图表类别组.排序表达式 = ob(3)
            ' The stored direction is matched against the combo items so that the property holds
            ' the item's display text.
            For k = 0 To cbsort.Items.Count - 1
                If cbsort.Items(k) = ob(4) Then
                    cbsort.SelectedIndex = k
                    my图表类别组.方向 = cbsort.Text
                End If
            Next
        Else
            ' Ascending was added first, so with no saved data the direction defaults to
            ' Ascending.
            cbsort.SelectedIndex = 0
            my图表类别组.方向 = cbsort.Text
        End If
        isVisible()
        DT = New DataTable

        Me.DataGridView1.DataSource = Nothing
        Me.DataGridView1.Columns.Clear()

        DT.Columns.Add("表达式")
        DT.Columns.Add("类型")
        DT.Columns.Add("运算符")
        DT.Columns.Add("值1")
        DT.Columns.Add("值2")
        DT.Clear()
        Dim j As Integer = 0
        Dim i As Integer = 0
        For j = 0 To sort1.Count - 1
            Me.DT.Rows.Add(1)
            Me.DT.Rows(i)("表达式") = sort1(j).item(0)
            ' Stored type and operator values are turned into combo text by finding the equal
            ' item. If none matches, the cell stays empty.
            For m = 0 To cbtype.Items.Count - 1
                If cbtype.Items(m) = sort1(j).item(1) Then
                    cbtype.SelectedIndex = m
                    Me.DT.Rows(i)("类型") = cbtype.Text
                    Exit For
                End If
            Next
            For m = 0 To cboperator.Items.Count - 1
                If cboperator.Items(m) = sort1(j).item(2) Then
                    cboperator.SelectedIndex = m
                    Me.DT.Rows(i)("运算符") = cboperator.Text
                    Exit For
                End If
            Next
            Me.DT.Rows(i)("值1") = sort1(j).item(3)
            Me.DT.Rows(i)("值2") = sort1(j).item(5)
            i = i + 1
        Next
        ' Rows can be added only through the add button, never by typing into the grid.
        Me.DT.DefaultView.AllowNew = False
        Me.DataGridView1.DataSource = Me.DT
        Me.DataGridView1.ReadOnly = True
        BtnState()

        ' With no filters, the buffer is blanked so the property grid does not show stale values.
        If Me.DataGridView1.Rows.Count > 0 Then

        Else
            my图表类别组.编辑表达式 = ""
            my图表类别组.类型 = ""
            my图表类别组.运算符 = ""
            my图表类别组.值1 = ""
            my图表类别组.值2 = ""
        End If
        PropertyGrid1.SelectedObject = my图表类别组
    End Sub


    Private Sub ComBoBoxBandingValue()
        Dim datasets As List(Of Object) = PowerbiRptModify.readDataSets(Me.report)
        Dim exp As String
        cbexpress.Items.Clear()
        cbtype.Items.Clear()
        cboperator.Items.Clear()
        exp = ""
        For i = 0 To datasets.Count - 1
            ' A dataset is a list whose item(0).item(1) is its name and whose item(1) is its field
            ' list; each field's item(0) is the field name. For fields A and B, exp becomes
            ' "=Fields!A.Value,=Fields!B.Value," and the trailing comma is trimmed below.
            If datasets(i).item(0).item(1) = datasetname1 Then
                For ii = 0 To datasets(i).item(1).count - 1
                    cbexpress.Items.Add("=Fields!" + datasets(i).item(1).item(ii).item(0) + ".Value")
                    exp = exp & ("=Fields!" + datasets(i).item(1).item(ii).item(0) + ".Value" & ",")
                Next
            End If
        Next
        If exp.Length > 0 Then exp = exp.Substring(0, exp.Length - 1)
        ' Operators are added in a fixed order that savedata relies on. Between must stay at index
        ' 0, and each shorter name such as LessThan comes before the longer name it prefixes, so
        ' FindString's prefix match lands on the exact item.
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
        cbtype.Items.Add(Microsoft.ReportingServices.RdlObjectModel.DataTypes.[String])
        cbtype.Items.Add(Microsoft.ReportingServices.RdlObjectModel.DataTypes.[Boolean])
        cbtype.Items.Add(Microsoft.ReportingServices.RdlObjectModel.DataTypes.DateTime)
        cbtype.Items.Add(Microsoft.ReportingServices.RdlObjectModel.DataTypes.[Integer])
        cbtype.Items.Add(Microsoft.ReportingServices.RdlObjectModel.DataTypes.Float)
        cbsort.Items.Add(Microsoft.ReportingServices.RdlObjectModel.SortDirections.Ascending)
        cbsort.Items.Add(Microsoft.ReportingServices.RdlObjectModel.SortDirections.Descending)

        ' The same choices are also stored as string arrays in shared GlobalClass fields.
        GlobalClass._图表设置_C列表组_方向 = Split("Ascending,Descending", ",")
        GlobalClass._图表设置筛选器_表达式 = Split(exp, ",")
        GlobalClass._图表设置筛选器_运算符 = Split("Between,In,Equal,NotEqual,LessThan,LessThanOrEqual,GreaterThan,GreaterThanOrEqual,BottomN,BottomPercent,TopN,TopPercent,Like", ",")
        GlobalClass._图表设置筛选器_类型 = Split("String,Boolean,DateTime,Integer,Float", ",")
    End Sub
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click

        ' Only the first selected row is removed, and the loop then exits because removal shifts
        ' the later indexes. Row 0 is then selected and loaded into the buffer.
        For i = 0 To Me.DataGridView1.Rows.Count - 1
            If Me.DataGridView1.Rows(i).Selected Then
                Me.DataGridView1.Rows.RemoveAt(i)
                If Me.DataGridView1.Rows.Count > 0 Then

                    Me.DataGridView1.Rows(0).Selected = True
                    PropertyValue(0)
                End If

                Exit For
            End If
        Next
        BtnState()
    End Sub


    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ' The new blank row is added to the table, and the grid is rebound so it shows the row.
        ' The row is then selected as the one being edited.
        DT = Me.DataGridView1.DataSource
        DT.Rows.Add()
        my图表类别组.编辑表达式 = ""
        my图表类别组.类型 = ""
        my图表类别组.运算符 = ""
        my图表类别组.值1 = ""
        my图表类别组.值2 = ""
        Me.DataGridView1.DataSource = Nothing
        Me.DataGridView1.DataSource = DT
        PropertyGrid1.Refresh()
        Me.DataGridView1.Rows(Me.DataGridView1.Rows.Count - 1).Selected = True
        isVisible()
        BtnState()
    End Sub
    Private Sub PropertyGrid1_PropertyValueChanged(ByVal s As Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles PropertyGrid1.PropertyValueChanged
        If e.ChangedItem.Label = "B编辑表达式" Then
            If Not my图表类别组.编辑表达式.Equals(e.OldValue) Then
            End If
        Else


        End If
        isVisible()
        ' The buffer is copied into every selected row. With no selection, the edit reaches no
        ' row.
        For i = 0 To Me.DataGridView1.Rows.Count - 1
            If Me.DataGridView1.Rows(i).Selected Then
                Me.DataGridView1.Item("表达式", i).Value = my图表类别组.编辑表达式
                Me.DataGridView1.Item("类型", i).Value = my图表类别组.类型
                Me.DataGridView1.Item("运算符", i).Value = my图表类别组.运算符
                Me.DataGridView1.Item("值1", i).Value = my图表类别组.值1
                Me.DataGridView1.Item("值2", i).Value = my图表类别组.值2
            End If

        Next
        PropertyGrid1.Refresh()
    End Sub
    Private Sub isVisible()


        ' Only Between uses a second value. Reassigning SelectedObject makes the grid rebuild its
        ' rows after the visibility change.
        If my图表类别组.运算符 = "Between" Then
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my图表类别组, "值2", True)
        Else
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my图表类别组, "值2", False)

        End If

        PropertyGrid1.SelectedObject = my图表类别组

    End Sub
    Private Sub DataGridView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseClick
        isVisible()
        For i = 0 To Me.DataGridView1.Rows.Count - 1

            ' The row of the current cell is forced to be selected before the scan. If several
            ' rows are selected, the last one loaded stays in the buffer.
            Me.DataGridView1.Rows(DataGridView1.CurrentCell.RowIndex).Selected = True
            If Me.DataGridView1.Rows(i).Selected Then
                PropertyValue(i)
                isVisible()
            End If

        Next
    End Sub
    Private Sub PropertyValue(ByVal i As Integer)
        ' ToString is called on each cell, so a cell with no value fails here.
        my图表类别组.编辑表达式 = Me.DataGridView1.Item("表达式", i).Value.ToString
        my图表类别组.运算符 = Me.DataGridView1.Item("运算符", i).Value.ToString
        my图表类别组.类型 = Me.DataGridView1.Item("类型", i).Value.ToString
        my图表类别组.值1 = Me.DataGridView1.Item("值1", i).Value.ToString
        my图表类别组.值2 = Me.DataGridView1.Item("值2", i).Value.ToString
        PropertyGrid1.Refresh()
    End Sub

    Public Sub savedata()
        Dim datast As New List(Of Object)
        For i = 0 To Me.DataGridView1.Rows.Count - 1
            Dim ds1 As New List(Of Object)
            ds1.Add(Me.DataGridView1.Item("表达式", i).Value.ToString)
            ' The stored text is mapped back to the enum item by prefix lookup. For example,
            ' "GreaterThan" finds index 6, not GreaterThanOrEqual at 7.
            cbtype.SelectedIndex = cbtype.FindString(Me.DataGridView1.Item("类型", i).Value.ToString)
            ds1.Add(cbtype.SelectedItem)
            cboperator.SelectedIndex = cboperator.FindString(Me.DataGridView1.Item("运算符", i).Value.ToString)
            ds1.Add(cboperator.SelectedItem)
            ds1.Add(Me.DataGridView1.Item("值1", i).Value.ToString)
            ' Index 4 is always empty and index 6 is padding. Value 2 goes to index 5, where Load
            ' reads it, and is kept only when the operator is at index 0 (Between).
            ds1.Add(Nothing)
            If cboperator.SelectedIndex = 0 Then
                ds1.Add(Me.DataGridView1.Item("值2", i).Value.ToString)
            Else
                ds1.Add(Nothing)
            End If
            ds1.Add(Nothing)
            datast.Add(ds1)
        Next
        ob.Clear()
        ob.Add(my图表类别组.分组级别)
        ob.Add(my图表类别组.名称)
        ob.Add(my图表类别组.分组表达式)
        ob.Add(my图表类别组.排序表达式)
        ' The direction is stored as the combo item, not its text. No entry is added if the text
        ' matches no item, which would shift the filter list to index 4.
        For i = 0 To cbsort.Items.Count - 1
            If cbsort.Items(i).ToString = my图表类别组.方向 Then
                ob.Add(cbsort.Items(i))
            End If
        Next
        ob.Add(datast)

    End Sub
    Private Sub BtnState()
        ' Remove is enabled only while at least one filter row exists.
        If Me.DataGridView1.Rows.Count > 0 Then
            Me.ToolStripButton2.Enabled = True
        Else
            Me.ToolStripButton2.Enabled = False
        End If
    End Sub

End Class
