' Handles the main form's physical-table toolbar, the solution-design tab and the table context
' menu, all working against the metadata database reached through conndw. Most handlers read
' connection details from t_connstr and build SQL text with single quotes doubled in user text.
' They send it through sqlexec and report any non-empty errcode through pub.TipMsg. Creating
' physical tables and generating table metadata go to a late-bound COM object created by ProgID.
' The handlers share form state (projid, tableid, tableconnid, industryid, projname), so a table
' node or solution must be selected before they run.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frmmain
    Inherits System.Windows.Forms.Form

    '通用字段
    Dim industryid As Integer
    ''' <summary>
    ''' Connection id of the current tables' data source; zero disables the generate-table and
    ''' time-table menu items and switches the delete-all prompt to solution-wide wording.
    ''' </summary>
    Dim tableconnid As Integer

    ''' <summary>
    ''' Holds the solution name with the "解决方案：" prefix; a rename strips that prefix to find the old
    ''' acctname in multidatabase.
    ''' </summary>
    Dim projname As String
    ''' <summary>
    ''' Set by the save-to-library handler to the library table's name and id just before it
    ''' switches to the standard-library design tab.
    ''' </summary>
    Dim fsourceobjname As String, fsourceobjid As Integer

    Dim sql As String

#Region "物理表菜单实现"
    ''' <summary>
    ''' Looks up the connection string and database type for tableconnid, then asks the COM
    ''' component to create the physical table named in the table property object.
    ''' </summary>
    Private Sub ToolBarTableField_CreateObj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBarTableField_CreateObj.Click

        If tvwmenu.SelectedNode Is Nothing Then Exit Sub

        Dim tbl As String

        ' The table name comes from the property grid object, not from the tree node text.
        tbl = my表属性.表名称

        Dim connstr As String

        strsql = "select fconnstr from t_connstr where fid=" & tableconnid
        connstr = sqlexec.getsqlvalue(strsql, conndw, "string")

        Dim cdbtype As Integer

        strsql = "select ftype from t_connstr where fid=" & tableconnid
        cdbtype = sqlexec.getsqlvalue(strsql, conndw, "integer")

        ' Late-bound COM object, so its method names and signatures are only checked when called.
        Dim obj As Object = CreateObject("dllpowerbidev.comclasstometa")

        Me.Cursor = Cursors.WaitCursor
        ' MySQL is detected either by the text "MySQL" in the connection string or by type 5; any
        ' other case goes to the generic createtable.
        If connstr.IndexOf("MySQL") >= 0 Or cdbtype = 5 Then
            errcode = obj.createtablemysql(conndw, connstr, tableconnid, tbl)
        Else
            errcode = obj.createtable(conndw, connstr, tableconnid, tbl)
        End If
        Me.Cursor = Cursors.Default

        ' An empty errcode means success, and no confirmation message is shown.
        If errcode <> "" Then
            pub.TipMsg(errcode, pub.Tips.错误)
            Exit Sub
        Else
        End If

    End Sub

    Private Sub ToolBarTableField_ReadObj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBarTableField_ReadObj.Click
        ' Reuses the context-menu handler; it ignores its sender and event arguments, so passing
        ' Nothing is enough.
        menu读取表_click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Copies the current table (tableid) and its fields from t_tables/t_fields into the library
    ''' tables l_tables/l_fields under industryid, and updates the existing library copy when one
    ''' with the same name already exists in that industry.
    ''' </summary>
    Private Sub ToolBarTableField_SaveLibrary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBarTableField_SaveLibrary.Click

        Dim tbl As String
        strsql = "select fname from t_tables where fid=" & tableid
        tbl = sqlexec.getsqlvalue(strsql, conndw, "string")

        ' An empty name means tableid did not resolve to a row.
        If tbl = "" Then
            pub.TipMsg("意外错误！", pub.Tips.警告)
            Exit Sub
        End If

        Dim tblexist As Integer

        ' Library tables are matched by name within the industry, so the same name in another
        ' industry counts as a different table.
        strsql = " select fid from l_tables where fname='" & Replace(tbl, "'", "''") & "' and findustryid=" & industryid
        tblexist = sqlexec.getsqlvalue(strsql, conndw, "integer")

        If tblexist = 0 Then
            strsql = "insert into l_tables([fname],[fdesc],[forder],[ftype],[fperiod],[fperiodtype],[fdatetype],[ftemptable],[fisolap],[findustryid],[fclass],[fscript])"
            ' industryid is written into the select list as a literal, so the copied row belongs
            ' to the current industry rather than keeping any industry value from the source.
            strsql = strsql & " select [fname],[fdesc],[forder],[ftype],[fperiod],[fperiodtype],[fdatetype],[ftemptable],[fisolap]," & industryid & ",[fclass],[fscript] from t_tables where fid=" & tableid
            errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
            If errcode <> "" Then
                pub.TipMsg(errcode, pub.Tips.错误)
                Exit Sub
            End If
            ' The new row's id is read back as the largest fid in this industry, which depends on
            ' ids growing with each insert.
            strsql = "select max(fid) from l_tables where findustryid=" & industryid
            tblexist = sqlexec.getsqlvalue(strsql, conndw, "integer")

            ' Appends to the max(fid) query text, so the batch re-runs that select before
            ' inserting every t_fields row of the source table with ftableid set to the new
            ' library id.
            strsql = strsql & " insert into l_fields([ftableid],[fname],[fdesc],[falias],[fdatatype],[flength],[fscale],[fisidentity],[fseedvalue],[fincrevalue],[fisupdatedate],[fdimtype],[fisbalance],[fissum],[fisytd],[fiscompare],[fdtimetype],[fismaxmin],[fiscount])"
            strsql = strsql & " select " & tblexist & ",[fname],[fdesc],[falias],[fdatatype],[flength],[fscale],[fisidentity],[fseedvalue],[fincrevalue],[fisupdatedate],[fdimtype],[fisbalance],[fissum],[fisytd],[fiscompare],[fdtimetype],[fismaxmin],[fiscount] from t_fields where ftableid=" & tableid
            errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
            If errcode <> "" Then
                pub.TipMsg(errcode, pub.Tips.错误)
                Exit Sub
            End If
        Else
            Dim rcd As ADODB.Recordset = New ADODB.RecordsetClass
            Dim conn As ADODB.Connection = New ADODB.ConnectionClass

            strsql = " select [fname],[fdesc],[forder],[ftype],[fperiod],[fperiodtype],[fdatetype],[ftemptable],[fisolap],[fclass],[fscript] from t_tables where fid=" & tableid
            conn.Open(conndw)
            rcd = conn.Execute(strsql)

            If rcd.EOF = False Then
                ' fdesc, fscript and fname get their quotes doubled; the other columns are written
                ' as quoted literals exactly as read.
                strsql = String.Format(" update l_tables set [fdesc]='{0}',[forder]='{1}',[ftype]='{2}',[fperiod]='{3}',[fperiodtype]='{4}',[fdatetype]='{5}',[ftemptable]='{6}',[fisolap]='{7}',[fclass]='{8}',[fscript]='{9}' where fname='{10}' and findustryid={11}", _
                    Replace(Convert.ToString(rcd.Fields("fdesc").Value), "'", "''"), _
                    rcd.Fields("forder").Value, _
                    rcd.Fields("ftype").Value, _
                    rcd.Fields("fperiod").Value, _
                    rcd.Fields("fperiodtype").Value, _
                    rcd.Fields("fdatetype").Value, _
                    rcd.Fields("ftemptable").Value, _
                    rcd.Fields("fisolap").Value, _
                    rcd.Fields("fclass").Value, _
                    Replace(Convert.ToString(rcd.Fields("fscript").Value), "'", "''"), _
                    Replace(Convert.ToString(rcd.Fields("fname").Value), "'", "''"), _
                    industryid)
                ' The recordset and connection are closed before the batch runs through sqlexec on
                ' its own connection.
                rcd.Close() : conn.Close()
                ' Update, delete and insert go in one executeSQLbyTran1 call, so the library field
                ' list is replaced wholesale rather than merged. For example, a source with 3
                ' fields over a library copy with 5 leaves 3.
                strsql = strsql & " delete from l_fields where ftableid=" & tblexist
                strsql = strsql & " insert into l_fields([ftableid],[fname],[fdesc],[falias],[fdatatype],[flength],[fscale],[fisidentity],[fseedvalue],[fincrevalue],[fisupdatedate],[fdimtype],[fisbalance],[fissum],[fisytd],[fiscompare],[fdtimetype],[fismaxmin],[fiscount])"
                strsql = strsql & " select " & tblexist & ",[fname],[fdesc],[falias],[fdatatype],[flength],[fscale],[fisidentity],[fseedvalue],[fincrevalue],[fisupdatedate],[fdimtype],[fisbalance],[fissum],[fisytd],[fiscompare],[fdtimetype],[fismaxmin],[fiscount] from t_fields where ftableid=" & tableid
                errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
                If errcode <> "" Then
                    pub.TipMsg(errcode, pub.Tips.错误)
                    Exit Sub
                End If
            Else
                ' No source row for tableid, so nothing is written.
                rcd.Close() : conn.Close()
                pub.TipMsg("意外错误！", pub.Tips.错误)
                Exit Sub
            End If
        End If

        ' Records fclass and ftype of 1 plus the library table's name and id before opening the
        ' standard-library design tab.
        fclass = 1 : ftype = 1 : fsourceobjname = tbl : fsourceobjid = tblexist : SelectTabPages(TabPage标准库设计)

    End Sub

    Private Sub ToolBarTableField_ObjUpgrade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBarTableField_ObjUpgrade.Click

    End Sub
#End Region

#Region "解决方案设计实现"
    Private Sub TabPage解决方案设计_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage解决方案设计.Enter
        ' Passes the tab caption to getidarray every time the tab is entered.
        Call getidarray(sender.Text)
    End Sub

    ''' <summary>
    ''' Fills the industry combo, loads the project for projid joined to its industry, and binds the
    ''' solution property object to PropertyGrid13.
    ''' </summary>
    Private Sub setupproject()
        Dim rcd As ADODB.Recordset
        Dim conn As New ADODB.ConnectionClass

        conn.Open(conndw)

        SelectTabPages(TabPage解决方案设计)

        Dim mtbl As New System.Data.DataTable

        strsql = "select fid,fname from t_industry"
        ' Uses connectionString here, not conndw.
        mtbl = pub.Populate(strsql, connectionString, False)
        Me.ComboBox4.DataSource = mtbl
        Me.ComboBox4.DisplayMember = "fname"
        Me.ComboBox4.ValueMember = "fid"
        ' Cleared so no industry shows as chosen until the project row selects one.
        Me.ComboBox4.SelectedIndex = -1
        ' The same query feeds the industry dropdown list used by the property grid.
        GlobalClass._解决方案设计_行业 = sqlexec.ProPertGridComboBoxValue2(strsql, connectionString)


        strsql = "select a.fname,a.fdesc,a.fcompany,b.fname as findname from t_project a join t_industry b on a.findustryid=b.fid where a.fid=" & projid
        rcd = conn.Execute(strsql)

        If rcd.EOF = False Then
            my解决方案属性.方案名称 = rcd.Fields("fname").Value
            my解决方案属性.说明 = rcd.Fields("fdesc").Value
            my解决方案属性.公司名称 = rcd.Fields("fcompany").Value

            Me.ComboBox4.Focus()
            ' FindString picks the first item whose text starts with the name, or -1 when none
            ' does.
            Me.ComboBox4.SelectedIndex = Me.ComboBox4.FindString(rcd.Fields("findname").Value)

            ' The property takes the combo's text so it matches a list entry exactly.
            my解决方案属性.行业 = Me.ComboBox4.Text

        Else
            my解决方案属性.方案名称 = ""
            my解决方案属性.说明 = ""
            my解决方案属性.公司名称 = ""

            ' No row for projid (a new solution), so the fields start empty with the default
            ' industry.
            my解决方案属性.行业 = "标准库"                  '此处的“标准库”是一个缺省值，在编码时手动指定为1
        End If

        rcd.Close() : conn.Close()

        PropertyGrid13.SelectedObject = my解决方案属性

    End Sub

    ''' <summary>
    ''' Saves the whole solution property object on any single property change: it inserts when
    ''' projid is 0, otherwise it updates the existing row.
    ''' </summary>
    Private Sub PropertyGrid13_PropertyValueChanged(ByVal s As System.Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles PropertyGrid13.PropertyValueChanged
        Dim projectname As String, projectdesc As String, companyname As String, industryname As String
        ' Local variable that hides the form-level industryid; the field is left unchanged.
        Dim industryid As Integer

        projectname = my解决方案属性.方案名称     '字符串类型变量
        projectdesc = my解决方案属性.说明         '字符串类型变量
        companyname = my解决方案属性.公司名称     '字符串类型变量
        ' The combo translates the industry name into its id; if no item matches, SelectedValue is
        ' Nothing and the id becomes 0.
        Me.ComboBox4.SelectedIndex = Me.ComboBox4.FindString(my解决方案属性.行业)   '字符串类型变量
        industryid = Me.ComboBox4.SelectedValue

        If projid = 0 Then

            strsql = "insert into t_project(fname,fdesc,fcompany,findustryid) " & _
                " values('" & Replace(projectname, "'", "''") & "','" & Replace(projectdesc, "'", "''") & "','" & Replace(companyname, "'", "''") & "'," & industryid & ")"
            errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
            If errcode <> "" Then
                pub.TipMsg(errcode, pub.Tips.错误)
                Exit Sub
            End If

            ' The new project's id is found by name, so solution names need to be unique for this
            ' lookup to return the right row.
            strsql = "select fid from t_project where fname='" & Replace(projectname, "'", "''") & "'"
            projid = sqlexec.getsqlvalue(strsql, conndw, "integer")

            setidarray(TabPage解决方案设计.Text)

            ' Each new solution gets a preset warehouse connection row holding conndw, with ftype
            ' 1 and fsource 2.
            strsql = "insert into t_connstr(fname,fdesc,fconnstr,ftype,fsource,fprojid)"
            strsql = strsql & " values('dw connection','数据仓库连接串，系统预设，不允许修改或删除！','" & Replace(conndw, "'", "''") & "',1,2," & projid & ")"
            errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
            If errcode <> "" Then
                pub.TipMsg(errcode, pub.Tips.错误)
                Exit Sub
            End If

        Else
            strsql = String.Format("update t_project set fname='{0}',fdesc='{1}',fcompany='{2}',findustryid={3} where fid={4}", Replace(projectname, "'", "''"), Replace(projectdesc, "'", "''"), Replace(companyname, "'", "''"), industryid, projid)
            ' The multidatabase rename is only added when the name itself changed, because it
            ' needs the old name still held in projname.
            If e.ChangedItem.Label = "方案名称" Then                                        '也可以用e.OldValue<>e.NewValue为判断条件
                ' Chr(2) joins the two statements into the single string passed to
                ' executeSQLbyTran1.
                strsql = strsql & Chr(2)
                strsql = strsql & " update multidatabase set acctname='" & Replace(projectname, "'", "''") & "' where acctname='" & projname.Replace("解决方案：", "").Replace("'", "''") & "'"

            End If

            errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
            If errcode <> "" Then
                pub.TipMsg(errcode, pub.Tips.错误)
                Exit Sub
            End If

            ' Keeps projname in step so a later rename finds the new acctname.
            projname = "解决方案：" & projectname
        End If

        PropertyGrid13.Refresh()
        ' Rebuilds the solution subtree, then reselects the node by id and name so the tree
        ' follows the saved project.
        refreshtvwmenu(tvwmenu.Nodes.Find("解决方案", True)(0))
        tvwmenu.SelectedNode = searchnode(tvwmenu.Nodes.Find("解决方案", True)(0), projid.ToString, projectname)

    End Sub

#End Region

#Region "物理表菜单"
    ''' <summary>
    ''' The menu is rebuilt on every opening so the enabled states reflect the tableconnid of the
    ''' current selection.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMenu表.Opening

        Dim menu As System.Windows.Forms.ToolStripMenuItem
        Dim tsmi1 As System.Windows.Forms.ToolStripMenuItem, tsmi2 As New System.Windows.Forms.ToolStripMenuItem
        Dim tsmi3 As System.Windows.Forms.ToolStripMenuItem, tsmi4 As System.Windows.Forms.ToolStripMenuItem
        Dim tsmi5 As System.Windows.Forms.ToolStripMenuItem, tsmi9 As System.Windows.Forms.ToolStripMenuItem
        Dim tsmi7 As System.Windows.Forms.ToolStripMenuItem, tsmi11 As System.Windows.Forms.ToolStripMenuItem
        Dim tsmi13 As System.Windows.Forms.ToolStripMenuItem
        Dim tsmi14 As System.Windows.Forms.ToolStripMenuItem

        '创建菜单内容

        Me.CMenu表.Items.Clear()

        menu = New System.Windows.Forms.ToolStripMenuItem
        menu.Text = "新增表"
        Me.CMenu表.Items.Add(menu)

        Dim tsmi1_1 As System.Windows.Forms.ToolStripMenuItem
        tsmi1_1 = New System.Windows.Forms.ToolStripMenuItem
        tsmi1_1.Text = "空白表"
        AddHandler tsmi1_1.Click, AddressOf menu新增表_click

        menu.DropDownItems.Add(tsmi1_1)

        tsmi1 = New System.Windows.Forms.ToolStripMenuItem
        tsmi1.Text = "从标准库中复制"
        menu.DropDownItems.Add(tsmi1)
        Call createmenu(tsmi1, 0, 1, 1)

        tsmi2.Text = "删除所有表"
        AddHandler tsmi2.Click, AddressOf menu删除表_click
        Me.CMenu表.Items.Add(tsmi2)

        tsmi9 = New System.Windows.Forms.ToolStripMenuItem
        tsmi9.Text = "生成物理表"
        AddHandler tsmi9.Click, AddressOf menu生成表_click
        Me.CMenu表.Items.Add(tsmi9)

        ' Generating physical tables needs a data source.
        If tableconnid = 0 Then
            tsmi9.Enabled = False
        Else
            tsmi9.Enabled = True
        End If

        Dim 菜单_读取物理表 As ToolStripMenuItem
        菜单_读取物理表 = New ToolStripMenuItem
        菜单_读取物理表.Text = "读取物理表"
        AddHandler 菜单_读取物理表.Click, AddressOf menu读取表_click
        Me.CMenu表.Items.Add(菜单_读取物理表)

        Dim tsmi表字段说明 As ToolStripMenuItem
        tsmi表字段说明 = New ToolStripMenuItem
        tsmi表字段说明.Text = "导入/导出表字段说明"
        AddHandler tsmi表字段说明.Click, AddressOf menu导入表字段说明_click
        Me.CMenu表.Items.Add(tsmi表字段说明)

        tsmi11 = New System.Windows.Forms.ToolStripMenuItem
        tsmi11.Text = "批量替换数据源"
        AddHandler tsmi11.Click, AddressOf menu替换数据源_click
        Me.CMenu表.Items.Add(tsmi11)

        tsmi5 = New System.Windows.Forms.ToolStripMenuItem
        tsmi5.Text = "初始化时间表"
        AddHandler tsmi5.Click, AddressOf menu时间表_click
        Me.CMenu表.Items.Add(tsmi5)

        If tableconnid = 0 Then
            tsmi5.Enabled = False
        Else
            tsmi5.Enabled = True
        End If

        tsmi14 = New System.Windows.Forms.ToolStripMenuItem
        tsmi14.Text = "生成Create脚本"
        AddHandler tsmi14.Click, AddressOf menu生成初始化_Click
        Me.CMenu表.Items.Add(tsmi14)


        tsmi3 = New System.Windows.Forms.ToolStripMenuItem
        tsmi3.Text = "刷新"
        AddHandler tsmi3.Click, AddressOf menu刷新_click
        Me.CMenu表.Items.Add(tsmi3)

    End Sub

    Private Sub menu替换数据源_click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim frm As New Form6
        frm.ShowDialog()

        ' Form6 is expected to set destconnid; 0 means no target was chosen.
        If destconnid <> 0 Then
            ' Repoints every table of the current source connection at the chosen one.
            strsql = "update t_tables set fconnid=" & destconnid & " where fconnid=" & tableconnid
            errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
            If errcode <> "" Then
                pub.TipMsg(errcode, pub.Tips.错误)
                Exit Sub
            End If
            pub.TipMsg("成功替换数据源！", pub.Tips.提示)

            ' Walks from the root to this solution's node, then to 数据仓库元数据, then to 表, so the
            ' refreshed subtree is the table list.
            tvwcurnode = searchnode(tvwmenu.Nodes(0), projid.ToString, "解决方案：")
            tvwcurnode = searchnode(tvwcurnode, "数据仓库元数据", "")
            tvwcurnode = searchnode(tvwcurnode, "表", "")

            Call refreshtvwmenu(tvwcurnode)

        End If

    End Sub

    ''' <summary>
    ''' Creates a d_time date table in the SQL Server database of connection connid: it runs
    ''' createtime.sql, calls create_time with the start date, then registers d_time metadata if it
    ''' is not yet listed.
    ''' </summary>
    Private Sub menu时间表_click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim connstr As String, dbpath As String, Msg As String, errmsg As Integer, dbtype As Integer
        Dim M_logininfo As String

        Msg = "此功能将会在当前数据源连接的数据库中，增加一个时间维度表[d_time]，继续吗？"
        errmsg = pub.TipMsg(Msg, pub.Tips.询问1)
        ' 1 is the confirm answer from the question dialog; anything else cancels.
        If errmsg <> 1 Then Exit Sub

        strsql = "select fconnstr from t_connstr where fprojid=" & projid & " and fid=" & connid
        connstr = sqlexec.getsqlvalue(strsql, conndw, "string")
        strsql = "select ftype from t_connstr where fid=" & connid
        dbtype = sqlexec.getsqlvalue(strsql, conndw, "integer")

        M_logininfo = InputBox("请输入初始化时间表的起始日期：", "起始日期：", "2010-1-1")
        ' A cancelled InputBox returns an empty string.
        If M_logininfo = "" Then Exit Sub

        ' MySQL (by text or type 5) and Oracle connections are refused before any script runs.
        If connstr.IndexOf("MySQL") >= 0 Or dbtype = 5 Or connstr.IndexOf("Oracle") >= 0 Then
            pub.TipMsg("只允许在SQL Server数据源上初始化时间表！", pub.Tips.提示)
            Exit Sub
        End If

        ' The script is read from the process's working directory, which need not be the
        ' executable's folder.
        dbpath = System.IO.Directory.GetCurrentDirectory()

        Dim tbc As String
        tbc = dbpath & "\createtime.sql"
        ' Encoding.Default is the system ANSI code page, so the file must be saved in it.
        Dim objReader As New System.IO.StreamReader(tbc, System.Text.Encoding.Default)
        strsql = objReader.ReadToEnd()
        objReader.Close()

        errcode = sqlexec.executeSQLbyTran2(strsql, connstr)
        If errcode <> "" Then
            pub.TipMsg(errcode, pub.Tips.错误)
            Exit Sub
        End If

        ' The start date goes in as a quoted literal with quotes doubled; its format is whatever
        ' the user typed.
        strsql = "exec create_time '" & M_logininfo.Replace("'", "''") & "'"
        errcode = sqlexec.executeSQLbyTran(strsql, connstr)
        If errcode <> "" Then
            pub.TipMsg(errcode, pub.Tips.错误)
            Exit Sub
        End If

        strsql = "select * from t_tables where fconnid=" & tableconnid & " and fname='d_time'"
        ' Metadata is created only when no d_time row exists for tableconnid, so running this
        ' again does not duplicate it.
        If sqlexec.hasrecord(strsql, conndw, 1) = 0 Then
            Dim obj As Object = CreateObject("dllpowerbidev.comclasstometa")

            Me.Cursor = Cursors.WaitCursor
            errcode = obj.createmeta(tableconnid, conndw, projid, "d_time")
            Me.Cursor = Cursors.Default
            If errcode <> "" Then
                pub.TipMsg(errcode, pub.Tips.错误)
                Exit Sub
            End If
        End If

        Call refreshtvwmenu(tvwmenu.SelectedNode)

        pub.TipMsg("成功初始化时间表！", pub.Tips.提示)

    End Sub

    Private Sub menu导入表字段说明_click(ByVal sender As Object, ByVal e As System.EventArgs)
        SelectTabPages(TabPage导入表字段说明)
        PropertyGrid20.SelectedObject = my表字段说明文件
    End Sub

    Private Sub menu新增表_click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' tableid 0 marks a new, unsaved table before both grids are reset.
        tableid = 0 : SetUpDataGridView3() : Call SetUpDataGridView1()
    End Sub

    Private Sub menu删除表_click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim msg As String, errmsg As Integer
        If tableconnid = 0 Then
            msg = "它会删除当前解决方案的所有表信息，继续吗？"
        Else
            msg = "它会删除当前数据源的所有表信息，继续吗？"
        End If

        errmsg = pub.TipMsg(msg, pub.Tips.询问1)
        If errmsg = 1 Then
            ' The empty argument asks deltable for all tables in scope, which the prompt above
            ' ties to tableconnid.
            Call deltable("")
            Call refreshtvwmenu(tvwmenu.SelectedNode)
        End If

    End Sub

    ''' <summary>
    ''' Opens the read-table tab with the project's connections and preselects the source connection
    ''' and table name.
    ''' </summary>
    Private Sub menu读取表_click(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim max As Integer, i As Integer

        SelectTabPages(TabPage读取物理表)

        strsql = "select fid,fname from t_connstr where fprojid=" & projid
        initcombobox1(strsql, "fname", "fid", ComboBox36)

        ' The same connection list feeds the property grid's source dropdown.
        GlobalClass._读取物理表_来源数据源 = sqlexec.ProPertGridComboBoxValue2(strsql, connectionString)

        '设定来源数据源 Combo Box定位到来源表所在的数据库连接
        If tableconnid <> 0 Then
            ' Steps SelectedIndex through the items until the value equals tableconnid; if none
            ' matches, the last item stays selected and the source property is not set.
            For i = 0 To ComboBox36.Items.Count - 1
                ComboBox36.SelectedIndex = i
                If ComboBox36.SelectedValue = tableconnid Then
                    my来源数据库信息.来源数据源 = ComboBox36.Text
                    Exit For
                End If
            Next
        End If

        ' A new table (tableid 0) has no name yet, so the selected node's text is used only for
        ' saved tables.
        If tableid = 0 Then
            my来源数据库信息.表名称 = ""
        Else
            my来源数据库信息.表名称 = tvwmenu.SelectedNode.Text
        End If

        PropertyGrid19.SelectedObject = my来源数据库信息

    End Sub


#End Region

End Class
