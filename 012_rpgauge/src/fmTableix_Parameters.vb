' Edits a list of name/value parameter pairs in a modal dialog. The pairs come from object1, whose
' first three items are kept as a header and whose remaining items alternate name, value. Load
' copies the pairs into a two-column DataTable bound to a read-only grid. Selecting a row copies
' it into my参数属性, which the PropertyGrid shows, and PropertyGrid edits are written back to the
' selected rows. OK rebuilds object1 from the header plus the grid rows.
Imports System.Windows.Forms
Imports Microsoft.ReportingServices.RdlObjectModel

Public Class fmTableix_Parameters
    ''' <summary>
    ''' Laid out as three header items followed by alternating parameter name and value, so pair k
    ''' sits at indexes 2k+3 and 2k+4.
    ''' </summary>
    Public object1 As Object
    Public birptweb As New public_rpt.PowerbiRptWeb
    Public biform As New PowerbiPublicForm
    Public node As New TreeNode
    Public reportnode As New TreeNode
    Public modify_object1 As Object
    Public tablix_object1 As Object
    Public tablixname1 As String
    Public datasetname1 As String '数据集
    Public report As New Microsoft.ReportingServices.RdlObjectModel.Report
    ''' <summary>
    ''' Holds the single row being edited in PropertyGrid1; its values are copied to and from the
    ''' grid, never bound to it directly.
    ''' </summary>
    Private my参数属性 As New classTableix_Parameters()
    Private DT As DataTable
    Private myReadOnlyPropertyGridProperties As ReadOnlyPropertyGridProperties = New ReadOnlyPropertyGridProperties()

    ''' <summary>
    ''' Used as the loop counter in Load because that loop has no Dim of its own.
    ''' </summary>
    Private i As Integer = 0

    Public Sub New(ByVal modify_object As Object, ByVal tablix_object As Object, ByVal ob As Object)
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        report = modify_object.report
        modify_object1 = modify_object
        tablix_object1 = tablix_object
        object1 = ob
        reportnode = modify_object.reportnode
        ' Called directly so the table and grid are filled during construction; because it also
        ' handles MyBase.Load, it runs again when the form is shown, recreating DT from object1.
        fmTableix_Parameters_Load(Nothing, Nothing)
    End Sub

    Private Sub fmTableix_Parameters_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' These are shared members of classTableix_Parameters, so they apply to every instance
            ' of that class.
            classTableix_Parameters.datasetname = tablix_object1.item(0).item(2)                    '获得所选的数据集
            classTableix_Parameters.treenode = reportnode

            ComBoBoxBandingValue()                                                                  '绑定控件数据
            DT = New System.Data.DataTable                                                          ' 创建一个DataTable.
            DT.Columns.Add("参数名")
            DT.Columns.Add("值")
            If object1.Count > 2 Then
                ' With Count = 7 the bound is (7-3)/2-1 = 1, so i runs 0 and 1 and reads items 3,4
                ' then 5,6.
                For i = 0 To (object1.Count - 3) / 2 - 1
                    addprvalue(object1.Item(i * 2 + 3), object1.Item(i * 2 + 4), i)
                Next
            End If


            DataGridView1.DataSource = DT
            DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            If DataGridView1.Rows.Count > 0 Then
                DataGridView1.Rows(0).Selected = True
                PropertyValue(0)
            End If
            DataGridView1.ReadOnly = True
            Me.PropertyGrid1.SelectedObject = my参数属性
        Catch ex As Exception
            MessageBox.Show("详细信息:" & ex.Message & "", "提示!")
        End Try
    End Sub

    '在DT添加行
    Public Sub addprvalue(ByVal name As String, ByVal value As String, ByVal i As Integer)
        ' Relies on rows being added in order to an empty table, so that row i is the one just
        ' added.
        DT.Rows.Add()
        DT.Rows(i).Item("参数名") = name
        DT.Rows(i).Item("值") = value
    End Sub

    '在属性窗口显示DataGridView1的一行属性.
    Private Sub PropertyValue(ByVal i As Integer)
        my参数属性.参数名 = DataGridView1.Item("参数名", i).Value.ToString
        my参数属性.编辑值 = DataGridView1.Item("值", i).Value.ToString
        PropertyGrid1.Refresh()
    End Sub

    Private Sub ComBoBoxBandingValue()

        Dim list1 As List(Of Object) = public_rpt.PowerbiRptModify.readDataSets(report)
        cbo_Value.Items.Clear()
        Dim List_Str_字段 As String = ""
        For i As Integer = 0 To list1.Count - 1
            ' Each dataset entry holds its field list at item(1), and each field's name at
            ' item(0).
            For ii As Integer = 0 To list1(i).item(1).count - 1
                cbo_Value.Items.Add("=Fields!" + list1(i).item(1).item(ii).item(0) + ".Value")
                List_Str_字段 &= "=Fields!" + list1(i).item(1).item(ii).item(0) + ".Value" & ","
            Next
        Next
        If List_Str_字段.Length > 0 Then
            ' Drops the trailing comma before the list is split into the shared array of
            ' "=Fields!name.Value" choices.
            List_Str_字段 = List_Str_字段.Substring(0, List_Str_字段.Length - 1)
            GlobalClass._参数属性_值 = Split(List_Str_字段, ",")
        End If

    End Sub

    '修改DataGridView1的一行值
    Private Sub PropertyGrid1_PropertyValueChanged(ByVal s As System.Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles PropertyGrid1.PropertyValueChanged
        ' Every selected row receives the same edited name and value.
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1.Rows(i).Selected Then
                DataGridView1.Item("参数名", i).Value = my参数属性.参数名
                DataGridView1.Item("值", i).Value = my参数属性.编辑值
            End If
        Next
        PropertyGrid1.Refresh()
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        '添加
        DT = DataGridView1.DataSource
        DT.Rows.Add()
        my参数属性.参数名 = ""
        my参数属性.编辑值 = ""
        ' The grid is unbound and rebound to DT so that it shows the new empty row.
        DataGridView1.DataSource = Nothing
        DataGridView1.DataSource = DT
        PropertyGrid1.Refresh()
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Selected = True
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        '删除
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1.Rows(i).Selected Then
                ' Removing a row shrinks the collection, but the loop bound was fixed at the
                ' start, so Exit For is needed to stop it from indexing past the end.
                DataGridView1.Rows.RemoveAt(i)
                If DataGridView1.Rows.Count > 0 Then
                    DataGridView1.Rows(0).Selected = True
                    PropertyValue(0)
                End If
                Exit For
            End If
        Next
    End Sub

    Private Sub DataGridView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseClick
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            ' Marks the clicked cell's row as selected on each pass, so PropertyValue runs for
            ' every selected row and the last one wins the PropertyGrid.
            DataGridView1.Rows((DataGridView1.CurrentCell.RowIndex)).Selected = True
            If DataGridView1.Rows(i).Selected Then
                PropertyValue(i)
            End If
        Next
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        Dim list As New List(Of Object)
        ' When object1 has no header, nothing is added, and object1 becomes an empty list.
        If object1.count > 2 Then

            list.Add(object1.item(0))
            list.Add(object1.item(1))
            list.Add(object1.item(2))
            For i As Integer = 0 To DataGridView1.Rows.Count - 1
                list.Add(DataGridView1.Item("参数名", i).Value.ToString)
                list.Add(DataGridView1.Item("值", i).Value.ToString)
            Next
        End If
        ' Replaces the public object1 with a new list, not the same list changed in place, and
        ' then closes the dialog with OK.
        object1 = list
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

End Class
