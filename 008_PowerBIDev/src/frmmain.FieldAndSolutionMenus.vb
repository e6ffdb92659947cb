' Context-menu handlers on the main form for field, table and solution work against the design
' database in conndw. Library fields are imported into t_fields, and selected grid rows can be
' copied into form-level arrays and pasted into the current table. The table and solution menus
' are rebuilt each time they open, script generation goes through a COM object, and solutions are
' added or deleted. The handlers share strsql, errcode, tableid, projid and dtable: SQL is
' collected in strsql, run by executeSQLbyTran1, and a non-empty errcode is shown as an error.
Partial Public Class frmmain
    Inherits System.Windows.Forms.Form

    '一个项目对应多个行业

    '一个行业对应多个表
    '数据表


    Private Sub menu获取字段_click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim cm As ToolStripMenuItem = sender
        ' The clicked item's Tag holds a t_libclass id, and its frelationid picks which l_fields
        ' rows are imported.
        strsql = "select frelationid from t_libclass where fid=" & cm.Tag
        Dim relaid As Integer = sqlexec.getsqlvalue(strsql, conndw, "integer")

        ' The current tableid is selected as a literal first column, so each returned row carries
        ' the target ftableid in column 0.
        strsql = " select " & tableid & ",fname,fdesc,fdatatype,flength,fscale,fisidentity,fseedvalue,fincrevalue from l_fields where fid=" & relaid
        dtable = GetTable(conndw, strsql, 1)
        strsql = ""
        Dim checkstr As String
        Dim i As Integer
        For i = 0 To dtable.Rows.Count - 1
            ' Looks for a field of the same name already in the target table, with single quotes
            ' doubled so names containing quotes stay valid SQL.
            checkstr = "select * from t_fields where ftableid= " & dtable.Rows(i).Item(0).ToString & " and fname='" & Replace(dtable.Rows(i).Item(1).ToString, "'", "''") & "'"
            ' Existing names are updated and new names inserted. Example: if the library has A and
            ' B and the table already has A, this builds one update for A and one insert for B.
            If hasrecord(checkstr, conndw, 1) = 1 Then
                strsql += String.Format(" update t_fields set fdesc='{0}',fdatatype='{1}',flength='{2}',fscale='{3}',fisidentity='{4}',fseedvalue='{5}',fincrevalue='{6}' where ftableid='{7}' and fname='{8}' ", Replace(dtable.Rows(i).Item(2).ToString, "'", "''"), Replace(dtable.Rows(i).Item(3).ToString, "'", "''"), dtable.Rows(i).Item(4).ToString, dtable.Rows(i).Item(5).ToString, dtable.Rows(i).Item(6).ToString, dtable.Rows(i).Item(7).ToString, dtable.Rows(i).Item(8).ToString, dtable.Rows(i).Item(0).ToString, Replace(dtable.Rows(i).Item(1).ToString, "'", "''"))
                ' Each statement is followed by Chr(2) in the batch.
                strsql += Chr(2)
            Else
                strsql += String.Format(" insert into t_fields(ftableid,fname,fdesc,fdatatype,flength,fscale,fisidentity,fseedvalue,fincrevalue) values('{0}','{1}','{2}','{3}','{4}','{5}','{6}','{7}','{8}')", dtable.Rows(i).Item(0).ToString, Replace(dtable.Rows(i).Item(1).ToString, "'", "''"), Replace(dtable.Rows(i).Item(2).ToString, "'", "''"), Replace(dtable.Rows(i).Item(3).ToString, "'", "''"), dtable.Rows(i).Item(4).ToString, dtable.Rows(i).Item(5).ToString, dtable.Rows(i).Item(6).ToString, dtable.Rows(i).Item(7).ToString, dtable.Rows(i).Item(8).ToString)
                strsql += Chr(2)
            End If


        Next
        ' The whole batch goes in one call. If no library rows were found, strsql is still empty
        ' here. On success the field grid is rebuilt to show the new rows.
        errcode = executeSQLbyTran1(strsql, conndw)
        If errcode <> "" Then
            TipMsg(errcode, Tips.错误)
        Else
            SetUpDataGridView1()
        End If
    End Sub

    Private Sub menu复制字段行_click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Copying is refused while the grid's table has unsaved edits.
        If Not dtable.GetChanges Is Nothing Then
            TipMsg("请先保存！", Tips.提示)
            Exit Sub
        End If
        Dim i As Integer = 0
        ' Each selected row is stored at index i across the parallel form-level arrays. A row with
        ' an empty name or an empty column 2 stops the loop, so later selected rows are not
        ' copied.
        For Each dr1 As DataGridViewRow In Me.DataGridView1.SelectedRows
            If IsDBNull(dr1.Cells("字段名称").Value) Then
                Exit For
            End If
            cname(i) = dr1.Cells("字段名称").Value
            If IsDBNull(dr1.Cells("说明").Value) Then
                cdesc(i) = ""
            Else
                cdesc(i) = dr1.Cells("说明").Value
            End If
            ' The data type is read by column position 2, not by column name.
            If IsDBNull(dr1.Cells.Item(2).Value) Then
                Exit For
            End If
            cdatatype(i) = dr1.Cells.Item(2).Value
            If IsDBNull(dr1.Cells("长度").Value) Then
                ' Empty length, scale, seed and increment become 0, and an empty identity flag
                ' becomes False, so the paste always has a value to format.
                clength(i) = 0
            Else
                clength(i) = dr1.Cells("长度").Value
            End If
            If IsDBNull(dr1.Cells("小数位数").Value) Then
                cscale(i) = 0
            Else
                cscale(i) = dr1.Cells("小数位数").Value
            End If

            If IsDBNull(dr1.Cells("是否种子").Value) Then
                cisidentity(i) = False
            Else
                cisidentity(i) = dr1.Cells("是否种子").Value
            End If

            If IsDBNull(dr1.Cells("种子起始值").Value) Then
                cseedvalue(i) = 0
            Else
                cseedvalue(i) = dr1.Cells("种子起始值").Value
            End If

            If IsDBNull(dr1.Cells("种子增量").Value) Then
                cincrevalue(i) = 0
            Else
                cincrevalue(i) = dr1.Cells("种子增量").Value
            End If

            i += 1
        Next
        ' Blanks cname from index i onward. Example: copying 5 rows and then 2 rows clears
        ' cname(2) and up, so the paste stops after the 2 new names. The other arrays keep older
        ' values, but they are not read past the first blank name.
        Array.Clear(cname, i, cname.Length - i)
    End Sub

    Private Sub menu粘贴字段行_click(ByVal sender As Object, ByVal e As System.EventArgs)
        strsql = ""
        ' Scans slots 0 to 100 and stops at the first empty or DBNull name.
        For i = 0 To 100
            If IsDBNull(cname(i)) Or cname(i) = "" Then
                Exit For
            End If
            ' Each copied field is inserted into the current tableid. Unlike the library import,
            ' no check is made here for an existing field of the same name.
            strsql += String.Format(" insert into t_fields(ftableid,fname,fdesc,fdatatype,flength,fscale,fisidentity,fseedvalue,fincrevalue) values({0},'{1}','{2}','{3}','{4}','{5}','{6}','{7}','{8}')", tableid, Replace(cname(i), "'", "''"), Replace(cdesc(i), "'", "''"), Replace(cdatatype(i), "'", "''"), clength(i), cscale(i), cisidentity(i), cseedvalue(i), cincrevalue(i))
            ' Statements in this batch are joined with vbCrLf instead of Chr(2).
            strsql += vbCrLf
        Next
        errcode = executeSQLbyTran1(strsql, conndw)
        If errcode <> "" Then
            TipMsg(errcode, Tips.错误)
        Else
            SetUpDataGridView1()
        End If
    End Sub

    '   ********************************表的操作*************************

    Private Sub CMenu表1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMenu表1.Opening
        ' Items are created anew on every opening, so the old ones are cleared first to keep them
        ' from piling up.
        Me.CMenu表1.Items.Clear()
        Dim a As ToolStripMenuItem
        Dim a0 As ToolStripMenuItem
        Dim a1 As ToolStripMenuItem
        Dim a2 As ToolStripMenuItem
        Dim a3 As ToolStripMenuItem
        Dim a4 As ToolStripMenuItem
        Dim aa3 As ToolStripMenuItem


        Dim a5 As ToolStripMenuItem
        a4 = New ToolStripMenuItem
        a4.Text = "新增表"
        AddHandler a4.Click, AddressOf Me.menu新增表1_click
        Me.CMenu表1.Items.Add(a4)

        ' The "复制表" entry has no click handler of its own. Its dropdown items do the work.
        aa3 = New ToolStripMenuItem
        aa3.Text = "复制表"
        Me.CMenu表1.Items.Add(aa3)


        Dim aa4 As ToolStripMenuItem
        aa4 = New ToolStripMenuItem
        aa4.Text = "当前表"
        AddHandler aa4.Click, AddressOf Me.menu复制表1_click
        aa3.DropDownItems.Add(aa4)

        a = New ToolStripMenuItem
        a.Text = "从标准库中复制字段"
        ' The library submenu is filled by createmenu.
        aa3.DropDownItems.Add(a)
        '生成菜单;
        createmenu(a, 0, 1, 1)


        a = New ToolStripMenuItem
        a.Text = "删除表"
        AddHandler a.Click, AddressOf Me.menu删除表1_click
        Me.CMenu表1.Items.Add(a)

        a0 = New ToolStripMenuItem
        a0.Text = "生成物理表"
        AddHandler a0.Click, AddressOf Me.menu生成表_click
        Me.CMenu表1.Items.Add(a0)

        a1 = New ToolStripMenuItem
        a1.Text = "读取物理表"
        AddHandler a1.Click, AddressOf Me.menu读取表_click
        Me.CMenu表1.Items.Add(a1)

        a2 = New ToolStripMenuItem
        a2.Text = "保存到标准库"
        ' Saving to the library reuses the toolbar button's handler.
        AddHandler a2.Click, AddressOf Me.ToolBarTableField_SaveLibrary_Click
        Me.CMenu表1.Items.Add(a2)


        a5 = New ToolStripMenuItem
        a5.Text = "生成Insert脚本"
        AddHandler a5.Click, AddressOf Me.menu生成插入_Click
        Me.CMenu表1.Items.Add(a5)

        a3 = New ToolStripMenuItem
        a3.Text = "生成Create脚本"
        AddHandler a3.Click, AddressOf Me.menu生成初始化_Click
        Me.CMenu表1.Items.Add(a3)


        Dim a7 As ToolStripMenuItem
        a7 = New ToolStripMenuItem
        a7.Text = "刷新"
        AddHandler a7.Click, AddressOf Me.menu刷新_click
        Me.CMenu表1.Items.Add(a7)

    End Sub

    Private Sub menu生成初始化_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If tvwmenu.SelectedNode Is Nothing Then Exit Sub
        Dim sTableName As String
        ' In the new-table state (tableid 0) the generator is given an empty table name rather
        ' than the selected node's text.
        If tableid = 0 Then
            sTableName = ""
        Else
            sTableName = tvwmenu.SelectedNode.Text
        End If
        Dim objPublic As Object
        ' The object is created late-bound by ProgID, so its method names are resolved only at run
        ' time.
        objPublic = CreateObject("dllpowerbidev.ComClasstoMeta")
        Me.Cursor = Cursors.WaitCursor
        strsql = "select fconnstr from t_connstr where fid=" & tableconnid
        Dim fconnstr As String = sqlexec.getsqlvalue(strsql, conndw, "string")
        strsql = "select ftype from t_connstr where fid=" & tableconnid
        Dim iftype As Integer = sqlexec.getsqlvalue(strsql, conndw, "integer")
        ' Dialect choice: a connection string containing "MySQL" (a case-sensitive match) or ftype
        ' 5 gives MySQL. Otherwise "Oracle" in the string gives Oracle, and anything else uses the
        ' SQL variant. Example: ftype 5 picks MySQL even if the string lacks "MySQL".
        If fconnstr.IndexOf("MySQL") >= 0 Or iftype = 5 Then
            errcode = objPublic.createinitmysql(Module1.conndw, tableconnid, sTableName)
        ElseIf fconnstr.IndexOf("Oracle") >= 0 Then
            errcode = objPublic.createinitoracle(Module1.conndw, tableconnid, sTableName)
        Else
            errcode = objPublic.createinitsql(Module1.conndw, tableconnid, sTableName)
        End If

        Me.Cursor = Cursors.Default
        ' The return value is treated as the script text and copied to the clipboard only when it
        ' is non-empty. The success message is shown either way.
        If errcode <> "" Then
            Clipboard.Clear()
            Clipboard.SetText(errcode)
        End If
        TipMsg("成功自动生成该表的Create脚本，并已复制到粘贴板！", Tips.提示)
    End Sub

    Private Sub menu生成插入_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If tvwmenu.SelectedNode Is Nothing Then Exit Sub

        Dim objPublic As Object
        objPublic = CreateObject("dllpowerbidev.ComClasstoMeta")
        Me.Cursor = Cursors.WaitCursor
        strsql = "select fconnstr from t_connstr where fid=" & tableconnid
        Dim fconnstr As String = sqlexec.getsqlvalue(strsql, conndw, "string")
        strsql = "select ftype from t_connstr where fid=" & tableconnid
        Dim iftype As Integer = sqlexec.getsqlvalue(strsql, conndw, "integer")
        ' Uses the same dialect choice as the Create script, but always passes the selected node's
        ' text as the table name.
        If fconnstr.IndexOf("MySQL") >= 0 Or iftype = 5 Then
            errcode = objPublic.createinsertmysql(Module1.conndw, tableconnid, tvwmenu.SelectedNode.Text)
        ElseIf fconnstr.IndexOf("Oracle") >= 0 Then
            errcode = objPublic.createinsertoracle(Module1.conndw, tableconnid, tvwmenu.SelectedNode.Text)

        Else
            errcode = objPublic.createinsertsql(Module1.conndw, tableconnid, tvwmenu.SelectedNode.Text)
        End If

        Me.Cursor = Cursors.Default
        If errcode <> "" Then
            Clipboard.Clear()
            Clipboard.SetText(errcode)
        End If
        TipMsg("成功自动生成该表的Insert脚本，并已复制到粘贴板！", Tips.提示)
    End Sub
    Private Sub menu新增表1_click(ByVal sender As Object, ByVal e As System.EventArgs)
        If tvwmenu.SelectedNode Is Nothing Then Exit Sub
        ' tableid 0 marks the new-table state that the grid setup and the Create script read.
        tableid = 0
        SetUpDataGridView1()
    End Sub

    Private Sub menu复制表1_click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim newname As String

        If tvwmenu.SelectedNode Is Nothing Then Exit Sub
        ' Level-0 nodes are tree roots, not tables, so they cannot be copied.
        If tvwmenu.SelectedNode.Level = 0 Then Exit Sub
        ' The expected copy name is built here so the new node can be found again after the tree
        ' is refreshed.
        newname = tvwmenu.SelectedNode.Text & "_复本"

        copytable()
        refreshtvwmenu(tvwmenu.SelectedNode.Parent)
        ' The node is located by the current tableid key together with the suffixed name.
        tvwmenu.SelectedNode = searchnode(tvwmenu.SelectedNode.Parent, tableid.ToString, newname)
    End Sub

    Private Sub menu删除表1_click(ByVal sender As Object, ByVal e As System.EventArgs)
        If tvwmenu.SelectedNode Is Nothing Then Exit Sub
        If tvwmenu.SelectedNode.Level = 0 Then Exit Sub
        Dim i As Integer = TipMsg("你确定删除吗？", Tips.询问1)
        If i <> 1 Then Exit Sub
        ' The next sibling is captured before deletion, because the selected node is replaced when
        ' its parent is refreshed. The sibling is then found again by its Name and Text.
        Dim nextNode As TreeNode = tvwmenu.SelectedNode.NextNode
        deltable(tvwmenu.SelectedNode.Text)
        refreshtvwmenu(tvwmenu.SelectedNode.Parent)
        If Not nextNode Is Nothing Then tvwmenu.SelectedNode = searchnode(tvwmenu.SelectedNode.Parent, nextNode.Name, nextNode.Text)
        ' Both grids are rebuilt so they no longer show the deleted table.
        SetUpDataGridView3()
        SetUpDataGridView1()

    End Sub

    Private Sub menu读取表1_click(ByVal sender As Object, ByVal e As System.EventArgs)
        If tvwmenu.SelectedNode Is Nothing Then Exit Sub
        ' Delegates to the read handler, passing no sender or event data.
        menu读取表_click(Nothing, Nothing)
    End Sub

    Private Sub CMenu解决方案_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMenu解决方案.Opening
        Me.CMenu解决方案.Items.Clear()
        Dim a As ToolStripMenuItem

        a = New ToolStripMenuItem
        a.Text = "新增解决方案"
        AddHandler a.Click, AddressOf Me.menu新增解决方案_click
        Me.CMenu解决方案.Items.Add(a)
        a = New ToolStripMenuItem
        a.Text = "删除解决方案"
        AddHandler a.Click, AddressOf Me.menu删除解决方案_click
        Me.CMenu解决方案.Items.Add(a)

        ' Here a is the delete item, so deleting is disabled until a project is selected (projid
        ' nonzero).
        If projid = 0 Then
            a.Enabled = False
        Else
            a.Enabled = True
        End If


        a = New ToolStripMenuItem
        a.Text = "刷新"
        AddHandler a.Click, AddressOf Me.menu刷新_click
        Me.CMenu解决方案.Items.Add(a)
    End Sub

    Private Sub menu删除解决方案_click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mStr As String = "它会删除当前解决方案信息，继续吗？"
        Dim i As Integer = TipMsg(mStr, Tips.询问1)
        If i <> 1 Then
            Exit Sub
        End If

        ' Dependent objects are removed through their own handlers before the project rows, each
        ' handler being called without sender or event data.
        menu删除OLAP_click(Nothing, Nothing)
        menu删除Dtsx包_click(Nothing, Nothing)
        menu删除数据源视图_click(Nothing, Nothing)
        menu删除数据源_click(Nothing, Nothing)

        strsql = ""
        strsql += " delete from t_branch where fprojid=" & projid
        strsql += Chr(2)
        strsql += " delete from t_user where fprojid=" & projid
        strsql += Chr(2)
        ' multidatabase rows are matched by the project name with the "解决方案：" prefix removed.
        strsql += " delete from multidatabase where acctname='" & Replace(projname.Replace("解决方案：", ""), "'", "''") & "'"
        strsql += Chr(2)
        ' Only connection strings with fsource 2 are removed, which is the value given to the
        ' preset connection when a solution is added. isnull counts a missing fsource as 0, so
        ' those rows are kept.
        strsql += " delete from t_connstr where isnull(fsource,0)=2 and fprojid=" & projid
        strsql += Chr(2)
        ' The t_project row is deleted last, after the rows that refer to it by fprojid.
        strsql += " delete from t_project where fid=" & projid

        errcode = executeSQLbyTran1(strsql, conndw)
        If errcode <> "" Then
            TipMsg(errcode, Tips.错误)
            Exit Sub
        End If
        refreshtvwmenu(tvwmenu.SelectedNode.Parent)
    End Sub

    Private Sub menu新增解决方案_click(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim pname As String
        ' Without isdvadv, a new project is refused once t_project already has at least one row.
        If Not isdvadv Then
            Dim i As Short = 1
            strsql = "select count(*) from t_project"
            If sqlexec.getsqlvalue(strsql, conndw, "integer") >= i Then
                TipMsg("请购买软件后使用！", Tips.提示)
                Exit Sub
            End If
        End If
        ' uniname derives a name from "新方案" that does not match an existing project.
        pname = sqlexec.uniname("新方案", "select * from t_project", conndw)
        Me.strsql = "insert into t_project(fname,fdesc,fcompany,findustryid) values('" & pname & "','" & pname & "','',1)"
        errcode = executeSQLbyTran1(strsql, conndw)
        If errcode <> "" Then
            TipMsg(errcode, Tips.错误)
            Exit Sub
        End If
        ' The new id is read back by name, which relies on the name being unique.
        strsql = "select fid from t_project where fname='" & pname & "'"
        Dim fid As Integer = sqlexec.getsqlvalue(strsql, conndw, "integer")
        projid = fid

        '增加预设的连接串
        strsql = "insert into t_connstr(fname,fdesc,fconnstr,ftype,fsource,fprojid)"
        ' Stores the design connection itself as a preset connection with ftype 1 and fsource 2.
        ' That fsource value is the one the delete handler removes.
        strsql += " values('dw connection','数据仓库连接串，系统预设，不允许修改或删除！','" & Replace(conndw, "'", "''") & "',1,2," & projid & ")"
        errcode = executeSQLbyTran1(strsql, conndw)
        If errcode <> "" Then
            TipMsg(errcode, Tips.错误)
            Exit Sub
        End If

        ' Account data is added after the project and its connection rows already exist, so a
        ' failure here leaves those rows in place.
        errcode = addacct(pname, projid)
        If errcode <> "" Then
            TipMsg("增加账套信息时发生错误：" & errcode, Tips.错误)
            Exit Sub
        End If
        ' The whole tree is reloaded and the new project is selected under the first root node.
        ' The project setup runs only when the form is visible.
        refreshtvwmenu(Nothing)
        tvwmenu.SelectedNode = searchnode(tvwmenu.Nodes(0), projid.ToString, pname)
        If Me.Visible Then
            setupproject()
        End If

    End Sub


End Class
