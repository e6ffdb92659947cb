''' <summary>
''' Edits the users of a chosen account database and the menu items each user may open, through
''' ADODB queries against SQL Server. Editing the server or password marks the account list stale;
''' opening the account drop-down reloads it from multidatabase. Picking an account points
''' connsource at that account's warehouse, reloads the user list and rebuilds the menu tree.
''' Picking a user fills the name fields and cost checkboxes and re-ticks the tree from each menu
''' row's fright list. Add and Modify write t_user and then walk the tree to rewrite fright for
''' every node, so v_menuid and total, which are filled while the tree is built, must describe the
''' tree on screen; the pageload flag lets code tick nodes without the AfterCheck cascade.
''' </summary>
Public Class fmodiuser
    ''' <summary>
    ''' Per-user values loaded by usernamerefresh, filled from slot 1 so that combo item i pairs
    ''' with slot i + 1; v_ss holds the raw userright text.
    ''' </summary>
    Dim v_username(1000) As String
    Dim v_realname(1000) As String
    Dim v_ss(1000) As String
    ''' <summary>
    ''' Warehouse catalog name for each account row, filled by loaddatabase from slot 1 in step with
    ''' the C_acctname items.
    ''' </summary>
    Dim v_Tdestdataname(1000) As String
    Dim v_level(1000) As String
    ''' <summary>
    ''' Maps each built tree node to its menu: column 0 holds the fmenuid and column 1 the node Name
    ''' (the id followed by " ID"); rows start at 0 and total counts them.
    ''' </summary>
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
    ''' Set by edits to the server or password box; the next account drop-down reloads the list and
    ''' clears it.
    ''' </summary>
    Dim changed As Boolean
    ''' <summary>
    ''' userkey of the admin row, as last read by usernamerefresh.
    ''' </summary>
    Dim keytxt As String
    Dim maxmenuid As String
    Dim addflag As String
    Dim curtvw As TreeNode
    Dim dd As String
    Dim code1
    ''' <summary>
    ''' Number of rows in v_menuid and the next slot to write; reset to 0 before each tree rebuild.
    ''' </summary>
    Dim total As Integer

    ''' <summary>
    ''' Doubles single quotes so text can sit inside a quoted SQL literal, e.g. O'Neil becomes
    ''' O''Neil.
    ''' </summary>
    Private Function sqlstr(ByVal s As String) As String
        Return Replace(s, "'", "''")
    End Function

    ''' <summary>
    ''' Assigning the boxes raises TextChanged when the text differs, which sets changed so that the
    ''' first drop-down loads the accounts.
    ''' </summary>
    Private Sub fmodiuser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        destserver.Text = destservername
        duserpass.Text = destuserpass
    End Sub

    Private Sub destserver_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles destserver.TextChanged
        changed = True

    End Sub

    Private Sub duserpass_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles duserpass.TextChanged
        changed = True
    End Sub

    ''' <summary>
    ''' Reloads the account list only after the connection fields changed, so later openings reuse
    ''' the items already loaded.
    ''' </summary>
    Private Sub C_acctname_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles C_acctname.DropDown
        If changed Then
            dd = loaddatabase()
            changed = False
        End If
    End Sub

    ''' <summary>
    ''' C_acctname items line up with v_Tdestdataname from slot 1, hence SelectedIndex + 1. The
    ''' chosen warehouse becomes the catalog of connsource, which every later user and menu query
    ''' uses, so connsource is rebuilt before usernamerefresh and showtvw run.
    ''' </summary>
    Private Sub C_acctname_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_acctname.SelectedIndexChanged
        Try
            Tdestdataname.Text = v_Tdestdataname(C_acctname.SelectedIndex + 1)
            destdataname = Tdestdataname.Text
            connsource = "Provider=SQLOLEDB.1;Password=" & destuserpass & ";Persist Security Info=False;User ID=" & destusername & ";Initial Catalog=" & destdataname & ";Data Source=" & destservername
            Call usernamerefresh()
            pageload = True
            TreeView1.Nodes.Clear()
            Dim root As TreeNode = New TreeNode
            root.Text = "菜单目录"
            ' The root's tooltip is "*", while each child node's tooltip carries its fenable
            ' value.
            root.ToolTipText = "*"
            root.Expand()

            TreeView1.Nodes.Add(root)
            ' fenable is 1 only when fright contains the user name wrapped in semicolons, e.g.
            ' ';bob;' matches ';alice;bob;' but not ';bobby;'. fdetail marks level-3 rows, which
            ' showtvw does not descend into.
            Dim sql As String = "select fmenuname as fname,fmenuid as fitemid,case when CHARINDEX(';" & sqlstr(username.Text) & ";', fright)<>0 then 1 else 0 end as fenable,case when flevel=3 then 1 else 0 end as fdetail  from menu  order by fmenuid"
            total = 0
            ' Starts from parent id 0, so only menus whose fparentid is 0 appear directly under
            ' the root.
            Call showtvw(0, root, sql, True)
            Frame1.Enabled = True
            TreeView1.Enabled = True
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
    End Sub

    'username0，用户信息
    Public Sub usernamerefresh()
        Dim adocmd As New ADODB.Connection
        Dim idx As Integer
        Dim rs As ADODB.Recordset
        Try
            Dim cnt As Integer = s_username.Items.Count
            ' Removes items from last to first, so the indexes still to be removed stay valid.
            For idx = 1 To cnt
                s_username.Items.Remove(s_username.Items(cnt - idx))
            Next
            s_username.Text = ""
            adocmd.Open(connsource)
            Dim sql As String
            sql = "select userkey from t_user where username='admin'"
            rs = adocmd.Execute(sql)
            If Not rs.EOF Then
                rs.MoveFirst()
                keytxt = Trim(rs.Fields(0).Value.ToString())
            End If
            ' username1 is the display text 'name/realname'; the * columns supply username,
            ' userrealname, userkey and userright by name.
            sql = "select rtrim(username)+'/'+rtrim(userrealname) as username1 ,* from t_user order by username"
            rs = adocmd.Execute(sql)
            Dim ukey As String
            Dim uright As String
            If Not rs.EOF Then
                rs.MoveFirst()
                s_username.Text = Trim(rs.Fields("username1").Value.ToString())
                username.Text = Trim(rs.Fields("username").Value.ToString())
                realname.Text = Trim(rs.Fields("userrealname").Value.ToString())
                ukey = Trim(rs.Fields("userkey").Value.ToString())
                uright = Trim(rs.Fields("userright").Value.ToString())
                ' Rights are a comma-ended list such as 'salecost,inventorycost,'; a substring
                ' test sets each checkbox.
                If InStr(uright, "salecost") = 0 Then
                    sale0.Checked = False
                Else
                    sale0.Checked = True
                End If

                If InStr(uright, "inventorycost") = 0 Then
                    inventory0.Checked = False
                Else
                    inventory0.Checked = True
                End If

                ' Slot 0 stays unused; the first user goes to slot 1 to match combo index 0.
                idx = 1
                Do While Not rs.EOF
                    s_username.Items.Add(Trim(rs.Fields("username1").Value.ToString()))
                    v_username(idx) = Trim(rs.Fields("username").Value.ToString())
                    v_realname(idx) = Trim(rs.Fields("userrealname").Value.ToString())
                    ukey = Trim(rs.Fields("userkey").Value.ToString())
                    uright = Trim(rs.Fields("userright").Value.ToString())
                    v_ss(idx) = uright
                    rs.MoveNext()
                    idx = idx + 1
                Loop
            End If
            ' Selecting the first item raises s_username_SelectedIndexChanged when the index
            ' changes, and that handler rebuilds the tree for this user.
            s_username.SelectedIndex = 0
            rs.Close()
            adocmd.Close()
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        Finally
            rs = Nothing
            adocmd = Nothing
        End Try
    End Sub

    '装载数据仓库信息 4
    Public Function loaddatabase() As String
        Dim adocmd As New ADODB.Connection
        Dim idx As Integer
        Try
            Dim cnt As Integer = C_acctname.Items.Count
            For idx = 1 To cnt
                C_acctname.Items.Remove(C_acctname.Items(cnt - idx))
            Next
            C_acctname.Text = ""
            destservername = destserver.Text
            destusername = dusername.Text
            destuserpass = duserpass.Text
            ' conndest uses defaultdw as its catalog, unlike connsource, which uses the selected
            ' account's warehouse.
            conndest = "Provider=SQLOLEDB.1;Password=" & destuserpass & ";Persist Security Info=False;User ID=" & destusername & ";Initial Catalog=" & defaultdw & ";Data Source=" & destservername
            adocmd.Open(conndest)
            Dim sql As String
            sql = "select acctname,databasename,sourceservername,sourceuserpass,dwname,period from multidatabase"
            Dim rs As ADODB.Recordset = adocmd.Execute(sql)
            If Not rs.EOF Then
                rs.MoveFirst()
                C_acctname.Text = Trim(rs.Fields(0).Value.ToString())
                Tdestdataname.Text = Trim(rs.Fields(4).Value.ToString)
                idx = 1
                Do While Not rs.EOF
                    C_acctname.Items.Add(Trim(rs.Fields(0).Value.ToString()))
                    v_Tdestdataname(idx) = Trim(rs.Fields(4).Value.ToString())
                    rs.MoveNext()
                    idx = idx + 1
                Loop
            End If
            rs.Close()
            adocmd.Close()
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
    End Function

    '菜单信息
    Public Sub menurefresh1()
        Dim conn As New ADODB.Connection
        Dim mNode As TreeNode
        Dim ms As ADODB.Recordset
        Try
            Dim sql As String
            conn.Open(connsource)
            sql = "select * from menu where flevel=1 order by fposition"
            ms = conn.Execute(sql)
            ' Finding no level-1 menus is reported as an error; Exit Sub still runs the Finally
            ' block, which closes the open connection.
            If ms.EOF Then
                TipMsg("发生意外错误，请与系统管理员联系！", Tips.提示)
                Exit Sub
            Else
                ms.MoveFirst()
                TreeView1.Nodes.Clear()
                TreeView1.Nodes.Add("0 ID", "菜单目录")
                total = 0
                Do While Not ms.EOF
                    ' Raised before each level-1 node is added and ticked, so AfterCheck resets
                    ' the flag instead of cascading the tick.
                    pageload = True
                    mNode = TreeView1.Nodes(0).Nodes.Add(CInt(ms.Fields("fmenuid").Value) & " ID", Trim(ms.Fields("fmenuname").Value.ToString))
                    If InStr(Trim(ms.Fields("fright").Value.ToString), username.Text & ";") = 0 Then
                        mNode.Checked = False
                    Else
                        mNode.Checked = True
                    End If

                    ' The level-1 row is stored at the current total before its children, while
                    ' menurefresh2 and menurefresh3 increment first. With one child each, the
                    ' parent lands in slot 0, the child in 1, the grandchild in 2, and the next
                    ' parent in 3.
                    v_menuid(total, 0) = Trim(ms.Fields("fmenuid").Value.ToString)
                    v_menuid(total, 1) = mNode.Name
                    menurefresh2(ms.Fields("fmenuid").Value.ToString, mNode)
                    total = total + 1
                    mNode.Collapse(False)
                    ms.MoveNext()
                Loop
            End If
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        Finally
            If conn.State = ADODB.ObjectStateEnum.adStateOpen Then conn.Close()
            ms = Nothing
            conn = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Adds the level-2 children of menu nodekey under nnode, each followed by its level-3
    ''' children, advancing total before each write.
    ''' </summary>
    Public Sub menurefresh2(ByVal nodekey As String, ByVal nnode As TreeNode)
        Dim conn As New ADODB.Connection
        Dim mNode As TreeNode
        Dim ms As ADODB.Recordset
        Try
            Dim sql As String
            conn.Open(connsource)
            sql = "select * from menu where flevel=2 and fparentid=" & nodekey & " order by fposition"
            ms = conn.Execute(sql)
            If Not ms.EOF Then
                ms.MoveFirst()
                While Not ms.EOF
                    mNode = nnode.Nodes.Add(CInt(ms.Fields("fmenuid").Value.ToString) & " ID", Trim(ms.Fields("fmenuname").Value.ToString))
                    If InStr(Trim(ms.Fields("fright").Value.ToString), username.Text & ";") = 0 Then
                        mNode.Checked = False
                    Else
                        mNode.Checked = True
                    End If

                    total = total + 1
                    v_menuid(total, 0) = Trim(ms.Fields("fmenuid").Value.ToString)
                    v_menuid(total, 1) = mNode.Name
                    menurefresh3(Trim(ms.Fields("fmenuid").Value.ToString), mNode)
                    mNode.Collapse(False)
                    ms.MoveNext()
                End While
            End If
            ms.Close()
            conn.Close()
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        Finally
            ms = Nothing
            conn = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Adds the level-3 rows under nnode; these are leaves, so this method does not recurse.
    ''' </summary>
    Public Sub menurefresh3(ByVal nodekey As String, ByVal nnode As TreeNode)
        Dim conn As New ADODB.Connection
        Dim mNode As TreeNode
        Dim ms As ADODB.Recordset
        Try
            Dim sql As String
            conn.Open(connsource)
            sql = "select * from menu where flevel=3 and fparentid=" & nodekey & " order by fposition"
            ms = conn.Execute(sql)
            If Not ms.EOF Then
                ms.MoveFirst()
                While Not ms.EOF
                    ' Uses CLng where the upper levels use CInt, so level-3 ids beyond the Integer
                    ' range still form a key.
                    mNode = nnode.Nodes.Add(CLng(ms.Fields("fmenuid").Value.ToString) & " ID", Trim(ms.Fields("fmenuname").Value.ToString))
                    If InStr(Trim(ms.Fields("fright").Value.ToString), username.Text & ";") = 0 Then
                        mNode.Checked = False
                    Else
                        mNode.Checked = True
                    End If
                    total = total + 1
                    v_menuid(total, 0) = Trim(ms.Fields("fmenuid").Value.ToString)
                    v_menuid(total, 1) = mNode.Name
                    mNode.Collapse(False)
                    ms.MoveNext()
                End While
            End If
            ms.Close()
            conn.Close()
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        Finally
            ms = Nothing
            conn = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Maps the combo index to slot + 1 of the arrays filled by usernamerefresh. It then rebuilds
    ''' the tree with the same query as an account change, so the ticks reflect this user's entries
    ''' in fright.
    ''' </summary>
    Private Sub s_username_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles s_username.SelectedIndexChanged
        Try
            username.Text = v_username(s_username.SelectedIndex + 1)
            realname.Text = v_realname(s_username.SelectedIndex + 1)

            If InStr(v_ss(s_username.SelectedIndex + 1), "salecost") = 0 Then
                sale0.Checked = False
            Else
                sale0.Checked = True
            End If

            If InStr(v_ss(s_username.SelectedIndex + 1), "inventorycost") = 0 Then
                inventory0.Checked = False
            Else
                inventory0.Checked = True
            End If
            pageload = True
            TreeView1.Nodes.Clear()
            Dim root As TreeNode = New TreeNode
            root.Text = "菜单目录"
            root.ToolTipText = "*"
            root.Expand()
            TreeView1.Nodes.Add(root)
            Dim sql As String = "select fmenuname as fname,fmenuid as fitemid,case when CHARINDEX(';" & sqlstr(username.Text) & ";', fright)<>0 then 1 else 0 end as fenable,case when flevel=3 then 1 else 0 end as fdetail  from menu  order by fmenuid"
            total = 0
            Call showtvw(0, root, sql, True)
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a t_user row for each user-type account that the WinNT provider reports for the named
    ''' server and that is not yet present. Each new row gets password 123456, empty rights, and one
    ''' KeyGeN key shared by every row added in this run.
    ''' </summary>
    Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
        Try
            Dim dwsql As String
            Dim code As String
            Dim obj1 As Object
            Dim ss As String
            code1 = CreateObject("pbcode.code")
            Dim userobj As Object = CreateObject("WinNT.Computer", destserver.Text)
            ss = code1.KeyGeN
            dwsql = ""
            userobj.Filter = New Object() {"user"}
            For Each obj1 In userobj
                code = "select * from t_user where username='" & sqlstr(CStr(obj1.Name)) & "'"
                ' Only names for which hasrecord returns "0" are inserted, so repeated syncs skip
                ' existing users.
                If hasrecord(code, connsource) = "0" Then
                    code = "insert into t_user (username,userrealname,userpassword,userright,userkey) values('" & sqlstr(CStr(obj1.Name)) & "','" & sqlstr(CStr(obj1.Name)) & "','123456','" & dwsql & "','" & ss & "')"
                    Call executeSQLbyTran(code, connsource)
                End If
            Next
            Call usernamerefresh()
            TipMsg("同步成功！", Tips.提示)
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the typed user, then writes the tree's ticks into every menu's fright. The duplicate
    ''' check comes first, so an existing user is changed only through Modify.
    ''' </summary>
    Private Sub b4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b4.Click
        code1 = CreateObject("pbcode.code")
        Try
            Dim ss, code As String
            code = "select * from t_user where username='" & sqlstr(username.Text) & "'"
            If hasrecord(code, connsource) = "1" Then
                TipMsg("用户名为：" & username.Text & "的用户已经存在！请点击[修改]！", Tips.提示)
                Exit Sub
            End If
            If realname.Text = "" Or username.Text = "" Then
                TipMsg("请正确填写用户名与真实姓名！", Tips.提示)
                Exit Sub
            End If
            ss = code1.KeyGeN
            Dim dwsql As String = ""
            ' Builds userright as a comma-ended list: both boxes give 'salecost,inventorycost,'
            ' and neither gives an empty string.
            If sale0.Checked = True Then
                dwsql = Trim(dwsql) & "salecost,"
            End If
            If inventory0.Checked = True Then
                dwsql = dwsql & "inventorycost,"
            End If

            code = "insert into t_user (username,userrealname,userpassword,userright,userkey) values('" & sqlstr(username.Text) & "','" & sqlstr(realname.Text) & "','123456','" & dwsql & "','" & ss & "')"
            Call executeSQLbyTran(code, connsource)
            Dim nnode As TreeNode
            ' Starts below the root, which has no menu row of its own; setUserrightByNode recurses
            ' into each subtree.
            For Each nnode In TreeView1.Nodes(0).Nodes
                setUserrightByNode(nnode)
            Next

            TipMsg("新增用户并授权成功，该用户的初始密码为123456，请提醒该用户立即登陆系统修改密码！", Tips.提示)
            Call usernamerefresh()
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
    End Sub

    ''' <summary>
    ''' Updates the rights and real name of an existing user, then rewrites fright from the tree
    ''' exactly as Add does.
    ''' </summary>
    Private Sub b3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b3.Click
        code1 = CreateObject("powerbi.code")
        Try
            Dim code As String
            code = "select * from t_user where username='" & sqlstr(username.Text) & "'"
            If hasrecord(code, connsource) = "0" Then
                TipMsg("用户名为：" & username.Text & "的用户不存在！如果您需要新增该用户，请在授完权后点击[新增]！", Tips.提示)
                Exit Sub
            End If
            If realname.Text = "" Or username.Text = "" Then
                TipMsg("请正确填写用户名与真实姓名！", Tips.提示)
                Exit Sub
            End If
            code = "select userkey from t_user where username='" & sqlstr(username.Text) & "'"
            Dim ss As String = getsqlvalue(code, connsource, "string")
            Dim dwsql As String = ""

            If sale0.Checked = True Then
                dwsql = Trim(dwsql) & "salecost,"
            End If
            If inventory0.Checked = True Then
                dwsql = dwsql & "inventorycost,"
            End If
            ' The user name is the key and is not changed; only userright and userrealname are
            ' rewritten.
            code = "update t_user set userright='" & dwsql & "',userrealname='" & sqlstr(Trim(realname.Text)) & "' where username='" & sqlstr(username.Text) & "'"
            Call executeSQLbyTran(code, connsource)
            Dim nnode As TreeNode
            For Each nnode In TreeView1.Nodes(0).Nodes
                setUserrightByNode(nnode)
            Next

            TipMsg("修改用户并授权成功！", Tips.提示)
            Call usernamerefresh()
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites one menu's fright for the current user, then recurses into the node's children. The
    ''' menu id comes from getArrValue, given v_menuid, the node's Name and total, so the table must
    ''' describe the tree on screen.
    ''' </summary>
    Public Sub setUserrightByNode(ByVal node As TreeNode)
        Try
            Dim code As String
            code = "select fright from menu where fmenuid='" & getArrValue(v_menuid, node.Name, total) & "'"
            Dim fd As String = getsqlvalue(code, connsource, "string")
            ' Removes the user first, keeping the neighbours' delimiters: for bob, ';alice;bob;'
            ' becomes ';alice;' and ';bob;' becomes ';'. If the node is ticked, the name is
            ' appended again, giving ';alice;bob;' or ';bob;'; an empty list ticked becomes
            ' ';bob;'.
            fd = Replace(fd, ";" & username.Text & ";", ";")
            If node.Checked = True Then
                If fd = "" Then
                    fd = ";" & username.Text & ";"
                Else
                    fd = fd & username.Text & ";"
                End If
            End If
            code = "update menu set fright='" & sqlstr(fd) & "' where fmenuid='" & getArrValue(v_menuid, node.Name, total) & "'"
            Call executeSQLbyTran(code, connsource)
            Dim nnode As TreeNode
            For Each nnode In node.Nodes
                setUserrightByNode(nnode)
            Next
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected user after confirmation; admin is refused before any query runs.
    ''' </summary>
    Private Sub b5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b5.Click
        Try
            Dim stkmsg, code As String
            If username.Text = "admin" Then
                TipMsg("不允许删除系统管理员用户！", Tips.提示)
                Exit Sub
            End If
            code = "select * from t_user where username='" & sqlstr(username.Text) & "'"
            If hasrecord(code, connsource) = "0" Then
                TipMsg("用户名为：" & username.Text & "的用户不存在！无法删除！", Tips.提示)
            Else
                stkmsg = TipMsg("你确认要删除用户名为：" & username.Text & "的用户吗？", Tips.询问1)
                ' Deletion proceeds only when the confirmation question returns 1.
                If stkmsg = 1 Then
                    code = "delete from t_user where username='" & sqlstr(username.Text) & "'"
                    Call executeSQLbyTran(code, connsource)
                    TipMsg("删除用户成功！", Tips.提示)
                End If
            End If
            ' Reloads the list whether or not a row was deleted.
            Call usernamerefresh()
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
    End Sub

    Private Sub Command4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command4.Click
        Me.Hide()
    End Sub

    ''' <summary>
    ''' pageload marks a tick set by code: the handler clears the flag and skips propagation.
    ''' Otherwise setSelect runs on the node and setparentSelect on its parent, with the node's new
    ''' checked state.
    ''' </summary>
    Private Sub TreeView1_AfterCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterCheck
        If pageload = False Then
            Call setSelect(e.Node)
            Call setparentSelect(e.Node.Parent, e.Node.Checked)
        Else
            pageload = False
        End If
    End Sub

    ''' <summary>
    ''' Makes a click with any mouse button select the node.
    ''' </summary>
    Private Sub TreeView1_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        TreeView1.SelectedNode = e.Node
    End Sub

    ''' <summary>
    ''' Adds under node the rows of sql whose fparentid equals fparentid, and recurses into each row
    ''' that is not a detail row, so the tree grows depth-first. sql must return the name, id and
    ''' enable flag as columns 0 to 2, plus a column named fdetail; each row is stored in v_menuid
    ''' at total.
    ''' </summary>
    Public Sub showtvw(ByVal fparentid As Integer, ByVal node As TreeNode, ByVal sql As String, ByVal showchkbox As Boolean)
        Dim conn As New ADODB.Connection
        Dim ms As ADODB.Recordset
        Try
            Dim mNode As TreeNode
            Dim sql1 As String
            conn.Open(connsource)
            Dim orderbyidx As Integer
            Dim fs1, fs2 As String
            ' Inserts the parent filter before any 'order by', joining with 'and' when the query
            ' already has a where. For '... from menu  order by fmenuid' and parent 5 it yields
            ' '... from menu   where fparentid='5' order by fmenuid'.
            If InStr(sql, "where") > 0 Then
                orderbyidx = InStr(sql, "order by")
                If orderbyidx > 0 Then
                    ' InStr is 1-based, so orderbyidx - 1 is the 0-based offset where 'order by'
                    ' starts.
                    fs1 = sql.Substring(0, orderbyidx - 1)
                    fs2 = sql.Substring(orderbyidx - 1, sql.Length - orderbyidx + 1)
                    sql1 = fs1 & " and fparentid='" & fparentid & "' " & fs2
                Else
                    sql1 = sql & " and fparentid='" & fparentid & "' "
                End If
            Else
                orderbyidx = InStr(sql, "order by")
                If orderbyidx > 0 Then
                    fs1 = sql.Substring(0, orderbyidx - 1)
                    fs2 = sql.Substring(orderbyidx - 1, sql.Length - orderbyidx + 1)
                    sql1 = fs1 & " where fparentid='" & fparentid & "' " & fs2
                Else
                    sql1 = sql & " where fparentid='" & fparentid & "' "
                End If
            End If
            ms = conn.Execute(sql1)
            If Not ms.EOF Then
                ms.MoveFirst()
                Do While Not ms.EOF
                    mNode = node.Nodes.Add(ms.Fields(1).Value.ToString & " ID", ms.Fields(0).Value.ToString)
                    v_menuid(total, 0) = Trim(ms.Fields(1).Value.ToString)
                    v_menuid(total, 1) = mNode.Name
                    total = total + 1
                    If showchkbox = True Then
                        mNode.ToolTipText = ms.Fields(2).Value.ToString
                        ' Set before ticking, so the resulting AfterCheck clears the flag instead
                        ' of cascading.
                        pageload = True
                        If ms.Fields(2).Value.ToString = "1" Then
                            mNode.Checked = True
                        Else
                            mNode.Checked = False
                        End If
                    End If
                    ' fdetail may arrive as a boolean or a number, so both 'False' and '0' count
                    ' as a non-detail row.
                    If ms.Fields("fdetail").Value.ToString = "False" Or ms.Fields("fdetail").Value.ToString = "0" Then
                        '如果它不是最低一级菜单，则显示它的下一级菜单，如果是，则不显示
                        Call showtvw(CInt(ms.Fields(1).Value.ToString), mNode, sql, showchkbox)
                    End If

                    ms.MoveNext()
                Loop
            End If
            ms.Close()
            conn.Close()
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        Finally
            ms = Nothing
            conn = Nothing
        End Try
    End Sub
End Class
