''' <summary>
''' Maintains a budget-dimension tree stored in t_budgetdimension in the account-set database picked
''' in C_acctname, and fills it from the department tree in t_department. Loading fills the
''' account-set list. Picking a set rebuilds connsource and both trees: TreeView1 from
''' t_budgetdimension, and TreeView2 from departments not yet copied. Each node's row values go into
''' parallel arrays keyed by the node Name. Checked departments are copied in by Command5 or by
''' dragging, through the recursive getselect. Command1, Command2 and modi enter an edit mode that
''' c_ok commits and c_cancel abandons, while del, the context menu and Command6 delete. After each
''' change the trees are reread, so arrays and nodes stay in step.
''' </summary>
Public Class fbudget_dimension
    ''' <summary>
    ''' v_Tdestdataname is filled from slot 1 by loaddatabase in the same order as the C_acctname
    ''' items, so list index i maps to slot i + 1.
    ''' </summary>
    Dim v_username(1000) As String, v_Tdestdataname(1000) As String, v_fullnumber(1000) As String, v_formula(1000) As String
    Dim changed As Boolean
    Dim keytxt As String
    ''' <summary>
    ''' Holds the largest fnumber read by the add handlers; it is a String, and number.Text gets
    ''' maxmenuid + 1 through implicit numeric conversion.
    ''' </summary>
    Dim maxmenuid As String
    ''' <summary>
    ''' Edit mode read by c_ok: "0" adds a sibling of the current node, "1" adds a child under it,
    ''' and "2" edits the current node.
    ''' </summary>
    Dim addflag As String
    ''' <summary>
    ''' Node last passed to nodeselect; c_ok, del and the context-menu delete act on this node, not
    ''' on SelectedNode.
    ''' </summary>
    Dim curtvw As TreeNode
    ''' <summary>
    ''' Set only inside menurefresh, and accountrefresh's query excludes ids found in this table, so
    ''' menurefresh0 must run before accountrefresh0.
    ''' </summary>
    Dim accttable As String
    ''' <summary>
    ''' parentname is the ffullname prefix for new or edited rows; oldname is the full name that
    ''' modi captures before an edit, and c_ok uses it to rewrite descendants' full names.
    ''' </summary>
    Dim parentname As String, oldname As String
    Dim node As TreeNode
    ''' <summary>
    ''' Count of filled rows in the TreeView1 arrays below; rows start at 1, and each array has room
    ''' for rows 0 to 1000.
    ''' </summary>
    Dim total1 As Integer
    ''' <summary>
    ''' For each row, column 0 holds the database value and column 1 holds the TreeNode Name
    ''' ("faccountid ID"), which is the key passed to getArrValue.
    ''' </summary>
    Dim v_level(1000, 2) As String
    Dim v_number(1000, 2) As String
    Dim v_parent(1000, 2) As String
    Dim v_fullname(1000, 2) As String
    Dim v_menuid(1000, 2) As String
    Dim v_type(1000, 2) As String
    Dim v_rollup(1000, 2) As String
    Dim v_isclass(1000, 2) As String

    ''' <summary>
    ''' total2 and the *1 arrays mirror total1 and the v_* arrays for the department rows shown in
    ''' TreeView2.
    ''' </summary>
    Dim total2 As Integer
    Dim v_number1(1000, 2) As String
    Dim v_parent1(1000, 2) As String
    Dim v_menuid1(1000, 2) As String
    Dim v_name1(1000, 2) As String
    Dim v_detail1(1000, 2) As String
    Dim v_level1(1000, 2) As String
    ''' <summary>
    ''' Editing controls stay disabled until an account set is chosen; loaddatabase only fills the
    ''' list and builds no tree.
    ''' </summary>
    Private Sub fbudget_dimension_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        c_ok.Enabled = False
        c_cancel.Enabled = False
        menuname.Enabled = False
        parent_Renamed.Enabled = False
        level.Enabled = False
        loaddatabase()
    End Sub
    ''' <summary>
    ''' connsource must be rebuilt before the refresh calls, because menurefresh and accountrefresh
    ''' both open it.
    ''' </summary>
    Private Sub C_acctname_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_acctname.SelectedIndexChanged
        ' The +1 offset matches loaddatabase, which writes from slot 1; for example, the first
        ' list item (index 0) reads v_Tdestdataname(1).
        destdataname = v_Tdestdataname(C_acctname.SelectedIndex + 1)
        connsource = "Provider=SQLOLEDB.1;Password=" & destuserpass & ";Persist Security Info=False" & _
            ";User ID=" & destusername & ";Initial Catalog=" & destdataname & ";Data Source=" & destservername
        Command5.Enabled = True
        Command6.Enabled = True
        Command1.Enabled = True
        Command2.Enabled = True
        del.Enabled = True
        modi.Enabled = True
        kmjjrefresh()
        ' menurefresh0 runs first because it sets accttable, which accountrefresh0's department
        ' query needs.
        menurefresh0()
        accountrefresh0()
        ' Selecting the root resets curtvw and the detail fields through nodeselect.
        TreeView1.SelectedNode = TreeView1.Nodes(0)
        nodeselect(TreeView1.Nodes(0))
    End Sub
    ''' <summary>
    ''' Reads the account-set list from multidatabase in the defaultdw database. Returns "" on
    ''' success, or Nothing after showing an error.
    ''' </summary>
    Function loaddatabase() As String
        Dim conn As New ADODB.Connection, rs As ADODB.Recordset, count As Integer, i As Integer, sql As String
        Try
            ' Items are removed from the end backwards so each index stays valid while the list
            ' shrinks; with 3 items it removes index 2, then 1, then 0.
            count = C_acctname.Items.Count
            For i = 1 To count
                C_acctname.Items.Remove(C_acctname.Items(count - i))
            Next
            C_acctname.Text = ""
            ''创建到总部的连接
            conndest = "Provider=SQLOLEDB.1;Password=" & destuserpass & ";Persist Security Info=False" & _
                ";User ID=" & destusername & ";Initial Catalog=" & defaultdw & ";Data Source=" & destservername
            conn.Open(conndest)
            sql = "select acctname,databasename,sourceservername,sourceuserpass,dwname,period from multidatabase"
            rs = conn.Execute(sql)
            If Not rs.EOF Then
                rs.MoveFirst()
                ' The first set's name is placed in the combo text. The array fill below starts at
                ' slot 1 to line up with list indexes.
                C_acctname.Text = Trim(rs.Fields(0).Value.ToString)
                i = 1
                Do While Not rs.EOF
                    C_acctname.Items.Add(Trim(rs.Fields(0).Value.ToString))
                    '记录各帐套真实库名
                    v_Tdestdataname(i) = Trim(rs.Fields(4).Value.ToString)
                    rs.MoveNext()
                    i = i + 1
                Loop
            End If
            rs.Close()
            rs = Nothing
            conn.Close()
            conn = Nothing
            Return ""
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        Finally
            ' Reached on both success and failure; it closes the connection only if an exception
            ' left it open.
            If conn IsNot Nothing AndAlso conn.State = ADODB.ObjectStateEnum.adStateOpen Then conn.Close()
            conn = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Resets the rollup choices to the three symbols written into frollup, with "+" as the
    ''' default.
    ''' </summary>
    Sub kmjjrefresh()
        Dim i As Integer, count As Integer
        count = kmjj.Items.Count
        For i = 1 To count
            kmjj.Items.Remove(kmjj.Items(count - i))
        Next
        kmjj.Items.Add("+")
        kmjj.Items.Add("-")
        kmjj.Items.Add("~")
        kmjj.Text = "+"
    End Sub
    '菜单维护
    Sub menurefresh0()
        ' The root Name "0 ID" follows the same "id ID" pattern as other nodes, with id "0" being
        ' the fparentid of top-level rows. total1 is reset so the arrays refill from row 1.
        TreeView1.Nodes.Clear()
        node = TreeView1.Nodes.Add("0 ID", "预算维度结构")
        total1 = 0
        menurefresh("0", node)
        TreeView1.ExpandAll()
    End Sub
    ''' <summary>
    ''' Depth-first load. Each row whose fparentid equals nodekey becomes a child node of nnode and
    ''' an array row, and then the method recurses with that row's faccountid. Descendants therefore
    ''' sit under their parent, with siblings in fnumber order. Each recursion level opens its own
    ''' connection.
    ''' </summary>
    Sub menurefresh(ByVal nodekey As String, ByVal nnode As TreeNode)
        Dim conn As New ADODB.Connection, rs As ADODB.Recordset, sql As String
        Dim tnode As TreeNode
        Try
            conn.Open(connsource)
            accttable = "t_budgetdimension"
            sql = "select * from " & accttable & " where fparentid='" & nodekey & "' order by fnumber"
            rs = conn.Execute(sql)
            ' A node with no children returns here; the Finally block still runs and closes the
            ' connection.
            If rs.EOF Then Exit Sub
            rs.MoveFirst()
            Do While Not rs.EOF
                ' The node key is faccountid plus " ID", which is the lookup key stored in column
                ' 1 of the arrays.
                tnode = nnode.Nodes.Add(rs.Fields("faccountid").Value.ToString & " ID", rs.Fields("fname").Value.ToString)
                ' A 1001st row would exceed the array bound; the exception is caught below and
                ' shown, and loading of that branch stops.
                total1 = total1 + 1
                v_level(total1, 0) = rs.Fields("flevel").Value.ToString
                v_number(total1, 0) = rs.Fields("fnumber").Value.ToString
                v_parent(total1, 0) = rs.Fields("fparentid").Value.ToString
                v_fullname(total1, 0) = rs.Fields("ffullname").Value.ToString
                v_menuid(total1, 0) = rs.Fields("faccountid").Value.ToString
                v_type(total1, 0) = rs.Fields("ftype").Value.ToString
                v_rollup(total1, 0) = rs.Fields("frollup").Value.ToString
                v_isclass(total1, 0) = rs.Fields("fisclass").Value.ToString

                ' Every array gets the same key in column 1, so one node Name finds the matching
                ' row in any of them.
                v_level(total1, 1) = tnode.Name
                v_number(total1, 1) = tnode.Name
                v_parent(total1, 1) = tnode.Name
                v_fullname(total1, 1) = tnode.Name
                v_menuid(total1, 1) = tnode.Name
                v_type(total1, 1) = tnode.Name
                v_rollup(total1, 1) = tnode.Name
                v_isclass(total1, 1) = tnode.Name

                '递归处理
                menurefresh(rs.Fields("faccountid").Value.ToString, tnode)
                ' The recursive call uses its own connection and recordset, so this recordset's
                ' position survives it.
                rs.MoveNext()
            Loop
            rs.Close()
            conn.Close()
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        Finally
            If conn.State = ADODB.ObjectStateEnum.adStateOpen Then conn.Close()
            conn = Nothing
        End Try
    End Sub
    '科目维护
    Sub accountrefresh0()
        ' total2 is reset here so the department arrays refill from row 1.
        TreeView2.Nodes.Clear()
        node = TreeView2.Nodes.Add("0 ID", "部门结构")
        total2 = 0
        ' The top-level department parent id depends on erpbrand: "0" in the first branch and "**"
        ' otherwise.
        If erpbrand.ToLower = "kingdee" Then
            accountrefresh("0", node)
        Else
            accountrefresh("**", node)
        End If
        TreeView2.ExpandAll()
    End Sub
    ''' <summary>
    ''' Builds TreeView2 depth-first the same way menurefresh builds TreeView1. Non-detail
    ''' departments always appear. Detail departments appear only if their fitemid is not already a
    ''' faccountid in accttable, so departments already copied drop out after a reload.
    ''' </summary>
    Sub accountrefresh(ByVal nodekey As String, ByVal nnode As TreeNode)
        Dim conn As New ADODB.Connection, rs As ADODB.Recordset, sql As String
        Dim tnode As TreeNode
        Try
            conn.Open(connsource)
            If erpbrand.ToLower = "kingdee" Then
                ' In this branch fdetail marks detail rows; the union joins the non-detail and
                ' detail halves, and the order by sorts the combined result.
                sql = "select * from t_department where fdetail=0 and fparentid='" & nodekey & "' union "
                sql = sql & "select * from t_department where fitemid not in (select faccountid from " & accttable & " ) and fdetail=1 and fparentid='" & nodekey & "' order by fnumber"
            Else
                ' The other branch marks detail rows with fend instead of fdetail, and reads the
                ' level from fgrade below.
                sql = "select * from t_department where fend=0 and fparentid='" & nodekey & "' union "
                sql = sql & "select * from t_department where fend=1 and fitemid not in (select faccountid from " & accttable & ") and fparentid='" & nodekey & "' order by fnumber"
            End If

            rs = conn.Execute(sql)
            If rs.EOF Then Exit Sub
            rs.MoveFirst()
            Do While Not rs.EOF
                tnode = nnode.Nodes.Add(rs.Fields("fitemid").Value.ToString & " ID", rs.Fields("fname").Value.ToString)
                total2 = total2 + 1
                v_number1(total2, 0) = rs.Fields("fnumber").Value.ToString
                v_parent1(total2, 0) = rs.Fields("fparentid").Value.ToString
                v_menuid1(total2, 0) = rs.Fields("fitemid").Value.ToString
                v_name1(total2, 0) = rs.Fields("fname").Value.ToString
                ' v_detail1 and v_level1 take brand-specific columns, so getselect and
                ' getcheckedlevel can read them the same way for either brand.
                If erpbrand.ToLower = "kingdee" Then
                    v_detail1(total2, 0) = rs.Fields("fdetail").Value.ToString
                    v_level1(total2, 0) = rs.Fields("flevel").Value.ToString
                Else
                    v_detail1(total2, 0) = rs.Fields("fend").Value.ToString
                    v_level1(total2, 0) = rs.Fields("fgrade").Value.ToString
                End If

                v_number1(total2, 1) = tnode.Name
                v_parent1(total2, 1) = tnode.Name
                v_menuid1(total2, 1) = tnode.Name
                v_name1(total2, 1) = tnode.Name
                v_detail1(total2, 1) = tnode.Name
                v_level1(total2, 1) = tnode.Name

                '递归处理
                accountrefresh(rs.Fields("fitemid").Value.ToString, tnode)
                rs.MoveNext()
            Loop
            rs.Close()
            conn.Close()
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        Finally
            If conn.State = ADODB.ObjectStateEnum.adStateOpen Then conn.Close()
            conn = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Records the node as curtvw and fills the detail fields. The root has no Parent, so its
    ''' parent text is left unchanged. All lookups use the TreeView1 arrays (total1), even when the
    ''' node comes from TreeView2.
    ''' </summary>
    Sub nodeselect(ByVal nnode As TreeNode)
        curtvw = nnode
        menuname.Text = nnode.Text
        If nnode.Name <> "0 ID" Then
            parent_Renamed.Text = nnode.Parent.Text
        End If
        level.Text = getArrValue(v_level, nnode.Name, total1)
        number.Text = getArrValue(v_number, nnode.Name, total1)
        kmjj.Text = getArrValue(v_rollup, nnode.Name, total1)
    End Sub
    Private Sub TreeView1_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterCheck
        ' When pageload is set, the first check event only clears the flag and skips setSelect;
        ' later events call setSelect.
        If pageload = False Then
            setSelect(e.Node)
        Else
            pageload = False
        End If
        nodeselect(e.Node)
    End Sub
    '拖拉菜单处理
    Dim dragitem As DataObject
    ''' <summary>
    ''' odragnode is the department being dragged from TreeView2; onode is the TreeView1 node under
    ''' the drop point.
    ''' </summary>
    Dim odragnode As TreeNode, onode As TreeNode
    Dim code1 As Object
    ''' <summary>
    ''' Copies the dragged department, if it is checked, and its checked descendants under the drop
    ''' target. Then both trees are reloaded.
    ''' </summary>
    Private Sub TreeView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragDrop
        Dim sql As String, parentid As String, level As Integer, pos As System.Drawing.Point, fullnumber As String, rolluptype As String

        Try
            ' Drop coordinates arrive in screen space and must be made client-relative before
            ' hit-testing.
            pos = TreeView1.PointToClient(New System.Drawing.Point(e.X, e.Y))
            onode = TreeView1.GetNodeAt(pos)
            If onode Is Nothing Then Exit Sub
            ' The node comes from dragitem, filled in TreeView2_ItemDrag, rather than from e.Data.
            odragnode = CType(dragitem.GetData(DataFormats.Text), TreeNode)
            ' Looks for any checked node under the dragged node's parent, including its siblings;
            ' an empty result means nothing is checked there.
            rolluptype = getcheckedlevel(odragnode.Parent)
            If rolluptype = "" Then
                TipMsg("请正确勾选维度明细！", Tips.提示)
                Exit Sub
            End If
            ' A target whose fisclass is "0" cannot take children; the root "0 ID" is exempt.
            If getArrValue(v_isclass, onode.Name, total1) = "0" And onode.Name <> "0 ID" Then
                TipMsg("不能在明细科目下新增下级科目！", Tips.提示)
                Exit Sub
            End If
            ' The new level is one below the target; for example, dropping on a level-2 dimension
            ' gives level 3, and dropping on the root gives level 1.
            If onode.Name = "0 ID" Then
                parentid = "0"
                level = 1
            Else
                parentid = getArrValue(v_menuid, onode.Name, total1)
                level = CInt(getArrValue(v_level, onode.Name, total1)) + 1
            End If
            If parentid = "2" Then level = 1 '费用中心
            ' The TreeView2 root itself is never inserted; only its checked descendants are,
            ' through getselect.
            If odragnode.Name <> "0 ID" Then
                If odragnode.Checked = True Then
                    fullnumber = getArrValue(v_menuid1, odragnode.Name, total2)
                    '增加菜单
                    sql = "if not exists(select * from " & accttable & " where faccountid='" & fullnumber & "') "
                    sql = sql & " begin "
                    sql = sql & " insert into " & accttable & " (fbr,faccountid,fnumber,fparentid,fname,ffullname,fdetail,flevel,ftype,fformula,fisclass,frollup)"
                    If erpbrand.ToLower = "kingdee" Then
                        ' IIf turns the detail flag into fisclass: a flag that converts to True
                        ' gives 0 and one that converts to False gives 1. For example, "1" gives 0
                        ' and "0" gives 1.
                        sql = sql & " select '01',fitemid,fnumber,'" & parentid & "',fname,ffullname,fdetail,'" & level & "','0','','" & IIf(getArrValue(v_detail1, odragnode.Name, total2), 0, 1) & "','+' from t_department where fitemid='" & fullnumber & "'"
                        sql = sql & " insert into t_itemdetailv(fdetailid,fdeptid,fitemid,fsuppid,fcustid,fstockid,fempid,fother1id,fother2id,fother3id,fother4id,fother5id)"
                        ' fdetailid is the department id minus 1000000; for example, 9000005 gives
                        ' 8000005. del and delselect subtract the same amount to remove the row.
                        sql = sql & " values('" & CDbl(fullnumber) - 1000000 & "','" & fullnumber & "','99999999','99999999','99999999','99999999','99999999','99999999','99999999','99999999','99999999','99999999')"
                    Else
                        sql = sql & " select '01',fitemid,fnumber,'" & parentid & "',fname,ffullname,fend,'" & level & "','0','','" & IIf(getArrValue(v_detail1, odragnode.Name, total2), 0, 1) & "','+' from t_department where fitemid='" & fullnumber & "'"
                    End If
                    sql = sql & " end "
                    executeSQLbyTran(sql, connsource)
                    ' The dragged department becomes the parent of its checked descendants, one
                    ' level deeper.
                    parentid = fullnumber
                    level = level + 1
                End If
            End If
            '增加子菜单
            getselect(odragnode, parentid, level)
            ' Both trees are reloaded: TreeView1 shows the new rows, and TreeView2 drops the
            ' departments just copied.
            menurefresh0()
            accountrefresh0()
            TreeView1.SelectedNode = TreeView1.Nodes(0)
            nodeselect(TreeView1.Nodes(0))
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
    End Sub
    '勾选设定
    Sub checknodes(ByVal nnode As TreeNode)
        Dim tnode As TreeNode
        ' Copies this node's checked state to every descendant, recursively.
        For Each tnode In nnode.Nodes
            tnode.Checked = nnode.Checked
            checknodes(tnode)
        Next
    End Sub
    ''' <summary>
    ''' Set by nodeCheckedCommand5 to the last checked node met in a walk that stops descending at
    ''' each checked node.
    ''' </summary>
    Dim vCommand5iNode As TreeNode, vCommand5j As Integer    '全局变量，
    Sub nodeCheckedCommand5(ByVal node As TreeNode)
        Dim tnode As TreeNode

        If Not node.Checked Then
            For Each tnode In node.Nodes
                nodeCheckedCommand5(tnode)
            Next
        Else
            vCommand5iNode = node
        End If
    End Sub
    ''' <summary>
    ''' Shows a prompt when a checked node's level sorts below defaultlevel as a string. It then
    ''' skips only that node's subtree; the caller's loop still visits the siblings.
    ''' </summary>
    Sub nodeCompareCommand5(ByVal node As TreeNode, ByVal defaultlevel As String)
        Dim tnode As TreeNode
        If node.Checked And getArrValue(v_level1, node.Name, total2) < defaultlevel Then
            TipMsg("请正确勾选维度明细！", Tips.提示)
            Exit Sub
        End If
        For Each tnode In node.Nodes
            nodeCompareCommand5(tnode, defaultlevel)
        Next
    End Sub
    ''' <summary>
    ''' Copies every checked department in TreeView2 under the selected dimension. The parent row
    ''' then gets ftype and fformula cleared.
    ''' </summary>
    Private Sub Command5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command5.Click
        Dim sql As String, parentid As String, level As Integer, defaultlevel As String
        Try
            If getArrValue(v_isclass, TreeView1.SelectedNode.Name, total1) = "0" And TreeView1.SelectedNode.Name <> "0 ID" Then
                TipMsg("不能在明细维度下新增下级维度！", Tips.禁止)
                Exit Sub
            End If
            ' The level of the first checked department found depth-first; here it only confirms
            ' that something is checked.
            defaultlevel = getcheckedlevel(TreeView2.Nodes(0))
            If defaultlevel = "" Then
                TipMsg("请正确勾选维度明细！", Tips.提示)
                Exit Sub
            End If
            onode = TreeView1.SelectedNode
            If onode.Name = "0 ID" Then
                parentid = "0"
                level = 1
            Else
                parentid = getArrValue(v_menuid, onode.Name, total1)
                level = CInt(getArrValue(v_level, onode.Name, total1)) + 1
            End If
            ' Children of the row with id "2" start again at level 1 instead of parent level + 1.
            If parentid = "2" Then level = 1 '费用中心
            '增加子菜单
            getselect(TreeView2.Nodes(0), parentid, level)
            '设置原科目为非明细
            sql = "update " & accttable & " set ftype='0',fformula='' where faccountid='" & parentid & "'"
            ' When the selected node is the root, parentid is "0" and this update changes only a
            ' row whose faccountid is "0".
            executeSQLbyTran(sql, connsource)

            menurefresh0()
            accountrefresh0()
            TreeView1.SelectedNode = TreeView1.Nodes(0)
            nodeselect(TreeView1.Nodes(0))
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
    End Sub
    ''' <summary>
    ''' Walks curnode's children. A checked child is inserted under fparentid at flevel, and its
    ''' subtree gets the child as parent at flevel + 1. An unchecked child is not inserted, but its
    ''' subtree is searched with the same parent and level, so checked descendants attach to the
    ''' nearest checked ancestor. Example: parent 9000003 at level 2, with checked A holding checked
    ''' B, gives A at level 2 under 9000003 and B at level 3 under A.
    ''' </summary>
    Sub getselect(ByVal curnode As TreeNode, ByVal fparentid As String, ByVal flevel As Integer)
        '增加子菜单
        Dim dragnode As TreeNode, level As Integer, fullnumber As String, sql As String
        Try
            For Each dragnode In curnode.Nodes
                ' Each insert is its own executeSQLbyTran call, so rows already written stay if a
                ' later one fails.
                If dragnode.Checked = True Then
                    fullnumber = getArrValue(v_menuid1, dragnode.Name, total2)
                    '增加菜单
                    sql = "if not exists(select * from " & accttable & " where faccountid='" & fullnumber & "') "
                    sql = sql & " begin "
                    sql = sql & " insert into " & accttable & " (fbr,faccountid,fnumber,fparentid,fname,ffullname,fdetail,flevel,ftype,fformula,fisclass,frollup)"
                    If erpbrand.ToLower = "kingdee" Then
                        sql = sql & " select '01',fitemid,fnumber,'" & fparentid & "',fname,ffullname,fdetail,'" & flevel & "','0','','" & IIf(getArrValue(v_detail1, dragnode.Name, total2), 0, 1) & "','+' from t_department where fitemid='" & fullnumber & "'"
                        sql = sql & " insert into t_itemdetailv(fdetailid,fdeptid,fitemid,fsuppid,fcustid,fstockid,fempid,fother1id,fother2id,fother3id,fother4id,fother5id)"
                        sql = sql & " values('" & CDbl(fullnumber) - 1000000 & "','" & fullnumber & "','99999999','99999999','99999999','99999999','99999999','99999999','99999999','99999999','99999999','99999999')"
                    Else
                        sql = sql & " select '01',fitemid,fnumber,'" & fparentid & "',fname,ffullname,fend,'" & flevel & "','0','','" & IIf(getArrValue(v_detail1, dragnode.Name, total2), 0, 1) & "','+' from t_department where fitemid='" & fullnumber & "'"
                    End If
                    sql = sql & " end "
                    executeSQLbyTran(sql, connsource)
                    ' A checked child's subtree goes one level deeper, under the child's own
                    ' fitemid.
                    level = flevel + 1
                Else
                    ' An unchecked child passes the current parent and level straight through to
                    ' its subtree.
                    level = flevel
                    fullnumber = fparentid
                End If
                getselect(dragnode, fullnumber, level)
            Next
        Catch ex As Exception
            ' An exception stops the loop only at this recursion level; the caller's loop
            ' continues with its next child.
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
    End Sub
    ''' <summary>
    ''' Prepares adding a sibling of the selected dimension. The parent's full name is loaded, a
    ''' number is proposed, and the form enters edit mode with addflag "0".
    ''' </summary>
    Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
        Dim sql As String
        Try
            If TreeView1.SelectedNode.Name = "0 ID" Then
                TipMsg("请选择一个维度后再进行操作！", Tips.提示)
                Exit Sub
            End If
            ' v_parent of the selected node gives its parent's faccountid, and the query returns
            ' that parent's ffullname for the new name's prefix.
            sql = "select ffullname from " & accttable & " where faccountid='" & getArrValue(v_parent, TreeView1.SelectedNode.Name, total1) & "'"
            parentname = getsqlvalue(sql, connsource, "string")
            If erpbrand.ToLower = "kingdee" Then
                ' The first branch takes the largest fnumber among faccountid below 10000000,
                ' returning 0 when there is none. The other branch takes it among faccountid above
                ' '9000000'.
                sql = "select isnull(max(fnumber),0) from " & accttable & " where faccountid<10000000"
            Else
                sql = "select max(fnumber) from " & accttable & " where faccountid>'9000000'"
            End If
            maxmenuid = getsqlvalue(sql, connsource, "integer")
            ' Numbering starts at 9000000 when the maximum is "0" or sorts below "9000000" as a
            ' string, so the first proposed number is 9000001. Otherwise it is max + 1; for
            ' example, 9000012 gives 9000013.
            If Not (maxmenuid = "0") Then
                If maxmenuid < "9000000" Then
                    maxmenuid = 9000000
                End If
            Else
                maxmenuid = 9000000
            End If
            number.Text = maxmenuid + 1
            ' A sibling keeps the level that nodeselect put in level.Text, except when the
            ' selected node is id "2", where the level becomes 1.
            If getArrValue(v_menuid, TreeView1.SelectedNode.Name, total1) = "2" Then level.Text = 1 '费用中心
            addflag = 0
            c_ok.Enabled = True
            ' Both trees are disabled while editing, so clicks cannot change curtvw before c_ok
            ' reads it.
            TreeView1.Enabled = False
            c_cancel.Enabled = True
            Command1.Enabled = False
            Command2.Enabled = False
            modi.Enabled = False
            menuname.Enabled = True
            parent_Renamed.Enabled = False
            level.Enabled = False
            kmjj.Enabled = True
            TreeView2.Enabled = False
            kmjj.Text = "~"
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
    End Sub
    ''' <summary>
    ''' Prepares adding a child under the selected dimension with addflag "1". Nodes whose fisclass
    ''' is "0" are refused, except the root.
    ''' </summary>
    Private Sub Command2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command2.Click
        Dim sql As String
        If TreeView1.SelectedNode Is Nothing Then Exit Sub
        Try
            If getArrValue(v_isclass, TreeView1.SelectedNode.Name, total1) = "0" And TreeView1.SelectedNode.Name <> "0 ID" Then
                TipMsg("不能在明细维度下新增下级维度！", Tips.禁止)
                Exit Sub
            End If
            If erpbrand.ToLower = "kingdee" Then
                sql = "select isnull(max(fnumber),0) from " & accttable & " where faccountid<10000000"
            Else
                sql = "select max(fnumber) from " & accttable & " where faccountid>'9000000'"
            End If
            maxmenuid = getsqlvalue(sql, connsource, "integer")
            If Not (maxmenuid = "0") Then
                If maxmenuid < "9000000" Then
                    maxmenuid = 9000000
                End If
            Else
                maxmenuid = 9000000
            End If
            ' The selected node's own full name becomes the prefix of the child's full name.
            parentname = getArrValue(v_fullname, TreeView1.SelectedNode.Name, total1)
            number.Text = maxmenuid + 1
            addflag = 1
            c_ok.Enabled = True
            c_cancel.Enabled = True
            Command1.Enabled = False
            Command2.Enabled = False
            modi.Enabled = False
            TreeView1.Enabled = False
            menuname.Enabled = True
            menuname.Text = ""
            parent_Renamed.Enabled = False
            parent_Renamed.Text = TreeView1.SelectedNode.Text
            level.Enabled = False
            ' The child's level is 1 under the root or under id "2". Otherwise it is the displayed
            ' level + 1; for example, 2 gives 3.
            If TreeView1.SelectedNode.Name = "0 ID" Then
                level.Text = "1"
            Else
                If getArrValue(v_menuid, TreeView1.SelectedNode.Name, total1) = "2" Then
                    level.Text = 1 '费用中心
                Else
                    level.Text = CLng(level.Text) + 1
                End If
            End If
            menuname.Enabled = True
            parent_Renamed.Enabled = False
            level.Enabled = False
            TreeView2.Enabled = False
            kmjj.Text = "~"
            kmjj.Enabled = True
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
    End Sub
    ''' <summary>
    ''' Enters edit mode (addflag "2") for the selected dimension and captures its current full name
    ''' in oldname.
    ''' </summary>
    Private Sub modi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles modi.Click
        Dim sql As String
        Try
            If TreeView1.SelectedNode.Name = "0 ID" Then
                TipMsg("请选择一个维度后再进行操作！", Tips.提示)
                Exit Sub
            End If
            sql = "select ffullname from " & accttable & " where faccountid='" & getArrValue(v_parent, TreeView1.SelectedNode.Name, total1) & "'"
            parentname = getsqlvalue(sql, connsource, "string")
            ' Rebuilds the current full name from the parent's; for example, parent "A_B" and name
            ' "C" give oldname "A_B_C". A top-level node uses its bare name.
            If parentname <> "" Then
                oldname = parentname & "_" & menuname.Text
            Else
                oldname = menuname.Text
            End If
            ' For a node whose fisclass is 0, menuname stays locked so only the rollup can change;
            ' other nodes can also be renamed.
            If getArrValue(v_isclass, TreeView1.SelectedNode.Name, total1) = 0 Then  '明细科目
                addflag = 2
                c_ok.Enabled = True
                c_cancel.Enabled = True
                Command1.Enabled = False
                Command2.Enabled = False
                modi.Enabled = False
                TreeView1.Enabled = False
                menuname.Enabled = False
                parent_Renamed.Enabled = False
                level.Enabled = False
                kmjj.Enabled = True
                TreeView2.Enabled = False
            Else
                addflag = 2
                c_ok.Enabled = True
                c_cancel.Enabled = True
                Command1.Enabled = False
                Command2.Enabled = False
                modi.Enabled = False
                TreeView1.Enabled = False
                menuname.Enabled = True
                parent_Renamed.Enabled = False
                level.Enabled = False
                kmjj.Enabled = True
                TreeView2.Enabled = False
            End If
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
    End Sub
    ''' <summary>
    ''' Doubles single quotes so text fits inside a SQL string literal; for example, a'b becomes
    ''' a''b.
    ''' </summary>
    Private Function sqlquote(ByVal s As String) As String
        Return Replace(s, "'", "''")
    End Function
    ''' <summary>
    ''' Commits the mode set in addflag, then rebuilds TreeView1 and leaves edit mode. Any failure
    ''' is shown and leaves edit mode on.
    ''' </summary>
    Private Sub c_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ok.Click
        Dim nodeorder As TreeNode, newmenuname As String, sql As String
        Dim level As String, number As String, formula As String, detail As String
        Dim rollup As String, parentorder As String, fullnumber As String
        formula = ""
        detail = ""
        Try
            If menuname.Text = "" Then
                TipMsg("请输入正确内容！", Tips.提示)
                Exit Sub
            End If
            ' Names must be unique across the whole table; when editing, the node's own row is
            ' excluded so it can keep its name.
            sql = "select * from " & accttable & " where fname='" & sqlquote(menuname.Text) & "'"
            If addflag = "2" Then sql = sql & " and faccountid<>'" & getArrValue(v_menuid, curtvw.Name, total1) & "'"
            If hasrecord(sql, connsource) = "1" Then
                TipMsg("已经存在同名维度！", Tips.提示)
                menuname.Focus()
                Exit Sub
            End If
            newmenuname = menuname.Text
            level = Me.level.Text
            number = Me.number.Text
            rollup = kmjj.Text
            If addflag = "1" Then    ''增加
                ' Levels above "1", by string comparison, get the parent's full name as a prefix;
                ' for example, parent "Sales" and name "East" give "Sales_East". Level 1 uses the
                ' bare name.
                If level > "1" Then    '汇总菜单
                    fullnumber = parentname & "_" & newmenuname
                Else
                    fullnumber = newmenuname
                End If
                ' The root has no array entry, so a child added under it gets parent id 0.
                If getArrValue(v_menuid, curtvw.Name, total1) = "" Then
                    parentorder = 0
                Else
                    parentorder = getArrValue(v_menuid, curtvw.Name, total1)
                End If
                '增加菜单
                sql = "insert into " & accttable & " (fbr,faccountid,fnumber,fparentid,fname,ffullname,fdetail,flevel,ftype,fformula,fisclass,frollup)"
                ' Manually added rows always get fdetail '1' and fisclass '1'. ftype and fformula
                ' receive formula and detail, which are both "" here.
                sql = sql & " values('01','" & number & "','" & number & "','" & parentorder & "','" & sqlquote(newmenuname) & "','" & sqlquote(fullnumber) & "','1','" & level & "','" & formula & "','" & detail & "','1','" & sqlquote(rollup) & "')"
                If erpbrand.ToLower = "kingdee" Then
                    sql = sql & " insert into t_itemdetailv(fdetailid,fdeptid,fitemid,fsuppid,fcustid,fstockid,fempid,fother1id,fother2id,fother3id,fother4id,fother5id)"
                    sql = sql & " values('" & CDbl(number) - 1000000 & "','" & number & "','99999999','99999999','99999999','99999999','99999999','99999999','99999999','99999999','99999999','99999999')"
                End If
                executeSQLbyTran(sql, connsource)
                ' This node is only temporary; menurefresh0 below rebuilds the tree from the
                ' database.
                nodeorder = TreeView1.SelectedNode.Nodes.Add(CLng(number) & " ID", menuname.Text)
            ElseIf addflag = "0" Then    ''增加同级部门
                If level > "1" Then    '汇总菜单
                    fullnumber = parentname & "_" & newmenuname
                Else
                    fullnumber = newmenuname
                End If
                ' A sibling takes the current node's own fparentid as its parent.
                parentorder = getArrValue(v_parent, curtvw.Name, total1)
                '增加菜单
                sql = "insert into " & accttable & " (fbr,faccountid,fnumber,fparentid,fname,ffullname,fdetail,flevel,ftype,fformula,fisclass,frollup)"
                sql = sql & " values('01','" & number & "','" & number & "','" & parentorder & "','" & sqlquote(newmenuname) & "','" & sqlquote(fullnumber) & "','1','" & level & "','" & formula & "','" & detail & "','1','" & sqlquote(rollup) & "')"
                If erpbrand.ToLower = "kingdee" Then
                    sql = sql & " insert into t_itemdetailv(fdetailid,fdeptid,fitemid,fsuppid,fcustid,fstockid,fempid,fother1id,fother2id,fother3id,fother4id,fother5id)"
                    sql = sql & " values('" & CDbl(number) - 1000000 & "','" & number & "','99999999','99999999','99999999','99999999','99999999','99999999','99999999','99999999','99999999','99999999')"
                End If
                executeSQLbyTran(sql, connsource)
                nodeorder = TreeView1.SelectedNode.Nodes.Add(CLng(number) & " ID", menuname.Text)
            Else        ''修改
                ' Editing keeps the row's id and parent and updates only its names and rollup.
                number = getArrValue(v_menuid, curtvw.Name, total1)
                parentorder = getArrValue(v_parent, curtvw.Name, total1)
                If level > "1" Then    '汇总菜单
                    fullnumber = parentname & "_" & newmenuname
                Else
                    fullnumber = newmenuname
                End If
                '增加菜单
                sql = "update " & accttable & " set fname='" & sqlquote(newmenuname) & "',ffullname='" & sqlquote(fullnumber) & "', ftype='" & formula & "',fformula='" & detail & "',frollup='" & sqlquote(rollup) & "' where faccountid='" & number & "'"
                '修改下一级科目的缩写
                sql = sql & " update " & accttable & " set ffullname=REPLACE(ffullname,'" & sqlquote(oldname) & "_','" & sqlquote(fullnumber) & "_')"
                ' Both updates run in one call. The REPLACE rewrites every ffullname containing
                ' oldname & "_"; for example, renaming "A_B" to "A_X" turns "A_B_C" into "A_X_C".
                executeSQLbyTran(sql, connsource)
            End If
            ' Only TreeView1 is reloaded; these actions do not change which departments TreeView2
            ' lists.
            menurefresh0()
            TreeView1.SelectedNode = TreeView1.Nodes(0)
            nodeselect(TreeView1.Nodes(0))
            ' Restores the browse state that Command1, Command2 and modi disabled.
            c_ok.Enabled = False
            c_cancel.Enabled = False
            Command2.Enabled = True
            Command1.Enabled = True
            modi.Enabled = True
            menuname.Enabled = False
            parent_Renamed.Enabled = False
            Me.level.Enabled = False
            kmjj.Enabled = False
            TreeView1.Enabled = True
            TreeView2.Enabled = True
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the current dimension after a series of guards, which run in order and each exit
    ''' with a prompt.
    ''' </summary>
    Private Sub del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles del.Click
        Dim a As Integer, sql As String
        Try
            ' Nodes whose fisclass is "0" are not deleted here; the prompt points to the other
            ' removal button.
            If getArrValue(v_isclass, TreeView1.SelectedNode.Name, total1) = "0" Then
                TipMsg("如要去除明细维度，请用[=》取消]按钮！", Tips.提示)
                Exit Sub
            End If
            ' Only leaves can be deleted, so no rows are left with a missing parent.
            If TreeView1.SelectedNode.Nodes.Count > 0 Then   ''有子部门时不允许删除 
                TipMsg("该项目下有子项目，不允许直接删除！", Tips.提示)
                Exit Sub
            End If
            ' Refuses when the root has at most one child, so at least one dimension remains.
            If (TreeView1.Nodes.Count = 1 And TreeView1.Nodes(0).Nodes.Count <= 1) Then
                TipMsg("不允许删除最后的记录！", Tips.提示)
                Exit Sub
            End If
            If (TreeView1.Nodes.Count = 2) Then
                TipMsg("不允许删除最后的记录！", Tips.提示)
                Exit Sub
            End If
            ' The row with id "2" is never deleted.
            If getArrValue(v_menuid, curtvw.Name, total1) = "2" Then
                TipMsg("不允许删除费用中心！", Tips.提示)
                Exit Sub
            End If
            ' TipMsg returns 1 when the user confirms; any other answer cancels.
            a = TipMsg("你确定要删除该维度吗？", Tips.询问1)
            If a <> 1 Then Exit Sub
            ' Any budget row whose fdeptid is this id blocks deletion.
            sql = "select * from budget where fdeptid='" & getArrValue(v_menuid, curtvw.Name, total1) & "'"
            If hasrecord(sql, connsource) = "1" Then
                TipMsg("<" & curtvw.Text & ">已经有手工录入的预算值或实际发生值，如需要删除本维度，则请先在[预算数据录入]中将这些记录删除！", Tips.提示)
            Else
                sql = "delete from " & accttable & " where faccountid='" & getArrValue(v_menuid, curtvw.Name, total1) & "'"
                If erpbrand.ToLower = "kingdee" Then
                    ' Removes the companion row using the same offset as the insert; for example,
                    ' id 9000005 gives fdetailid 8000005.
                    sql = sql & " delete from t_itemdetailv where fdetailid='" & CDbl(getArrValue(v_menuid, curtvw.Name, total1)) - 1000000 & "'"
                End If

                executeSQLbyTran(sql, connsource)
                menurefresh0()
                TreeView1.SelectedNode = TreeView1.Nodes(0)
                nodeselect(TreeView1.Nodes(0))
            End If
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
    End Sub
    ''' <summary>
    ''' Discards edits by reloading the fields from the still-selected node; nothing is written to
    ''' the database.
    ''' </summary>
    Private Sub c_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cancel.Click
        nodeselect(TreeView1.SelectedNode)
        c_ok.Enabled = False
        c_cancel.Enabled = False
        Command2.Enabled = True
        Command1.Enabled = True
        modi.Enabled = True
        menuname.Enabled = False
        parent_Renamed.Enabled = False
        level.Enabled = False
        kmjj.Enabled = False
        TreeView1.Enabled = True
        TreeView2.Enabled = True
    End Sub
    ''' <summary>
    ''' Post-order walk: each child's subtree is processed first, and the child itself is considered
    ''' only when that call returns True. A checked child is deleted if its id is not "2" and budget
    ''' has no rows for it. The id must also be above 10000000 (first erpbrand branch) or sort below
    ''' "9000000" as a string (other branch), or its fisclass must be "0". The return value is
    ''' whatever the last processed child set, or True if none set it.
    ''' </summary>
    Function delselect(ByVal curnode As TreeNode) As Boolean
        '删除子部门
        Dim dragnode As TreeNode, fullnumber As String, sql As String, deletechild As Boolean
        Try
            delselect = True
            For Each dragnode In curnode.Nodes
                If delselect(dragnode) = True Then
                    If erpbrand.ToLower = "kingdee" Then
                        deletechild = dragnode.Checked And getArrValue(v_menuid, dragnode.Name, total1) <> "2" And (getArrValue(v_menuid, dragnode.Name, total1) > 10000000 Or getArrValue(v_isclass, dragnode.Name, total1) = "0")
                    Else
                        deletechild = dragnode.Checked And getArrValue(v_menuid, dragnode.Name, total1) <> "2" And (getArrValue(v_menuid, dragnode.Name, total1) < "9000000" Or getArrValue(v_isclass, dragnode.Name, total1) = "0")
                    End If
                    If deletechild = True Then
                        fullnumber = getArrValue(v_menuid, dragnode.Name, total1)
                        sql = "select * from budget where fdeptid='" & fullnumber & "'"
                        If hasrecord(sql, connsource) = "1" Then
                            TipMsg("<" & dragnode.Text & ">已经有手工录入的预算值或实际发生值，如需要删除本维度，则请先在[预算数据录入]中将这些记录删除！", Tips.提示)
                            ' A child with budget rows is kept, and False is reported for it.
                            delselect = False
                        Else
                            sql = "delete from " & accttable & " where faccountid='" & fullnumber & "'"
                            If erpbrand.ToLower = "kingdee" Then
                                sql = sql & " delete from t_itemdetailv where fdetailid='" & CDbl(fullnumber) - 1000000 & "'"
                            End If
                            executeSQLbyTran(sql, connsource)
                            delselect = True
                        End If
                    Else
                        delselect = False
                    End If
                End If
            Next
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
    End Function
    Private Sub Command6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command6.Click
        ' After deleting checked dimensions, both trees reload; deleted detail departments
        ' reappear in TreeView2 because accountrefresh no longer finds their ids in accttable.
        delselect(TreeView1.Nodes(0))
        menurefresh0()
        accountrefresh0()
        TreeView1.SelectedNode = TreeView1.Nodes(0)
        nodeselect(TreeView1.Nodes(0))
    End Sub
    ''' <summary>
    ''' Selects the node under the cursor while dragging so the user sees the drop target; off any
    ''' node the selection becomes Nothing.
    ''' </summary>
    Private Sub TreeView1_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragOver
        Dim pos As System.Drawing.Point
        pos = TreeView1.PointToClient(New System.Drawing.Point(e.X, e.Y))
        TreeView1.SelectedNode = TreeView1.GetNodeAt(pos)
    End Sub
    Private Sub TreeView2_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView2.AfterCheck
        ' nodeselect below would make curtvw a TreeView2 node; restoring prevnode keeps c_ok and
        ' delete acting on the TreeView1 node.
        Dim prevnode As TreeNode = curtvw
        If pageload = False Then
            setSelect(e.Node)
        Else
            pageload = False
        End If
        nodeselect(e.Node)
        curtvw = prevnode
    End Sub
    '勾选设定
    Sub setNodeCheck(ByVal node As TreeNode)
        Dim tnode As TreeNode
        ' Copies this node's checked state to every descendant, recursively, the same way
        ' checknodes does.
        For Each tnode In node.Nodes
            tnode.Checked = node.Checked
            setNodeCheck(tnode)
        Next
    End Sub
    Private Sub TreeView2_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView2.DragEnter
        ' Accepts whatever effect the source offers, so drops are allowed.
        e.Effect = e.AllowedEffect
    End Sub
    Private Sub TreeView1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragEnter
        e.Effect = e.AllowedEffect
    End Sub
    ''' <summary>
    ''' Stores the dragged node in dragitem, because TreeView1_DragDrop reads the node from there,
    ''' not from the event data.
    ''' </summary>
    Private Sub TreeView2_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeView2.ItemDrag
        Dim dragnode As TreeNode
        dragnode = CType(e.Item, TreeNode)
        dragitem = New DataObject()
        If Not dragnode Is Nothing Then
            dragitem.SetData(DataFormats.Text, dragnode)
            DoDragDrop(dragnode, DragDropEffects.Move)
        End If
    End Sub
    Private keyShift As Boolean
    ''' <summary>
    ''' A right-click first selects the node under the pointer so the context menu acts on it.
    ''' nodeselect runs only when the clicked node differs from the last one clicked.
    ''' </summary>
    Private Sub TreeView1_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        Dim node As TreeNode
        If e.Button = Windows.Forms.MouseButtons.Right AndAlso Not IsNothing(Me.TreeView1.GetNodeAt(e.X, e.Y)) Then
            node = TreeView1.GetNodeAt(e.X, e.Y)
            TreeView1.SelectedNode = node
        End If
        If e.Node Is CurItemNode Then
            CurItemNode = e.Node
        Else
            CurItemNode = e.Node
            nodeselect(e.Node)
        End If
    End Sub
    ''' <summary>
    ''' Last node clicked in TreeView1; it lets repeated clicks on the same node skip nodeselect.
    ''' </summary>
    Dim CurItemNode As TreeNode

    ''' <summary>
    ''' Context-menu version of Command2: prepares adding a child under the selected dimension with
    ''' addflag "1".
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        Dim sql As String
        If TreeView1.SelectedNode Is Nothing Then Exit Sub
        Try
            If getArrValue(v_isclass, TreeView1.SelectedNode.Name, total1) = "0" And TreeView1.SelectedNode.Name <> "0 ID" Then
                TipMsg("不能在明细维度下新增下级维度！", Tips.禁止)
                Exit Sub
            End If
            If erpbrand.ToLower = "kingdee" Then
                sql = "select isnull(max(fnumber),0) from " & accttable & " where faccountid<10000000"
            Else
                sql = "select max(fnumber) from " & accttable & " where faccountid>'9000000'"
            End If
            maxmenuid = getsqlvalue(sql, connsource, "integer")
            If Not (maxmenuid = "0") Then
                If maxmenuid < "9000000" Then
                    maxmenuid = 9000000
                End If
            Else
                maxmenuid = 9000000
            End If
            parentname = getArrValue(v_fullname, TreeView1.SelectedNode.Name, total1)
            number.Text = maxmenuid + 1
            addflag = 1
            c_ok.Enabled = True
            c_cancel.Enabled = True
            Command1.Enabled = False
            Command2.Enabled = False
            modi.Enabled = False
            TreeView1.Enabled = False
            menuname.Enabled = True
            menuname.Text = ""
            parent_Renamed.Enabled = False
            parent_Renamed.Text = TreeView1.SelectedNode.Text
            level.Enabled = False
            ' The same level rule as Command2: 1 under the root or id "2", otherwise the displayed
            ' level + 1.
            If TreeView1.SelectedNode.Name = "0 ID" Then
                level.Text = 1
            Else
                If getArrValue(v_menuid, TreeView1.SelectedNode.Name, total1) = "2" Then
                    level.Text = 1 '费用中心
                Else
                    level.Text = CLng(level.Text) + 1
                End If

            End If
            menuname.Enabled = True
            parent_Renamed.Enabled = False
            level.Enabled = False
            TreeView2.Enabled = False
            kmjj.Text = "~"
            kmjj.Enabled = True
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
    End Sub

    ''' <summary>
    ''' Context-menu version of del, with the same guards in the same order.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        Dim a As Integer, sql As String
        Try
            If getArrValue(v_isclass, TreeView1.SelectedNode.Name, total1) = "0" Then
                TipMsg("如要去除明细维度，请用[=》取消]按钮！", Tips.提示)
                Exit Sub
            End If
            If TreeView1.SelectedNode.Nodes.Count > 0 Then   ''有子部门时不允许删除 
                TipMsg("该项目下有子项目，不允许直接删除！", Tips.提示)
                Exit Sub
            End If
            If (TreeView1.Nodes.Count = 1 And TreeView1.Nodes(0).Nodes.Count <= 1) Then
                TipMsg("不允许删除最后的记录！", Tips.提示)
                Exit Sub
            End If
            If (TreeView1.Nodes.Count = 2) Then
                TipMsg("不允许删除最后的记录！", Tips.提示)
                Exit Sub
            End If
            ' Uses curtvw, which the right-click handler keeps in step with the clicked node
            ' through nodeselect.
            If getArrValue(v_menuid, curtvw.Name, total1) = "2" Then
                TipMsg("不允许删除费用中心！", Tips.提示)
                Exit Sub
            End If
            a = TipMsg("你确定要删除该维度吗？", Tips.询问1)
            If a <> 1 Then Exit Sub
            sql = "select * from budget where fdeptid='" & getArrValue(v_menuid, curtvw.Name, total1) & "'"
            If hasrecord(sql, connsource) = "1" Then
                TipMsg("<" & curtvw.Text & ">已经有手工录入的预算值或实际发生值，如需要删除本维度，则请先在[预算数据录入]中将这些记录删除！", Tips.提示)
            Else
                sql = "delete from " & accttable & " where faccountid='" & getArrValue(v_menuid, curtvw.Name, total1) & "'"
                If erpbrand.ToLower = "kingdee" Then
                    sql = sql & " delete from t_itemdetailv where fdetailid='" & CDbl(getArrValue(v_menuid, curtvw.Name, total1)) - 1000000 & "'"
                End If
                executeSQLbyTran(sql, connsource)
                menurefresh0()
                TreeView1.SelectedNode = TreeView1.Nodes(0)
                nodeselect(TreeView1.Nodes(0))
            End If
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
    End Sub

    Private Sub ToolStripMenuItem关闭_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem关闭.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Pre-order search that returns v_level1 of the first checked node below node; the descendants
    ''' of a checked node are not searched. Returns "" when nothing is checked. For example, with
    ''' unchecked A holding checked B at level 2, it returns "2".
    ''' </summary>
    Function getcheckedlevel(ByVal node As TreeNode) As String
        Dim tnode As TreeNode, myreturn As String
        For Each tnode In node.Nodes
            If tnode.Checked = True Then Return getArrValue(v_level1, tnode.Name, total2)
            myreturn = getcheckedlevel(tnode)
            If myreturn <> "" Then Return myreturn
        Next
        Return ""
    End Function
End Class
