' A label cell of rp_modify_chart and rp_modify_gaugepanel, holding the label's value expression
' (TextBox1) and its drill-through list (listobject, [x, y, reportPath, name1, value1, ...]) edited
' with addaction1.
Public Class gauge_label_action
    Inherits UserControl
    Public reportnode As TreeNode
    ''' <summary>
    ''' This list itself, not a copy, is handed to addaction1, and no placeholder entries are added
    ''' in front of it.
    ''' </summary>
    Public listobject As List(Of Object)
    Public dataset As String
    Public biform As New PowerbiPublicForm
    Public WithEvents TextBox1 As New TextBox With {.Location = New Point(3, 5), .Size = New Size(150, 20)}
    Public WithEvents Button1 As New Button With {.Location = New Point(158, 5), .Size = New Size(40, 21), .Text = "编辑"}
    Public WithEvents Button2 As New Button With {.Location = New Point(202, 5), .Size = New Size(40, 21), .Text = "操作"}

    Public Sub New(ByVal reportnode1 As TreeNode, ByVal listobject1 As List(Of Object), ByVal text1 As String, ByVal dataset1 As String)
        Size = New Size(250, 30)
        Controls.Add(TextBox1) : Controls.Add(Button1) : Controls.Add(Button2)
        reportnode = reportnode1
        listobject = listobject1
        TextBox1.Text = text1
        dataset = dataset1
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        ' The text box is passed in so that the expression editor works directly on the label's
        ' value text.
        biform.showvalue(TextBox1, reportnode, dataset)
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Dim a As New addaction1(PowerbiRptModify.public_rs2005, PowerbiRptModify.public_rs2010, listobject, reportnode, dataset)
        ' Only OK swaps in the dialog's list. Any other result keeps the current reference.
        If a.ShowDialog() = DialogResult.OK Then listobject = a.ob
    End Sub
End Class
