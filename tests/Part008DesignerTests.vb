' 008_PowerBIDev (metadata designer): its start through fmLogin, the warehouse initialisation, the
' metadata tree, solutions and data sources, against the SQL Server stand-in (127.0.0.1).
Imports System.Reflection
Imports System.Windows.Forms
Imports PowerBIDev

Public Class Part008DesignerTests

    Shared Sub New()
        ' fmLogin fills its server box from this variable (Windows sets it; Linux has none).
        Environment.SetEnvironmentVariable("Logonserver", "\\" & Warehouse.Server)
    End Sub

    ' ------------------------------------------------------------------ helpers

    ''' <summary>A global of 008's Module1.</summary>
    Private Shared Function G(name As String) As Object
        ' Module1 members are shared, so the field is read by reflection with no instance. The
        ' type is found through frmmain's assembly.
        Return GetType(frmmain).Assembly.GetType("PowerBIDev.Module1").GetField(name).GetValue(Nothing)
    End Function

    ''' <summary>Answers modal forms while it lives: fmLogin is filled in and connected, every
    ''' other modal form (message boxes) gets Answer.</summary>
    Private Class Modals
        Implements IDisposable
        ''' <summary>
        ''' A WinForms timer ticks on the UI thread. A modal dialog runs its own message loop, so
        ''' Tick fires while the code under test is blocked in ShowDialog.
        ''' </summary>
        Private ReadOnly timer As New Timer With {.Interval = 50}
        Private ReadOnly database As String
        Public ReadOnly Seen As New List(Of String)
        ''' <summary>
        ''' The answer must be set before the modal form appears. It defaults to OK.
        ''' </summary>
        Public Answer As DialogResult = DialogResult.OK
        Public Sub New(Optional database As String = Nothing)
            Me.database = database
            AddHandler timer.Tick, AddressOf Tick
            timer.Start()
        End Sub
        Private Sub Tick(sender As Object, e As EventArgs)
            ' The list is copied first because closing forms changes OpenForms during the loop.
            ' Only visible modal forms are handled.
            For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                If Not f.Modal OrElse Not f.Visible Then Continue For
                If TypeOf f Is fmLogin Then
                    ' Stopping the timer keeps Tick from re-entering and filling fmLogin again
                    ' while its connect handler runs.
                    timer.Stop()
                    Ctl(Of TextBox)(f, "txt_DataBaseName").Text = database
                    Ctl(Of TextBox)(f, "txt_PWD").Text = "x"
                    ' Records the server box text so Start can check where the box was filled
                    ' from.
                    Seen.Add("fmLogin: " & Ctl(Of TextBox)(f, "txt_ServerName").Text)
                    Run(f, "btn_Connection_Click")
                    timer.Start()
                    Continue For
                End If
                ' The program's message forms keep their text in a private msgbox_text field.
                ' Forms without that field are logged by caption alone.
                Dim textField = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Seen.Add(f.Text & ": " & If(textField Is Nothing, "", CStr(textField.GetValue(f))))
                ' Setting DialogResult on a modal form closes it and makes ShowDialog return that
                ' value.
                f.DialogResult = Answer
            Next
        End Sub
        Public ReadOnly Property All As String
            Get
                Return String.Join(vbLf, Seen)
            End Get
        End Property
        ''' <summary>
        ''' After Dispose, modal forms are no longer answered. This is why every call that may show
        ''' one is wrapped in its own Modals.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            timer.Stop()
            timer.Dispose()
        End Sub
    End Class

    ''' <summary>The program's start: frmmain shown, its Load logs in through fmLogin.</summary>
    Private Shared Function Start(w As Warehouse) As frmmain
        Dim f As New frmmain()
        ' Show fires Load, which opens fmLogin modally. Modals fills in the warehouse name and
        ' connects.
        Using m As New Modals(w.Name)
            f.Show()
            ' The Logonserver variable was set to "\\" plus the server name. The exact match
            ' without the backslashes shows that fmLogin strips them.
            Assert.Contains("fmLogin: " & Warehouse.Server, m.All)
        End Using
        Return f
    End Function

    Private Shared Function Tree(f As frmmain) As TreeView
        Return Ctl(Of TreeView)(f, "tvwmenu")
    End Function

    Private Shared Function Find(f As frmmain, prefix As String) As TreeNode
        ' The search is depth-first in tree order, so the first match wins, and First throws when
        ' no node's text has the prefix.
        Return Flatten(Tree(f).Nodes).First(Function(n) n.Text.StartsWith(prefix))
    End Function

    Private Shared Function Flatten(nodes As TreeNodeCollection) As IEnumerable(Of TreeNode)
        Return nodes.Cast(Of TreeNode)().SelectMany(Function(n) {n}.Concat(Flatten(n.Nodes)))
    End Function

    ''' <summary>Clicks a tree node with the mouse (tvwmenu_MouseClick reads ids with getid).</summary>
    Private Shared Sub Click(f As frmmain, node As TreeNode, Optional button As MouseButtons = MouseButtons.Left)
        Part008TablesTests.Click(f, node, button)
    End Sub

    ''' <summary>Opens a node's context menu as a right click shows it; returns the texts of its items.</summary>
    Private Shared Function Menu(f As frmmain, node As TreeNode) As ContextMenuStrip
        Click(f, node, MouseButtons.Right)
        ' The right click selects the node first. Showing the strip then makes its items live for
        ' PerformClick.
        node.ContextMenuStrip.Show(Tree(f), node.Bounds.Location)
        Return node.ContextMenuStrip
    End Function

    ''' <summary>A warehouse with its first solution, as the initialise job leaves it.</summary>
    Private Shared Function WithSolution(f As frmmain) As TreeNode
        ' Modals answers any message the new-solution handler shows. The new node is then found by
        ' its text prefix.
        Using New Modals()
            Run(f, "menu新增解决方案_click")
        End Using
        Return Find(f, "解决方案：")
    End Function

    ' ------------------------------------------------------------------ 1. log in

    <Fact>
    Public Sub Start_LogsInAndShowsTheTree()
        Dim w As New Warehouse("pbidev")
        w.Run("insert into t_project(fname,fdesc,fcompany,findustryid) values('方案A','方案A','',1)")
        Dim f = Start(w)
        Try
            ' conndw is expected to name the chosen warehouse.
            Assert.Contains("Initial Catalog=" & w.Name, CStr(G("conndw")))
            Assert.Equal(w.Name, G("DataBaseName"))
            Assert.Equal("sql2005", G("sqlversion"))
            ' unregistered: every licence flag is off
            For Each flag In {"isdv", "isdvadv", "isdtsx", "isolap", "isdesktop", "isreports", "isreport"}
                Assert.False(CBool(G(flag)), flag)
            Next
            ' No design page is open right after login.
            Assert.Equal(0, Ctl(Of TabControl)(f, "TabControl1").TabPages.Count)
            Dim root = Tree(f).Nodes(0)
            Assert.Equal("解决方案", root.Text)
            Dim solution = root.Nodes(0)
            Assert.Equal("解决方案：方案A", solution.Text)
            ' Every solution shows these six folders, in this order.
            Assert.Equal({"共享元数据", "数据仓库元数据", "数据转换元数据", "OLAP数据库元数据", "OLAP桌面展示元数据", "智能报告元数据"},
                         solution.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToArray())
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Login_WrongDatabase_StaysOnTheLoginForm()
        ' The form is shown non-modally, so the fmLogin branch of Modals, which needs a modal
        ' form, leaves it alone and only the error box is answered.
        Dim login As New fmLogin()
        login.Show()
        Try
            Ctl(Of TextBox)(login, "txt_DataBaseName").Text = "pbidev_absent_db"
            Ctl(Of TextBox)(login, "txt_PWD").Text = "x"
            Using m As New Modals()
                Run(login, "btn_Connection_Click")
                Assert.Contains("错误", m.All)
            End Using
            ' DialogResult stays None, so the login form stays open after the failed connection.
            Assert.Equal(DialogResult.None, login.DialogResult)
        Finally
            login.Dispose()
        End Try
    End Sub

    ' ------------------------------------------------------------------ 2. initialise

    <Fact>
    Public Sub Initialise_FromTheLoginForm_CreatesTheWarehouse()
        ' working folder as the start script prepares it: CurDir() & "\init.sql" is "<name>\init.sql" above it
        Dim parent = IO.Path.Combine(IO.Path.GetTempPath(), "pbidev_" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Dim work = IO.Path.Combine(parent, "work")
        IO.Directory.CreateDirectory(work)
        For Each script In {"initdw.sql", "init.sql"}
            ' The combined name contains "work\" followed by the script name. On Linux that names
            ' a file in parent, which is the path that CurDir() & "\init.sql" resolves to from
            ' work.
            IO.File.Copy(Warehouse.SourceFile("008_PowerBIDev/src/" & script), IO.Path.Combine(parent, "work\" & script))
        Next
        Dim name = "pbidevinit_" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim saved = IO.Directory.GetCurrentDirectory()
        ' The current directory must be work while Button1_Click runs, because the job builds its
        ' paths from CurDir().
        IO.Directory.SetCurrentDirectory(work)
        Dim login As New fmLogin()
        login.Show()
        Try
            Ctl(Of TextBox)(login, "txt_DataBaseName").Text = name
            Ctl(Of TextBox)(login, "txt_PWD").Text = "x"
            Using m As New Modals()
                Run(login, "Button1_Click")
                ' the IIS virtual directory host is missing: its own message, and the job goes on
                Assert.Contains("未知错误", m.All)
                Assert.Contains("成功初始化", m.All)
            End Using
            Dim conn = Warehouse.OleDb(name)
            ' These checks cover the newly initialised warehouse: sqlversion set to sql2008, one
            ' project, the admin user and one connection with fsource 2.
            Assert.Equal("sql2008", dllpowerbidev2008.sqlexec.getsqlvalue("select fvalue from t_system where fkey='sqlversion'", conn, "string"))
            Assert.Equal("1", dllpowerbidev2008.sqlexec.getsqlvalue("select count(*) from t_project", conn, "string"))
            Assert.Equal("admin", dllpowerbidev2008.sqlexec.getsqlvalue("select username from t_user", conn, "string"))
            Assert.Equal("1", dllpowerbidev2008.sqlexec.getsqlvalue("select count(*) from t_connstr where fsource=2", conn, "string"))
            ' The file is written under work with its Windows path as a literal name.
            Assert.Equal("////" & Warehouse.Server & "/sa/x/" & name, IO.File.ReadAllText(IO.Path.Combine(work, "c:\powerbi\datasource.txt")).Trim())
        Finally
            login.Dispose()
            ' Restoring the directory in Finally keeps later tests from running in this folder.
            IO.Directory.SetCurrentDirectory(saved)
        End Try
    End Sub

    ' ------------------------------------------------------------------ 3. tree

    <Fact>
    Public Sub Tree_RefreshAndNameSwitch()
        Dim w As New Warehouse("pbidev")
        Dim f = Start(w)
        Try
            Dim solution = WithSolution(f)
            ' A tree node's Name holds its record id, which is used in the SQL below.
            Dim projid = solution.Name
            ' one click opens the clicked node's page, left or right after another node
            Dim pages = Ctl(Of TabControl)(f, "TabControl1")
            Click(f, solution)
            Assert.Equal("解决方案设计", pages.SelectedTab.Text)
            Click(f, Find(f, "数据源：dw connection"))
            Assert.Equal("数据源设计", pages.SelectedTab.Text)
            Click(f, Find(f, "数据转换元数据"), MouseButtons.Right)
            Assert.Equal("数据转换元数据", Tree(f).SelectedNode.Text)
            w.Run("insert into t_variables(fname,fdesc,fdatatype,fvalue,fprojid) values('v1','变量一','int','1'," & projid & ")")
            ' refresh the variable folder from its context menu
            Dim folder = Find(f, "数据转换元数据").Nodes("变量")
            Click(f, folder, MouseButtons.Right)
            ' The refresh reloads the right-clicked folder, so the variable inserted by SQL
            ' appears.
            Run(f, "menu刷新_click")
            Assert.Equal("变量：v1", Find(f, "数据转换元数据").Nodes("变量").Nodes(0).Text)
            ' descriptions instead of names
            Ctl(Of ToolStrip)(f, "ToolStrip1").Items.OfType(Of ToolStripComboBox)().First().SelectedIndex = 1
            Assert.Equal("变量：变量一", Find(f, "数据转换元数据").Nodes("变量").Nodes(0).Text)
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Tree_Drag_LinksDataSourcesVariablesAndViews()
        Dim w As New Warehouse("pbidev")
        Dim f = Start(w)
        Try
            Dim projid = WithSolution(f).Name
            w.Run("insert into t_variables(fname,fdesc,fdatatype,fvalue,fprojid) values('v1','v1','int','1'," & projid & ")")
            w.Run("insert into t_theme(fname,fdesc,ftype,fprojid,fisetl,fautogen,forder) values('包1','包1',1," & projid & ",0,0,1)")
            ' The tree is rebuilt so the rows inserted directly by SQL show up as nodes.
            Run(f, "refreshtvwmenu", New Object() {Nothing})
            ' Dropping a data source onto a package's data-source folder writes t_themeconnstr.
            ' Dropping a variable onto its variable folder writes t_themevars.
            Drop(f, Find(f, "数据源：dw connection"), Find(f, "Dts包：包1").Nodes("Dts包数据源"))
            Drop(f, Find(f, "变量：v1"), Find(f, "Dts包：包1").Nodes("Dts包变量"))
            Dim themeid = Find(f, "Dts包：包1").Name
            Assert.Equal("1", w.Value("select count(*) from t_themeconnstr where fthemeid=" & themeid))
            Assert.Equal("1", w.Value("select count(*) from t_themevars where fthemeid=" & themeid))
            Assert.Equal("Dts包变量：v1", Find(f, "Dts包变量：").Text)
            ' a data source view onto an OLAP database links the view and its data source
            Dim connid = Find(f, "数据源：dw connection").Name
            w.Run("insert into t_datasourceview(fname,fdesc,fconnid) values('视图1','视图1'," & connid & ")")
            w.Run("insert into t_olap(fname,fdesc,fserver,fversion,fprojid) values('olap1','olap1','127.0.0.1','MSOLAP.3'," & projid & ")")
            Run(f, "refreshtvwmenu", New Object() {Nothing})
            ' Dropping a view onto the OLAP database's view folder writes both t_olapdsv and a
            ' t_datasource row carrying the view's connection.
            Drop(f, Find(f, "数据源视图：视图1"), Find(f, "OLAP数据库：olap1").Nodes("数据源视图"))
            Dim olapid = Find(f, "OLAP数据库：olap1").Name
            Assert.Equal("1", w.Value("select count(*) from t_olapdsv where folapid=" & olapid))
            Assert.Equal(connid, w.Value("select fconnid from t_datasource where folapid=" & olapid))
            Assert.Equal("OLAP数据源：dw connection", Find(f, "OLAP数据源：").Text)
        Finally
            f.Dispose()
        End Try
    End Sub

    ''' <summary>The row of a property grid with this label.</summary>
    Private Shared Function GridItem(grid As PropertyGrid, label As String) As GridItem
        ' Climbs from the selected item to the root so the search covers the whole grid. First
        ' throws if no label matches.
        Dim root = grid.SelectedGridItem
        Do While root.Parent IsNot Nothing
            root = root.Parent
        Loop
        Dim all As Func(Of GridItem, IEnumerable(Of GridItem)) = Nothing
        ' The lambda is assigned after its declaration so it can call itself.
        all = Function(i) {i}.Concat(i.GridItems.Cast(Of GridItem)().SelectMany(all))
        Return all(root).First(Function(i) i.Label = label)
    End Function

    ''' <summary>A drag of one tree node onto another, as the mouse ends it over the target.</summary>
    Private Shared Sub Drop(f As frmmain, dragged As TreeNode, target As TreeNode)
        ' The dragged node is selected first, and the private dragitem is set so the handler sees
        ' the drag as started.
        Click(f, dragged)
        Dim data As New DataObject()
        data.SetData(DataFormats.Text, dragged)
        f.GetType().GetField("dragitem", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, data)
        target.EnsureVisible()
        ' DragEventArgs takes screen coordinates. Adding 2 puts the point inside the target's
        ' bounds, which EnsureVisible has made valid.
        Dim p = Tree(f).PointToScreen(New Drawing.Point(target.Bounds.X + 2, target.Bounds.Y + 2))
        Using New Modals()
            Run(f, "tvwmenu_DragDrop", Tree(f), New DragEventArgs(data, 0, p.X, p.Y, DragDropEffects.Move, DragDropEffects.Move))
        End Using
    End Sub

    ' ------------------------------------------------------------------ 4. solutions

    <Fact>
    Public Sub Solution_CreateEditDelete()
        Dim w As New Warehouse("pbidev")
        Dim f = Start(w)
        Try
            Dim solution = WithSolution(f)
            ' Creating a solution also writes a t_user row tied to it.
            Assert.Equal("1", w.Value("select count(*) from t_user where fprojid=" & solution.Name))
            ' unregistered: only one solution
            Using m As New Modals()
                ' While unregistered, a second solution is refused and the project count stays 1.
                Run(f, "menu新增解决方案_click")
                Assert.Contains("请购买软件后使用", m.All)
            End Using
            Assert.Equal("1", w.Value("select count(*) from t_project"))
            ' edit in the property grid
            Click(f, solution)
            Dim props = Field(f, "my解决方案属性")
            props.GetType().GetProperty("说明").SetValue(props, "第一方案")
            Dim grid = Ctl(Of PropertyGrid)(f, "PropertyGrid13")
            ' The property has already been set on the object the grid shows. Raising the event by
            ' hand with an old value of 新方案 checks that the handler saves the current value, 第一方案.
            Run(f, "PropertyGrid13_PropertyValueChanged", grid, New PropertyValueChangedEventArgs(GridItem(grid, "说明"), "新方案"))
            Assert.Equal("第一方案", w.Value("select fdesc from t_project"))
            ' delete with its cascade
            Click(f, Find(f, "解决方案："), MouseButtons.Right)
            Using New Modals()
                Run(f, "menu删除解决方案_click")
            End Using
            Assert.Equal("0", w.Value("select count(*) from t_project"))
            Assert.Equal("0", w.Value("select count(*) from t_connstr"))
            Assert.Equal("0", w.Value("select count(*) from t_user"))
        Finally
            f.Dispose()
        End Try
    End Sub

    ' ------------------------------------------------------------------ 5. data sources

    <Fact>
    Public Sub DataSource_AddEditTestDelete()
        Dim w As New Warehouse("pbidev")
        Dim f = Start(w)
        Try
            WithSolution(f)
            ' the 共享数据源 menu: its items, and 新增数据源 from it
            Dim dsmenu = Menu(f, Find(f, "共享数据源"))
            ' The menu has seven items, in this order.
            Assert.Equal({"新增数据源", "删除数据源", "初始化时间表", "新增数据源视图", "删除数据源视图", "查询构建器", "刷新"}, dsmenu.Items.Cast(Of ToolStripItem).Select(Function(i) i.Text).ToArray())
            ' 新增数据源 prepares the property object, which is then filled in and saved from the
            ' toolbar.
            dsmenu.Items(0).PerformClick()
            dsmenu.Close()
            Dim props = Field(f, "myOLAP数据源属性")
            props.GetType().GetProperty("数据源名称").SetValue(props, "src1")
            props.GetType().GetProperty("连接串").SetValue(props, Warehouse.OleDb(w.Name))
            Using New Modals()
                Run(f, "ToolBarDataSourceDesign_Click")
            End Using
            ' A data source added this way gets fsource 1.
            Assert.Equal("1", w.Value("select count(*) from t_connstr where fname='src1' and fsource=1"))
            ' edit it from its tree node
            Click(f, Find(f, "数据源：src1"))
            ' Clicking the node loads its record into the same property object.
            Assert.Equal("src1", props.GetType().GetProperty("数据源名称").GetValue(props))
            props.GetType().GetProperty("说明").SetValue(props, "来源一")
            Using New Modals()
                Run(f, "ToolBarDataSourceDesign_Click")
            End Using
            Assert.Equal("来源一", w.Value("select fdesc from t_connstr where fname='src1'"))
            ' test the connection
            Using m As New Modals()
                Run(f, "ToolBar_ConnTest_Click")
                Assert.Contains("成功", m.All)
            End Using
            ' delete it from its 共享数据源 menu (the preset warehouse connection stays)
            Dim dsmenu2 = Menu(f, Find(f, "共享数据源").Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "数据源：src1"))
            Using New Modals()
                ' Item 1 is 删除数据源. The total count of 1 afterwards is the preset row.
                dsmenu2.Items(1).PerformClick()
            End Using
            dsmenu2.Close()
            Assert.Equal("0", w.Value("select count(*) from t_connstr where fname='src1'"))
            Assert.Equal("1", w.Value("select count(*) from t_connstr"))
        Finally
            f.Dispose()
        End Try
    End Sub
End Class
