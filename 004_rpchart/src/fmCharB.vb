' Dialog that edits a list of chart value-area entries, with one ucCharB control per entry, each
' on its own tab. The constructor stores the caller's list, report node and dataset name, then
' builds the tabs. Toolbar buttons add or remove tabs. OK has each tab's control save its data,
' gathers every tab's entry back into the list, and closes with DialogResult.OK.
Imports public_rpt.PowerbiRptWeb
Public Class fmCharB
    Public ob As New List(Of Object)
    Public biform As New PowerbiPublicForm
    Public reportnode As New TreeNode
    Public modify_object As Object
    Public dataset As String
    Public birptweb As New public_rpt.PowerbiRptWeb
    Public Sub New(ByVal modify_object1 As Object, ByVal listob As Object, ByVal reportnode1 As System.Windows.Forms.TreeNode, ByVal dataset1 As String)

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        ob = listob
        reportnode = modify_object1.reportnode
        dataset = dataset1
        modify_object = modify_object1
        ' Load is called here and runs again on the form's Load event when it is shown; clearing
        ' the tabs first keeps that second run from duplicating them.
        fmCharB_Load(Nothing, Nothing)
    End Sub

    Private Sub fmCharB_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        tabgroup.TabPages.Clear()
        Dim b As Integer
        For b = 0 To ob.Count - 1
            Dim bcontrol As New ucCharB(modify_object, ob(b), reportnode, dataset)
            bcontrol.modify_object = modify_object
            ' The entry's first item is passed as both name arguments of loadobject, so every
            ' entry in ob must expose item(0).
            birptweb.loadobject(tabgroup, bcontrol, ob(b).item(0), ob(b).item(0))
        Next
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        Dim obname As String = birptweb.generateobname(public_rpt.PowerbiRptModify.public_chartname, 4)
        ' & binds looser than +, so the tab count is incremented before concatenation: with two
        ' tabs open the name ends in _CharDate3.
        obname = obname & "_CharDate" & tabgroup.TabCount + 1
        ' No existing entry is passed here; the new control receives only the generated name and
        ' the shared modify_object.
        Dim bcontrol As New ucCharB(modify_object, Nothing, reportnode, dataset)
        bcontrol.my图表值区域.名称 = obname
        bcontrol.modify_object = modify_object
        birptweb.loadobject(tabgroup, bcontrol, obname, obname)
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        If tabgroup.TabCount > 0 Then
            If Not tabgroup.SelectedTab Is Nothing Then
                tabgroup.Controls.Remove(tabgroup.SelectedTab)
            End If
        End If
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ' ob refers to the same list the caller passed, so clearing and refilling it updates the
        ' caller's list in place, in tab order.
        ob.Clear()
        For Each a As TabPage In tabgroup.TabPages
            ' Each tab is expected to hold its ucCharB as its first control; savedata is called
            ' before that control's ob is read.
            Dim mycontrol As ucCharB = a.Controls(0)
            mycontrol.savedata()
            ob.Add(mycontrol.ob)
        Next
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ' Cancel never touches ob, so the caller's list keeps its original contents.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
