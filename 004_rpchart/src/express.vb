' A modal expression-builder dialog: tvtype lists five source categories, clicking one fills
' tvitem from the report tree given to the constructor, and clicking a dataset item lists its
' fields in tvdetail. Double-clicks build Parameters!, Fields! or Variables! references, and the
' color category takes a color from the report web helper. All of these pass through insettxt,
' which splices the text into TextBox1 at the caret. The toolbar buttons end the dialog with OK or
' Cancel.
Imports System.Windows.Forms
Public Class express
    Dim birptweb As New public_rpt.PowerbiRptWeb
    Public treenode As New Windows.Forms.TreeNode
    Public datasetname As String
    ''' <summary>
    ''' treenode1 is the report tree, read by child position; value seeds the expression box;
    ''' datasetname picks the dataset whose children appear under the field category.
    ''' </summary>
    Public Sub New(ByVal treenode1 As Windows.Forms.TreeNode, ByVal value As String, ByVal datasetname1 As String)
        InitializeComponent()
        Me.treenode = treenode1
        Me.TextBox1.Text = value
        datasetname = datasetname1
    End Sub
    Private Sub express_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' The click handlers match these exact captions, so renaming one here means renaming
            ' it there too.
            tvtype.Nodes.Clear()
            Dim tvitem1 As New Windows.Forms.TreeNode
            Dim tvitem2 As New Windows.Forms.TreeNode
            Dim tvitem3 As New Windows.Forms.TreeNode
            Dim tvitem4 As New Windows.Forms.TreeNode
            Dim tvitem5 As New Windows.Forms.TreeNode
            tvitem1.Text = "参数"
            tvitem2.Text = "字段"
            tvitem3.Text = "数据集"
            tvitem4.Text = "变量"
            tvitem5.Text = "颜色"
            tvtype.Nodes.Add(tvitem1)
            tvtype.Nodes.Add(tvitem2)
            tvtype.Nodes.Add(tvitem3)
            tvtype.Nodes.Add(tvitem4)
            tvtype.Nodes.Add(tvitem5)
        Catch ex As Exception
            MsgBox(ex.Message, vbInformation, "温馨提示！")
        End Try
    End Sub
    Private Sub tvtype_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub tvtype_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvtype.AfterSelect
    End Sub

    Private Sub tvtype_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvtype.NodeMouseClick
        Try
            ' Selection is set explicitly, and both lower lists are cleared so items from the
            ' previous category do not remain.
            Me.tvtype.SelectedNode = e.Node
            tvitem.Nodes.Clear()
            tvdetail.Nodes.Clear()

            If Me.tvtype.SelectedNode.Text = "参数" Then

                For Each item As TreeNode In treenode.FirstNode.Nodes
                    Dim item1 As New Windows.Forms.TreeNode
                    item1.Text = item.Text
                    ' The string tag marks parameter items for the double-click handler.
                    item1.Tag = "参数"
                    Me.tvitem.Nodes.Add(item1)
                Next
            ElseIf Me.tvtype.SelectedNode.Text = "数据集" Then
                For Each item As TreeNode In treenode.FirstNode.NextNode.NextNode.Nodes
                    Dim item1 As New Windows.Forms.TreeNode
                    item1.Text = item.Text
                    ' The tag holds the source dataset node so a later click can list its fields.
                    item1.Tag = item
                    Me.tvitem.Nodes.Add(item1)
                Next
            ElseIf Me.tvtype.SelectedNode.Text = "变量" Then
                Dim item As TreeNode
                ' The variable list sits in the Tag of a fixed-position node as a list of
                ' indexable entries, with item(0) taken as the variable name.
                item = Me.treenode.FirstNode.NextNode.NextNode.NextNode.NextNode.FirstNode.NextNode
                Dim ca As List(Of Object)
                ca = item.Tag
                For i As Integer = 0 To ca.Count - 1
                    Dim item1 As New Windows.Forms.TreeNode
                    item1.Text = ca.Item(i).item(0)
                    item1.Tag = "变量"
                    Me.tvitem.Nodes.Add(item1)
                Next
            ElseIf Me.tvtype.SelectedNode.Text = "字段" Then
                For Each item As TreeNode In treenode.FirstNode.NextNode.NextNode.Nodes
                    ' Only the dataset whose caption equals datasetname contributes; if none
                    ' matches, the list stays empty.
                    If item.Text = datasetname Then
                        For Each titem As TreeNode In item.Nodes
                            Dim item1 As New Windows.Forms.TreeNode
                            item1.Text = titem.Text
                            item1.Tag = "字段"
                            Me.tvitem.Nodes.Add(item1)
                        Next
                    End If
                Next
            ElseIf Me.tvtype.SelectedNode.Text = "颜色" Then
                Dim basecolor As System.Drawing.Color
                basecolor = birptweb.color1()
                Dim basecolorstr As String
                basecolorstr = basecolor.Name

                ' Color.Name gives hex ARGB for colors built from values, e.g. ffff0000; the
                ' leading opaque ff is dropped and # added, giving #ff0000. A name such as Red
                ' passes through unchanged. The quotes make it a literal.
                If basecolorstr <> "0" Then
                    If basecolorstr.ToLower().Length = 8 And basecolorstr.ToLower().Substring(0, 2) = "ff" Then
                        basecolorstr = "#" + basecolorstr.ToLower.Substring(2)
                    End If
                    Me.TextBox1.Text = insettxt("""" + basecolorstr + """")

                End If

            End If
        Catch ex As Exception
            MsgBox(ex.Message, vbInformation, "温馨提示！")
        End Try

    End Sub

    Private Sub tvitem_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvitem.NodeMouseClick
        Try
            Me.tvitem.SelectedNode = e.Node
            Me.tvdetail.Nodes.Clear()
            ' Only dataset items carry a TreeNode tag; their source node's children are shown in
            ' tvdetail.
            If Me.tvitem.SelectedNode.Tag IsNot "参数" And Me.tvitem.SelectedNode.Tag IsNot "字段" And Me.tvitem.SelectedNode.Tag IsNot "变量" Then
                For Each item As TreeNode In Me.tvitem.SelectedNode.Tag.nodes
                    Me.tvdetail.Nodes.Add(item.Text)
                Next
            End If

        Catch ex As Exception
            MsgBox(ex.Message, vbInformation, "温馨提示！")
        End Try
    End Sub
    Private Sub tvitem_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvitem.NodeMouseDoubleClick
        Try


            ' Relies on SelectedNode set by the single-click handler, which fires first. Dataset
            ' items match no tag here, so double-clicking one inserts nothing.
            If Me.tvitem.SelectedNode.Tag Is "参数" Then
                Me.TextBox1.Text = insettxt("Parameters!" + Me.tvitem.SelectedNode.Text + ".Value")
            ElseIf Me.tvitem.SelectedNode.Tag Is "字段" Then
                Me.TextBox1.Text = insettxt("Fields!" + Me.tvitem.SelectedNode.Text + ".Value")
            ElseIf Me.tvitem.SelectedNode.Tag Is "变量" Then
                Me.TextBox1.Text = insettxt("Variables!" + Me.tvitem.SelectedNode.Text + ".Value")
            End If
        Catch ex As Exception
            MsgBox(ex.Message, vbInformation, "温馨提示！")
        End Try
    End Sub

    Private Sub tvdetail_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvdetail.NodeMouseDoubleClick
        Try
            ' Entries here are field names of the clicked dataset.
            Me.TextBox1.Text = insettxt("Fields!" + Me.tvdetail.SelectedNode.Text + ".Value")
        Catch ex As Exception
            MsgBox(ex.Message, vbInformation, "温馨提示！")
        End Try
    End Sub
    

    ''' <summary>
    ''' Returns the box text with the current selection replaced by txt3, or txt3 inserted at the
    ''' caret when nothing is selected. Example: text =A+B, SelectionStart 2, SelectionLength 1
    ''' gives prefix =A and a suffix of length 4-2-1=1, B, so the result is =A + txt3 + B. With the
    ''' caret at 0 the empty prefix becomes =, so the expression starts with an equals sign.
    ''' </summary>
    Function insettxt(ByVal txt3 As String)
        Dim prefix As String
        Dim suffix As String
        Dim hhread As Integer
        Dim length As Integer
        prefix = Me.TextBox1.Text
        hhread = Me.TextBox1.SelectionStart
        length = Me.TextBox1.SelectionLength
        prefix = prefix.Substring(0, hhread)
        suffix = Me.TextBox1.Text.Substring(hhread + length, Me.TextBox1.Text.Length - prefix.Length - length)
        Dim sf As New Text.StringBuilder
        If prefix = "" Then prefix = "="
        sf.Append(prefix)
        sf.Append(txt3)
        sf.Append(suffix)
        prefix = sf.ToString()
        Return prefix
    End Function

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub tvitem_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvitem.AfterSelect

    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ' Setting DialogResult closes a modally shown form and reports OK to its caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
