' The drill-through (action) dialog of a gauge or text box, opened by TableOperationEditor and laid
' out like 004's fmTableix_LableName. ob = [x, y, reportPath, name1, value1, ...];
' object1 holds the result after OK.
Public Class fmTableix_LableNameCS
    Inherits Form
    ''' <summary>
    ''' object1 starts as the ob passed in, and btok replaces it with the rebuilt list. A caller
    ''' should read it only after DialogResult.OK.
    ''' </summary>
    Public object1 As Object
    Private modify_object1 As Object
    ''' <summary>
    ''' my定义 is the object the property grid edits. Its 参数名 and 编辑值 are also copied to and from the
    ''' selected grid row.
    ''' </summary>
    Private my定义 As New classfmTableix_LableNameCS
    Private WithEvents PropertyGrid1 As New PropertyGrid With {.Dock = DockStyle.Top, .Height = 200}
    Private WithEvents DataGridView1 As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False}
    Private WithEvents ToolStrip1 As New ToolStrip
    Private WithEvents btadd As New ToolStripButton("增加"), btdel As New ToolStripButton("删除"), btok As New ToolStripButton("确定"), btcancel As New ToolStripButton("退出")

    Public Sub New(modify_object As Object, tablix_object As Object, ob As Object, datasetname As String)
        Text = "操作"
        modify_object1 = modify_object
        object1 = ob
        my定义.modify_object = modify_object
        my定义.ob = ob
        my定义.datasetname = datasetname
        ToolStrip1.Items.AddRange(New ToolStripItem() {btok, btadd, btdel, btcancel})
        DataGridView1.Columns.Add("参数名", "参数名")
        DataGridView1.Columns.Add("值", "值")
        Controls.Add(DataGridView1) : Controls.Add(PropertyGrid1) : Controls.Add(ToolStrip1)
        ' An ob with more than two items is taken as an existing drill-through: item 2 is the
        ' target report, and the name/value pairs start at item 3.
        If ob IsNot Nothing AndAlso ob.Count > 2 Then
            my定义.转到报表 = True
            my定义.指定报表 = ob.Item(2)
            ' The shared GlobalClass._参数 is filled from getparemeterarray for the target report
            ' and the designer's report path, for the property grid's editors to read.
            GlobalClass._参数 = PowerbiPublicForm.getparemeterarray(ob.Item(2), modify_object.reportpath)
            ' The loop visits i = 3, 5, ... up to Count - 2. Count 7 gives the pairs (3,4) and
            ' (5,6). With Count 6 only the pair (3,4) is read, and item 5 is ignored.
            For i As Integer = 3 To ob.Count - 2 Step 2
                DataGridView1.Rows.Add(ob.Item(i), ob.Item(i + 1))
            Next
        End If
        PropertyGrid1.SelectedObject = my定义
    End Sub

    Private Sub DataGridView1_Click(sender As Object, e As EventArgs) Handles DataGridView1.Click
        ' The "" & prefix turns an empty cell into "" instead of Nothing.
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub
        my定义.参数名 = "" & DataGridView1.CurrentRow.Cells(0).Value
        my定义.编辑值 = "" & DataGridView1.CurrentRow.Cells(1).Value
        PropertyGrid1.Refresh()
    End Sub

    Private Sub PropertyGrid1_PropertyValueChanged(s As Object, e As PropertyValueChangedEventArgs) Handles PropertyGrid1.PropertyValueChanged
        ' This writes back on any property change, including 指定报表, so the current row always
        ' mirrors 参数名 and 编辑值.
        If DataGridView1.CurrentRow IsNot Nothing Then
            DataGridView1.CurrentRow.Cells(0).Value = my定义.参数名
            DataGridView1.CurrentRow.Cells(1).Value = my定义.编辑值
        End If
    End Sub

    Private Sub btadd_Click(sender As Object, e As EventArgs) Handles btadd.Click
        ' The new row becomes current, but 参数名 and 编辑值 keep the previous row's values until the
        ' grid is clicked.
        DataGridView1.Rows.Add("", "")
        DataGridView1.CurrentCell = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0)
    End Sub

    Private Sub btdel_Click(sender As Object, e As EventArgs) Handles btdel.Click
        If DataGridView1.CurrentRow IsNot Nothing Then DataGridView1.Rows.Remove(DataGridView1.CurrentRow)
    End Sub

    Private Sub btcancel_Click(sender As Object, e As EventArgs) Handles btcancel.Click
        ' DialogResult is not set here, so object1 keeps its value.
        Close()
    End Sub

    Private Sub btok_Click(sender As Object, e As EventArgs) Handles btok.Click
        ' With 转到报表 on, the result has the form [x, y, report, name1, value1, ...]. x and y are
        ' copied from the old object1 when it has more than two items, and are Nothing otherwise.
        ' For example, [10, 20, "/r", "p", "v"] with one row p/v yields the same shape, with the
        ' values turned to strings. With 转到报表 off, the result is an empty list.
        Dim l As New List(Of Object)
        If my定义.转到报表 Then
            If object1 IsNot Nothing AndAlso object1.Count > 2 Then l.Add(object1.Item(0)) : l.Add(object1.Item(1)) Else l.Add(Nothing) : l.Add(Nothing)
            l.Add(my定义.指定报表)
            For Each r As DataGridViewRow In DataGridView1.Rows
                l.Add("" & r.Cells(0).Value) : l.Add("" & r.Cells(1).Value)
            Next
        End If
        object1 = l
        ' Setting DialogResult closes the modal dialog.
        DialogResult = DialogResult.OK
    End Sub
End Class
