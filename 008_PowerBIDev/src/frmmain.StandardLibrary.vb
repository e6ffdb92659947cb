' Lets the user file a source object into a standard-library classification tree, and rebuilds
' branches of the metadata tree menu. When SelectTabPages shows a page, it passes the current id
' values through setArrValue under the tab text, and getidarray reads them back when the page is
' entered. Attaching the standard-library page while isTabPage is set runs its ParentChanged
' setup, which fills the class and type combo boxes, builds tvwlibclass recursively from
' t_libclass and binds my对象编辑 to PropertyGrid23. Saving needs a tree node with no children,
' replaces any row for the same source object, class and type, then detaches the page and
' refreshes the grid. refreshtvwmenu reloads the tvwmenu branches chosen by the clicked node's
' text.
Option Strict Off
Option Explicit On

Imports clrLIBDefine

Partial Public Class frmmain
    Inherits System.Windows.Forms.Form

#Region "标准库设计"
    ''' <summary>
    ''' Pairs each current id field with its f-prefixed counterpart and the tab text; getidarray
    ''' reads through the same pairs and key, so a new id must be added to both methods.
    ''' </summary>
    Private Sub setidarray(ByVal page As String)
        setArrValue(fprojid, page, projid)
        setArrValue(findustryid, page, industryid)
        setArrValue(ftableid, page, tableid)
        setArrValue(fthemeid, page, themeid)
        setArrValue(fvarid, page, varid)
        setArrValue(fconnid, page, connid)
        setArrValue(fthemeconnid, page, themeconnid)
        setArrValue(fthemevarid, page, themevarid)
        setArrValue(ftaskid, page, taskid)
        setArrValue(folapid, page, olapid)
        setArrValue(fdsid, page, dsid)
        setArrValue(fdsvid, page, dsvid)
        setArrValue(fdimid, page, dimid)
        setArrValue(fcubeid, page, cubeid)
        setArrValue(froleid, page, roleid)
        setArrValue(fdrillid, page, drillid)
        setArrValue(fuserid, page, userid)
        setArrValue(fmoditype, page, moditype)
    End Sub
    ''' <summary>
    ''' Restores each id field from getArrValue, using the same pairs and page key as setidarray;
    ''' only the position of moditype differs, which does not matter because each assignment stands
    ''' alone.
    ''' </summary>
    Private Function getidarray(ByVal page As String) As String
        projid = getArrValue(fprojid, page)
        industryid = getArrValue(findustryid, page)
        tableid = getArrValue(ftableid, page)
        themeid = getArrValue(fthemeid, page)
        varid = getArrValue(fvarid, page)
        connid = getArrValue(fconnid, page)
        themeconnid = getArrValue(fthemeconnid, page)
        themevarid = getArrValue(fthemevarid, page)
        taskid = getArrValue(ftaskid, page)
        moditype = getArrValue(fmoditype, page)
        olapid = getArrValue(folapid, page)
        dsid = getArrValue(fdsid, page)
        dsvid = getArrValue(fdsvid, page)
        dimid = getArrValue(fdimid, page)
        cubeid = getArrValue(fcubeid, page)
        roleid = getArrValue(froleid, page)
        drillid = getArrValue(fdrillid, page)
        userid = getArrValue(fuserid, page)
    End Function
    ''' <summary>
    ''' Passing Nothing detaches every page; otherwise the current ids are stored under the page
    ''' text first, and only then is the page attached and selected.
    ''' </summary>
    Private Sub SelectTabPages(ByVal DisplayTabPage As TabPage)
        '先将所有TabPage控建从TabControl中隐藏
        If DisplayTabPage Is Nothing Then            '没有要显示的页,就隐所有的页
            For Each ctrPage As TabPage In TabControl1.TabPages
                ctrPage.Parent = Nothing
            Next
        Else
            '设置idary
            setidarray(DisplayTabPage.Text)
            If Not DisplayTabPage Is Nothing Then
                If DisplayTabPage.Text.IndexOf("表") >= 0 Then
                End If
                ' Must be set before the Parent assignment below: attaching the page raises
                ' ParentChanged, and the standard-library handler only runs its setup while this
                ' flag is True.
                isTabPage = True
                DisplayTabPage.Parent = TabControl1
                TabControl1.SelectTab(DisplayTabPage)
            End If

        End If
    End Sub
    ''' <summary>
    ''' sender is late-bound here (Option Strict Off), so its Text supplies the page title that
    ''' getidarray uses as its key.
    ''' </summary>
    Private Sub TabPage标准库设计_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage标准库设计.Enter
        getidarray(sender.Text)
    End Sub
    ''' <summary>
    ''' ParentChanged fires both when the page is attached and when it is detached; the isTabPage
    ''' guard limits setup to attachments made through SelectTabPages, and the flag is cleared
    ''' further down.
    ''' </summary>
    Private Sub TabPage标准库设计_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage标准库设计.ParentChanged
        If isTabPage = False Then Exit Sub
        '初始化COMBO
        initcombobox(1, ComboBox6)
        _标准库设计_对象大类 = ProPertGridComboBoxValue(1, connectionString)
        ' A nonzero fclass locks the class at position fclass - 1, so fclass 2 selects the second
        ' row. initcombobox has already reset iscomboinit, so this selection raises
        ' ComboBox6_SelectedIndexChanged, which clears tvwlibclass and reloads ComboBox7 before
        ' the reload below.
        If fclass <> 0 Then
            ComboBox6.Enabled = False
            ComboBox6.SelectedIndex = fclass - 1
            my对象编辑.对象大类 = ComboBox6.Text
        Else
            ComboBox6.Enabled = True
        End If
        ' The type list follows the class, as in ComboBox6_SelectedIndexChanged: fclassid 9 for
        ' class 2, else 5.
        initcombobox(IIf(fclass = 2, 9, 5), ComboBox7)
        _标准库设计_对象属性 = ProPertGridComboBoxValue(IIf(fclass = 2, 9, 5), connectionString)
        ' Same rule for the type: ftype 3 selects the third row and locks the combo, while zero
        ' leaves the type open for the user.
        If ftype <> 0 Then
            ComboBox7.SelectedIndex = ftype - 1
            ComboBox7.Enabled = False
            my对象编辑.对象属性 = ComboBox7.Text
        Else
            ComboBox7.Enabled = True
        End If
        ' With no selection, SelectedValue is Nothing and converts to 0 under Option Strict Off,
        ' so tvwmenu_inserttvwlibclass exits at once and the tree holds only its root.
        refreshtvwlibclass(ComboBox6.SelectedValue, ComboBox7.SelectedValue)
        ' Name and source both start as the source object's name; the user may then edit the name
        ' in the property grid, while the source is kept for the overwrite prompt at save.
        my对象编辑.对象名称 = fsourceobjname
        my对象编辑.对象来源 = fsourceobjname
        ' Clearing the flag stops the detach after a save, or any later reparenting, from running
        ' this setup again.
        isTabPage = False
        my对象编辑.是否默认 = True
        refreshtvwlibclass(ComboBox6.SelectedValue, ComboBox7.SelectedValue)
        PropertyGrid23.SelectedObject = my对象编辑
    End Sub

    ''' <summary>
    ''' Fills a combo from t_type for one fclassid, showing fname and binding fitemid as the value.
    ''' iscomboinit stays raised throughout so that ComboBox6_SelectedIndexChanged ignores the
    ''' selection changes caused by rebinding.
    ''' </summary>
    Private Sub initcombobox(ByVal fclassid As Integer, ByVal combo As System.Windows.Forms.ComboBox)
        Dim tmpdt As DataTable
        iscomboinit = True
        strsql = "select fitemid,fname,fdesc from t_type where fclassid=" & fclassid
        tmpdt = Populate(strsql, connectionString, False)
        combo.Text = ""
        combo.DataSource = tmpdt
        combo.DisplayMember = "fname"
        combo.ValueMember = "fitemid"
        ' Binding a DataSource selects the first row automatically; -1 leaves the combo empty so
        ' callers set the index themselves.
        combo.SelectedIndex = -1
        iscomboinit = False
    End Sub

    ''' <summary>
    ''' Rebuilds the class tree under a single root whose key equals its text; because the root ends
    ''' up selected, the save check rejects it whenever it has child nodes.
    ''' </summary>
    Private Sub refreshtvwlibclass(ByVal fclass As Integer, ByVal ftype As Integer)
        Dim rootnode As TreeNode
        tvwlibclass.Nodes.Clear()
        tvwlibclass.ImageList = ImageList1
        rootnode = tvwlibclass.Nodes.Add("行业库对象分类", "行业库对象分类")
        rootnode.ImageKey = "root.ico"
        tvwmenu_inserttvwlibclass(conndw, rootnode, fclass, ftype, 0)
        tvwlibclass.ExpandAll()
        tvwlibclass.SelectedNode = rootnode
    End Sub
    ''' <summary>
    ''' Adds every non-leaf t_libclass row whose fparent matches under node, then recurses with each
    ''' row's fid as the new parent, so the whole hierarchy loads depth-first. For example, a top
    ''' row with fid 12 (fparent 0) triggers a query for fparent=12 before the next top row is read.
    ''' Each level opens its own connection, which stays open while deeper levels run.
    ''' </summary>
    Private Sub tvwmenu_inserttvwlibclass(ByVal vconnstr As String, ByVal node As TreeNode, ByVal fclass As Integer, ByVal ftype As Integer, ByVal fparent As Integer)
        Dim cn As ADODB.Connection
        Dim tmpnode As System.Windows.Forms.TreeNode
        Dim rs As ADODB.Recordset
        Dim tmpSQL As String
        ' A zero class or type, as when a combo has no selection, loads nothing.
        If fclass = 0 Or ftype = 0 Then Exit Sub
        cn = New ADODB.Connection
        rs = New ADODB.Recordset
        cn.Open(vconnstr)
        tmpSQL = "select fid,fname,fdesc from t_libclass where fisleaf=0 and ftype=" & ftype & " and fclass=" & fclass & " and fparent=" & fparent
        rs = cn.Execute(tmpSQL)
        ' An empty result ends the recursion at this level.
        If rs.EOF Then
            cn.Close()
            Exit Sub
        End If
        rs.MoveFirst()
        Do While Not rs.EOF()
            '将函数查找到的结果添加到列表中
            tmpnode = node.Nodes.Add(Trim(rs.Fields("fid").Value.ToString()), Trim(rs.Fields("fname").Value.ToString()))
            tmpnode.ToolTipText = rs.Fields("fdesc").Value.ToString
            tmpnode.ImageKey = "project.ico"
            tvwmenu_inserttvwlibclass(conndw, tmpnode, fclass, ftype, rs.Fields("fid").Value)
            rs.MoveNext()
        Loop
        cn.Close()
    End Sub

    Private Sub PropertyGrid23_SelectedGridItemChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.SelectedGridItemChangedEventArgs) Handles PropertyGrid23.SelectedGridItemChanged
    End Sub


    ''' <summary>
    ''' Checks in order for a non-empty name, then a selected node without children, then an
    ''' existing row for this source object, class and type in industry 1, before replacing that
    ''' row.
    ''' </summary>
    Private Sub Tool_StandardLibrary_Save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tool_StandardLibrary_Save.Click
        Dim i As Integer
        If my对象编辑.对象名称 = "" Then
            TipMsg("请输入名称！", Tips.提示)
        ElseIf tvwlibclass.SelectedNode.FirstNode IsNot Nothing Then
            TipMsg("请选择一个最明细的对象属性值！", Tips.提示)
        Else
            ' FindString returns the first item whose text begins with the given string, or -1, so
            ' the combo selections follow the class and type chosen in the property grid and
            ' supply the ids for the SQL below.
            ComboBox7.SelectedIndex = ComboBox7.FindString(my对象编辑.对象属性)
            ComboBox6.SelectedIndex = ComboBox6.FindString(my对象编辑.对象大类)
            strsql = "select fname from t_libclass where findustryid=1 and frelationid=" & fsourceobjid & " and ftype=" & ComboBox7.SelectedValue & " and fclass=" & ComboBox6.SelectedValue
            errcode = getsqlvalue(strsql, conndw, "string")
            ' getsqlvalue reports failure through its returned text, detected by the error marker;
            ' otherwise the text is the existing object's name, or empty when there is none.
            If errcode.IndexOf("发生错误") >= 0 Then
                TipMsg(errcode, Tips.错误)
            Else
                ' i starts at 1 so a new entry goes ahead without a prompt; for an existing one,
                ' only a reply of 1 to the question continues.
                i = 1
                If errcode <> "" Then
                    i = TipMsg("来源对象[" & my对象编辑.对象来源 & "]已经存在于标准库相同的位置，对象名称为[" & errcode & "]，如果继续，将删除原对象，继续吗？", Tips.询问1)
                End If
                If i = 1 Then
                    ' The delete and the insert are joined into one string passed once to
                    ' executeSQLbyTran1; the delete removes the old entry for this source, class
                    ' and type, and matches nothing for a new one.
                    strsql = "delete from t_libclass where findustryid=1 and frelationid=" & fsourceobjid & " and ftype=" & ComboBox7.SelectedValue & " and fclass=" & ComboBox6.SelectedValue
                    ' Name and description have single quotes doubled for the SQL literal, so a'b
                    ' is written as 'a''b'. fparent is the selected node's key, that is, its fid;
                    ' fisleaf 1 marks the saved row as a leaf, which the loader's fisleaf=0 filter
                    ' keeps out of tvwlibclass.
                    strsql = strsql & String.Format(" insert into t_libclass(fname,fdesc,fclass,ftype,fparent,frelationid,findustryid,fisdefault,fisleaf) " & _
                    " values('{0}','{1}','{2}','{3}','{4}','{5}','{6}','{7}','{8}')", Replace(my对象编辑.对象名称, "'", "''"), Replace(my对象编辑.说明, "'", "''"), ComboBox6.SelectedValue, ComboBox7.SelectedValue, tvwlibclass.SelectedNode.Name, fsourceobjid, 1, my对象编辑.是否默认, 1)
                    errcode = executeSQLbyTran1(strsql, conndw)
                    ' An empty result means the batch succeeded.
                    If errcode <> "" Then
                        TipMsg(errcode, Tips.错误)
                        Exit Sub
                    Else
                        TipMsg("成功保存标准库！", Tips.提示)
                        ' Detaching raises ParentChanged, but isTabPage is already False, so no
                        ' setup runs.
                        TabPage标准库设计.Parent = Nothing
                        SetUpDataGridView1()
                    End If
                End If
            End If
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Ignored while initcombobox rebinds a combo. Otherwise the class tree is cleared, fclass
    ''' takes the chosen id and the type list is reloaded: class 1 uses fclassid 5 and class 2 uses
    ''' fclassid 9, while classes 3 and 4 leave ComboBox7 as it is.
    ''' </summary>
    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        If iscomboinit Then Exit Sub
        tvwlibclass.Nodes.Clear()
        fclass = ComboBox6.SelectedValue
        Select Case ComboBox6.SelectedValue
            Case 1      '数据库表
                initcombobox(5, ComboBox7)
            Case 2      '数据集市表
                initcombobox(9, ComboBox7)
            Case 3      '数据模型
            Case 4      '维度
        End Select
    End Sub

    ''' <summary>
    ''' Closes the page without saving, the same way a successful save does; the ParentChanged guard
    ''' keeps the detach from reinitializing.
    ''' </summary>
    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TabPage标准库设计.Parent = Nothing
        SetUpDataGridView1()
    End Sub

    ''' <summary>
    ''' Nothing rebuilds the whole tree from a new root. Otherwise the node's text runs through a
    ''' series of separate If blocks, not ElseIf, and several blocks replace node with its parent,
    ''' so later tests see the parent. For example, an item "变量：x" is swapped for its folder "变量"
    ''' and reloaded, and the next "变量" test then matches and reloads it again.
    ''' </summary>
    Private Sub refreshtvwmenu(ByVal node As TreeNode)
        Dim aNode As TreeNode
        '树形结构元数据管理
        If node Is Nothing Then
            tvwmenu.Nodes.Clear()
            tvwmenu.ImageList = ImageList1
            ' rootnode is a form-level field, not a local, so the new root remains reachable after
            ' this call.
            rootnode = tvwmenu.Nodes.Add("解决方案", "解决方案")
            rootnode.ImageKey = "root.ico"
            rootnode.ContextMenuStrip = CMenu解决方案
            '递归按照层次的方式，将任务繁殖到树状控件中
            tvwmenu_insertproject(conndw, rootnode)
            '刷新数据表控件
        Else
            ' Three kinds of match are used: = for an exact folder name, IndexOf = 0 for a prefix
            ' and IndexOf >= 0 for text anywhere; which one a block uses decides which nodes it
            ' catches.
            If node.Text = "表" Then
                node.Nodes.Clear()
                node.ContextMenuStrip = CMenu表
                node.Expand()
                tvwmenu_insertdw(conndw, node, projid)
            End If
            ' A "表数据源：" node contains "数据源：" but not at position 0, so the data-source prefix test
            ' further down does not catch it.
            If node.Text.IndexOf("表数据源：") >= 0 Then
                node.Nodes.Clear()
                node.ContextMenuStrip = CMenu表
                node.Expand()
                tvwmenu_inserttable(conndw, node, tableconnid)
            End If
            ' Rebuilt with a fixed 数据源 folder and 变量 folder, then the DTS packages are appended
            ' beside them.
            If node.Text = "数据转换元数据" Then
                node.Nodes.Clear()
                node.ContextMenuStrip = CMenu数据转换
                node.Expand()
                aNode = node.Nodes.Add("数据源", "数据源")
                aNode.ImageKey = "folder.ico"
                aNode.ContextMenuStrip = CMenu数据源
                tvwmenu_insertconn(conndw, aNode, projid)

                aNode = node.Nodes.Add("变量", "变量")
                aNode.ImageKey = "folder.ico"
                aNode.ContextMenuStrip = CMenu变量
                tvwmenu_insertvar(conndw, aNode, projid)
                tvwmenu_insertdts(conndw, node, projid)
            End If
            If node.Text = "数据仓库元数据" Then
                node.Nodes.Clear()
                node.ContextMenuStrip = CMenu数据转换
                node.Expand()
                tvwmenu_insertdts(conndw, node, projid)
            End If
            If node.Text = "解决方案" Then
                node.Nodes.Clear()
                node.ContextMenuStrip = CMenu解决方案
                node.Expand()
                tvwmenu_insertproject(conndw, node)
            End If
            If node.Text.IndexOf("变量：") = 0 Then
                node = node.Parent
                node.Nodes.Clear()
                node.ContextMenuStrip = CMenu变量
                node.Expand()
                tvwmenu_insertvar(conndw, node, projid)
            End If
            If node.Text = "变量" Then
                node.Nodes.Clear()
                node.ContextMenuStrip = CMenu变量
                node.Expand()
                tvwmenu_insertvar(conndw, node, projid)
            End If

            ' Under the 共享数据源 folder, a data source node is expanded with its views, filtered by
            ' connid; anywhere else the node is treated as an item, so its parent folder is
            ' reloaded instead.
            If node.Text.IndexOf("数据源：") = 0 Then
                '共享数据源
                If node.Parent.Text.IndexOf("共享数据源") = 0 Then
                    node.Nodes.Clear()
                    node.ContextMenuStrip = CMenu共享数据源
                    node.Expand()
                    tvwmenu_insertdsv(conndw, node, connid)
                Else
                    node = node.Parent
                    node.Nodes.Clear()
                    node.ContextMenuStrip = CMenu数据源
                    node.Expand()
                    tvwmenu_insertconn(conndw, node, projid)

                End If
            End If


            ' A Dts package gets three fixed folders for data sources, variables and tasks, each
            ' filled by themeid.
            If node.Text.IndexOf("Dts包：") = 0 Then
                node.Nodes.Clear()
                node.Expand()
                node.ContextMenuStrip = CMenu数据转换
                '生成Dts包的3个元数据
                'Dts数据源节点
                aNode = node.Nodes.Add("Dts包数据源", "Dts包数据源")
                aNode.ImageKey = "folder.ico"
                aNode.ContextMenuStrip = CMenuDtx数据源
                tvwmenu_insertdts_themeconnstr(conndw, aNode, themeid)

                'DTS 变量
                aNode = node.Nodes.Add("Dts包变量", "Dts包变量")
                aNode.ImageKey = "folder.ico"
                aNode.ContextMenuStrip = CMenuDts变量
                tvwmenu_insertdts_themevar(conndw, aNode, themeid)

                'DTS 任务
                aNode = node.Nodes.Add("Dts包任务", "Dts包任务")
                aNode.ContextMenuStrip = CMenu任务
                aNode.ImageKey = "folder.ico"
                tvwmenu_insertdts_themetask(conndw, aNode, themeid)
            End If


            If node.Text = "数据源" Then
                node.Nodes.Clear()
                node.ContextMenuStrip = CMenu数据源
                node.Expand()
                tvwmenu_insertconn(conndw, node, projid)
            End If


            ' Climbs to the folder, whose text then also matches the exact "Dts包数据源" test just
            ' below, so the folder is reloaded a second time.
            If node.Text.IndexOf("Dts包数据源：") >= 0 Then
                node = node.Parent
                node.Nodes.Clear()
                node.ContextMenuStrip = CMenuDtx数据源
                node.Expand()
                tvwmenu_insertdts_themeconnstr(conndw, node, themeid)
            End If

            If node.Text = "Dts包数据源" Then
                node.Nodes.Clear()
                node.ContextMenuStrip = CMenuDtx数据源
                node.Expand()
                tvwmenu_insertdts_themeconnstr(conndw, node, themeid)
            End If


            If node.Text = "Dts包变量" Then
                node.Nodes.Clear()
                node.ContextMenuStrip = CMenuDts变量
                node.Expand()
                tvwmenu_insertdts_themevar(conndw, node, themeid)
            End If

            ' Prefix test; because "Dts包变量：" items start with Dts, the earlier "变量：" prefix block
            ' does not catch them.
            If node.Text.IndexOf("Dts包变量：") = 0 Then
                node = node.Parent
                node.Nodes.Clear()
                node.ContextMenuStrip = CMenuDts变量
                node.Expand()
                tvwmenu_insertdts_themevar(conndw, node, themeid)
            End If

            If node.Text = "Dts包任务" Then
                node.Nodes.Clear()
                node.ContextMenuStrip = CMenu任务
                node.Expand()
                tvwmenu_insertdts_themetask(conndw, node, themeid)
            End If

            ' A contains test, so any text holding "任务：" climbs to its parent folder, which is
            ' then reloaded with themeid.
            If node.Text.IndexOf("任务：") >= 0 Then
                node = node.Parent
                node.Nodes.Clear()
                node.ContextMenuStrip = CMenu任务
                node.Expand()
                tvwmenu_insertdts_themetask(conndw, node, themeid)
            End If

            If node.Text = "共享数据源" Then
                node.Nodes.Clear()
                node.ContextMenuStrip = CMenu共享数据源
                tvwmenu_insert_dsv(conndw, node, projid)
                node.Expand()
            End If
            ' A level above 1 guarantees a parent; the And evaluates both sides, so the parent
            ' must exist before its text is read.
            If node.Level > 1 Then
                If node.Text.IndexOf("数据源视图：") >= 0 And node.Parent.Text.IndexOf("数据源：") >= 0 Then
                    node = node.Parent
                    node.Nodes.Clear()
                    node.ContextMenuStrip = CMenu数据源视图
                    tvwmenu_insertdsv(conndw, node, connid)
                    node.Expand()
                End If
            End If
            ' A solution node gets a fixed skeleton of metadata folders, each filled by projid
            ' where it has a loader. dwnode, dtsnode, tablenode, olapnode and desknode are
            ' form-level fields reused here for different folders.
            If node.Text.IndexOf("解决方案：") >= 0 Then
                node.Nodes.Clear()
                node.ContextMenuStrip = CMenu解决方案
                dwnode = node.Nodes.Add("共享元数据", "共享元数据")
                dwnode.ImageKey = "share.ico"
                dtsnode = dwnode.Nodes.Add("共享数据源", "共享数据源")
                dtsnode.ImageKey = "folder.ico"
                dtsnode.ContextMenuStrip = CMenu共享数据源
                tvwmenu_insert_dsv(conndw, dtsnode, projid)

                dwnode = node.Nodes.Add("数据仓库元数据", "数据仓库元数据")
                dwnode.ImageKey = "dw.ico"
                tablenode = dwnode.Nodes.Add("表", "表")
                tablenode.ImageKey = "folder.ico"
                tablenode.ContextMenuStrip = CMenu表
                tvwmenu_insertdw(conndw, tablenode, projid)

                dtsnode = node.Nodes.Add("数据转换元数据", "数据转换元数据")
                dtsnode.ImageKey = "dts.ico"
                dtsnode.ContextMenuStrip = CMenu数据转换
                aNode = dtsnode.Nodes.Add("变量", "变量")
                aNode.ImageKey = "folder.ico"
                aNode.ContextMenuStrip = CMenu变量
                tvwmenu_insertvar(conndw, aNode, projid)
                tvwmenu_insertdts(conndw, dtsnode, projid)


                olapnode = node.Nodes.Add("OLAP数据库元数据", "OLAP数据库元数据")
                olapnode.ImageKey = "olap.ico"
                olapnode.ContextMenuStrip = CMenuOLAP
                tvwmenu_insertolap(conndw, olapnode, projid)

                ' The key differs from the text; on a later refresh, the exact test below matches
                ' the text "OLAP桌面展示元数据".
                desknode = node.Nodes.Add("桌面展示元数据", "OLAP桌面展示元数据")
                desknode.ImageKey = "olap.ico"
                tvwmenu_insertdesk(conndw, desknode, projid)


                desknode = node.Nodes.Add("智能报告元数据", "智能报告元数据")
                desknode.ImageKey = "olap.ico"
                ' The four report children are fixed entries with no loader behind them.
                aNode = desknode.Nodes.Add("报告方案设计", "报告方案设计")
                aNode.ImageKey = "olap.ico"
                aNode = desknode.Nodes.Add("报告格式设计", "报告格式设计")
                aNode.ImageKey = "olap.ico"
                aNode = desknode.Nodes.Add("报告权限设计", "报告权限设计")
                aNode.ImageKey = "olap.ico"
                aNode = desknode.Nodes.Add("生成报告", "生成报告")
                aNode.ImageKey = "olap.ico"
            End If
            If node.Text = "OLAP桌面展示元数据" Then
                node.Nodes.Clear()
                node.Expand()
                tvwmenu_insertdesk(conndw, node, projid)
            End If

            If node.Text = "OLAP数据库元数据" Then
                node.Nodes.Clear()
                node.ContextMenuStrip = CMenuOLAP
                node.Expand()
                tvwmenu_insertolap(conndw, node, projid)
            End If

            ' An OLAP database node gets five folders for data sources, views, dimensions, cubes
            ' and roles, each filled by olapid.
            If node.Text.IndexOf("OLAP数据库：") >= 0 Then
                node.Nodes.Clear()
                node.Expand()
                node.ContextMenuStrip = CMenuOLAP
                aNode = node.Nodes.Add("OLAP数据源", "OLAP数据源")
                aNode.ImageKey = "folder.ico"
                aNode.ContextMenuStrip = CMenuOlap数据源
                tvwmenu_insert_olapds(conndw, aNode, olapid)
                aNode = node.Nodes.Add("数据源视图", "数据源视图")
                aNode.ImageKey = "folder.ico"
                aNode.ContextMenuStrip = CMenu数据源视图
                tvwmenu_insert_olapdsv(conndw, aNode, olapid)
                aNode = node.Nodes.Add("维度", "维度")
                aNode.ContextMenuStrip = CMenu维度
                aNode.ImageKey = "folder.ico"
                tvwmenu_insert_olapdim(conndw, aNode, olapid)
                aNode = node.Nodes.Add("多维数据集", "多维数据集")
                aNode.ImageKey = "folder.ico"
                aNode.ContextMenuStrip = CMenuCube
                tvwmenu_insert_olapcube(conndw, aNode, olapid)
                aNode = node.Nodes.Add("角色", "角色")
                aNode.ImageKey = "folder.ico"
                aNode.ContextMenuStrip = CMenu角色
                tvwmenu_insert_olaprole(conndw, aNode, olapid)
            End If

            If node.Text = "角色" Then
                node.Nodes.Clear()
                node.Expand()
                tvwmenu_insert_olaprole(conndw, node, olapid)
            End If

            ' A role item climbs to its 角色 folder and reloads it; the exact 角色 test comes earlier,
            ' so this reload happens only once.
            If node.Text.IndexOf("角色：") >= 0 Then
                node = node.Parent
                node.Nodes.Clear()
                node.Expand()
                tvwmenu_insert_olaprole(conndw, node, olapid)
            End If

            ' Drill SQL lists are keyed by projid rather than olapid.
            If node.Text = "钻取SQL" Then
                node.Nodes.Clear()
                node.Expand()
                tvwmenu_insertdrill(conndw, node, projid)
            End If

            If node.Text.IndexOf("钻取SQL：") >= 0 Then
                node = node.Parent
                node.Nodes.Clear()
                node.Expand()
                tvwmenu_insertdrill(conndw, node, projid)
            End If

            If node.Text = "数据源视图" Then
                node.Nodes.Clear()
                node.Expand()
                tvwmenu_insert_olapdsv(conndw, node, olapid)
            End If

            If node.Text = "维度" Then
                node.Nodes.Clear()
                node.Expand()
                tvwmenu_insert_olapdim(conndw, node, olapid)
            End If

            If node.Text = "多维数据集" Then
                node.Nodes.Clear()
                node.Expand()
                tvwmenu_insert_olapcube(conndw, node, olapid)
            End If

            ' Climbs to the folder, whose text then matches the exact "OLAP数据源" test below, so it
            ' is reloaded again.
            If node.Text.IndexOf("OLAP数据源：") >= 0 Then
                node = node.Parent
                node.Nodes.Clear()
                node.Expand()
                tvwmenu_insert_olapds(conndw, node, olapid)
            End If
            If node.Text = "OLAP数据源" Then
                node.Nodes.Clear()
                node.Expand()
                tvwmenu_insert_olapds(conndw, node, olapid)
            End If
        End If
    End Sub

End Class
