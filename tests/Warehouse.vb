' Test helper: a fresh metadata ("dw") database on the SQL Server stand-in, made as 008's
' initialise job makes it (create database on master, then initdw.sql and init.sql through sqlexec).
Imports dllpowerbidev2008

Public Class Warehouse
    Public Const Server As String = "127.0.0.1"
    Public ReadOnly Name As String
    Public ReadOnly Conn As String

    Shared Sub New()
        ' The programs find their COM-style classes in their own folder; the test runner's folder
        ' is elsewhere, so the classes they create by name are loaded here.
        For Each assemblyName In {"pbcode", "Scripting", "dllpowerbidev", "dllpowerbidev2008"}
            Reflection.Assembly.Load(assemblyName)
        Next
    End Sub

    Public Shared Function OleDb(database As String) As String
        Return "Provider=SQLOLEDB.1;Password=x;Persist Security Info=False;User ID=sa;Initial Catalog=" & database & ";Data Source=" & Server
    End Function

    ' A new empty database; with schema, the warehouse tables and the rows init.sql ships.
    ' With fixed, the database is named prefix (a name the programs use) and kept if it exists.
    Public Sub New(prefix As String, Optional schema As Boolean = True, Optional fixed As Boolean = False)
        Name = If(fixed, prefix, prefix & "_" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Conn = OleDb(Name)
        Dim err = sqlexec.executeSQLbyTran2("create database [" & Name & "]", OleDb("master"))
        If fixed AndAlso err.Contains("already exists") Then Return
        If err <> "" Then Throw New Exception(err)
        If schema Then
            For Each script In {"initdw.sql", "init.sql"}
                err = sqlexec.executeSQLbyTran2(IO.File.ReadAllText(SourceFile("008_PowerBIDev/src/" & script)), Conn)
                If err <> "" Then Throw New Exception(script & ": " & err)
            Next
        End If
    End Sub

    Public Function Value(sql As String) As String
        Return sqlexec.getsqlvalue(sql, Conn, "string")
    End Function

    Public Sub Run(sql As String)
        Dim err = sqlexec.executeSQLbyTran1(sql, Conn)
        If err <> "" Then Throw New Exception(err)
    End Sub

    ' A file of the source tree, found from the test assembly in bin/.
    Public Shared Function SourceFile(relative As String) As String
        Return IO.Path.Combine(IO.Path.GetDirectoryName(GetType(Warehouse).Assembly.Location), "..", relative)
    End Function
End Class
