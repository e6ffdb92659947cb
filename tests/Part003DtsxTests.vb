' 003_dllpowerbidev2008: ComClasstodtsx as 008 and 005 drive it (generate a theme's packages, run them,
' read a package back into metadata), run unregistered, and the package executor 015 creates by name.
Imports Microsoft.SqlServer.Dts.Runtime
Imports dllpowerbidev2008

''' <summary>
''' Each test builds a warehouse whose theme "Load" targets separate source and destination
''' databases. It then drives the late-bound objects and checks the returned text, the answered
''' dialogs, the rebuilt metadata or the saved package.
''' </summary>
Public Class Part003DtsxTests

    ' Theme "Load": an Execute SQL task (one variable parameter) on connection sqlconn and four
    ' data-flow tasks copying s_orders (source database) to d_orders (destination database).
    Private Shared Function Metadata(Optional sqlconn As String = Nothing, Optional selectSql As String = "select fid, fname from s_orders") As Warehouse
        ' The source holds one row to copy, and the destination table starts empty.
        Dim src As New Warehouse("t003dsrc", False)
        src.Run("create table s_orders (fid int, fname nvarchar(50))" & Chr(2) & "insert into s_orders values (1, 'a')")
        Dim dest As New Warehouse("t003ddst", False)
        dest.Run("create table d_orders (fid int, fname nvarchar(50))")
        Dim w As New Warehouse("t003dtsx")
        ' The three connections are referred to below as ids 1, 2 and 3. When no sqlconn is given,
        ' it falls back to the destination.
        w.Run("insert into t_connstr (fname,fdesc,fconnstr,ftype,fsource,fprojid) values ('srcconn','','" & src.Conn & "','1',1,1)" & Chr(2) &
              "insert into t_connstr (fname,fdesc,fconnstr,ftype,fsource,fprojid) values ('destconn','','" & dest.Conn & "','1',1,1)" & Chr(2) &
              "insert into t_connstr (fname,fdesc,fconnstr,ftype,fsource,fprojid) values ('sqlconn','','" & If(sqlconn, dest.Conn) & "','1',1,1)" & Chr(2) &
              "insert into t_theme (fname,fdesc,ftype,fprojid,fisetl,fautogen,forder) values ('Load','Load',1,1,1,0,1)" & Chr(2) &
              "insert into t_themeconnstr (fthemeid,fconnid) select 1,fid from t_connstr" & Chr(2) &
              "insert into t_variables (fname,fdesc,fvalue,fdatatype,fprojid) values ('v_brno','branch','01','18',1)" & Chr(2) &
              "insert into t_themevars (fthemeid,fvarid) values (1,1)" & Chr(2) &
              "insert into t_tables (fname,fdesc,fconnid,fprojid) values ('d_orders','d_orders',2,1)" & Chr(2) &
              "insert into t_task (fname,fdesc,ftype,fsqlsource,fsql,fsourceconnid,forder,fthemeid,fisafterdataflow) values ('Prepare','prepare',1,1,'delete from d_orders where fid=?',3,1,1,0)" & Chr(2) &
              "insert into t_taskvar (ftaskid,fvarid,forder) values (1,1,0)")
        ' The four data flows get forder 2 to 5, after Prepare's 1. Each reads from connection 1
        ' into table 1 on connection 2.
        For i = 1 To 4
            w.Run("insert into t_task (fname,fdesc,ftype,fsqlsource,fsql,fsourceconnid,fdestconnid,fdesttableid,forder,fthemeid) values ('Flow" & i & "','',4,2,'" & selectSql & "',1,2,1," & (i + 1) & ",1)")
        Next
        Return w
    End Function

    Private Shared Function Folder() As String
        ' Every call gets a new temporary folder, so package files from different tests never
        ' collide.
        Dim d = IO.Path.Combine(IO.Path.GetTempPath(), "t003dtsx_" & Guid.NewGuid().ToString("N").Substring(0, 8))
        IO.Directory.CreateDirectory(d)
        Return d
    End Function

    <Fact>
    Public Sub CreatedtsxRunsTheThemeAndDtsx2metaReadsItBackWithThreeDataFlows()
        Dim w = Metadata()
        Dim dir = Folder()
        Dim o = CreateObject("dllpowerbidev2008.ComClasstodtsx")
        Using d As New Dialogs()
            Assert.Equal("", o.createdtsx(w.Conn, dir, "Load", 1, False, True))
            ' A successful run reports through one message box, which is the only dialog text
            ' seen.
            Assert.Equal("提示: 成功执行Dtsx包：Load！", d.All)
        End Using
        Dim file = dir & "\Load.dtsx"
        Assert.True(IO.File.Exists(file))

        ' Renaming the tasks first lets the reread be seen replacing them: none of the renamed
        ' rows remains.
        w.Run("update t_task set fname=fname+'_old'")
        Using d As New Dialogs()
            ' dtsgencode of the file name gives the package password. The question about an
            ' existing theme is answered OK, so the reread goes ahead.
            Assert.Equal("", o.dtsx2meta(file, "1", w.Conn, 1, o.dtsgencode("Load.dtsx")))
            Assert.Equal("询问: 该主题已经存在！重新读取吗?" & vbLf & "提示: 已经成功读取DTSX文件", d.All)
        End Using
        ' Only three data flows come back from the package, and Flow4 is absent.
        Assert.Equal("3", w.Value("select count(*) from t_task where ftype=4"))
        Assert.Equal("0", w.Value("select count(*) from t_task where fname='Flow4'"))
        Assert.Equal("select fid, fname from s_orders", AppHelper.sqldecode1(w.Value("select fsql from t_task where fname='Flow1'"), ChrW(3)).Trim())
        Assert.Equal("1", w.Value("select count(*) from t_taskvar a join t_task b on a.ftaskid=b.fid where b.fname='Prepare'"))
        Assert.Equal("0", w.Value("select count(*) from t_task where fname like '%_old'"))
    End Sub

    <Fact>
    Public Sub EtlRunReportsUnknownThemesUnmappedColumnsAndRunErrors()
        ' sqlconn points at a database that does not exist, and the flows select a column, fcode,
        ' that d_orders lacks, so the run has both kinds of fault to report.
        Dim w = Metadata(Warehouse.OleDb("t003_nosuchdb"), "select fid, fname as fcode from s_orders")
        Dim dir = Folder()
        Dim o = CreateObject("dllpowerbidev.comclasstodtsx")
        ' An unknown theme name returns a message naming it, without building anything.
        Assert.Equal("找不到名称[Nope]的数据转换主题！", o.createdtsx(w.Conn, dir, "Nope", 1, False, True, "", True))
        ' a new object per theme, as 005 makes it (the object keeps its error text)
        Dim err As String = CreateObject("dllpowerbidev.comclasstodtsx").createdtsx(w.Conn, dir, "Load", 1, False, True, "", True)
        ' The returned text holds a warning for the unmapped column, an error section, and the
        ' name of the failing connection.
        Assert.StartsWith("警告：", err)
        Assert.Contains("d_orders表中找不到fcode列", err)
        Assert.Contains("发生错误：", err)
        Assert.Contains("sqlconn", err)
    End Sub

    <Fact>
    Public Sub AutogenCreatesTheTempTablesAndThePresetTasks()
        Dim w = Metadata()
        Dim dest = w.Value("select fconnstr from t_connstr where fname='destconn'")
        ' The added tempconn gets id 4 with fsource 2. d_orders is marked as a temp table and
        ' given its two fields.
        w.Run("insert into t_connstr (fname,fdesc,fconnstr,ftype,fsource,fprojid) values ('tempconn','','" & dest & "','1',2,1)" & Chr(2) &
              "insert into t_themeconnstr (fthemeid,fconnid) values (1,4)" & Chr(2) &
              "update t_tables set ftemptable=1, fperiod=-1" & Chr(2) &
              "insert into t_fields (ftableid,fname,fdatatype) values (1,'fid','int')" & Chr(2) &
              "insert into t_fields (ftableid,fname,fdatatype,flength) values (1,'fname','nvarchar',50)")
        Dim dir = Folder()
        Dim o = CreateObject("dllpowerbidev.comclasstodtsx")
        Assert.Equal("", o.createdtsx(w.Conn, dir, "Load", 1, True, True, "", True))
        ' Generation created an empty d_orders_temp in the destination.
        Assert.Equal("0", sqlexec.getsqlvalue("select count(*) from d_orders_temp", dest, "integer"))
        Dim app As New Application With {.PackagePassword = o.dtsgencode("Load.dtsx")}
        Dim pkg = app.LoadPackage(dir & "\Load.dtsx", Nothing)
        Dim names = pkg.Executables.Select(Function(t) t.Name).ToList()
        ' Two preset tasks come before Prepare, and again only three data flows are present.
        Assert.Equal({"系统预设任务：保存变量", "系统预设任务：d_orders表初始化并删除记录", "Prepare", "Flow1", "Flow2", "Flow3"}, names)
        Dim save = pkg.Executables("系统预设任务：保存变量")
        Assert.Equal("tempconn", save.Properties("Connection").GetValue(save))
        ' The save task writes each theme variable into t_par through tempconn, with ? bound at
        ' run time.
        Assert.Equal("delete from t_par;" & vbCrLf & "insert into t_par values('v_brno',?);" & vbCrLf, save.Properties("SqlStatementSource").GetValue(save))
        Dim init = pkg.Executables("系统预设任务：d_orders表初始化并删除记录")
        Assert.EndsWith(vbCrLf & "delete from d_orders", CStr(init.Properties("SqlStatementSource").GetValue(init)))
        ' Flow1's second component writes into the temp table, not into d_orders.
        Assert.Equal("[dbo].[d_orders_temp]", pkg.Executables("Flow1").InnerObject.ComponentMetaDataCollection(1).CustomPropertyCollection("OpenRowset").Value)
    End Sub

    <Fact>
    Public Sub ExecutorSetsVariablesAndConnectionsBeforeRunning()
        Dim w As New Warehouse("t003exec", False)
        Dim pkg As New Package With {.Name = "p"}
        pkg.Variables.Add("v_brno", False, "User", "01")
        Dim cm = pkg.Connections.Add("OLEDB")
        cm.Name = "dw"
        ' The connection first points at a database that does not exist, so the run fails unless
        ' the caller overrides it.
        cm.ConnectionString = Warehouse.OleDb("t003_nosuchdb")
        Dim task = pkg.Executables.Add("STOCK:SQLTask")
        task.Properties("Connection").SetValue(task, "dw")
        task.Properties("SqlStatementSource").SetValue(task, "select 1")
        Dim file = IO.Path.Combine(Folder(), "p.dtsx")
        Call New Application().SaveToXml(file, pkg, Nothing)

        Dim x = CreateObject("Dllexecutedts2008.comclasstodts")
        ' Overrides are given as "name::value". Pointing dw at a real database makes the run
        ' succeed, which returns "0".
        Assert.Equal("0", x.ExecutePackage(file, "p", "v_brno::02", "dw::" & w.Conn))
        ' Without the connection override, the task reaches the missing database, and the result
        ' starts with the error marker and the package name.
        Assert.StartsWith("发生错误：p", x.ExecutePackage(file, "p", "v_brno::02", ""))
        ' An override naming a variable the package lacks also ends in the error text.
        Assert.StartsWith("发生错误：p", CreateObject("Dllexecutedts.comclasstodts").ExecutePackage(file, "p", "v_none::1", "dw::" & w.Conn))
    End Sub
End Class
