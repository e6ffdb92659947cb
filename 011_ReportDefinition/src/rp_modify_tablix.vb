''' <summary>
''' Lets the user inspect and edit one tablix of a report through a tree of its areas and groups,
''' with each editor opened as a tab. The caller passes the tablix description and report context in
''' the constructor. loadtablix turns `ob` into tree nodes whose Tags carry the data each editor
''' needs. Double-clicking a node opens or reuses a tab keyed by that Tag. The button handlers
''' change the report through PowerbiRptModify and publish it. Each then reloads the definition from
''' the server, rebuilds `ob` with refresstablix and redraws the tree, so `ob`,
''' `modify_object.report` and the tree are kept in step after every edit.
''' </summary>
Public Class rp_modify_tablix
    ''' <summary>
    ''' Indexed description of the tablix. Positions 0 to 5 feed the general, filter, detail,
    ''' row-header, row and column editors, and `item(0).item(1)` is the tablix name used to find it
    ''' again after each reload. refresstablix replaces it whole, so nothing should keep references
    ''' into an old copy.
    ''' </summary>
    Public ob
    Public birptweb As New public_rpt.PowerbiRptWeb
    Public node As New TreeNode
    Public reportnode As New TreeNode
    Public rs As public_rpt.ReportService2005.ReportingService2005
    Public rs10 As public_rpt.ReportService2010.ReportingService2010
    ''' <summary>
    ''' Late-bound object whose `report`, `reportpath` and `rs` members hold the current definition,
    ''' its server path and the publishing service; the edit handlers write results back into
    ''' `report`.
    ''' </summary>
    Public modify_object
    ''' <summary>
    ''' Only stores the arguments; nothing is read until Load runs, so `listob` must already have
    ''' the layout that loadtablix indexes.
    ''' </summary>
    Sub New(ByVal rs2005 As public_rpt.ReportService2005.ReportingService2005, ByVal rs2010 As public_rpt.ReportService2010.ReportingService2010, ByVal modify_object1 As Object, ByVal listob As Object, ByVal treenode As TreeNode, ByVal reportnode1 As TreeNode)
        MyBase.New()

        '该调用是设计器所必需的。
        InitializeComponent()
        '在 InitializeComponent() 调用之后添加任何初始化。
        Me.ob = listob
        Me.node = treenode
        Me.reportnode = reportnode1
        Me.rs = rs2005
        Me.rs10 = rs2010
        Me.modify_object = modify_object1
    End Sub
    ''' <summary>
    ''' Rebuilds the whole tree from `ob` on every call, so each handler that changes `ob` calls it
    ''' afterwards and any node held from before is stale. An exception shows a message and leaves
    ''' the tree partly built.
    ''' </summary>
    Public Sub loadtablix()
        Try
            TreeView1.Nodes.Clear()
            Dim roottreenode As New TreeNode
            Dim filternode As New TreeNode
            Dim detailnode As New TreeNode
            Dim leftnode As New TreeNode
            Dim rownode As New TreeNode
            Dim columnnode As New TreeNode


            ' Six level-0 nodes; their string Tags become the tab keys that the double-click
            ' handler compares by reference.
            birptweb.addtreechild(TreeView1, roottreenode, "常规", "base", 15)
            birptweb.addtreechild(TreeView1, filternode, "筛选器", "Filters", 15)
            birptweb.addtreechild(TreeView1, detailnode, "详细区域", "detail", 15)
            birptweb.addtreechild(TreeView1, leftnode, "行组标题区域", "left", 15)
            birptweb.addtreechild(TreeView1, rownode, "行组区域", "rows", 0)
            birptweb.addtreechild(TreeView1, columnnode, "列组区域", "columns", 0)
            ' Each row entry is a flat list read in groups of three; its level-1 node is labelled
            ' with the 1-based row number and tagged with the entry itself.
            For i = 0 To ob.item(4).count - 1
                Dim rowtreenode As New TreeNode
                birptweb.addtreechild(rownode, rowtreenode, "行" & i + 1, ob.item(4).item(i), 0)
                ' The element count is expected to be a multiple of three: with 6 elements k runs
                ' 0 and 1, taking elements 0-2 and then 3-5.
                For k = 0 To (ob.item(4).item(i).count) / 3 - 1
                    Dim rowgrouptreenode As New TreeNode
                    Dim grouplist As New List(Of Object)

                    ' The three references go into a fresh list that becomes the Tag of the group
                    ' node and of both its children. Handlers read `item(0)` as the group
                    ' descriptor, whose first value labels the node, and `item(2)` as the key for
                    ' the textbox tab.
                    grouplist.add(ob.item(4).item(i).item(k * 3))
                    grouplist.add(ob.item(4).item(i).item(k * 3 + 1))
                    grouplist.add(ob.item(4).item(i).item(k * 3 + 2))

                    birptweb.addtreechild(rowtreenode, rowgrouptreenode, "列" & ob.item(4).item(i).item(k * 3).item(0), grouplist, 0)
                    Dim tempnode As New TreeNode
                    Dim tempnode1 As New TreeNode
                    ' A group-info child is added only when the descriptor holds more than one
                    ' value; a single-value descriptor gets just the detail child, and both
                    ' children sit at tree level 3.
                    If (ob.item(4).item(i).item(k * 3).count > 1) Then
                        birptweb.addtreechild(rowgrouptreenode, tempnode1, "详细信息", grouplist, 15)

                        birptweb.addtreechild(rowgrouptreenode, tempnode, "分组信息", grouplist, 15)
                    Else
                        birptweb.addtreechild(rowgrouptreenode, tempnode1, "详细信息", grouplist, 15)
                    End If

                Next
            Next

            ' Mirrors the row loop with the row and column labels swapped; AfterSelect reacts only
            ' to the row area, so these nodes never show the group buttons.
            For i = 0 To ob.item(5).count - 1
                Dim columntreenode As New TreeNode
                birptweb.addtreechild(columnnode, columntreenode, "列" & i + 1, ob.item(5).item(i), 0)
                For k = 0 To (ob.item(5).item(i).count) / 3 - 1
                    Dim columngrouptreenode As New TreeNode
                    Dim grouplist As New List(Of Object)

                    grouplist.add(ob.item(5).item(i).item(k * 3))
                    grouplist.add(ob.item(5).item(i).item(k * 3 + 1))
                    grouplist.add(ob.item(5).item(i).item(k * 3 + 2))
                    birptweb.addtreechild(columntreenode, columngrouptreenode, "行" & ob.item(5).item(i).item(k * 3).item(0), grouplist, 0)
                    Dim tempnode As New TreeNode
                    Dim tempnode1 As New TreeNode
                    If (ob.item(5).item(i).item(k * 3).count > 1) Then
                        birptweb.addtreechild(columngrouptreenode, tempnode1, "详细信息", grouplist, 15)
                        birptweb.addtreechild(columngrouptreenode, tempnode, "分组信息", grouplist, 15)
                    Else
                        birptweb.addtreechild(columngrouptreenode, tempnode1, "详细信息", grouplist, 15)
                    End If

                Next
            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "温馨提示！")


        End Try

    End Sub

    ''' <summary>
    ''' Builds the tree, then primes any "常规" tab page: its first control gets `ob(0)` and its load
    ''' routine is called directly, because the data is set after that control was created.
    ''' </summary>
    Public Sub rp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        loadtablix()
        For Each v As TabPage In TabControl1.TabPages
            Dim ob1 As Object = v.Controls(0)
            If (v.Text = "常规") Then
                ob1.object1 = ob(0)
                ob1.tablix_base_Load(Nothing, Nothing)

            End If

        Next

    End Sub




    ''' <summary>
    ''' Sets button visibility from the node depth. Level 3 under the row area shows the group
    ''' buttons, level 2 under it shows only insert-member, and level 0 or 1 hides all of them.
    ''' Column-area nodes at levels 2 and 3 leave the buttons as they were.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect

        '分组定义
        Dim selectnode = TreeView1.SelectedNode

        If (selectnode.Level = 3) Then
            If selectnode.Parent.Parent.Parent.Text = "行组区域" Then

                selectnode.Parent.Parent.Tag.count()
                Dim listgroup = selectnode.Tag
                ' A multi-value descriptor also allows deleting the total. Delete is hidden when
                ' the first row entry has three elements or fewer, that is a single group: a count
                ' of 3 hides it and 6 shows it.
                If (listgroup.item(0).count > 1) Then
                    btaddgroup.Visible = True
                    btaddtoall.Visible = True
                    btdel.Visible = True
                    btdeltoall.Visible = True
                    btinsertmember.Visible = False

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

        ElseIf selectnode.Level = 2 Then
            ' At level 2 the grandparent is the area node, so this matches the group nodes under a
            ' row.
            If selectnode.Parent.Parent.Text = "行组区域" Then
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



    ''' <summary>
    ''' Each branch builds its editor first, then selects an existing tab whose Tag is the same
    ''' object (`Is` compares references) and exits. Otherwise loadobject adds a new tab carrying
    ''' that Tag, and an editor that was built but not shown is dropped.
    ''' </summary>
    Private Sub TreeView1_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseDoubleClick

        Dim selectnode = TreeView1.SelectedNode
        If (selectnode.Text = "筛选器") Then

            Dim filter = New tablix_filter(modify_object, Me, ob.item(1), ob.item(0).item(1), Nothing)

            For Each v As TabPage In TabControl1.TabPages
                If v.Tag Is selectnode.Tag Then
                    TabControl1.SelectedTab = v
                    Exit Sub
                End If
            Next
            birptweb.loadobject(TabControl1, filter, selectnode.Text, selectnode.Tag)


        ElseIf selectnode.Text = "常规" Then
            Dim ob1 = New tablix_base(modify_object, ob.item(0), ob.item(0).item(1))
            For Each v As TabPage In TabControl1.TabPages
                If v.Tag Is selectnode.Tag Then
                    TabControl1.SelectedTab = v
                    Exit Sub
                End If

            Next
            birptweb.loadobject(TabControl1, ob1, selectnode.Text, selectnode.Tag)

        ElseIf selectnode.Text = "详细区域" Then
            Dim ob1 = New tablix_detail(reportnode, node, modify_object, ob.item(2), ob.item(0).item(1), ob.item(0).item(2))

            ' Delete and add-column are disabled in the detail editor when any group of the first
            ' column entry has a descriptor longer than one value, or a first value other than 1.
            ' Descriptors {1},{1} keep them enabled; {2} or {1,x} disables them.
            If ob.item(5).item(0).count > 0 Then
                Dim boo1 As Boolean = False
                For j = 0 To ob.item(5).item(0).count / 3 - 1
                    If ob.item(5).item(0).item(3 * j).count > 1 Or ob.item(5).item(0).item(3 * j).item(0) <> 1 Then
                        boo1 = True
                        Exit For
                    End If
                Next
                If boo1 = True Then
                    ob1.del.Enabled = False
                    ob1.addcolumns.Enabled = False
                End If
            End If
            For Each v As TabPage In TabControl1.TabPages
                If v.Tag Is selectnode.Tag Then
                    TabControl1.SelectedTab = v
                    Exit Sub
                End If
            Next
            birptweb.loadobject(TabControl1, ob1, selectnode.Text, selectnode.Tag)
        ElseIf selectnode.Text = "行组标题区域" Then

            ' The row-header area reuses the detail editor on `ob.item(3)`, with column changes
            ' always disabled.
            Dim ob1 = New tablix_detail(reportnode, node, modify_object, ob.item(3), ob.item(0).item(1), ob.item(0).item(2))
            ob1.del.Enabled = False
            ob1.addcolumns.Enabled = False

            For Each v As TabPage In TabControl1.TabPages
                If v.Tag Is selectnode.Tag Then
                    TabControl1.SelectedTab = v
                    Exit Sub
                End If
            Next
            birptweb.loadobject(TabControl1, ob1, selectnode.Text, selectnode.Tag)

        End If


        ' Level-3 nodes come from both the row and column areas; their texts match none of the
        ' top-level labels above, so only this block acts on them.
        If selectnode.Level = 3 Then

            If selectnode.Text = "详细信息" Then
                ' The textbox editor is keyed by `Tag.item(2)`. The sub-item at index 1 is removed
                ' from every list row before the column itself, so rows and columns stay aligned.
                Dim rptobject As New rp_modify_textbox(public_rpt.PowerbiRptModify.public_rs2005, public_rpt.PowerbiRptModify.public_rs2010, modify_object, selectnode.Tag, selectnode.Tag.item(2), node, reportnode, ob.item(0).item(2))
                rptobject.tbname.Enabled = False
                rptobject.Dock = DockStyle.Fill
                rptobject.Button5.Enabled = False
                rptobject.Button6.Enabled = False
                For i = 0 To rptobject.GlacialList2.Items.Count - 1
                    rptobject.GlacialList2.Items(i).SubItems.RemoveAt(1)
                Next
                rptobject.GlacialList2.Columns.RemoveAt(1)
                For Each v As TabPage In TabControl1.TabPages
                    If v.Tag Is selectnode.Tag.item(2) Then
                        TabControl1.SelectedTab = v
                        Exit Sub
                    End If
                Next

                birptweb.loadobject(TabControl1, rptobject, selectnode.Text, selectnode.Tag.item(2))

            ElseIf selectnode.Text = "分组信息" Then

                ' Keyed by `Tag.item(0)`, the same key the add-group button uses, so both open the
                ' same tab.
                Dim rptobject = New groupdefinition(modify_object, selectnode.Tag, node, reportnode, ob.item(0).item(1), ob.item(0).item(2))
                For Each v As TabPage In TabControl1.TabPages
                    If v.Tag Is selectnode.Tag.item(0) Then
                        TabControl1.SelectedTab = v
                        Exit Sub
                    End If
                Next

                birptweb.loadobject(TabControl1, rptobject, selectnode.Text, selectnode.Tag.item(0))
            End If


        End If

    End Sub

    ''' <summary>
    ''' Selects the node under the mouse for any button, so the SelectedNode read by the
    ''' double-click and button handlers is the one just clicked.
    ''' </summary>
    Private Sub TreeView1_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        Me.TreeView1.SelectedNode = e.Node
    End Sub

    Private Sub tabcontrolclose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabcontrolclose.Click
        If TabControl1.SelectedTab IsNot Nothing Then
            Me.TabControl1.Controls.Remove(Me.TabControl1.SelectedTab)
        End If
    End Sub


    ''' <summary>
    ''' Walks from the last index down so that RemoveAt does not shift pages that are still to be
    ''' checked.
    ''' </summary>
    Private Sub tabcontrolcloseone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabcontrolcloseone.Click
        Dim targetTabPage As TabPage = Me.TabControl1.SelectedTab
        If targetTabPage IsNot Nothing Then
            For i As Integer = Me.TabControl1.TabCount - 1 To 0 Step -1
                If Me.TabControl1.TabPages(i) IsNot targetTabPage Then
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

    ''' <summary>
    ''' Gives the newest page, assumed to be the last one, the `cms_null` context menu.
    ''' </summary>
    Private Sub TabControl1_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles TabControl1.ControlAdded
        If TabControl1.TabCount > 0 Then
            Me.TabControl1.TabPages(Me.TabControl1.TabPages.Count - 1).ContextMenuStrip = cms_null
        End If
    End Sub

    ''' <summary>
    ''' "分组信息" removes the row group. "详细信息" calls del_left and then insertgroupmember with True;
    ''' both start from `modify_object.report`, and the second call's result is the one kept.
    ''' Publishing happens only for a non-Nothing result.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btdel.Click
        Try
            Dim selectnode = TreeView1.SelectedNode
            Dim report As Microsoft.ReportingServices.RdlObjectModel.Report = Nothing
            If selectnode.Text = "分组信息" Then
                report = public_rpt.PowerbiRptModify.delbody_tablix_rowgroup(modify_object.report, ob.item(0).item(1), selectnode.Tag)
            ElseIf selectnode.Text = "详细信息" Then
                report = public_rpt.PowerbiRptModify.del_left(modify_object.report, ob.item(0).item(1), selectnode.Tag.item(0).item(0), True)
                report = public_rpt.PowerbiRptModify.insertgroupmember(modify_object.report, ob.item(0).item(1), selectnode.Tag, modify_object.reportpath, True)

            End If

            If report Is Nothing = False Then
                public_rpt.PowerbiRptModify.PublishReportDefinition(modify_object.rs, report, modify_object.reportpath)
                modify_object.report = report
                refresstablix(report)
                loadtablix()
                MsgBox("删除成功！", MsgBoxStyle.OkOnly, "温馨提示！")
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "温馨提示！")

        Finally
            ' Runs on success, on failure and when nothing was changed. It takes element 1 of the
            ' reloaded definition, so the tree always matches the server, and any local assignment
            ' above is replaced.
            modify_object.report = public_rpt.PowerbiRptModify.LoadReportDefinition(public_rpt.PowerbiRptModify.public_rs2010, modify_object.report, modify_object.reportpath)(1)
            refresstablix(modify_object.report)
            loadtablix()
        End Try
    End Sub

    ''' <summary>
    ''' Searches only the top-level body items for a Tablix whose name equals the current one. If
    ''' none matches, `ob` keeps its old value and the tree shows the old structure.
    ''' </summary>
    Sub refresstablix(ByVal report As Microsoft.ReportingServices.RdlObjectModel.Report)
        For i = 0 To report.Body.ReportItems.Count - 1
            If report.Body.ReportItems(i).GetType().Name = "Tablix" Then
                Dim tablix As Microsoft.ReportingServices.RdlObjectModel.Tablix = report.Body.ReportItems(i)
                If tablix.Name = ob.item(0).item(1) Then
                    ob = public_rpt.PowerbiRptModify.readtablix(tablix)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Opens the group editor as an "添加分组" tab without changing the report; the Finally block still
    ''' reloads the definition and redraws the tree.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btaddgroup.Click
        Try
            Dim selectnode = TreeView1.SelectedNode
            Dim rptobject = New groupdefinition(modify_object, selectnode.Tag, node, reportnode, ob.item(0).item(1), ob.item(0).item(2))
            For Each v As TabPage In TabControl1.TabPages
                If v.Tag Is selectnode.Tag.item(0) Then
                    TabControl1.SelectedTab = v
                    Exit Sub
                End If
            Next

            birptweb.loadobject(TabControl1, rptobject, "添加分组", selectnode.Tag.item(0))

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "温馨提示！")

        Finally
            modify_object.report = public_rpt.PowerbiRptModify.LoadReportDefinition(public_rpt.PowerbiRptModify.public_rs2010, modify_object.report, modify_object.reportpath)(1)
            refresstablix(modify_object.report)
            loadtablix()

        End Try
    End Sub


    ''' <summary>
    ''' Calls insertgroupmember and then del_left, both with False and both on
    ''' `modify_object.report`; the del_left result is the one published.
    ''' </summary>
    Private Sub 插入成员ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btinsertmember.Click
        Try
            Dim selectnode = TreeView1.SelectedNode

            Dim report As Microsoft.ReportingServices.RdlObjectModel.Report
            report = public_rpt.PowerbiRptModify.insertgroupmember(modify_object.report, ob.item(0).item(1), selectnode.Tag, modify_object.reportpath, False)
            report = public_rpt.PowerbiRptModify.del_left(modify_object.report, ob.item(0).item(1), selectnode.Tag.item(0).item(0), False)
            If report Is Nothing = False Then

                public_rpt.PowerbiRptModify.PublishReportDefinition(modify_object.rs, report, modify_object.reportpath)
                modify_object.report = report
                refresstablix(report)
                loadtablix()
                MsgBox("添加成功！", MsgBoxStyle.OkOnly, "温馨提示！")
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "温馨提示！")

        Finally
            modify_object.report = public_rpt.PowerbiRptModify.LoadReportDefinition(public_rpt.PowerbiRptModify.public_rs2010, modify_object.report, modify_object.reportpath)(1)
            refresstablix(modify_object.report)
            loadtablix()
        End Try
    End Sub

    ''' <summary>
    ''' Publishes without storing the result in `modify_object.report`; the reload in Finally then
    ''' brings the published definition in from the server.
    ''' </summary>
    Private Sub btaddtoall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btaddtoall.Click
        Try
            Dim selectnode = TreeView1.SelectedNode
            If selectnode.Text = "分组信息" Then
                ' False selects adding the total; the delete handler below passes True to the same
                ' routine.
                Dim report = public_rpt.PowerbiRptModify.insertgroupmembertoall(modify_object.report, ob.item(0).item(1), selectnode.Tag, modify_object.reportpath, False)
                If report Is Nothing = False Then
                    public_rpt.PowerbiRptModify.PublishReportDefinition(modify_object.rs, report, modify_object.reportpath)
                    loadtablix()
                    MsgBox("添加总计成功！", MsgBoxStyle.OkOnly, "温馨提示！")
                End If

            Else
                MsgBox("请选择分组信息！", MsgBoxStyle.OkOnly, "温馨提示！")

            End If


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "温馨提示！")

        Finally
            modify_object.report = public_rpt.PowerbiRptModify.LoadReportDefinition(public_rpt.PowerbiRptModify.public_rs2010, modify_object.report, modify_object.reportpath)(1)


            refresstablix(modify_object.report)
            loadtablix()

        End Try
    End Sub

    ''' <summary>
    ''' Same flow as adding a total, but with the flag set to True, and it also stores the result
    ''' before the Finally reload.
    ''' </summary>
    Private Sub btdeltoall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btdeltoall.Click
        Try
            Dim selectnode = TreeView1.SelectedNode
            If selectnode.Text = "分组信息" Then
                Dim report = public_rpt.PowerbiRptModify.insertgroupmembertoall(modify_object.report, ob.item(0).item(1), selectnode.Tag, modify_object.reportpath, True)
                If report Is Nothing = False Then
                    public_rpt.PowerbiRptModify.PublishReportDefinition(modify_object.rs, report, modify_object.reportpath)
                    modify_object.report = report
                    refresstablix(report)
                    loadtablix()
                    MsgBox("删除总计成功！", MsgBoxStyle.OkOnly, "温馨提示！")
                End If

            Else
                MsgBox("请选择分组信息！", MsgBoxStyle.OkOnly, "温馨提示！")

            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "温馨提示！")

        Finally
            modify_object.report = public_rpt.PowerbiRptModify.LoadReportDefinition(public_rpt.PowerbiRptModify.public_rs2010, modify_object.report, modify_object.reportpath)(1)

            refresstablix(modify_object.report)
            loadtablix()

        End Try
    End Sub
End Class
