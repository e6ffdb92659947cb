' 011_ReportDefinition (report-server console): the console's catalog jobs, from the login form
' `load` on, against the SQL Server stand-in (127.0.0.1) and the report server stand-in
' (http://127.0.0.1:8085/ReportServer/).
Imports System.Reflection
Imports System.Windows.Forms
Imports public_rpt
Imports public_rpt.ReportService2005
Imports ReportDefinition

Public Class Part011Tests
    ''' <summary>
    ''' The SOAP proxy's address is expected to be Url plus "ReportService2005.asmx", giving
    ''' ".../ReportServer/ReportService2005.asmx". A reopened console's connstr is compared to Url
    ''' verbatim, trailing slash included.
    ''' </summary>
    Private Const Url As String = "http://127.0.0.1:8085/ReportServer/"

    ' ------------------------------------------------------------------ helpers

    ''' <summary>Answers modal forms while it lives: `special` may handle a form (return True),
    ''' every other modal form (message boxes) gets OK.</summary>
    Private Class Modals
        Implements IDisposable
        ''' <summary>
        ''' A Windows Forms Timer ticks through the UI thread's message loop. It therefore fires
        ''' while a dialog's ShowDialog loop is pumping messages, which lets it answer a dialog the
        ''' test code is blocked on.
        ''' </summary>
        Private ReadOnly timer As New Timer With {.Interval = 50}
        ''' <summary>
        ''' When this hook returns True, it has dealt with the form itself. When it is absent or
        ''' returns False, Tick closes the form with OK.
        ''' </summary>
        Private ReadOnly special As Func(Of Form, Boolean)
        ''' <summary>
        ''' Each entry is "Title: text". The text part is empty for forms that have no msgbox_text
        ''' field.
        ''' </summary>
        Public ReadOnly Seen As New List(Of String)
        Public Sub New(Optional special As Func(Of Form, Boolean) = Nothing)
            Me.special = special
            AddHandler timer.Tick, AddressOf Tick
            timer.Start()
        End Sub
        Private Sub Tick(sender As Object, e As EventArgs)
            ' The list is snapshotted because setting DialogResult closes forms, which would
            ' change OpenForms during the loop.
            For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                ' Forms opened with Show, such as the console or the login form, are never
                ' answered. Only visible modal dialogs are.
                If Not f.Modal OrElse Not f.Visible Then Continue For
                ' The message text is read from the dialog's private field by reflection, because
                ' a message box form exposes only its title publicly.
                Dim textField = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Seen.Add(f.Text & ": " & If(textField Is Nothing, "", CStr(textField.GetValue(f))))
                ' OrElse calls the hook only when one was given. Setting DialogResult on a modal
                ' form ends its ShowDialog.
                If special Is Nothing OrElse Not special(f) Then f.DialogResult = DialogResult.OK
            Next
        End Sub
        Public ReadOnly Property All As String
            Get
                ' The entries are joined with vbLf so tests can split them again, as the create
                ' test does when it counts three "操作成功" lines.
                Return String.Join(vbLf, Seen)
            End Get
        End Property
        Public Sub Dispose() Implements IDisposable.Dispose
            ' The timer is stopped first so that no tick answers dialogs once the Using block has
            ' ended.
            timer.Stop()
            timer.Dispose()
        End Sub
    End Class

    ''' <summary>Logs in through `load` (连接) to a fresh warehouse; the console it opens is
    ''' closed again, and the connection it set up (PowerbiRptModify.conndw, proxies) stays.</summary>
    Private Shared Function Login(w As Warehouse) As load
        Dim f As New load()
        f.Show()
        ' Only the warehouse name and a password are entered. The server fields keep the defaults
        ' that LoginConnectsToThisMachineAndReconnects checks.
        Ctl(Of TextBox)(f, "tbdwname").Text = w.Name
        Ctl(Of TextBox)(f, "tbpassword").Text = "x"
        Dim console As reportdesign = Nothing
        ' Button1_Click shows the console modally and blocks. The hook records it and returns
        ' False, so Tick closes it with OK and the click handler can return.
        Using New Modals(Function(m)
                             If TypeOf m Is reportdesign Then console = m
                             Return False
                         End Function)
            Run(f, "Button1_Click")
        End Using
        ' This fails if no console was shown, for example when the login ended in a message box
        ' instead.
        Assert.NotNull(console)
        ' Only the captured console is disposed. The login form is returned still shown, and the
        ' caller disposes it.
        console.Dispose()
        Return f
    End Function

    ''' <summary>The console as 连接 opens it, shown (its Load builds the proxies and the tree).</summary>
    Private Shared Function OpenConsole(w As Warehouse) As reportdesign
        ' The login is kept only for the shared PowerbiRptModify connection and proxies it sets
        ' up. Its form is thrown away at once.
        Login(w).Dispose()
        ' This console is built directly and shown modeless, so tests can call its handlers while
        ' it stays open.
        Dim c As New reportdesign(Url)
        Using d As New Modals()
            c.Show()
            Application.DoEvents()
            ' An empty All means no dialog, such as an error box, was recorded while the console
            ' was being shown.
            Assert.Equal("", d.All)
        End Using
        Return c
    End Function

    Private Shared Function Node(c As reportdesign, path As String) As TreeNode
        ' Find matches node keys across the whole tree. Nodes are therefore looked up by full
        ' catalog path, such as "/browse_1a2b3c/r1", and Nothing stands for "not in the tree".
        Dim found = c.catalogTreeView.Nodes.Find(path, True)
        Return If(found.Length = 0, Nothing, found(0))
    End Function

    Private Shared Sub SelectNode(c As reportdesign, path As String)
        ' The selection is set first because the click handler is called with Nothing for sender
        ' and args, so it can only act on SelectedNode.
        c.catalogTreeView.SelectedNode = Node(c, path)
        Run(c, "catalogTreeView_MouseClick", Nothing, Nothing)
    End Sub

    Private Shared Function Rdl() As Byte()
        Dim ms As New IO.MemoryStream()
        ' An empty RdlObjectModel Report is serialized into minimal RDL bytes. Every report that
        ' tests create or upload uses these bytes.
        Call New Microsoft.ReportingServices.RdlObjectModel.Serialization.RdlSerializer().Serialize(ms, New Microsoft.ReportingServices.RdlObjectModel.Report())
        Return ms.ToArray()
    End Function

    ''' <summary>A folder of its own on the server with one report in it.</summary>
    Private Shared Function Seed(prefix As String) As String
        ' Six hex characters of a GUID keep folders from different tests and runs apart, for
        ' example "browse_3f9a1c" under the root.
        Dim folder = prefix & "_" & Guid.NewGuid().ToString("N").Substring(0, 6)
        ' This relies on the proxy that Login set up, so Seed may only run after OpenConsole.
        Dim rs = PowerbiRptModify.public_rs2005
        rs.CreateFolder(folder, "/", Nothing)
        rs.CreateReport("r1", "/" & folder, False, Rdl(), Nothing)
        ' The path is returned with a leading slash, which is the form both ListChildren and the
        ' tree keys use.
        Return "/" & folder
    End Function

    Private Shared Function Names(folder As String) As List(Of String)
        ' The listing is not recursive, so items inside subfolders never appear in it.
        Return PowerbiRptModify.public_rs2005.ListChildren(folder, False).Select(Function(i) i.Name).ToList()
    End Function

    Private Shared Function TabControl(c As reportdesign) As TabControl
        Return Ctl(Of TabControl)(c, "TabControl2")
    End Function

    ' ------------------------------------------------------------------ jobs

    <Fact>
    Public Sub LoginConnectsToThisMachineAndReconnects()
        Dim w As New Warehouse("t011", False)
        Dim f As New load()
        f.Show()
        ' A freshly shown login form defaults both server fields to the local address before any
        ' input.
        Assert.Equal("127.0.0.1", Ctl(Of TextBox)(f, "dwservername").Text)
        Assert.Equal("127.0.0.1", Ctl(Of TextBox)(f, "rpservername").Text)
        f.Dispose()

        Login(w).Dispose()
        ' After login, the shared warehouse connection string names the chosen warehouse.
        Assert.Contains("Initial Catalog=" & w.Name, PowerbiRptModify.conndw)
        Assert.Equal(Url & "ReportService2005.asmx", PowerbiRptModify.public_rs2005.Url)

        ' Reconnect from the console: the login form opens again and 连接 opens a new console.
        Dim c = OpenConsole(w)
        Dim reopened As reportdesign = Nothing
        ' The reconnect handler shows the login form as a dialog. The hook fills the name and runs
        ' the login click itself, then returns True so Tick does not also close the form with OK.
        Using New Modals(Function(m)
                             If TypeOf m Is load Then
                                 Ctl(Of TextBox)(m, "tbdwname").Text = w.Name
                                 Run(m, "Button1_Click")
                                 Return True
                             End If
                             Return False
                         End Function)
            Run(c, "重新连接ToolStripMenuItem_Click")
        End Using
        ' The new console is taken to be the visible reportdesign that is not c.
        reopened = Application.OpenForms.OfType(Of reportdesign)().FirstOrDefault(Function(x) x IsNot c AndAlso x.Visible)
        Assert.NotNull(reopened)
        Assert.Equal(Url, reopened.connstr)
        ' The root node's text shows that the new console built its tree.
        Assert.Equal("主文件夹", reopened.catalogTreeView.Nodes(0).Text)
        reopened.Dispose()
        c.Dispose()
    End Sub

    <Fact>
    Public Sub BrowsesTheCatalogAndRefreshes()
        Dim w As New Warehouse("t011", False)
        Dim c = OpenConsole(w)
        Dim folder = Seed("browse")
        ' A refresh is needed because the console built its tree before Seed created the folder.
        Run(c, "刷新ToolStripMenuItem_Click")
        Assert.Equal("主文件夹", c.catalogTreeView.Nodes(0).Text)
        ' The image index shows the item type: 0 is a folder, 1 is a report, and 3 is a data
        ' source, as later tests check.
        Assert.Equal(0, Node(c, folder).ImageIndex)
        Assert.Equal(1, Node(c, folder & "/r1").ImageIndex)

        PowerbiRptModify.public_rs2005.CreateFolder("sub", folder, Nothing)
        ' The tree does not follow the server on its own; the new folder appears only after the
        ' next refresh.
        Assert.Null(Node(c, folder & "/sub"))
        Run(c, "刷新ToolStripMenuItem_Click")
        Assert.NotNull(Node(c, folder & "/sub"))
        c.Dispose()
    End Sub

    <Fact>
    Public Sub DownloadsDeletesShowsPropertiesAndMoves()
        Dim w As New Warehouse("t011", False)
        Dim c = OpenConsole(w)
        Dim folder = Seed("items")
        PowerbiRptModify.public_rs2005.CreateFolder("target", folder, Nothing)
        PowerbiRptModify.public_rs2005.CreateReport("r2", folder, False, Rdl(), Nothing)
        Run(c, "刷新ToolStripMenuItem_Click")

        ' 下载: the save dialog is answered with a file name.
        SelectNode(c, folder & "/r1")
        Dim saved = IO.Path.Combine(IO.Path.GetTempPath(), "t011_" & Guid.NewGuid().ToString("N") & ".rdl")
        Using d As New Modals(Function(m)
                                  ' The console's private save dialog field is read through
                                  ' reflection. While that field is Nothing, or for the dialog
                                  ' titled "温馨提示", the hook returns False so Tick closes the form
                                  ' with OK.
                                  Dim dlg = CType(GetType(reportdesign).GetField("_saveReportDialog", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(c), SaveFileDialog)
                                  If dlg Is Nothing OrElse m.Text.Contains("温馨提示") Then Return False
                                  ' Mono's file dialog: type the name and press its Save button.
                                  Dim field = Function(n As String) GetType(FileDialog).GetField(n, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dlg)
                                  ' The file name is typed into the dialog's private combo box,
                                  ' and its private Save button is clicked, because a
                                  ' SaveFileDialog cannot be filled in from outside.
                                  CType(field("fileNameComboBox"), ComboBox).Text = saved
                                  CType(field("openSaveButton"), Button).PerformClick()
                                  Return True
                              End Function)
            Run(c, "下载ToolStripMenuItem_Click")
            Assert.Contains("成功下载", d.All)
        End Using
        ' The saved file must equal the first element that LoadReportDefinition returns through
        ' the 2010 proxy for the same path.
        Assert.Equal(PowerbiRptModify.LoadReportDefinition(PowerbiRptModify.public_rs2010, Nothing, folder & "/r1")(0), IO.File.ReadAllText(saved))
        Assert.Contains("<Report", IO.File.ReadAllText(saved))
        IO.File.Delete(saved)
        ' 查看属性: a tab listing the item's properties.
        Run(c, "查看属性ToolStripMenuItem_Click")
        ' A properties page is identified by its Tag, which is "查看属性" followed by the item path.
        Dim page = TabControl(c).SelectedTab
        Assert.Equal("查看属性" & folder & "/r1", page.Tag)
        Dim list = Ctl(Of ListView)(page, "ListView1")
        Assert.Contains(list.Items.Cast(Of ListViewItem)(), Function(i) i.Text = "Name" AndAlso i.SubItems(1).Text = "r1")

        ' 删除
        SelectNode(c, folder & "/r2")
        Using d As New Modals()
            Run(c, "del_Click")
            Assert.Contains("成功删除", d.All)
        End Using
        ' Deletion removes both the server item and its tree node, with no refresh in between.
        Assert.DoesNotContain("r2", Names(folder))
        Assert.Null(Node(c, folder & "/r2"))

        ' 移动: the folder picker answers with the target folder.
        SelectNode(c, folder & "/r1")
        Using d As New Modals(Function(m)
                                  If TypeOf m Is selectactionreport Then
                                      ' The target is set straight on the picker's reportpath, and
                                      ' the picker is closed with OK, so its own UI is skipped.
                                      CType(m, selectactionreport).reportpath = folder & "/target"
                                      m.DialogResult = DialogResult.OK
                                      Return True
                                  End If
                                  Return False
                              End Function)
            Run(c, "移动ToolStripMenuItem_Click")
            Assert.Contains("操作成功", d.All)
        End Using
        Assert.DoesNotContain("r1", Names(folder))
        Assert.Contains("r1", Names(folder & "/target"))
        ' After the move, the node is found under the target folder's path.
        Assert.NotNull(Node(c, folder & "/target/r1"))
        c.Dispose()
    End Sub

    <Fact>
    Public Sub CreatesTheMetadataDataSourcesFromTConnstr()
        Dim w As New Warehouse("t011", False)
        ' The same sa/x credentials are used both for inserting rows and as the connection string
        ' stored in t_connstr.
        Dim conn = "Data Source=127.0.0.1;Initial Catalog=" & w.Name & ";User ID=sa;Password=x"
        ' t_connstr as initdw.sql makes it.
        w.Run("create table t_connstr (fid int identity(1,1) not null primary key, fname nvarchar(255) not null default '', fdesc nvarchar(500) not null default '', fconnstr nvarchar(2000) not null default '', ftype nvarchar(50) not null default '1', fsource int null default 0, fprojid int not null default 0)")
        Using cn As New SqlClient.SqlConnection(conn)
            cn.Open()
            ' Three rows are inserted with ftype "1", "2" and "9". Only "dwsql" and "cube" become
            ' data sources, so the type "9" row yields none.
            For Each row In {New String() {"dwsql", "1", conn}, New String() {"cube", "2", "Provider=MSOLAP;Data Source=127.0.0.1;Initial Catalog=olap;User ID=sa;Password=x"}, New String() {"other", "9", conn}}
                Dim cmd As New SqlClient.SqlCommand("insert into t_connstr (fname, fdesc, fconnstr, ftype) values (@n, @d, @c, @t)", cn)
                cmd.Parameters.AddWithValue("@n", row(0))
                cmd.Parameters.AddWithValue("@d", "desc " & row(0))
                cmd.Parameters.AddWithValue("@c", row(2))
                cmd.Parameters.AddWithValue("@t", row(1))
                cmd.ExecuteNonQuery()
            Next
        End Using
        Dim c = OpenConsole(w)
        ' Twice: the second run finds the folder and (answered OK) replaces it.
        For i = 1 To 2
            Using d As New Modals()
                Run(c, "ToolStripButton1_Click")
            End Using
        Next
        ' The names are sorted so the check does not depend on listing order.
        Assert.Equal({"cube", "dwsql"}, Names("/元数据数据源").OrderBy(Function(x) x).ToArray())
        Dim def = PowerbiRptModify.public_rs2005.GetDataSourceContents("/元数据数据源/dwsql")
        ' ftype "1" gives a SQL extension with user name sa, and ftype "2" gives OLEDB-MD.
        Assert.Equal("SQL", def.Extension)
        Assert.Equal("sa", def.UserName)
        Assert.Equal("OLEDB-MD", PowerbiRptModify.public_rs2005.GetDataSourceContents("/元数据数据源/cube").Extension)
        Assert.Equal(3, Node(c, "/元数据数据源/dwsql").ImageIndex)
        ' The dwsql data source path is recorded in the shared public_metadatapath.
        Assert.Contains("/元数据数据源/dwsql", PowerbiRptModify.public_metadatapath)
        c.Dispose()
    End Sub

    <Fact>
    Public Sub CreatesEditsRenamesAndUploads()
        Dim w As New Warehouse("t011", False)
        Dim c = OpenConsole(w)
        Dim folder = Seed("create")
        Run(c, "刷新ToolStripMenuItem_Click")

        ' 新建 on the folder: a folder, a report and a shared data source.
        SelectNode(c, folder)
        ' This opens a createfolder page in the selected tab. savedata is called directly instead
        ' of through the page's buttons.
        Run(c, "create_Click")
        Dim cf = CType(TabControl(c).SelectedTab.Controls(0), createfolder)
        Using d As New Modals()
            ' The sheet type follows the checked radio button: AddFile by default, then AddReport,
            ' then AddSharedDatasource after each switch.
            CType(cf.sheet, AddFile).名称 = "f1"
            CType(cf.sheet, AddFile).说明 = "first"
            cf.savedata()
            Ctl(Of RadioButton)(cf, "newreport").Checked = True
            CType(cf.sheet, AddReport).名称 = "rnew"
            cf.savedata()
            Ctl(Of RadioButton)(cf, "newdatasource").Checked = True
            Dim ds = CType(cf.sheet, AddSharedDatasource)
            ds.数据源名称 = "ds1"
            ds.连接字符串 = "Data Source=127.0.0.1;Initial Catalog=" & w.Name & ";User ID=sa;Password=x"
            cf.savedata()
            ' Each of the three saves must show exactly one success message.
            Assert.Equal(3, d.All.Split(CChar(vbLf)).Count(Function(s) s.Contains("操作成功")))
        End Using
        Assert.Contains("f1", Names(folder))
        Assert.Contains("rnew", Names(folder))
        Assert.Equal("SQL", PowerbiRptModify.public_rs2005.GetDataSourceContents(folder & "/ds1").Extension)
        Assert.Equal(0, Node(c, folder & "/f1").ImageIndex)
        Assert.Equal(1, Node(c, folder & "/rnew").ImageIndex)
        Assert.Equal(3, Node(c, folder & "/ds1").ImageIndex)

        ' Double-click a folder: edit its name and description.
        SelectNode(c, folder & "/f1")
        ' The double-click handler, called with Nothing args, opens an edit page for the selected
        ' node.
        Run(c, "catalogTreeView_NodeMouseDoubleClick", Nothing, Nothing)
        Application.DoEvents()
        cf = CType(TabControl(c).SelectedTab.Controls(0), createfolder)
        ' The edit page is prefilled with the description that was saved earlier.
        Assert.Equal("first", CType(cf.sheet, AddFile).说明)
        Using New Modals()
            CType(cf.sheet, AddFile).名称 = "f2"
            CType(cf.sheet, AddFile).说明 = "second"
            cf.savedata()
        End Using
        Assert.Contains("f2", Names(folder))
        ' The new description is read back from the server's "Description" property.
        Assert.Equal("second", PowerbiRptModify.public_rs2005.GetProperties(folder & "/f2", Nothing).First(Function(p) p.Name = "Description").Value)
        Assert.NotNull(Node(c, folder & "/f2"))

        ' Double-click a data source: edit its connection.
        SelectNode(c, folder & "/ds1")
        Run(c, "catalogTreeView_NodeMouseDoubleClick", Nothing, Nothing)
        Application.DoEvents()
        cf = CType(TabControl(c).SelectedTab.Controls(0), createfolder)
        Dim sheet = CType(cf.sheet, AddSharedDatasource)
        Assert.Equal("ds1", sheet.数据源名称)
        Using New Modals()
            ' Changing the connection type to Analysis Services turns the extension into OLEDB-MD.
            sheet.连接类型 = "Microsoft Analysis Services"
            sheet.连接字符串 = "Data Source=127.0.0.1;Initial Catalog=olap"
            cf.savedata()
        End Using
        Dim def = PowerbiRptModify.public_rs2005.GetDataSourceContents(folder & "/ds1")
        Assert.Equal("OLEDB-MD", def.Extension)
        Assert.Equal("Data Source=127.0.0.1;Initial Catalog=olap", def.ConnectString)

        ' 重命名
        SelectNode(c, folder & "/rnew")
        Run(c, "rename_Click")
        ' Renaming uses a rp_rename page, whose sheet carries both the name and the description.
        Dim rn = CType(TabControl(c).SelectedTab.Controls(0), rp_rename)
        Using New Modals()
            rn.sheet.名称 = "renamed"
            rn.sheet.说明 = "about"
            rn.savedata()
        End Using
        Assert.Contains("renamed", Names(folder))
        Assert.DoesNotContain("rnew", Names(folder))
        Assert.NotNull(Node(c, folder & "/renamed"))

        ' 上传: one file, then a folder with a subfolder.
        Dim local = IO.Path.Combine(IO.Path.GetTempPath(), "t011_" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(IO.Path.Combine(local, "sub"))
        IO.File.WriteAllBytes(IO.Path.Combine(local, "up1.rdl"), Rdl())
        IO.File.WriteAllBytes(IO.Path.Combine(local, "sub", "up2.rdl"), Rdl())
        SelectNode(c, folder)
        Run(c, "updown_Click")
        Dim up = CType(TabControl(c).SelectedTab.Controls(0), rp_publish)
        Using New Modals()
            ' In single-file mode, 选定文件夹 holds the path of the one file to upload.
            up.sheet.选定文件夹 = IO.Path.Combine(local, "up1.rdl")
            up.savedata()
            Assert.Contains("上传成功", up.results(0))
            up.sheet.上传类型 = "批量"
            up.sheet.选定文件夹 = local
            up.sheet.包含子文件夹 = True
            up.savedata()
            ' Two results after the earlier single upload show that each savedata starts a new
            ' result list. up1.rdl is uploaded again, and that upload succeeds too.
            Assert.Equal(2, up.results.Count)
            Assert.All(up.results, Sub(r) Assert.Contains("上传成功", r))
        End Using
        Assert.Contains("up1", Names(folder))
        ' up2 from the local subfolder is listed directly in the target folder, not in a "sub"
        ' folder.
        Assert.Contains("up2", Names(folder))
        Assert.Equal(1, Node(c, folder & "/up2").ImageIndex)
        IO.Directory.Delete(local, True)
        c.Dispose()
    End Sub

    <Fact>
    Public Sub PreviewOpensTheReportServerPageOfTheReport()
        Dim w As New Warehouse("t011", False)
        Dim c = OpenConsole(w)
        Dim folder = Seed("view")
        Run(c, "刷新ToolStripMenuItem_Click")
        SelectNode(c, folder & "/r1")
        ' The console opens a browser window on the report server's page of the report. Mono's
        ' browser control has no engine here and the stand-in renders no reports: the page's
        ' address is what the console decides.
        Dim before = Application.OpenForms.OfType(Of browseIE)().ToList()
        Run(c, "browse_Click")
        Dim b = Application.OpenForms.OfType(Of browseIE)().Except(before).Single()
        ' The server root is used without its trailing slash, followed by "?" and the item path
        ' with each slash written as %2f. For example, "/view_1a2b3c" gives
        ' "...ReportServer?%2fview_1a2b3c%2fr1".
        Assert.Equal("http://127.0.0.1:8085/ReportServer?%2f" & folder.Substring(1) & "%2fr1", b.url)
        b.Dispose()
        c.Dispose()
    End Sub
End Class
