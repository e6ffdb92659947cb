' Edits a report's list of filters in a dialog, where each filter is a seven-slot list of
' expression, data type, operator, first value, an empty slot, second value and a final empty
' slot. The constructor takes the report, tree node and dataset name from the caller and builds
' the grid at once. The field, type and operator combo boxes are filled before rows load, so each
' entry's type and operator can be matched against them. The read-only grid shows one row per
' filter, and the selected row is edited through a ucFilter object in the PropertyGrid. OK turns
' the rows back into seven-slot lists.
Imports Microsoft.ReportingServices.RdlObjectModel
Imports System.Drawing.Drawing2D

Public Class fmTableix_filter
    ''' <summary>
    ''' Filter entries from the caller, read by the load routine; OK replaces it with filterlist.
    ''' </summary>
    Public object1
    Public birptweb As New public_rpt.PowerbiRptWeb
    Public biform As New PowerbiPublicForm
    Public node As TreeNode = New TreeNode
    Public reportnode As TreeNode = New TreeNode
    Public modify_object1, tablix_object1
    Public tablixname1, datasetname1 As String
    Public report As New Report
    ''' <summary>
    ''' Holds the values of the selected row; the PropertyGrid edits this object and isVisible
    ''' toggles its 值2 property.
    ''' </summary>
    Dim my筛选器 As New ucFilter
    ''' <summary>
    ''' Table bound to the grid; the add button takes it back from DataSource, so rows added there
    ''' go into the same table.
    ''' </summary>
    Dim DT As DataTable
    Dim myReadOnlyPropertyGridProperties As New ReadOnlyPropertyGridProperties

#Region "全局返回变量"
    ''' <summary>
    ''' Result list; OK appends one seven-slot entry to it for each grid row.
    ''' </summary>
    Public filterlist As New List(Of Object)
#End Region
#Region "全局变量"
    ''' <summary>
    ''' Data types of the dataset's fields, in the same order as the cbexpress items.
    ''' </summary>
    Public fieldtype As New List(Of Object)
#End Region
    Dim list1 As New List(Of Object)

    Sub New(ByVal modify_object As Object, ByVal tablix_object As Object, ByVal ob As Object, ByVal tablixname As String, Optional ByVal datasetname As String = Nothing)
        InitializeComponent()
        Me.report = modify_object.report
        Me.modify_object1 = modify_object
        Me.tablix_object1 = tablix_object
        Me.object1 = ob
        Me.tablixname1 = tablixname
        ' With no tablix name the dataset name comes from the optional argument; otherwise it is
        ' read from slot 2 of the tablix object's first entry.
        If tablixname Is Nothing Then
            Me.datasetname1 = datasetname
        Else
            Me.datasetname1 = Me.tablix_object1.ob.item(0).item(2)
        End If
        Me.reportnode = modify_object.reportnode
        ' Builds the grid now, so the form has rows before it is shown; the Load event runs the
        ' same routine again when the form opens.
        fmTableix_filter_Load(Nothing, Nothing)

    End Sub

#Region "打开窗体到表中获取数据"

    Private Sub fmTableix_filter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            ' Set through the ucFilter type name rather than through my筛选器, before the combo boxes
            ' are filled.
            ucFilter.treenode = reportnode
            ucFilter.datasetname = datasetname1
            ' The combo boxes must be filled first, because the loop below matches each entry's
            ' type and operator against their items.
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
            For i As Integer = 0 To Me.object1.count - 1
                DT.Rows.Add(1)
                DT.Rows(i)("表达式") = Me.object1.item(i).item(0)
                For j As Integer = 0 To Me.cbtype.Items.Count - 1
                    ' The type is compared with each combo item by equality, and the combo's Text
                    ' is stored, so the grid holds the display name; with no match the cell stays
                    ' empty.
                    If Me.cbtype.Items(j) = Me.object1.item(i).item(1) Then
                        cbtype.SelectedIndex = j
                        DT.Rows(i)("类型") = cbtype.Text
                        Exit For
                    End If
                Next
                For j As Integer = 0 To Me.cboperator.Items.Count - 1
                    If cboperator.Items(j) = Me.object1.item(i).item(2) Then
                        cboperator.SelectedIndex = j
                        DT.Rows(i)("运算符") = cboperator.Text
                        Exit For
                    End If
                Next
                ' Slot 3 holds the first value and slot 5 the second; slot 4 is skipped.
                DT.Rows(i)("值1") = Me.object1.item(i).item(3)
                DT.Rows(i)("值2") = Me.object1.item(i).item(5)
            Next

            DataGridView1.DataSource = DT
            DataGridView1.ReadOnly = True
            If DataGridView1.Rows.Count > 0 Then
                DataGridView1.Rows(0).Selected = True
                ' Loads the first row into my筛选器 so the PropertyGrid opens on it.
                PropertyValue(0)
            Else
                my筛选器.编辑表达式 = ""
                my筛选器.类型 = ""
                my筛选器.运算符 = ""
                my筛选器.值1 = ""
                my筛选器.值2 = ""

            End If
            PropertyGrid1.SelectedObject = my筛选器
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Sub savedata()
        ' Rebuilds object1 from the grid in the same seven-slot layout with slots 4 and 6 empty;
        ' every slot taken from the grid is stored as a string.
        Me.object1.clear()
        list1 = New List(Of Object)
        For i = 0 To DataGridView1.Rows.Count - 1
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

#End Region


#Region "删除按钮"
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        Dim i As Integer
        ' Only the first selected row is removed. Row 0 is then selected and loaded into the
        ' PropertyGrid, or the loop ends if the grid is now empty.
        For i = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1.Rows(i).Selected Then
                DataGridView1.Rows.RemoveAt(i)
                If DataGridView1.Rows.Count <= 0 Then
                    Exit For
                End If
                DataGridView1.Rows(0).Selected = True
                PropertyValue(0)
                Exit For
            End If
        Next
    End Sub
#End Region
#Region "添加按钮"
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        DT = DataGridView1.DataSource
        ' The new row's cells are empty, so my筛选器 is blanked to match; rebinding makes the grid
        ' show the row before the last row is selected.
        DT.Rows.Add()
        my筛选器.编辑表达式 = ""
        my筛选器.类型 = ""
        my筛选器.运算符 = ""
        my筛选器.值1 = ""
        my筛选器.值2 = ""
        DataGridView1.DataSource = Nothing
        DataGridView1.DataSource = DT
        PropertyGrid1.Refresh()
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Selected = True
        isVisible()
    End Sub
#End Region
#Region "设置属性框的值改变之后，更新DataGridView"
    Private Sub PropertyGrid1_PropertyValueChanged(ByVal s As Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles PropertyGrid1.PropertyValueChanged
        isVisible()
        Dim i As Integer
        ' Copies all five properties into every selected row, so the grid follows the PropertyGrid
        ' even though the grid itself is read-only.
        For i = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1.Rows(i).Selected Then
                DataGridView1("表达式", i).Value = my筛选器.编辑表达式
                DataGridView1("类型", i).Value = my筛选器.类型
                DataGridView1("运算符", i).Value = my筛选器.运算符
                DataGridView1("值1", i).Value = my筛选器.值1
                DataGridView1("值2", i).Value = my筛选器.值2
            End If

        Next
        PropertyGrid1.Refresh()
    End Sub
#End Region

#Region "运算符如果是Between，可以输入两个值，运算符是其他如In，只能输入一个值，需要设置第二个值不可见"
    Private Sub isVisible()
        ' Only Between takes two values, so for any other operator 值2 is hidden; reassigning
        ' SelectedObject makes the PropertyGrid redraw with the new visibility.
        If my筛选器.运算符 = "Between" Then
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my筛选器, "值2", True)
        Else
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my筛选器, "值2", False)
        End If
        PropertyGrid1.SelectedObject = my筛选器
    End Sub
#End Region
#Region "点击DataGridView时将数据显示到PropertyGrid中"
    Private Sub DataGridView1_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseClick
        ' This call uses the operator of the previously loaded row; the call after PropertyValue
        ' applies the clicked row's operator.
        isVisible()
        Dim i As Integer
        For i = 0 To DataGridView1.Rows.Count - 1

            ' Each pass reselects the row of the current cell, so that row passes the test and is
            ' loaded.
            DataGridView1.Rows(DataGridView1.CurrentCell.RowIndex).Selected = True
            If DataGridView1.Rows(i).Selected Then
                PropertyValue(i)
                isVisible()
            End If

        Next
    End Sub
    ''' <summary>
    ''' Reads the five cells of row i into my筛选器; an empty cell gives an empty string.
    ''' </summary>
    Private Sub PropertyValue(ByVal i As Integer)
        my筛选器.编辑表达式 = DataGridView1.Item("表达式", i).Value.ToString
        my筛选器.运算符 = DataGridView1.Item("运算符", i).Value.ToString
        my筛选器.类型 = DataGridView1.Item("类型", i).Value.ToString
        my筛选器.值1 = DataGridView1.Item("值1", i).Value.ToString
        my筛选器.值2 = DataGridView1.Item("值2", i).Value.ToString
        PropertyGrid1.Refresh()
    End Sub
#End Region
#Region "给ComboBox 赋值"
    Private Sub ComBoBoxBandingValue()
        ' Each dataset entry holds its name at item(0).item(1) and its fields at item(1); a
        ' field's item(0) is its name and item(2) its type.
        Dim readset = public_rpt.PowerbiRptModify.readDataSets(report)
        Dim i, j As Integer
        fieldtype.Clear()
        cbexpress.Items.Clear()
        cbtype.Items.Clear()
        cboperator.Items.Clear()
        Dim str As String = ""
        For i = 0 To readset.Count - 1
            ' A field named A becomes "=Fields!A.Value". Fields A and B give
            ' "=Fields!A.Value,=Fields!B.Value" before the split. With no matching dataset, the
            ' shared expression list is cleared.
            If readset.item(i).item(0).item(1) = datasetname1 Then
                For j = 0 To readset.item(i).item(1).count - 1
                    cbexpress.Items.Add("=Fields!" + readset.item(i).item(1).item(j).item(0) + ".Value")
                    fieldtype.Add(readset.item(i).item(1).item(j).item(2))
                    str &= "=Fields!" + readset.item(i).item(1).item(j).item(0) + ".Value" & ","
                Next
            End If
        Next
        If str.Length > 0 Then
            str = str.Substring(0, str.Length - 1)
            GlobalClass._筛选器_表达式 = Split(str, ",")
        Else
            GlobalClass._筛选器_表达式 = New String() {}
        End If

        ' Between must stay first, because the OK button treats SelectedIndex 0 as Between when
        ' deciding whether to keep the second value.
        cboperator.Items.Add(Operators.Between)
        cboperator.Items.Add(Operators.In)
        cboperator.Items.Add(Operators.Equal)
        cboperator.Items.Add(Operators.NotEqual)
        cboperator.Items.Add(Operators.LessThan)
        cboperator.Items.Add(Operators.LessThanOrEqual)
        cboperator.Items.Add(Operators.GreaterThan)
        cboperator.Items.Add(Operators.GreaterThanOrEqual)
        cboperator.Items.Add(Operators.BottomN)
        cboperator.Items.Add(Operators.BottomPercent)
        cboperator.Items.Add(Operators.TopN)
        cboperator.Items.Add(Operators.TopPercent)
        cboperator.Items.Add(Operators.Like)
        ' The GlobalClass string arrays list the same operators and types in the same order as the
        ' combo boxes.
        GlobalClass._筛选器_运算符 = Split("Between,In,Equal,NotEqual,LessThan,LessThanOrEqual,GreaterThan,GreaterThanOrEqual,BottomN,BottomPercent,TopN,TopPercent,Like", ",")

        cbtype.Items.Add(DataTypes.String)
        cbtype.Items.Add(DataTypes.Boolean)
        cbtype.Items.Add(DataTypes.DateTime)
        cbtype.Items.Add(DataTypes.Integer)
        cbtype.Items.Add(DataTypes.Float)
        GlobalClass._筛选器_类型 = Split("String,Boolean,DateTime,Integer,Float", ",")
        ' FindString matches by prefix and returns the first hit. LessThan finds index 4 before
        ' LessThanOrEqual at 5, and text with no match gives -1, which clears the selection.
        cbexpress.SelectedIndex = cbexpress.FindString(my筛选器.编辑表达式)
        cbtype.SelectedIndex = cbtype.FindString(my筛选器.类型)
        cboperator.SelectedIndex = cboperator.FindString(my筛选器.运算符)
    End Sub
#End Region

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        ' Setting DialogResult closes a modal dialog; object1 and filterlist are left unchanged.
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        ' Type and operator pass through the combo boxes, so the entry stores their items rather
        ' than the grid text. For example, GreaterThan gives index 6, so 值2 becomes Nothing, while
        ' Between gives index 0 and keeps it.
        For i = 0 To DataGridView1.Rows.Count - 1
            Dim lists As New List(Of Object)
            lists.Add(DataGridView1.Item("表达式", i).Value.ToString)
            cbtype.SelectedIndex = cbtype.FindString(DataGridView1.Item("类型", i).Value.ToString)
            lists.Add(cbtype.SelectedItem)
            cboperator.SelectedIndex = cboperator.FindString(DataGridView1.Item("运算符", i).Value.ToString)
            lists.Add(cboperator.SelectedItem)
            lists.Add(DataGridView1.Item("值1", i).Value.ToString)
            lists.Add(Nothing)
            If cboperator.SelectedIndex = 0 Then
                lists.Add(DataGridView1.Item("值2", i).Value.ToString)
            Else
                lists.Add(Nothing)
            End If
            lists.Add(Nothing)
            filterlist.Add(lists)
        Next
        ' The caller reads the result through object1 or filterlist after DialogResult OK closes
        ' the dialog.
        Me.object1 = filterlist

        Me.DialogResult = DialogResult.OK
    End Sub
End Class
