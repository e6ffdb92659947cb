' 008_PowerBIDev and 015_sysadmin: users, menus and the report engine forms (scheme designer with its
' item dialogs, formats, rights, generation), driven through the forms' handlers as the clicks would,
' against the SQL Server stand-in. The report forms are 008's; 015 opens the same classes from its
' menus (the last test checks that).
Imports System.Reflection
Imports System.Windows.Forms
Imports PowerBIDev

Public Class Part008UsersReportsTests

    ''' <summary>Answers modal forms while it lives: a form type given to [On] gets its action (then
    ''' is closed), message boxes get Answer, any other form is noted by type and cancelled.</summary>
    Private Class Modals
        Implements IDisposable
        ''' <summary>
        ''' Both timers tick every 50 ms into the same Tick. A timer does not tick again while its
        ''' own handler runs, so while timer is inside a dialog's action, boxes can still answer
        ''' message boxes that the action raises.
        ''' </summary>
        Private ReadOnly timer As New Timer With {.Interval = 50}, boxes As New Timer With {.Interval = 50}
        ''' <summary>
        ''' Actions are keyed by the exact runtime type of the form, so a derived form type does not
        ''' match its base's action.
        ''' </summary>
        Private ReadOnly actions As New Dictionary(Of Type, Action(Of Form))
        ''' <summary>
        ''' Forms already handled are kept here so later ticks skip them. Dispose then disposes
        ''' them.
        ''' </summary>
        Private ReadOnly busy As New HashSet(Of Form)
        ''' <summary>
        ''' Only the first exception thrown by an action is kept. Dispose rethrows it so that it
        ''' fails the test instead of escaping into the message loop of ShowDialog.
        ''' </summary>
        Private failure As Exception
        ''' <summary>
        ''' Holds, in order of appearance, "title: text" for each message box and the type name of
        ''' every other dialog seen.
        ''' </summary>
        Public ReadOnly Seen As New List(Of String)
        Public Answer As DialogResult = DialogResult.OK
        Public Sub New()
            AddHandler timer.Tick, AddressOf Tick
            AddHandler boxes.Tick, AddressOf Tick
            timer.Start()
            boxes.Start()
        End Sub
        Public Sub [On](Of T As Form)(a As Action(Of T))
            ' The typed action is wrapped so the dictionary can hold it as Action(Of Form).
            ' Calling On again for the same type replaces the earlier action, and the SQL dialog
            ' checks rely on this.
            actions(GetType(T)) = Sub(f) a(CType(f, T))
        End Sub
        ''' <summary>Timers do not tick inside their own handler: boxes answers the message boxes
        ''' a dialog's action raises while timer runs it.</summary>
        Private Sub Tick(sender As Object, e As EventArgs)
            ' The open forms are copied first, because actions open and close forms while the loop
            ' runs.
            For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                If Not f.Modal OrElse Not f.Visible OrElse busy.Contains(f) Then Continue For
                ' The program's message boxes are recognised as forms with a private msgbox_text
                ' field. Their title and that field make up the Seen entry.
                Dim textField = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                If textField IsNot Nothing Then
                    Seen.Add(f.Text & ": " & CStr(textField.GetValue(f)))
                    ' Setting DialogResult on a modal form closes it, so ShowDialog returns
                    ' Answer. Message boxes are not added to busy because they leave OpenForms
                    ' once closed.
                    f.DialogResult = Answer
                ElseIf sender Is boxes Then
                    Continue For
                ElseIf actions.ContainsKey(f.GetType()) Then
                    ' The form is marked busy before its action runs, so any later tick ignores it
                    ' even if the action leaves it open.
                    busy.Add(f)
                    Seen.Add(f.GetType().Name)
                    Try
                        actions(f.GetType())(f)
                    Catch ex As Exception
                        If failure Is Nothing Then failure = ex
                    End Try
                    ' If the action left the dialog open, it is closed so that the handler's
                    ' ShowDialog returns.
                    If Not f.IsDisposed AndAlso f.Visible Then f.Close()
                Else
                    Seen.Add(f.GetType().Name)
                    busy.Add(f)
                    ' Dialogs without an action are recorded and cancelled, which makes the
                    ' handlers under test take their cancel path.
                    f.DialogResult = DialogResult.Cancel
                End If
            Next
        End Sub
        Public ReadOnly Property All As String
            Get
                ' Entries are joined with line feeds, so tests can use Contains on one message or
                ' compare the whole sequence.
                Return String.Join(vbLf, Seen)
            End Get
        End Property
        Public Sub Dispose() Implements IDisposable.Dispose
            ' The timers stop first so no tick can touch a form while it is being disposed.
            timer.Dispose()
            boxes.Dispose()
            ' dialogs closed from ShowDialog stay undisposed
            For Each f In busy
                f.Dispose()
            Next
            ' The exception from the dialog is passed on as the inner exception, so an assertion
            ' failure inside an action surfaces when the Using block ends.
            If failure IsNot Nothing Then Throw New Exception("in a dialog: " & failure.Message, failure)
        End Sub
    End Class

    ''' <summary>A warehouse with the globals 008's login sets (projid 0 as the forms read it).</summary>
    Private Shared Function Login(prefix As String) As Warehouse
        Dim w As New Warehouse(prefix)
        ' These are the Module1 globals that the forms read: the OLE DB connection, the same
        ' string without the "Provider=SQLOLEDB.1;" part for SqlClient use, the server, projid 0
        ' and isdesktop False.
        Module1.conndw = w.Conn
        Module1.connectionString = w.Conn.Replace("Provider=SQLOLEDB.1;", "")
        Module1.servername = Warehouse.Server
        Module1.projid = 0
        Module1.isdesktop = False
        Return w
    End Function

    ''' <summary>Runs body in a fresh working folder (the code's c:\powerbi\... paths live there).</summary>
    Private Shared Sub InFolder(body As Action(Of String))
        ' The folder gets a unique name from the first 8 hex digits of a new Guid. The previous
        ' current directory is restored even if body throws.
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "p008rpt_" & Guid.NewGuid().ToString("N").Substring(0, 8))
        IO.Directory.CreateDirectory(dir)
        Dim saved = IO.Directory.GetCurrentDirectory()
        IO.Directory.SetCurrentDirectory(dir)
        Try
            body(dir)
        Finally
            IO.Directory.SetCurrentDirectory(saved)
        End Try
    End Sub

    ' ------------------------------------------------------------------ 1. users (008's fmodiuser)

    <Fact>
    Public Sub UsersAreAddedChangedAndDeletedWithMenuRightsAndNtSyncMeetsTheLicenceCheck()
        Dim w = Login("p008user")
        w.Run("insert into t_user(username,userrealname) values('admin','Administrator')")
        ' Menu 1 is a top-level row and menu 2 is its child. Both inserts go in one batch,
        ' separated only by a space.
        w.Run("insert into menu(fmenuid,fmenuname,fparentid,flevel) values(1,'System',0,1) insert into menu(fmenuid,fmenuname,fparentid,flevel) values(2,'Users',1,3)")
        Dim f As New fmodiuser()
        Using m As New Modals()
            f.Show()
            Try
                ' The user list shows each user as "username/realname".
                Assert.Equal({"admin/Administrator"}, f.s_username.Items.Cast(Of Object).Select(Function(x) CStr(x)).ToArray())
                f.username.Text = "u1"
                f.realname.Text = "User one"
                ' pageload is cleared before each change of check state. The child assertion below
                ' shows that the check then spreads from parent to child.
                pageload = False
                ' checking the parent checks its child (setSelect)
                f.TreeView1.Nodes(0).Nodes("1 ID").Checked = True
                Assert.True(f.TreeView1.Nodes(0).Nodes("1 ID").Nodes("2 ID").Checked)
                ' Adding u1 stores the default password 123456 and puts the token ";u1;" into
                ' fright for the checked menu and for its child.
                Run(f, "b4_Click")
                Assert.Equal("123456/User one", w.Value("select userpassword+'/'+userrealname from t_user where username='u1'"))
                Assert.Equal(";u1;|;u1;", w.Value("select (select fright from menu where fmenuid=1)+'|'+(select fright from menu where fmenuid=2)"))

                f.username.Text = "u1"
                f.realname.Text = "User 1"
                pageload = False
                f.TreeView1.Nodes(0).Nodes("1 ID").Checked = False
                ' Modifying with the parent unchecked updates the real name and removes u1 from
                ' every menu's fright, child included.
                Run(f, "b3_Click")
                Assert.Equal("User 1", w.Value("select userrealname from t_user where username='u1'"))
                Assert.Equal("0", w.Value("select count(*) from menu where fright like '%u1%'"))

                ' sync this machine's users (WinNT stand-in): unregistered, the first new one meets the licence check
                Run(f, "Command1_Click")
                Assert.Contains("请购买软件后使用！", m.All)
                Assert.Equal("2", w.Value("select count(*) from t_user"))

                f.username.Text = "u1"
                Run(f, "b5_Click")
                Assert.Equal("0", w.Value("select count(*) from t_user where username='u1'"))
                ' added without rights, u1 leaves another user's rights whole
                w.Run("update menu set fright=';xu1;' where fmenuid=2")
                f.username.Text = "u1"
                f.TreeView1.Nodes(0).Nodes("1 ID").Checked = False
                Run(f, "b4_Click")
                Assert.Equal(";xu1;", w.Value("select fright from menu where fmenuid=2"))
                f.username.Text = "admin"
                ' The admin user cannot be deleted; the refusal arrives as a message box.
                Run(f, "b5_Click")
                Assert.Contains("不允许删除系统管理员用户！", m.All)
            Finally
                ' The form is closed inside the Using block, so Modals still answers anything
                ' raised while it closes.
                f.Close()
            End Try
        End Using
    End Sub

    ' ------------------------------------------------------------------ 2. menus (fmodimenu)

    <Fact>
    Public Sub MenuRowsAreAddedChangedAndDeletedAndTheUserRightsTreeShowsThem()
        Dim w = Login("p008menu")
        Dim f As New fmodimenu()
        Using m As New Modals()
            f.Show()
            Try
                ' Menu 10 is top level (parent 0) at position 1.
                f.txtid.Text = "10" : f.txtname.Text = "报告" : f.txtparent.Text = "0" : f.txtposition.Text = "1"
                Run(f, "btnAdd_Click")
                f.txtid.Text = "11" : f.txtname.Text = "方案" : f.txtparent.Text = "10"
                Run(f, "btnAdd_Click")
                ' Adding the same id 11 a second time is refused with 菜单编号已存在.
                Run(f, "btnAdd_Click")
                Assert.Contains("菜单编号已存在", m.All)
                ' The level follows from the parent: parent 0 gives level 1, and parent 10, which
                ' is at level 1, gives level 2.
                Assert.Equal("1/2", w.Value("select cast((select flevel from menu where fmenuid=10) as varchar)+'/'+cast((select flevel from menu where fmenuid=11) as varchar)"))
                f.txtname.Text = "方案设置"
                ' Renaming menu 11 also renames its node, keyed "11 ID", under "10 ID".
                Run(f, "btnModi_Click")
                Assert.Equal("方案设置", f.TreeView1.Nodes("10 ID").Nodes("11 ID").Text)
                f.txtid.Text = "10"
                ' Menu 10 cannot be deleted while menu 11 still lies under it.
                Run(f, "btnDel_Click")
                Assert.Contains("请先删除下级菜单", m.All)

                ' The user form builds its rights tree from the menu table, so it shows the
                ' renamed child under its root node.
                Dim u As New fmodiuser()
                u.Show()
                Assert.Equal("方案设置", u.TreeView1.Nodes(0).Nodes("10 ID").Nodes("11 ID").Text)
                u.Close()

                f.txtid.Text = "11"
                Run(f, "btnDel_Click")
                ' Deleting the child leaves menu 10 as the only row.
                Assert.Equal("10", w.Value("select cast(fmenuid as varchar) from menu"))
            Finally
                f.Close()
            End Try
        End Using
    End Sub

    ' ------------------------------------------------------------------ 3. report schemes (frmProject)

    <Fact>
    Public Sub SchemeIsCreatedWithItemsAndTheirSqlMdxConditionLinkAndParameters()
        Dim w = Login("p008proj")
        InFolder(
            Sub(dir)
                ' The page is written, with its title, where the link dialog's directory and file
                ' picker will look for it below.
                IO.File.WriteAllText(IO.Path.Combine(dir, "C:\powerbi\powerbi_default\sales\page.asp"), "<html><title>Sales page</title></html>")
                Dim f As New frmProject()
                Using m As New Modals()
                    f.Show()
                    Try
                        ' With no scheme yet, the combo offers only 无方案.
                        Assert.Equal("无方案", f.cboProject.Items(0))
                        f.cboProject.Text = "S1" : f.txtTitle.Text = "Monthly"
                        ' A new scheme creates the root item KEY1, whose text is the title.
                        Run(f, "btnNewProject_Click")
                        Assert.Equal("Monthly", f.tvwItem.Nodes("KEY1").Text)
                        f.tvwItem.SelectedNode = f.tvwItem.Nodes("KEY1")
                        f.txtItemName.Text = "Sales" : f.txtCube.Text = "SalesCube" : f.txtMeasures.Text = "[Measures].[Amount],[Measures].[Cost]"
                        ' An item added under the selected node gets the parent's key, "_" and a
                        ' running number: KEY1_1, then KEY1_2.
                        Run(f, "btnAddItem_Click")
                        f.tvwItem.SelectedNode = f.tvwItem.Nodes("KEY1")
                        Run(f, "btnAddItem_Click")
                        Assert.Equal({"KEY1_1", "KEY1_2"}, f.tvwItem.Nodes("KEY1").Nodes.Cast(Of TreeNode).Select(Function(n) n.Name).ToArray())
                        ' After the second add, the shared tvwItemNodeMouseClickName holds KEY1_2.
                        ' Rename and delete act on that key, so "Costs" is renamed and then
                        ' removed, and only Sales remains.
                        Assert.Equal("KEY1_2", tvwItemNodeMouseClickName)
                        f.txtItemName.Text = "Costs"
                        Run(f, "btnModiItem_Click")
                        Run(f, "btnDelItem_Click")
                        Assert.Equal("Sales", w.Value("select item_name from reportitem where node_key<>'KEY1'"))
                        ' Find searches the whole tree, and the selected KEY1_1 is the item the
                        ' dialog buttons below work on.
                        f.tvwItem.SelectedNode = f.tvwItem.Nodes.Find("KEY1_1", True)(0)

                        ' SQL item: tested, saved, opened again with its SQL, deleted
                        m.On(Of frmrpt_SQL)(
                            Sub(d)
                                d.txtSQL.Text = "select item_name as a from reportitem"
                                d.cboSQLType.Text = "任意表格"
                                Run(d, "btnTest_Click")
                                ' The test query reads every reportitem row, and at this point
                                ' there are exactly two: the root KEY1 and Sales.
                                Assert.Equal(2, CType(d.DataGridView1.DataSource, BindingSource).Count)
                                Run(d, "btnSave_Click")
                            End Sub)
                        Run(f, "btnSQL_Click")
                        ' The saved SQL takes the item's name as its title, 任意表格 is stored as
                        ' "manymea,table", and issql on the item becomes 1.
                        Assert.Equal("Sales|select item_name as a from reportitem|manymea,table|1", w.Value("select s.sqltitle+'|'+s.sqlstr+'|'+s.addtype+'|'+cast(i.issql as varchar) from reportsql s join reportitem i on i.node_key=s.sqlkey where s.sqlkey='KEY1_1'"))
                        ' This replaces the save action: reopening the dialog must load the SQL
                        ' that was just saved.
                        m.On(Of frmrpt_SQL)(Sub(d) Assert.Equal("select item_name as a from reportitem", d.txtSQL.Text))
                        Run(f, "btnSQL_Click")
                        ' Deleting the SQL removes its row and sets issql back to 0.
                        Run(f, "btnDelSQL_Click")
                        Assert.Equal("0/0", w.Value("select cast((select count(*) from reportsql) as varchar)+'/'+cast((select issql from reportitem where node_key='KEY1_1') as varchar)"))

                        ' MDX item: server, provider and cube come from the item; it has no test of its own
                        m.On(Of frmrpt_MDX)(
                            Sub(d)
                                ' The MDX dialog is filled in from Module1.servername, a fixed
                                ' provider and the item's cube.
                                Assert.Equal({Warehouse.Server, "MSOLAP.3", "SalesCube"}, {d.txtOlapServer.Text, d.txtProvider.Text, d.txtOlap.Text})
                                d.txtMDX.Text = "select [Measures].[Amount] on 0 from [SalesCube]"
                                Run(d, "btnSave_Click")
                            End Sub)
                        Run(f, "btnMDX_Click")
                        ' The item's cube name is stored as mdxolap, and ismdx becomes 1.
                        Assert.Equal("SalesCube|1", w.Value("select m.mdxolap+'|'+cast(i.ismdx as varchar) from reportmdx m join reportitem i on i.node_key=m.mdxkey"))
                        Run(f, "btnDelMDX_Click")
                        Assert.Equal("0", w.Value("select count(*) from reportmdx"))

                        ' measure condition over the item's measures
                        m.On(Of frmCondition)(
                            Sub(d)
                                ' The measure list is the item's comma-separated measures split
                                ' into its two names.
                                Assert.Equal(2, d.cboBasicMeacLeftValue.Items.Count)
                                d.cboBasicMeacLeftValue.Text = "[Measures].[Amount]" : d.cboBasicMeacSign.Text = ">" : d.txtBasicMeacRightValue.Text = "100"
                                Run(d, "btnBasicMeacAdd_Click")
                                Run(d, "btnBasicMeacSave_Click")
                            End Sub)
                        Run(f, "btnCondition_Click")
                        ' The filter is stored as left value, sign and right value with no spaces
                        ' between them.
                        Assert.Equal("[Measures].[Amount]>100", w.Value("select rtrim(meacfilter) from reportitem where node_key='KEY1_1'"))

                        ' link page: a page under powerbi_default\<folder>
                        m.On(Of frmrpt_link)(
                            Sub(d)
                                d.Dir1.Path = "C:\powerbi\powerbi_default\sales"
                                d.File1.FileName = "page.asp"
                                ' Double-clicking the file stores the path below powerbi_default
                                ' with forward slashes: \sales\page.asp becomes /sales/page.asp.
                                Run(d, "File1_MouseDoubleClick", d.File1, New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
                            End Sub)
                        Run(f, "btnLink_Click")
                        Assert.Equal("/sales/page.asp", w.Value("select itemlink from reportitem where node_key='KEY1_1'"))

                        ' custom parameters: the table is made with its default rows
                        m.On(Of frmUserPara)(Sub(d) Assert.Equal(3, CType(d.DataGridView1.DataSource, DataTable).Rows.Count))
                        Run(f, "btnUserPara_Click")
                        ' Only frm-prefixed entries are kept. They list every dialog opened, in
                        ' order, including the SQL dialog twice.
                        Assert.Equal("frmrpt_SQL,frmrpt_SQL,frmrpt_MDX,frmCondition,frmrpt_link,frmUserPara", String.Join(",", m.Seen.Where(Function(s) s.StartsWith("frm"))))
                    Finally
                        f.Close()
                    End Try
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub SchemeIsExportedToTextFilesAndImportedUnderANewName()
        Dim w = Login("p008imp")
        ' The OLAP database SalesDB and scheme S2 each get id 1 in the new warehouse, and the
        ' items below refer to both.
        w.Run("insert into t_olap(fname) values('SalesDB') insert into reportproject(pro_name,rpt_title) values('S2','Quarterly')")
        ' KEY1_2 is flagged for SQL but has no reportsql row, which tests how export treats a flag
        ' without a matching row.
        w.Run("insert into reportitem(item_name,node_key,pro_id) values('Quarterly','KEY1',1) insert into reportitem(item_name,node_key,pro_id,issql,ismdx,folapid) values('Stock','KEY1_1',1,1,1,1) insert into reportitem(item_name,node_key,pro_id,issql,ismdx,folapid) values('Bare','KEY1_2',1,1,0,1)")
        w.Run("insert into reportsql(sqltitle,sqlstr,connstr,addtype,sqlkey,pro_id) values('Stock','select 1','Data Source=x;User ID=sa','manymea,table','KEY1_1',1)")
        w.Run("insert into reportmdx(mdxtitle,mdxprovider,mdxkey,pro_id,mdxtxt,mdxolap) values('Stock','MSOLAP.3','KEY1_1',1,'select {} on 0 from [SalesCube]','SalesDB')")
        InFolder(
            Sub(dir)
                Dim f As New frmProject()
                Using m As New Modals()
                    f.Show()
                    Try
                        m.On(Of frmrpt_itemexport)(Sub(d) Run(d, "Button1_Click"))
                        Run(f, "btnExport_Click")
                        ' The export file is named "<scheme> <title>.txt" in the report folder,
                        ' and SQL rows go to a companion file ending in " rptsql.txt".
                        Dim main = IO.Path.Combine(dir, "C:\powerbi\report\S2 Quarterly.txt")
                        Dim lines = IO.File.ReadAllLines(main)
                        Assert.Equal("S2;Quarterly", lines(0))
                        ' the item line ends with its OLAP database's name, which the import resolves
                        Assert.Equal("Stock;KEY1_1;;;;;;1;;;;0;;;;1;1;SalesDB", lines(3))
                        ' KEY1_2 is flagged for SQL but has none: no line of its own, and KEY1_1's is not repeated
                        Assert.Equal({"Stock;select 1;Data Source=x|User ID=sa;manymea,table;KEY1_1;1"}, IO.File.ReadAllLines(main.Replace(".txt", " rptsql.txt")))

                        ' the first line names the scheme: imported under a new name beside S2
                        lines(0) = "S3;Quarterly"
                        ' Changing only the first line makes the import create scheme S3 from the
                        ' same items instead of touching S2.
                        IO.File.WriteAllLines(main, lines)
                        m.On(Of frmrpt_itemimport)(
                            Sub(d)
                                d.txtFolderAddress.Text = main
                                Run(d, "Button1_Click")
                            End Sub)
                        Run(f, "btnImport_Click")
                        Assert.Equal({"S2", "S3"}, f.cboProject.Items.Cast(Of String)().ToArray())
                        Assert.Equal("S3", f.cboProject.Text)
                        Assert.Equal("Stock", f.tvwItem.Nodes("KEY1").Nodes("KEY1_1").Text)
                        ' S3 has pro_id 2. Its KEY1_1 keeps both flags, folapid is resolved back
                        ' to 1 through the name SalesDB, and the SQL and MDX rows are copied.
                        Assert.Equal("1/1/1|select 1|select {} on 0 from [SalesCube]|SalesDB", w.Value("select cast(i.issql as varchar)+'/'+cast(i.ismdx as varchar)+'/'+cast(i.folapid as varchar)+'|'+s.sqlstr+'|'+x.mdxtxt+'|'+x.mdxolap from reportitem i join reportsql s on s.pro_id=i.pro_id join reportmdx x on x.pro_id=i.pro_id where i.pro_id=2 and i.node_key='KEY1_1'"))
                        ' deleting S2 leaves S3's rows
                        f.cboProject.Text = "S2"
                        Run(f, "btnDelProject_Click")
                        ' Deleting S2 removes its three items and its SQL and MDX rows, leaving
                        ' only S3's: 0 items for pro_id 1, 3 for pro_id 2, and one SQL and one MDX
                        ' row.
                        Assert.Equal("0/3/1/1", w.Value("select cast((select count(*) from reportitem where pro_id=1) as varchar)+'/'+cast((select count(*) from reportitem where pro_id=2) as varchar)+'/'+cast((select count(*) from reportsql) as varchar)+'/'+cast((select count(*) from reportmdx) as varchar)"))
                    Finally
                        f.Close()
                    End Try
                End Using
            End Sub)
    End Sub

    ' ------------------------------------------------------------------ 4. formats (frmrpt_format)

    <Fact>
    Public Sub FormatsAreReadAndSavedAndChartTypesSetAndThePreviewNeedsWord()
        Dim w = Login("p008fmt")
        ' Account A points at this warehouse. The format form lists accounts by acctname and reads
        ' its formats from the chosen one.
        w.Run("insert into multidatabase(acctname,dwname) values('A','" & w.Name & "')")
        InFolder(
            Sub(dir)
                Dim f As New frmrpt_format()
                Using m As New Modals()
                    f.Show()
                    Try
                        Assert.Equal("A", f.C_acctname.Items(0))
                        f.C_acctname.SelectedIndex = 0
                        ' The table setup handler is called with Button1 as its sender and loads
                        ' the first-row defaults 宋体, 常规 and 18.
                        Run(f, "btnTableSetup_Click", f.Button1, EventArgs.Empty)
                        Assert.Equal({"宋体", "常规", "18"}, {f.txtfont.Text, f.txtfontname.Text, f.txtfontsize.Text})
                        f.txtfont.Text = "黑体"
                        ' a colour from the palette: the pixel under the mouse
                        Run(f, "PictureBox1_MouseUp", f.picturebox1, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
                        Dim c = CType(f.picturebox1.Image, Drawing.Bitmap).GetPixel(0, 0)
                        ' Saving writes the font and the three colour parts into the
                        ' fontcolor_firstrow row.
                        Run(f, "Button19_Click")
                        Assert.Equal("黑体/" & c.R & "/" & c.G & "/" & c.B, w.Value("select font+'/'+cast(color1 as varchar)+'/'+cast(color2 as varchar)+'/'+cast(color3 as varchar) from reportformat where idname='fontcolor_firstrow'"))

                        For Each combo In {f.ImageCombo1, f.ImageCombo2, f.ImageCombo3, f.ImageCombo4}
                            ' Item 2 is chosen in all four chart combos. The chart save then
                            ' stores the line and pie choices shown by the two asserts below.
                            combo.SelectedItem = combo.ComboItems(2)
                        Next
                        Run(f, "btnChartType_Click")
                        Assert.Equal("xlLineStacked|63", w.Value("select fontname+'|'+fontsize from reportformat where idname='charttypeline'"))
                        Assert.Equal("三维饼图", w.Value("select font from reportformat where idname='charttypepie'"))

                        ' the preview: Word opens the sample report, the Word report component is missing
                        IO.File.WriteAllText(IO.Path.Combine(dir, "C:\powerbi\report\report.doc"), "")
                        ' Opening the preview throws instead of reporting, so any exception type
                        ' is accepted as long as its message names ActiveX.
                        Dim ex = Assert.ThrowsAny(Of Exception)(Sub() Run(f, "btnPreview_Click"))
                        Assert.Contains("ActiveX", ex.Message)
                    Finally
                        f.Close()
                    End Try
                End Using
            End Sub)
    End Sub

    ' ------------------------------------------------------------------ 5. rights (frmrpt_right)

    <Fact>
    Public Sub SchemesAreGrantedAndRevokedPerUser()
        Dim w = Login("p008right")
        w.Run("insert into t_user(username) values('u1')")
        w.Run("insert into reportproject(pro_name) values('S1') insert into reportproject(pro_name) values('S2')")
        Dim f As New frmrpt_right()
        Using m As New Modals()
            f.Show()
            Try
                Dim user = f.TreeView1.Nodes(0).Nodes(0)
                ' Selecting the user fills the two lists; listAll holds the schemes the user is
                ' not granted.
                Run(f, "TreeView1_AfterSelect", f.TreeView1, New TreeNodeMouseClickEventArgs(user, MouseButtons.Left, 1, 0, 0))
                f.listAll.SelectedIndex = 0
                Run(f, "btnAddRight_Click")
                ' Granting S1 stores the token ";u1;" in its rpt_right.
                Assert.Equal(";u1;", w.Value("select rpt_right from reportproject where pro_name='S1'"))
                f.listRight.SelectedIndex = 0
                Run(f, "btnDelRight_Click")
                Assert.Equal("0", w.Value("select count(*) from reportproject where rpt_right like '%;u1;%'"))
                ' 保存 grants every scheme listed as granted
                f.listRight.Items.AddRange({"S1", "S2"})
                f.btnSave.PerformClick()
                Assert.Equal("2", w.Value("select count(*) from reportproject where rpt_right like '%;u1;%'"))
            Finally
                f.Close()
            End Try
        End Using
    End Sub

    ' ------------------------------------------------------------------ 6. generation (frmReport)

    <Fact>
    Public Sub ReportGenerationOpensTheTemplateInWordAndStopsAtTheMissingWordReportComponent()
        Dim w = Login("p008gen")
        w.Run("insert into reportproject(pro_name,rpt_title,rpt_br) values('S1','Monthly','HQ')")
        InFolder(
            Sub(dir)
                ' An empty template file is enough for the generation to reach the point where it
                ' fails.
                IO.File.WriteAllText(IO.Path.Combine(dir, "C:\powerbi\report\report.doc"), "")
                Dim f As New frmReport()
                Using m As New Modals()
                    f.Show()
                    Try
                        ' The only scheme is preselected when the form opens.
                        Assert.Equal("S1", f.cboProject.Text)
                        Run(f, "btnReport_Click")
                        ' Unlike the format preview, generation reports the missing component in a
                        ' message box instead of throwing.
                        Assert.Contains("ActiveX", m.All)
                    Finally
                        f.Close()
                    End Try
                End Using
            End Sub)
    End Sub

    ' ------------------------------------------------------------------ both programs open them

    <Fact>
    Public Sub DesignerTreeAndSysadminMenusOpenTheSameForms()
        Dim w = Login("p008open")
        ' solution 1 (t_project) and its account, named after it as 008's addacct names it
        w.Run("insert into t_project(fname) values('P1') insert into multidatabase(acctname,dwname) values('P1','" & w.Name & "')")
        w.Run("insert into t_user(username,fprojid) values('admin',1) insert into menu(fmenuid,fmenuname,fprojid) values(1,'System',1)")
        ' 008, in solution 1: the tree's handlers open each form as a dialog; scheme S1 is made in frmProject
        Module1.projid = 1
        Dim main As New frmmain()
        Using m As New Modals()
            m.On(Of frmProject)(
                Sub(d)
                    d.cboProject.Text = "S1"
                    d.txtTitle.Text = "Monthly"
                    Run(d, "btnNewProject_Click")
                End Sub)
            ' Each SetUp handler opens its form as a dialog. Modals cancels every one except
            ' frmProject, whose action creates S1, and the expected list shows that each form was
            ' opened once, in handler order.
            For Each setup In {"SetUpuser", "SetUpmenu", "SetUpreport", "SetUpreportformat", "SetUpreportright", "SetUpreportgen"}
                Run(main, setup)
            Next
            Assert.Equal("fmodiuser,fmodimenu,frmProject,frmrpt_format,frmrpt_right,frmReport", m.All.Replace(vbLf, ","))
        End Using
        main.Dispose()
        Assert.Equal("1", w.Value("select fprojid from reportproject where pro_name='S1'"))

        ' 015: its menus show 008's forms on its warehouse login (defaultdw) and its account's solution
        Module1.conndw = Nothing
        Module1.projid = 0
        sysadmin.M_admin.destservername = Warehouse.Server
        sysadmin.M_admin.destusername = "sa"
        sysadmin.M_admin.destuserpass = "x"
        sysadmin.M_admin.defaultdw = w.Name
        Dim admin As New sysadmin.sysadminmain()
        Using m As New Modals()
            For Each item In {"mProject_Click", "mformat_Click", "mrpt_Right_Click", "mReport_Click", "m_modimenu_Click"}
                Run(admin, item)
            Next
            ' The sysadmin menus show the default form instances without a modal loop, so the test
            ' reads them through My.Forms and closes them itself.
            Dim forms = PowerBIDev.My.MyProject.Forms
            Try
                Assert.Contains("Initial Catalog=" & w.Name, Module1.conndw)
                Assert.Equal("S1", forms.frmProject.cboProject.Text)
                Assert.Equal("S1", forms.frmReport.cboProject.Text)
                ' The rights form lists S1 among the available schemes, found through the
                ' account's solution.
                Assert.Equal("S1", forms.frmrpt_right.listAll.Items(0))
                Assert.Equal("System", forms.fmodimenu.TreeView1.Nodes("1 ID").Text)
                Assert.True(forms.frmrpt_format.Visible)
            Finally
                For Each f As Form In {forms.frmProject, forms.frmReport, forms.frmrpt_right, forms.fmodimenu, forms.frmrpt_format}
                    f.Close()
                Next
            End Try
            ' and from its report login (account picker): connect, pick the account, open the designer
            Dim login As New sysadmin.frmlogin()
            login.Show()
            ' The connection test fills the account list. Index 0 is P1, whose solution holds S1.
            Run(login, "btnConnTest_Click")
            login.cboAcctName.SelectedIndex = 0
            login.btnProject.PerformClick()
            Dim designer = forms.frmProject
            Assert.Equal("S1", designer.cboProject.Text)
            login.Close()
            ' Closing the login also disposes the designer it opened.
            Assert.True(designer.IsDisposed)
        End Using
        admin.Dispose()
    End Sub
End Class
