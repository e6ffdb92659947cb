''' <summary>
''' Lets the user edit a list of name/value pairs shown as rows of a GlacialList grid. On load, each
''' entry of the list passed to the constructor becomes a row through addusefullvalue. Each row
''' holds a TextBox for the name and an rp_addvalues control for the value. On OK, ob is cleared and
''' refilled from the rows as two-item lists, so the caller's list, shared by reference, sees the
''' edits. Cancel leaves ob unchanged.
''' </summary>
Public Class rp_variable

    Public birptweb As New public_rpt.PowerbiRptWeb
    Public reportnode As New TreeNode
    Public ob As New List(Of Object)

    Public Sub New(ByVal reportnode1 As TreeNode, ByVal object1 As List(Of Object))

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        reportnode = reportnode1
        ob = object1


        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        addusefullvalue(Nothing, Nothing)
    End Sub

    Sub addusefullvalue(ByVal name As String, ByVal value As String)
        GlacialList1.ItemHeight = 35
        ' The row's label is its index when added, for example "2" for the third row; the new row
        ' is then reached as Count - 1.
        GlacialList1.Items.Add(GlacialList1.Items.Count.ToString)
        Dim ms As rp_addvalues
        Dim textbox1 As New TextBox
        textbox1.Text = name
        ms = New rp_addvalues(reportnode, value, Nothing)
        GlacialList1.Items(GlacialList1.Items.Count - 1).SubItems(0).Control = textbox1
        GlacialList1.Items(GlacialList1.Items.Count - 1).SubItems(1).Control = ms
        GlacialList1.Refresh()
    End Sub

    Private Sub rp_variable_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        For i = 0 To ob.Count - 1
            ' Each entry must be indexable by late binding, with item(0) as the name and item(1)
            ' as the value.
            addusefullvalue(ob.Item(i).item(0), ob.Item(i).item(1))
        Next
    End Sub

    Private Sub GlacialList1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GlacialList1.Click
        birptweb.selectglrow(GlacialList1, 2)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        birptweb.delglrow(GlacialList1, 0)
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        ob.Clear()
        Dim c1, c2
        Dim i As Integer
        Dim ob1 As List(Of Object)
        For i = 0 To GlacialList1.Items.Count - 1
            ob1 = New List(Of Object)
            c1 = GlacialList1.Items(i).SubItems(0).Control
            c2 = GlacialList1.Items(i).SubItems(1).Control
            ob1.Add(c1.text)
            ' The value is read from the rp_addvalues control's TextBox1, resolved at run time
            ' because c2 is untyped.
            ob1.Add(c2.TextBox1.text)
            ob.Add(ob1)
        Next
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
