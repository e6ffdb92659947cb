' Loads one OLAP role from the warehouse database (conndw) into the role tab and lets the user
' edit its member permissions. setuprole reads t_olaprole and the cube-level rows of t_dimperm
' into my角色授权信息, which PropertyGrid27 shows, and ticks the matching users and cubes. Selecting a
' leaf in tvwcube resolves cubeid, dimid and dimattrid, loads the stored allowed or denied set
' into RichTextBox7, and rebuilds TreeView1 under that node. Ticking TreeView1 nodes then edits
' that comma-separated list. The pageload and isinittvw flags keep programmatic check changes out
' of that editing. Editing the property grid saves the role name and description, then resets the
' tree and the list.
Imports Microsoft.AnalysisServices.AdomdClient
Imports ADODB
Partial Public Class frmmain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Its caption switches between "允许成员" and "拒绝成员" to say whether RichTextBox7 holds allowed or
    ''' denied members; it follows my角色授权信息.成员类型.
    ''' </summary>
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Holds the member list as comma-separated text, with no surrounding braces. For attribute
    ''' members each entry is a node Tag, and for measures the bare measure name.
    ''' </summary>
    Friend WithEvents RichTextBox7 As System.Windows.Forms.RichTextBox

    ''' <summary>
    ''' When True, setuprole calls ConnectToOlap before reading the role, so the role is shown
    ''' against a fresh OLAP connection.
    ''' </summary>
    Dim ischangeolap As Boolean

    '如果点击的olapdatabase节点和现在的不同，紧跟着点角色时，会导致新的olap连接没建立，导致角色数据的olapid等于点击的olap节点id

    Dim oldolapid As Integer

    ''' <summary>
    ''' rolename is set from t_olaprole.fname on load and replaced by the edited name after a
    ''' successful save in PropertyGrid27_Save.
    ''' </summary>
    Dim rolename, oldrolename As String
    Private Sub setuprole() '显示当前olap角色
        ' Remembers which OLAP database the role was loaded under.
        oldolapid = olapid
        Me.Cursor = Cursors.WaitCursor
        '增加如果打开并执行更改Cube后，第一时间点 角色授权，要求进行一次ConnectToOlap()


        Dim curconn As New ADODB.Connection
        ' The connection is opened here and closed at the end of this method, and is used only for
        ' the two queries below.
        curconn.Open(conndw)
        Call SelectTabPages(Me.TabPage角色授权)
        __角色_成员类型 = Split("选择成员,取消选择成员", ",")

        Dim rs As ADODB.Recordset
        Dim rs1 As ADODB.Recordset

        my角色授权信息.说明 = ""
        my角色授权信息.角色名称 = ""
        my角色授权信息.NT用户 = ""
        my角色授权信息.权限设置 = ""

        Me.TextBox72.Text = ""
        Me.RichTextBox7.Text = ""

        Me.CheckBox11.Checked = False
        Me.GroupBoxCube.Enabled = True
        Me.CheckBox10.Enabled = True
        ' This must run before the queries so the cube tree matches the OLAP database the role
        ' belongs to.
        If ischangeolap = True Then
            Call ConnectToOlap()
        End If
        strsql = "select * from t_olaprole where fid=" & roleid
        rs = curconn.Execute(strsql)
        ' If no row matches roleid, the grid still shows the blank values set above, with 成员类型
        ' "选择成员".
        If rs.EOF = False Then
            rolename = rs.Fields("fname").Value
            oldrolename = rolename
            my角色授权信息.说明 = rs.Fields("fdesc").Value
            my角色授权信息.角色名称 = rs.Fields("fname").Value
            my角色授权信息.NT用户 = rs.Fields("fntuser").Value
            '在选项中选中用户
            Dim userlist() As String = rs.Fields("fntuser").Value.ToString.Split(",")
            ' Users are re-ticked from scratch. FindString is a case-insensitive prefix search, so
            ' each stored name ticks the first list item that starts with it.
            Call clearcheckedlist(Me.CheckedListBox4)
            For i As Int16 = 0 To userlist.Length - 1
                If CheckedListBox4.FindString(userlist(i).ToLower) >= 0 Then
                    CheckedListBox4.SetItemChecked(CheckedListBox4.FindString(userlist(i)), True)
                End If
            Next
            '在Cube列表选中授权的
            strsql = "select b.fname,a.fread from t_dimperm a join t_cube b on a.fcubeid=b.fid " & _
                "where a.fdimid=0 and a.froleid=" & roleid
            ' Rows with fdimid=0 are the cube-level read permissions. Each one whose cube appears
            ' in CheckedListBox5 ticks or unticks that cube by its fread flag.
            rs1 = curconn.Execute(strsql)
            Do While rs1.EOF = False
                Dim curindex As Integer = CheckedListBox5.FindString(rs1.Fields("fname").Value)
                If curindex >= 0 Then
                    If rs1.Fields("fread").Value Then
                        CheckedListBox5.SetItemChecked(curindex, True)
                        ' Only readable cubes are collected. For example "Sales" and "Stock" build
                        ' "Sales,Stock,", and the trailing comma is cut below to "Sales,Stock".
                        my角色授权信息.权限设置 &= rs1.Fields("fname").Value & ","
                    Else
                        CheckedListBox5.SetItemChecked(curindex, False)
                    End If
                End If
                rs1.MoveNext()
            Loop
            rs1.Close()
            If my角色授权信息.权限设置 <> "" Then
                my角色授权信息.权限设置 = my角色授权信息.权限设置.Substring(0, my角色授权信息.权限设置.Length - 1)
            End If
            Me.CheckBox11.Checked = rs.Fields("fadmin").Value
            ' An admin role keeps CheckBox10 disabled; otherwise both the cube group and
            ' CheckBox10 stay enabled.
            If rs.Fields("fadmin").Value Then
                Me.CheckBox10.Enabled = False
            Else
                Me.GroupBoxCube.Enabled = True
                Me.CheckBox10.Enabled = True
            End If

            Call refreshtvwcube()

        Else

        End If
        rs.Close()
        curconn.Close()
        ' Every load starts in "选择成员" mode, where RichTextBox7 lists denied members, and hides
        ' both helper panels until a grid row asks for them.
        my角色授权信息.成员类型 = "选择成员"
        Panel2.Visible = False
        Panel5.Visible = False
        Me.PropertyGrid27.SelectedObject = my角色授权信息
        Me.Cursor = Cursors.Default

    End Sub
    Private Sub TabPage角色授权_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage角色授权.Enter
        Call getidarray(sender.Text)
    End Sub
    Private Sub getdomainuser() '获取域用户
        Dim computer As Object
        Dim Z As Object
        ' An absent LOGONSERVER variable gives "". The value starts with backslashes, e.g.
        ' "\\SRV" becomes "SRV".
        Dim server_name As String = If(Environment.GetEnvironmentVariable("Logonserver"), "") '
        ' Gives the machine name used to bind the WinNT provider below.
        Dim cname As String = server_name.TrimStart("\")
        CheckedListBox4.Items.Clear()
        ' Uses the ADSI WinNT provider to open the logon server as a computer object, whose
        ' children can be enumerated after a Filter is set.
        computer = CreateObject("WinNT.Computer", cname)
        computer.Filter = New Object() {"group"}
        ' "Everyone" always comes first, followed by the server's groups under their bare names.
        CheckedListBox4.Items.Add("Everyone")
        For Each Z In computer
            CheckedListBox4.Items.Add(Z.name)
        Next
        ' The filter is switched so the second pass enumerates user accounts. Users are added as
        ' "server\name", unlike groups.
        computer.Filter = New Object() {"user"}
        '获取用户
        For Each Z In computer 'Loops through the users in the computer
            CheckedListBox4.Items.Add(cname & "\" & Z.name)
        Next
    End Sub
    Private Sub CheckedListBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckedListBox2.SelectedIndexChanged
    End Sub
    Private Sub CheckedListBox4_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckedListBox4.SelectedIndexChanged
        ' Rebuilds the NT用户 value from every ticked item, joined with commas. For example
        ' "Everyone" and "SRV\bob" give "Everyone,SRV\bob", and an empty selection gives "".
        my角色授权信息.NT用户 = ""
        For Each str As String In CheckedListBox4.CheckedItems
            my角色授权信息.NT用户 += str & ","
        Next
        If my角色授权信息.NT用户 <> "" Then
            my角色授权信息.NT用户 = my角色授权信息.NT用户.Substring(0, my角色授权信息.NT用户.Length - 1)

        End If

    End Sub
    Dim curcb As CubeDef
    Dim curdim As Dimension
    ''' <summary>
    ''' Turns a user tick in TreeView1 into an edit of RichTextBox7, then cascades the tick to
    ''' descendants and ancestors. When pageload is True, the change came from setSelect or
    ''' setparentSelect, so the handler only clears the flag and returns.
    ''' </summary>
    Private Sub tvwcube_AfterCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterCheck
        '处理选中和取消选中事件，这里自动增加选中子节点

        '如果此对象树刚刚刷新，直接退出

        Try
            '判断是不是在GETTVW过程中，如果是，则退出
            If pageload = False Then


                '如果已经选中上一层中的全部，此层的自动全部选中，此层取消选中某成员时，Parent.Checked<>parent.gridcheck 进入判断是否此节点是临时添加的
                '添加此节点，去掉上一层的选中全部 selitem.parent.Checked=False，保存权限，根据parent.gridcheck重新生成设置权限时，role中加入此节点，普通节点直接from ssas2005

                Dim allowsetstr As String

                ' allowaddmember is set False each time tvwcube_AfterSelect rebuilds the tree, and
                ' while it is False, ticks change only the tree and leave the list alone.
                If allowaddmember = True Then

                    '记录选择的成员
                    If e.Node.Level >= 1 Then
                        ' Measure nodes are stored by bare name, so a Tag of "[Measures].[Sales]"
                        ' becomes "Sales". Other nodes use the Tag unchanged.
                        If e.Node.Tag.ToString.IndexOf("[Measures].") >= 0 Then
                            allowsetstr = e.Node.Tag.ToString.Replace("[Measures].[", "").Replace("]", "")
                        Else
                            allowsetstr = e.Node.Tag
                        End If
                        ' In "取消选择成员" mode the list holds allowed members, so a tick adds and an
                        ' untick removes. In the other mode the list holds denied members, so it
                        ' works the other way round.
                        If my角色授权信息.成员类型 = "取消选择成员" Then
                            If e.Node.Checked = True Then
                                RichTextBox7.Text &= "," & allowsetstr
                                RichTextBox7.Text = RichTextBox7.Text.TrimStart(",")
                            Else
                                ' Replace removes every whole entry equal to the text, then stray commas
                                ' are trimmed from both ends.
                                RichTextBox7.Text = ("," & RichTextBox7.Text & ",").Replace("," & allowsetstr & ",", ",").TrimEnd(",").TrimStart(",")
                            End If
                        Else
                            If e.Node.Checked = False Then
                                ' Appending then trimming the leading comma gives, for an empty
                                ' list and "A", ",A" then "A".
                                RichTextBox7.Text &= "," & allowsetstr
                                RichTextBox7.Text = RichTextBox7.Text.TrimStart(",")
                            Else
                                RichTextBox7.Text = ("," & RichTextBox7.Text & ",").Replace("," & allowsetstr & ",", ",").TrimEnd(",").TrimStart(",")
                            End If
                        End If
                    End If
                End If
                '首先选择此节点所有子节点，然后根据最上层设置font,Expandall()
                If isinittvw = False Then setSelect(e.Node, e.Node.Checked)
                '根状态设置父节点状态
                setparentSelect(e.Node.Parent, e.Node.Checked)

            Else
                pageload = False
            End If
        Catch ex As Exception

            TipMsg(ex.Message.ToString, Tips.提示)
        End Try

    End Sub
    ''' <summary>
    ''' Recursively sets every descendant of curNode, but not curNode itself, to ischecked. pageload
    ''' is raised before each assignment so that node's AfterCheck skips list editing and does not
    ''' cascade again.
    ''' </summary>
    Public Sub setSelect(ByVal curNode As TreeNode, ByVal ischecked As Boolean)
        For Each sNode As TreeNode In curNode.Nodes

            pageload = True
            sNode.Checked = ischecked
            If sNode.FirstNode Is Nothing Then

            Else
                setSelect(sNode, ischecked)
            End If

        Next
    End Sub
    ''' <summary>
    ''' Walks up from curNode. A parent takes ischecked only when all its children equal ischecked;
    ''' otherwise it is ticked and the walk continues upward as ticked. So a parent ends up unticked
    ''' only when all its children are unticked. The walk stops at the root, whose Parent is
    ''' Nothing.
    ''' </summary>
    Public Sub setparentSelect(ByVal curNode As TreeNode, ByVal ischecked As Boolean)
        If curNode Is Nothing Then Return
        '检查节点下面的所有子节点是否全部选中，全部选中时父节点选中，否则父节点不选中


        Dim allischeck As Boolean = True

        For Each sNode As TreeNode In curNode.Nodes
            ' For example, unticking B while sibling A stays ticked gives a mismatch here, so
            ' their parent stays ticked.
            If sNode.Checked <> ischecked Then
                allischeck = False
                Exit For
            End If
        Next

        If allischeck = True Then
            pageload = True
            curNode.Checked = ischecked
            setparentSelect(curNode.Parent, ischecked)
        Else
            pageload = True
            curNode.Checked = True
            setparentSelect(curNode.Parent, True)
        End If



    End Sub
    Private Sub CheckBox10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox10.CheckedChanged
        ' Unticking disables PropertyGrid12; this handler does nothing when the box is ticked
        ' again.
        If CheckBox10.Checked = False Then
            Me.PropertyGrid12.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Doubles single quotes so a name can sit inside a quoted SQL literal, e.g. O'Brien becomes
    ''' O''Brien; Nothing is returned as Nothing.
    ''' </summary>
    Private Function sqltext(ByVal value As String) As String
        If value Is Nothing Then Return value
        Return value.Replace("'", "''")
    End Function
    ''' <summary>
    ''' Handles only leaf nodes below level 1 and resolves one of three cases: the Measures node of
    ''' a cube, a level-3 hierarchy of a stand-alone dimension, or an attribute of a cube dimension.
    ''' In each case it sets curcb, curdim, curhier and the id fields, then loads the stored set and
    ''' rebuilds TreeView1 for it.
    ''' </summary>
    Private Sub tvwcube_AfterSelect_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvwcube.AfterSelect
        Dim dimstr, attrstr As String
        Dim tvwnode As TreeNode
        Dim rootstr As String

        If e.Node.Level <= 1 Then
            Exit Sub
        Else
            If e.Node.FirstNode Is Nothing = False Then
                Exit Sub
            End If

            ' The "(授权)" marker is removed from node text so the names match the OLAP object names
            ' and t_cube, t_dim and t_dimattr rows.
            attrstr = e.Node.Text.Replace("(授权)", "")
            dimstr = e.Node.Parent.Text.Replace("(授权)", "")
            If attrstr = "Measures" Then
                cbotype = "cube"
                rootstr = tvwcube.SelectedNode.Text
                curcb = molap_cnActiveConnection.Cubes(e.Node.Parent.Parent.Text)
                curdim = curcb.Dimensions(dimstr)
                dimname = dimstr
                ' "Measures" goes to TextBox72, where ToolBar_RoleSave_Click reads it.
                cubename = dimname
                curhier = curdim.Hierarchies(attrstr)
                dimattr = attrstr
                ' Measures have no t_dim or t_dimattr row, so both keys use the fixed id 99999999
                ' when t_dimperm is read.
                dimid = 99999999
                dimattrid = 99999999
                strsql = "select fid from t_cube where fname='" & sqltext(e.Node.Parent.Parent.Text) & "' and folapid=" & olapid
                cubeid = sqlexec.getsqlvalue(strsql, conndw, "integer")
                CheckBox10.Checked = True
                CheckBox10.Enabled = False
                strsql = "select fallowedset from t_dimperm where fdimid='" & dimid & _
                              "' and fdimattrid='" & dimattrid & "' and fcubeid=" & cubeid & _
                              " and froleid=" & roleid
                allowset = sqlexec.getsqlvalue(strsql, conndw, "string")
                If allowset.Trim <> "" Then
                    ' A stored measure set containing "=" is an allow expression. For example
                    ' measures.currentmember.name="A" or measures.currentmember.name="B" becomes
                    ' "A,B". The deny form with "<>" and " and " reduces the same way. The prefix
                    ' is removed only in that lower-case spelling.
                    If allowset.IndexOf("=") >= 0 Then
                        allowset = allowset.Replace("measures.currentmember.name", "").Replace("""", "").Replace("=", "").Replace(" or ", ",")
                        righttype = "allow"
                        my角色授权信息.成员类型 = "取消选择成员"
                        RichTextBox7.Text = allowset
                        GroupBox11.Text = "允许成员"
                    Else
                        deniset = allowset.Replace("measures.currentmember.name", "").Replace("""", "").Replace("<>", "").Replace(" and ", ",")
                        allowset = ""
                        righttype = "deni"
                        my角色授权信息.成员类型 = "选择成员"
                        GroupBox11.Text = "拒绝成员"
                        RichTextBox7.Text = deniset
                    End If
                Else
                    righttype = "none"
                    RichTextBox7.Text = ""
                    my角色授权信息.成员类型 = "选择成员"
                    GroupBox11.Text = "拒绝成员"
                End If
            Else
                If e.Node.Level = 3 Then
                    cbotype = "dim"
                    rootstr = tvwcube.SelectedNode.Text
                    ' Stand-alone dimensions are reached through the OLAP dimension cube, whose
                    ' name is the dimension name prefixed with "$". cubeid 0 marks a permission
                    ' that belongs to no cube.
                    curcb = molap_cnActiveConnection.Cubes("$" & dimstr)
                    cubename = ""
                    dimname = dimstr
                    ' Both loops leave curdim and curhier set to the item whose name matches,
                    ' which is why they exit early instead of indexing.
                    For Each curdim In curcb.Dimensions
                        If curdim.Name = dimstr Then Exit For
                    Next
                    For Each curhier In curdim.Hierarchies
                        If curhier.Name = attrstr Then Exit For
                    Next
                    dimattr = attrstr
                    strsql = "select fid from t_dim where fname='" & sqltext(dimstr) & "' and folapid=" & olapid
                    dimid = sqlexec.getsqlvalue(strsql, conndw, "integer")
                    cubeid = 0
                    CheckBox10.Checked = True
                Else


                    cbotype = "cube"
                    rootstr = tvwcube.SelectedNode.Text
                    curcb = molap_cnActiveConnection.Cubes(e.Node.Parent.Parent.Text)
                    curdim = curcb.Dimensions(dimstr)
                    dimname = dimstr
                    cubename = e.Node.Parent.Parent.Text
                    For Each curhier In curdim.Hierarchies
                        If curhier.Name = attrstr Then Exit For
                    Next
                    dimattr = attrstr
                    strsql = "select fid from t_cube where fname='" & sqltext(e.Node.Parent.Parent.Text) & "' and folapid=" & olapid
                    cubeid = sqlexec.getsqlvalue(strsql, conndw, "integer")
                    strsql = "select a.fread from t_dimperm a join t_cube b on a.fcubeid=b.fid where a.froleid=" & roleid & " and b.fname='" & sqltext(cubename) & "' and b.folapid=" & olapid
                    ' fread comes back as text, so "" means no row and leaves the box unticked;
                    ' otherwise the text is converted to Boolean.
                    If sqlexec.getsqlvalue(strsql, conndw, "string") = "" Then
                        CheckBox10.Checked = False
                    Else
                        CheckBox10.Checked = sqlexec.getsqlvalue(strsql, conndw, "string")
                    End If
                End If

                strsql = "select fid from t_dim where fname='" & sqltext(dimname) & "' and folapid=" & olapid
                dimid = sqlexec.getsqlvalue(strsql, conndw, "integer")
                strsql = "select fid from t_dimattr where fname='" & sqltext(dimattr) & "' and fdimid=" & dimid
                dimattrid = sqlexec.getsqlvalue(strsql, conndw, "integer")

                strsql = "select fallowedset from t_dimperm where fdimid='" & dimid & _
                    "' and fdimattrid='" & dimattrid & "' and fcubeid=" & cubeid & _
                    " and froleid=" & roleid

                ' Braces around the stored set are stripped, so "{[D].[A].&[1],[D].[A].&[2]}"
                ' shows as "[D].[A].&[1],[D].[A].&[2]". The denied set is read only when no
                ' allowed set exists.
                allowset = sqlexec.getsqlvalue(strsql, conndw, "string").TrimStart("{").TrimEnd("}")
                If allowset = "" Then
                    strsql = "select fdeniedset from t_dimperm where fdimid='" & dimid & _
                    "' and fdimattrid='" & dimattrid & "' and fcubeid=" & cubeid & _
                    " and froleid=" & roleid
                    deniset = sqlexec.getsqlvalue(strsql, conndw, "string").TrimStart("{").TrimEnd("}")
                    If deniset = "" Then
                        righttype = "none"
                        my角色授权信息.成员类型 = "选择成员"
                        RichTextBox7.Text = ""
                        GroupBox11.Text = "拒绝成员"
                    Else
                        righttype = "deni"
                        my角色授权信息.成员类型 = "选择成员"
                        RichTextBox7.Text = deniset
                        GroupBox11.Text = "拒绝成员"
                    End If
                Else
                    righttype = "allow"
                    my角色授权信息.成员类型 = "取消选择成员"
                    RichTextBox7.Text = allowset
                End If
            End If
            '所有选择
            '从Tvwcube中重新加载treeview1，设置树状图选择，只有选中的节点能选择，取消选择成员时未选中的节点不可选
            isinittvw = True
            allowaddmember = False
            Me.TreeView1.Nodes.Clear()
            ' The new tree has one root named and tagged with the selected tvwcube text.
            ' AddDummyChild is called on it before it is expanded.
            tvwnode = TreeView1.Nodes.Add(rootstr, rootstr)
            With tvwnode
                .Tag = tvwcube.SelectedNode.Text
                Call AddDummyChild(tvwnode)
                .Expand()
            End With
            '必选中
            TreeView1.Enabled = True
            TextBox72.Text = cubename
            iscontinue = True
            isinittvw = False
            Me.PropertyGrid27.Refresh()

        End If
    End Sub
    ''' <summary>
    ''' Vetoes ticks that would contradict the list, but only for user changes below the root. In
    ''' "选择成员" mode, an unticked node under an unticked parent may be ticked only if its name occurs
    ''' in RichTextBox7. In the other mode, a ticked node under a ticked parent may be unticked only
    ''' if its name occurs there.
    ''' </summary>
    Private Sub TreeView1_BeforeCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeView1.BeforeCheck
        If isinittvw = True Then Exit Sub

        If pageload = False Then
            '选择选择成员时，他的父节点勾上，他在allowset中存在的才可以勾选
            '设置拒绝成员时，他和他的父节点都勾上时才可以不勾
            If e.Node.Level < 1 Then
            Else
                Dim allowsetstr, deniset1 As String
                If my角色授权信息.成员类型 = "选择成员" Then
                    If e.Node.Parent.Checked = False Then
                        If e.Node.Checked = False Then
                            If e.Node.Tag.ToString.IndexOf("[Measures].") >= 0 Then
                                allowsetstr = e.Node.Tag.ToString.Replace("[Measures].[", "").Replace("]", "")
                            Else
                                allowsetstr = e.Node.Tag
                            End If
                            ' IndexOf is a substring test, so any entry that contains the name,
                            ' not only an equal one, lets the tick through.
                            If RichTextBox7.Text.IndexOf(allowsetstr) >= 0 Then
                            Else
                                e.Cancel = True
                            End If
                        End If

                    End If
                Else
                    If e.Node.Checked = True And e.Node.Parent.Checked = True Then
                        If e.Node.Tag.ToString.IndexOf("[Measures].") >= 0 Then
                            deniset1 = e.Node.Tag.ToString.Replace("[Measures].[", "").Replace("]", "")
                        Else
                            deniset1 = e.Node.Tag
                        End If
                        If RichTextBox7.Text.IndexOf(deniset1) >= 0 Then
                        Else
                            e.Cancel = True
                        End If
                    End If
                End If
            End If

        End If
    End Sub
    ''' <summary>
    ''' Every grid edit saves first, then resets the member editing to match the chosen mode. The
    ''' whole tree below the root is unticked for "取消选择成员" or ticked otherwise, and the list is
    ''' cleared.
    ''' </summary>
    Private Sub PropertyGrid27_PropertyValueChanged(ByVal s As Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles PropertyGrid27.PropertyValueChanged
        '保存
        Call PropertyGrid27_Save()
        If PropertyGrid27.SelectedGridItem.Label = "选择所有成员" Then
            If my角色授权信息.成员类型 = "选择成员" Then
                GroupBox11.Text = "拒绝成员"
            Else
                GroupBox11.Text = "允许成员"
            End If
        End If
        If PropertyGrid27.SelectedGridItem.Label = "成员类型" Then
            If my角色授权信息.成员类型 = "取消选择成员" Then
                GroupBox11.Text = "允许成员"
            Else
                GroupBox11.Text = "拒绝成员"
            End If
        End If
        If TreeView1.Nodes.Count > 0 Then
            '全选或反选树结构，最上层及其所有子项和孙子项都选中或全部不选中
            If my角色授权信息.成员类型 = "取消选择成员" Then
                setSelect(TreeView1.Nodes(0), False)
            Else
                setSelect(TreeView1.Nodes(0), True)
            End If
        End If
        RichTextBox7.Text = ""
        ' Reassigning SelectedObject makes the grid re-read my角色授权信息 after the save may have
        ' changed rolename.
        PropertyGrid27.SelectedObject = my角色授权信息
    End Sub
    Private Sub PropertyGrid27_SelectedGridItemChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.SelectedGridItemChangedEventArgs) Handles PropertyGrid27.SelectedGridItemChanged
        ' Panel5 is shown only while the NT用户 row is selected, and Panel2 only while the 权限设置 row
        ' is selected.
        If Me.PropertyGrid27.SelectedGridItem.Label = "NT用户" Then
            Me.Panel5.Visible = True
        Else
            Me.Panel5.Visible = False
        End If
        If Me.PropertyGrid27.SelectedGridItem.Label = "权限设置" Then
            Me.Panel2.Visible = True
        Else
            Me.Panel2.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Writes only fname and fdesc of t_olaprole, as two separate statements. executeSQLbyTran1
    ''' returns error text, and "" is treated as success. The description is written only after the
    ''' name update succeeds, and an empty name stops the save before any update.
    ''' </summary>
    Private Sub PropertyGrid27_Save()


        If my角色授权信息.角色名称 = "" Then
            TipMsg("角色名称不能为空！", Tips.提示)
            Exit Sub
        End If
        '更新角色
        strsql = String.Format("update t_olaprole set fname='{0}' where fid={1}", sqltext(my角色授权信息.角色名称), roleid)
        errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
        If errcode <> "" Then
            TipMsg(errcode, Tips.错误)
        Else
            rolename = my角色授权信息.角色名称
            ' After the rename, the menu tree is refreshed and the role's node is found again by
            ' roleid. The search starts from the parent when a "角色：" node is selected, and from
            ' the selected node otherwise.
            Call refreshtvwmenu(tvwmenu.SelectedNode)
            If tvwmenu.SelectedNode.Text.IndexOf("角色：") >= 0 Then
                tvwmenu.SelectedNode = searchnode(tvwmenu.SelectedNode.Parent, roleid.ToString, "")
            Else
                tvwmenu.SelectedNode = searchnode(tvwmenu.SelectedNode, roleid.ToString, "")
            End If

            strsql = String.Format("update t_olaprole set fdesc='{0}' where fid={1}", sqltext(my角色授权信息.说明), roleid)
            errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
            If errcode <> "" Then
                TipMsg(errcode, Tips.错误)
            Else

            End If
        End If

    End Sub
End Class
