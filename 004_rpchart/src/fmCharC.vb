' Dialog that edits chart category groups, with one ucCharC control per group, each on its own
' tab. The caller passes a flat list holding six entries per group, plus a parallel list of tab
' captions. Load slices the flat list into six-entry chunks, one chunk per control. Toolbar
' buttons add a numbered group at the next level or remove the selected tab. OK flattens every
' control's entries back into the same list in tab order.
Imports public_rpt.PowerbiRptWeb
Public Class fmCharC
    Public ob As New List(Of Object)
    Public biform As New PowerbiPublicForm
    Public reportnode As New TreeNode
    Public modify_object As Object
    Public dataset As String
    Public birptweb As New public_rpt.PowerbiRptWeb
    Private mychart_object1 As Object
    Private mygrouplist As Object
    Public Sub New(ByVal modify_object1 As Object, ByVal obj As Object, ByVal grouplist As Object, ByVal reportnode1 As System.Windows.Forms.TreeNode, ByVal dataset1 As String)

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        ob = obj
        reportnode = reportnode1
        dataset = dataset1
        modify_object = modify_object1
        mygrouplist = grouplist
        ' Load runs here and again on the form's Load event; clearing the tabs first keeps the
        ' second run from duplicating them.
        fmCharC_Load(Nothing, Nothing)
    End Sub

    Private Sub fmCharC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        tabgroup.TabPages.Clear()
        Dim b1 As Integer
        ' ob.Count / 6 is floating-point division, so ob should hold a multiple of six entries:
        ' with 12 entries b1 runs from 0 to 1, and the second group takes indices 6 through 11.
        For b1 = 0 To ob.Count / 6 - 1
            Dim t1 As New List(Of Object)
            t1.Add(ob(b1 * 6))
            t1.Add(ob(b1 * 6 + 1))
            t1.Add(ob(b1 * 6 + 2))
            t1.Add(ob(b1 * 6 + 3))
            t1.Add(ob(b1 * 6 + 4))
            t1.Add(ob(b1 * 6 + 5))
            Dim bcontrol As New ucCharC(modify_object, t1, reportnode, dataset)
            ' The tab caption comes from grouplist at the same index, so grouplist needs at least
            ' one item per six-entry group.
            birptweb.loadobject(tabgroup, bcontrol, mygrouplist.Item(b1), Nothing)
        Next
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        Dim obname As String = birptweb.generateobname(public_rpt.PowerbiRptModify.public_chartname, 4)
        ' + is evaluated before &, so with three tabs open the name ends in _CategoryGroup4.
        obname = obname & "_CategoryGroup" & tabgroup.TabCount + 1
        Dim bcontrol As New ucCharC(modify_object, Nothing, reportnode, dataset)
        bcontrol.my图表类别组.名称 = obname
        ' The new group's level is one past the current tab count, so with two groups open the
        ' added one gets level 3.
        bcontrol.my图表类别组.分组级别 = tabgroup.TabPages.Count + 1
        birptweb.loadobject(tabgroup, bcontrol, obname, Nothing)
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        If tabgroup.TabCount > 0 Then
            If Not tabgroup.SelectedTab Is Nothing Then
                tabgroup.Controls.Remove(tabgroup.SelectedTab)
            End If
        End If
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ' ob is the caller's list, so OK rewrites it in place, while Cancel leaves it unchanged.
        ob.Clear()
        For Each a As TabPage In tabgroup.TabPages
            Dim mycontrol As ucCharC = a.Controls(0)
            mycontrol.savedata()
            ' Entries are appended flat rather than as one list per tab, reproducing the layout
            ' that Load slices into chunks of six.
            For M1 As Integer = 0 To mycontrol.ob.Count - 1
                ob.Add(mycontrol.ob(M1))
            Next
        Next
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
