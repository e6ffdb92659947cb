' Implements an expression-builder dialog that lets the user compose a report expression in
' TextBox1 by picking entries from three linked tree views. The category tree, tvtype, drives what
' tvitem lists. Those items are read from fixed child positions of the report tree passed to the
' constructor. Clicking a dataset item in tvitem shows its fields in tvdetail. Double-clicking an
' item splices a Parameters!, Fields! or Variables! reference into the text at the caret through
' insettxt, and the toolbar buttons end the dialog with OK or Cancel.
Imports public_rpt

Public Class express
    ''' <summary>
    ''' Used only to read color1 when the colour category is clicked.
    ''' </summary>
    Dim birptweb As New PowerbiRptWeb
    Public treenode As New TreeNode
    Public datasetname As String
    ''' <summary>
    ''' The tree is expected to hold parameters as its first child, datasets as its third, and the
    ''' variable list below the fifth child, which the click handlers navigate by position. The
    ''' dataset name picks which dataset's fields the field category shows.
    ''' </summary>
    Public Sub New(ByVal treenode1 As System.Windows.Forms.TreeNode, ByVal value As String, ByVal datasetname1 As String)
        InitializeComponent()
        treenode = treenode1
        TextBox1.Text = value
        datasetname = datasetname1
    End Sub
    Private Sub express_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Clearing first keeps repeated loads from duplicating the five categories
            ' (parameters, fields, dataset, variables, colour), which later handlers match by
            ' their exact text.
            tvtype.Nodes.Clear()
            Dim type_param As New TreeNode
            Dim type_fileds As New TreeNode
            Dim type_dataset As New TreeNode
            Dim type_variables As New TreeNode
            Dim type_color As New TreeNode
            type_param.Text = "参数"
            type_fileds.Text = "字段"
            type_dataset.Text = "数据集"
            type_variables.Text = "变量"
            type_color.Text = "颜色"
            tvtype.Nodes.Add(type_param)
            tvtype.Nodes.Add(type_fileds)
            tvtype.Nodes.Add(type_dataset)
            tvtype.Nodes.Add(type_variables)
            tvtype.Nodes.Add(type_color)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "温馨提示！")
        End Try
    End Sub

    Private Sub tvtype_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub tvtype_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvtype.AfterSelect
    End Sub

    Private Sub tvtype_NodeMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvtype.NodeMouseClick
        Try
            tvtype.SelectedNode = e.Node
            ' Both lower trees are emptied so that no details from a previous category remain.
            tvitem.Nodes.Clear()
            tvdetail.Nodes.Clear()
            If tvtype.SelectedNode.Text = "参数" Then
                For Each node1 As TreeNode In treenode.FirstNode.Nodes
                    Dim node As New TreeNode
                    node.Text = node1.Text
                    ' Tag marks the item kind; the item click and double-click handlers branch on
                    ' it.
                    node.Tag = "参数"
                    tvitem.Nodes.Add(node)
                Next
            ElseIf tvtype.SelectedNode.Text = "数据集" Then
                For Each node1 As TreeNode In treenode.FirstNode.NextNode.NextNode.Nodes
                    Dim node As New TreeNode
                    node.Text = node1.Text
                    ' Dataset items keep the source node as Tag so that an item click can list its
                    ' child fields in tvdetail.
                    node.Tag = node1
                    tvitem.Nodes.Add(node)
                Next
            ElseIf tvtype.SelectedNode.Text = "变量" Then
                Dim node_variable As TreeNode
                ' Walks to the fifth child's second child, whose Tag holds a list of rows; element
                ' 0 of each row is used as the variable name.
                node_variable = treenode.FirstNode.NextNode.NextNode.NextNode.NextNode.FirstNode.NextNode
                Dim item As List(Of Object) = node_variable.Tag
                Dim i As Integer
                For i = 0 To item.Count - 1
                    Dim node As New TreeNode
                    node.Text = item(i).item(0)
                    node.Tag = "变量"
                    tvitem.Nodes.Add(node)
                Next

            ElseIf tvtype.SelectedNode.Text = "字段" Then
                For Each node1 As TreeNode In treenode.FirstNode.NextNode.NextNode.Nodes
                    ' Only the dataset matching the name given to the constructor contributes
                    ' fields.
                    If node1.Text = datasetname Then
                        For Each node2 As TreeNode In node1.Nodes
                            Dim node As New TreeNode
                            node.Text = node2.Text
                            node.Tag = "字段"
                            tvitem.Nodes.Add(node)
                        Next
                    End If
                Next
            ElseIf tvtype.SelectedNode.Text = "颜色" Then
                Dim col As String = birptweb.color1.Name
                ' Colour is inserted immediately as a quoted string, with no item list. A name
                ' such as "ffff0000" (opaque alpha prefix) becomes "#ff0000", while other names
                ' are quoted unchanged.
                If col <> "0" Then
                    If col.ToLower.Length = 8 And col.ToLower.Substring(0, 2) = "ff" Then
                        col = "#" & col.ToLower.Substring(2)
                    End If
                    TextBox1.Text = insettxt("""" & col & """")
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "温馨提示！")
        End Try
    End Sub

    Private Sub tvitem_NodeMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvitem.NodeMouseClick
        Try
            tvitem.SelectedNode = e.Node
            tvdetail.Nodes.Clear()
            ' Only dataset items, whose Tag is a node, reach the loop; for them tvdetail shows the
            ' dataset's child node texts.
            If Not tvitem.SelectedNode.Tag Is "参数" And Not tvitem.SelectedNode.Tag Is "字段" And Not tvitem.SelectedNode.Tag Is "变量" Then
                For Each node As TreeNode In tvitem.SelectedNode.Tag.nodes
                    tvdetail.Nodes.Add(node.Text)
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "温馨提示！")
        End Try
    End Sub

    Private Sub tvitem_NodeMouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvitem.NodeMouseDoubleClick
        Try
            ' Dataset items match none of the branches, so double-clicking them inserts nothing.
            If tvitem.SelectedNode.Tag Is "参数" Then
                TextBox1.Text = insettxt("Parameters!" & tvitem.SelectedNode.Text & ".Value")
            ElseIf tvitem.SelectedNode.Tag Is "字段" Then
                TextBox1.Text = insettxt("Fields!" & tvitem.SelectedNode.Text & ".Value")
            ElseIf tvitem.SelectedNode.Tag Is "变量" Then
                TextBox1.Text = insettxt("Variables!" & tvitem.SelectedNode.Text & ".Value")
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "温馨提示！")
        End Try
    End Sub

    Private Sub tvdetail_NodeMouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvdetail.NodeMouseDoubleClick
        Try
            ' Entries here come from a dataset's children, so they are always inserted as field
            ' references.
            TextBox1.Text = insettxt("Fields!" & tvdetail.SelectedNode.Text & ".Value")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "温馨提示！")
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the current selection in TextBox1 with txt3 and returns the new text, leaving the
    ''' caller to assign it. Example: text "abc" with start 1 and length 1 plus txt3 "X" yields
    ''' "aXc". With the caret at 0, the empty prefix becomes "=", so inserting "X" into "" yields
    ''' "=X".
    ''' </summary>
    Function insettxt(ByVal txt3 As String)
        Dim returntxt As String = TextBox1.Text
        Dim i As Integer = TextBox1.SelectionStart
        Dim j As Integer = TextBox1.SelectionLength
        Dim txt1 As String = returntxt.Substring(0, i)
        ' The suffix starts after the selection and takes the remaining length, total minus prefix
        ' minus selection.
        Dim txt2 As String = returntxt.Substring(i + j, returntxt.Length - txt1.Length - j)
        Dim sb As New Text.StringBuilder
        If txt1 = "" Then txt1 = "="
        sb.Append(txt1)
        sb.Append(txt3)
        sb.Append(txt2)
        returntxt = sb.ToString
        Return returntxt
    End Function


    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub tvitem_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvitem.AfterSelect
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ' Setting DialogResult closes the form when it is shown modally and reports OK to the
        ' caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

  
End Class
