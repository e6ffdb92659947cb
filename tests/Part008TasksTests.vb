' 008_PowerBIDev (metadata designer): the ETL package (theme) and task jobs from the program's start
' (packages, SQL / script / data-flow tasks on the SQL任务设计 page, .dtsx generate / execute /
' import through 003 and the Integration Services stand-in), against the SQL Server stand-in.
Imports System.Windows.Forms
Imports PowerBIDev
Imports D = Tests.Part008TablesTests

''' <summary>
''' UI tests for the ETL package tree and its tasks: each test builds a fresh "pb8dts" warehouse,
''' drives frmmain through its private menu and toolbar handlers, and checks the rows written to the
''' t_theme, t_task, t_taskvar, t_themevars and t_themeconnstr tables.
''' </summary>
Public Class Part008TasksTests

    Shared Sub New()
        ' The shared constructor runs once, before any test in the class, so the variable already
        ' holds the Warehouse server name, prefixed with two backslashes, when frmmain starts.
        Environment.SetEnvironmentVariable("Logonserver", "\\" & Warehouse.Server)
    End Sub

    ''' <summary>
    ''' The solution with a package made from the package menu, its source "src" (s_orders with two
    ''' rows), destination "dest" (d_orders, in metadata too) and variables v_brno (String) and v_n
    ''' (Int32) linked to it; returns the package node.
    ''' </summary>
    Private Shared Function Package(w As Warehouse, ByRef f As frmmain) As TreeNode
        ' The source and destination are separate databases, so each task's source and destination
        ' connections point at distinct catalogs.
        Dim src As New Warehouse("pb8tsrc", False)
        src.Run("create table s_orders (fid int, fname nvarchar(50))" & Chr(2) & "insert into s_orders values (1, 'a')" & Chr(2) & "insert into s_orders values (2, 'b')")
        Dim dest As New Warehouse("pb8tdst", False)
        dest.Run("create table d_orders (fid int, fname nvarchar(50))")
        ' D.Start opens the program on w, and the project row it needs exists from here on; projid
        ' is read only after this call.
        f = D.Start(w)
        Dim projid = w.Value("select max(fid) from t_project")
        D.Source(w, "src", src.Conn)
        ' Only dest's connection id is kept, because the d_orders metadata rows below must point
        ' at it.
        Dim destid = D.Source(w, "dest", dest.Conn)
        ' Several statements are joined into one Run call with Chr(2) between them. Each t_fields
        ' insert picks max(fid) from t_tables, so both fields attach to the d_orders row inserted
        ' just before them.
        w.Run("insert into t_tables(fname,fdesc,fconnid,fprojid) values('d_orders','d_orders'," & destid & "," & projid & ")" & Chr(2) &
              "insert into t_fields(ftableid,fname,fdesc,fdatatype) select max(fid),'fid','fid','int' from t_tables" & Chr(2) &
              "insert into t_fields(ftableid,fname,fdesc,fdatatype,flength) select max(fid),'fname','fname','nvarchar',50 from t_tables" & Chr(2) &
              "insert into t_variables(fname,fdesc,fdatatype,fvalue,fprojid) values('v_brno','v_brno','18','01'," & projid & ")" & Chr(2) &
              "insert into t_variables(fname,fdesc,fdatatype,fvalue,fprojid) values('v_n','v_n','9','1'," & projid & ")")
        ' The tree is refreshed so the new sources and variables are shown before the package menu
        ' is used.
        D.Refresh(f)
        D.Click(f, D.Find(f, "数据转换元数据"), MouseButtons.Right)
        Run(f, "menu新增Dtsx包_click")
        ' The package just created has the highest t_theme id.
        Dim themeid = w.Value("select max(fid) from t_theme")
        ' Every t_connstr and t_variables row present at this point is linked to the package,
        ' which makes src, dest, v_brno and v_n appear under its node.
        w.Run("insert into t_themeconnstr(fthemeid,fconnid) select " & themeid & ",fid from t_connstr" & Chr(2) &
              "insert into t_themevars(fthemeid,fvarid) select " & themeid & ",fid from t_variables")
        D.Refresh(f)
        ' The package node is found by its default text, so later lookups for "Dts包：新Dtsx包" stay
        ' valid until the package is renamed.
        Return D.Find(f, "Dts包：新Dtsx包")
    End Function

    ''' <summary>A new task from the package's task folder, named and typed in the property grid.</summary>
    Private Shared Sub NewTask(f As frmmain, name As String, type As String)
        D.Click(f, D.Find(f, "Dts包任务"), MouseButtons.Right)
        Run(f, "menu新增任务_click")
        ' The task name is set before the type, and the type is edited only when it differs from
        ' SQL任务, which a new task keeps otherwise.
        D.Edit(f, "my任务属性", "PropertyGrid26", "任务名称", name)
        If type <> "SQL任务" Then D.Edit(f, "my任务属性", "PropertyGrid26", "任务类型", type)
    End Sub

    ''' <summary>
    ''' Saves the current task and fails the test unless a box reporting 保存成功 was shown.
    ''' </summary>
    Private Shared Sub Save(f As frmmain)
        Using m As New D.Modals()
            Run(f, "ToolBar_SQLTaskSave_Click")
            Assert.Contains("保存成功", m.All)
        End Using
    End Sub

    Private Shared Function Script(f As frmmain) As RichTextBox
        Return Ctl(Of RichTextBox)(f, "RichTextBox1")
    End Function

    ''' <summary>The file pickers behind the task and import grids' path rows, cancelled.</summary>
    <Fact>
    Public Sub FilePickers_CancelKeepsThePathAlreadyThere()
        ' Each picker is answered with Cancel. The editors must then return the value they were
        ' given, and three dialogs seen proves that each editor opened one.
        Using d As New Dialogs(DialogResult.Cancel)
            Assert.Equal("D:\w\a.sql", New SQLTaskEditor().EditValue(Nothing, Nothing, "D:\w\a.sql"))
            Assert.Equal("D:\w\p.dtsx", New ReafDTSXFileEditor().EditValue(Nothing, Nothing, "D:\w\p.dtsx"))
            Assert.Equal("D:\w\f.xls", New ImportFieldDescriptionEditor().EditValue(Nothing, Nothing, "D:\w\f.xls"))
            Assert.Equal(3, d.Seen.Count)
        End Using
    End Sub

    ' ------------------------------------------------------------------ 1. packages

    <Fact>
    Public Sub Packages_AddAtMostThreeEditMoveUnlinkDelete()
        Dim w As New Warehouse("pb8dts")
        Dim f As frmmain = Nothing
        Try
            ' Package leaves one package, and the two additions below bring the solution to three.
            Package(w, f)
            D.Click(f, D.Find(f, "数据转换元数据"), MouseButtons.Right)
            Run(f, "menu新增Dtsx包_click")
            D.Click(f, D.Find(f, "数据转换元数据"), MouseButtons.Right)
            Run(f, "menu新增Dtsx包_click")
            ' unregistered: at most 3 packages in a solution
            D.Click(f, D.Find(f, "数据转换元数据"), MouseButtons.Right)
            Using m As New D.Modals()
                Run(f, "menu新增Dtsx包_click")
                Assert.Contains("请购买软件后使用", m.All)
            End Using
            ' The refused fourth addition wrote no row, so the count stays at three.
            Assert.Equal("3", w.Value("select count(*) from t_theme"))
            ' edit, then move the first package down
            D.Click(f, D.Find(f, "Dts包：新Dtsx包"))
            D.Edit(f, "my数据转换主题属性", "PropertyGrid16", "主题名称", "Load")
            Assert.Equal("1", w.Value("select count(*) from t_theme where fname='Load'"))
            D.Click(f, D.Find(f, "Dts包：Load"), MouseButtons.Right)
            Run(f, "menu下移Dtsx包_click")
            ' Only children whose text starts with "Dts包：" are packages; the other nodes under the
            ' folder are dropped before the index is read.
            Dim packages = D.Find(f, "数据转换元数据").Nodes.Cast(Of TreeNode).Where(Function(n) n.Text.StartsWith("Dts包：")).Select(Function(n) n.Text).ToArray
            Assert.Equal("Dts包：Load", packages(1))
            ' a variable a task uses stays linked; unlinking all keeps it
            Dim themeid = w.Value("select fid from t_theme where fname='Load'")
            ' A type-2 task is made for Load, and v_brno is linked to it read-only. Grouping by
            ' b.fid gives one t_taskvar row for the newest task.
            w.Run("insert into t_task(fname,fdesc,ftype,fthemeid,forder) values('t1','t1',2," & themeid & ",1)" & Chr(2) &
                  "insert into t_taskvar(ftaskid,fvarid,freadonly) select max(a.fid),b.fid,1 from t_task a,t_variables b where b.fname='v_brno' group by b.fid")
            D.Refresh(f)
            D.Click(f, D.Find(f, "Dts包变量：v_brno"), MouseButtons.Right)
            Using m As New D.Modals()
                Run(f, "menu删除dts变量_click")
                Assert.Contains("不允许删除正在使用的变量", m.All)
            End Using
            ' Right-clicking the variable folder, not a single variable, unlinks the whole folder
            ' at once.
            D.Click(f, D.Find(f, "Dts包：Load").Nodes("Dts包变量"), MouseButtons.Right)
            Using New D.Modals()
                Run(f, "menu删除dts变量_click")
            End Using
            ' After the folder is unlinked, v_n is gone and v_brno, used by t1, is the only child
            ' left.
            Assert.Equal({"Dts包变量：v_brno"}, D.Find(f, "Dts包：Load").Nodes("Dts包变量").Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray)
            D.Click(f, D.Find(f, "Dts包数据源：src"), MouseButtons.Right)
            Using New D.Modals()
                Run(f, "menu删除dts数据源_click")
            End Using
            ' Unlinking a data source deletes its t_themeconnstr row, but the connection itself
            ' stays.
            Assert.Equal("0", w.Value("select count(*) from t_themeconnstr a join t_connstr b on a.fconnid=b.fid where b.fname='src'"))
            ' delete the package with its tasks, variables and data sources
            D.Click(f, D.Find(f, "Dts包：Load"), MouseButtons.Right)
            Using m As New D.Modals()
                Run(f, "menu删除Dtsx包_click")
                Assert.Contains("成功删除Dts包", m.All)
            End Using
            ' All five counts are joined into one string. Deleting Load removes its task, task
            ' variables and links, and leaves the other two packages.
            Assert.Equal("0|0|0|0|2", w.Value("select cast((select count(*) from t_task) as varchar)+'|'+cast((select count(*) from t_taskvar) as varchar)+'|'+cast((select count(*) from t_themevars) as varchar)+'|'+cast((select count(*) from t_themeconnstr) as varchar)+'|'+cast((select count(*) from t_theme) as varchar)"))
        Finally
            If f IsNot Nothing Then f.Dispose()
        End Try
    End Sub

    ' ------------------------------------------------------------------ 2. tasks

    <Fact>
    Public Sub SqlAndScriptTasks_EditTestSaveReloadReorderDelete()
        Dim w As New Warehouse("pb8dts")
        Dim f As frmmain = Nothing
        Try
            Package(w, f)
            NewTask(f, "Prepare", "SQL任务")
            D.Edit(f, "my任务属性", "PropertyGrid26", "数据源", "src")
            ' The script holds two statements on separate lines. The check after saving expects
            ' the vbLf stored as ChrW(3).
            Script(f).Text = "update s_orders set fname=fname where fid=0" & vbLf & "select 1"
            Using m As New D.Modals()
                Run(f, "ToolBar_SQLTest_Click")
                Assert.Equal("提示: 测试SQL通过！", m.All)
            End Using
            Save(f)
            ' Expected: name Prepare, ftype 1, fsqlsource 1, and the src connection id as the
            ' source.
            Assert.Equal("Prepare|1|1|" & w.Value("select fid from t_connstr where fname='src'"), w.Value("select fname+'|'+cast(ftype as varchar)+'|'+cast(fsqlsource as varchar)+'|'+cast(fsourceconnid as varchar) from t_task"))
            Assert.Equal("update s_orders set fname=fname where fid=0" & ChrW(3) & "select 1", w.Value("select fsql from t_task"))
            ' a script task reads v_brno and writes v_n
            NewTask(f, "Calc", "脚本任务")
            Assert.True(Ctl(Of GroupBox)(f, "GroupBox6").Visible)
            ' The first item (v_brno) is checked in the first list and the second item (v_n) in
            ' the second. The rows saved below show that the first list gives freadonly 1 and the
            ' second gives 0.
            Ctl(Of CheckedListBox)(f, "CheckedListBox1").SetItemChecked(0, True)
            Ctl(Of CheckedListBox)(f, "CheckedListBox2").SetItemChecked(1, True)
            Script(f).Text = "Dts.TaskResult = 0"
            Save(f)
            ' Rows are ordered by forder, so v_brno's row comes before v_n's.
            Assert.Equal("v_brno|1,v_n|0", String.Join(",", AppHelperRows(w, "select b.fname+'|'+cast(a.freadonly as varchar) from t_taskvar a join t_variables b on a.fvarid=b.fid order by a.forder")))
            Assert.Equal({"任务：Prepare", "任务：Calc"}, D.Find(f, "Dts包任务").Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray)
            ' reopened from the tree
            D.Click(f, D.Find(f, "任务：Prepare"))
            Assert.Equal("src", D.Prop(f, "my任务属性", "数据源"))
            D.Click(f, D.Find(f, "任务：Calc"))
            Assert.Equal("脚本任务", D.Prop(f, "my任务属性", "任务类型"))
            ' Reopening the task restores only the variable it was saved with as read-only.
            Assert.Equal({"v_brno"}, Ctl(Of CheckedListBox)(f, "CheckedListBox1").CheckedItems.Cast(Of String).ToArray)
            Assert.Equal("Dts.TaskResult = 0", Script(f).Text)
            ' move Calc up, then delete it with its variables
            D.Click(f, D.Find(f, "任务：Calc"), MouseButtons.Right)
            ' Moving Calc up puts it before Prepare among the task nodes.
            Run(f, "menu上移对象_click")
            Assert.Equal({"任务：Calc", "任务：Prepare"}, D.Find(f, "Dts包任务").Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray)
            D.Click(f, D.Find(f, "任务：Calc"), MouseButtons.Right)
            Using New D.Modals()
                Run(f, "menu删除任务_click")
            End Using
            ' Deleting Calc leaves one task and removes its two t_taskvar rows.
            Assert.Equal("1|0", w.Value("select cast((select count(*) from t_task) as varchar)+'|'+cast((select count(*) from t_taskvar) as varchar)"))
            ' a failing statement is reported
            D.Click(f, D.Find(f, "任务：Prepare"))
            ' The table does not exist, so the test must report an error box rather than success.
            Script(f).Text = "update no_such_table set x=1"
            Using m As New D.Modals()
                Run(f, "ToolBar_SQLTest_Click")
                Assert.StartsWith("错误:", m.All)
            End Using
        Finally
            If f IsNot Nothing Then f.Dispose()
        End Try
    End Sub

    Private Shared Function AppHelperRows(w As Warehouse, sql As String) As IEnumerable(Of String)
        ' Returns the first column of each row as text.
        Return dllpowerbidev2008.AppHelper.GetTable(w.Conn, sql, 1).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString)
    End Function

    <Fact>
    Public Sub DataFlowTask_PreviewCreateScriptSaveReload()
        Dim w As New Warehouse("pb8dts")
        Dim f As frmmain = Nothing
        Try
            Package(w, f)
            NewTask(f, "Flow", "数据流任务")
            D.Edit(f, "my任务属性", "PropertyGrid26", "数据源", "src")
            D.Edit(f, "my任务属性", "PropertyGrid26", "目的", "dest")
            D.Edit(f, "my任务属性", "PropertyGrid26", "目的表", "d_orders")
            Script(f).Text = "select fid, fname from s_orders"
            ' preview: the first rows of the source
            Run(f, "ToolBar_SQLTest_Click")
            Assert.Equal(2, Ctl(Of DataGridView)(f, "DataGridView5").Rows.Count)
            Using m As New D.Modals()
                Run(f, "ToolBar_CreateScript_Click")
                Assert.Contains("Create Table脚本", m.All)
            End Using
            ' The Create Table script goes to the clipboard as well as being announced.
            Assert.Contains("create table", Clipboard.GetText().ToLower())
            Save(f)
            ' Expected: ftype 4, fsqlsource 2, and the dest connection and d_orders table ids.
            Assert.Equal("4|2|" & w.Value("select fid from t_connstr where fname='dest'") & "|" & w.Value("select fid from t_tables where fname='d_orders'"),
                         w.Value("select cast(ftype as varchar)+'|'+cast(fsqlsource as varchar)+'|'+cast(fdestconnid as varchar)+'|'+cast(fdesttableid as varchar) from t_task"))
            ' A data-flow task's node is labelled "数据流任务：" rather than "任务：".
            D.Click(f, D.Find(f, "数据流任务：Flow"))
            Assert.Equal("d_orders", D.Prop(f, "my任务属性", "目的表"))
            Assert.Equal(2, Ctl(Of ListView)(f, "ListView15").Items.Count)
            ' with 变量 as the source and no variable checked there is no script to copy
            D.Edit(f, "my任务属性", "PropertyGrid26", "SQL来源", "变量")
            Assert.Equal(0, Ctl(Of CheckedListBox)(f, "CheckedListBox1").CheckedItems.Count)
            ' The clipboard is seeded with a marker, so an unchanged value proves that nothing was
            ' copied.
            Clipboard.SetText("kept")
            Run(f, "ToolBar_CreateScript_Click")
            Assert.Equal("kept", Clipboard.GetText())
        Finally
            If f IsNot Nothing Then f.Dispose()
        End Try
    End Sub

    ' ------------------------------------------------------------------ 3. .dtsx files

    <Fact>
    Public Sub Dtsx_GenerateExecuteAndImport()
        ' A unique temp folder keeps generated files from earlier runs out of this test.
        Dim work = IO.Path.Combine(IO.Path.GetTempPath(), "pb8dtsx_" & Guid.NewGuid().ToString("N").Substring(0, 8))
        IO.Directory.CreateDirectory(work)
        Dim saved = IO.Directory.GetCurrentDirectory()
        ' The working directory is moved into the temp folder, so any relative path the program
        ' writes lands there; Finally restores it.
        IO.Directory.SetCurrentDirectory(work)
        Dim w As New Warehouse("pb8dts")
        Dim f As frmmain = Nothing
        Try
            Package(w, f)
            NewTask(f, "Flow", "数据流任务")
            D.Edit(f, "my任务属性", "PropertyGrid26", "数据源", "src")
            D.Edit(f, "my任务属性", "PropertyGrid26", "目的", "dest")
            D.Edit(f, "my任务属性", "PropertyGrid26", "目的表", "d_orders")
            Script(f).Text = "select fid, fname from s_orders"
            Save(f)
            ' generate the package file into a folder
            D.Click(f, D.Find(f, "Dts包：新Dtsx包"), MouseButtons.Right)
            Run(f, "menu生成Dtsx包_click")
            ' The generation settings are a private field of frmmain, and their 生成路径 property is
            ' set by reflection.
            Dim props = Field(f, "my生成文件信息")
            props.GetType().GetProperty("生成路径").SetValue(props, work)
            Using m As New D.Modals()
                Run(f, "ToolBar_GenerationObj_Click")
                Assert.Contains("已经成功保存为", m.All)
            End Using
            ' The file is named after the package and written into the chosen folder.
            Dim file = work & "\新Dtsx包.dtsx"
            Assert.True(IO.File.Exists(file))
            ' execute it
            D.Click(f, D.Find(f, "Dts包：新Dtsx包"), MouseButtons.Right)
            Using m As New D.Modals()
                Run(f, "menu执行对象_click")
                Assert.Contains("成功执行Dtsx包", m.All)
            End Using
            ' (run from the file "c:\<name>.dtsx"; the engine stand-in checks the tasks and moves no data)
            Assert.True(IO.File.Exists(IO.Path.Combine(work, "c:\新Dtsx包.dtsx")))
            ' read it back into metadata (with the package's password)
            w.Run("delete from t_task")
            ' t_task was emptied just before, so the Flow row found afterwards can only come from
            ' the file that was read.
            Run(f, "menu读取Dtsx包_click")
            Dim read = Field(f, "my读取文件信息")
            read.GetType().GetProperty("文件名称").SetValue(read, file)
            read.GetType().GetProperty("主题类型").SetValue(read, "数据转换")
            read.GetType().GetProperty("是否输入DTS文件密码").SetValue(read, True)
            ' The password is made by the COM class from the file name. The import succeeds only
            ' if it matches the one the package was generated with.
            read.GetType().GetProperty("DTS文件密码").SetValue(read, CStr(CreateObject("dllpowerbidev2008.comclasstodtsx").dtsgencode("新Dtsx包.dtsx")))
            Using m As New D.Modals()
                Run(f, "ToolBar_ReadDTSXobj_Click")
                Assert.Contains("已经成功读取DTSX文件", m.All)
            End Using
            Assert.Equal("Flow", w.Value("select fname from t_task where ftype=4"))
            ' unregistered: no import once the solution holds 3 packages
            For i = 1 To 2
                D.Click(f, D.Find(f, "数据转换元数据"), MouseButtons.Right)
                Run(f, "menu新增Dtsx包_click")
            Next
            Using m As New D.Modals()
                Run(f, "ToolBar_ReadDTSXobj_Click")
                Assert.Contains("请购买软件后使用", m.All)
            End Using
        Finally
            If f IsNot Nothing Then f.Dispose()
            ' Runs even when an assertion fails, so later tests do not inherit the temp folder as
            ' their working directory.
            IO.Directory.SetCurrentDirectory(saved)
        End Try
    End Sub
End Class
