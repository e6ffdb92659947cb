' One value series of a chart, as rp_modify_chart shows it and 009's chart reader/writer
' read and write it. ob = [name, Y expression, tooltip, legend text, action list].
Public Class chart_value
    Inherits UserControl
    ''' <summary>
    ''' Only stored here; nothing in this control reads it.
    ''' </summary>
    Public modify_object As Object
    ''' <summary>
    ''' savedata replaces this with a new list, so a reference taken before saving keeps the old
    ''' values.
    ''' </summary>
    Public ob As List(Of Object)
    Public treenode As TreeNode
    Public reportnode As TreeNode
    Public dataset As String
    Public biform As New PowerbiPublicForm
    Public valuename As New TextBox
    Private tbvalue As New TextBox, tbtip As New TextBox, tblegend As New TextBox
    ''' <summary>
    ''' Starts empty and is replaced by ob(4) when loading, or by the dialog's result when OK is
    ''' pressed.
    ''' </summary>
    Private action As New List(Of Object)

    Public Sub New(ByVal modify_object1 As Object, ByVal ob1 As List(Of Object), ByVal treenode1 As TreeNode, ByVal reportnode1 As TreeNode, ByVal dataset1 As String)
        modify_object = modify_object1 : ob = ob1 : treenode = treenode1 : reportnode = reportnode1 : dataset = dataset1
        Size = New Size(420, 160)
        Dim y As Integer = 5
        For Each r In New Object() {New Object() {"名称", valuename}, New Object() {"值", tbvalue}, New Object() {"提示", tbtip}, New Object() {"图例名称", tblegend}}
            Controls.Add(New Label With {.Text = r(0), .Location = New Point(5, y + 3), .AutoSize = True})
            Dim t As TextBox = r(1)
            t.Location = New Point(80, y) : t.Width = 240
            Controls.Add(t)
            ' Only the name box is plain text. The value, tooltip and legend boxes each get an 编辑
            ' button for the expression editor.
            If t IsNot valuename Then
                Dim b As New Button With {.Text = "编辑", .Location = New Point(325, y), .Size = New Size(40, 21), .Tag = t}
                AddHandler b.Click, Sub(s, e) biform.showvalue(s.Tag, reportnode, dataset)
                Controls.Add(b)
            End If
            ' The rows land at y = 5, 33, 61 and 89, which puts the 操作 button at y = 117.
            y += 28
        Next
        Dim ba As New Button With {.Text = "操作", .Location = New Point(80, y), .Size = New Size(60, 23)}
        AddHandler ba.Click, AddressOf action_Click
        Controls.Add(ba)
        ' If ob is Nothing or has fewer than five entries, the boxes stay empty and action stays
        ' an empty list.
        If ob IsNot Nothing AndAlso ob.Count >= 5 Then
            valuename.Text = ob(0) : tbvalue.Text = ob(1) : tbtip.Text = ob(2) : tblegend.Text = ob(3)
            If ob(4) IsNot Nothing Then action = ob(4)
        End If
    End Sub

    Private Sub action_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Working on a copy keeps the placeholder entries out of action, which changes only when
        ' OK is pressed.
        Dim l As New List(Of Object)(action)
        ' In a single-line If both inserts are conditional. An empty list becomes [Nothing,
        ' Nothing], and [x] becomes [Nothing, Nothing, x].
        If l.Count < 2 Then l.Insert(0, Nothing) : l.Insert(0, Nothing)
        Dim a As New addaction1(PowerbiRptModify.public_rs2005, PowerbiRptModify.public_rs2010, l, reportnode, dataset)
        If a.ShowDialog() = DialogResult.OK Then action = a.ob
    End Sub

    Public Sub savedata()
        ' An empty legend is stored as Nothing, while empty name, value and tooltip text is kept
        ' as "".
        ob = New List(Of Object) From {valuename.Text, tbvalue.Text, tbtip.Text, If(tblegend.Text = "", Nothing, tblegend.Text), action}
    End Sub
End Class
