' Event handlers and helpers on the main form that keep table and field metadata in the t_tables
' and t_fields tables, reached through the conndw connection string. They share form-level state:
' tableid (the selected table, 0 when none), tableconnid, projid, strsql and errcode. createmenu
' fills context menus from the t_libclass hierarchy, and leaf items are wired to handlers.
' Choosing a library table either creates a new table with its fields or merges library fields
' into the selected table. The copy, delete and save-to-library routines write with
' executeSQLbyTran1, then find the new row's id with a max(fid) lookup by name.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports ADODB
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Office.Interop


Partial Public Class frmmain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Form-level name; menu生成表 declares a local and deltable a parameter with the same name, so
    ''' those methods do not read this field.
    ''' </summary>
    Dim tablename As String
    ''' <summary>
    ''' Set by the table-library and copy handlers to the tree node that holds the table list, so
    ''' the new table can be found and selected under it.
    ''' </summary>
    Dim tablenode As TreeNode

    ''' <summary>
    ''' Reads the connection string and type for tableconnid, then asks a COM object to build the
    ''' table on that target. An empty name is passed when no table is selected (tableid = 0);
    ''' otherwise the selected node's text is passed.
    ''' </summary>
    Private Sub menu生成表_click(sender As Object, e As EventArgs)
        If tvwmenu.SelectedNode Is Nothing Then Exit Sub
        Dim tablename As String
        If tableid = 0 Then
            tablename = ""
        Else
            tablename = tvwmenu.SelectedNode.Text
        End If
        strsql = "select fconnstr from t_connstr where fid=" & tableconnid
        Dim connstring As String = sqlexec.getsqlvalue(strsql, conndw, "string")
        strsql = "select ftype from t_connstr where fid=" & tableconnid
        Dim dbtype As Integer = sqlexec.getsqlvalue(strsql, conndw, "integer")
        Dim obj As Object
        obj = CreateObject("dllpowerbidev.comclasstometa")
        Me.Cursor = Cursors.WaitCursor
        ' Or evaluates both tests, and the MySQL branch is checked first. A connection string with
        ' "MySQL" in it, or any row whose ftype is 5, goes to createtablemysql even if "Oracle"
        ' also appears.
        If connstring.IndexOf("MySQL") >= 0 Or dbtype = 5 Then
            errcode = obj.createtablemysql(conndw, connstring, tableconnid, tablename)
        ElseIf connstring.IndexOf("Oracle") >= 0 Then
            errcode = obj.createtableoracle(conndw, connstring, tableconnid, tablename)
        Else
            errcode = obj.createtable(conndw, connstring, tableconnid, tablename)
        End If
        Me.Cursor = Cursors.Default
        ' The COM methods return an empty string on success; any other text is shown as the error.
        If errcode <> "" Then
            pub.TipMsg(errcode, pub.Tips.错误)
            Exit Sub
        End If
    End Sub

    Private Sub menu刷新_click(sender As Object, e As EventArgs)
        If tvwmenu.SelectedNode Is Nothing Then Exit Sub
        refreshtvwmenu(tvwmenu.SelectedNode)
    End Sub

    ''' <summary>
    ''' sender is a leaf item built by createmenu, whose Tag holds a t_libclass fid. With no table
    ''' selected, this creates a new table. Otherwise it merges library fields into the selected
    ''' table.
    ''' </summary>
    Private Sub menu获取表_click(sender As Object, e As EventArgs)
        If tableid = 0 Then
            Dim tempmenu As ToolStripMenuItem
            tempmenu = sender
            strsql = "select frelationid from t_libclass where fid=" & tempmenu.Tag
            Dim relationid As Integer = sqlexec.getsqlvalue(strsql, conndw, "integer")
            strsql = "select fname from l_tables where fid=" & relationid
            Dim tbname As String = sqlexec.getsqlvalue(strsql, conndw, "string")
            ' The new name is the library table name, "_" and the menu text, for example "sales"
            ' and "retail" giving "sales_retail". The menu text comes from t_libclass.fname, so
            ' this matches the a.fname+'_'+b.fname built by the insert below, and the later lookup
            ' by name depends on that match.
            tbname = tbname & "_" & tempmenu.Text
            Dim connid As Integer
            ' With no connection node selected, the project's connection with fsource=2 is used.
            If tableconnid = 0 Then
                strsql = "select fid from t_connstr where fsource=2 and fprojid=" & projid
                connid = sqlexec.getsqlvalue(strsql, conndw, "integer")
            Else
                connid = tableconnid
            End If
            strsql = "insert into t_tables(fname,fdesc,ftype,fisolap,ftemptable,fperiod,fperiodtype,fdatetype,fprojid,fclass,fscript,fconnid) "
            strsql = strsql & " select a.fname+'_'+b.fname,a.fdesc,a.ftype,a.fisolap,a.ftemptable,a.fperiod,a.fperiodtype,a.fdatetype," & projid & ",a.fclass,a.fscript," & connid & " from l_tables a join t_libclass b on a.fid=b.frelationid where b.fid=" & tempmenu.Tag
            strsql = strsql & " insert into t_fields(ftableid,fname,fdesc,fdatatype,flength,fscale,fisidentity,fseedvalue,fincrevalue)"
            ' @@identity gives the fid just generated by the t_tables insert. This statement must
            ' therefore run right after that insert, in the same batch, so the fields attach to
            ' the new table.
            strsql = strsql & " select @@identity,fname,fdesc,fdatatype,flength,fscale,fisidentity,fseedvalue,fincrevalue from l_fields where ftableid=" & relationid
            errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
            If errcode <> "" Then
                pub.TipMsg(errcode & "新表名：[" & tbname & "]", pub.Tips.错误)
                Exit Sub
            End If
            ' Reads back the new table's id by name and connection. The tree selection below needs
            ' this id.
            strsql = "select fid from t_tables where fname='" & Replace(tbname, "'", "''") & "' and fconnid=" & connid
            tableid = sqlexec.getsqlvalue(strsql, conndw, "integer")
            Dim systemnode As TreeNode
            ' Walks project node, then the "表" folder, then the connection node. It refreshes that
            ' node so the new table appears, then selects it.
            systemnode = searchnode(Me.tvwmenu.Nodes(0), projid.ToString, projname)
            tablenode = searchnode(systemnode, "表", "表")
            tablenode = searchnode(tablenode, connid.ToString, "表数据源：")
            refreshtvwmenu(tablenode)
            Me.tvwmenu.SelectedNode = searchnode(tablenode, tableid, tbname)
            Me.SetUpDataGridView3()
            SetUpDataGridView1()
        Else
            Dim stringdel = "它会删除当前表的原字段信息，继续吗？"
            ' A return value of 1 is the confirming answer; anything else cancels the merge.
            Dim msgboxstyle As Integer = pub.TipMsg(stringdel, pub.Tips.询问1)
            If msgboxstyle <> 1 Then Exit Sub
            Dim tempmenu As ToolStripMenuItem
            tempmenu = sender
            strsql = "select frelationid from t_libclass where fid=" & tempmenu.Tag
            Dim relationid As Integer = sqlexec.getsqlvalue(strsql, conndw, "integer")
            ' The current tableid is selected as column 0, so every row carries the target table
            ' id. Columns 1 to 8 follow the t_fields field order.
            strsql = " select " & tableid & ",fname,fdesc,fdatatype,flength,fscale,fisidentity,fseedvalue,fincrevalue from l_fields where ftableid=" & relationid
            dtable = pub.GetTable(conndw, strsql, 1)
            strsql = ""
            Dim sqlstr As String
            ' Matches library fields to existing fields by name in the current table: a match is
            ' updated, otherwise a new field is inserted. Fields of the table that are absent from
            ' the library are left in place.
            For i As Integer = 0 To dtable.Rows.Count - 1
                sqlstr = "select * from t_fields where ftableid= " & dtable.Rows(i).Item(0).ToString & " and fname='" & Replace(dtable.Rows(i).Item(1).ToString, "'", "''") & "'"
                If sqlexec.hasrecord(sqlstr, conndw, 1) = 1 Then
                    strsql += String.Format(" update t_fields set fdesc='{0}',fdatatype='{1}',flength='{2}',fscale='{3}',fisidentity='{4}',fseedvalue='{5}',fincrevalue='{6}' where ftableid='{7}' and fname='{8}' ", _
                    Replace(dtable.Rows(i).Item(2).ToString, "'", "''"), Replace(dtable.Rows(i).Item(3).ToString, "'", "''"), Replace(dtable.Rows(i).Item(4).ToString, "'", "''"), Replace(dtable.Rows(i).Item(5).ToString, "'", "''"), Replace(dtable.Rows(i).Item(6).ToString, "'", "''"), Replace(dtable.Rows(i).Item(7).ToString, "'", "''"), Replace(dtable.Rows(i).Item(8).ToString, "'", "''"), Replace(dtable.Rows(i).Item(0).ToString, "'", "''"), Replace(dtable.Rows(i).Item(1).ToString, "'", "''"))
                    ' Each generated statement is followed by a Chr(2) marker in the batch handed
                    ' to executeSQLbyTran1.
                    strsql += Chr(2)
                Else
                    strsql += String.Format(" insert into t_fields(ftableid,fname,fdesc,fdatatype,flength,fscale,fisidentity,fseedvalue,fincrevalue) values('{0}','{1}','{2}','{3}','{4}','{5}','{6}','{7}','{8}')", _
                                            Replace(dtable.Rows(i).Item(0).ToString, "'", "''"), Replace(dtable.Rows(i).Item(1).ToString, "'", "''"), Replace(dtable.Rows(i).Item(2).ToString, "'", "''"), Replace(dtable.Rows(i).Item(3).ToString, "'", "''"), Replace(dtable.Rows(i).Item(4).ToString, "'", "''"), _
                                            Replace(dtable.Rows(i).Item(5).ToString, "'", "''"), Replace(dtable.Rows(i).Item(6).ToString, "'", "''"), Replace(dtable.Rows(i).Item(7).ToString, "'", "''"), Replace(dtable.Rows(i).Item(8).ToString, "'", "''"))
                    strsql += Chr(2)
                End If
            Next
            ' All updates and inserts go in one executeSQLbyTran1 call; when the library table has
            ' no fields, strsql is still the empty string here.
            errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
            If errcode <> "" Then
                pub.TipMsg(errcode, pub.Tips.错误)
                Exit Sub
            End If
            SetUpDataGridView1()
        End If
    End Sub


    ''' <summary>
    ''' Duplicates the selected table row, adding "_复本" to its name and description, then copies its
    ''' fields to the new row. tableid ends up pointing at the copy.
    ''' </summary>
    Sub copytable()
        strsql = "select fname from t_tables where fid=" & tableid
        Dim tempname As String = sqlexec.getsqlvalue(strsql, conndw, "string")
        strsql = "INSERT INTO [t_tables]([fname],[fdesc],[forder],[ftype],[fperiod],[fperiodtype],[fdatetype],[ftemptable],[fisolap],[fprojid],[fclass],[fscript],[fconnid])"
        strsql = strsql & " select [fname]+'_复本',[fdesc]+'_复本',[forder],[ftype],[fperiod],[fperiodtype],[fdatetype],[ftemptable],[fisolap],[fprojid],[fclass],[fscript],[fconnid] from t_tables where fid=" & tableid
        errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
        If errcode <> "" Then
            pub.TipMsg(errcode, pub.Tips.错误)
            Exit Sub
        End If
        ' The source id is kept because tableid is overwritten with the copy's id before the
        ' fields are copied.
        Dim oldtableid As Integer = tableid
        ' max(fid) picks the newest match. If "orders" is copied twice, both copies are named
        ' "orders_复本", and the later, larger fid is taken. The filter uses tableconnid, so it
        ' finds the copy only when that value equals the source table's fconnid, which the copy
        ' keeps.
        strsql = "select max(fid) from t_tables where fname='" & Replace(tempname, "'", "''") & "'+'_复本' and fconnid=" & tableconnid
        tableid = sqlexec.getsqlvalue(strsql, conndw, "integer")
        strsql = "INSERT INTO [t_fields]([ftableid],[fname],[fdesc],[falias],[fdatatype],[flength],[fscale],[fisidentity],[fseedvalue],[fincrevalue],[fisupdatedate],[fdimtype],[fisbalance],[fissum],[fisytd],[fiscompare],[fdtimetype],[fismaxmin],[fiscount])"
        ' order by fid inserts the fields in their original order, so the copies get ascending
        ' fids in the same sequence.
        strsql = strsql & " SELECT " & tableid & ",[fname],[fdesc],[falias],[fdatatype],[flength],[fscale],[fisidentity],[fseedvalue],[fincrevalue],[fisupdatedate],[fdimtype],[fisbalance],[fissum],[fisytd],[fiscompare],[fdtimetype],[fismaxmin],[fiscount]  FROM [t_fields] where ftableid=" & oldtableid & " order by fid"
        errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
        If errcode <> "" Then
            pub.TipMsg(errcode, pub.Tips.错误)
            Exit Sub
        End If
        Me.SetUpDataGridView3()
        SetUpDataGridView1()
    End Sub

    ''' <summary>
    ''' Copies the project row at projid with the "_复本" suffix, then switches projid to the copy.
    ''' The projname argument must be that project's name, because the copy is found by that name
    ''' plus the suffix.
    ''' </summary>
    Sub copyproject(ByVal projname As String)
        strsql = "INSERT INTO [t_project]([fname],[fdesc])"
        strsql = strsql & " select [fname]+'_复本',[fdesc]+'_复本' from t_project where fid=" & projid
        errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
        If errcode <> "" Then
            pub.TipMsg(errcode, pub.Tips.错误)
            Exit Sub
        End If
        strsql = "select max(fid) from t_project where fname='" & Replace(projname, "'", "''") & "'+'_复本'"
        projid = sqlexec.getsqlvalue(strsql, conndw, "integer")
        setupproject()
    End Sub


    Private Sub 复制ToolStripMenuItem_Click(sender As Object, e As EventArgs)
        If tvwmenu.SelectedNode Is Nothing Then Exit Sub
        If tvwmenu.SelectedNode.Level = 0 Then
            Exit Sub
        ElseIf tvwmenu.SelectedNode.Parent.Text = "表" Then
            ' The copy's name is taken from the selected node before copytable and the refresh
            ' change the tree.
            Dim tname As String = tvwmenu.SelectedNode.Text & "_复本"
            copytable()
            ' The parent folder is refreshed so the copy appears. The table folder is then found
            ' again from the project node, and the copy is selected by the new tableid.
            refreshtvwmenu(tvwmenu.SelectedNode.Parent)
            Dim systemnode As TreeNode
            systemnode = searchnode(Me.tvwmenu.Nodes(0), projid.ToString, projname)
            tablenode = searchnode(systemnode, "表", "表")
            Me.tvwmenu.SelectedNode = searchnode(tablenode, tableid.ToString, tname)
        End If
        If tvwmenu.SelectedNode.Parent.Text = "解决方案" Then

        End If
    End Sub

    ''' <summary>
    ''' The argument only selects the scope. Empty with tableconnid 0 removes every table of the
    ''' project; empty with a connection removes every table on that connection; non-empty removes
    ''' only tableid.
    ''' </summary>
    Private Sub deltable(ByVal tablename As String)
        If tablename = "" Then
            If tableconnid = 0 Then
                ' Fields are deleted before tables so that the subquery can still find the table
                ' ids.
                strsql = "delete from t_fields where ftableid in (select fid from t_tables where fprojid=" & projid & ")"
                strsql += Chr(2)
                strsql = strsql & " delete from t_tables where fprojid=" & projid
            Else
                strsql = "delete from t_fields where ftableid in (select fid from t_tables where fconnid=" & tableconnid & ")"
                strsql += Chr(2)
                strsql = strsql & " delete from t_tables where fconnid=" & tableconnid
            End If
        Else
            strsql = "delete from t_fields where ftableid =" & tableid
            strsql += Chr(2)
            strsql = strsql & " delete from t_tables where fid=" & tableid
        End If

        errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
        If errcode <> "" Then
            pub.TipMsg(errcode, pub.Tips.错误)
            Exit Sub
        End If
        ' Clears the selection after a successful delete; the grids then reload with no table.
        tableid = 0
        Me.SetUpDataGridView3()
        SetUpDataGridView1()
    End Sub

    Private Sub 上移ToolStripMenuItem_Click(sender As Object, e As EventArgs)
        If tvwmenu.SelectedNode Is Nothing Then Exit Sub
        If tvwmenu.SelectedNode.Level = 0 Then

        End If
    End Sub
    Private Sub 下移ToolStripMenuItem_Click(sender As Object, e As EventArgs)
        If tvwmenu.SelectedNode Is Nothing Then Exit Sub
        If tvwmenu.SelectedNode.Level = 0 Then

        End If
    End Sub

    ''' <summary>
    ''' Recursively adds one menu level for the t_libclass rows under fparent. These are default
    ''' leaves for industry 1 plus every folder row (fisleaf=0) of the given class and type. Leaf
    ''' items get the field handler for ftype 2 or the table handler for ftype 1. Every row, leaf or
    ''' not, recurses with its fid as the new parent and class 1.
    ''' </summary>
    Private Sub createmenu(ByVal menuitem1 As ToolStripMenuItem, ByVal fparent As Integer, ByVal ftype As String, ByVal fclass As Integer)
        strsql = "select * from t_libclass" & _
" where fclass=" & fclass & " and findustryid=1 and fisleaf=1 and fisdefault=1 " & _
" and ftype=" + ftype + " and fparent=" & fparent
        strsql += " union "
        strsql += "select * from t_libclass" & _
                " where fclass=" & fclass & "   and ftype=" & ftype & " and fisleaf=0 and fparent=" & fparent

        Dim rs As Recordset
        Dim conn As Connection
        conn = New ADODB.Connection
        rs = New ADODB.Recordset
        ' Each recursion level opens its own ADODB connection and keeps it open until its rows are
        ' exhausted, so nesting depth equals the number of open connections.
        conn.Open(conndw)
        rs = conn.Execute(strsql)

        While (rs.EOF = False)
            Dim submenuitem As ToolStripMenuItem
            submenuitem = New ToolStripMenuItem()
            submenuitem.Text = rs.Fields("fname").Value()
            ' The fid kept in Tag is what the click handlers use to find the library entry.
            submenuitem.Tag = rs.Fields("fid").Value.ToString()
            If rs.Fields("fisleaf").Value Then
                Select Case ftype
                    Case 2
                        AddHandler submenuitem.Click, AddressOf menu获取字段_click
                    Case 1
                        AddHandler submenuitem.Click, AddressOf menu获取表_click
                End Select
            End If
            menuitem1.DropDownItems.Add(submenuitem)
            createmenu(submenuitem, rs.Fields("fid").Value, ftype, 1)
            rs.MoveNext()
        End While
        rs.Close()
        conn.Close()


    End Sub


    ''' <summary>
    ''' The field menu is rebuilt on every opening, so library changes show without a restart. The
    ''' library submenu is built with type 2, so its leaves go to the field handler.
    ''' </summary>
    Private Sub ContextMenuStrip2_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMenu字段.Opening
        CMenu字段.Items.Clear()
        Dim menu3 As ToolStripMenuItem
        menu3 = New ToolStripMenuItem
        menu3.Text = "复制行"
        menu3.ShortcutKeyDisplayString = "Ctrl+R"
        menu3.ShortcutKeys = Keys.Control Or Keys.R
        AddHandler menu3.Click, AddressOf menu复制字段行_click

        CMenu字段.Items.Add(menu3)

        menu3 = New ToolStripMenuItem
        menu3.Text = "粘贴行"
        menu3.ShortcutKeyDisplayString = "Ctrl+B"
        menu3.ShortcutKeys = Keys.Control Or Keys.B
        AddHandler menu3.Click, AddressOf menu粘贴字段行_click
        CMenu字段.Items.Add(menu3)

        Dim menuitem1 As ToolStripMenuItem
        menuitem1 = New ToolStripMenuItem
        menuitem1.Text = "从标准库中复制"
        CMenu字段.Items.Add(menuitem1)

        createmenu(menuitem1, 0, 2, 1)

        menu3 = New ToolStripMenuItem
        menu3.Text = "保存到标准库"
        menu3.ShortcutKeyDisplayString = "Ctrl+S"
        menu3.ShortcutKeys = Keys.Control Or Keys.S
        AddHandler menu3.Click, AddressOf menu保存到标准库_click
        CMenu字段.Items.Add(menu3)

    End Sub


    Private Sub menu保存到标准库_click(sender As Object, e As EventArgs)
        ' Unsaved grid edits block the copy, because the insert reads the row from t_fields in the
        ' database, not from the grid.
        If dtable.GetChanges() IsNot Nothing Then
            pub.TipMsg("请先保存！", pub.Tips.提示)
            Exit Sub
        End If
        Dim fid As Integer = DataGridView1.SelectedRows(0).DataBoundItem.Row.ItemArray(0)
        Dim fname As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells("字段名称").Value
        ' The field is stored in the library with ftableid 0 and the current industryid. The
        ' lookup below uses the same values.
        strsql = "insert into l_fields([ftableid],[fname],[fdesc],[falias],[fdatatype],[flength],[fscale],[fisidentity],[fseedvalue],[fincrevalue],[fisupdatedate],[fdimtype],[fisbalance],[fissum],[fisytd],[fiscompare],[fdtimetype],[fismaxmin],[fiscount],[findustryid])"
        strsql = strsql & " select 0,[fname],[fdesc],[falias],[fdatatype],[flength],[fscale],[fisidentity],[fseedvalue],[fincrevalue],[fisupdatedate],[fdimtype],[fisbalance],[fissum],[fisytd],[fiscompare],[fdtimetype],[fismaxmin],[fiscount]," & industryid & " from t_fields where fid=" & fid
        errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
        If errcode <> "" Then
            pub.TipMsg(errcode, pub.Tips.错误)
            Exit Sub
        End If
        ' max(fid) picks the entry just inserted when the library already holds fields with the
        ' same name.
        strsql = "select max(fid) from l_fields where fname='" & Replace(fname, "'", "''") & "' and findustryid=" & industryid & " and ftableid=0"
        fid = sqlexec.getsqlvalue(strsql, conndw, "integer")
        ' The new library field id and name are handed over through fsourceobjid and
        ' fsourceobjname. They are paired with class 1 and type 2, the same values
        ' ContextMenuStrip2_Opening passes to createmenu.
        fclass = 1
        ftype = 2
        fsourceobjname = fname
        fsourceobjid = fid
        SelectTabPages(TabPage标准库设计)
    End Sub

End Class
