' Handles the role-permission and drill-SQL pages of the main form: saving dimension and cube
' permissions, and adding, copying, deleting and publishing roles and drill entries. Context menus
' are rebuilt on every Opening, and their items call the menu*_click handlers. Those handlers read
' and write the form's shared state: roleid, olapid, cubeid, dimid, dimattrid, drillid, projid,
' strsql and errcode. Most writes are built as SQL text against conndw and sent in one
' executeSQLbyTran1 call, with errcode checked afterwards. On success the tree is refreshed and
' the matching node is selected again.
Imports Microsoft.AnalysisServices.AdomdClient

Partial Public Class frmmain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Saves the allowed or denied set for the current role, cube, dimension and attribute from
    ''' RichTextBox7. The old row is always deleted first, so clearing the text box removes the
    ''' permission. For Measures an MDX condition is built; for other attributes the text is wrapped
    ''' in braces as a set.
    ''' </summary>
    Private Sub ToolBar_RoleSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBar_RoleSave.Click
        Dim allow, deny As Boolean
        allow = True
        deny = False
        If TextBox72.Text = "Measures" Then
            Dim items() As String
            items = RichTextBox7.Text.Split(","c)
            Dim str1, str2 As String
            ' For items "A,B": "选择成员" gives measures.currentmember.name<>"A" and
            ' measures.currentmember.name<>"B"; any other mode gives ="A" or ="B". Split does not
            ' trim, so "A, B" keeps the leading space inside the quotes.
            If my角色授权信息.成员类型 = "选择成员" Then
                str1 = "<>"
                str2 = " and "
            Else
                str1 = "="
                str2 = " or "
            End If
            allowset = ""
            For i As Int16 = 0 To items.Length - 1
                allowset += "measures.currentmember.name" & str1 & """" & items(i) & """"
                If i < items.Length - 1 Then allowset += str2
            Next
            deniset = ""
        Else
            ' In "选择成员" mode the listed members become the denied set; otherwise they become the
            ' allowed set. Exactly one of the two is non-empty.
            If my角色授权信息.成员类型 = "选择成员" Then
                deniset = "{" & RichTextBox7.Text & "}"
                allowset = ""
            Else
                allowset = "{" & RichTextBox7.Text & "}"
                deniset = ""
            End If
        End If


        ' The delete and the optional insert are joined with Chr(2) and sent in one
        ' executeSQLbyTran1 call. Only the set strings get their quotes doubled; the ids are
        ' concatenated as they are.
        strsql = " delete from t_dimperm where fdimid='" & dimid & "' and fdimattrid='" & dimattrid & "' and fcubeid=" & cubeid & " and froleid=" & roleid
        If RichTextBox7.Text.Trim <> "" Then
            strsql += Chr(2)
            strsql += " insert into t_dimperm(froleid,fcubeid,fdimid,fdimattrid,fallowedset,fdeniedset,fread,fwrite)"
            ' allow and deny are Booleans, so they are written as the text 'True' and 'False'.
            strsql += " values(" & roleid & "," & cubeid & ",'" & dimid & "','" & dimattrid & "','" & Replace(allowset, "'", "''") & "','" & Replace(deniset, "'", "''") & "','" & allow & "','" & deny & "')"
        End If

        errcode = executeSQLbyTran1(strsql, conndw)
        If errcode <> "" Then
            TipMsg(errcode, Tips.错误)
            Exit Sub
        Else
            ' refreshtvwcube runs only when the save succeeds, so the cube tree never shows
            ' unsaved permissions.
            refreshtvwcube()
            TipMsg("成功保存！", Tips.提示)
        End If

    End Sub

    ''' <summary>
    ''' Writes the role's NT user value to t_olaprole when the list is left. On a failed update,
    ''' e.Cancel keeps focus in the list so the user can retry.
    ''' </summary>
    Private Sub CheckedListBox4_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CheckedListBox4.Validating
        strsql = String.Format("update t_olaprole set fntuser='{0}' where fid={1}", Replace(my角色授权信息.NT用户, "'", "''"), roleid)
        errcode = executeSQLbyTran1(strsql, conndw)
        If errcode <> "" Then
            TipMsg(errcode, Tips.错误)
            e.Cancel = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Rewrites every cube-level row (fdimid=0, fdimattrid=0) for the role: fread is 1 for checked
    ''' cubes and 0 for the rest. It also rebuilds the comma list of checked cube names in 权限设置. The
    ''' Validating handler below repeats the same steps.
    ''' </summary>
    Private Sub CheckedListBox5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckedListBox5.LostFocus
        Dim i As Int16
        my角色授权信息.权限设置 = ""

        strsql = " delete from t_dimperm where fdimid=0 and fdimattrid=0 and  froleid=" & roleid
        strsql += Chr(2)

        For Each item As String In CheckedListBox5.Items
            Dim str As String
            str = "select fid from t_cube where fname='" & Replace(item, "'", "''") & "' and folapid=" & olapid
            ' Each listed item needs its own id lookup, which overwrites the shared cubeid; after
            ' the loop it holds the id of the last listed cube.
            cubeid = getsqlvalue(str, conndw, "integer")

            i = 0
            For Each it As String In CheckedListBox5.CheckedItems
                If item = it Then
                    ' For items A, B and C with only B checked, the rows get fread 0, 1 and 0, and
                    ' 权限设置 becomes "B," before the trim.
                    my角色授权信息.权限设置 = my角色授权信息.权限设置 & item & ","
                    i = 1
                    Exit For
                End If
            Next

            strsql += " insert into t_dimperm(froleid,fcubeid,fdimid,fdimattrid,fallowedset,fdeniedset,fread,fwrite)"
            strsql += " values(" & roleid & ",'" & cubeid & "',0,0,'',''," & i & ",0)"
            strsql += Chr(2)
        Next

        errcode = executeSQLbyTran1(strsql, conndw)

        If errcode <> "" Then
            TipMsg(errcode, Tips.错误)
            Exit Sub
        Else
            ' The trailing comma is dropped only after a successful write; on failure the list
            ' keeps it.
            If my角色授权信息.权限设置 <> "" Then my角色授权信息.权限设置 = my角色授权信息.权限设置.Substring(0, my角色授权信息.权限设置.Length - 1)
        End If

    End Sub

    ''' <summary>
    ''' Same steps as the LostFocus handler, run again when the control validates.
    ''' </summary>
    Private Sub CheckedListBox5_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CheckedListBox5.Validating
        Dim i As Int16
        my角色授权信息.权限设置 = ""

        strsql = " delete from t_dimperm where fdimid=0 and fdimattrid=0 and  froleid=" & roleid
        strsql += Chr(2)

        For Each item As String In CheckedListBox5.Items
            Dim str As String
            str = "select fid from t_cube where fname='" & Replace(item, "'", "''") & "' and folapid=" & olapid
            cubeid = getsqlvalue(str, conndw, "integer")

            i = 0
            For Each it As String In CheckedListBox5.CheckedItems
                If item = it Then
                    my角色授权信息.权限设置 = my角色授权信息.权限设置 & item & ","
                    i = 1
                    Exit For
                End If
            Next

            strsql += " insert into t_dimperm(froleid,fcubeid,fdimid,fdimattrid,fallowedset,fdeniedset,fread,fwrite)"
            strsql += " values(" & roleid & ",'" & cubeid & "',0,0,'',''," & i & ",0)"
            strsql += Chr(2)
        Next

        errcode = executeSQLbyTran1(strsql, conndw)

        If errcode <> "" Then
            TipMsg(errcode, Tips.错误)
            Exit Sub
        Else
            If my角色授权信息.权限设置 <> "" Then my角色授权信息.权限设置 = my角色授权信息.权限设置.Substring(0, my角色授权信息.权限设置.Length - 1)
        End If

    End Sub

    Private Sub ToolBar_RoleUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBar_RoleUpdate.Click
        ' Calls the menu handler with Nothing arguments; the handler does not use them.
        menu更新角色_click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Publishes the current role to the OLAP server through a late-bound COM object. The library
    ''' is chosen by sqlversion: "sql2005" picks dllpowerbidev, and any other value picks
    ''' dllpowerbidev2008.
    ''' </summary>
    Private Sub menu更新角色_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim powerbi As Object
        If sqlversion = "sql2005" Then
            powerbi = CreateObject("dllpowerbidev.ComClasstoOlap")
        Else
            powerbi = CreateObject("dllpowerbidev2008.ComClasstoOlap")
        End If

        Dim fname, fserver As String

        strsql = "select fname from t_olap where fid=" & olapid
        fname = getsqlvalue(strsql, conndw, "string")
        ' The server name comes from the first row of a parameterised query, so an olapid with no
        ' t_olap row fails at Rows(0).
        fserver = paramtable("select fserver from t_olap where fid=@p1", olapid).Rows(0)(0).ToString()
        Me.Cursor = Cursors.WaitCursor
        ' Passes oldrolename and roleid along with the OLAP name, server and connection. The
        ' string it returns is treated as an error message, with empty meaning success.
        errcode = powerbi.updaterole(fname, fserver, olapid, conndw, 1, oldrolename, roleid)
        Me.Cursor = Cursors.Default

        If errcode <> "" Then
            TipMsg(errcode, Tips.错误)
            Exit Sub
        Else
            TipMsg("成功更新！", Tips.提示)
        End If

    End Sub

    ''' <summary>
    ''' Clears and rebuilds the role menu on each opening, so every item and handler is attached to
    ''' a fresh item and handlers never stack up.
    ''' </summary>
    Private Sub CMenu角色_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMenu角色.Opening
        CMenu角色.Items.Clear()

        Dim tsm1 As New ToolStripMenuItem
        tsm1.Text = "新增角色"
        AddHandler tsm1.Click, AddressOf menu新增角色_click
        CMenu角色.Items.Add(tsm1)


        Dim tsm具备, tsm刷新, tsm删除, tsm更新 As ToolStripMenuItem

        tsm具备 = New ToolStripMenuItem
        tsm具备.Text = "复制角色"
        AddHandler tsm具备.Click, AddressOf menu复制角色_click
        CMenu角色.Items.Add(tsm具备)
        ' The copy item is disabled while the "角色" group node is selected, because no single role
        ' is chosen then.
        If tvwmenu.SelectedNode.Text = "角色" Then
            tsm具备.Enabled = False
        Else
            tsm具备.Enabled = True
        End If

        tsm删除 = New ToolStripMenuItem
        tsm删除.Text = "删除角色"
        AddHandler tsm删除.Click, AddressOf menu删除角色_click
        CMenu角色.Items.Add(tsm删除)

        tsm更新 = New ToolStripMenuItem
        tsm更新.Text = "更新角色"
        AddHandler tsm更新.Click, AddressOf menu更新角色_click
        CMenu角色.Items.Add(tsm更新)

        tsm刷新 = New ToolStripMenuItem
        tsm刷新.Text = "刷新"
        AddHandler tsm刷新.Click, AddressOf menu刷新_click
        CMenu角色.Items.Add(tsm刷新)
    End Sub

    Private Sub menu复制角色_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        strsql = "insert into t_olaprole(fname,fdesc,fntuser,folapid,fadmin)"
        strsql += " select fname+'_复本',fname+'_复本',fntuser,folapid,fadmin from t_olaprole where fid=" & roleid
        strsql += vbCrLf
        strsql += " declare @roleid as int "
        strsql += vbCrLf
        ' @@identity picks up the id of the role row just inserted, and the permission rows are
        ' copied under that id.
        strsql += " set @roleid=@@identity "
        strsql += vbCrLf
        strsql += " insert into t_dimperm(froleid,fcubeid,fdimid,fdimattrid,fallowedset,fdeniedset,fread,fwrite)"
        strsql += " select @roleid ,fcubeid,fdimid,fdimattrid,fallowedset,fdeniedset,fread,fwrite from t_dimperm where froleid=" & roleid

        errcode = executeSQLbyTran1(strsql, conndw)

        If errcode <> "" Then
            TipMsg(errcode, Tips.错误)
            Exit Sub
        Else
            refreshtvwmenu(tvwmenu.SelectedNode)
            ' roleid still holds the source role's id here, so the search selects the original
            ' role's node, not the copy.
            tvwmenu.SelectedNode = searchnode(tvwmenu.SelectedNode.Parent, roleid.ToString, "")
        End If

    End Sub

    ''' <summary>
    ''' Creates a role with a name from uniname, NT user 'Everyone' and fadmin 0. It seeds one
    ''' read-only cube row (fread 1, fwrite 0) for every cube in the current OLAP.
    ''' </summary>
    Private Sub menu新增角色_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim newname As String
        newname = uniname("新角色", "select * from t_olaprole where folapid=" & olapid, conndw)

        strsql = "insert into t_olaprole(fname,fdesc,fntuser,folapid,fadmin)"
        strsql += " values('" & newname & "','" & newname & "','Everyone'," & olapid & ",0)"
        strsql += vbCrLf
        strsql += " declare @roleid as int "
        strsql += vbCrLf
        strsql += " set @roleid=@@identity "
        strsql += vbCrLf
        strsql += " insert into t_dimperm(froleid,fcubeid,fdimid,fdimattrid,fallowedset,fdeniedset,fread,fwrite)"
        strsql += " select @roleid,fid,0,0,'','',1,0 from t_cube where folapid=" & olapid

        errcode = executeSQLbyTran1(strsql, conndw)

        If errcode <> "" Then
            TipMsg(errcode, Tips.错误)
            Exit Sub
        Else
            ' The new id is looked up by name and olapid, because the insert batch does not return
            ' @roleid.
            strsql = "select fid from t_olaprole where fname='" & newname & "' and folapid=" & olapid
            roleid = getsqlvalue(strsql, conndw, "integer")
            refreshtvwmenu(tvwmenu.SelectedNode)
            ' If the "角色" group node is selected, the new role is among its children; otherwise a
            ' role node is selected and the new one is its sibling under the parent.
            If tvwmenu.SelectedNode.Text = "角色" Then
                tvwmenu.SelectedNode = searchnode(tvwmenu.SelectedNode, roleid.ToString, "")
            Else
                tvwmenu.SelectedNode = searchnode(tvwmenu.SelectedNode.Parent, roleid.ToString, "")
            End If

            setuprole()
        End If

    End Sub

    ''' <summary>
    ''' Deletes the current role, or every role of the current OLAP when roleid is 0, after
    ''' confirmation. It reads the matching roles through ADODB.
    ''' </summary>
    Private Sub menu删除角色_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim conn As New ADODB.Connection
        Dim rs As New ADODB.Recordset
        Dim ir As Integer
        Dim mystr As String

        If roleid = 0 Then
            strsql = "select * from t_olaprole where folapid=" & olapid
            mystr = "它会删除当前OLAP的所有角色信息，继续吗？"
        Else
            strsql = "select * from t_olaprole where fid=" & roleid
            mystr = "它会删除当前角色信息，继续吗？"
        End If

        ir = TipMsg(mystr, Tips.询问1)

        If ir <> Windows.Forms.DialogResult.OK Then Exit Sub
        conn.Open(conndw)

        rs = conn.Execute(strsql)

        If rs.EOF Then rs.Close() : conn.Close() : Exit Sub

        strsql = ""
        ' Each role is deleted in its own executeSQLbyTran1 call, with its t_dimperm rows removed
        ' before the role row. A failure is reported by role name and the loop goes on to the next
        ' role.
        Do Until rs.EOF
            strsql = " delete from t_dimperm where froleid= " & rs.Fields("fid").Value
            strsql += Chr(2)
            strsql += " delete from t_olaprole where fid=" & rs.Fields("fid").Value
            errcode = executeSQLbyTran1(strsql, conndw)
            If errcode <> "" Then TipMsg("删除对象[" & rs.Fields("fname").Value & "]时发生错误：" & errcode, Tips.错误)
            rs.MoveNext()
        Loop
        rs.Close()
        conn.Close()
        ' roleid is reset to 0 because the role it pointed to may no longer exist.
        roleid = 0
        refreshtvwmenu(tvwmenu.SelectedNode)

    End Sub

    ''' <summary>
    ''' Rebuilds the cube tree menu on each opening with two items: delete measure group, and a
    ''' refresh bound to tvwcube1.
    ''' </summary>
    Private Sub CMenucube1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMenucube1.Opening
        CMenucube1.Items.Clear()

        Dim tsm刷新, tsm创建 As ToolStripMenuItem

        tsm创建 = New ToolStripMenuItem
        tsm创建.Text = "删除度量值组"
        AddHandler tsm创建.Click, AddressOf menu删除度量值组_click
        CMenucube1.Items.Add(tsm创建)

        tsm刷新 = New ToolStripMenuItem
        tsm刷新.Text = "刷新"
        AddHandler tsm刷新.Click, AddressOf menu刷新tvwcube1_click
        CMenucube1.Items.Add(tsm刷新)
    End Sub


    ''' <summary>
    ''' Has no Handles clause. It asks the COM metadata class for createinsert output on "l_fields"
    ''' and copies the returned text to the clipboard; here errcode carries that text, not an error.
    ''' </summary>
    Private Sub Button54_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim powerbi As Object
        powerbi = CreateObject("dllpowerbidev.ComClasstoMeta")
        Me.Cursor = Cursors.WaitCursor
        errcode = powerbi.createinsert(conndw, "l_fields")
        Me.Cursor = Cursors.Default
        Clipboard.SetText(errcode)

    End Sub

    ''' <summary>
    ''' Rebuilds the drill menu on each opening with three items: add, delete and refresh.
    ''' </summary>
    Private Sub CMenu钻取_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMenu钻取.Opening
        CMenu钻取.Items.Clear()

        Dim tsm创建, tsm刷新, tsm删除 As ToolStripMenuItem

        tsm创建 = New ToolStripMenuItem
        tsm创建.Text = "新增钻取SQL"
        AddHandler tsm创建.Click, AddressOf menu新增钻取_click
        CMenu钻取.Items.Add(tsm创建)

        tsm删除 = New ToolStripMenuItem
        tsm删除.Text = "删除钻取SQL"
        AddHandler tsm删除.Click, AddressOf menu删除钻取_click
        CMenu钻取.Items.Add(tsm删除)

        tsm刷新 = New ToolStripMenuItem
        tsm刷新.Text = "刷新"
        AddHandler tsm刷新.Click, AddressOf menu刷新_click
        CMenu钻取.Items.Add(tsm刷新)
    End Sub

    ''' <summary>
    ''' Deletes the current drill entry, or every drill entry of the project when drillid is 0, one
    ''' row per executeSQLbyTran1 call. Failures are reported by name and do not stop the loop.
    ''' </summary>
    Private Sub menu删除钻取_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim conn As New ADODB.Connection
        Dim rs As New ADODB.Recordset
        Dim ir As Integer
        Dim mystr As String


        If drillid = 0 Then
            strsql = "select * from t_drill where fprojid=" & projid
            mystr = "它会删除所有钻取SQL信息，继续吗？"
        Else
            strsql = "select * from t_drill where fid=" & drillid
            mystr = "它会删除当前钻取SQL信息，继续吗？"
        End If

        ir = TipMsg(mystr, Tips.询问1)

        If ir <> Windows.Forms.DialogResult.OK Then Exit Sub
        conn.Open(conndw)

        rs = conn.Execute(strsql)

        If rs.EOF Then rs.Close() : conn.Close() : Exit Sub

        strsql = ""
        Do Until rs.EOF
            strsql = " delete from t_drill where fid=" & rs.Fields("fid").Value
            errcode = executeSQLbyTran1(strsql, conndw)
            If errcode <> "" Then TipMsg("删除对象[" & rs.Fields("fname").Value & "]时发生错误：" & errcode, Tips.错误)
            rs.MoveNext()
        Loop
        rs.Close()
        conn.Close()

        ' drillid is reset to 0 after deletion, so it no longer points at a removed row.
        drillid = 0
        refreshtvwmenu(tvwmenu.SelectedNode)

    End Sub

    ''' <summary>
    ''' Adds an empty drill entry tied to the project's first OLAP and that OLAP's first cube. Both
    ''' ids are stored in the shared olapid and cubeid.
    ''' </summary>
    Private Sub menu新增钻取_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        strsql = "select top 1 fid from t_olap where fprojid=" & projid
        olapid = getsqlvalue(strsql, conndw, "integer")

        strsql = "select top 1 fid from t_cube where folapid=" & olapid
        cubeid = getsqlvalue(strsql, conndw, "integer")


        Dim newname As String
        ' The name query spans all of t_drill, not just this project, while the id lookup below
        ' filters by fprojid.
        newname = uniname("新钻取", "select * from t_drill", conndw)

        strsql = "insert into t_drill(fname,fdesc,fsql,ffield,forderby,fprojid,folapid,fcubeid)"
        strsql += " values('" & newname & "','" & newname & "','','','',"
        strsql += projid & "," & olapid & "," & cubeid & ")"

        errcode = executeSQLbyTran1(strsql, conndw)

        If errcode <> "" Then
            TipMsg(errcode, Tips.错误)
            Exit Sub
        Else
            strsql = "select fid from t_drill where fname='" & newname & "' and fprojid=" & projid
            drillid = getsqlvalue(strsql, conndw, "integer")
            refreshtvwmenu(tvwmenu.SelectedNode)

            ' Like the new-role case: under the "钻取SQL" group node the new entry is a child;
            ' otherwise it is a sibling of the selected entry.
            If tvwmenu.SelectedNode.Text = "钻取SQL" Then
                tvwmenu.SelectedNode = searchnode(tvwmenu.SelectedNode, drillid.ToString, "")
            Else
                tvwmenu.SelectedNode = searchnode(tvwmenu.SelectedNode.Parent, drillid.ToString, "")
            End If

            setupdrill()
        End If

    End Sub

    Private Sub TabPage钻取SQL设计_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage钻取SQL设计.Enter
        ' sender is typed Object, so .Text is resolved late-bound. The tab's caption is what
        ' getidarray receives.
        getidarray(sender.Text)
    End Sub

End Class
