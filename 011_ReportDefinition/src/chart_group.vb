' One category or series group of a chart, as rp_modify_chart shows it and 009's
' getchartgroup/savechartgroup read and write it. ob = [level, name, group expression,
' sort expression, sort direction, filters].
Public Class chart_group
    Inherits UserControl
    Public modify_object As Object
    Public owner As Object
    ''' <summary>
    ''' savedata replaces ob with a new list rather than changing it in place, so anything that must
    ''' see the saved values has to read this field again after savedata.
    ''' </summary>
    Public ob As List(Of Object)
    Public treenode As TreeNode
    Public reportnode As TreeNode
    Public dataset As String
    Public biform As New PowerbiPublicForm
    ''' <summary>
    ''' The level is shown but cannot be edited. On save it goes through Val, so a non-number
    ''' becomes 0.
    ''' </summary>
    Public tblevel As New TextBox With {.Enabled = False}
    Public tbgroupname As New TextBox
    Private tbgroup As New TextBox, tbsort As New TextBox
    Private cbdirection As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Private filter As tablix_filter

    Public Sub New(ByVal modify_object1 As Object, ByVal owner1 As Object, ByVal ob1 As List(Of Object), ByVal treenode1 As TreeNode, ByVal reportnode1 As TreeNode, ByVal dataset1 As String)
        modify_object = modify_object1 : owner = owner1 : ob = ob1 : treenode = treenode1 : reportnode = reportnode1 : dataset = dataset1
        Size = New Size(420, 330)
        ' On load, ob(4) is used as a list index, while on save the enum's integer value is
        ' stored. The direction therefore survives a round trip only while each enum value equals
        ' its position in this list.
        cbdirection.Items.Add(Microsoft.ReportingServices.RdlObjectModel.SortDirections.Ascending)
        cbdirection.Items.Add(Microsoft.ReportingServices.RdlObjectModel.SortDirections.Descending)
        cbdirection.SelectedIndex = 0
        Dim y As Integer = 5
        ' Each row is [caption, control], and rows are placed 28 pixels apart at y = 5, 33, 61, 89
        ' and 117. The filter control then starts at y = 145.
        For Each r In New Object() {New Object() {"分组级别", tblevel}, New Object() {"名称", tbgroupname}, New Object() {"分组表达式", tbgroup}, New Object() {"排序表达式", tbsort}, New Object() {"方向", cbdirection}}
            Controls.Add(New Label With {.Text = r(0), .Location = New Point(5, y + 3), .AutoSize = True})
            Dim c As Control = r(1)
            c.Location = New Point(80, y) : c.Width = 240
            Controls.Add(c)
            If c Is tbgroup OrElse c Is tbsort Then
                ' The button's Tag holds its own text box, so the shared lambda opens the
                ' expression editor on the right one.
                Dim b As New Button With {.Text = "编辑", .Location = New Point(325, y), .Size = New Size(40, 21), .Tag = c}
                AddHandler b.Click, Sub(s, e) biform.showvalue(s.Tag, reportnode, dataset)
                Controls.Add(b)
            End If
            y += 28
        Next
        Dim filters As New List(Of Object)
        ' If ob is Nothing or has fewer than six entries, every field stays empty and the filter
        ' list starts empty.
        If ob IsNot Nothing AndAlso ob.Count >= 6 Then
            tblevel.Text = ob(0) : tbgroupname.Text = ob(1) : tbgroup.Text = ob(2) : tbsort.Text = ob(3)
            ' A Nothing direction keeps index 0, which is Ascending.
            If ob(4) IsNot Nothing Then cbdirection.SelectedIndex = CInt(ob(4))
            If ob(5) IsNot Nothing Then filters = ob(5)
        End If
        filter = New tablix_filter(modify_object, owner, filters, Nothing, dataset)
        filter.ToolStrip3.Visible = False
        filter.Location = New Point(5, y) : filter.Width = 410
        Controls.Add(filter)
    End Sub

    Public Sub savedata()
        ' The filter control saves first so that filter.object1 holds the current filters before
        ' it is placed into ob(5).
        filter.savedata()
        ob = New List(Of Object) From {CInt(Val(tblevel.Text)), tbgroupname.Text, tbgroup.Text, tbsort.Text, CInt(cbdirection.SelectedItem), filter.object1}
    End Sub
End Class
