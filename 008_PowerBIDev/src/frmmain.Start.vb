' frmmain's start (Load with the login), the metadata tree loaders, getid and initcombobox1. The tree's
' nodes are those refreshtvwmenu, tvwmenu_MouseClick and tvwmenu_DragDrop read: item text
' "<kind>：<name>", Name = the row's fid, Tag = the link row's fid (or forder / fsource / findustryid).
Partial Public Class frmmain

    ''' <summary>The list view loader the code calls as method.initlistview (frmmain.Dimensions.vb).</summary>
    Private ReadOnly Property method As frmmain
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' Start: the login comes first (it sets conndw, connectionString, servername, the licence
    ''' flags ...); then the id arrays are keyed by the tab captions, the pages hidden, the
    ''' name/description switch filled and the tree built.
    ''' </summary>
    Private Sub frmmain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim login As New fmLogin
        If login.ShowDialog() <> DialogResult.OK Then End
        initidarray()
        ' every page hidden, as SelectTabPages(Nothing) does (Mono's TabPageCollection enumerator
        ' skips pages that are removed while it runs)
        TabControl1.TabPages.Clear()
        ' a page that holds the focus is removed on saves and closes: Mono then moves the focus to the
        ' next tab stop before TabControl1 updates its selection, and it throws from SelectedTab
        TabControl1.TabStop = False
        ToolStripComboBox1.Items.Clear()
        ToolStripComboBox1.Items.Add("显示名称")
        ToolStripComboBox1.Items.Add("显示描述")
        ToolStripComboBox1.SelectedIndex = 0
        refreshtvwmenu(Nothing)
    End Sub

    ''' <summary>Column 1 of each id array holds a tab caption: setidarray/getidarray find their row by it.</summary>
    Private Sub initidarray()
        Dim arrs()(,) As String = {fprojid, findustryid, fthemeid, ftaskid, fthemeconnid, fthemevarid, fvarid, fconnid, ftableid, fmoditype, folapid, fdsid, fdsvid, fdimid, fcubeid, froleid, fdrillid, fuserid}
        For i As Integer = 0 To TabControl1.TabPages.Count - 1
            For Each arr As String(,) In arrs
                arr(i, 1) = TabControl1.TabPages(i).Text
                arr(i, 0) = "0"
            Next
        Next
    End Sub

    ''' <summary>A right click selects the node first, so the context menus act on it (as tvwcube1 does).</summary>
    Private Sub tvwmenu_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvwmenu.NodeMouseClick
        tvwmenu.SelectedNode = e.Node
    End Sub

    ''' <summary>Sets every id from the node and its ancestors (as getid_cube does for the cube tree).</summary>
    Private Sub getid(ByVal node1 As TreeNode)
        Dim nodestr As String
        Dim first As Boolean = True
        projid = 0 : industryid = 0 : tableconnid = 0 : tableid = 0 : connid = 0 : themeid = 0
        themeconnid = 0 : varid = 0 : themevarid = 0 : taskid = 0 : olapid = 0 : dsid = 0
        dsvid = 0 : olapdsvid = 0 : dimid = 0 : cubeid = 0 : roleid = 0 : drillid = 0
        Do While Not node1 Is Nothing
            nodestr = node1.Text
            If nodestr.IndexOf("解决方案：") = 0 Then
                projid = CInt(node1.Name)
                projname = nodestr
                industryid = Val(node1.Tag & "")
            ElseIf nodestr.IndexOf("表数据源：") = 0 Then
                tableconnid = CInt(node1.Name)
                If connid = 0 Then connid = tableconnid
            ElseIf Not node1.Parent Is Nothing AndAlso node1.Parent.Text.IndexOf("表数据源：") = 0 Then
                tableid = CInt(node1.Name)
            ElseIf nodestr.IndexOf("数据源：") = 0 Then
                If connid = 0 Then connid = CInt(node1.Name)
            ElseIf nodestr.IndexOf("Dts包数据源：") = 0 Then
                connid = CInt(node1.Name)
                themeconnid = Val(node1.Tag & "")
            ElseIf nodestr.IndexOf("OLAP数据源：") = 0 Then
                connid = CInt(node1.Name)
                dsid = Val(node1.Tag & "")
            ElseIf nodestr.IndexOf("变量：") = 0 Then
                varid = CInt(node1.Name)
            ElseIf nodestr.IndexOf("Dts包变量：") = 0 Then
                varid = CInt(node1.Name)
                themevarid = Val(node1.Tag & "")
            ElseIf nodestr.IndexOf("Dts包：") = 0 Then
                themeid = CInt(node1.Name)
                If first Then orderid = Val(node1.Tag & "")
            ElseIf nodestr.IndexOf("任务：") = 0 Or nodestr.IndexOf("数据流任务：") = 0 Then
                taskid = CInt(node1.Name)
                orderid = Val(node1.Tag & "")
            ElseIf nodestr.IndexOf("OLAP数据库：") = 0 Then
                olapid = CInt(node1.Name)
            ElseIf nodestr.IndexOf("数据源视图：") = 0 Then
                dsvid = CInt(node1.Name)
                olapdsvid = Val(node1.Tag & "")
            ElseIf nodestr.IndexOf("维度：") = 0 Then
                dimid = CInt(node1.Name)
            ElseIf nodestr.IndexOf("多维数据集：") = 0 Then
                cubeid = node1.Name
            ElseIf nodestr.IndexOf("角色：") = 0 Then
                roleid = CInt(node1.Name)
            ElseIf nodestr.IndexOf("钻取SQL：") = 0 Then
                drillid = CInt(node1.Name)
            End If
            first = False
            node1 = node1.Parent
        Loop
    End Sub

    ''' <summary>Binds a combo to a query (display and value columns); Frmolaptest calls it too.</summary>
    Public Sub initcombobox1(ByVal sql As String, ByVal fname As String, ByVal fid As String, ByVal combo As ComboBox)
        iscomboinit = True
        Dim tb As DataTable = Populate(sql, connectionString, False)
        combo.Text = ""
        combo.DataSource = tb
        combo.DisplayMember = fname
        combo.ValueMember = fid
        combo.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        combo.AutoCompleteSource = AutoCompleteSource.ListItems
        combo.SelectedIndex = -1
        iscomboinit = False
    End Sub

#Region "树形结构加载"
    ''' <summary>
    ''' Adds one node per row of sql under node: text prefix &amp; name (fname, or fdesc when
    ''' descriptions are shown; the other one is the tooltip), Name = fid, Tag = the tag column.
    ''' Returns the nodes added.
    ''' </summary>
    Private Function tvwmenu_additems(ByVal vconnstr As String, ByVal node As TreeNode, ByVal sql As String, ByVal prefix As String, ByVal tagfield As String, ByVal imagekey As String, ByVal menu As ContextMenuStrip) As List(Of TreeNode)
        Dim added As New List(Of TreeNode)
        Dim conn As New ADODB.Connection
        Dim rst As ADODB.Recordset
        Dim tmpnode As TreeNode
        Dim fname, fdesc As String
        conn.Open(vconnstr)
        rst = conn.Execute(sql)
        Do While Not rst.EOF
            fname = Trim(rst.Fields("fname").Value.ToString)
            fdesc = Trim(rst.Fields("fdesc").Value.ToString)
            If Not showname And fdesc <> "" Then
                tmpnode = node.Nodes.Add(Trim(rst.Fields("fid").Value.ToString), prefix & fdesc)
                tmpnode.ToolTipText = fname
            Else
                tmpnode = node.Nodes.Add(Trim(rst.Fields("fid").Value.ToString), prefix & fname)
                tmpnode.ToolTipText = fdesc
            End If
            If tagfield <> "" Then tmpnode.Tag = rst.Fields(tagfield).Value.ToString
            tmpnode.ImageKey = imagekey
            tmpnode.SelectedImageKey = imagekey
            tmpnode.ContextMenuStrip = menu
            added.Add(tmpnode)
            rst.MoveNext()
        Loop
        conn.Close()
        Return added
    End Function

    '解决方案：each with its metadata folders
    Private Sub tvwmenu_insertproject(ByVal vconnstr As String, ByVal node As TreeNode)
        Dim saveid As Integer = projid
        For Each n As TreeNode In tvwmenu_additems(vconnstr, node, "select fid,fname,fdesc,findustryid from t_project order by fid", "解决方案：", "findustryid", "project.ico", CMenu解决方案)
            projid = CInt(n.Name)
            refreshtvwmenu(n)
        Next
        projid = saveid
    End Sub

    '共享数据源 → 数据源：, each with its data source views
    Private Sub tvwmenu_insert_dsv(ByVal vconnstr As String, ByVal node As TreeNode, ByVal fprojid As Integer)
        For Each n As TreeNode In tvwmenu_additems(vconnstr, node, "select fid,fname,fdesc,fsource from t_connstr where fprojid=" & fprojid & " order by fid", "数据源：", "fsource", "DataSource.ico", CMenu共享数据源)
            tvwmenu_insertdsv(vconnstr, n, CInt(n.Name))
        Next
    End Sub

    '数据源视图：of a data source
    Private Sub tvwmenu_insertdsv(ByVal vconnstr As String, ByVal node As TreeNode, ByVal fconnid As Integer)
        tvwmenu_additems(vconnstr, node, "select fid,fname,fdesc from t_datasourceview where fconnid=" & fconnid & " order by fname", "数据源视图：", "", "DataSourceview.ico", CMenu数据源视图)
    End Sub

    '表 → 表数据源：, each with its tables
    Private Sub tvwmenu_insertdw(ByVal vconnstr As String, ByVal node As TreeNode, ByVal fprojid As Integer)
        For Each n As TreeNode In tvwmenu_additems(vconnstr, node, "select fid,fname,fdesc from t_connstr where fprojid=" & fprojid & " order by fid", "表数据源：", "", "DataSource.ico", CMenu表)
            tvwmenu_inserttable(vconnstr, n, CInt(n.Name))
        Next
    End Sub

    'tables of a table data source
    Private Sub tvwmenu_inserttable(ByVal vconnstr As String, ByVal node As TreeNode, ByVal fconnid As Integer)
        tvwmenu_additems(vconnstr, node, "select fid,fname,fdesc from t_tables where fconnid=" & fconnid & " order by forder,fname", "", "", "table.ico", CMenu表1)
    End Sub

    '数据源：of the solution (data transformation)
    Private Sub tvwmenu_insertconn(ByVal vconnstr As String, ByVal node As TreeNode, ByVal fprojid As Integer)
        tvwmenu_additems(vconnstr, node, "select fid,fname,fdesc,fsource from t_connstr where fprojid=" & fprojid & " order by fid", "数据源：", "fsource", "DataSource.ico", CMenu数据源1)
    End Sub

    '变量：
    Private Sub tvwmenu_insertvar(ByVal vconnstr As String, ByVal node As TreeNode, ByVal fprojid As Integer)
        tvwmenu_additems(vconnstr, node, "select fid,fname,fdesc from t_variables where fprojid=" & fprojid & " order by fname", "变量：", "", "var.ico", CMenu变量1)
    End Sub

    'Dts包：in their order, each with its three folders
    Private Sub tvwmenu_insertdts(ByVal vconnstr As String, ByVal node As TreeNode, ByVal fprojid As Integer)
        Dim saveid As Integer = themeid
        For Each n As TreeNode In tvwmenu_additems(vconnstr, node, "select fid,fname,fdesc,forder from t_theme where fprojid=" & fprojid & " order by forder", "Dts包：", "forder", "dts.ico", CMenu数据转换)
            themeid = CInt(n.Name)
            refreshtvwmenu(n)
        Next
        themeid = saveid
    End Sub

    'Dts包数据源：(Tag = t_themeconnstr.fid)
    Private Sub tvwmenu_insertdts_themeconnstr(ByVal vconnstr As String, ByVal node As TreeNode, ByVal fthemeid As Integer)
        tvwmenu_additems(vconnstr, node, "select b.fid,b.fname,b.fdesc,a.fid as flinkid from t_themeconnstr a join t_connstr b on a.fconnid=b.fid where a.fthemeid=" & fthemeid & " order by b.fid", "Dts包数据源：", "flinkid", "DataSource.ico", CMenuDtx数据源)
    End Sub

    'Dts包变量：(Tag = t_themevars.fid)
    Private Sub tvwmenu_insertdts_themevar(ByVal vconnstr As String, ByVal node As TreeNode, ByVal fthemeid As Integer)
        tvwmenu_additems(vconnstr, node, "select b.fid,b.fname,b.fdesc,a.fid as flinkid from t_themevars a join t_variables b on a.fvarid=b.fid where a.fthemeid=" & fthemeid & " order by b.fname", "Dts包变量：", "flinkid", "var.ico", CMenuDts变量)
    End Sub

    '任务：/ 数据流任务：(ftype 4) in their order (Tag = forder)
    Private Sub tvwmenu_insertdts_themetask(ByVal vconnstr As String, ByVal node As TreeNode, ByVal fthemeid As Integer)
        For Each n As TreeNode In tvwmenu_additems(vconnstr, node, "select fid,fname,fdesc,forder,ftype from t_task where fthemeid=" & fthemeid & " order by forder", "任务：", "forder", "task.ico", CMenu任务1)
            If getsqlvalue("select ftype from t_task where fid=" & n.Name, vconnstr, "integer") = 4 Then
                n.Text = "数据流任务：" & n.Text.Substring(3)
                n.ImageKey = "dataflow.ico"
                n.SelectedImageKey = "dataflow.ico"
            End If
        Next
    End Sub

    'OLAP数据库：each with its five folders
    Private Sub tvwmenu_insertolap(ByVal vconnstr As String, ByVal node As TreeNode, ByVal fprojid As Integer)
        Dim saveid As Integer = olapid
        For Each n As TreeNode In tvwmenu_additems(vconnstr, node, "select fid,fname,fdesc from t_olap where fprojid=" & fprojid & " order by fname", "OLAP数据库：", "", "olap.ico", CMenuOLAP)
            olapid = CInt(n.Name)
            refreshtvwmenu(n)
        Next
        olapid = saveid
    End Sub

    'OLAP数据源：(Tag = t_datasource.fid)
    Private Sub tvwmenu_insert_olapds(ByVal vconnstr As String, ByVal node As TreeNode, ByVal folapid As Integer)
        tvwmenu_additems(vconnstr, node, "select b.fid,b.fname,b.fdesc,a.fid as flinkid from t_datasource a join t_connstr b on a.fconnid=b.fid where a.folapid=" & folapid & " order by b.fid", "OLAP数据源：", "flinkid", "DataSource.ico", CMenuOlap数据源)
    End Sub

    '数据源视图：of an OLAP database (Tag = t_olapdsv.fid)
    Private Sub tvwmenu_insert_olapdsv(ByVal vconnstr As String, ByVal node As TreeNode, ByVal folapid As Integer)
        tvwmenu_additems(vconnstr, node, "select b.fid,b.fname,b.fdesc,a.fid as flinkid from t_olapdsv a join t_datasourceview b on a.fdsvid=b.fid where a.folapid=" & folapid & " order by b.fname", "数据源视图：", "flinkid", "DataSourceview.ico", CMenu数据源视图)
    End Sub

    '维度：
    Private Sub tvwmenu_insert_olapdim(ByVal vconnstr As String, ByVal node As TreeNode, ByVal folapid As Integer)
        tvwmenu_additems(vconnstr, node, "select fid,fname,fdesc from t_dim where folapid=" & folapid & " order by fname", "维度：", "", "Dimension.ico", CMenu维度)
    End Sub

    '多维数据集：
    Private Sub tvwmenu_insert_olapcube(ByVal vconnstr As String, ByVal node As TreeNode, ByVal folapid As Integer)
        tvwmenu_additems(vconnstr, node, "select fid,fname,fdesc from t_cube where folapid=" & folapid & " order by fname", "多维数据集：", "", "Cube.ico", CMenuCube)
    End Sub

    '角色：
    Private Sub tvwmenu_insert_olaprole(ByVal vconnstr As String, ByVal node As TreeNode, ByVal folapid As Integer)
        tvwmenu_additems(vconnstr, node, "select fid,fname,fdesc from t_olaprole where folapid=" & folapid & " order by fname", "角色：", "", "Role.ico", CMenu角色)
    End Sub

    'OLAP桌面展示元数据: 钻取SQL folder, 登录用户, 登录菜单 (the nodes tvwmenu_MouseClick opens)
    Private Sub tvwmenu_insertdesk(ByVal vconnstr As String, ByVal node As TreeNode, ByVal fprojid As Integer)
        Dim aNode As TreeNode
        aNode = node.Nodes.Add("钻取SQL", "钻取SQL")
        aNode.ImageKey = "folder.ico"
        aNode.ContextMenuStrip = CMenu钻取
        tvwmenu_insertdrill(vconnstr, aNode, fprojid)
        aNode = node.Nodes.Add("登录用户", "登录用户")
        aNode.ImageKey = "folder.ico"
        aNode = node.Nodes.Add("登录菜单", "登录菜单")
        aNode.ImageKey = "folder.ico"
    End Sub

    '钻取SQL：
    Private Sub tvwmenu_insertdrill(ByVal vconnstr As String, ByVal node As TreeNode, ByVal fprojid As Integer)
        tvwmenu_additems(vconnstr, node, "select fid,fname,fdesc from t_drill where fprojid=" & fprojid & " order by fname", "钻取SQL：", "", "calc.ico", CMenu钻取)
    End Sub
#End Region

End Class
