' Lets the user edit a table's filter conditions in a read-only grid next to a property grid. The
' constructor receives the filter list and the dataset name, then runs the load routine. That
' routine fills the expression, type and operator choices from the report's datasets and copies
' each filter entry into a DataTable. Selecting a row copies its values into the ucFilter object
' shown in the property grid, and edits there are written back to the selected rows. savedata
' rebuilds the filter list from the grid.
Imports public_rpt
Imports Microsoft.ReportingServices.RdlObjectModel
Imports System.Windows.Forms
Imports System.Drawing
Imports System.ComponentModel
Imports System.Security.Permissions

Public Class ucTableix_filter
#Region "数据声明"
    Public object1
    Public birptweb As PowerbiRptWeb = New PowerbiRptWeb
    Public biform As New PowerbiPublicForm
    Public node As New TreeNode
    Public reportnode As New TreeNode
    Public modify_object1
    Public tablix_object1
    Public tablixname1 As String
    Public datasetname1 As String
    Public report As New Report
    ''' <summary>
    ''' Single editing object shared by every row: PropertyValue loads a row into it and
    ''' PropertyValueChanged copies it back to the selected rows.
    ''' </summary>
    Dim my筛选器 As New ucFilter
    Dim DT As DataTable
    Dim myReadOnlyPropertyGridProperties As New ReadOnlyPropertyGridProperties
    ''' <summary>
    ''' Filled in step with cbexpress, so index j holds the data type of the j-th field expression.
    ''' </summary>
    Public fieldtype As New List(Of Object)
    Dim list1 As New List(Of Object)
#End Region


#Region "主要数据加载"
    Sub New(ByVal modify_object As Object, ByVal tablix_object As Object, ByVal ob As Object, ByVal tablixname As String, Optional ByVal datasetname As String = Nothing)
        InitializeComponent()
        ' These fields must be set before the load call below, because loading reads the report's
        ' datasets and filters them by datasetname1.
        report = modify_object.report
        modify_object1 = modify_object
        tablix_object1 = tablix_object
        object1 = ob
        tablixname1 = tablixname
        datasetname1 = datasetname
        reportnode = modify_object.reportnode
        Me.ucTableix_filter_Load(sender:=Nothing, e:=Nothing)
    End Sub
    '预加载
    Private Sub ucTableix_filter_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            '加载类型，运算符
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
            ' Each entry of object1 is read by position: 0 is the expression, 1 the type, 2 the
            ' operator, 3 the first value and 5 the second value.
            For i As Integer = 0 To object1.count - 1
                DT.Rows.Add(1)
                DT.Rows(i)("表达式") = object1.item(i).item(0)
                For j = 0 To cbtype.Items.Count - 1
                    ' The stored type is matched against the combo entries, and the combo's text
                    ' is written to the row. If nothing matches, the cell stays empty.
                    If cbtype.Items(j) = object1.item(i).item(1) Then
                        cbtype.SelectedIndex = j
                        DT.Rows(i)("类型") = cbtype.Text
                        Exit For
                    End If
                Next j

                For j = 0 To cboperator.Items.Count - 1
                    If cboperator.Items(j) = object1.item(i).item(2) Then
                        cboperator.SelectedIndex = j
                        DT.Rows(i)("运算符") = cboperator.Text
                        Exit For
                    End If
                Next j

                DT.Rows(i)("值1") = object1.item(i).item(3)
                DT.Rows(i)("值2") = object1.item(i).item(5)
            Next i
            DataGridView1.DataSource = DT
            ' Rows can only change through the property grid and the toolbar buttons.
            DataGridView1.ReadOnly = True '表格只读
            If DataGridView1.Rows.Count > 0 Then
                DataGridView1.Rows(0).Selected = True
                PropertyValue(0)
            Else
                ' With no filters, the editor is blanked so the property grid shows empty fields.
                my筛选器.编辑表达式 = ""
                my筛选器.类型 = ""
                my筛选器.运算符 = ""
                my筛选器.值1 = ""
                my筛选器.值2 = ""
            End If
            BtnState()
            PropertyGrid1.SelectedObject = my筛选器
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
#End Region

#Region "修改汇总、计算数据"
    '汇总数据  
    Public Sub savedata()
        ' The list is cleared in place rather than replaced, so whoever passed object1 in sees the
        ' rebuilt entries. Grid column indexes 0 to 4 follow the DataTable column order set in the
        ' load routine.
        object1.clear()
        list1 = New List(Of Object)
        For i = 0 To DataGridView1.Rows.Count - 1
            list1 = New List(Of Object)
            list1.Add(DataGridView1.Item(0, i).Value.ToString)
            list1.Add(DataGridView1.Item(1, i).Value.ToString)
            list1.Add(DataGridView1.Item(2, i).Value.ToString)
            list1.Add(DataGridView1.Item(3, i).Value.ToString)
            ' Slots 4 and 6 are left as Nothing, so each entry has seven items.
            list1.Add(Nothing)
            list1.Add(DataGridView1.Item(4, i).Value.ToString)
            list1.Add(Nothing)
            object1.add(list1)
        Next i
    End Sub
#End Region

#Region "界面函数"
    '筛选管理-删除
    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        ' Only the first selected row is removed. Selection then moves to row 0 so the property
        ' grid keeps showing an existing row.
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
        Next i
        BtnState()
    End Sub
    '筛选管理-添加
    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        '数据表添加一行
        DT = DataGridView1.DataSource
        ' The new row starts with empty values. Rebinding the grid makes it show the row, which is
        ' then selected, so the next property edit fills it in.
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
        BtnState()
    End Sub
    '修改表达式-筛选管理器-添加筛选列表
    Private Sub PropertyGrid1_PropertyValueChanged(ByVal s As Object, ByVal e As PropertyValueChangedEventArgs) Handles PropertyGrid1.PropertyValueChanged
        isVisible()
        '更新数据表格选中行
        For i = 0 To DataGridView1.Rows.Count - 1
            ' All five properties are written to every selected row, not just the one that was
            ' changed.
            If DataGridView1.Rows(i).Selected Then
                DataGridView1.Item("表达式", i).Value = my筛选器.编辑表达式
                DataGridView1.Item("类型", i).Value = my筛选器.类型
                DataGridView1.Item("运算符", i).Value = my筛选器.运算符
                DataGridView1.Item("值1", i).Value = my筛选器.值1
                DataGridView1.Item("值2", i).Value = my筛选器.值2
            End If
        Next i
        PropertyGrid1.Refresh()
    End Sub
    ' 切换  值2隐藏、默认  
    Private Sub isVisible()
        ' 值2 is shown only for the Between operator. savedata still stores whatever 值2 holds for
        ' other operators.
        If my筛选器.运算符 = "Between" Then
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my筛选器, "值2", True)
        Else
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my筛选器, "值2", False)
        End If
        PropertyGrid1.SelectedObject = my筛选器
    End Sub
    '数据表格MouseClick事件    
    Private Sub DataGridView1_MouseClick(sender As Object, e As MouseEventArgs) Handles DataGridView1.MouseClick
        isVisible()
        For i = 0 To DataGridView1.Rows.Count - 1
            ' The clicked cell's row is forced to be selected. If several rows are selected, the
            ' property grid ends up showing the last one.
            DataGridView1.Rows(DataGridView1.CurrentCell.RowIndex).Selected = True
            If DataGridView1.Rows(i).Selected Then
                PropertyValue(i)
                isVisible()  '切换  值2隐藏、默认  
            End If
        Next i
    End Sub
#End Region

#Region "自定义过程"
    '移动行更新 
    Private Sub PropertyValue(ByVal i As Integer)
        ' Empty cells hold DBNull, whose ToString is an empty string, so a new row loads as
        ' blanks.
        my筛选器.编辑表达式 = DataGridView1.Item("表达式", i).Value.ToString
        my筛选器.运算符 = DataGridView1.Item("运算符", i).Value.ToString
        my筛选器.类型 = DataGridView1.Item("类型", i).Value.ToString
        my筛选器.值1 = DataGridView1.Item("值1", i).Value.ToString
        my筛选器.值2 = DataGridView1.Item("值2", i).Value.ToString
        PropertyGrid1.Refresh()
    End Sub

    '加载表达式、类型，运算符
    Private Sub ComBoBoxBandingValue()
        Dim ds1 As List(Of Object) = PowerbiRptModify.readDataSets(report)
        fieldtype.Clear()
        '字段表达式
        cbexpress.Items.Clear()
        '类型
        cbtype.Items.Clear()
        '运算符
        cboperator.Items.Clear()
        Dim express1 As String = ""
        '筛选器-获取数据集对应的表达式
        For i = 0 To ds1.Count - 1
            ' In each dataset entry, item(0).item(1) holds the dataset name and item(1) holds the
            ' fields. In each field, item(0) is the name and item(2) is the type.
            If ds1.Item(i).item(0).item(1) = datasetname1 Then
                For j As Integer = 0 To ds1.Item(i).item(1).count - 1
                    cbexpress.Items.Add("=Fields!" + ds1.Item(i).item(1).item(j).item(0) + ".Value")
                    fieldtype.Add(ds1.Item(i).item(1).item(j).item(2))
                    ' Expressions are joined with commas for the shared list. For example, fields
                    ' A and B give "=Fields!A.Value,=Fields!B.Value," before the trailing comma is
                    ' trimmed.
                    express1 &= "=Fields!" + ds1.Item(i).item(1).item(j).item(0) + ".Value" & ","
                Next j
            End If
        Next i
        If express1.Length > 0 Then express1 = express1.Substring(0, express1.Length - 1)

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

        cbtype.Items.Add(DataTypes.[String])
        cbtype.Items.Add(DataTypes.[Boolean])
        cbtype.Items.Add(DataTypes.[DateTime])
        cbtype.Items.Add(DataTypes.[Integer])
        cbtype.Items.Add(DataTypes.[Float])

        ' The same choices are also stored as string arrays in shared GlobalClass fields. The
        ' operator and type texts are typed here by hand, so they must be kept matching the enum
        ' items added above.
        GlobalClass._筛选器_表达式 = Split(express1, ",")
        GlobalClass._筛选器_运算符 = Split("Between,In,Equal,NotEqual,LessThan,LessThanOrEqual,GreaterThan,GreaterThanOrEqual,BottomN,BottomPercent,TopN,TopPercent,Like", ",")
        GlobalClass._筛选器_类型 = Split("String,Boolean,DateTime,Integer,Float", ",")
    End Sub
    '按钮修改状态
    Private Sub BtnState()
        ' Delete is disabled when there are no rows, since it would have nothing to remove.
        If DataGridView1.Rows.Count > 0 Then
            ToolStripButton2.Enabled = True
        Else
            ToolStripButton2.Enabled = False
        End If
    End Sub
#End Region

    Private Sub ToolStripButton4_Click(sender As Object, e As EventArgs) Handles ToolStripButton4.Click
        ' Closes the editor by taking its host container out of that container's parent. It does
        ' not call savedata.
        Me.Parent.Parent.Controls.Remove(Me.Parent)
    End Sub
End Class
