' 003_dllpowerbidev2008: the sqlexec and AppHelper helpers every program rests on.
Imports dllpowerbidev2008

Public Class Part003SqlexecTests

    <Fact>
    Public Sub GetsqlvalueAndHasrecordReadTheFirstValueOrTheirDefaults()
        Dim w As New Warehouse("t003", False)
        w.Run("create table t_a (fid int identity(1,1), fname nvarchar(50), fnum int)" & Chr(2) & "insert into t_a (fname, fnum) values ('x', 5)")
        Assert.Equal("x", sqlexec.getsqlvalue("select fname from t_a", w.Conn, "string"))
        Assert.Equal("", sqlexec.getsqlvalue("select fname from t_a where fid=99", w.Conn, "string"))
        Assert.Equal("0", sqlexec.getsqlvalue("select fnum from t_a where fid=99", w.Conn, "integer"))
        Assert.Equal("1", sqlexec.hasrecord("select * from t_a where fname='x'", w.Conn))
        Assert.Equal("0", sqlexec.hasrecord("select * from t_a where fname='y'", w.Conn))
        Assert.StartsWith("发生错误", sqlexec.hasrecord("select * from t_missing", w.Conn))
    End Sub

    <Fact>
    Public Sub ExecuteSQLbyTran1SplitsBatchesAndRollsBackAllOnError()
        Dim w As New Warehouse("t003", False)
        w.Run("create table t_a (fname nvarchar(50))")
        Assert.Equal("", sqlexec.executeSQLbyTran1("insert into t_a values ('a')" & vbCrLf & "go" & vbCrLf & "insert into t_a values ('b')" & Chr(2) & "insert into t_a values ('c')", w.Conn))
        Assert.Equal("3", w.Value("select count(*) from t_a"))
        Using New Dialogs()
            Dim err = sqlexec.executeSQLbyTran1("insert into t_a values ('d')" & Chr(2) & "insert into t_missing values (1)", w.Conn)
            Assert.NotEqual("", err)
        End Using
        Assert.Equal("3", w.Value("select count(*) from t_a"))
    End Sub

    <Fact>
    Public Sub UninameAppendsSuffixUntilFree()
        Dim w As New Warehouse("t003", False)
        w.Run("create table t_project (fid int identity(1,1), fname nvarchar(50), fkind int)" & Chr(2) & "insert into t_project (fname, fkind) values ('Sales', 1)" & Chr(2) & "insert into t_project (fname, fkind) values ('Sales_1', 1)")
        Assert.Equal("Sales_1_1", sqlexec.uniname("Sales", "select * from t_project", w.Conn))
        Assert.Equal("Sales", sqlexec.uniname("Sales", "select * from t_project where fkind=2", w.Conn))
        Assert.Equal("Sales_1_1", sqlexec.uniname1("Sales", "select * from t_project where fname=", w.Conn))
    End Sub

    <Fact>
    Public Sub PropertyGridListsComeFromTType()
        Dim w As New Warehouse("t003")
        Dim sqlclient = w.Conn.Replace("Provider=SQLOLEDB.1;", "")
        Dim names = sqlexec.ProPertGridComboBoxValue(17, sqlclient)
        Assert.NotEmpty(names)
        Assert.Equal(CInt(w.Value("select count(*) from t_type where fclassid=17")), names.Length)
        Assert.Null(sqlexec.ProPertGridComboBoxValue(-1, sqlclient))
    End Sub

    <Fact>
    Public Sub TestconnectionAndGetTableGoThroughTheOleDbProvider()
        Dim w As New Warehouse("t003", False)
        Assert.Equal("", sqlexec.testconnection(w.Conn, 1))
        Assert.NotEqual("", sqlexec.testconnection(Warehouse.OleDb("nosuchdb_x"), 1))
        w.Run("create table t_a (fname nvarchar(50))" & Chr(2) & "insert into t_a values ('a')")
        Dim table = AppHelper.GetTable(w.Conn, "select fname from t_a", 1)
        Assert.Equal("a", table.Rows(0)("fname"))
    End Sub

    <Fact>
    Public Sub SqlcodeRoundTripsScriptsWithCommentsDropped()
        Dim script = "create view v as" & vbLf & "-- note" & vbLf & "select 'a' as x"
        Dim coded = AppHelper.sqlcode(script)
        Assert.DoesNotContain(vbLf, coded)
        Assert.Contains("''a''", coded)
        Assert.Equal("create view v as" & vbCrLf & "select ''a'' as x" & vbCrLf, AppHelper.sqldecode(coded))
    End Sub
End Class
