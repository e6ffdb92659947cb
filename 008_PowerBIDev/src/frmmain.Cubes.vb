' Fills the cube branch of the tree view from the cube metadata tables and handles the cube
' context menu. tvwcube1_insertmg adds a node for each measure group of a cube and calls
' tvwcube1_insertmeasure for each one, so measures sit under their group. tvwcube1_insertcalc adds
' calculated members directly under a given node. Each loader opens its own ADODB connection, and
' all of them write the shared projnode field. The menu handlers work from the shared olapid and
' cubeid: preview loads names before opening a dialog, delete removes cubes with their dependent
' rows, and add inserts a new cube and selects it in the refreshed tree.
Partial Public Class frmmain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the node most recently added by a loader, which overwrites it for every row, so after
    ''' a call it points at the last child added.
    ''' </summary>
    Dim projnode As TreeNode
    Dim node As TreeNode

    ''' <summary>
    ''' Adds one child per measure group of the cube, ordered by name, keyed by the group's fid and
    ''' tagged with its ftableid.
    ''' </summary>
    Private Sub tvwcube1_insertmg(ByVal vconnstr As String, ByVal node As TreeNode, ByVal fcubeid As Integer)
        Dim rst As ADODB.Recordset
        Dim conn As ADODB.Connection
        Dim strsql As String

        conn = New ADODB.Connection
        rst = New ADODB.Recordset
        conn.Open(vconnstr)
        strsql = "select * from t_cubemeasuregroup where fcubeid=" & fcubeid & " order by fname"
        rst = conn.Execute(strsql)
        Do While Not rst.EOF
            ' The key is the trimmed fid, which lets searchnode-style lookups find the node by id
            ' while the text carries the label prefix.
            projnode = node.Nodes.Add(Trim(rst.Fields("fid").Value.ToString), "度量值组：" & Trim(rst.Fields("fname").Value.ToString))
            projnode.ToolTipText = rst.Fields("fdesc").Value.ToString
            projnode.Tag = rst.Fields("ftableid").Value
            projnode.ImageKey = "project.ico"

            projnode.ContextMenuStrip = CMenu度量值
            ' This runs while rst is still open, so each group opens a second, nested connection.
            ' It also reassigns projnode, which is why the group node's properties are set before
            ' this call.
            tvwcube1_insertmeasure(conndw, projnode, rst.Fields("fid").Value)
            rst.MoveNext()
        Loop
        conn.Close()
    End Sub

    ''' <summary>
    ''' Adds the measures of one group under node. Unlike group nodes, a measure node's Tag holds
    ''' fname_e rather than a table id.
    ''' </summary>
    Private Sub tvwcube1_insertmeasure(ByVal vconnstr As String, ByVal node As TreeNode, ByVal fmgid As Integer)
        Dim rst As ADODB.Recordset
        Dim conn As ADODB.Connection
        Dim obj As TreeNode
        Dim strsql As String

        conn = New ADODB.Connection
        rst = New ADODB.Recordset
        conn.Open(vconnstr)
        strsql = "select * from t_cubemeasure where fmgid=" & fmgid & " order by fname"
        rst = conn.Execute(strsql)
        Do While Not rst.EOF
            projnode = node.Nodes.Add(Trim(rst.Fields("fid").Value.ToString), "度量值：" & Trim(rst.Fields("fname").Value.ToString))
            projnode.ToolTipText = rst.Fields("fdesc").Value.ToString
            projnode.ImageKey = "project.ico"

            projnode.Tag = rst.Fields("fname_e").Value
            projnode.ContextMenuStrip = CMenu度量值
            rst.MoveNext()
        Loop
        conn.Close()
    End Sub

    ''' <summary>
    ''' Adds the calculated members of a cube under node, ordered by name, with fname_e in Tag and
    ''' their own context menu.
    ''' </summary>
    Private Sub tvwcube1_insertcalc(ByVal vconnstr As String, ByVal node As TreeNode, ByVal fcubeid As Integer)
        Dim rst As ADODB.Recordset
        Dim conn As ADODB.Connection
        Dim obj As TreeNode
        Dim strsql As String

        conn = New ADODB.Connection
        rst = New ADODB.Recordset
        conn.Open(vconnstr)
        strsql = "select * from t_cubecalcmember where fcubeid=" & fcubeid & " order by fname"
        rst = conn.Execute(strsql)
        Do While Not rst.EOF
            projnode = node.Nodes.Add(Trim(rst.Fields("fid").Value.ToString), "计算成员：" & Trim(rst.Fields("fname").Value.ToString))
            projnode.ToolTipText = rst.Fields("fdesc").Value.ToString
            projnode.Tag = rst.Fields("fname_e").Value
            projnode.ContextMenuStrip = CMenu计算成员

            projnode.ImageKey = "project.ico"

            rst.MoveNext()
        Loop
        conn.Close()
    End Sub

    ''' <summary>
    ''' The items are rebuilt each time the menu opens, so clearing first keeps them from piling up
    ''' across openings. Each handler is attached to a freshly created item.
    ''' </summary>
    Private Sub CMenuCube_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMenuCube.Opening

        CMenuCube.Items.Clear()

        Dim submenu_刷新 As ToolStripMenuItem

        Dim submenu_新建CUBE As New ToolStripMenuItem
        submenu_新建CUBE.Text = "新增CUBE"
        AddHandler submenu_新建CUBE.Click, AddressOf menu新增CUBE_click
        CMenuCube.Items.Add(submenu_新建CUBE)

        Dim submenu_删除CUBE As New ToolStripMenuItem
        submenu_删除CUBE.Text = "删除CUBE"
        AddHandler submenu_删除CUBE.Click, AddressOf menu删除CUBE_click
        CMenuCube.Items.Add(submenu_删除CUBE)

        Dim submenu_预览CUBE As New ToolStripMenuItem
        submenu_预览CUBE.Text = "预览CUBE"
        AddHandler submenu_预览CUBE.Click, AddressOf menu预览CUBE_click
        CMenuCube.Items.Add(submenu_预览CUBE)

        submenu_刷新 = New ToolStripMenuItem
        submenu_刷新.Text = "刷新"
        CMenuCube.Items.Add(submenu_刷新)
    End Sub

    ''' <summary>
    ''' Looks up the OLAP name, cube name and OLAP version for the current olapid and cubeid, and
    ''' copies cubeid to cubeid1. All of these are set before ShowDialog, so they are in place when
    ''' the modal form opens.
    ''' </summary>
    Private Sub menu预览CUBE_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim newfrm As New Frmolaptest

        strsql = "select fname from t_olap where fid=" & olapid
        olapname = getsqlvalue(strsql, conndw, "string")
        strsql = "select fname from t_cube where fid=" + cubeid
        cubename = getsqlvalue(strsql, conndw, "string")
        servername = servername
        strsql = "select fversion from t_olap where fid=" & olapid
        cubeid1 = cubeid
        olapversion = getsqlvalue(strsql, conndw, "string")
        newfrm.ShowDialog()

    End Sub

    ''' <summary>
    ''' When cubeid is 0, every cube of the current OLAP is chosen for deletion; otherwise only the
    ''' selected cube is. The user must confirm (TipMsg returning 1) before any connection is
    ''' opened.
    ''' </summary>
    Private Sub menu删除CUBE_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim conn As ADODB.Connection
        Dim rst As ADODB.Recordset
        Dim rv As Integer
        Dim smsg As String

        conn = New ADODB.Connection
        rst = New ADODB.Recordset

        If cubeid = 0 Then
            strsql = "select * from t_cube where folapid=" & olapid
            smsg = "它会删除当前OLAP的所有多维数据集信息，继续吗？"
        Else
            strsql = "select * from t_cube where fid=" + cubeid
            smsg = "它会删除当前多维数据集信息，继续吗？"
        End If

        rv = TipMsg(smsg, Tips.询问1)
        If rv <> 1 Then
            Exit Sub
        End If

        conn.Open(conndw)

        rst = conn.Execute(strsql)

        ' If no cube matched, it closes and returns without refreshing the tree.
        If rst.EOF Then
            rst.Close()
            conn.Close()
            Exit Sub
        End If

        ' strsql is reused here to collect the delete batch, joined by Chr(2), for
        ' executeSQLbyTran1.
        strsql = ""

        ' Child rows go first: fact keys, references, measures, measure groups, dimensions,
        ' calculated members, then the cube row itself. The first error reports the cube being
        ' processed and leaves the loop, so later cubes are not attempted.
        Do While Not rst.EOF
            strsql = strsql + " delete t_cubemgfactkey from t_cubemgfactkey a join t_cubemgreference b on a.fmgdimid=b.fid join t_cubemeasuregroup c on b.fmgid=c.fid join t_cube d on c.fcubeid=d.fid where d.fid=" & rst.Fields("fid").Value & Chr(2)
            strsql = strsql + " delete t_cubemgreference from t_cubemgreference b join t_cubemeasuregroup c on b.fmgid=c.fid join t_cube d on c.fcubeid=d.fid where d.fid=" & rst.Fields("fid").Value & Chr(2)
            strsql = strsql + " delete t_cubemeasure from t_cubemeasure b join t_cubemeasuregroup c on b.fmgid=c.fid join t_cube d on c.fcubeid=d.fid where d.fid=" & rst.Fields("fid").Value & Chr(2)
            strsql = strsql + " delete t_cubemeasuregroup from t_cubemeasuregroup c join t_cube d on c.fcubeid=d.fid where d.fid=" & rst.Fields("fid").Value & Chr(2)
            strsql = strsql + " delete t_cubedim from t_cubedim a join t_cube b on a.fcubeid=b.fid where b.fid=" & rst.Fields("fid").Value & Chr(2)
            strsql = strsql + " delete t_cubecalcmember from t_cubecalcmember a join t_cube b on a.fcubeid=b.fid where b.fid=" & rst.Fields("fid").Value & Chr(2)
            strsql = strsql + " delete from t_cube where fid=" & rst.Fields("fid").Value & Chr(2)

            errcode = executeSQLbyTran1(strsql, conndw)
            If errcode <> "" Then
                TipMsg("删除对象[" & rst.Fields("fname").Value & "]时发生错误：" & errcode, Tips.错误)
                rst.Close()
                conn.Close()
                Exit Sub
            End If

            rst.MoveNext()
        Loop
        ' If a cube node itself was selected, the selection moves to its parent so the refresh
        ' below rebuilds the list that held the deleted cube.
        If tvwmenu.SelectedNode.Text.IndexOf("多维数据集：") >= 0 Then
            tvwmenu.SelectedNode = tvwmenu.SelectedNode.Parent
        End If

        rst.Close()
        conn.Close()
        refreshtvwmenu(tvwmenu.SelectedNode)

    End Sub

    ''' <summary>
    ''' Needs a selected OLAP. If no data source view is selected, it falls back to the first one
    ''' linked to the OLAP, and it stops if there is none.
    ''' </summary>
    Private Sub menu新增CUBE_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim fname As String

        If olapid = 0 Then
            TipMsg("请先选择一个OLAP！", Tips.错误)
            Exit Sub
        End If

        If dsvid = 0 Then
            strsql = "select top 1 fdsvid from t_olapdsv where folapid=" & olapid
            dsvid = getsqlvalue(strsql, conndw, "integer")
        End If

        If dsvid = 0 Then
            TipMsg("请先增加数据源视图！", Tips.错误)
            Exit Sub
        End If

        ' uniname produces the name from the base 新CUBE and the OLAP's existing cubes. The same
        ' string fills fname, fname_e and fdesc.
        fname = uniname("新CUBE", "select * from t_cube where folapid=" & olapid, conndw)

        strsql = "insert into t_cube(fname,fname_e,fdesc,fdsvid,folapid) " & _
                " values('" & fname & "','" & fname & "','" & fname & "'," & dsvid & "," & olapid & ")"
        errcode = executeSQLbyTran1(strsql, conndw)
        If errcode <> "" Then
            TipMsg(errcode, Tips.错误)
            Exit Sub
        End If

        ' The new id is read back by name and folapid, so this lookup depends on that pair
        ' matching only the row just inserted.
        strsql = "select fid from t_cube where fname='" + fname + "' and folapid=" & olapid
        cubeid = getsqlvalue(strsql, conndw, "integer")


        ' Walks down from the root through the solution, the OLAP metadata and the cube list nodes
        ' to find the branch to refresh.
        tvwcurnode = searchnode(tvwmenu.Nodes(0), projid.ToString, "解决方案：")
        tvwcurnode = searchnode(tvwcurnode, "OLAP数据库元数据", "")
        tvwcurnode = searchnode(tvwcurnode, "多维数据集", "")

        refreshtvwmenu(tvwcurnode)

        ' After the refresh, the new cube's node is found by its id and name and selected before
        ' setupcube runs.
        tvwmenu.SelectedNode = searchnode(tvwcurnode, cubeid.ToString, fname)

        setupcube()

    End Sub

    ''' <summary>
    ''' Only drops whose source list's first column header contains 数据源视图表 are handled. They take
    ''' the same path as the add-fact-table menu item, with no sender or args.
    ''' </summary>
    Private Sub ListView11_DragDrop(sender As System.Object, e As System.Windows.Forms.DragEventArgs) Handles ListView11.DragDrop
        If Sourcelistview.Columns(0).Text.IndexOf("数据源视图表") >= 0 Then
            menu添加事实表_click(Nothing, Nothing)
        End If
    End Sub

End Class
