' Edits the row or column groups of one tablix in a report definition, using a tree and a tab
' strip of editor forms. The load handler builds the tree from the tablix description in ob. Each
' node's Tag holds the slice of ob that the button handlers and editors act on. Each button
' handler passes modify_object.report and the tablix name to PowerbiRptModify, then in its Finally
' block reloads ob from the report through refresstablix and rebuilds the tree. This order keeps
' node Tags current after every edit, including failed ones.
Imports public_rpt
Imports public_rpt.ReportService2005
Imports public_rpt.ReportService2010
Imports Microsoft.ReportingServices.RdlObjectModel
Public Class fmRowColumnRegion
    ''' <summary>
    ''' Description of the edited tablix, replaced by refresstablix after each edit. item(0).item(1)
    ''' is the tablix name matched against Tablix.Name, item(4) the row regions and item(5) the
    ''' column regions. Each region is a flat list read in triples.
    ''' </summary>
    Public ob
    Public birptweb As New PowerbiRptWeb
    Public node As New TreeNode
    Public reportnode As New TreeNode
    Public rs As ReportingService2005
    Public rs10 As ReportingService2010
    ''' <summary>
    ''' Carries the working report in .report, plus .reportnode and .reportpath. Edits write a new
    ''' report back here so later refreshes read it.
    ''' </summary>
    Public modify_object
    Sub New(ByVal modify_object1 As Object, ByVal listob As Object, ByVal treenode As TreeNode, ByVal reportnode1 As TreeNode, ByVal PropertiesName As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        ob = listob
        node = treenode
        reportnode = modify_object1.reportnode
        ' node is overwritten here, so it ends up holding the same node as reportnode. That is the
        ' value groupdefinition receives from this form.
        node = reportnode
        modify_object = modify_object1
    End Sub

    Sub fmRowGroupRegion_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'treeview绑定
        Try
            ' Clearing first lets the button handlers call this again with Nothing arguments to
            ' rebuild the tree from a refreshed ob.
            TreeView1.Nodes.Clear()
            Dim rowtemnode As New TreeNode
            Dim rowtemnode1 As New TreeNode
            Dim coltemnode1 As New TreeNode
            Dim coltemnode As New TreeNode
            Dim rownodeone As New TreeNode
            Dim colnodeone As New TreeNode
            ' Both roots are built, and one is dropped at the end according to myPageName. Node
            ' depth is fixed: region root at level 0, numbered line at level 1, triple at level 2,
            ' and "详细信息"/"分组信息" at level 3. The select and double-click handlers depend on these
            ' levels.
            birptweb.addtreechild(TreeView1, rownodeone, "行组区域", "rows", 0)
            birptweb.addtreechild(TreeView1, colnodeone, "列组区域", "columns", 0)
            For i As Integer = 0 To ob.item(4).count - 1
                Dim rownode1 As New TreeNode
                birptweb.addtreechild(rownodeone, rownode1, "行" & i + 1, ob.item(4).item(i), 0)
                ' Walks the region list three items at a time. For example, a count of 6 gives j =
                ' 0 and 1, reading items 0–2 and then 3–5.
                For j As Integer = 0 To ob.item(4).item(i).count / 3 - 1
                    Dim rownode As New TreeNode
                    Dim rowgrouplist As New List(Of Object)
                    ' The three-item list becomes the Tag of the level 2 node and of its level 3
                    ' children. Handlers later read item(0) as the group member collection and
                    ' item(2) as the key for the detail editor.
                    rowgrouplist.Add(ob.item(4).item(i).item(j * 3))
                    rowgrouplist.Add(ob.item(4).item(i).item(j * 3 + 1))
                    rowgrouplist.Add(ob.item(4).item(i).item(j * 3 + 2))
                    birptweb.addtreechild(rownode1, rownode, "列" & ob.item(4).item(i).item(j * 3).item(0), rowgrouplist, 0)
                    Dim rowmembernode As New TreeNode
                    Dim rowmemnode As New TreeNode
                    ' A "分组信息" child is added only when the first item of the triple has more than
                    ' one entry. AfterSelect applies the same test, so the delete-total button
                    ' shows only where this node exists.
                    If ob.item(4).item(i).item(j * 3).count > 1 Then
                        birptweb.addtreechild(rownode, rowmemnode, "详细信息", rowgrouplist, 15)
                        birptweb.addtreechild(rownode, rowmembernode, "分组信息", rowgrouplist, 15)
                    Else
                        birptweb.addtreechild(rownode, rowmemnode, "详细信息", rowgrouplist, 15)
                    End If
                Next
            Next
            ' Same construction for column regions, with the "行"/"列" labels swapped.
            For i As Integer = 0 To ob.item(5).count - 1
                Dim coltemnode2 As New TreeNode
                birptweb.addtreechild(colnodeone, coltemnode2, "列" & i + 1, ob.item(5).item(i), 0)
                For j As Integer = 0 To ob.item(5).item(i).count / 3 - 1
                    Dim coltemnode3 As New TreeNode
                    Dim colgrouplist As New List(Of Object)
                    colgrouplist.Add(ob.item(5).item(i).item(j * 3))
                    colgrouplist.Add(ob.item(5).item(i).item(j * 3 + 1))
                    colgrouplist.Add(ob.item(5).item(i).item(j * 3 + 2))
                    birptweb.addtreechild(coltemnode2, coltemnode3, "行" & ob.item(5).item(i).item(j * 3).item(0), colgrouplist, 0)
                    Dim colmembernode As New TreeNode
                    Dim colmemnode As New TreeNode
                    If ob.item(5).item(i).item(j * 3).count > 1 Then
                        birptweb.addtreechild(coltemnode3, colmemnode, "详细信息", colgrouplist, 15)
                        birptweb.addtreechild(coltemnode3, colmembernode, "分组信息", colgrouplist, 15)
                    Else
                        birptweb.addtreechild(coltemnode3, colmemnode, "详细信息", colgrouplist, 15)
                    End If
                Next
            Next
            ' Removing index 1 drops the column root and removing index 0 drops the row root. This
            ' relies on the two roots having been added in that order above.
            If myPageName = "行组区域" Then
                TreeView1.Nodes.RemoveAt(1)
            Else
                TreeView1.Nodes.RemoveAt(0)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "温馨提示！")
        End Try
    End Sub
    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        Dim node As TreeNode = Me.TreeView1.SelectedNode '选中的节点
        ' Only nodes under the row root change button visibility at levels 2 and 3. Column-region
        ' selections leave the buttons as they were.
        If node.Level = 3 Then
            If node.Parent.Parent.Parent.Text = "行组区域" Then
                node.Parent.Parent.Tag.count()
                Dim memberlist As Object = node.Tag
                If memberlist.item(0).count > 1 Then
                    btaddgroup.Visible = True
                    btaddtoall.Visible = True
                    btdel.Visible = True
                    btdeltoall.Visible = True
                    btinsertmember.Visible = False
                    ' btdel stays hidden when the first row region holds a single triple (count 3
                    ' or less). This keeps at least one member in place.
                    If ob(4).item(0).count <= 3 Then
                        btdel.Visible = False
                    End If
                Else
                    btaddgroup.Visible = True
                    btaddtoall.Visible = True
                    btdel.Visible = True
                    btdeltoall.Visible = False
                    btinsertmember.Visible = False
                    If ob(4).item(0).count <= 3 Then
                        btdel.Visible = False
                    End If
                End If
            End If
        ElseIf node.Level = 2 Then
            If node.Parent.Parent.Text = "行组区域" Then
                btaddgroup.Visible = False
                btaddtoall.Visible = False
                btdel.Visible = False
                btdeltoall.Visible = False
                btinsertmember.Visible = True
            End If
        Else
            btaddgroup.Visible = False
            btaddtoall.Visible = False
            btdel.Visible = False
            btdeltoall.Visible = False
            btinsertmember.Visible = False
        End If
    End Sub

    Private Sub TreeView1_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        ' Selecting on any mouse click makes a right-click also select the node, which raises
        ' AfterSelect so the buttons match the node the user clicked.
        TreeView1.SelectedNode = e.Node
    End Sub
    Private Sub TreeView1_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseDoubleClick
        Dim node As TreeNode = Me.TreeView1.SelectedNode '选中的节点
        If node.Level = 3 Then
            If node.Text = "详细信息" Then
                ' The editor is keyed by item(2) of the triple. If a tab whose Tag is that same
                ' object already exists, the tab is brought forward and the new form is left
                ' unused.
                Dim frm As New rp_modify_textbox(PowerbiRptModify.public_rs2005, PowerbiRptModify.public_rs2010, modify_object, node.Tag, node.Tag.item(2), ob.item(0).item(1), reportnode, ob.item(0).item(2))
                For Each tabp As TabPage In Me.TabControl1.TabPages
                    If tabp.Tag Is node.Tag.item(2) Then
                        Me.TabControl1.SelectedTab = tabp
                        Exit Sub
                    End If
                Next
                birptweb.loadobject(TabControl1, frm, node.Text, node.Tag.item(2))
                ' Both toolbar buttons of the hosted editor close its tab through detail_query.
                AddHandler frm.ToolStripButton5.Click, AddressOf detail_query
                AddHandler frm.ToolStripButton8.Click, AddressOf detail_query
            ElseIf node.Text = "分组信息" Then
                '被编辑组件读取后处理后，添加到相应的模块中实现实时浏览
                Dim grouplist As Object = node.Tag
                ' The group editor is keyed by item(0), the member collection, so it gets its own
                ' tab apart from the detail editor of the same triple.
                Dim defin_frm As New groupdefinition(modify_object, grouplist, Me.node, reportnode, ob.item(0).item(1), ob.item(0).item(2))
                '窗体添加到tabcontrol中
                For Each tabp As TabPage In Me.TabControl1.TabPages
                    If tabp.Tag Is node.Tag.item(0) Then
                        Me.TabControl1.SelectedTab = tabp
                        Exit Sub
                    End If
                Next
                birptweb.loadobject(TabControl1, defin_frm, node.Text, node.Tag.item(0))
                AddHandler defin_frm.ToolStripButton1.Click, AddressOf detail_query
                AddHandler defin_frm.ToolStripButton6.Click, AddressOf detail_query
            End If
        End If
    End Sub
    ''' <summary>
    ''' Closes whichever tab is currently selected. This assumes the clicked editor is on the
    ''' visible tab. The page is disposed along with the hosted form's controls.
    ''' </summary>
    Sub detail_query(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim sender1 As Object = sender
        Dim closedTab As TabPage = TabControl1.SelectedTab
        Me.TabControl1.Controls.Remove(closedTab)
        If closedTab IsNot Nothing Then
            closedTab.Dispose()
        End If
    End Sub
    Private Sub tabcontrolclose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabcontrolclose.Click
        If Me.TabControl1.SelectedTab IsNot Nothing Then
            Me.TabControl1.Controls.Remove(Me.TabControl1.SelectedTab)
        End If
    End Sub

    Private Sub tabcontrolcloseone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabcontrolcloseone.Click
        Dim curTab As TabPage = Me.TabControl1.SelectedTab
        If curTab IsNot Nothing Then
            ' Walking backwards keeps the not-yet-visited indices valid as RemoveAt shifts later
            ' pages down.
            For i As Integer = Me.TabControl1.TabCount - 1 To 0 Step -1
                If Me.TabControl1.TabPages(i) IsNot curTab Then
                    Me.TabControl1.TabPages.RemoveAt(i)
                End If
            Next
        End If
    End Sub

    Private Sub tabcontrolcloseall_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabcontrolcloseall.Click
        For i As Integer = Me.TabControl1.TabCount - 1 To 0 Step -1
            Me.TabControl1.TabPages.RemoveAt(i)
        Next
    End Sub

    Private Sub btaddgroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btaddgroup.Click
        Try
            Dim selnode As TreeNode = TreeView1.SelectedNode
            ' Receives the whole triple from the selected node. The existing-tab check below is
            ' keyed by item(0), like the double-click path.
            Dim groupform As New groupdefinition(modify_object, selnode.Tag, node, reportnode, ob.item(0).item(1), ob.item(0).item(2))
            For Each tabp As TabPage In Me.TabControl1.TabPages
                If tabp.Tag Is selnode.Tag.item(0) Then
                    Me.TabControl1.SelectedTab = tabp
                    Exit Sub
                End If
            Next
            birptweb.loadobject(TabControl1, groupform, "添加分组", selnode.Tag.item(0))
        Catch exp As Exception
            MsgBox(exp.Message, , "温馨提示！")
        Finally
            refresstablix(modify_object.report)
            fmRowGroupRegion_Load(Nothing, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Finds the body item whose runtime type is Tablix and whose name equals the stored name, and
    ''' re-reads ob from it. If nothing matches, ob keeps its old contents.
    ''' </summary>
    Sub refresstablix(ByVal report As Report)
        '类型判断
        For m As Integer = 0 To report.Body.ReportItems.Count - 1
            If report.Body.ReportItems.Item(m).GetType.Name = "Tablix" Then
                Dim temtablix As Tablix = report.Body.ReportItems.Item(m)
                If temtablix.Name = ob.item(0).item(1) Then
                    ob = PowerbiRptModify.readtablix(temtablix)
                End If
            End If
        Next
    End Sub

    Private Sub btaddtoall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btaddtoall.Click
        Try
            Dim selnode As TreeNode = TreeView1.SelectedNode
            If selnode.Text = "分组信息" Then
                ' Requires the "分组信息" node, whose Tag carries the member collection. The last
                ' argument is False here and True in btdeltoall for the same call.
                Dim newreport As Report = PowerbiRptModify.insertgroupmembertoall(modify_object.report, ob.item(0).item(1), selnode.Tag, modify_object.reportpath, False)
                If newreport IsNot Nothing Then
                    MsgBox("添加总计成功！", , "温馨提示！")
                End If
            Else
                MsgBox("请选择分组信息！", , "温馨提示！")
            End If
        Catch exp As Exception
            MsgBox(exp.Message, , "温馨提示！")
        Finally
            refresstablix(modify_object.report)
            fmRowGroupRegion_Load(Nothing, Nothing)
        End Try
    End Sub
    Private Sub btinsertmember_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btinsertmember.Click
        Try
            Dim selnode As TreeNode = TreeView1.SelectedNode
            ' Two calls in sequence, each passed modify_object.report; only the del_left result is
            ' kept. del_left is given the first entry of the member collection, with flag False.
            Dim newreport As Report = PowerbiRptModify.insertgroupmember(modify_object.report, ob.item(0).item(1), selnode.Tag, modify_object.reportpath, False)
            newreport = PowerbiRptModify.del_left(modify_object.report, ob.item(0).item(1), selnode.Tag.item(0).item(0), False)
            If newreport IsNot Nothing Then
                modify_object.report = newreport
                refresstablix(newreport)
                MsgBox("添加成功！", , "温馨提示！")
            End If
        Catch exp As Exception
            MsgBox(exp.Message, , "温馨提示！")
        Finally
            refresstablix(modify_object.report)
            fmRowGroupRegion_Load(Nothing, Nothing)
        End Try
    End Sub

    Private Sub btdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btdel.Click
        Try
            Dim selnode As TreeNode = TreeView1.SelectedNode
            ' The label of the selected level 3 node picks the operation. btdel is visible only at
            ' level 3, where the label is one of the two tested.
            Dim newreport As New Report
            If selnode.Text = "分组信息" Then
                newreport = PowerbiRptModify.delbody_tablix_rowgroup(modify_object.report, ob.item(0).item(1), selnode.Tag)
            ElseIf selnode.Text = "详细信息" Then
                ' Runs the same two calls as btinsertmember in the opposite order, with both flags
                ' True.
                newreport = PowerbiRptModify.del_left(modify_object.report, ob.item(0).item(1), selnode.Tag.item(0).item(0), True)
                '删除后添加左边的分组成员
                newreport = PowerbiRptModify.insertgroupmember(modify_object.report, ob.item(0).item(1), selnode.Tag, modify_object.reportpath, True)
            End If
            If newreport IsNot Nothing Then
                modify_object.report = newreport
                refresstablix(newreport)
                MsgBox("删除成功！", , "温馨提示！")
            End If
        Catch exp As Exception
            MsgBox(exp.Message, , "温馨提示！")
        Finally
            refresstablix(modify_object.report)
            fmRowGroupRegion_Load(Nothing, Nothing)
        End Try
    End Sub

    Private Sub btdeltoall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btdeltoall.Click
        Try
            Dim selnode As TreeNode = TreeView1.SelectedNode
            If selnode.Text = "分组信息" Then
                ' Same call as btaddtoall with the last argument True. The result is stored back
                ' into modify_object only on this path.
                Dim newreport As Report = PowerbiRptModify.insertgroupmembertoall(modify_object.report, ob.item(0).item(1), selnode.Tag, modify_object.reportpath, True)
                If newreport IsNot Nothing Then
                    modify_object.report = newreport
                    refresstablix(newreport)
                    MsgBox("删除总计成功！", , "温馨提示！")
                End If
            Else
                MsgBox("请选择分组信息！", , "温馨提示！")
            End If
        Catch exp As Exception
            MsgBox(exp.Message, , "温馨提示！")
        Finally
            refresstablix(modify_object.report)
            fmRowGroupRegion_Load(Nothing, Nothing)
        End Try
    End Sub
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ' Setting DialogResult closes the form when it was shown with ShowDialog and tells the
        ' caller whether to keep the edits.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
