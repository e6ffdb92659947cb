' A value box with an expression button, used by rp_variable and rp_modify_parameters, like
' its siblings rp_addcbvalues and 014's rp_addcolumnsvalues.
Public Class rp_addvalues
    Inherits UserControl
    Public txt As String
    Public treenode As New TreeNode
    Public biform As New PowerbiPublicForm
    Public dataset As String
    Public WithEvents TextBox1 As New TextBox With {.Location = New Point(9, 5), .Size = New Size(150, 20)}
    Public WithEvents Button1 As New Button With {.Location = New Point(168, 5), .Size = New Size(40, 21), .Text = "编辑"}

    Public Sub New(ByVal treenode1 As TreeNode, ByVal value As String, ByVal dataset1 As String)
        Size = New Size(222, 30)
        Controls.Add(TextBox1) : Controls.Add(Button1)
        txt = value
        TextBox1.Text = txt
        treenode = treenode1
        dataset = dataset1
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        biform.showvalue(TextBox1, treenode, dataset)
    End Sub
End Class
