' Windows Forms handlers on the main form for the data-conversion (Dtsx package) part of a
' solution tree, plus helpers for account setup, table metadata reading and field-grid templates.
' Package rows live in t_theme and are identified by the form-level themeid, where 0 means the
' container node is selected rather than one package. Most actions build a batch of SQL
' statements, run it in one transactional call through sqlexec against conndw, and then call
' refreshtvwmenu and searchnode to rebuild the tree and reselect a node. setupdtsx relies on
' ComboBox9 having been filled by the design tab's ParentChanged handler.
Imports System.Data.SqlClient
Imports System.Data
Partial Public Class frmmain
    Inherits System.Windows.Forms.Form

    Dim dwname As String
    ''' <summary>
    ''' Sort value (forder) of the selected package; the move-up and move-down handlers swap it with
    ''' a neighbour's.
    ''' </summary>
    Dim orderid As Integer
    ''' <summary>
    ''' One-shot flag. While it is True, the next ParentChanged of the design tab fills its combo
    ''' box, and then the flag is cleared.
    ''' </summary>
    Dim isTabPage As Boolean
    ''' <summary>
    ''' fid of the selected t_theme row, or 0 when no single package is selected. The delete,
    ''' execute and menu-enable logic branch on this.
    ''' </summary>
    Dim themeid As Integer

    ''' <summary>
    ''' Registers an account named fname for project projid in one transactional batch and returns
    ''' the error text from executeSQLbyTran2. The other handlers treat an empty error text as
    ''' success. A key obtained from the COM object is stored on the admin user.
    ''' </summary>
    Private Function addacct(ByVal fname As String, ByVal projid As Integer) As String
        Dim objkey As Object
        objkey = CreateObject("pbcode.code")
        Dim strkey As String
        strkey = objkey.KeyGeN1

        Dim strname As String
        Dim strdbname As String
        Dim strservername As String
        Dim struserid As String
        Dim struserpass As String
        Dim strdwname As String
        Dim strdestservername As String
        Dim strdestusername As String
        Dim strdestuserpass As String
        Dim stiisserver As String
        Dim strasserver As String
        Dim stvirdir As String
        Dim stolapname As String

        ' Single quotes are doubled so the name can sit inside a quoted SQL literal, e.g. O'Neil
        ' becomes O''Neil.
        strname = Replace(fname, "'", "''")
        strdbname = ""
        strservername = ""
        struserid = ""
        struserpass = ""
        strdwname = ""
        strdestservername = ""
        strdestusername = "sa"
        strdestuserpass = Replace(LoginPWD, "'", "''")
        strdwname = DataBaseName
        strdestservername = servername
        stiisserver = servername
        strasserver = servername
        ' Derives a virtual-directory name from "powerbi_default" that is unique among existing
        ' multidatabase rows.
        stvirdir = sqlexec.uniname1("powerbi_default", "select * from multidatabase where virdir=", conndw)
        stolapname = ""

        strsql = ""
        ' The existing row for this account is deleted first, so calling addacct again replaces
        ' the row instead of adding a duplicate.
        strsql = strsql & " delete from multidatabase where acctname='" & Replace(fname, "'", "''") & "'"
        ' Every statement is followed by Chr(2). That is how this batch is delimited before it is
        ' handed to executeSQLbyTran2.
        strsql = strsql & Chr(2)
        ' The admin user and the '01' branch are inserted only if they are missing, so a repeat
        ' call leaves them unchanged.
        strsql = strsql & " if not exists(select * from t_user where username='admin')  insert into t_user(username,userrealname,userpassword,userright,userkey,fprojid) values('admin','admin','admin','','" & strkey & "'," & projid & ")"
        strsql = strsql & Chr(2)
        strsql = strsql & " if not exists(select * from t_branch where fbr='01')  insert into t_branch(fbr,fname,fparent,acctname,databasename,sourceservername,sourceusername,sourceuserpass,period,fnumber,ffullname,ffullnumber,fprojid) "
        strsql = strsql & " values ( '01','总部',0,'" & strname & "','" & strdbname & "','" & strservername & "','" & struserid & "','" & struserpass & "','1','01','总部','01'," & projid & ")"
        strsql = strsql & Chr(2)
        strsql = strsql & " insert into [multidatabase]( [acctname],[databasename],[sourceservername],[sourceusername],[sourceuserpass],"
        strsql = strsql & " [dwname],[destservername],[destusername],[destuserpass],[iisserver],[asserver],[virdir],[olapname],[isgroup],[period] )"
        strsql = strsql & " values('" & strname & "','" & strdbname & "','" & strservername & "','" & struserid & "','" & struserpass & "',"
        strsql = strsql & "'" & strdwname & "','" & strdestservername & "','" & strdestusername & "','" & strdestuserpass & "','" & stiisserver & "','" & strasserver & "','" & stvirdir & "','" & stolapname & "',0,1)"
        strsql = strsql & Chr(2)
        errcode = sqlexec.executeSQLbyTran2(strsql, conndw)
        addacct = errcode
        Exit Function
    End Function
    ''' <summary>
    ''' After the user confirms overwriting, reads table metadata from the chosen source data source
    ''' through a COM component. On success it refreshes the selected tree node, moves to its first
    ''' child if one exists, and reloads grid 3.
    ''' </summary>
    Private Sub ToolBar_ReadPhysicsTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBar_ReadPhysicsTable.Click
        Dim result As Integer
        result = TipMsg("它会覆盖当前解决方案的同名表信息，继续吗？", Tips.询问1)
        If result = 1 Then

            ' Selects the combo item whose text starts with the stored source name; its
            ' SelectedValue is what createmeta receives.
            ComboBox36.SelectedIndex = ComboBox36.FindString(my来源数据库信息.来源数据源)

            Dim my As Object
            my = CreateObject("dllpowerbidev.comclasstometa")
            Cursor = Cursors.WaitCursor
            errcode = my.createmeta(ComboBox36.SelectedValue, conndw, projid, my来源数据库信息.表名称)
            Cursor = Cursors.Default
            ' An empty string from createmeta means success; any other text is shown as the error
            ' and nothing is refreshed.
            If errcode <> "" Then
                TipMsg(errcode, Tips.错误)
                Exit Sub
            End If
            TipMsg("成功读取数据库元数据！", Tips.提示)
            refreshtvwmenu(tvwmenu.SelectedNode)
            If tvwmenu.SelectedNode.FirstNode Is Nothing = False Then
                tvwmenu.SelectedNode = searchnode(tvwmenu.SelectedNode, tvwmenu.SelectedNode.FirstNode.Name, tvwmenu.SelectedNode.FirstNode.Text)
            End If
            SetUpDataGridView3()
        End If
    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Clearing Parent removes the tab page from its tab control, which hides it.
        TabPage读取物理表.Parent = Nothing
    End Sub

    ''' <summary>
    ''' Reports grid data errors. DataGridViewDataErrorContexts is a flags enum, so each = test
    ''' below matches only when the context is exactly that single flag; combined contexts get only
    ''' the generic message.
    ''' </summary>
    Private Sub DataGridView1_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError

        MessageBox.Show("Error happened " & e.Context.ToString())

        If e.Context = DataGridViewDataErrorContexts.Commit Then
            MessageBox.Show("Commit error")
        End If
        If e.Context = DataGridViewDataErrorContexts.CurrentCellChange Then
            MessageBox.Show("Cell change")
        End If
        If e.Context = DataGridViewDataErrorContexts.Parsing Then
            MessageBox.Show("parsing error")
        End If
        If e.Context = DataGridViewDataErrorContexts.LeaveControl Then
            MessageBox.Show("leave control error")
        End If

        ' For constraint violations, the row and cell are marked with error text and
        ' ThrowException is set to False so no exception is raised.
        If (TypeOf (e.Exception) Is ConstraintException) Then
            Dim view As DataGridView = CType(sender, DataGridView)
            view.Rows(e.RowIndex).ErrorText = "an error"
            view.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = "an error"

            e.ThrowException = False
        End If
    End Sub

    ''' <summary>
    ''' Fills the current row with a template identity column (fid, int, seed 1, increment 1), but
    ''' only when that row is the grid's new row. Existing rows are left untouched.
    ''' </summary>
    Private Sub 一般示例ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Me.DataGridView1.CurrentRow Is Nothing Then
            Exit Sub
        End If
        If Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).IsNewRow = False Then
            Exit Sub
        End If
        Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells("字段名称").Value = "fid"
        Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells("说明").Value = "fid"
        ' The third cell is set by index rather than by name; it receives the data type.
        Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(2).Value = "int"
        Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells("是否种子").Value = True
        Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells("种子起始值").Value = "1"
        Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells("种子增量").Value = "1"

    End Sub

    ''' <summary>
    ''' Adds four standard field definitions to t_fields for the current tableid: fid as an int
    ''' identity with seed 1 and increment 1, fname and fname_e as varchar(50), and fdesc as
    ''' nvarchar(100). All four inserts run in one transactional call, and then grid 1 is reloaded.
    ''' </summary>
    Private Sub ToolStripMenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        strsql = ""
        Dim fname As String
        Dim fdesc As String
        Dim fdatatype As String
        Dim flength As Integer
        Dim fscale As Integer
        Dim fisseed As Integer
        Dim fseedvalue As Integer
        Dim fincrevalue As Integer

        fname = "fid"
        fdesc = "ID"
        fdatatype = "int"
        flength = 4
        fscale = 0
        fisseed = 1
        fseedvalue = 1
        fincrevalue = 1

        strsql = strsql & String.Format(" insert into t_fields(ftableid,fname,fdesc,fdatatype,flength,fscale,fisidentity,fseedvalue,fincrevalue) values({0},'{1}','{2}','{3}','{4}','{5}','{6}','{7}','{8}')", tableid, fname, fdesc, fdatatype, flength, fscale, fisseed, fseedvalue, fincrevalue) & vbCrLf
        fname = "fname"
        fdesc = "名称"
        fdatatype = "varchar"
        flength = 50
        fscale = 0
        fisseed = 0
        fseedvalue = 0
        fincrevalue = 0

        strsql = strsql & String.Format(" insert into t_fields(ftableid,fname,fdesc,fdatatype,flength,fscale,fisidentity,fseedvalue,fincrevalue) values({0},'{1}','{2}','{3}','{4}','{5}','{6}','{7}','{8}')", tableid, fname, fdesc, fdatatype, flength, fscale, fisseed, fseedvalue, fincrevalue) & vbCrLf
        fname = "fname_e"
        fdesc = "英文名称"
        fdatatype = "varchar"
        flength = 50
        fscale = 0
        fisseed = 0
        fseedvalue = 0
        fincrevalue = 0

        strsql = strsql & String.Format(" insert into t_fields(ftableid,fname,fdesc,fdatatype,flength,fscale,fisidentity,fseedvalue,fincrevalue) values({0},'{1}','{2}','{3}','{4}','{5}','{6}','{7}','{8}')", tableid, fname, fdesc, fdatatype, flength, fscale, fisseed, fseedvalue, fincrevalue) & vbCrLf
        fname = "fdesc"
        fdesc = "说明"
        fdatatype = "nvarchar"
        flength = 100
        fscale = 0
        fisseed = 0
        fseedvalue = 0
        fincrevalue = 0

        strsql = strsql & String.Format(" insert into t_fields(ftableid,fname,fdesc,fdatatype,flength,fscale,fisidentity,fseedvalue,fincrevalue) values({0},'{1}','{2}','{3}','{4}','{5}','{6}','{7}','{8}')", tableid, fname, fdesc, fdatatype, flength, fscale, fisseed, fseedvalue, fincrevalue) & vbCrLf
        ' Inserts are joined with vbCrLf here rather than Chr(2); this batch goes to
        ' executeSQLbyTran1.
        errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
        If errcode <> "" Then
            TipMsg(errcode, Tips.错误)
            Exit Sub
        End If
        SetUpDataGridView1()
    End Sub


    '新增Dtsx包
    '删除Dtsx包
    '上移Dtsx包
    '下移Dtsx包
    '生成Dtsx包文件
    '读取Dtsx包文件
    '执行Dtsx包文件
    '刷新
    Private Sub CMenu数据转换_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMenu数据转换.Opening
        ' The menu is cleared and rebuilt on every opening. The new items carry fresh handlers, so
        ' old items and their handlers never pile up.
        Me.CMenu数据转换.Items.Clear()

        '新增Dtsx包
        Dim cmenu新增 As New ToolStripMenuItem
        cmenu新增.Text = "新增Dtsx包"
        AddHandler cmenu新增.Click, AddressOf menu新增Dtsx包_click
        Me.CMenu数据转换.Items.Add(cmenu新增)

        '删除Dtsx包
        Dim cmenu删除 As New ToolStripMenuItem
        cmenu删除.Text = "删除Dtsx包"
        AddHandler cmenu删除.Click, AddressOf menu删除Dtsx包_click
        Me.CMenu数据转换.Items.Add(cmenu删除)
        '上移Dtsx包
        Dim cmenu上移Dtsx包 As New ToolStripMenuItem
        cmenu上移Dtsx包.Text = "上移Dtsx包"
        AddHandler cmenu上移Dtsx包.Click, AddressOf menu上移Dtsx包_click
        Me.CMenu数据转换.Items.Add(cmenu上移Dtsx包)

        '下移Dtsx包
        Dim cmenu下移Dtsx包 As New ToolStripMenuItem
        cmenu下移Dtsx包.Text = "下移Dtsx包"
        AddHandler cmenu下移Dtsx包.Click, AddressOf menu下移Dtsx包_click
        Me.CMenu数据转换.Items.Add(cmenu下移Dtsx包)
        '生成Dtsx包
        Dim cmenu生成Dtsx包 As New ToolStripMenuItem
        cmenu生成Dtsx包.Text = "生成Dtsx包文件"
        AddHandler cmenu生成Dtsx包.Click, AddressOf menu生成Dtsx包_click
        Me.CMenu数据转换.Items.Add(cmenu生成Dtsx包)

        Dim cmenu读取Dtsx包文件 As New ToolStripMenuItem
        cmenu读取Dtsx包文件.Text = "读取Dtsx包文件"
        AddHandler cmenu读取Dtsx包文件.Click, AddressOf menu读取Dtsx包_click
        Me.CMenu数据转换.Items.Add(cmenu读取Dtsx包文件)

        '执行Dtsx包文件
        Dim cmenu执行Dtsx包文件 As New ToolStripMenuItem
        cmenu执行Dtsx包文件.Text = "执行Dtsx包文件"
        AddHandler cmenu执行Dtsx包文件.Click, AddressOf menu执行对象_click

        Me.CMenu数据转换.Items.Add(cmenu执行Dtsx包文件)
        ' Execution needs a specific package, so the item is disabled when themeid is 0.
        If themeid = 0 Then
            cmenu执行Dtsx包文件.Enabled = False
        Else
            cmenu执行Dtsx包文件.Enabled = True
        End If
        '刷新
        Dim cmenu刷新 As New ToolStripMenuItem
        cmenu刷新.Text = "刷新"
        AddHandler cmenu刷新.Click, AddressOf menu刷新_click
        Me.CMenu数据转换.Items.Add(cmenu刷新)
    End Sub

    ''' <summary>
    ''' Swaps forder between the selected package and the node above it. The sibling named "变量"
    ''' marks the top; no package may move above it. Example: themeid 7 with orderid 5 and a
    ''' previous node with Name "3" and Tag "4" gives theme 7 forder 4 and theme 3 forder 5.
    ''' </summary>
    Private Sub menu上移Dtsx包_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim nodeprevid As Short
        Dim nodecurrenttext As String
        Dim nodecurrentid As Short
        Dim prevorderid As Short
        Dim temp As TreeNode

        temp = tvwmenu.SelectedNode.PrevNode
        If temp.Text = "变量" Then
            '已经到最顶部则不在移动
            TipMsg("已经到最顶端！", Tips.提示)
            Exit Sub
        Else
            '第一步：把当前节点的上一个节点的序号赋值到当前节点
            nodecurrenttext = tvwmenu.SelectedNode.Text

            nodeprevid = themeid
            nodecurrentid = orderid
            ' A sibling node's Name holds its t_theme fid and its Tag holds its forder; both are
            ' converted to Short.
            prevorderid = CType(temp.Name, Short)

            Dim currentorderid As Short
            currentorderid = CType(temp.Tag, Short)

            strsql = " update t_theme set forder=" & currentorderid & " where fid=" & nodeprevid
            strsql = strsql & Chr(2)
            strsql = strsql & " update t_theme set forder=" & nodecurrentid & " where fid=" & prevorderid
            errcode = sqlexec.executeSQLbyTran1(strsql, conndw)

            If errcode <> "" Then
                TipMsg(errcode, Tips.错误)
            End If
            ' The parent is rebuilt, and the moved package is found again by its fid and text so
            ' that it stays selected.
            refreshtvwmenu(tvwmenu.SelectedNode.Parent)
            tvwmenu.SelectedNode = searchnode(tvwmenu.SelectedNode.Parent, nodeprevid.ToString, nodecurrenttext)
        End If
    End Sub
    ''' <summary>
    ''' Mirror of the move-up handler using the next sibling. A missing next node means the package
    ''' is already last.
    ''' </summary>
    Private Sub menu下移Dtsx包_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim nodenextid As Short
        Dim nodecurrenttext As String
        Dim nodecurrentid As Short
        Dim nextorderid As Short
        Dim temp As TreeNode
        temp = tvwmenu.SelectedNode.NextNode
        If temp Is Nothing Then
            TipMsg("已经到最底端！", Tips.提示)
            Exit Sub
        Else
            '第一步：把当前节点的下一个节点的序号赋值到当前节点
            nodecurrenttext = tvwmenu.SelectedNode.Text

            nodenextid = themeid
            nodecurrentid = orderid
            nextorderid = CType(temp.Name, Short)
            Dim currentorderid As Short
            currentorderid = CType(temp.Tag, Short)

            strsql = " update t_theme set forder=" & currentorderid & " where fid=" & nodenextid
            strsql = strsql & Chr(2)
            strsql = strsql & " update t_theme set forder=" & nodecurrentid & " where fid=" & nextorderid

            errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
            If errcode <> "" Then
                TipMsg(errcode, Tips.错误)
            End If
            refreshtvwmenu(tvwmenu.SelectedNode.Parent)
            tvwmenu.SelectedNode = searchnode(tvwmenu.SelectedNode.Parent, nodenextid.ToString, nodecurrenttext)
        End If
    End Sub
    ''' <summary>
    ''' Builds and runs the selected package through a COM component chosen by sqlversion: sql2005
    ''' gets its own library, and every other value uses the 2008 one. The package name is the node
    ''' text with the "Dts包：" prefix removed.
    ''' </summary>
    Private Sub menu执行对象_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim strname As String
        Dim my As Object
        Dim ifgenautotask As Boolean
        strname = tvwmenu.SelectedNode.Text
        strname = strname.Replace("Dts包：", "")
        If sqlversion = "sql2005" Then
            my = CreateObject("dllpowerbidev.comclasstodtsx")
        Else
            my = CreateObject("dllpowerbidev2008.comclasstodtsx")
        End If
        strsql = "select fautogen from t_theme where fid=" & themeid
        ' The fautogen column is read as a string and converted to Boolean on assignment. It
        ' decides whether preset tasks are generated automatically.
        ifgenautotask = sqlexec.getsqlvalue(strsql, conndw, "string")
        Cursor = Cursors.WaitCursor
        errcode = my.createdtsx(conndw, "c:\", strname, projid, ifgenautotask, True)
        Cursor = Cursors.Default
        If errcode <> "" Then
            TipMsg(errcode, Tips.错误)
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Deletes every package of the project when themeid is 0, otherwise only the selected one,
    ''' after the user confirms. The fids are read first and the whole delete batch then runs in one
    ''' transaction.
    ''' </summary>
    Private Sub menu删除Dtsx包_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim result As Integer
        Dim conn As New ADODB.Connection
        Dim rs As New ADODB.Recordset
        Dim mess As String
        If themeid = 0 Then
            strsql = "select fid from t_theme where fprojid=" & projid
            mess = "它会删除当前解决方案的所有Dts包信息，继续吗？"
        Else
            strsql = "select fid from t_theme where fprojid=" & projid & " and fid=" & themeid
            mess = "它会删除当前Dts包信息，继续吗？"
        End If


        result = TipMsg(mess, Tips.询问1)

        If result <> 1 Then
            Exit Sub
        End If

        conn.Open(conndw)
        rs = conn.Execute(strsql)
        ' No matching row means there is nothing to delete; the connection is closed and the
        ' handler returns.
        If rs.EOF Then
            rs.Close()
            conn.Close()
            Exit Sub
        End If

        strsql = ""
        Do While rs.EOF = False
            ' For each fid, dependent rows go first: task variables (through their tasks), tasks,
            ' theme variables and connection strings. The t_theme row itself is deleted last.
            strsql = strsql & " delete from t_taskvar where ftaskid in (select fid from t_task where fthemeid=" & rs.Fields("fid").Value & ")"
            strsql = strsql & Chr(2)
            strsql = strsql & " delete from t_task where fthemeid=" & rs.Fields("fid").Value
            strsql = strsql & Chr(2)
            strsql = strsql & " delete from t_themevars where fthemeid=" & rs.Fields("fid").Value
            strsql = strsql & Chr(2)
            strsql = strsql & " delete from t_themeconnstr where fthemeid=" & rs.Fields("fid").Value
            strsql = strsql & Chr(2)
            strsql = strsql & " delete from t_theme where fid=" & rs.Fields("fid").Value
            strsql = strsql & Chr(2)
            strsql = strsql & vbCrLf
            rs.MoveNext()
        Loop
        rs.Close()
        conn.Close()
        errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
        If errcode <> "" Then
            TipMsg(errcode, Tips.错误)
        Else
            ' If a package node was selected, selection moves to its parent before the refresh,
            ' because the package node no longer exists afterwards.
            If tvwmenu.SelectedNode.Text.IndexOf("Dts包：") >= 0 Then
                tvwmenu.SelectedNode = tvwmenu.SelectedNode.Parent
            End If
            refreshtvwmenu(tvwmenu.SelectedNode)
            TipMsg("成功删除Dts包！", Tips.提示)
        End If
    End Sub
    Private Sub menu新增Dtsx包_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim newthemename As String
        Dim lim As Short
        ' When isdtsx is False, a project may hold at most 3 packages; at 3 or more the user is
        ' told to buy the software.
        If isdtsx = False Then
            lim = 3
            strsql = "select count(*) from t_theme where fprojid=" & projid
            If sqlexec.getsqlvalue(strsql, conndw, "integer") >= lim Then
                TipMsg("请购买软件后使用！", Tips.提示)
                Exit Sub
            End If
        End If
        ' Produces a name starting with "新Dtsx包" that no package in this project uses yet. The
        ' later lookup of the new fid relies on that uniqueness.
        newthemename = sqlexec.uniname("新Dtsx包", "select * from t_theme where fprojid=" & projid, conndw)
        strsql = "insert into t_theme(fname,fdesc,ftype,fprojid,fisetl,fautogen)  values('" & newthemename & "','" & newthemename & "',1," & projid & ",1,0)"
        strsql = strsql & Chr(2)
        ' Rows without an order get forder equal to their fid, e.g. a new row with fid 12 gets
        ' forder 12.
        strsql = strsql & " update t_theme set forder=fid where forder is null"
        errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
        If errcode <> "" Then
            TipMsg(errcode, Tips.错误)
            Exit Sub
        End If
        strsql = "select fid from t_theme where fname='" & newthemename & "' and fprojid=" & projid
        themeid = sqlexec.getsqlvalue(strsql, conndw, "integer")

        ' The solution node is located by projid, then its "数据转换元数据" child is located. That child
        ' is refreshed, and the new package node is selected and opened for editing.
        tvwcurnode = searchnode(tvwmenu.Nodes(0), projid.ToString, "解决方案：")
        tvwcurnode = searchnode(tvwcurnode, "数据转换元数据", "")
        refreshtvwmenu(tvwcurnode)
        tvwmenu.SelectedNode = searchnode(tvwcurnode, themeid.ToString, newthemename)
        setupdtsx()
        Exit Sub
    End Sub
    ''' <summary>
    ''' Loads the t_theme row for themeid into the package property object and shows it in
    ''' PropertyGrid16. When no row exists, blank name and description are shown and ETL execution
    ''' defaults to True.
    ''' </summary>
    Private Sub setupdtsx()
        Dim conn As New ADODB.Connection
        Dim rs As ADODB.Recordset
        conn.Open(conndw)
        SelectTabPages(TabPage数据转换主题设计)

        strsql = "select * from t_theme  where fid=" & themeid
        rs = conn.Execute(strsql)
        Dim i As Integer
        If rs.EOF = False Then
            my数据转换主题属性.主题名称 = rs.Fields("fname").Value
            my数据转换主题属性.说明 = rs.Fields("fdesc").Value
            my数据转换主题属性.是否在ETL中执行 = rs.Fields("fisetl").Value
            my数据转换主题属性.是否自动生成系统预设任务 = rs.Fields("fautogen").Value.ToString
            ' Finds the display text for ftype by stepping SelectedIndex through ComboBox9 until
            ' SelectedValue matches. The combo is left on the matching item, or on the last item
            ' if none matches.
            For i = 0 To Me.ComboBox9.Items.Count - 1
                Me.ComboBox9.SelectedIndex = i
                If ComboBox9.SelectedValue = rs.Fields("ftype").Value Then
                    my数据转换主题属性.主题类型 = Me.ComboBox9.Text
                    Exit For
                End If
            Next
        Else
            my数据转换主题属性.主题名称 = ""
            my数据转换主题属性.说明 = ""
            my数据转换主题属性.是否在ETL中执行 = True
        End If
        rs.Close()
        conn.Close()
        PropertyGrid16.SelectedObject = my数据转换主题属性

    End Sub
    Private Sub menu读取Dtsx包_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SelectTabPages(TabPage读取Dtsx文件)
        PropertyGrid18.SelectedObject = my读取文件信息
    End Sub

    ''' <summary>
    ''' Opens the generate-file tab. The output path defaults to C:\ when empty, and the package
    ''' name is taken from the selected node only when a package is selected; otherwise the previous
    ''' name stays.
    ''' </summary>
    Private Sub menu生成Dtsx包_click(ByVal sender As System.Object, ByVal e As System.EventArgs)


        If my生成文件信息.生成路径 = "" Then
            my生成文件信息.生成路径 = "C:\"
        End If


        If themeid <> 0 Then
            my生成文件信息.主题名称 = tvwmenu.SelectedNode.Text.Replace("Dts包：", "")
        End If

        PropertyGrid17.SelectedObject = my生成文件信息

        SelectTabPages(TabPage生成Dtsx文件)
        ' Refresh is called after the tab is selected, so that the grid shows the values set
        ' above.
        PropertyGrid17.Refresh()

    End Sub

    Private Sub TabPage数据转换主题设计_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage数据转换主题设计.Enter
        ' Passes the tab's caption to getidarray.
        getidarray(sender.Text)

    End Sub
    ''' <summary>
    ''' Runs its setup only while isTabPage is True. It fills ComboBox9 from list 6, which setupdtsx
    ''' later searches, and publishes the same list for property-grid type choices.
    ''' </summary>
    Private Sub TabPage数据转换主题设计_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage数据转换主题设计.ParentChanged
        If isTabPage = False Then
            Exit Sub
        End If
        '初始化comBoBox
        initcombobox(6, Me.ComboBox9)
        '赋值
        GlobalClass._数据转换主题设计_主题类型 = sqlexec.ProPertGridComboBoxValue(6, connectionString)
        ' The flag is cleared so later parent changes do not fill the combo box again.
        isTabPage = False
    End Sub
End Class
