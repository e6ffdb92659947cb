' A dialog that takes a tree node, a starting text and a dataset name, shows the text in a combo
' box, and on button click hands all three to the shared form's showvalue.
Imports System.Windows.Forms

Public Class rp_addcbvalues
    Public txt As String
    Public treenode As New TreeNode
    Public birptweb As New public_rpt.PowerbiRptWeb
    Public biform As New PowerbiPublicForm
    Public dataset As String
    Public Sub New(ByVal treenode1 As TreeNode, ByVal value As String, ByVal dataset1 As String)

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        txt = value
        ComboBox1.Text = txt
        treenode = treenode1
        dataset = dataset1
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The combo box goes along with any text the user typed, plus the node and dataset stored
        ' by the constructor.
        biform.showvalue(ComboBox1, treenode, dataset)
    End Sub

    Private Sub rp_addcbvalues_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ComboBox1.Text = txt
    End Sub
End Class
