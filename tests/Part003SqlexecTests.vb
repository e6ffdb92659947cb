' 003_dllpowerbidev2008: the sqlexec and AppHelper helpers every program rests on.
Imports dllpowerbidev2008

Public Class Part003SqlexecTests

    <Fact>
    Public Sub GetsqlvalueAndHasrecordReadTheFirstValueOrTheirDefaults()
        Dim w As New Warehouse("t003", False)
        w.Run("create table t_a (fid int identity(1,1), fname nvarchar(50), fnum int)" & Chr(2) & "insert into t_a (fname, fnum) values ('x', 5)")
        ' Returns the first column of the first row as a string. When there is no row, the type
        ' argument picks the default: "" for "string" and "0" for "integer".
        Assert.Equal("x", sqlexec.getsqlvalue("select fname from t_a", w.Conn, "string"))
        Assert.Equal("", sqlexec.getsqlvalue("select fname from t_a where fid=99", w.Conn, "string"))
        Assert.Equal("0", sqlexec.getsqlvalue("select fnum from t_a where fid=99", w.Conn, "integer"))
        ' hasrecord answers with the strings "1" or "0". A failing query returns a message
        ' starting with 发生错误 instead of throwing.
        Assert.Equal("1", sqlexec.hasrecord("select * from t_a where fname='x'", w.Conn))
        Assert.Equal("0", sqlexec.hasrecord("select * from t_a where fname='y'", w.Conn))
        Assert.StartsWith("发生错误", sqlexec.hasrecord("select * from t_missing", w.Conn))
    End Sub

    <Fact>
    Public Sub ExecuteSQLbyTran1SplitsBatchesAndRollsBackAllOnError()
        Dim w As New Warehouse("t003", False)
        w.Run("create table t_a (fname nvarchar(50))")
        ' A "go" line on its own between CRLFs and a Chr(2) both split batches. The input
        ' therefore yields three inserts, and the count is 3.
        Assert.Equal("", sqlexec.executeSQLbyTran1("insert into t_a values ('a')" & vbCrLf & "go" & vbCrLf & "insert into t_a values ('b')" & Chr(2) & "insert into t_a values ('c')", w.Conn))
        Assert.Equal("3", w.Value("select count(*) from t_a"))
        Using New Dialogs()
            ' The second batch fails on a missing table, so the whole transaction is rolled back,
            ' including the insert of 'd'. The count stays 3 and a non-empty error is returned.
            Dim err = sqlexec.executeSQLbyTran1("insert into t_a values ('d')" & Chr(2) & "insert into t_missing values (1)", w.Conn)
            Assert.NotEqual("", err)
        End Using
        Assert.Equal("3", w.Value("select count(*) from t_a"))
    End Sub

    <Fact>
    Public Sub UninameAppendsSuffixUntilFree()
        Dim w As New Warehouse("t003", False)
        w.Run("create table t_project (fid int identity(1,1), fname nvarchar(50), fkind int)" & Chr(2) & "insert into t_project (fname, fkind) values ('Sales', 1)" & Chr(2) & "insert into t_project (fname, fkind) values ('Sales_1', 1)")
        ' Each taken name gets "_1" appended to the latest candidate rather than a counter
        ' increased. Sales is taken, then Sales_1, so the result is Sales_1_1. A query that
        ' returns no rows (fkind=2) leaves the name as given. uniname1 takes a query prefix ending
        ' in "fname=" and reaches the same result.
        Assert.Equal("Sales_1_1", sqlexec.uniname("Sales", "select * from t_project", w.Conn))
        Assert.Equal("Sales", sqlexec.uniname("Sales", "select * from t_project where fkind=2", w.Conn))
        Assert.Equal("Sales_1_1", sqlexec.uniname1("Sales", "select * from t_project where fname=", w.Conn))
    End Sub

    <Fact>
    Public Sub PropertyGridListsComeFromTType()
        Dim w As New Warehouse("t003")
        ' Removes the OLE DB Provider part so a provider-free connection string is passed.
        Dim sqlclient = w.Conn.Replace("Provider=SQLOLEDB.1;", "")
        ' Class id 17 yields one name for each t_type row with fclassid 17. Id -1 has no rows and
        ' gives Nothing rather than an empty array.
        Dim names = sqlexec.ProPertGridComboBoxValue(17, sqlclient)
        Assert.NotEmpty(names)
        Assert.Equal(CInt(w.Value("select count(*) from t_type where fclassid=17")), names.Length)
        Assert.Null(sqlexec.ProPertGridComboBoxValue(-1, sqlclient))
    End Sub

    <Fact>
    Public Sub TestconnectionAndGetTableGoThroughTheOleDbProvider()
        Dim w As New Warehouse("t003", False)
        ' testconnection returns "" when it connects and a message otherwise, as with the database
        ' nosuchdb_x.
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
        Assert.Equal("select 1" & vbCrLf, AppHelper.sqldecode(AppHelper.sqlcode("/* note */" & vbLf & "select 1")))
    End Sub

    <Fact>
    Public Sub ExecuteSQLtestRunsEveryBatchAndKeepsNothing()
        Dim w As New Warehouse("t003", False)
        w.Run("create table t_a (fname nvarchar(50))")
        ' Every GO-separated batch runs, yet no row is kept either on success or on failure. On
        ' failure the returned text names the missing table.
        Assert.Equal("", sqlexec.executeSQLtest("insert into t_a values ('a')" & vbCrLf & "GO" & vbCrLf & "insert into t_a values ('b')", w.Conn))
        Assert.Equal("0", w.Value("select count(*) from t_a"))
        Assert.Contains("t_missing", sqlexec.executeSQLtest("insert into t_a values ('a')" & vbCrLf & "go" & vbCrLf & "insert into t_missing values (1)", w.Conn))
        Assert.Equal("0", w.Value("select count(*) from t_a"))
    End Sub

    <Fact>
    Public Sub ReadsqlPutsInThemeVariableValuesOrRegistersTheTaskVariables()
        Dim w As New Warehouse("t003")
        ' In SQL 'A''B' stores A'B. Theme 5 links both variables. Task 7 starts with one row for
        ' variable 99, which matches no t_variables row.
        w.Run("insert into t_variables (fname, fvalue, fdatatype) values ('begindate', '2024-01-01', 'DateTime')" & Chr(2) &
              "insert into t_variables (fname, fvalue, fdatatype) values ('kind', 'A''B', 'String')" & Chr(2) &
              "insert into t_themevars (fthemeid, fvarid) select 5, fid from t_variables" & Chr(2) &
              "insert into t_taskvar (ftaskid, fvarid, forder) values (7, 99, 1)")
        Dim sql = "select * from t where d>=?begindate? and k=?kind? order by d"
        ' Mode 1 puts in each ?name? as a quoted literal and doubles the quote again, so A'B
        ' becomes 'A''B'. Mode 2 leaves a bare ? placeholder for each variable.
        Assert.Equal("select * from t where d>='2024-01-01' and k='A''B' order by d", AppHelper.readsql(sql, 1, w.Conn, 7, 5))
        Assert.Equal("select * from t where d>=? and k=? order by d", AppHelper.readsql(sql, 2, w.Conn, 7, 5))
        ' A single ? inside a literal, with no closing ? to end a name, is left as it is.
        Assert.Equal("select 'a?' as q", AppHelper.readsql("select 'a?' as q", 1, w.Conn, 7, 5))
        ' After the calls above, task 7's variable list is rewritten. The row for 99 is gone, and
        ' begindate and kind are listed in order of appearance as 1 and 2, which is why the total
        ' count below is 2.
        Assert.Equal("begindate|1,kind|2", String.Join(",", AppHelper.GetTable(w.Conn, "select b.fname, a.forder from t_taskvar a join t_variables b on a.fvarid=b.fid where a.ftaskid=7 order by a.forder", 1).Rows.Cast(Of DataRow).Select(Function(r) r(0) & "|" & r(1))))
        Assert.Equal("2", w.Value("select count(*) from t_taskvar"))
        Using d As New Dialogs()
            ' An unknown variable makes readsql return "" and show a message naming it.
            Assert.Equal("", AppHelper.readsql("select ?nosuch?", 1, w.Conn, 7, 5))
            Assert.Contains("变量[nosuch]的值为空值或未找到！", d.All)
        End Using
    End Sub

    <Fact>
    Public Sub GencriptWritesTheCreateTableOfATablesFields()
        Dim w As New Warehouse("t003")
        ' Three fields: FID is an identity with seed 100 and increment 2, fname is nvarchar(30),
        ' and famount is decimal(12,2).
        w.Run("insert into t_tables (fname) values ('sales')" & Chr(2) &
              "insert into t_fields (ftableid, fname, fdatatype, flength, fscale, fisidentity, fseedvalue, fincrevalue) select fid, 'FID', 'int', 4, 0, 1, 100, 2 from t_tables" & Chr(2) &
              "insert into t_fields (ftableid, fname, fdatatype, flength) select fid, 'fname', 'nvarchar', 30 from t_tables" & Chr(2) &
              "insert into t_fields (ftableid, fname, fdatatype, flength, fscale) select fid, 'famount', 'decimal', 12, 2 from t_tables")
        Dim ddl = AppHelper.gencript(w.Conn, CInt(w.Value("select fid from t_tables where fname='sales'")), "sales_temp")
        ' The generated DDL writes the field name in lower case ([fid] from 'FID'). It puts the
        ' length in parentheses for nvarchar and precision and scale for decimal.
        Assert.Contains("CREATE TABLE [dbo].[sales_temp]( " & " [fid] [int]  IDENTITY(100,2) NOT NULL  , [fname] [nvarchar]  (30)  , [famount] [decimal]  (12,2)  , ) ON [PRIMARY]", ddl)
        Dim temp As New Warehouse("t003tmp", False)
        ' The DDL is run a second time after a row is inserted. Row 'y' still gets fid 100, the
        ' seed, so the second run recreated the table and restarted the identity instead of
        ' failing on the existing table.
        Assert.Equal("", sqlexec.executeSQLbyTran(ddl, temp.Conn))
        temp.Run("insert into sales_temp (fname, famount) values ('x', 1.5)")
        Assert.Equal("", sqlexec.executeSQLbyTran(ddl, temp.Conn))
        temp.Run("insert into sales_temp (fname, famount) values ('y', 2.5)")
        Assert.Equal("100", temp.Value("select fid from sales_temp where fname='y'"))
    End Sub
End Class
