' Maintains the metadata tables behind cube design and links them to Analysis Services and Excel.
' Context-menu handlers delete measure groups, measures, cube dimensions and OLAP data sources.
' Each asks for confirmation, removes child rows before parent rows, and then reloads the affected
' list view or tree. Toolbar handlers copy table and field descriptions between the first Excel
' sheet and t_tables/t_fields in the same four-column layout. The remaining handlers fill the OLAP
' database list through a COM object and build the cube tree for the chosen cube or dimension. All
' handlers share form-level variables such as strsql, cubeid, mgid and errcode, and overwrite them
' freely, so none of them can be relied on between calls.
Imports System.Data.SqlClient
Imports System.Collections
Imports Microsoft.AnalysisServices
Imports Microsoft.AnalysisServices.AdomdClient
Partial Public Class frmmain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ADOMD connection used to look up the selected cube by name when the cube tree is built.
    ''' </summary>
    Dim molap_cnActiveConnection As AdomdConnection
    ''' <summary>
    ''' Set to "dim" when the chosen combo entry carries a "$" marker, otherwise to "cube".
    ''' </summary>
    Dim cbotype As String
    Dim iscontinue As Boolean

    ''' <summary>
    ''' Deletes one measure group, or all measure groups of the current cube when mgid is 0, then
    ''' reloads the fact-table and field lists and the cube tree.
    ''' </summary>
    Private Sub menu删除度量值组_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim conn As New ADODB.Connection
        Dim tip As Integer
        Dim tipstr As String
        Dim rs As New ADODB.Recordset
        Dim o As Object
        If mgid = 0 Then
            strsql = "select * from t_cubemeasuregroup where fcubeid=" & cubeid
            tipstr = "它会删除当前CUBE的所有度量值组信息，继续吗？"
        Else
            strsql = "select * from t_cubemeasuregroup where fid=" & mgid
            tipstr = "它会删除当前度量值组信息，继续吗？"
        End If
        tip = TipMsg(tipstr, Tips.询问1)
        If tip <> 1 Then Exit Sub
        conn.Open(conndw)
        rs = conn.Execute(strsql, o)
        ' With no matching groups, the connection is closed and nothing is refreshed.
        If rs.EOF Then rs.Close() : conn.Close() : Exit Sub
        strsql = ""
        Do While Not rs.EOF
            ' Rows are removed child first: fact keys reached through their reference rows, then
            ' references, measures, and finally the group. For group fid 7 the string holds four
            ' statements separated by Chr(2), each filtered on 7.
            strsql = " delete t_cubemgfactkey from t_cubemgfactkey a join t_cubemgreference b on a.fmgdimid=b.fid  where b.fmgid=" & rs.Fields("fid").Value
            strsql = strsql & Chr(2)
            strsql = strsql & " delete from t_cubemgreference  where fmgid=" & rs.Fields("fid").Value
            strsql = strsql & Chr(2)
            strsql = strsql & " delete from t_cubemeasure where fmgid=" & rs.Fields("fid").Value
            strsql = strsql & Chr(2)
            strsql = strsql & " delete from t_cubemeasuregroup where fid=" & rs.Fields("fid").Value
            ' Each group is sent in its own call. An error is shown for that group by name and the
            ' loop goes on with the next one, so earlier groups stay deleted.
            errcode = executeSQLbyTran1(strsql, conndw)
            If errcode <> "" Then TipMsg("删除对象[" & rs.Fields("fname").Value & "]时发生错误：" & errcode, Tips.错误)
            rs.MoveNext()
        Loop
        rs.Close()
        conn.Close()

        ' With showname off, fname and fdesc are swapped in the select, so the list's name column
        ' shows the description and is sorted by it.
        If showname = True Then
            strsql = "select distinct b.fid,b.fname,b.fdesc,b.fclass from t_cubemeasuregroup a join t_tables b on a.ftableid=b.fid where a.fcubeid=" & cubeid & " order by b.fname"
        Else
            strsql = "select distinct b.fid,b.fdesc as fname,b.fname as fdesc,b.fclass from t_cubemeasuregroup a join t_tables b on a.ftableid=b.fid where a.fcubeid=" & cubeid & " order by b.fdesc"
        End If
        initlistview(strsql, "CUBE事实表", ListView11)

        ' getsqlvalue reads the fact-table id from the same query just used for the list. The
        ' field list and the tablename lookup below depend on that value.
        tableid = getsqlvalue(strsql, conndw, "integer")
        facttableid = tableid
        strsql = "select distinct b.fname from t_cubemeasuregroup a join t_tables b on a.ftableid=b.fid where a.fcubeid=" & cubeid & " order by b.fname"
        tablename = getsqlvalue(strsql, conndw, "string")
        If showname = True Then
            ' Keeps fields shared by all views (fdsvid 0) plus those of the current data source
            ' view dsvid.
            strsql = "select fid,fname,fdesc,ftype from v_fieldcalc where ftableid=" & tableid & " and (fdsvid=0 or fdsvid=" & dsvid & ") order by ftype,fname"
        Else
            strsql = "select fid,fdesc as fname,fname as fdesc,ftype from v_fieldcalc where ftableid=" & tableid & " and (fdsvid=0 or fdsvid=" & dsvid & ") order by ftype,fdesc"
        End If
        initlistview(strsql, "事实表[" & tablename & "]字段", ListView14)
        cubedsvreadonly(cubeid)
        refreshtvwcube1(Me.tvwcube1.SelectedNode)
    End Sub
    ''' <summary>
    ''' Deletes one measure, or every measure of group mgid when measureid is 0. Each row is deleted
    ''' by its own statement, and failures are reported per measure without stopping the loop.
    ''' </summary>
    Private Sub menu删除度量值_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim conn As New ADODB.Connection
        Dim tip As Integer
        Dim tipstr As String
        Dim rs As New ADODB.Recordset
        Dim o As Object
        If measureid = 0 Then
            strsql = "select * from t_cubemeasure where fmgid=" & mgid
            tipstr = "它会删除当前度量值组的所有度量值信息，继续吗？"
        Else
            strsql = "select * from t_cubemeasure where fid=" & measureid
            tipstr = "它会删除当前度量值信息，继续吗？"
        End If
        tip = TipMsg(tipstr, Tips.询问1)
        If tip <> 1 Then Exit Sub
        conn.Open(conndw)
        rs = conn.Execute(strsql, o)
        If rs.EOF Then rs.Close() : conn.Close() : Exit Sub
        strsql = ""
        Do While Not rs.EOF
            strsql = " delete from t_cubemeasure where fid=" & rs.Fields("fid").Value
            errcode = executeSQLbyTran1(strsql, conndw)
            If errcode <> "" Then TipMsg("删除对象[" & rs.Fields("fname").Value & "]时发生错误：" & errcode, Tips.错误)
            rs.MoveNext()

        Loop
        rs.Close()
        conn.Close()

        ' The refresh starts from the parent of the selected node, the level whose children
        ' include the deleted measures.
        refreshtvwcube1(Me.tvwcube1.SelectedNode.Parent)
    End Sub
    Private Sub CMenuCube维度_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMenuCube维度.Opening

        ' The menu is rebuilt on every opening. Without Clear, items and their click handlers
        ' would pile up with each right-click.
        Me.CMenuCube维度.Items.Clear()

        Dim menu1 As System.Windows.Forms.ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        menu1.Text = "删除CUBE维度"
        AddHandler menu1.Click, AddressOf menu删除CUBE维度_click
        Me.CMenuCube维度.Items.Add(menu1)
    End Sub

    Private Sub menu删除CUBE维度_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The handler does nothing when no row is selected, because the dimension id is read from
        ' that row.
        If Me.ListView13.SelectedItems.Count = 0 Then Exit Sub

        Dim tip As Integer
        Dim tipstr As String
        tipstr = "它会删除当前CUBE维度，继续吗？"
        tip = TipMsg(tipstr, Tips.询问1)
        If tip <> 1 Then Exit Sub

        ' The dimension id comes from the second column of the selected row.
        dimid = Me.ListView13.SelectedItems(0).SubItems(1).Text
        ' Only this cube's fact keys and measure-group references for the dimension are removed,
        ' followed by the cube-dimension link. The t_dim row itself is kept.
        strsql = " delete t_cubemgfactkey from t_cubemgfactkey a join t_cubemgreference b on a.fmgdimid=b.fid join t_cubemeasuregroup c on b.fmgid=c.fid where c.fcubeid=" & cubeid & " and b.fdimid=" & dimid
        strsql = strsql & Chr(2)
        strsql = strsql & " delete t_cubemgreference from t_cubemgreference b join t_cubemeasuregroup c on b.fmgid=c.fid where c.fcubeid=" & cubeid & " and b.fdimid=" & dimid
        strsql = strsql & Chr(2)
        strsql = strsql & " delete from t_cubedim where fdimid=" & dimid & " and fcubeid=" & cubeid
        errcode = executeSQLbyTran1(strsql, conndw)
        ' On failure the list is left as it was, so the user still sees the rows that remain.
        If errcode <> "" Then
            TipMsg(errcode, Tips.错误)
            Exit Sub
        End If

        strsql = "select b.fid,b.fname,b.fdesc from t_cubedim a join t_dim b on a.fdimid=b.fid where a.fcubeid=" & cubeid & " order by b.fname"
        initlistview(strsql, "CUBE维度", ListView13)

        cubedsvreadonly(cubeid)
    End Sub

    Private Sub TabPage读取OLAP数据库_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage读取OLAP数据库.Enter
        ' The tab caption is passed to getidarray on entry.
        getidarray(sender.Text)
    End Sub
    Private Sub TabPage生成OLAP数据库_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage生成OLAP数据库.Enter
        getidarray(sender.Text)
    End Sub

    Private Sub TabPage表设计_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage表设计.ParentChanged

    End Sub

    Private Sub TabPage读取OLAP数据库_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage读取OLAP数据库.ParentChanged
        ' Copies the current server name into the read-OLAP property object whenever the tab's
        ' parent changes.
        myOLAP数据库信息.OLAP服务器 = servername

    End Sub

    Private Sub TabPage读取物理表_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage读取物理表.ParentChanged
        ' Only resets the isTabPage flag. No other work is done on either branch.
        If isTabPage = False Then
        Else
            isTabPage = False
        End If
    End Sub

    Private Sub TabPage解决方案设计_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage解决方案设计.ParentChanged

    End Sub
    Private Sub TabPage生成Dtsx文件_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage生成Dtsx文件.ParentChanged

    End Sub

    Private Sub TabPage生成OLAP数据库_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage生成OLAP数据库.ParentChanged
        ' Runs only once per set flag: the server name is copied and the flag is cleared, so later
        ' parent changes skip it.
        If isTabPage = False Then Exit Sub
        my生成OLAP信息.OLAP服务器名称 = servername
        isTabPage = False
    End Sub
    Private Sub CMenuOlap数据源_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMenuOlap数据源.Opening
        Me.CMenuOlap数据源.Items.Clear()
        Dim menu1 As System.Windows.Forms.ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        menu1.Text = "新增数据源"
        AddHandler menu1.Click, AddressOf menu新增数据源_click
        Me.CMenuOlap数据源.Items.Add(menu1)

        Dim menu2 As System.Windows.Forms.ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        menu2.Text = "删除数据源"
        AddHandler menu2.Click, AddressOf menu删除olap数据源_click
        Me.CMenuOlap数据源.Items.Add(menu2)

        Dim menu3 As System.Windows.Forms.ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        menu3.Text = "刷新"
        AddHandler menu3.Click, AddressOf menu刷新_click
        Me.CMenuOlap数据源.Items.Add(menu3)
    End Sub

    ''' <summary>
    ''' With dsid 0, deletes every data source of the current OLAP except those whose connection is
    ''' used as a source or destination by a t_task row of the current theme. Otherwise it deletes
    ''' the single data source dsid.
    ''' </summary>
    Private Sub menu删除olap数据源_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim tip As Integer
        Dim tipstr As String
        If dsid = 0 Then
            tipstr = "它会删除当前OLAP的所有数据源信息，继续吗？"
            strsql = "delete from t_datasource where folapid=" & olapid & " and fconnid not in (select distinct fsourceconnid from t_task where fthemeid=" & themeid & ") and fconnid not in (select distinct fdestconnid from t_task where fthemeid=" & themeid & ")"
        Else
            tipstr = "它会删除当前OLAP数据源信息，继续吗？"
            strsql = "delete from t_datasource where fid=" & dsid
        End If
        tip = TipMsg(tipstr, Tips.询问1)
        If tip <> 1 Then Exit Sub
        errcode = executeSQLbyTran1(strsql, conndw)
        If errcode <> "" Then
            TipMsg(errcode, Tips.错误)
            Exit Sub
        Else
            ' When a data source node itself is selected, the selection moves up to its parent
            ' first, because that node's data source no longer exists.
            If tvwmenu.SelectedNode.Text.IndexOf("OLAP数据源：") >= 0 Then
                tvwmenu.SelectedNode = tvwmenu.SelectedNode.Parent
            End If
            refreshtvwmenu(tvwmenu.SelectedNode)

        End If
    End Sub

    Private Sub TextBox19_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    ''' <summary>
    ''' Imports descriptions from the first sheet. Columns 0 to 3 are read as table name, table
    ''' description, field name and field description, matching the export layout.
    ''' </summary>
    Private Sub ToolBar_InExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBar_InExcel.Click
        If my表字段说明文件.EXCEL文件名称 = "" Then
            TipMsg("请指定导入的excel文件名称！", Tips.错误)
            Exit Sub
        End If
        Dim tip As Integer
        tip = TipMsg("导入会覆盖原有的表/字段说明，继续吗？", Tips.询问1)
        If tip <> 1 Then Exit Sub
        Try
            Dim strconn As String
            Dim dt As DataTable
            ' The Jet 4.0 OLE DB provider with Excel 8.0 properties reads the workbook as a table,
            ' and [sheet1$] names the sheet.
            strconn = "Provider=Microsoft.Jet.OleDb.4.0;Data Source=" & my表字段说明文件.EXCEL文件名称 & ";Extended Properties=Excel 8.0"
            strsql = "select * from [sheet1$] "
            dt = GetTable(strconn, strsql, 1)
            If dt Is Nothing Then Exit Sub

            For i As Integer = 0 To dt.Rows.Count - 1
                ' With tableconnid 0, tables are matched by name alone, so every table with that
                ' name in any connection gets the description.
                If tableconnid = 0 Then
                    ' Single quotes are doubled so text such as O'Neil stays inside the SQL string
                    ' literal.
                    strsql = "update t_tables set fdesc='" & dt.Rows(i).Item(1).ToString.Replace("'", "''") & "' where fname='" & dt.Rows(i).Item(0).ToString.Replace("'", "''") & "'"
                    strsql = strsql & Chr(2)
                    strsql = strsql & " update t_fields set fdesc='" & dt.Rows(i).Item(3).ToString.Replace("'", "''") & "' where ftableid in (select fid from t_tables where fname='" & dt.Rows(i).Item(0).ToString.Replace("'", "''") & "') and fname='" & dt.Rows(i).Item(2).ToString.Replace("'", "''") & "'"
                Else
                    ' With a connection chosen, the table id is looked up within that connection
                    ' first, and both updates then use the id.
                    strsql = "select fid from t_tables where fname='" & dt.Rows(i).Item(0).ToString.Replace("'", "''") & "' and fconnid=" & tableconnid
                    tableid = getsqlvalue(strsql, conndw, "integer")
                    strsql = "update t_tables set fdesc='" & dt.Rows(i).Item(1).ToString.Replace("'", "''") & "' where fid=" & tableid
                    strsql = strsql & Chr(2)
                    strsql = strsql & " update t_fields set fdesc='" & dt.Rows(i).Item(3).ToString.Replace("'", "''") & "' where ftableid=" & tableid & " and fname='" & dt.Rows(i).Item(2).ToString.Replace("'", "''") & "'"

                End If
                ' One call per row. The first error stops the import, and rows already written
                ' keep their new descriptions.
                errcode = executeSQLbyTran1(strsql, conndw)
                If errcode <> "" Then
                    TipMsg(errcode, Tips.错误)
                    Exit Sub
                End If
            Next
            TipMsg("成功导入表字段说明！", Tips.提示)

        Catch ex As Exception
            TipMsg(ex.Message, Tips.错误)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Exports table and field names with descriptions, for the whole project when tableconnid is
    ''' 0, otherwise for one connection.
    ''' </summary>
    Private Sub ToolBar_OutExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBar_OutExcel.Click
        If my表字段说明文件.EXCEL文件名称 = "" Then
            TipMsg("请指定导出的excel文件名称！", Tips.错误)
            Exit Sub
        End If

        If tableconnid = 0 Then
            strsql = "Select a.fname as 表名称,a.fdesc as 表说明,b.fname as 字段名称,b.fdesc as 字段说明 From t_tables a join t_fields b on a.fid=b.ftableid where a.fprojid=" & projid
        Else
            strsql = "Select a.fname as 表名称,a.fdesc as 表说明,b.fname as 字段名称,b.fdesc as 字段说明 From t_tables a join t_fields b on a.fid=b.ftableid where a.fconnid=" & tableconnid
        End If

        Dim app As Excel.Application
        Dim book As Excel.Workbook
        Dim books As Excel.Workbooks
        Dim sheet1 As Excel.Worksheet
        Dim objRange As Excel.Range
        Dim objQTables As Excel.QueryTables
        Dim objQuery As Excel.QueryTable
        Dim outputPath As String
        Dim ownApp As Boolean = False
        ' From here on errors do not stop the method. Err is checked only at the end, so any
        ' failure is reported after the workbook is closed.
        On Error Resume Next
        ' GetObject attaches to an Excel instance that is already running. If none is running, a
        ' new hidden instance is created and marked as owned.
        app = GetObject(, "Excel.Application")
        If Err.Number <> 0 Then
            app = New Excel.Application
            ownApp = True
            Err.Clear()
        End If
        If ownApp Then app.Visible = False
        books = app.Workbooks()
        book = books.Add

        sheet1 = book.Worksheets(1)
        objRange = sheet1.Range("A1")
        objQTables = sheet1.QueryTables
        ' The "oledb;" prefix turns conndw into a query-table connection, and strsql fills the
        ' sheet starting at A1.
        objQuery = objQTables.Add("oledb;" & conndw, objRange, strsql)
        objQuery.RefreshStyle = 2  '以插入方式输出(因为是第一个表链接，最好用xlInsertDeleteCells; 这样可以同时更新输出，覆盖原有记录，删除上次输出超出本次记录数部分))
        ' The refresh runs in the foreground, so the rows are in the sheet before SaveAs writes
        ' the file.
        objQuery.Refresh(BackgroundQuery:=False)
        outputPath = my表字段说明文件.EXCEL文件名称
        book.SaveAs(outputPath)

        ' Closing with False skips a second save prompt. Quit ends only an Excel instance that
        ' was started here.
        book.Close(False)
        If ownApp Then app.Quit()
        app = Nothing   '释放空间，很重要，不要忽略
        If Err.Number <> 0 Then
            TipMsg(Err.Description, Tips.错误)
            Exit Sub
        End If
        TipMsg("成功导出表字段说明！", Tips.提示)
    End Sub

    Private Sub TabPage导入表字段说明_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage导入表字段说明.Enter
        getidarray(sender.Text)
    End Sub

    Private Sub Label49_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label49.Click

    End Sub

    ''' <summary>
    ''' Fills the OLAP database list only once. The handler exits if the combo already has items or
    ''' the global name array already holds a first entry.
    ''' </summary>
    Private Sub PropertyGrid22_SelectedGridItemChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.SelectedGridItemChangedEventArgs) Handles PropertyGrid22.SelectedGridItemChanged
        If ComboBox18.Items.Count <> 0 Or GlobalClass._读取OLAP数据库_OLAP数据库名称(0) Is Nothing = False Then Exit Sub

        Dim myCOM As Object
        Dim olapdatabases As System.Collections.ArrayList
        Dim dblist As String = ""
        Dim i As Integer
        ' sqlversion selects which COM class is created, one for "sql2005" and another for every
        ' other value.
        If sqlversion = "sql2005" Then
            myCOM = CreateObject("dllpowerbidev.ComClasstoOlap")
        Else
            myCOM = CreateObject("dllpowerbidev2008.ComClasstoOlap")
        End If

        '----------------------------------------------------------------------------
        Me.Cursor = Cursors.WaitCursor
        ' The wait cursor is shown only around the COM call that queries the server for its
        ' databases.
        olapdatabases = myCOM.getolapdatabase(myOLAP数据库信息.OLAP服务器)
        Me.Cursor = Cursors.Default
        If olapdatabases Is Nothing Then
            TipMsg("数据库服务器[" & myOLAP数据库信息.OLAP服务器 & "]未发现OLAP数据库！", Tips.提示)
            Exit Sub
        End If
        ComboBox18.DataSource = olapdatabases

        '----------------------------------------------------------------------------

        For i = 0 To olapdatabases.Count - 1
            ' Names are joined with commas and the trailing comma is cut, then split back into a
            ' string array. For example, A and B give "A,B," then "A,B" then {"A","B"}.
            dblist = dblist & olapdatabases(i) & ","
        Next
        dblist = dblist.Substring(0, dblist.Length - 1)
        GlobalClass._读取OLAP数据库_OLAP数据库名称 = Split(dblist, ",")
        ' Refreshes the property grid so it picks up the new global name array.
        PropertyGrid22.Refresh()
    End Sub

    Private Sub ComboBox32_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox32.SelectedIndexChanged

    End Sub

    Private Sub cboCube_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCube.SelectedIndexChanged
        Try
            Dim dim1 As Microsoft.AnalysisServices.AdomdClient.CubeDef
            Dim node1 As New TreeNode
            ' A "$" in the entry marks a dimension. "$Product" is trimmed to "Product", looked up
            ' in t_dim for this OLAP, and CheckBox10 is checked.
            If cboCube.Text.ToString.IndexOf("$") >= 0 Then
                cbotype = "dim"
                cubename = cboCube.Text.TrimStart("$")
                strsql = "select fid from t_dim where fname='" & cubename.Replace("'", "''") & "' and folapid=" & olapid
                dimid = getsqlvalue(strsql, conndw, "integer")
                CheckBox10.Checked = True
            Else
                cbotype = "cube"
                cubename = Me.cboCube.Text
                strsql = "select fid from t_cube where fname='" & cubename.Replace("'", "''") & "' and folapid=" & olapid
                cubeid = getsqlvalue(strsql, conndw, "integer")
                ' For a cube, CheckBox10 shows the fread permission of the current role on that
                ' cube. An empty result leaves the box unchecked.
                strsql = "select a.fread from t_dimperm a join t_cube b on a.fcubeid=b.fid where a.froleid=" & roleid & " and b.fname='" & cubename.Replace("'", "''") & "' and b.folapid=" & olapid
                If getsqlvalue(strsql, conndw, "string") = "" Then
                    CheckBox10.Checked = False
                Else
                    CheckBox10.Checked = CBool(getsqlvalue(strsql, conndw, "string"))
                End If
            End If
            TextBox72.Text = cubename

            ' iscontinue is set to True before the tree is rebuilt.
            iscontinue = True
            ' In VB, comparing a string to Nothing is also true for empty text, so a blank combo
            ' clears the metadata.
            If cboCube.Text = Nothing Then
                ClearMetadata()
            Else

                Me.tvwcube.Nodes.Clear()
                ' The cube is fetched from the ADOMD connection by the untrimmed combo text, which
                ' becomes the root node's text and tag.
                dim1 = molap_cnActiveConnection.Cubes(Me.cboCube.Text)
                Me.tvwcube.Enabled = True
                node1 = Me.tvwcube.Nodes.Add(dim1.Name)

                With node1
                    .Tag = dim1.Name
                    ' A placeholder child makes the root show an expander before its real members
                    ' are loaded.
                    Call AddDummyChild(node1)
                    .Expand()
                End With
            End If
        Catch ex As Exception
            TipMsg(ex.Message, Tips.错误)
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Empties the cube combo and resets the tree to a single disabled placeholder node.
    ''' </summary>
    Public Sub ClearMetadata()
        Me.cboCube.Items.Clear()

        Me.tvwcube.Nodes.Clear()
        Me.tvwcube.Nodes.Add("key", "<No Cube Selected>", 0)
        Me.tvwcube.Enabled = False
    End Sub

    Private Sub AddDummyChild(ByVal node As TreeNode)
        'Adds a dummy child under a node so that the expand image is displayed beside the node,
        'until the real children are loaded on demand.
        Dim dummy As TreeNode = node.Nodes.Add(CStr(Nothing))
        dummy.Expand()
    End Sub

End Class
