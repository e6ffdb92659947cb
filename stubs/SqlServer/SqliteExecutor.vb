' Stand-in for Microsoft SQL Server (not the real thing): one client session - current
' database, transaction, @variables, @@identity - running translated T-SQL on SQLite through
' Mono.Data.Sqlite. Statements it cannot run fail with a SQL error.
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Public Class SqlSession
    Public DatabaseName As String
    Private ReadOnly loginDb As String
    Private conn As SqliteConnection
    Private tranCount As Integer
    Private lastIdentity As Object = DBNull.Value
    Private lastRowCount As Long
    Private noCount As Boolean
    Private fmtOnly As Boolean
    Private vars As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
    Private varTypes As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly attached As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
    Private batchText As String
    Private procDepth As Integer

    Private Class ReturnSignal
        Inherits Exception
    End Class

    Public Sub New(db As String)
        Dim real = Catalog.FindDb(db)
        If real Is Nothing Then Throw New SqlErr(4060, "Cannot open database """ & db & """ requested by the login. The login failed.")
        OpenDb(real)
        loginDb = real
    End Sub

    Private Sub OpenDb(name As String)
        Dim c As New SqliteConnection("Data Source=" & Catalog.PathOf(name) & ";Version=3;")
        c.Open()
        Try
            RawExec(c, "PRAGMA busy_timeout=30000")
            RawExec(c, "PRAGMA legacy_alter_table=ON")
            RawExec(c, "create table if not exists __identity(tbl text primary key collate nocase, col text, seed integer, incr integer, typ text)")
            RawExec(c, "create table if not exists __viewtext(name text primary key collate nocase, text text)")
            RawExec(c, "create table if not exists __proctext(name text primary key collate nocase, text text)")
            ' Every object gets the same fixed crdate, and uid and status are constants, where SQL
            ' Server reports each object's real creation time and owner.
            RawExec(c, "create temp view sysobjects as select name collate SSCI as name, __objid(name, type) as id, case type when 'table' then 'U' else 'V' end as xtype, " &
                    "case type when 'table' then 'U' else 'V' end as type, 1 as uid, 0 as parent_obj, 0 as status, 0 as category, '2000-01-01 00:00:00.000' as crdate " &
                    "from main.sqlite_master where type in ('table','view') and name not like 'sqlite%' and substr(name,1,2) <> '__' " &
                    "union all select name collate SSCI, __objid(name, 'procedure'), 'P', 'P', 1, 0, 0, 0, '2000-01-01 00:00:00.000' from main.__proctext")
            RawExec(c, "create temp view sys_objects as select name, id as object_id, id, xtype as type, case xtype when 'U' then 'USER_TABLE' when 'P' then 'SQL_STORED_PROCEDURE' else 'VIEW' end as type_desc, 1 as schema_id, 0 as parent_object_id, 0 as is_ms_shipped from sysobjects")
            RawExec(c, "create temp view syscolumns as select c.name collate SSCI as name, o.id as id, c.cid + 1 as colid, __xtype(coalesce(i.typ, c.type)) as xtype, " &
                    "__xtype(coalesce(i.typ, c.type)) as xusertype, __typelen(coalesce(i.typ, c.type)) as length, __typeprec(coalesce(i.typ, c.type)) as prec, " &
                    "__typescale(coalesce(i.typ, c.type)) as scale, case when c.""notnull"" = 1 or i.col is not null then 0 else 1 end as isnullable, " &
                    "case when i.col is null then 0 else 1 end as colstat, case when i.col is null then 8 else 128 end as status, 0 as number " &
                    "from sysobjects o join pragma_table_info(o.name) c left join main.__identity i on i.tbl = o.name and i.col = c.name")
            RawExec(c, "create temp table systypes(name text collate SSCI, xtype integer, xusertype integer, length integer, prec integer, scale integer, status integer, usertype integer, variable integer, allownulls integer)")
            For Each row In SysTypeRows
                RawExec(c, String.Format(CultureInfo.InvariantCulture, "insert into temp.systypes values('{0}',{1},{2},{3},{4},{5},0,0,0,1)", row(0), row(1), If(CStr(row(0)) = "sysname", 256, row(1)), row(2), row(3), row(4)))
            Next
            ' The table starts empty and is filled again by RefreshSysDatabases whenever a query's
            ' text mentions sysdatabases. Its crdate and cmptlevel are fixed values for every
            ' database.
            RawExec(c, "create temp table sysdatabases(name text collate SSCI, dbid integer, sid blob, mode integer, status integer, crdate text, filename text, cmptlevel integer)")
        Catch ex As Exception
            c.Close()
            Throw
        End Try
        If conn IsNot Nothing Then conn.Close()
        conn = c
        DatabaseName = name
        attached.Clear()
    End Sub

    Private Shared Sub RawExec(c As SqliteConnection, sql As String)
        Using cmd = c.CreateCommand()
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Sub Close()
        Try
            If conn IsNot Nothing Then conn.Close()
        Catch
        End Try
    End Sub

    Public Sub ResetConnection()
        If tranCount > 0 Then
            RawExec(conn, "ROLLBACK")
            tranCount = 0
        End If
        If Not String.Equals(DatabaseName, loginDb, StringComparison.OrdinalIgnoreCase) Then OpenDb(loginDb)
        noCount = False : fmtOnly = False
    End Sub

    ' ---------- used by the translator ----------
    Public Function HasVar(name As String) As Boolean
        Return vars.ContainsKey(name)
    End Function

    Public Function GlobalVar(name As String) As String
        Select Case name.ToLowerInvariant()
            Case "identity" : Return Literal(lastIdentity)
            Case "rowcount" : Return lastRowCount.ToString(CultureInfo.InvariantCulture)
            ' @@error, @@fetch_status and @@nestlevel always give 0 in this stub. SQL Server gives
            ' the last statement's error number, the last FETCH result and the current nesting
            ' depth; procDepth is tracked here but not reported.
            Case "error", "fetch_status", "nestlevel" : Return "0"
            Case "trancount" : Return tranCount.ToString(CultureInfo.InvariantCulture)
            ' The session id is a fixed 51 for every session, where SQL Server gives each
            ' connection its own id.
            Case "spid" : Return "51"
            Case "version" : Return QuoteStr("Microsoft SQL Server 2005 - 9.00.1399 (stand-in over SQLite)")
            Case "servername" : Return QuoteStr(Environment.MachineName)
            Case "language" : Return "'us_english'"
        End Select
        Throw New SqlErr(137, "Must declare the scalar variable ""@@" & name & """.")
    End Function

    Private Shared Function Literal(v As Object) As String
        If IsNull(v) Then Return "NULL"
        If TypeOf v Is String Then Return QuoteStr(CStr(v))
        Return AsText(v)
    End Function

    Public Function Attach(db As String) As String
        Dim real = Catalog.FindDb(db)
        If real Is Nothing Then Throw New SqlErr(911, "Database '" & db & "' does not exist. Make sure that the name is entered correctly.")
        If attached.Contains(real) Then Return real
        ' Reaching a second database fails once a transaction is open, because SQLite cannot
        ' ATTACH inside a transaction. SQL Server allows cross-database references inside a
        ' transaction.
        If tranCount > 0 Then Throw New SqlErr(40000, "The SQL Server stand-in cannot reach database '" & db & "' from inside a transaction.")
        RawExec(conn, "ATTACH DATABASE " & QuoteStr(Catalog.PathOf(real)) & " AS " & QuoteName(real))
        attached.Add(real)
        Return real
    End Function

    ' ---------- batches ----------
    Public Sub ExecuteBatch(sql As String, params As Dictionary(Of String, Object), sink As TdsSession.OutputSink)
        vars = New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        varTypes = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        If params IsNot Nothing Then
            For Each kv In params : vars(kv.Key) = ToSqlite(kv.Value) : Next
        End If
        ' SQL Server itself rejects GO as a syntax error, since only client tools treat it as a
        ' separator. This stub splits on any line holding just GO, case-insensitive, with an
        ' optional semicolon, and runs each part as its own batch.
        For Each part In Regex.Split(sql, "^[ \t]*go[ \t]*;?[ \t]*\r?$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
            If part.Trim() = "" Then Continue For
            Dim stmts = ParseBatch(Tokenize(part))
            ' As on SQL Server: CREATE/ALTER VIEW must start its batch (whose text is kept as the view's
            ' definition), and a batch may start with a procedure name without EXEC.
            For k = 0 To stmts.Count - 1
                If (k > 0 OrElse Not TypeOf stmts(k) Is SimpleStmt) AndAlso DefinesView(stmts(k)) Then Throw New SqlErr(111, "'CREATE VIEW' must be the first statement in a query batch.")
                If k > 0 AndAlso TypeOf stmts(k) Is SimpleStmt AndAlso DirectCast(stmts(k), SimpleStmt).Tokens.Count > 1 AndAlso DirectCast(stmts(k), SimpleStmt).Tokens(0).IsW("create", "alter") AndAlso DirectCast(stmts(k), SimpleStmt).Tokens(1).IsW("procedure", "proc") Then Throw New SqlErr(111, "'CREATE/ALTER PROCEDURE' must be the first statement in a query batch.")
            Next
            If stmts.Count > 0 AndAlso TypeOf stmts(0) Is SimpleStmt Then
                Dim first = DirectCast(stmts(0), SimpleStmt)
                If first.First.Kind = TK.Word AndAlso Not IsStartWord(first.First.Text) Then first.Tokens.Insert(0, Tok.W("exec"))
            End If
            batchText = part
            Try
                For Each st In stmts : Exec(st, sink) : Next
            Catch ex As ReturnSignal
            End Try
        Next
    End Sub

    Private Shared Function DefinesView(st As Stmt) As Boolean
        If TypeOf st Is SimpleStmt Then
            Dim t = DirectCast(st, SimpleStmt).Tokens
            Return t.Count > 1 AndAlso t(0).IsW("create", "alter") AndAlso t(1).IsW("view")
        ElseIf TypeOf st Is IfStmt Then
            Dim i = DirectCast(st, IfStmt)
            Return DefinesView(i.ThenPart) OrElse (i.ElsePart IsNot Nothing AndAlso DefinesView(i.ElsePart))
        ElseIf TypeOf st Is WhileStmt Then
            Return DefinesView(DirectCast(st, WhileStmt).Body)
        ElseIf TypeOf st Is BlockStmt Then
            Return DirectCast(st, BlockStmt).Items.Any(AddressOf DefinesView)
        End If
        Return False
    End Function

    ' The definition text of a view, as sp_helptext shows it: the batch that created it.
    Private Sub KeepViewText(t As List(Of Tok))
        Dim asAt = t.FindIndex(Function(x) x.IsW("as"))
        If asAt < 3 Then Return
        Using cmd = conn.CreateCommand()
            cmd.CommandText = "insert or replace into main.__viewtext(name, text) values(@n, @t)"
            cmd.Parameters.Add(New SqliteParameter("@n", t(asAt - 1).Text))
            cmd.Parameters.Add(New SqliteParameter("@t", batchText))
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Sub Exec(st As Stmt, sink As TdsSession.OutputSink)
        If TypeOf st Is IfStmt Then
            Dim i = DirectCast(st, IfStmt)
            If Cond(i.Cond) Then
                Exec(i.ThenPart, sink)
            ElseIf i.ElsePart IsNot Nothing Then
                Exec(i.ElsePart, sink)
            End If
        ElseIf TypeOf st Is WhileStmt Then
            Dim w = DirectCast(st, WhileStmt)
            Dim guard = 0
            While Cond(w.Cond)
                Exec(w.Body, sink)
                guard += 1
                ' After 10,000,000 iterations a WHILE loop fails with error 40000; SQL Server has
                ' no such limit.
                If guard > 10000000 Then Throw New SqlErr(40000, "WHILE loop ran too long.")
            End While
        ElseIf TypeOf st Is BlockStmt Then
            For Each x In DirectCast(st, BlockStmt).Items : Exec(x, sink) : Next
        Else
            ExecSimple(DirectCast(st, SimpleStmt).Tokens, sink)
        End If
    End Sub

    Private Function Cond(toks As List(Of Tok)) As Boolean
        Dim tr As New Translator(Me)
        Dim v = Scalar("select case when " & tr.Sql(toks) & " then 1 else 0 end", tr)
        Return Not IsNull(v) AndAlso CLng(v) = 1
    End Function

    Private Function Eval(toks As List(Of Tok)) As Object
        Dim tr As New Translator(Me)
        Return Scalar("select " & tr.Sql(toks), tr)
    End Function

    ' ---------- SQLite access ----------
    Private Function MakeCommand(sql As String, tr As Translator) As SqliteCommand
        If sql.IndexOf("sysdatabases", StringComparison.OrdinalIgnoreCase) >= 0 Then RefreshSysDatabases()
        Dim cmd = conn.CreateCommand()
        cmd.CommandText = sql
        If tr IsNot Nothing Then
            For Each v In tr.UsedVars
                cmd.Parameters.Add(New SqliteParameter("@" & v, vars(v)))
            Next
        End If
        FnBase.PendingError = Nothing
        Return cmd
    End Function

    Private Sub RefreshSysDatabases()
        RawExec(conn, "delete from temp.sysdatabases")
        Dim id = 1
        For Each n In Catalog.ListDbs()
            Using cmd = conn.CreateCommand()
                cmd.CommandText = "insert into temp.sysdatabases values(@n, @id, NULL, 0, 0, '2000-01-01 00:00:00.000', @f, 90)"
                cmd.Parameters.Add(New SqliteParameter("@n", n))
                cmd.Parameters.Add(New SqliteParameter("@id", CLng(id)))
                cmd.Parameters.Add(New SqliteParameter("@f", Catalog.PathOf(n)))
                cmd.ExecuteNonQuery()
            End Using
            id += 1
        Next
    End Sub

    Private Shared Sub CheckPending()
        Dim e = FnBase.PendingError
        FnBase.PendingError = Nothing
        If e IsNot Nothing Then
            If TypeOf e Is SqlErr Then Throw e
            Throw New SqlErr(50000, e.Message)
        End If
    End Sub

    Private Function NonQuery(sql As String, tr As Translator) As Long
        Try
            Using cmd = MakeCommand(sql, tr)
                Dim n = cmd.ExecuteNonQuery()
                CheckPending()
                Return Math.Max(0, n)
            End Using
        Catch ex As SqliteException
            Throw MapError(ex, sql)
        End Try
    End Function

    Private Function Scalar(sql As String, tr As Translator) As Object
        Dim rs = Query(sql, tr)
        If rs.Rows.Count = 0 OrElse rs.Columns.Count = 0 Then Return DBNull.Value
        Return ToSqlite(rs.Rows(0)(0))
    End Function

    Private Function Query(sql As String, tr As Translator) As ResultSet
        Try
            Using cmd = MakeCommand(sql, tr)
                Using r = cmd.ExecuteReader()
                    Dim n = r.FieldCount
                    Dim names(n - 1) As String, decls(n - 1) As String
                    For i = 0 To n - 1
                        names(i) = r.GetName(i)
                        Try
                            decls(i) = r.GetDataTypeName(i)
                        Catch
                            decls(i) = ""
                        End Try
                    Next
                    Dim raw As New List(Of Object())
                    While r.Read()
                        Dim row(n - 1) As Object
                        For i = 0 To n - 1
                            row(i) = SafeGet(r, i)
                        Next
                        raw.Add(row)
                    End While
                    CheckPending()
                    Return BuildResult(names, decls, raw)
                End Using
            End Using
        Catch ex As SqliteException
            Throw MapError(ex, sql)
        End Try
    End Function

    Private Shared Function SafeGet(r As SqliteDataReader, i As Integer) As Object
        If r.IsDBNull(i) Then Return DBNull.Value
        Try
            Return r.GetValue(i)
        Catch
            Try
                Return r.GetString(i)
            Catch
                Return DBNull.Value
            End Try
        End Try
    End Function

    Private Shared Function MapError(ex As SqliteException, sql As String) As SqlErr
        If Environment.GetEnvironmentVariable("SQLSTANDIN_DEBUG") <> "" Then Console.Error.WriteLine("SQLite error: " & ex.Message & " in: " & sql)
        Dim m = ex.Message
        Dim nl = m.IndexOf(vbLf)
        If nl >= 0 Then m = m.Substring(nl + 1).Trim()
        If m.Contains("__dtconv") Then
            Dim pe = TryCast(FnBase.PendingError, SqlErr)
            FnBase.PendingError = Nothing
            Return If(pe, New SqlErr(241, "Conversion failed when converting date and/or time from character string."))
        End If
        Dim g As Match
        g = Regex.Match(m, "no such table: (?:\w+\.)?(.+)$")
        If g.Success Then Return New SqlErr(208, "Invalid object name '" & g.Groups(1).Value & "'.")
        g = Regex.Match(m, "no such column: (.+)$")
        If g.Success Then Return New SqlErr(207, "Invalid column name '" & g.Groups(1).Value.Trim(""""c) & "'.")
        g = Regex.Match(m, "(?:table|view|index) ""?([^""]+?)""? already exists")
        If g.Success Then Return New SqlErr(2714, "There is already an object named '" & g.Groups(1).Value & "' in the database.")
        g = Regex.Match(m, "UNIQUE constraint failed: (\w+)\.")
        If g.Success Then Return New SqlErr(2627, "Violation of PRIMARY KEY or UNIQUE KEY constraint. Cannot insert duplicate key in object 'dbo." & g.Groups(1).Value & "'. The statement has been terminated.")
        g = Regex.Match(m, "NOT NULL constraint failed: (\w+)\.(\w+)")
        If g.Success Then Return New SqlErr(515, "Cannot insert the value NULL into column '" & g.Groups(2).Value & "', table '" & g.Groups(1).Value & "'; column does not allow nulls. The statement has been terminated.")
        g = Regex.Match(m, "duplicate column name: (.+)$")
        If g.Success Then Return New SqlErr(2705, "Column names in each table must be unique. Column name '" & g.Groups(1).Value & "' is specified more than once.")
        g = Regex.Match(m, "near ""([^""]*)"": syntax error")
        If g.Success Then Return New SqlErr(102, "Incorrect syntax near '" & g.Groups(1).Value & "'.")
        g = Regex.Match(m, "no such function: (\w+)")
        If g.Success Then Return New SqlErr(195, "'" & g.Groups(1).Value & "' is not a recognized built-in function name.")
        ' SQLite errors that match none of the patterns above come back as error 50000 carrying
        ' SQLite's own message text, not SQL Server's number and wording.
        Return New SqlErr(50000, m)
    End Function

    ' ---------- result typing ----------
    Private Shared Function BaseType(decl As String, ByRef a1 As Integer, ByRef a2 As Integer) As String
        decl = If(decl, "").ToLowerInvariant().Trim()
        a1 = -1 : a2 = -1
        Dim p = decl.IndexOf("("c)
        If p < 0 Then Return decl
        Dim parts = decl.Substring(p + 1).TrimEnd(")"c).Split(","c)
        Integer.TryParse(parts(0).Trim(), a1)
        If parts.Length > 1 Then Integer.TryParse(parts(1).Trim(), a2)
        Return decl.Substring(0, p).Trim()
    End Function

    Private Function BuildResult(names As String(), decls As String(), raw As List(Of Object())) As ResultSet
        Dim rs As New ResultSet()
        For i = 0 To names.Length - 1
            Dim col As New ResultColumn With {.Name = ColumnName(names(i))}
            Dim values(raw.Count - 1) As Object
            If Not TryDecl(decls(i), raw, i, col, values) Then Infer(raw, i, col, values)
            rs.Columns.Add(col)
            For r = 0 To raw.Count - 1 : raw(r)(i) = values(r) : Next
        Next
        If Not fmtOnly Then rs.Rows = raw
        Return rs
    End Function

    Private Shared Function ColumnName(n As String) As String
        If n Is Nothing Then Return ""
        If n.IndexOfAny({"("c, "'"c, "@"c}) >= 0 Then Return ""
        Dim x As Object = Nothing
        If ToNumber(n, x) OrElse n.ToUpperInvariant() = "NULL" Then Return ""
        Return n
    End Function

    Private Shared Function TryDecl(decl As String, raw As List(Of Object()), i As Integer, col As ResultColumn, values As Object()) As Boolean
        Dim a1, a2 As Integer
        Dim bt = BaseType(decl, a1, a2)
        Dim type As WireType
        Select Case bt
            Case "int", "integer", "smallint", "tinyint" : type = WireType.Int4
            Case "bigint" : type = WireType.Int8
            Case "bit", "boolean" : type = WireType.Bit
            Case "float", "real", "double" : type = WireType.Float
            Case "decimal", "numeric"
                type = WireType.Numeric
                col.Precision = CByte(If(a1 > 0 AndAlso a1 <= 38, a1, 18))
                col.Scale = CByte(If(a2 >= 0 AndAlso a2 <= col.Precision, a2, 0))
            Case "money", "smallmoney"
                type = WireType.Numeric : col.Precision = 19 : col.Scale = 4
            Case "datetime", "smalldatetime", "date", "datetime2", "time", "timestamp"
                type = WireType.DateTime
            Case "char", "varchar", "nchar", "nvarchar", "text", "ntext", "uniqueidentifier", "sysname", "xml", "clob"
                type = WireType.NVarChar
            Case Else
                Return False
        End Select
        For r = 0 To raw.Count - 1
            Dim v = raw(r)(i)
            If IsNull(v) Then values(r) = DBNull.Value : Continue For
            Dim n As Object = Nothing
            Select Case type
                Case WireType.Int4, WireType.Int8
                    If TypeOf v Is String AndAlso CStr(v).Trim() = "" Then v = 0L
                    If TypeOf v Is Boolean Then v = If(CBool(v), 1L, 0L)
                    If Not ToNumber(v, n) OrElse TypeOf n Is Double Then Return False
                    If CLng(n) > Integer.MaxValue OrElse CLng(n) < Integer.MinValue Then type = WireType.Int8
                    values(r) = CLng(n)
                Case WireType.Bit
                    If TypeOf v Is String AndAlso CStr(v).Trim().ToLowerInvariant() = "true" Then
                        values(r) = True
                    ElseIf TypeOf v Is String AndAlso (CStr(v).Trim().ToLowerInvariant() = "false" OrElse CStr(v).Trim() = "") Then
                        values(r) = False
                    ElseIf ToNumber(v, n) Then
                        values(r) = CDbl(n) <> 0
                    Else
                        Return False
                    End If
                Case WireType.Float, WireType.Numeric
                    If TypeOf v Is String AndAlso CStr(v).Trim() = "" Then v = 0L
                    If TypeOf v Is Decimal Then
                        values(r) = If(type = WireType.Numeric, CObj(CDec(v)), CObj(CDbl(v)))
                    ElseIf ToNumber(v, n) Then
                        If type = WireType.Numeric Then
                            Try
                                values(r) = If(TypeOf n Is Long, CDec(CLng(n)), CDec(CDbl(n)))
                            Catch
                                Return False
                            End Try
                        Else
                            values(r) = CDbl(n)
                        End If
                    Else
                        Return False
                    End If
                Case WireType.DateTime
                    Dim d As Date
                    If TypeOf v Is Long OrElse TypeOf v Is Double OrElse Not ToDate(v, d) Then Return False
                    If d.Year < 1753 Then Return False
                    values(r) = d
                Case Else
                    values(r) = If(TypeOf v Is Boolean, If(CBool(v), "1", "0"), AsText(v))
            End Select
        Next
        If type = WireType.NVarChar AndAlso values.Any(Function(v) TypeOf v Is String AndAlso CStr(v).Length > 4000) Then type = WireType.NText
        col.Type = type
        Return True
    End Function

    ' Text in the form this stand-in stores datetime values in (getdate(), datetime variables).
    Private Shared Function IsDateText(s As String) As Boolean
        Dim d As Date
        Return s.Length = 23 AndAlso Date.TryParseExact(s, "yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture, DateTimeStyles.None, d)
    End Function

    Private Shared Sub Infer(raw As List(Of Object()), i As Integer, col As ResultColumn, values As Object())
        Dim allInt = True, allNum = True, allBool = True, allDate = True, allDec = True, any = False
        For Each row In raw
            Dim v = row(i)
            If IsNull(v) Then Continue For
            any = True
            Dim isInt = TypeOf v Is Long OrElse TypeOf v Is Integer OrElse TypeOf v Is Short OrElse TypeOf v Is Byte
            If Not isInt Then allInt = False
            If Not (isInt OrElse TypeOf v Is Double OrElse TypeOf v Is Single OrElse TypeOf v Is Decimal) Then allNum = False
            If Not TypeOf v Is Boolean Then allBool = False
            If Not TypeOf v Is Date Then allDate = False
            If Not TypeOf v Is Decimal Then allDec = False
        Next
        Dim type As WireType
        If Not any OrElse allInt Then
            type = WireType.Int4
            For Each row In raw
                If Not IsNull(row(i)) AndAlso (CLng(row(i)) > Integer.MaxValue OrElse CLng(row(i)) < Integer.MinValue) Then type = WireType.Int8
            Next
        ElseIf allBool Then
            type = WireType.Bit
        ElseIf allDec Then
            type = WireType.Numeric : col.Precision = 38 : col.Scale = 10
        ElseIf allNum Then
            type = WireType.Float
        ElseIf allDate OrElse raw.All(Function(row) IsNull(row(i)) OrElse (TypeOf row(i) Is String AndAlso IsDateText(CStr(row(i))))) Then
            type = WireType.DateTime
            For Each row In raw
                If TypeOf row(i) Is String Then row(i) = Date.ParseExact(CStr(row(i)), "yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture)
            Next
        Else
            type = WireType.NVarChar
        End If
        For r = 0 To raw.Count - 1
            Dim v = raw(r)(i)
            If IsNull(v) Then
                values(r) = DBNull.Value
            ElseIf type = WireType.NVarChar Then
                values(r) = If(TypeOf v Is Boolean, If(CBool(v), "1", "0"), AsText(v))
            ElseIf type = WireType.Float Then
                values(r) = CDbl(v)
            ElseIf type = WireType.Int4 OrElse type = WireType.Int8 Then
                values(r) = CLng(v)
            Else
                values(r) = v
            End If
        Next
        If type = WireType.NVarChar AndAlso values.Any(Function(v) TypeOf v Is String AndAlso CStr(v).Length > 4000) Then type = WireType.NText
        col.Type = type
    End Sub

    ' ---------- statements ----------
    Private Sub ExecSimple(t As List(Of Tok), sink As TdsSession.OutputSink)
        Dim f = t(0)
        If f.Kind <> TK.Word Then Throw New SqlErr(102, "Incorrect syntax near '" & f.Text & "'.")
        Select Case f.Text.ToLowerInvariant()
            Case "select" : ExecSelect(t, sink)
            Case "insert" : ExecInsert(t, sink)
            Case "update" : ExecUpdate(t, sink)
            Case "delete" : ExecDelete(t, sink)
            Case "create" : ExecCreate(t, sink)
            Case "drop" : ExecDrop(t)
            Case "alter" : ExecAlter(t)
            Case "declare" : ExecDeclare(t)
            Case "set" : ExecSet(t)
            Case "use"
                If t.Count < 2 Then Throw New SqlErr(102, "Incorrect syntax near 'use'.")
                UseDb(t(1).Text, sink)
            Case "begin" : BeginTran()
            Case "commit" : CommitTran()
            Case "rollback" : RollbackTran()
            ' PRINT sends no message to the client, and GRANT changes no permissions. SAVE
            ' TRANSACTION sets no savepoint, so a later ROLLBACK naming it rolls back everything,
            ' as RollbackTran does.
            Case "save", "go", "print", "grant" ' nothing to do
            Case "exec", "execute" : ExecProc(t, sink)
            Case "truncate"
                If t.Count < 3 OrElse Not t(1).IsW("table") Then Throw New SqlErr(102, "Incorrect syntax near 'truncate'.")
                Dim tr As New Translator(Me)
                Dim name = t(t.Count - 1).Text
                NonQuery("delete from " & tr.Sql(t.Skip(2).ToList()), tr)
                RawExec(conn, "update sqlite_sequence set seq = coalesce((select seed - 1 from __identity where tbl = " & QuoteStr(name) & "), 0) where name = " & QuoteStr(name))
            Case "return" : Throw New ReturnSignal()
            Case Else
                Throw New SqlErr(156, "Incorrect syntax near the keyword '" & f.Text & "'.")
        End Select
    End Sub

    Private Function TopLevelIndex(t As List(Of Tok), word As String, Optional start As Integer = 0) As Integer
        For i = start To t.Count - 1
            If t(i).IsW(word) Then Return i
        Next
        Return -1
    End Function

    Private Sub ExecSelect(t As List(Of Tok), sink As TdsSession.OutputSink)
        ' select @v = expr, ... [from ...]
        If t.Count > 2 AndAlso t(1).Kind = TK.Var AndAlso Not t(1).Text.StartsWith("@@") AndAlso t(2).IsOp("=") Then
            Dim fromAt = TopLevelIndex(t, "from")
            Dim listEnd = If(fromAt < 0, t.Count, fromAt)
            Dim items = SplitCommas(t.GetRange(1, listEnd - 1))
            Dim names As New List(Of String)
            Dim q As New List(Of Tok) From {Tok.W("select")}
            For Each it In items
                If it.Count < 3 OrElse it(0).Kind <> TK.Var OrElse Not it(1).IsOp("=") Then Throw New SqlErr(141, "A SELECT statement that assigns a value to a variable must not be combined with data-retrieval operations.")
                names.Add(it(0).Text.Substring(1))
                If q.Count > 1 Then q.Add(Tok.O(","))
                q.AddRange(it.Skip(2))
            Next
            q.AddRange(t.Skip(listEnd))
            Dim tr As New Translator(Me)
            Dim rs = Query(tr.Sql(q), tr)
            For Each n In names
                If Not vars.ContainsKey(n) Then Throw New SqlErr(137, "Must declare the scalar variable ""@" & n & """.")
            Next
            If rs.Rows.Count > 0 Then
                Dim last = rs.Rows(rs.Rows.Count - 1)
                For k = 0 To names.Count - 1 : SetVar(names(k), last(k)) : Next
            End If
            lastRowCount = rs.Rows.Count
            Return
        End If
        ' select ... into table from ...
        Dim intoAt = TopLevelIndex(t, "into")
        If intoAt > 0 AndAlso intoAt + 1 < t.Count Then
            Dim fromAt = TopLevelIndex(t, "from")
            If fromAt < 0 OrElse intoAt < fromAt Then
                Dim target = t(intoAt + 1)
                Dim q As New List(Of Tok)(t)
                q.RemoveRange(intoAt, 2)
                Dim tr As New Translator(Me)
                Dim isTemp = target.Text.StartsWith("#")
                NonQuery("create " & If(isTemp, "temp ", "") & "table " & QuoteName(target.Text) & " as " & tr.Sql(q), tr)
                Dim n = CLng(Scalar("select count(*) from " & QuoteName(target.Text), Nothing))
                lastRowCount = n
                sink.Count(n, Not noCount)
                Return
            End If
        End If
        Dim tr2 As New Translator(Me)
        Dim result = Query(tr2.Sql(t), tr2)
        lastRowCount = result.Rows.Count
        sink.Result(result)
    End Sub

    Private Sub SetVar(name As String, value As Object)
        Dim type As String = Nothing
        value = ToSqlite(value)
        If varTypes.TryGetValue(name, type) AndAlso Not IsNull(value) Then
            Dim a1, a2 As Integer
            Dim bt = BaseType(type, a1, a2)
            If (bt = "varchar" OrElse bt = "nvarchar" OrElse bt = "char" OrElse bt = "nchar") AndAlso type.IndexOf("("c) < 0 Then type = bt & "(1)"
            Try
                value = ToSqlite(ConvertTo(type, value, 0))
            Catch ex As SqlErr When ex.Number = 243
            End Try
        End If
        vars(name) = value
    End Sub

    Private Sub ExecDeclare(t As List(Of Tok))
        For Each item In SplitCommas(t.Skip(1).ToList())
            If item.Count < 2 OrElse item(0).Kind <> TK.Var Then Throw New SqlErr(102, "Incorrect syntax near 'declare'.")
            Dim name = item(0).Text.Substring(1)
            Dim j = 1
            If item(j).IsW("as") Then j += 1
            Dim eq = item.FindIndex(Function(x) x.IsOp("="))
            Dim typeToks = item.GetRange(j, If(eq < 0, item.Count, eq) - j)
            ' Table and cursor variables are refused here, while SQL Server supports both.
            If typeToks.Count > 0 AndAlso typeToks(0).IsW("table", "cursor") Then Throw New SqlErr(40000, "DECLARE of a " & typeToks(0).Text & " variable is not supported by the SQL Server stand-in.")
            If vars.ContainsKey(name) AndAlso varTypes.ContainsKey(name) Then Throw New SqlErr(134, "The variable name '@" & name & "' has already been declared. Variable names must be unique within a query batch or stored procedure.")
            varTypes(name) = New Translator(Me).TypeText(typeToks)
            vars(name) = DBNull.Value
            If eq > 0 Then SetVar(name, Eval(item.Skip(eq + 1).ToList()))
        Next
    End Sub

    Private Sub ExecSet(t As List(Of Tok))
        If t.Count >= 3 AndAlso t(1).Kind = TK.Var Then
            Dim name = t(1).Text.Substring(1)
            If Not vars.ContainsKey(name) Then Throw New SqlErr(137, "Must declare the scalar variable """ & t(1).Text & """.")
            Dim expr = t.Skip(3).ToList()
            If t(2).IsOp("+=") OrElse t(2).IsOp("-=") Then
                expr = New List(Of Tok) From {t(1), Tok.O(t(2).Text.Substring(0, 1)), Tok.G(expr)}
            ElseIf Not t(2).IsOp("=") Then
                Throw New SqlErr(102, "Incorrect syntax near '" & t(2).Text & "'.")
            End If
            SetVar(name, Eval(expr))
            Return
        End If
        If t.Count >= 3 AndAlso t(1).IsW("nocount") Then noCount = t(2).IsW("on")
        If t.Count >= 3 AndAlso t(1).IsW("fmtonly") Then fmtOnly = t(2).IsW("on")
        ' other SET options (ansi_nulls, dateformat, transaction isolation level, ...) change nothing here
    End Sub

    Private Sub UseDb(name As String, sink As TdsSession.OutputSink)
        Dim real = Catalog.FindDb(name)
        If real Is Nothing Then Throw New SqlErr(911, "Database '" & name & "' does not exist. Make sure that the name is entered correctly.")
        If String.Equals(real, DatabaseName, StringComparison.OrdinalIgnoreCase) Then Return
        ' USE fails inside an open transaction in this stub, because the SQLite connection is
        ' replaced. SQL Server allows USE within a transaction.
        If tranCount > 0 Then Throw New SqlErr(40000, "The SQL Server stand-in cannot change database inside a transaction.")
        Dim old = DatabaseName
        OpenDb(real)
        sink.DatabaseChanged(real, old)
    End Sub

    Private Sub BeginTran()
        If tranCount = 0 Then RawExec(conn, "BEGIN")
        tranCount += 1
    End Sub

    Private Sub CommitTran()
        If tranCount = 0 Then Throw New SqlErr(3902, "The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.")
        tranCount -= 1
        If tranCount = 0 Then
            Try
                RawExec(conn, "COMMIT")
            Catch ex As SqliteException
                Throw MapError(ex, "COMMIT")
            End Try
        End If
    End Sub

    Private Sub RollbackTran()
        If tranCount = 0 Then Throw New SqlErr(3903, "The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.")
        ' Any ROLLBACK, even one naming a savepoint, resets the count to zero and undoes the whole
        ' transaction. In SQL Server, a rollback to a savepoint keeps the transaction and
        ' @@trancount. Errors from SQLite's ROLLBACK are swallowed.
        tranCount = 0
        Try
            RawExec(conn, "ROLLBACK")
        Catch ex As SqliteException
        End Try
    End Sub

    Private Sub ExecProc(t As List(Of Tok), sink As TdsSession.OutputSink)
        If t.Count < 2 Then Throw New SqlErr(102, "Incorrect syntax near 'exec'.")
        Dim name = t(1).Text
        Dim j = 2
        While j + 1 < t.Count AndAlso t(j).IsOp(".")
            name = t(j + 1).Text : j += 2
        End While
        If name.ToLowerInvariant() = "sp_reset_connection" Then
            ResetConnection()
            Return
        End If
        ' Only views have stored text here. A procedure name is not in sqlite_master, so
        ' sp_helptext on a procedure fails with 15009, whereas SQL Server returns the procedure's
        ' definition.
        If name.ToLowerInvariant() = "sp_helptext" AndAlso j < t.Count Then
            HelpText(t(t.Count - 1).Text.Split("."c).Last(), sink)
            Return
        End If
        ' sp_columns returns only four columns: owner, table, column name and ordinal position.
        ' SQL Server's sp_columns also returns type, length, nullability and more. An unknown
        ' table gives an empty result.
        If name.ToLowerInvariant() = "sp_columns" AndAlso j < t.Count Then
            Columns(t(t.Count - 1).Text.Split("."c).Last(), sink)
            Return
        End If
        Dim text = Scalar("select text from main.__proctext where name = " & QuoteStr(name), Nothing)
        If IsNull(text) Then Throw New SqlErr(2812, "Could not find stored procedure '" & name & "'.")
        RunProc(CStr(text), t.Skip(j).ToList(), sink)
    End Sub

    ' ---------- stored procedures ----------
    Private Class ProcParam
        Public Name As String
        Public TypeToks As List(Of Tok)
        Public DefaultToks As List(Of Tok)
    End Class

    Private Class ProcDef
        Public Name As String
        Public Params As New List(Of ProcParam)
        Public Body As List(Of Tok)
    End Class

    ' CREATE PROCEDURE name [@p [as] type [= default] [output], ...] [with ...] AS body
    Private Shared Function ReadProc(t As List(Of Tok)) As ProcDef
        Dim d As New ProcDef
        Dim j = 2
        While j + 2 < t.Count AndAlso t(j + 1).IsOp(".")
            j += 2
        End While
        If j >= t.Count OrElse Not t(j).IsName Then Throw New SqlErr(102, "Incorrect syntax near '" & t(1).Text & "'.")
        d.Name = t(j).Text
        j += 1
        Dim asAt = j
        While asAt < t.Count AndAlso Not (t(asAt).IsW("as") AndAlso t(asAt - 1).Kind <> TK.Var)
            asAt += 1
        End While
        If asAt >= t.Count Then Throw New SqlErr(156, "Incorrect syntax near the keyword 'procedure'.")
        Dim head = t.GetRange(j, asAt - j)
        Dim withAt = head.FindIndex(Function(x) x.IsW("with", "for"))
        If withAt >= 0 Then head = head.Take(withAt).ToList()
        If head.Count = 1 AndAlso head(0).Kind = TK.Group Then head = head(0).Children
        If head.Count > 0 Then
            For Each item In SplitCommas(head)
                If item.Count < 2 OrElse item(0).Kind <> TK.Var Then Throw New SqlErr(102, "Incorrect syntax near '" & If(item.Count > 0, item(0).Text, ",") & "'.")
                Dim p As New ProcParam With {.Name = item(0).Text.Substring(1)}
                Dim k = If(item(1).IsW("as"), 2, 1)
                Dim eq = item.FindIndex(Function(x) x.IsOp("="))
                Dim typeEnd = If(eq < 0, item.Count, eq)
                Dim rest = item.Skip(typeEnd).ToList()
                p.TypeToks = item.GetRange(k, typeEnd - k).Where(Function(x) Not x.IsW("output", "out", "readonly")).ToList()
                If eq >= 0 Then p.DefaultToks = item.Skip(eq + 1).Where(Function(x) Not x.IsW("output", "out", "readonly")).ToList()
                d.Params.Add(p)
            Next
        End If
        d.Body = t.Skip(asAt + 1).ToList()
        Return d
    End Function

    Private Sub CreateProc(t As List(Of Tok))
        Dim d = ReadProc(t)
        ParseBatch(d.Body)
        If Not IsNull(Scalar("select 1 from sysobjects where name = " & QuoteStr(d.Name), Nothing)) Then Throw New SqlErr(2714, "There is already an object named '" & d.Name & "' in the database.")
        Using cmd = conn.CreateCommand()
            cmd.CommandText = "insert into main.__proctext(name, text) values(@n, @t)"
            cmd.Parameters.Add(New SqliteParameter("@n", d.Name))
            cmd.Parameters.Add(New SqliteParameter("@t", batchText))
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ' EXEC of a stored procedure: the arguments (evaluated in the caller's scope) are bound to the
    ' declared parameters as variables, and the body runs as a batch with its own variables.
    Private Sub RunProc(text As String, argToks As List(Of Tok), sink As TdsSession.OutputSink)
        Dim stmts = ParseBatch(Tokenize(text))
        Dim d = ReadProc(DirectCast(stmts(0), SimpleStmt).Tokens)
        Dim given As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Dim pos = 0
        For Each a In If(argToks.Count = 0, New List(Of List(Of Tok)), SplitCommas(argToks))
            If a.Count > 0 AndAlso a(a.Count - 1).IsW("output", "out") Then a = a.Take(a.Count - 1).ToList()
            Dim pname As String
            If a.Count >= 2 AndAlso a(0).Kind = TK.Var AndAlso a(1).IsOp("=") Then
                pname = a(0).Text.Substring(1)
                a = a.Skip(2).ToList()
                If Not d.Params.Any(Function(p) String.Equals(p.Name, pname, StringComparison.OrdinalIgnoreCase)) Then Throw New SqlErr(8145, "@" & pname & " is not a parameter for procedure " & d.Name & ".")
            Else
                If pos >= d.Params.Count Then Throw New SqlErr(8144, "Procedure or function " & d.Name & " has too many arguments specified.")
                pname = d.Params(pos).Name
            End If
            pos += 1
            If a.Count = 0 Then Throw New SqlErr(102, "Incorrect syntax near ','.")
            If Not (a.Count = 1 AndAlso a(0).IsW("default")) Then given(pname) = Eval(a)
        Next
        Dim savedVars = vars, savedTypes = varTypes
        If procDepth >= 32 Then Throw New SqlErr(217, "Maximum stored procedure, function, trigger, or view nesting level exceeded (limit 32).")
        procDepth += 1
        vars = New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        varTypes = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Try
            For Each p In d.Params
                varTypes(p.Name) = New Translator(Me).TypeText(p.TypeToks)
                vars(p.Name) = DBNull.Value
                Dim v As Object = Nothing
                If given.TryGetValue(p.Name, v) Then
                    Try
                        SetVar(p.Name, v)
                    Catch ex As SqlErr When ex.Number = 241 OrElse ex.Number = 242 OrElse ex.Number = 245
                        ' The message always says varchar, whatever the argument's actual type
                        ' was.
                        Throw New SqlErr(8114, "Error converting data type varchar to " & varTypes(p.Name) & ".")
                    End Try
                ElseIf p.DefaultToks IsNot Nothing Then
                    SetVar(p.Name, Eval(p.DefaultToks))
                Else
                    Throw New SqlErr(201, "Procedure or function '" & d.Name & "' expects parameter '@" & p.Name & "', which was not supplied.")
                End If
            Next
            Try
                For Each st In ParseBatch(d.Body) : Exec(st, sink) : Next
            Catch ex As ReturnSignal
            End Try
        Finally
            vars = savedVars : varTypes = savedTypes
            procDepth -= 1
        End Try
    End Sub

    ' sp_helptext: the view's definition in rows of at most 255 characters, split after each line end.
    Private Sub HelpText(name As String, sink As TdsSession.OutputSink)
        Dim obj = Scalar("select type from main.sqlite_master where name = " & QuoteStr(name) & " collate nocase and type in ('table', 'view')", Nothing)
        If IsNull(obj) Then Throw New SqlErr(15009, "The object '" & name & "' does not exist in database '" & DatabaseName & "' or is invalid for this operation.")
        Dim text = Scalar("select text from main.__viewtext where name = " & QuoteStr(name), Nothing)
        If IsNull(text) Then Throw New SqlErr(15197, "There is no text for object '" & name & "'.")
        Dim rs As New ResultSet()
        rs.Columns.Add(New ResultColumn With {.Name = "Text", .Type = WireType.NVarChar})
        For Each line In Regex.Split(CStr(text), "(?<=\n)")
            For p = 0 To line.Length - 1 Step 255
                rs.Rows.Add(New Object() {line.Substring(p, Math.Min(255, line.Length - p))})
            Next
        Next
        lastRowCount = rs.Rows.Count
        sink.Result(rs)
    End Sub

    ' sp_columns: one row per column of the table, in table order (the columns a caller reads).
    Private Sub Columns(name As String, sink As TdsSession.OutputSink)
        Dim rs As New ResultSet()
        For Each c In {"TABLE_OWNER", "TABLE_NAME", "COLUMN_NAME"}
            rs.Columns.Add(New ResultColumn With {.Name = c, .Type = WireType.NVarChar})
        Next
        rs.Columns.Add(New ResultColumn With {.Name = "ORDINAL_POSITION", .Type = WireType.Int4})
        Dim cols = TableColumns(name)
        For i = 0 To cols.Count - 1
            rs.Rows.Add(New Object() {"dbo", name, cols(i), i + 1})
        Next
        lastRowCount = rs.Rows.Count
        sink.Result(rs)
    End Sub

    ' ---------- identity ----------
    Private Function IdentityColumn(table As String) As String
        Using cmd = conn.CreateCommand()
            cmd.CommandText = "select col from main.__identity where tbl = @t"
            cmd.Parameters.Add(New SqliteParameter("@t", table))
            Dim v = cmd.ExecuteScalar()
            Return If(IsNull(v), Nothing, CStr(v))
        End Using
    End Function

    Private Function TableColumns(table As String) As List(Of String)
        Dim cols As New List(Of String)
        Using cmd = conn.CreateCommand()
            cmd.CommandText = "select name from pragma_table_info(@t)"
            cmd.Parameters.Add(New SqliteParameter("@t", table))
            Using r = cmd.ExecuteReader()
                While r.Read() : cols.Add(r.GetString(0)) : End While
            End Using
        End Using
        Return cols
    End Function

    Private Sub ExecInsert(t As List(Of Tok), sink As TdsSession.OutputSink)
        Dim q As New List(Of Tok) From {Tok.W("insert"), Tok.W("into")}
        Dim j = If(t.Count > 1 AndAlso t(1).IsW("into"), 2, 1)
        Dim nameStart = j
        While j < t.Count AndAlso (t(j).IsName OrElse t(j).IsOp(".")) AndAlso Not t(j).IsW("values", "select", "default", "exec", "execute")
            j += 1
        End While
        If j = nameStart Then Throw New SqlErr(102, "Incorrect syntax near 'insert'.")
        Dim table = t(j - 1).Text
        Dim local = (j - nameStart) <= 3 ' name, dbo.name
        q.AddRange(t.GetRange(nameStart, j - nameStart))
        Dim identCol = If(local, IdentityColumn(table), Nothing)
        If j < t.Count AndAlso t(j).Kind <> TK.Group AndAlso identCol IsNot Nothing AndAlso Not t(j).IsW("default") Then
            Dim cols = TableColumns(table).Where(Function(c) Not String.Equals(c, identCol, StringComparison.OrdinalIgnoreCase)).ToList()
            Dim g As New List(Of Tok)
            For Each c In cols
                If g.Count > 0 Then g.Add(Tok.O(","))
                g.Add(New Tok(TK.QName, c))
            Next
            q.Add(Tok.G(g))
        End If
        ' INSERT ... EXEC is refused here; SQL Server supports it.
        If j < t.Count AndAlso t(j).IsW("exec", "execute") Then Throw New SqlErr(40000, "INSERT ... EXEC is not supported by the SQL Server stand-in.")
        q.AddRange(t.Skip(j))
        Dim tr As New Translator(Me)
        Dim n = NonQuery(tr.Sql(q), tr)
        If n > 0 AndAlso identCol IsNot Nothing Then lastIdentity = Scalar("select last_insert_rowid()", Nothing)
        lastRowCount = n
        sink.Count(n, Not noCount)
    End Sub

    Private Class FromItem
        Public Table As List(Of Tok)
        Public AliasName As String
        Public OnCond As List(Of Tok)
        Public Kind As String = "inner"
        Public ReadOnly Property Name As String
            Get
                Return If(AliasName, Table(Table.Count - 1).Text)
            End Get
        End Property
    End Class

    Private Function ParseFrom(t As List(Of Tok)) As List(Of FromItem)
        Dim items As New List(Of FromItem)
        Dim cur As New List(Of Tok)
        Dim kind = "inner"
        Dim flush = Sub()
                        If cur.Count = 0 Then Throw New SqlErr(102, "Incorrect syntax near 'join'.")
                        Dim it As New FromItem With {.Kind = kind}
                        Dim onAt = cur.FindIndex(Function(x) x.IsW("on"))
                        Dim tbl = If(onAt < 0, cur, cur.GetRange(0, onAt))
                        If onAt >= 0 Then it.OnCond = cur.Skip(onAt + 1).ToList()
                        If tbl.Count >= 2 AndAlso tbl(tbl.Count - 1).IsName AndAlso Not tbl(tbl.Count - 2).IsOp(".") Then
                            it.AliasName = tbl(tbl.Count - 1).Text
                            tbl = tbl.Take(tbl.Count - If(tbl(tbl.Count - 2).IsW("as"), 2, 1)).ToList()
                        End If
                        it.Table = tbl
                        items.Add(it)
                        cur = New List(Of Tok)
                    End Sub
        Dim i = 0
        While i < t.Count
            Dim x = t(i)
            If x.IsW("inner", "left", "right", "full", "cross", "outer", "join") OrElse x.IsOp(",") Then
                Dim k As String = "inner"
                While i < t.Count AndAlso (t(i).IsW("inner", "left", "right", "full", "cross", "outer") OrElse t(i).IsOp(","))
                    If Not t(i).IsW("inner", "outer") AndAlso Not t(i).IsOp(",") Then k = t(i).Text.ToLowerInvariant()
                    i += 1
                End While
                If i < t.Count AndAlso t(i).IsW("join") Then i += 1
                flush()
                kind = k
            Else
                cur.Add(x)
                i += 1
            End If
        End While
        flush()
        Return items
    End Function

    Private Sub ExecUpdate(t As List(Of Tok), sink As TdsSession.OutputSink)
        Dim tr As New Translator(Me)
        Dim x = tr.Translate(t)
        Dim setAt = TopLevelIndex(x, "set")
        Dim fromAt = If(setAt < 0, -1, TopLevelIndex(x, "from", setAt))
        Dim sql As String
        If fromAt < 0 Then
            sql = tr.Render(x)
        Else
            Dim whereAt = TopLevelIndex(x, "where", fromAt)
            Dim fromToks = x.GetRange(fromAt + 1, If(whereAt < 0, x.Count, whereAt) - fromAt - 1)
            Dim target = x(setAt - 1).Text
            Dim items = ParseFrom(fromToks)
            Dim hit = items.FirstOrDefault(Function(it) String.Equals(it.Name, target, StringComparison.OrdinalIgnoreCase))
            If hit Is Nothing Then hit = items.FirstOrDefault(Function(it) String.Equals(it.Table(it.Table.Count - 1).Text, target, StringComparison.OrdinalIgnoreCase))
            If hit Is Nothing Then Throw New SqlErr(208, "Invalid object name '" & target & "'.")
            ' UPDATE ... FROM with LEFT, RIGHT, FULL or CROSS joins is refused here; SQL Server
            ' accepts them.
            If items.Any(Function(it) it.Kind <> "inner") Then Throw New SqlErr(40000, "UPDATE ... FROM with outer joins is not supported by the SQL Server stand-in.")
            Dim conds As New List(Of String)
            Dim others As New List(Of String)
            For Each it In items
                If it.OnCond IsNot Nothing Then conds.Add("(" & tr.Render(it.OnCond) & ")")
                If it IsNot hit Then others.Add(tr.Render(it.Table) & If(it.AliasName IsNot Nothing, " AS " & QuoteName(it.AliasName), ""))
            Next
            If whereAt >= 0 Then conds.Add("(" & tr.Render(x.Skip(whereAt + 1).ToList()) & ")")
            Dim sets As New List(Of String)
            For Each s In SplitCommas(x.GetRange(setAt + 1, fromAt - setAt - 1))
                If s.Count > 2 AndAlso s(1).IsOp(".") Then s = s.Skip(2).ToList()
                sets.Add(tr.Render(s))
            Next
            sql = "UPDATE " & tr.Render(hit.Table) & " AS " & QuoteName(hit.Name) & " SET " & String.Join(", ", sets) &
                If(others.Count > 0, " FROM " & String.Join(", ", others), "") &
                If(conds.Count > 0, " WHERE " & String.Join(" AND ", conds), "")
        End If
        Dim n = NonQuery(sql, tr)
        lastRowCount = n
        sink.Count(n, Not noCount)
    End Sub

    Private Sub ExecDelete(t As List(Of Tok), sink As TdsSession.OutputSink)
        Dim tr As New Translator(Me)
        Dim x = tr.Translate(t)
        Dim j = If(x.Count > 1 AndAlso x(1).IsW("from"), 2, 1)
        Dim fromAt = TopLevelIndex(x, "from", j)
        Dim whereAt = TopLevelIndex(x, "where", j)
        Dim sql As String
        If fromAt < 0 OrElse (whereAt >= 0 AndAlso whereAt < fromAt) Then
            sql = "DELETE FROM " & tr.Render(x.Skip(j).ToList())
        Else
            Dim target = x(fromAt - 1).Text
            Dim fromToks = x.GetRange(fromAt + 1, If(whereAt < 0, x.Count, whereAt) - fromAt - 1)
            Dim items = ParseFrom(fromToks)
            Dim hit = items.FirstOrDefault(Function(it) String.Equals(it.Name, target, StringComparison.OrdinalIgnoreCase))
            If hit Is Nothing Then hit = items.FirstOrDefault(Function(it) String.Equals(it.Table(it.Table.Count - 1).Text, target, StringComparison.OrdinalIgnoreCase))
            If hit Is Nothing Then Throw New SqlErr(208, "Invalid object name '" & target & "'.")
            sql = "DELETE FROM " & tr.Render(hit.Table) & " WHERE rowid IN (SELECT " & QuoteName(hit.Name) & ".rowid FROM " & tr.Render(x.Skip(fromAt + 1).ToList()) & ")"
        End If
        Dim n = NonQuery(sql, tr)
        lastRowCount = n
        sink.Count(n, Not noCount)
    End Sub

    ' ---------- DDL ----------
    Private Sub ExecCreate(t As List(Of Tok), sink As TdsSession.OutputSink)
        If t.Count < 3 Then Throw New SqlErr(102, "Incorrect syntax near 'create'.")
        Dim what = t(1).Text.ToLowerInvariant()
        Select Case what
            Case "database"
                If tranCount > 0 Then Throw New SqlErr(226, "CREATE DATABASE statement not allowed within multi-statement transaction.")
                Catalog.Create(t(2).Text)
            Case "table" : CreateTable(t)
            Case "procedure", "proc" : CreateProc(t)
            Case "view"
                Dim tr As New Translator(Me)
                NonQuery(tr.Sql(t), tr)
                KeepViewText(t)
            Case "unique", "index", "clustered", "nonclustered"
                Dim q = t.Where(Function(x) Not x.IsW("clustered", "nonclustered")).ToList()
                Dim grp = q.FindIndex(Function(x) x.Kind = TK.Group)
                If grp > 0 Then q = q.Take(grp + 1).ToList()
                Dim tr As New Translator(Me)
                NonQuery(tr.Sql(q), tr)
            Case Else
                ' CREATE FUNCTION, TRIGGER, SCHEMA and any other kind not listed above are refused
                ' with error 40000.
                Throw New SqlErr(40000, "CREATE " & t(1).Text.ToUpperInvariant() & " is not supported by the SQL Server stand-in.")
        End Select
    End Sub

    Private Shared ReadOnly ColumnOptionWords As String() = {"identity", "not", "null", "default", "primary", "unique", "constraint", "collate", "references", "check", "rowguidcol", "sparse", "foreign", "clustered", "nonclustered"}

    Private Class ColumnDefInfo
        Public Name As String
        Public Sql As String
        Public Identity As Boolean
        Public Seed As Long = 1
        Public Incr As Long = 1
        Public TypeText As String
        Public PrimaryKey As Boolean
    End Class

    Private Function ColumnDef(item As List(Of Tok), tr As Translator) As ColumnDefInfo
        Dim d As New ColumnDefInfo With {.Name = item(0).Text}
        Dim j = 1
        Dim typeToks As New List(Of Tok)
        While j < item.Count AndAlso ((item(j).IsName AndAlso Not item(j).IsW(ColumnOptionWords)) OrElse (item(j).Kind = TK.Group AndAlso typeToks.Count > 0 AndAlso typeToks(typeToks.Count - 1).Kind <> TK.Group))
            typeToks.Add(item(j)) : j += 1
        End While
        d.TypeText = tr.TypeText(typeToks)
        Dim opts As New List(Of String)
        While j < item.Count
            Dim x = item(j)
            If x.IsW("identity") Then
                d.Identity = True
                If j + 1 < item.Count AndAlso item(j + 1).Kind = TK.Group Then
                    Dim a = SplitCommas(item(j + 1).Children)
                    If a.Count = 2 Then
                        d.Seed = CLng(Double.Parse(a(0)(a(0).Count - 1).Text, CultureInfo.InvariantCulture)) * If(a(0)(0).IsOp("-"), -1, 1)
                        d.Incr = CLng(Double.Parse(a(1)(a(1).Count - 1).Text, CultureInfo.InvariantCulture))
                    End If
                    j += 1
                End If
                j += 1
            ElseIf x.IsW("not") AndAlso j + 1 < item.Count AndAlso item(j + 1).IsW("null") Then
                opts.Add("NOT NULL") : j += 2
            ElseIf x.IsW("null") Then
                j += 1
            ElseIf x.IsW("default") Then
                j += 1
                Dim e As New List(Of Tok)
                If j < item.Count AndAlso (item(j).IsOp("-") OrElse item(j).IsOp("+")) Then e.Add(item(j)) : j += 1
                If j < item.Count Then e.Add(item(j)) : j += 1
                If j < item.Count AndAlso item(j).Kind = TK.Group AndAlso e(e.Count - 1).Kind = TK.Word Then e.Add(item(j)) : j += 1
                opts.Add("DEFAULT (" & tr.Sql(e) & ")")
            ElseIf x.IsW("primary") Then
                d.PrimaryKey = True
                j += 2
            ElseIf x.IsW("unique") Then
                opts.Add("UNIQUE") : j += 1
            ElseIf x.IsW("constraint", "collate") Then
                ' A COLLATE clause and constraint names are skipped. Text columns always get SSCI
                ' in ColumnDef, whatever collation was written.
                j += 2
            ElseIf x.IsW("references") Then
                ' REFERENCES clauses are dropped, so SQLite enforces no foreign key, unlike SQL
                ' Server.
                j += 2
                If j < item.Count AndAlso item(j).Kind = TK.Group Then j += 1
                While j + 1 < item.Count AndAlso item(j).IsW("on")
                    j += 2
                    While j < item.Count AndAlso item(j).IsW("cascade", "no", "action", "null", "default") : j += 1 : End While
                End While
            ElseIf x.IsW("check") AndAlso j + 1 < item.Count Then
                opts.Add("CHECK (" & tr.Sql(item(j + 1).Children) & ")") : j += 2
            ElseIf x.IsW("rowguidcol", "sparse", "clustered", "nonclustered") Then
                j += 1
            Else
                Throw New SqlErr(102, "Incorrect syntax near '" & x.Text & "'.")
            End If
        End While
        If d.Identity Then
            ' An IDENTITY column always becomes SQLite's INTEGER PRIMARY KEY AUTOINCREMENT, which
            ' counts up by one. The declared increment is recorded in __identity but not applied,
            ' where SQL Server steps by it: IDENTITY(1,10) yields 1, 2, 3 here rather than 1, 11,
            ' 21. The column is also made the primary key, which SQL Server does not do.
            d.Sql = QuoteName(d.Name) & " INTEGER PRIMARY KEY AUTOINCREMENT"
        Else
            Dim xtype, l, p, s As Integer
            If d.TypeText <> "" AndAlso Not TypeInfo(d.TypeText, xtype, l, p, s) Then Throw New SqlErr(2715, "Column, parameter, or variable #1: Cannot find data type " & d.TypeText & ".")
            Dim isText = xtype = 175 OrElse xtype = 167 OrElse xtype = 239 OrElse xtype = 231 OrElse xtype = 35 OrElse xtype = 99
            Dim coll = If(isText, " COLLATE SSCI", If(xtype = 61 OrElse xtype = 58, " COLLATE SSDT", ""))
            d.Sql = QuoteName(d.Name) & " " & d.TypeText.Replace("(max)", "(-1)") & coll & If(opts.Count > 0, " " & String.Join(" ", opts), "")
        End If
        Return d
    End Function

    Private Sub CreateTable(t As List(Of Tok))
        Dim g = t.FindIndex(Function(x) x.Kind = TK.Group)
        If g < 3 Then Throw New SqlErr(102, "Incorrect syntax near 'table'.")
        Dim tr As New Translator(Me)
        Dim nameToks = tr.Translate(t.GetRange(2, g - 2))
        Dim table = t(g - 1).Text
        Dim isTemp = table.StartsWith("#")
        Dim cols As New List(Of ColumnDefInfo)
        Dim constraints As New List(Of List(Of Tok))
        For Each item In SplitCommas(t(g).Children)
            If item.Count = 0 Then Continue For
            Dim k = 0
            If item(0).IsW("constraint") Then k = 2
            If k < item.Count AndAlso item(k).IsW("primary", "unique", "foreign", "check") Then
                constraints.Add(item.Skip(k).ToList())
            Else
                cols.Add(ColumnDef(item, tr))
            End If
        Next
        Dim ident = cols.FirstOrDefault(Function(c) c.Identity)
        Dim parts As New List(Of String)
        For Each c In cols
            Dim sql = c.Sql
            ' Because the identity column already holds the primary key, any other PRIMARY KEY
            ' becomes only UNIQUE when an identity exists, where SQL Server would keep both.
            If c.PrimaryKey AndAlso Not c.Identity Then sql &= If(ident Is Nothing, " PRIMARY KEY", " UNIQUE")
            parts.Add(sql)
        Next
        For Each c In constraints
            ' FOREIGN KEY table constraints are dropped without a check, unlike SQL Server.
            If c(0).IsW("foreign") Then Continue For
            If c(0).IsW("check") Then parts.Add("CHECK (" & tr.Sql(c(1).Children) & ")") : Continue For
            Dim grp = c.FirstOrDefault(Function(x) x.Kind = TK.Group)
            If grp Is Nothing Then Throw New SqlErr(102, "Incorrect syntax near '" & c(0).Text & "'.")
            Dim keyCols = SplitCommas(grp.Children).Select(Function(k) k(0).Text).ToList()
            If c(0).IsW("primary") AndAlso ident IsNot Nothing AndAlso keyCols.Count = 1 AndAlso String.Equals(keyCols(0), ident.Name, StringComparison.OrdinalIgnoreCase) Then Continue For
            Dim kind = If(c(0).IsW("primary") AndAlso ident Is Nothing, "PRIMARY KEY", "UNIQUE")
            parts.Add(kind & " (" & String.Join(", ", keyCols.Select(Function(k) QuoteName(k))) & ")")
        Next
        NonQuery("CREATE " & If(isTemp, "TEMP ", "") & "TABLE " & tr.Render(nameToks) & " (" & String.Join(", ", parts) & ")", tr)
        DateTriggers(SchemaOf(nameToks, isTemp), table)
        ' Identity metadata and seed are stored only for permanent tables. A #temp table's
        ' identity numbers from 1 and is not seen by IdentityColumn, so inserts into it do not set
        ' @@identity.
        If ident IsNot Nothing AndAlso Not isTemp Then
            Using cmd = conn.CreateCommand()
                cmd.CommandText = "insert or replace into main.__identity(tbl, col, seed, incr, typ) values(@t, @c, @s, @i, @y)"
                cmd.Parameters.Add(New SqliteParameter("@t", table))
                cmd.Parameters.Add(New SqliteParameter("@c", ident.Name))
                cmd.Parameters.Add(New SqliteParameter("@s", ident.Seed))
                cmd.Parameters.Add(New SqliteParameter("@i", ident.Incr))
                cmd.Parameters.Add(New SqliteParameter("@y", If(ident.TypeText = "", "int", ident.TypeText)))
                cmd.ExecuteNonQuery()
            End Using
            If ident.Seed <> 1 Then RawExec(conn, "insert into sqlite_sequence(name, seq) values(" & QuoteStr(table) & ", " & (ident.Seed - 1).ToString(CultureInfo.InvariantCulture) & ")")
        End If
    End Sub

    Private Sub ExecDrop(t As List(Of Tok))
        If t.Count < 3 Then Throw New SqlErr(102, "Incorrect syntax near 'drop'.")
        Dim what = t(1).Text.ToLowerInvariant()
        Dim tr As New Translator(Me)
        Select Case what
            Case "database"
                If tranCount > 0 Then Throw New SqlErr(226, "DROP DATABASE statement not allowed within multi-statement transaction.")
                If String.Equals(t(2).Text, DatabaseName, StringComparison.OrdinalIgnoreCase) Then Throw New SqlErr(3702, "Cannot drop database """ & t(2).Text & """ because it is currently in use.")
                Catalog.Drop(t(2).Text)
            Case "table", "view"
                Dim ifExists = t.Count > 3 AndAlso t(2).IsW("if") AndAlso t(3).IsW("exists")
                For Each item In SplitCommas(t.Skip(If(ifExists, 4, 2)).ToList())
                    NonQuery("DROP " & what.ToUpperInvariant() & If(ifExists, " IF EXISTS ", " ") & tr.Sql(item), tr)
                    If what = "table" OrElse what = "view" Then
                        Using cmd = conn.CreateCommand()
                            cmd.CommandText = If(what = "table", "delete from main.__identity where tbl = @t", "delete from main.__viewtext where name = @t")
                            cmd.Parameters.Add(New SqliteParameter("@t", item(item.Count - 1).Text))
                            cmd.ExecuteNonQuery()
                        End Using
                    End If
                Next
            Case "procedure", "proc"
                For Each item In SplitCommas(t.Skip(2).ToList())
                    Using cmd = conn.CreateCommand()
                        cmd.CommandText = "delete from main.__proctext where name = @n"
                        cmd.Parameters.Add(New SqliteParameter("@n", item(item.Count - 1).Text))
                        If cmd.ExecuteNonQuery() = 0 Then Throw New SqlErr(3701, "Cannot drop the procedure '" & item(item.Count - 1).Text & "', because it does not exist or you do not have permission.")
                    End Using
                Next
            Case "index"
                Dim onAt = t.FindIndex(Function(x) x.IsW("on"))
                Dim ix = If(onAt > 0, t.GetRange(2, onAt - 2), t.Skip(2).ToList())
                NonQuery("DROP INDEX " & tr.Sql(New List(Of Tok) From {ix(ix.Count - 1)}), tr)
            Case Else
                Throw New SqlErr(40000, "DROP " & t(1).Text.ToUpperInvariant() & " is not supported by the SQL Server stand-in.")
        End Select
    End Sub

    Private Sub ExecAlter(t As List(Of Tok))
        If t.Count < 4 Then Throw New SqlErr(102, "Incorrect syntax near 'alter'.")
        Dim tr As New Translator(Me)
        If t(1).IsW("view") Then
            Dim asAt = t.FindIndex(Function(x) x.IsW("as"))
            NonQuery("DROP VIEW " & tr.Sql(t.GetRange(2, asAt - 2)), tr)
            Dim q As New List(Of Tok)(t)
            q(0) = Tok.W("create")
            NonQuery(tr.Sql(q), tr)
            KeepViewText(t)
            Return
        End If
        If Not t(1).IsW("table") Then Throw New SqlErr(40000, "ALTER " & t(1).Text.ToUpperInvariant() & " is not supported by the SQL Server stand-in.")
        Dim j = 2
        While j < t.Count AndAlso (t(j).IsName OrElse t(j).IsOp(".")) AndAlso Not t(j).IsW("add", "drop", "alter")
            j += 1
        End While
        If j >= t.Count Then Throw New SqlErr(102, "Incorrect syntax near '" & t(t.Count - 1).Text & "'.")
        Dim nameToks = t.GetRange(2, j - 2)
        Dim table = t(j - 1).Text
        Dim tableSql = tr.Sql(nameToks)
        Dim rest = t.Skip(j + 1).ToList()
        If t(j).IsW("add") Then
            For Each item In SplitCommas(rest)
                If item.Count > 0 AndAlso item(0).IsW("column") Then item = item.Skip(1).ToList()
                ' ALTER TABLE ADD CONSTRAINT is refused here; SQL Server supports it.
                If item.Count = 0 OrElse item(0).IsW("constraint", "primary", "unique", "foreign", "check") Then Throw New SqlErr(40000, "ALTER TABLE ADD CONSTRAINT is not supported by the SQL Server stand-in.")
                Dim d = ColumnDef(item, tr)
                If d.Identity Then Throw New SqlErr(40000, "Adding an IDENTITY column is not supported by the SQL Server stand-in.")
                NonQuery("ALTER TABLE " & tableSql & " ADD COLUMN " & d.Sql, tr)
            Next
            DateTriggers(SchemaOf(tr.Translate(nameToks), table.StartsWith("#")), table)
        ElseIf t(j).IsW("drop") AndAlso rest.Count > 0 AndAlso rest(0).IsW("column") Then
            For Each item In SplitCommas(rest.Skip(1).ToList())
                NonQuery("ALTER TABLE " & tableSql & " DROP COLUMN " & QuoteName(item(item.Count - 1).Text), tr)
            Next
        ElseIf t(j).IsW("alter") AndAlso rest.Count > 1 AndAlso rest(0).IsW("column") Then
            AlterColumn(table, tableSql, ColumnDef(rest.Skip(1).ToList(), tr))
        Else
            Throw New SqlErr(40000, "This ALTER TABLE form is not supported by the SQL Server stand-in.")
        End If
    End Sub

    ' ALTER COLUMN: SQLite cannot change a column, so the table is rebuilt with the new definition.
    ' An IDENTITY column keeps its own definition and counter, as SQL Server keeps the property.
    Private Sub AlterColumn(table As String, tableSql As String, d As ColumnDefInfo)
        If d.Identity Then Throw New SqlErr(40000, "ALTER COLUMN ... IDENTITY is not supported by the SQL Server stand-in.")
        Dim createSql = Scalar("select sql from sqlite_master where type = 'table' and name = " & QuoteStr(table) & " collate nocase", Nothing)
        If IsNull(createSql) Then Throw New SqlErr(4902, "Cannot find the object """ & table & """ because it does not exist or you do not have permissions.")
        Dim toks = Tokenize(CStr(createSql))
        Dim g = toks.FindIndex(Function(x) x.Kind = TK.Group)
        Dim items = SplitCommas(toks(g).Children)
        Dim tr As New Translator(Me)
        Dim found = False
        Dim parts As New List(Of String)
        For Each it In items
            If it.Count > 0 AndAlso it(0).IsName AndAlso String.Equals(it(0).Text, d.Name, StringComparison.OrdinalIgnoreCase) Then
                parts.Add(If(it.Any(Function(x) x.IsW("AUTOINCREMENT")), RenderRaw(it), d.Sql)) : found = True
            Else
                parts.Add(RenderRaw(it))
            End If
        Next
        If Not found Then Throw New SqlErr(4924, "ALTER TABLE ALTER COLUMN failed because column '" & d.Name & "' does not exist in table '" & table & "'.")
        Dim tmp = QuoteName("__rebuild_" & table)
        Dim counted = CStr(createSql).ToUpperInvariant().Contains("AUTOINCREMENT")
        Dim seq = If(counted, Scalar("select seq from sqlite_sequence where name = " & QuoteStr(table), Nothing), Nothing)
        NonQuery("CREATE TABLE " & tmp & " (" & String.Join(", ", parts) & ")", Nothing)
        NonQuery("INSERT INTO " & tmp & " SELECT * FROM " & tableSql, Nothing)
        NonQuery("DROP TABLE " & tableSql, Nothing)
        NonQuery("ALTER TABLE " & tmp & " RENAME TO " & QuoteName(table), Nothing)
        If counted Then RawExec(conn, "delete from sqlite_sequence where name = " & QuoteStr(table))
        If Not IsNull(seq) Then RawExec(conn, "insert into sqlite_sequence(name, seq) values(" & QuoteStr(table) & ", " & CLng(seq).ToString(CultureInfo.InvariantCulture) & ")")
        DateTriggers("main", table)
    End Sub

    Private Shared Function SchemaOf(nameToks As List(Of Tok), isTemp As Boolean) As String
        If isTemp Then Return "temp"
        If nameToks.Count >= 3 AndAlso nameToks(nameToks.Count - 2).IsOp(".") Then Return nameToks(nameToks.Count - 3).Text
        Return "main"
    End Function

    ' datetime columns hold one stored form, as SQL Server holds datetime values rather than the
    ' text written: triggers convert what an insert or update writes (any date text, parameters,
    ' insert ... select), and text that is no date fails the statement with error 241. Rows that
    ' are already there are converted too (after ALTER TABLE). bit columns take the text 'true' /
    ' 'false' as 1 / 0, as SQL Server converts it.
    Private Sub DateTriggers(schema As String, table As String)
        Dim cols As New List(Of String())
        Using cmd = conn.CreateCommand()
            cmd.CommandText = "select name, lower(type) from pragma_table_info(@t, @s)"
            cmd.Parameters.Add(New SqliteParameter("@t", table))
            cmd.Parameters.Add(New SqliteParameter("@s", schema))
            Using r = cmd.ExecuteReader()
                While r.Read()
                    Dim ty = r.GetString(1).Trim()
                    If ty = "datetime" OrElse ty = "smalldatetime" OrElse ty = "bit" Then cols.Add({r.GetString(0), ty})
                End While
            End Using
        End Using
        Dim trig = Function(suffix As String) QuoteName(schema) & "." & QuoteName("__dt_" & table & suffix)
        RawExec(conn, "DROP TRIGGER IF EXISTS " & trig("_i"))
        RawExec(conn, "DROP TRIGGER IF EXISTS " & trig("_u"))
        If cols.Count = 0 Then Return
        Dim conv = Function(c As String()) If(c(1) = "bit", "(CASE lower(NEW." & QuoteName(c(0)) & ") WHEN 'true' THEN 1 WHEN 'false' THEN 0 ELSE NEW." & QuoteName(c(0)) & " END)", "__dt(NEW." & QuoteName(c(0)) & ", '" & c(1) & "')")
        Dim body = " WHEN " & String.Join(" OR ", cols.Select(Function(c) "NEW." & QuoteName(c(0)) & " COLLATE BINARY IS NOT " & conv(c))) &
            " BEGIN SELECT RAISE(ABORT, '__dtconv') WHERE " & String.Join(" OR ", cols.Select(Function(c) "(NEW." & QuoteName(c(0)) & " IS NOT NULL AND " & conv(c) & " IS NULL)")) &
            "; UPDATE " & QuoteName(table) & " SET " & String.Join(", ", cols.Select(Function(c) QuoteName(c(0)) & " = " & conv(c))) & " WHERE rowid = NEW.rowid; END"
        RawExec(conn, "CREATE TRIGGER " & trig("_i") & " AFTER INSERT ON " & QuoteName(table) & body)
        RawExec(conn, "CREATE TRIGGER " & trig("_u") & " AFTER UPDATE OF " & String.Join(", ", cols.Select(Function(c) QuoteName(c(0)))) & " ON " & QuoteName(table) & body)
        NonQuery("UPDATE " & QuoteName(schema) & "." & QuoteName(table) & " SET " & String.Join(", ", cols.Select(Function(c) QuoteName(c(0)) & " = " & QuoteName(c(0)))), Nothing)
    End Sub

    Private Shared Function RenderRaw(list As List(Of Tok)) As String
        Dim sb As New Text.StringBuilder()
        For Each t In list
            If sb.Length > 0 Then sb.Append(" ")
            Select Case t.Kind
                Case TK.QName : sb.Append(QuoteName(t.Text))
                Case TK.Str : sb.Append(QuoteStr(t.Text))
                Case TK.Group : sb.Append("(").Append(RenderRaw(t.Children)).Append(")")
                Case Else : sb.Append(t.Text)
            End Select
        Next
        Return sb.ToString()
    End Function
End Class
