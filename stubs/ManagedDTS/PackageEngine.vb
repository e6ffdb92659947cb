' Stand-in for the Integration Services engine, not the real thing: Package.Execute walks the tasks in precedence
' order and checks what each needs (connection managers exist and database connections open, variables exist,
' data-flow inputs are attached). It runs no SQL statement, script, Analysis Services command or data flow and
' moves no data. The first task with a problem stops the run: its errors go to Package.Errors, the result is Failure.
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.Common
Imports Microsoft.SqlServer.Dts.Pipeline.Wrapper
Imports Microsoft.SqlServer.Dts.Tasks.ExecuteSQLTask
Imports Microsoft.SqlServer.Dts.Tasks.ScriptTask
Imports Microsoft.DataTransformationServices.Tasks.DTSProcessingTask

Namespace Global.Microsoft.SqlServer.Dts.Runtime

    ''' <summary>Opens the database connection of a connection manager.</summary>
    Friend Module DataAccess
        Private ReadOnly SqlClientKeys As String() = {"data source", "server", "address", "initial catalog", "database",
            "user id", "uid", "password", "pwd", "integrated security", "trusted_connection", "connect timeout", "connection timeout"}

        ''' <summary>An OLE DB connection string for SQL Server as SqlClient takes it (Provider and OLE DB-only keys left out).</summary>
        Function SqlClientString(oledb As String) As String
            Dim src As New DbConnectionStringBuilder()
            src.ConnectionString = oledb
            Dim dst As New DbConnectionStringBuilder()
            For Each k As String In src.Keys
                If Array.IndexOf(SqlClientKeys, k.ToLowerInvariant()) >= 0 Then dst(k) = src(k)
            Next
            Return dst.ConnectionString
        End Function

        Function Open(cm As ConnectionManager) As IDbConnection
            Dim creationName = If(cm.CreationName, "")
            Dim c As IDbConnection
            If creationName.StartsWith("ADO.NET:", StringComparison.OrdinalIgnoreCase) Then
                Dim t = Type.GetType(creationName.Substring(8), False)
                If t Is Nothing Then Throw New NotSupportedException("The ADO.NET connection type """ & creationName.Substring(8) & """ cannot be loaded.")
                c = CType(Activator.CreateInstance(t), IDbConnection)
                c.ConnectionString = cm.ConnectionString
            ElseIf creationName.StartsWith("ODBC", StringComparison.OrdinalIgnoreCase) Then
                c = New Odbc.OdbcConnection(cm.ConnectionString)
            ElseIf creationName.StartsWith("OLEDB", StringComparison.OrdinalIgnoreCase) Then
                Dim b As New DbConnectionStringBuilder()
                b.ConnectionString = cm.ConnectionString
                Dim provider = If(b.ContainsKey("provider"), CStr(b("provider")), "")
                Dim p = provider.ToUpperInvariant()
                ' Only SQL Server OLE DB providers pass here, or a string that names no provider,
                ' and the string is then opened through SqlClient. The real OLE DB connection
                ' manager instead loads whatever provider the string names.
                If p <> "" AndAlso Not (p.StartsWith("SQLOLEDB") OrElse p.StartsWith("SQLNCLI") OrElse p.StartsWith("MSOLEDBSQL")) Then
                    Throw New NotSupportedException("The OLE DB provider """ & provider & """ is not served here.")
                End If
                c = New SqlClient.SqlConnection(SqlClientString(cm.ConnectionString))
            Else
                Throw New NotSupportedException("A """ & creationName & """ connection manager is not a database connection.")
            End If
            c.Open()
            Return c
        End Function

        ''' <summary>Name and type of each column the statement returns. Parameter markers (?) are read as NULL.</summary>
        Function DescribeColumns(conn As IDbConnection, sql As String) As List(Of String())
            Dim text As New Text.StringBuilder()
            Dim quoted As Boolean = False
            For Each ch In sql
                If ch = "'"c Then quoted = Not quoted
                If ch = "?"c AndAlso Not quoted Then text.Append("NULL") Else text.Append(ch)
            Next
            Dim cols As New List(Of String())
            Using cmd = conn.CreateCommand()
                cmd.CommandText = text.ToString()
                Using r = cmd.ExecuteReader()
                    For i = 0 To r.FieldCount - 1
                        cols.Add({r.GetName(i), r.GetDataTypeName(i)})
                    Next
                End Using
            End Using
            Return cols
        End Function
    End Module

    Friend Module PackageEngine

        Function Run(pkg As Package) As DTSExecResult
            pkg.Errors.List.Clear()
            Dim order = InOrder(pkg)
            If order Is Nothing Then
                pkg.Errors.Add(pkg.Name, "The precedence constraints of the package form a cycle.")
                Return DTSExecResult.Failure
            End If
            Dim opened As New Dictionary(Of ConnectionManager, String)
            For Each host In order
                Dim problems = Check(pkg, host, opened)
                If problems.Count > 0 Then
                    For Each p In problems
                        pkg.Errors.Add(host.Name, "Task """ & host.Name & """: " & p)
                    Next
                    Return DTSExecResult.Failure
                End If
            Next
            Return DTSExecResult.Success
        End Function

        ''' <summary>Tasks in an order that respects the precedence constraints (Nothing on a cycle).</summary>
        Private Function InOrder(pkg As Package) As List(Of TaskHost)
            Dim pending As New List(Of TaskHost)(pkg.Executables)
            Dim done As New List(Of TaskHost)
            Do While pending.Count > 0
                Dim ready As TaskHost = Nothing
                For Each t In pending
                    Dim free = True
                    ' The constraint's Value is never read, so every task is ordered and checked
                    ' whatever its predecessor's result. In the real runtime, a constraint on
                    ' Failure or Completion decides whether the constrained task runs at all.
                    For Each c In pkg.PrecedenceConstraints
                        If c.ConstrainedExecutable Is t AndAlso Not done.Contains(c.PrecedenceExecutable) Then free = False
                    Next
                    If free Then ready = t : Exit For
                Next
                If ready Is Nothing Then Return Nothing
                pending.Remove(ready)
                done.Add(ready)
            Loop
            Return done
        End Function

        Private Sub NeedConnection(pkg As Package, key As String, open As Boolean, opened As Dictionary(Of ConnectionManager, String), problems As List(Of String))
            Dim cm = pkg.FindConnection(key)
            If cm Is Nothing Then
                problems.Add("connection manager """ & key & """ not found.")
                Return
            End If
            If Not open Then Return
            If Not opened.ContainsKey(cm) Then
                Try
                    DataAccess.Open(cm).Dispose()
                    opened(cm) = ""
                Catch ex As Exception
                    opened(cm) = "connection manager """ & cm.Name & """ cannot be opened: " & ex.Message
                End Try
            End If
            If opened(cm) <> "" Then problems.Add(opened(cm))
        End Sub

        Private Sub NeedVariables(pkg As Package, names As String, problems As List(Of String))
            For Each n In If(names, "").Split(","c)
                If n.Trim() <> "" AndAlso pkg.Variables.Find(n.Trim()) Is Nothing Then problems.Add("variable """ & n.Trim() & """ not found.")
            Next
        End Sub

        Private Function Check(pkg As Package, host As TaskHost, opened As Dictionary(Of ConnectionManager, String)) As List(Of String)
            Dim problems As New List(Of String)
            Dim inner = host.InnerObject
            If TypeOf inner Is ExecuteSQLTask Then
                Dim t = DirectCast(inner, ExecuteSQLTask)
                NeedConnection(pkg, t.Connection, True, opened, problems)
                If t.SqlStatementSourceType = 2 Then
                    Dim f = pkg.FindConnection(t.SqlStatementSource)
                    If f Is Nothing Then
                        problems.Add("file connection manager """ & t.SqlStatementSource & """ not found.")
                    ElseIf Not IO.File.Exists(f.ConnectionString) Then
                        problems.Add("the statement file """ & f.ConnectionString & """ does not exist.")
                    End If
                ElseIf t.SqlStatementSourceType = 3 Then
                    NeedVariables(pkg, t.SqlStatementSource, problems)
                End If
                For Each b As ParameterBinding In t.ParameterBindings
                    NeedVariables(pkg, b.DtsVariableName, problems)
                Next
            ElseIf TypeOf inner Is ScriptTask Then
                Dim t = DirectCast(inner, ScriptTask)
                NeedVariables(pkg, t.ReadOnlyVariables, problems)
                NeedVariables(pkg, t.ReadWriteVariables, problems)
            ElseIf TypeOf inner Is ASExecuteDDLTask Then
                Dim t = DirectCast(inner, ASExecuteDDLTask)
                ' Analysis Services connection managers are only looked up and never opened, so a
                ' wrong server or catalog goes unnoticed here. The real task fails when it cannot
                ' connect.
                NeedConnection(pkg, t.ConnectionName, False, opened, problems)
                If t.SourceType = 2 Then NeedVariables(pkg, t.Source, problems)
            ElseIf TypeOf inner Is DTSProcessingTask Then
                NeedConnection(pkg, DirectCast(inner, DTSProcessingTask).ConnectionName, False, opened, problems)
            ElseIf TypeOf inner Is MainPipe Then
                For Each comp In DirectCast(inner, MainPipe).ComponentMetaDataCollection
                    For Each rc In comp.RuntimeConnectionCollection
                        NeedConnection(pkg, If(rc.ConnectionManager IsNot Nothing, rc.ConnectionManager.ID, rc.ConnectionManagerID), True, opened, problems)
                    Next
                    For Each i In comp.InputCollection
                        If i.Upstream Is Nothing Then problems.Add("input """ & i.Name & """ of component """ & comp.Name & """ is not attached.")
                    Next
                Next
            End If
            Return problems
        End Function
    End Module

End Namespace
