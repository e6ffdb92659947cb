Imports System.Math
Imports Microsoft.AnalysisServices.AdomdClient
Imports ADODB


Public Class fmodiuser

    ''' <summary>
    ''' The arrays below hold 1001 slots (0 to 1000). The user arrays are filled from index 1, so
    ''' slot i matches combo-box index i-1.
    ''' </summary>
    Dim v_username(1000) As String
    Dim v_realname(1000) As String
    Dim v_ss(1000) As String
    ''' <summary>
    ''' Column 0 of v_menuid holds a menu's fmenuid and column 1 holds the Name of the tree node
    ''' built for it ("&lt;fmenuid&gt; ID"). getArrValue uses this to map a checked node back to its
    ''' menu row.
    ''' </summary>
    Dim v_Tdestdataname(1000) As String
    Dim v_level(1000) As String
    Dim v_menuid(1000, 2) As String
    Dim v_parent(1000) As String
    Dim v_href(1000) As String
    Dim v_sysmenu(1000) As String
    Dim v_visable(1000) As String
    Dim v_position(1000) As String
    Dim v_onclick(1000) As String
    Dim v_memo(1000) As String
    Dim v_right(1000) As String
    Dim v_type(1000) As String

    ''' <summary>
    ''' Set to True by the two TextChanged handlers below. Nothing shown here reads it back.
    ''' </summary>
    Dim changed As Boolean
    ''' <summary>
    ''' Holds the userkey of the 'admin' row, loaded in usernamerefresh.
    ''' </summary>
    Dim keytxt As String
    Dim maxmenuid As String
    Dim addflag As String

    Dim curtvw As TreeNode '树图
    Dim dd As String '中间值
    ''' <summary>
    ''' total counts the entries written into v_menuid during the current tree build. It is reset to
    ''' 0 before each build, and getArrValue uses it as its search bound.
    ''' </summary>
    Dim code1 As Object, total As Integer

    Private Sub fmodiuser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' pageload=True tells TreeView1_AfterCheck to skip its propagation once, because the
            ' next check change comes from code rather than the user.
            pageload = True

            ' After this, user queries (connsource) and tree queries (conndw in showtvw) use the
            ' same connection string.
            connsource = conndw

            usernamerefresh()

            Me.TreeView1.Nodes.Clear()

            Dim mm1 As TreeNode
            mm1 = New TreeNode
            mm1.Text = "菜单目录"
            mm1.ToolTipText = "*" '设置ToolTipText属性
            mm1.Expand() '提供操作者扩展二级目录   
            Me.TreeView1.Nodes.Add(mm1)

            Dim aa As String
            ' fenable is 1 when fright contains ";username;". For example, user bob with fright
            ' ";alice;bob;" gives CHARINDEX nonzero, so 1. fdetail is 1 for level-3 menus, which
            ' showtvw treats as leaves. Single quotes in the name are doubled. showtvw splices the
            ' parent filter in before "order by".
            aa = "select fmenuname as fname,fmenuid as fitemid,case when CHARINDEX(';" + Replace(username.Text, "'", "''") + ";', fright)<>0 then 1 else 0 end as fenable,case when flevel=3 then 1 else 0 end as fdetail  from menu where fprojid=" & projid & " order by fmenuid"
            total = 0
            ' Starting at parent id 0 builds the whole menu tree recursively under the root node.
            ' The check boxes reflect the current user's rights.
            showtvw(0, mm1, aa, True)
            Frame1.Enabled = True
            TreeView1.Enabled = True

        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try

    End Sub
    Private Sub destserver_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        changed = True
    End Sub
    Private Sub duserpass_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        changed = True
    End Sub
    Sub usernamerefresh()
        Dim conn1 As New ADODB.Connection
        Dim i As Integer
        Dim totalbi As Integer
        Dim ukey As String
        Dim rs1 As ADODB.Recordset
        Dim aa As String
        Dim uright As String

        Try
            ' Items are removed from the last index down to the first, which empties the combo box
            ' before it is refilled.
            totalbi = s_username.Items.Count
            For i = 1 To totalbi
                s_username.Items.Remove(s_username.Items(totalbi - i))
            Next
            s_username.Text = ""
            conn1.Open(connsource)

            ' The admin lookup has no fprojid condition. If no admin row exists, keytxt keeps its
            ' earlier value.
            aa = "select userkey from t_user where username='admin'"
            rs1 = conn1.Execute(aa)
            If rs1.EOF = False Then
                rs1.MoveFirst()
                keytxt = Trim(rs1.Fields(0).Value.ToString)
            End If

            ' username1 is the display text "username/realname". Rows are ordered by username, so
            ' combo order matches the array order.
            aa = "select rtrim(username)+'/'+rtrim(userrealname) as username1 ,* from t_user where fprojid=" & projid & " order by username"
            rs1 = conn1.Execute(aa)
            If rs1.EOF = False Then
                rs1.MoveFirst()
                ' The first row also fills the edit boxes, before the loop walks all rows again
                ' from that same first row.
                s_username.Text = Trim(rs1.Fields("username1").Value.ToString)
                username.Text = Trim(rs1.Fields("username").Value.ToString)
                realname.Text = Trim(rs1.Fields("userrealname").Value.ToString)
                ukey = Trim(rs1.Fields("userkey").Value.ToString)
                uright = Trim(rs1.Fields("userright").Value.ToString)

                ' Starting at 1 keeps v_username(i) aligned with combo index i-1, which
                ' s_username_SelectedIndexChanged relies on through its +1 offset.
                i = 1
                Do Until rs1.EOF = True
                    s_username.Items.Add(Trim(rs1.Fields("username1").Value.ToString))
                    v_username(i) = Trim(rs1.Fields("username").Value.ToString)
                    v_realname(i) = Trim(rs1.Fields("userrealname").Value.ToString)
                    ukey = Trim(rs1.Fields("userkey").Value.ToString)
                    uright = Trim(rs1.Fields("userright").Value.ToString)

                    v_ss(i) = uright
                    rs1.MoveNext()
                    i = i + 1
                Loop
            End If
            ' Selecting index 0 raises SelectedIndexChanged, which rebuilds the tree for the first
            ' user. If the project has no users, the assignment throws and the Catch below shows
            ' the message.
            s_username.SelectedIndex = 0


            rs1.Close()
            conn1.Close()
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        Finally
            ' The Finally block closes the recordset and connection only if they are still open,
            ' because the Try path may already have closed them.
            If rs1 IsNot Nothing AndAlso rs1.State <> ObjectStateEnum.adStateClosed Then rs1.Close()
            If conn1.State <> ObjectStateEnum.adStateClosed Then conn1.Close()
            rs1 = Nothing
            conn1 = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' menurefresh1, menurefresh2 and menurefresh3 build a fixed three-level tree (flevel 1, 2, 3)
    ''' by chained calls. A node is checked when its fright contains the username followed by ";".
    ''' </summary>
    Sub menurefresh1()
        '--- 查找数据 
        Dim rs1 As ADODB.Recordset
        Dim conn1 As New ADODB.Connection
        Dim addtvw As TreeNode

        Try
            conn1.Open(connsource)

            Dim aa As String
            aa = "select * from menu where flevel=1 order by fposition"
            rs1 = conn1.Execute(aa)

            If rs1.EOF = True Then
                TipMsg("发生意外错误，请与系统管理员联系！", Tips.提示)
            Else
                rs1.MoveFirst()

                Me.TreeView1.Nodes.Clear()
                Me.TreeView1.Nodes.Add("0 ID", "菜单目录")
                ' Level-1 rows are stored at total and then incremented after their subtree.
                ' menurefresh2 and menurefresh3 increment before storing. Traced, each row still
                ' gets its own slot: A at 0, child at 1, grandchild at 2, next level-1 at 3.
                total = 0
                Do Until rs1.EOF = True
                    pageload = True
                    ' The node key is "<fmenuid> ID". This is the same form that showtvw produces,
                    ' so getArrValue can resolve it.
                    addtvw = TreeView1.Nodes(0).Nodes.Add(CInt(rs1.Fields("fmenuid").Value) & " ID", Trim(rs1.Fields("fmenuname").Value.ToString))

                    If InStr(Trim(rs1.Fields("fright").Value.ToString), username.Text & ";") = 0 Then
                        addtvw.Checked = False 'Checked属性true时复选框选中，对应于check1.value
                    Else
                        addtvw.Checked = True
                    End If

                    v_menuid(total, 0) = Trim(rs1.Fields("fmenuid").Value.ToString)
                    v_menuid(total, 1) = addtvw.Name
                    ' Each level-1 node gets its level-2 children, and through them its level-3
                    ' children, before the next level-1 row is read.
                    menurefresh2(rs1.Fields("fmenuid").Value.ToString, addtvw)

                    total = total + 1
                    addtvw.Collapse(False)
                    rs1.MoveNext()
                Loop
            End If

        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        Finally
            If rs1 IsNot Nothing AndAlso rs1.State <> ObjectStateEnum.adStateClosed Then rs1.Close()
            If conn1.State <> ObjectStateEnum.adStateClosed Then conn1.Close()
            rs1 = Nothing
            conn1 = Nothing
        End Try
    End Sub

    Sub menurefresh2(ByVal nodekey As String, ByVal nnode As TreeNode)
        '--- 查找数据 
        Dim rs1 As ADODB.Recordset
        Dim conn1 As New ADODB.Connection
        Dim addtvw As TreeNode

        Try
            conn1.Open(connsource)

            Dim aa As String
            ' nodekey is inserted into the SQL as written. Only flevel=2 children of that parent
            ' are read, ordered by fposition.
            aa = "select * from menu where flevel=2 and fparentid=" & nodekey & " order by fposition"
            rs1 = conn1.Execute(aa)

            If rs1.EOF = False Then
                rs1.MoveFirst()
                Do Until rs1.EOF = True
                    addtvw = nnode.Nodes.Add(CInt(rs1.Fields("fmenuid").Value.ToString) & " ID", Trim(rs1.Fields("fmenuname").Value.ToString))

                    If InStr(Trim(rs1.Fields("fright").Value.ToString), username.Text & ";") = 0 Then
                        addtvw.Checked = False 'Checked属性true时复选框选中，对应于check1.value
                    Else
                        addtvw.Checked = True
                    End If

                    total = total + 1
                    v_menuid(total, 0) = Trim(rs1.Fields("fmenuid").Value.ToString)
                    v_menuid(total, 1) = addtvw.Name
                    menurefresh3(Trim(rs1.Fields("fmenuid").Value.ToString), addtvw)

                    addtvw.Collapse(False)
                    rs1.MoveNext()
                Loop
            End If
            ' Closing happens on the success path only. The Finally block here just releases the
            ' references.
            rs1.Close()
            conn1.Close()
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        Finally
            rs1 = Nothing
            conn1 = Nothing
        End Try
    End Sub
    Sub menurefresh3(ByVal nodekey As String, ByVal nnode As TreeNode)
        '--- 查找数据 
        Dim rs1 As ADODB.Recordset
        Dim conn1 As New ADODB.Connection
        Dim addtvw As TreeNode

        Try
            conn1.Open(connsource)

            Dim aa As String
            aa = "select * from menu where flevel=3 and fparentid=" & nodekey & " order by fposition"
            rs1 = conn1.Execute(aa)

            If rs1.EOF = False Then
                rs1.MoveFirst()
                Do Until rs1.EOF = True
                    ' CLng is used for the level-3 key where the upper levels use CInt. Both yield
                    ' the same "<id> ID" text for ids that fit in an Integer.
                    addtvw = nnode.Nodes.Add(CLng(rs1.Fields("fmenuid").Value.ToString) & " ID", Trim(rs1.Fields("fmenuname").Value.ToString))

                    If InStr(Trim(rs1.Fields("fright").Value.ToString), username.Text & ";") = 0 Then
                        addtvw.Checked = False 'Checked属性true时复选框选中，对应于check1.value
                    Else
                        addtvw.Checked = True
                    End If

                    total = total + 1
                    v_menuid(total, 0) = Trim(rs1.Fields("fmenuid").Value.ToString)
                    v_menuid(total, 1) = addtvw.Name

                    addtvw.Collapse(False)
                    rs1.MoveNext()
                Loop
            End If
            rs1.Close()
            conn1.Close()
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        Finally
            rs1 = Nothing
            conn1 = Nothing
        End Try
    End Sub

    '用户改变
    Private Sub s_username_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles s_username.SelectedIndexChanged
        Try
            ' Arrays are filled from 1, so combo index 0 maps to slot 1. When SelectedIndex is -1,
            ' slot 0 is read, which usernamerefresh never fills.
            username.Text = v_username(s_username.SelectedIndex + 1)
            realname.Text = v_realname(s_username.SelectedIndex + 1)

            pageload = True

            Me.TreeView1.Nodes.Clear()

            Dim mm1 As TreeNode
            mm1 = New TreeNode
            mm1.Text = "菜单目录"
            mm1.ToolTipText = "*" '设置ToolTipText属性
            mm1.Expand() '提供操作者扩展二级目录   
            Me.TreeView1.Nodes.Add(mm1)

            Dim aa As String
            ' This is the same query as in fmodiuser_Load, rebuilt with the newly selected
            ' username so the check boxes show that user's rights.
            aa = "select fmenuname as fname,fmenuid as fitemid,case when CHARINDEX(';" + Replace(username.Text, "'", "''") + ";', fright)<>0 then 1 else 0 end as fenable,case when flevel=3 then 1 else 0 end as fdetail  from menu where fprojid=" & projid & " order by fmenuid"
            total = 0
            showtvw(0, mm1, aa, True)

        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
    End Sub

    Private Sub Command1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Command1.Click
        Dim code, i As String
        Dim x, obj As Object
        Dim key As String
        Dim s As String
        Dim dw_index As Short

        Try
            code1 = CreateObject("pbcode.code")
            ' The WinNT provider binds to the computer named servername. The Filter makes the For
            ' Each enumerate only its user accounts.
            x = CreateObject("WinNT.Computer", servername)
            code = code1.KeyGeN

            key = ""
            x.Filter = New Object() {"user"}
            For Each obj In x
                s = "select * from t_user where username='" & Replace(CStr(obj.Name), "'", "''") & "' and fprojid=" & projid
                ' Only accounts with no t_user row in this project are inserted. Existing users
                ' are left untouched.
                If hasrecord(s, connsource, 1) = "0" Then
                    ' When isdesktop is False and the project has at least one menu row (dw_index
                    ' is 1), the sync shows a prompt and exits. Accounts inserted earlier in the
                    ' loop stay inserted, and usernamerefresh is not called.
                    If isdesktop = False Then
                        dw_index = 1
                        i = "select count(*) from menu where fprojid=" & projid
                        If getsqlvalue(i, conndw, "integer") >= dw_index Then
                            TipMsg("请购买软件后使用！", Tips.提示)
                            Exit Sub
                        End If
                    End If

                    ' New accounts get the account name as both username and real name, an empty
                    ' userright, and the key generated above.
                    s = "insert into t_user (username,userrealname,userpassword,userright,userkey,fprojid) values('" & Replace(CStr(obj.Name), "'", "''") & "','" & Replace(CStr(obj.Name), "'", "''") & "','123456','" & key & "','" & code & "'," & projid & ")"
                    executeSQLbyTran1(s, connsource)
                End If
            Next

            ' The list is reloaded so the synced accounts appear, and the first user is selected
            ' again.
            usernamerefresh()
            TipMsg("同步成功！", Tips.提示)

        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
    End Sub

    Private Sub b4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b4.Click

        code1 = CreateObject("pbcode.code")

        Dim i As String
        Dim curnode As TreeNode
        Dim s As String '新增用户密码，初始为123456
        Dim strusername As String

        Try
            s = "select * from t_user where username='" & Replace(username.Text, "'", "''") & "' and fprojid=" & projid
            If hasrecord(s, connsource, 1) = "1" Then
                TipMsg("用户名为：" & username.Text & "的用户已经存在！请点击[修改]！", Tips.提示)
            Else
                If realname.Text = "" Or username.Text = "" Then
                    TipMsg("请正确填写用户名与真实姓名！", Tips.提示)
                Else
                    ' KeyGeN on "pbcode.code" supplies this user's userkey.
                    strusername = code1.KeyGeN

                    i = ""
                    ' The row is inserted first, with an empty userright. Rights are then written
                    ' per menu from the tree's current check states.
                    s = "insert into t_user (username,userrealname,userpassword,userright,userkey,fprojid) values('" + Replace(username.Text, "'", "''") + "','" + Replace(realname.Text, "'", "''") + "','123456','" + i + "','" + strusername + "'," & projid & ")"
                    executeSQLbyTran1(s, connsource)

                    ' Each top-level menu node under the root is walked recursively. For every
                    ' menu, setUserrightByNode adds or removes this username in menu.fright.
                    For Each curnode In TreeView1.Nodes.Item(0).Nodes
                        setUserrightByNode(curnode)
                    Next

                    TipMsg("新增用户并授权成功，该用户的初始密码为123456，请提醒该用户立即登陆系统修改密码！", Tips.提示)
                    ' Reloading resets the selection to the first user, which also rebuilds the
                    ' tree for that user.
                    usernamerefresh()
                End If
            End If
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
    End Sub

    Private Sub b3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b3.Click
        Dim keytxt1 As String
        code1 = CreateObject("powerbi.code")

        Dim i As String
        Dim curnode As TreeNode
        Dim s As String

        Try
            s = "select * from t_user where username='" & Replace(username.Text, "'", "''") & "' and fprojid=" & projid
            If hasrecord(s, connsource, 1) = "0" Then
                TipMsg("用户名为：" & username.Text & "的用户不存在！如果您需要新增该用户，请在授完权后点击[新增]！", Tips.提示)
            Else
                If realname.Text = "" Or username.Text = "" Then
                    TipMsg("请正确填写用户名与真实姓名！", Tips.提示)
                Else

                    ' This lookup filters by username only, not by fprojid. keytxt1 receives the
                    ' value.
                    s = "select userkey from t_user where username='" & Replace(username.Text, "'", "''") & "'"
                    keytxt1 = getsqlvalue(s, connsource, "string")

                    i = ""
                    ' userright is cleared and the real name updated. Access is then carried
                    ' entirely by menu.fright, which the loop below rewrites from the tree.
                    s = "update t_user set userright='" + i + "',userrealname='" & Replace(Trim(realname.Text), "'", "''") & "' where username='" & Replace(username.Text, "'", "''") & "' and fprojid=" & projid
                    executeSQLbyTran1(s, connsource)

                    For Each curnode In TreeView1.Nodes.Item(0).Nodes
                        setUserrightByNode(curnode)
                    Next

                    TipMsg("修改用户并授权成功！", Tips.提示)
                    usernamerefresh()
                End If
            End If

        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
    End Sub

    Sub setUserrightByNode(ByVal node As TreeNode)
        Dim i As String
        Dim curNode As TreeNode


        Try
            ' The node's Name is mapped back to its fmenuid. If the node is not found in v_menuid,
            ' getArrValue returns "0", so the query targets fmenuid '0'.
            i = "select fright from menu where fmenuid='" & getArrValue(v_menuid, node.Name, total) & "'"
            Dim rgt As String
            rgt = getsqlvalue(i, connsource, "string")
            ' Every ";user;" is collapsed to ";" so the user is first removed. For example,
            ' ";alice;bob;" minus bob gives ";alice;".
            rgt = Replace(rgt, ";" & username.Text & ";", ";", 1)
            ' For a checked node the user is appended again. ";alice;" becomes ";alice;bob;", and
            ' an empty fright becomes ";bob;". An unchecked node keeps the reduced string.
            If node.Checked = True Then
                If rgt = "" Then
                    rgt = ";" & username.Text & ";"
                Else
                    rgt = rgt & username.Text & ";"
                End If

            End If
            '更新用户权限
            i = "update menu set fright='" & Replace(rgt, "'", "''") & "' where fmenuid='" & getArrValue(v_menuid, node.Name, total) & "'"
            executeSQLbyTran1(i, connsource)

            ' Recursing applies the same update to every descendant. An error on one node skips
            ' that node's subtree, and its siblings still run.
            For Each curNode In node.Nodes
                setUserrightByNode(curNode)
            Next curNode
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
    End Sub

    Private Sub b5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b5.Click
        Dim t As String
        Dim s As String
        Try
            ' The admin account is refused before any database work.
            If username.Text = "admin" Then
                TipMsg("不允许删除系统管理员用户！", Tips.提示)
                Exit Sub
            End If

            s = "select * from t_user where username='" & Replace(username.Text, "'", "''") & "' and fprojid=" & projid
            If hasrecord(s, connsource, 1) = "0" Then
                TipMsg("用户名为：" & username.Text & "的用户不存在！无法删除！", Tips.提示)
            Else
                ' TipMsg with Tips.询问1 returns 1 on confirmation. Any other answer leaves the row
                ' in place.
                t = TipMsg("你确认要删除用户名为：" & username.Text & "的用户吗？", Tips.询问1)
                If t = 1 Then
                    ' Only the t_user row is deleted. This method does not change the menu.fright
                    ' strings that still name the user.
                    s = "delete from t_user where username='" & Replace(username.Text, "'", "''") & "' and fprojid=" & projid
                    executeSQLbyTran1(s, connsource)
                    TipMsg("删除用户成功！", Tips.提示)
                End If
            End If

            ' The list is reloaded whether or not a row was deleted.
            usernamerefresh()
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
    End Sub

    Private Sub Command4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command4.Click
        ' Hiding keeps the form instance and its field arrays alive for the next Show.
        Me.Hide()
    End Sub

    Private Sub TreeView1_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterCheck
        '列表框选择状态改变
        If pageload = False Then
            Call setSelect(e.Node)
            ' This is called with the parent node and the new check state. For a top-level node
            ' the parent is the root "菜单目录".
            Call setparentSelect(e.Node.Parent, e.Node.Checked)
        Else
            pageload = False

        End If
    End Sub

    Private Sub TreeView1_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        ' Clicking a node also selects it, so the selection follows clicks on the check box or
        ' label.
        TreeView1.SelectedNode = e.Node
    End Sub

    ''' <summary>
    ''' This builds the tree recursively from a base query whose columns are, by position, 0 name, 1
    ''' menu id, 2 enable flag, plus a column named fdetail. Each call opens its own connection
    ''' while the caller's recordset is still open.
    ''' </summary>
    Sub showtvw(ByVal fparentid As Integer, ByVal node As TreeNode, ByVal sql As String, ByVal showchkbox As Boolean)
        '--- 查找数据 
        Dim rs1 As ADODB.Recordset
        Dim conn1 As New ADODB.Connection
        Dim addtvw As TreeNode

        Try
            conn1.Open(conndw)

            Dim aa, bb, cc As String
            Dim i As Integer

            ' The check is case-sensitive, so the base query must use lowercase "where" and "order
            ' by".
            If InStr(sql, "where") > 0 Then
                ' InStr is 1-based. Substring(0, i-1) therefore takes the text before "order by",
                ' and cc keeps "order by..." intact.
                i = InStr(sql, "order by")
                If i > 0 Then
                    bb = sql.Substring(0, i - 1)
                    cc = sql.Substring(i - 1, sql.Length - i + 1)
                    ' For example, "...where fprojid=5 order by fmenuid" with parent 0 becomes
                    ' "...where fprojid=5 and fparentid='0' order by fmenuid".
                    aa = bb & " and fparentid='" & CStr(fparentid) & "' " & cc
                Else
                    aa = sql & " and fparentid='" & CStr(fparentid) & "' "
                End If
            Else
                i = InStr(sql, "order by")
                If i > 0 Then
                    bb = sql.Substring(0, i - 1)
                    cc = sql.Substring(i - 1, sql.Length - i + 1)
                    aa = bb & " where fparentid='" & CStr(fparentid) & "' " & cc
                Else
                    aa = sql & " where fparentid='" & CStr(fparentid) & "' "
                End If
            End If

            rs1 = conn1.Execute(aa)

            If rs1.EOF = False Then
                rs1.MoveFirst()
                Do Until rs1.EOF = True
                    addtvw = node.Nodes.Add(CStr(rs1.Fields(1).Value.ToString) & " ID", CStr(rs1.Fields(0).Value.ToString))
                    ' The entry is stored at total and then total is incremented, so after the
                    ' build total equals the number of nodes.
                    v_menuid(total, 0) = Trim(rs1.Fields(1).Value.ToString)
                    v_menuid(total, 1) = addtvw.Name
                    total = total + 1

                    If showchkbox = True Then
                        addtvw.ToolTipText = CStr(rs1.Fields(2).Value.ToString)
                        ' pageload is set just before each Checked assignment, so AfterCheck
                        ' treats that change as coming from code.
                        pageload = True
                        If CStr(rs1.Fields(2).Value.ToString) = "1" Then
                            addtvw.Checked = True 'Checked属性true时复选框选中，对应于check1.value
                        Else
                            addtvw.Checked = False
                        End If
                    End If

                    ' Only rows whose fdetail is 0 or "False" are expanded. Level-3 rows (fdetail
                    ' 1) stay as leaves, so recursion ends there.
                    If CStr(rs1.Fields("fdetail").Value.ToString) = "False" Or CStr(rs1.Fields("fdetail").Value.ToString) = "0" Then
                        ' The child call reuses the original sql. Only the fparentid filter
                        ' changes, to this row's menu id.
                        showtvw(CInt(rs1.Fields(1).Value.ToString), addtvw, sql, showchkbox)
                    End If
                    rs1.MoveNext()
                Loop
            End If
            rs1.Close()
            conn1.Close()
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        Finally
            rs1 = Nothing
            conn1 = Nothing
        End Try
    End Sub

    '获取数组中的值
    Private Function getArrValue(ByVal arr(,) As String, ByVal vName As String, ByVal vTotal As Integer) As String
        ' This is a linear search over slots 0 to vTotal inclusive. It returns the column-0
        ' fmenuid of the first entry whose column 1 matches vName, or "0" when none matches.
        Dim i As Integer
        Dim rtn As String = "0"

        For i = 0 To vTotal
            If Trim(arr(i, 1)) = vName Then
                rtn = arr(i, 0)
                Exit For
            End If
        Next i

        Return rtn
    End Function


End Class
