' 001_dllpowerbidev ComClasstoMeta, created by name as 008 creates it: read a source database's
' tables and views into metadata (t_tables / t_fields), create them in a destination database, and
' generate the init and insert scripts - for SQL Server sources (the stand-in) and MySQL sources
' (MariaDB on 127.0.0.1:3306, user root without password).
Imports dllpowerbidev2008

''' <summary>
''' Each test makes its own warehouse and source databases and reads the source into metadata
''' through the late-bound object. It then checks the t_tables and t_fields rows, or the objects
''' built from them in a destination, against literal expected strings.
''' </summary>
Public Class Part001MetaTests
    ''' <summary>
    ''' Holds the server part only, ending in ";", so that MySqlDatabase can append "Database=name;"
    ''' to reach one database.
    ''' </summary>
    Private Const MySqlServer As String = "Server=127.0.0.1;Port=3306;Uid=root;Pwd=;"

    ''' <summary>
    ''' CreateObject binds by ProgID at run time, so every member call below resolves late and each
    ''' call returns a fresh object with no state kept from an earlier test step.
    ''' </summary>
    Private Shared Function Meta() As Object
        Return CreateObject("dllpowerbidev.comclasstometa")
    End Function

    ''' <summary>Rows of a query as "a|b" joined by ",".</summary>
    Private Shared Function Rows(conn As String, sql As String, Optional ftype As Integer = 1) As String
        ' Any message box the helper raises is answered while the query runs, so a failing query
        ' cannot block the test.
        Using d As New Dialogs()
            Dim table = AppHelper.GetTable(conn, sql, ftype)
            ' When no table comes back, the collected dialog text is returned in place of rows, so
            ' the failed assertion shows the error message.
            If table Is Nothing Then Return d.All
            ' Fields of a row are joined by "|" and rows by ",": rows (1,'x') and (2,'y') give
            ' "1|x,2|y".
            Return String.Join(",", table.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)))
        End Using
    End Function

    ''' <summary>A warehouse with a t_connstr row for the source; returns the connection id.</summary>
    Private Shared Function Connect(w As Warehouse, connstr As String, ftype As Integer) As Integer
        ' ftype marks the source kind as the tests use it: 1 for the SQL Server sources and 5 for
        ' the MySQL ones.
        w.Run("insert into t_connstr (fname, fconnstr, ftype) values ('src', '" & connstr & "', '" & ftype & "')")
        ' The highest fid is taken as the id of the row just inserted, and every later call passes
        ' it as connid.
        Return CInt(w.Value("select max(fid) from t_connstr"))
    End Function

    ''' <summary>A SQL Server source: tables with identity columns, a table without, a view.</summary>
    Private Shared Function SqlSource() As Warehouse
        Dim src As New Warehouse("t001src", False)
        ' customer's identity(10,5) is what the metadata and destination checks expect back as
        ' seed 10 and increment 5. rates has no identity column, and the view text spans a line
        ' break that must survive the round trip through fscript.
        src.Run("create table orders (fid int identity(1,1) not null, fname nvarchar(50) null, famount decimal(18,2) null, fdate datetime null)" & Chr(2) &
                "create table customer (cid int identity(10,5) not null, cname varchar(30) null)" & Chr(2) &
                "create table rates (fcode varchar(10) null, frate decimal(10,4) null)" & Chr(2) &
                "insert into orders (fname, famount, fdate) values ('a''b', 12.5, '2024-01-02')" & Chr(2) &
                "create view v_orders as" & vbCrLf & "select fid, fname from orders")
        Return src
    End Function

    ''' <summary>A new MySQL database with the given statements run in it; returns its connection string.</summary>
    Private Shared Function MySqlDatabase(Optional script As String = "") As String
        ' Eight hex characters of a new GUID give each call its own database, so tests never share
        ' MySQL state.
        Dim db = "t001_" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' The sqlexec calls return an empty string on success, which is why each result is
        ' compared with "". Type 5 matches the MySQL ftype used in t_connstr.
        Assert.Equal("", sqlexec.executeSQLbyTranmysql("create database " & db, MySqlServer, 5))
        Dim conn = MySqlServer & "Database=" & db & ";"
        ' The optional script runs inside the new database, after the Database part has been added
        ' to the connection string.
        If script <> "" Then Assert.Equal("", sqlexec.executeSQLbyTranmysql(script, conn, 5))
        Return conn
    End Function

    Private Shared Function MySqlSource() As String
        ' The auto_increment keys are what later shows up as fisidentity True, and 'y''z' checks
        ' that a quote in the data is escaped again in generated inserts.
        Return MySqlDatabase("create table orders (fid int not null auto_increment primary key, fname varchar(50), famount decimal(18,2))" & Chr(2) &
                             "create table customer (cid int not null auto_increment primary key, cname varchar(30))" & Chr(2) &
                             "insert into customer (cname) values ('x'), ('y''z')" & Chr(2) &
                             "create view v_orders as select fid, fname from orders")
    End Function

    ' ------------------------------------------------------------------ SQL Server sources

    <Fact>
    Public Sub CreatemetaReadsTablesViewsAndIdentityColumnsOfASqlServerSource()
        Dim w As New Warehouse("t001")
        Dim src = SqlSource()
        Dim connid = Connect(w, src.Conn, 1)
        ' An empty result means the whole source was read. Failures come back as message text, as
        ' the missing-table test shows.
        Assert.Equal("", Meta().createmeta(connid, w.Conn, 1))

        ' Sorted by name, tables carry fclass 1 and the view carries fclass 2. All four source
        ' objects appear, and nothing else does.
        Assert.Equal("customer|1,orders|1,rates|1,v_orders|2", Rows(w.Conn, "select fname, fclass from t_tables where fconnid=" & connid & " order by fname"))
        ' Every t_tables row gets forder equal to its own fid.
        Assert.Equal("0", w.Value("select count(*) from t_tables where forder<>fid"))
        ' For cid, int is stored with length 4 and identity(10,5) is stored as True, 10, 5.
        ' cname's varchar(30) gives length 30, and a column without identity stores seed and
        ' increment as 0.
        Assert.Equal("cid|int|4|0|True|10|5,cname|varchar|30|0|False|0|0",
                     Rows(w.Conn, "select f.fname, fdatatype, flength, fscale, fisidentity, fseedvalue, fincrevalue from t_fields f join t_tables t on f.ftableid=t.fid where t.fname='customer' order by f.fid"))
        ' For decimal(18,2), the precision goes into flength and the scale into fscale.
        Assert.Equal("famount|decimal|18|2", Rows(w.Conn, "select f.fname, fdatatype, flength, fscale from t_fields f join t_tables t on f.ftableid=t.fid where t.fname='orders' and f.fname='famount'"))
        ' fscript is stored encoded. sqldecode gives back the view's source, including its select
        ' line.
        Assert.Contains("select fid, fname from orders", AppHelper.sqldecode(w.Value("select fscript from t_tables where fname='v_orders'")))
    End Sub

    <Fact>
    Public Sub CreatemetaOfOneTableUpdatesItsFieldsAndReportsAMissingTable()
        Dim w As New Warehouse("t001")
        Dim src = SqlSource()
        Dim connid = Connect(w, src.Conn, 1)
        Assert.Equal("", Meta().createmeta(connid, w.Conn, 1))
        ' The source changes only after the first read, so the second read has to pick up the new
        ' column.
        src.Run("alter table rates add fnote nvarchar(20) null")

        ' Passing a table name rereads only that table: t_tables keeps its four rows, and rates
        ' gains fnote after its existing fields.
        Assert.Equal("", Meta().createmeta(connid, w.Conn, 1, "rates"))
        Assert.Equal("4", w.Value("select count(*) from t_tables"))
        Assert.Equal("fcode,frate,fnote", Rows(w.Conn, "select f.fname from t_fields f join t_tables t on f.ftableid=t.fid where t.fname='rates' order by f.fid"))
        ' An unknown name returns a message naming the table instead of an empty string.
        Assert.Equal("在源数据库中找不到相关表[nosuch]!", Meta().createmeta(connid, w.Conn, 1, "nosuch"))
        Assert.Equal("在源数据库中找不到相关表[o'brien]!", Meta().createmeta(connid, w.Conn, 1, "o'brien")) ' a quote in the name stays in the string
    End Sub

    <Fact>
    Public Sub CreatetableBuildsTablesAndViewsInTheDestinationAndAltersATable()
        Dim w As New Warehouse("t001")
        Dim connid = Connect(w, SqlSource().Conn, 1)
        Assert.Equal("", Meta().createmeta(connid, w.Conn, 1))
        Dim dest As New Warehouse("t001dst", False)
        ' createtable reports success through a message box, so the dialog text is checked, not
        ' only the return value.
        Using d As New Dialogs()
            Assert.Equal("", Meta().createtable(w.Conn, dest.Conn, connid))
            Assert.Contains("成功生成表！", d.All)
        End Using
        ' In sysobjects, U marks the three tables and V marks the view.
        Assert.Equal("customer|U,orders|U,rates|U,v_orders|V", Rows(dest.Conn, "select name, type from sysobjects where name in ('orders','customer','rates','v_orders') order by name"))
        dest.Run("insert into orders (fname) values ('n')" & Chr(2) & "insert into customer (cname) values ('c')")
        ' The first row gets cid 10 because the destination table kept identity seed 10.
        Assert.Equal("10", dest.Value("select cid from customer"))
        ' The view works in the destination: orders' first identity value is 1.
        Assert.Equal("1|n", Rows(dest.Conn, "select fid, fname from v_orders"))

        ' metadata changed: a column widened, one dropped, one added
        w.Run("update t_fields set flength=20 where fname='fcode'" & Chr(2) & "delete from t_fields where fname='frate'" & Chr(2) &
              "insert into t_fields (ftableid, fname, fdesc, fdatatype, flength) select fid, 'fnote', 'fnote', 'nvarchar', 40 from t_tables where fname='rates'")
        ' With a table name, only rates is altered to match the changed metadata. syscolumns
        ' reports length in bytes, so nvarchar(40) shows as 80.
        Using New Dialogs()
            Assert.Equal("", Meta().createtable(w.Conn, dest.Conn, connid, "rates"))
        End Using
        Assert.Equal("fcode|20,fnote|80", Rows(dest.Conn, "select name, length from syscolumns where id=object_id('rates') order by colid"))
        ' a table with an identity column: the column is altered without IDENTITY and keeps its rows
        Using New Dialogs()
            Assert.Equal("", Meta().createtable(w.Conn, dest.Conn, connid, "customer"))
        End Using
        ' The row inserted earlier keeps cid 10 after the alter.
        Assert.Equal("10|c", Rows(dest.Conn, "select cid, cname from customer"))

        ' by name: the table of that name in the metadata, built in the warehouse itself
        Using d As New Dialogs()
            ' createtablebyname takes only the warehouse connection, and an empty d.All shows it
            ' raised no dialog.
            Meta().createtablebyname(w.Conn, "rates")
            Assert.Equal("", d.All)
        End Using
        Assert.Equal("fcode|20,fnote|80", Rows(w.Conn, "select name, length from syscolumns where id=object_id('rates') order by colid"))
    End Sub

    <Fact>
    Public Sub InitAndInsertScriptsRebuildTheSourceTablesAndRows()
        Dim w As New Warehouse("t001")
        Dim src = SqlSource()
        Dim connid = Connect(w, src.Conn, 1)
        Assert.Equal("", Meta().createmeta(connid, w.Conn, 1))
        Dim init As String = Meta().createinitsql(w.Conn, connid)
        ' The init script writes identity as IDENTITY(seed,increment) and a varchar with its
        ' length in parentheses.
        Assert.Contains("CREATE TABLE [dbo].[customer] ( " & vbCrLf & " [cid] [int]  IDENTITY(10,5) NOT NULL  ," & vbCrLf & " [cname] [varchar] (30)  ,", init)

        Dim copy As New Warehouse("t001cpy", False)
        Assert.Equal("", sqlexec.executeSQLbyTran2(init, copy.Conn))
        ' Running the same script twice on one database succeeds both times, so the init script
        ' can be rerun over tables that already exist.
        Assert.Equal("", sqlexec.executeSQLbyTran2(init, copy.Conn))
        Dim insert As String = Meta().createinsertsql(w.Conn, connid, "orders")
        ' The identity column fid is left out of the insert. The quote is doubled, the decimal
        ' keeps two places ("12.50"), and the date is written with its time part.
        Assert.Equal("insert into [orders]( [fname],[famount],[fdate] )" & vbCrLf & " values('a''b','12.50','01/02/2024 00:00:00' )" & vbCrLf, insert)
        Assert.Equal("", sqlexec.executeSQLbyTran1(insert, copy.Conn))
        ' The copy gives the row fid 1 through its own identity, and the view joins back to it.
        Assert.Equal("1|a'b|12.50", Rows(copy.Conn, "select o.fid, v.fname, o.famount from v_orders v join orders o on o.fid=v.fid"))
    End Sub

    <Fact>
    Public Sub InsertScriptOfMoreThan100RowsAsksFirst()
        Dim w As New Warehouse("t001")
        Dim src = SqlSource()
        ' A T-SQL loop adds 101 rows, one more than the limit named in the test.
        src.Run("declare @i int" & vbCrLf & "set @i = 0" & vbCrLf & "while @i < 101 begin insert into customer (cname) values ('c') set @i = @i + 1 end")
        Dim connid = Connect(w, src.Conn, 1)
        Assert.Equal("", Meta().createmeta(connid, w.Conn, 1, "customer"))
        ' Answering Cancel to the confirmation makes createinsertsql return an empty script. The
        ' question's text carries the row count.
        Using d As New Dialogs(Windows.Forms.DialogResult.Cancel)
            Assert.Equal("", Meta().createinsertsql(w.Conn, connid, "customer"))
            Assert.Contains("共101行", d.All)
        End Using
        Using New Dialogs(Windows.Forms.DialogResult.OK)
            Dim script As String = Meta().createinsertsql(w.Conn, connid, "customer")
            ' Each row's statement holds one CRLF + " values". 101 rows split into 102 pieces,
            ' minus 1 gives 101.
            Assert.Equal(101, script.Split({vbCrLf & " values"}, StringSplitOptions.None).Length - 1)
        End Using
    End Sub

    ' ------------------------------------------------------------------ MySQL sources

    <Fact>
    Public Sub MysqlSourceIsReadIntoMetadataAndBuiltInADestination()
        Dim w As New Warehouse("t001")
        Dim connid = Connect(w, MySqlSource(), 5)
        Using d As New Dialogs()
            ' The source is MySQL (ftype 5), while the warehouse type argument stays 1.
            Assert.Equal("", Meta().createmeta(connid, w.Conn, 1))
            Assert.Contains("成功读取数据库元数据！", d.All)
        End Using
        Assert.Equal("customer|1,orders|1,v_orders|2", Rows(w.Conn, "select fname, fclass from t_tables order by fname"))
        ' MySQL column types are stored as Int and Varchar, and the auto_increment key counts as
        ' identity.
        Assert.Equal("cid|Int|True,cname|Varchar|False", Rows(w.Conn, "select f.fname, fdatatype, fisidentity from t_fields f join t_tables t on f.ftableid=t.fid where t.fname='customer' order by f.fid"))
        Assert.StartsWith("create VIEW v_orders AS", AppHelper.sqldecode(w.Value("select fscript from t_tables where fname='v_orders'")))
        ' read again: the fields already held are updated in place, not lost
        Dim fields = Rows(w.Conn, "select fid, fname from t_fields order by fid")
        Using New Dialogs()
            Assert.Equal("", Meta().createmeta(connid, w.Conn, 1))
        End Using
        Assert.Equal(fields, Rows(w.Conn, "select fid, fname from t_fields order by fid"))

        Dim dest = MySqlDatabase()
        Using New Dialogs()
            Assert.Equal("", Meta().createtablemysql(w.Conn, dest, connid))
        End Using
        ' The schema name is the text after "Database=" with the trailing ";" removed, for example
        ' "t001_1a2b3c4d".
        Dim schema = dest.Split({"Database="}, StringSplitOptions.None)(1).TrimEnd(";"c)
        Assert.Equal("customer|BASE TABLE,orders|BASE TABLE,v_orders|VIEW", Rows(dest, "select table_name, table_type from information_schema.tables where table_schema='" & schema & "' order by table_name", 5))
        ' Only cid has a non-empty extra column, so auto_increment carried over and nothing else
        ' did.
        Assert.Equal("cid|auto_increment", Rows(dest, "select column_name, extra from information_schema.columns where table_schema='" & schema & "' and table_name='customer' and extra<>''", 5))

        ' metadata changed: famount dropped, fnote added
        w.Run("delete from t_fields where fname='famount'" & Chr(2) &
              "insert into t_fields (ftableid, fname, fdesc, fdatatype, flength) select fid, 'fnote', 'fnote', 'varchar', 20 from t_tables where fname='orders'")
        Using New Dialogs()
            ' Rebuilding only orders drops famount and appends fnote after the existing columns.
            Assert.Equal("", Meta().createtablemysql(w.Conn, dest, connid, "orders"))
        End Using
        Assert.Equal("fid,fname,fnote", Rows(dest, "select column_name from information_schema.columns where table_schema='" & schema & "' and table_name='orders' order by ordinal_position", 5))
    End Sub

    <Fact>
    Public Sub MysqlInitAndInsertScripts()
        Dim w As New Warehouse("t001")
        Dim connid = Connect(w, MySqlSource(), 5)
        Using New Dialogs()
            Assert.Equal("", Meta().createmeta(connid, w.Conn, 1))
        End Using
        Dim init As String = Meta().createinitmysql(w.Conn, connid)
        ' Each table is dropped if it exists before it is created, and the auto_increment key is
        ' declared inline.
        Assert.Contains("drop table if exists customer ;" & vbCrLf & "CREATE TABLE customer ( " & vbCrLf & "cid Int  NOT NULL KEY  AUTO_INCREMENT  ," & vbCrLf & "cname Varchar (30) " & vbCrLf & " ) ", init)

        Dim insert As String = Meta().createinsertmysql(w.Conn, connid, "customer")
        ' cid is left out and each row gets its own statement ending in ";", with the quote in y'z
        ' doubled.
        Assert.Equal("insert into customer( cname )" & vbCrLf & " values('x' );" & vbCrLf & "insert into customer( cname )" & vbCrLf & " values('y''z' );" & vbCrLf, insert)
        ' MySqlDatabase has already run the init script once. The next line runs it again, which
        ' succeeds because of the drop statements.
        Dim dest = MySqlDatabase(init)
        Assert.Equal("", sqlexec.executeSQLbyTranmysql(init, dest, 5))
        Assert.Equal("", sqlexec.executeSQLbyTranmysql(insert, dest, 5))
        ' auto_increment assigns 1 and 2 in insert order.
        Assert.Equal("1|x,2|y'z", Rows(dest, "select cid, cname from customer order by cid", 5))
        ' The view exists in the copy and is empty, because orders had no rows.
        Assert.Equal("0", Rows(dest, "select count(*) from v_orders", 5))
    End Sub
End Class
