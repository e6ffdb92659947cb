' Stand-in for the ADODB COM library (ADO 2.x), not the real thing: the Connection, Command and
' Parameter members this project calls, working over System.Data.SqlClient. OLE DB connection
' strings for SQL Server (Provider=SQLOLEDB...) lose the keys SqlClient does not know.
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices

Namespace ADODB

    Public Enum DataTypeEnum
        adInteger = 3
        adVarWChar = 202
    End Enum

    Public Enum ParameterDirectionEnum
        adParamInput = 1
    End Enum

    Public Enum ObjectStateEnum
        adStateClosed = 0
        adStateOpen = 1
    End Enum

    Friend Module AdoErrors
        ' The errors ADO raises for these cases, with its HRESULTs.
        Function NoCurrentRecord() As Exception
            Return New COMException("Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record.", &H800A0BCD)
        End Function
        Function IsClosed() As Exception
            Return New COMException("Operation is not allowed when the object is closed.", &H800A0E78)
        End Function
        Function IsOpen() As Exception
            Return New COMException("Operation is not allowed when the object is open.", &H800A0E79)
        End Function
        Function NotFound() As Exception
            Return New COMException("Item cannot be found in the collection corresponding to the requested name or ordinal.", &H800A0CC1)
        End Function
        Function NoProvider() As Exception
            Return New COMException("Provider cannot be found. It may not be properly installed.", &H800A0E7A)
        End Function
    End Module

    Public Class Connection
        Private _connStr As String = ""
        Private _sql As SqlConnection
        Private _tx As SqlTransaction
        Private _olapOpen As Boolean
        Private _defaultDb As String = ""

        ''' <summary>0 lets commands run without a time limit (ADO's default is 30 seconds).</summary>
        Public Property CommandTimeout As Integer = 30

        Public Property ConnectionString As String
            Get
                Return _connStr
            End Get
            Set(value As String)
                If State <> 0 Then Throw IsOpen()
                _connStr = If(value, "")
            End Set
        End Property

        ''' <summary>0 closed, 1 open.</summary>
        Public ReadOnly Property State As Integer
            Get
                Return If(_sql IsNot Nothing OrElse _olapOpen, 1, 0)
            End Get
        End Property

        Public Property DefaultDatabase As String
            Get
                If _sql IsNot Nothing Then Return _sql.Database
                Return _defaultDb
            End Get
            Set(value As String)
                If _sql IsNot Nothing Then _sql.ChangeDatabase(value)
                _defaultDb = value
            End Set
        End Property

        ''' <summary>
        ''' Options is ignored, so an open that ADO would make asynchronous (adAsyncConnect) still
        ''' completes before this returns.
        ''' </summary>
        Public Sub Open(Optional ConnectionString As String = "", Optional UserID As String = "", Optional Password As String = "", Optional Options As Integer = -1)
            If State <> 0 Then Throw IsOpen()
            If ConnectionString <> "" Then _connStr = ConnectionString
            Dim parsed As New DbConnectionStringBuilder()
            parsed.ConnectionString = _connStr
            Dim provider As String = ""
            If parsed.ContainsKey("Provider") Then provider = CStr(parsed("Provider")).Trim().ToUpperInvariant()
            If provider.StartsWith("MSOLAP") Then
                ' Analysis Services is not reached through SQL here: the connection only carries its
                ' string and DefaultDatabase for the ADOMD stand-in, and runs no commands.
                _olapOpen = True
                Return
            End If
            If provider <> "" AndAlso Not (provider.StartsWith("SQLOLEDB") OrElse provider.StartsWith("SQLNCLI") OrElse provider.StartsWith("MSOLEDBSQL")) Then
                Throw NoProvider()
            End If
            Dim b As New SqlConnectionStringBuilder()
            For Each key As String In parsed.Keys
                If String.Equals(key, "Provider", StringComparison.OrdinalIgnoreCase) Then Continue For
                Try
                    b(key) = parsed(key)
                Catch ex As ArgumentException
                    ' An OLE DB-only keyword (Auto Translate, Use Procedure for Prepare, ...): SqlClient has no use for it.
                End Try
            Next
            ' Each connection object is its own session, as with OLE DB: the callers often drop connections
            ' without closing them, which would exhaust a SqlClient pool.
            b.Pooling = False
            If UserID <> "" Then b.UserID = UserID
            If Password <> "" Then b.Password = Password
            Dim c As New SqlConnection(b.ConnectionString)
            c.Open()
            _sql = c
            If _defaultDb <> "" Then _sql.ChangeDatabase(_defaultDb)
        End Sub

        Public Sub Close()
            If State = 0 Then Throw IsClosed()
            _olapOpen = False
            If _sql IsNot Nothing Then
                _sql.Close()
                _sql = Nothing
            End If
            ' A pending transaction is dropped here and left to SqlConnection.Close to roll back,
            ' whereas ADO raises an error when a connection is closed inside a transaction.
            _tx = Nothing
        End Sub

        Public Function BeginTrans() As Integer
            _tx = SqlOrThrow().BeginTransaction()
            Return 1
        End Function

        Public Sub CommitTrans()
            If _tx Is Nothing Then Throw New COMException("No transaction is active.", &H8004D00E)
            _tx.Commit()
            _tx = Nothing
        End Sub

        Public Sub RollbackTrans()
            If _tx Is Nothing Then Throw New COMException("No transaction is active.", &H8004D00E)
            _tx.Rollback()
            _tx = Nothing
        End Sub

        ''' <summary>Runs a statement or batch. Returns the first result set read in full (a closed
        ''' Recordset when the batch returns none); every later result is read too, so errors of
        ''' later statements surface here.</summary>
        Public Function Execute(CommandText As String, Optional ByRef RecordsAffected As Object = Nothing, Optional Options As Integer = -1) As Recordset
            ' Options is never read, so flags such as adExecuteNoRecords or adAsyncExecute change
            ' nothing, and a result set is always fetched in full.
            Dim cmd As SqlCommand = NewCommand(CommandText, CommandTimeout)
            Dim affected As Integer
            Dim rs As Recordset = Recordset.Run(cmd, affected)
            RecordsAffected = affected
            Return rs
        End Function

        Friend Function NewCommand(text As String, timeout As Integer) As SqlCommand
            Dim cmd As SqlCommand = SqlOrThrow().CreateCommand()
            cmd.CommandText = text
            cmd.CommandTimeout = timeout
            cmd.Transaction = _tx
            Return cmd
        End Function

        Private Function SqlOrThrow() As SqlConnection
            If _sql Is Nothing Then Throw IsClosed()
            Return _sql
        End Function
    End Class

    Public Class ConnectionClass
        Inherits Connection
    End Class

    Public Class Parameter
        Public Property Name As String
        Public Property Type As DataTypeEnum
        Public Property Direction As ParameterDirectionEnum
        Public Property Size As Integer
        Public Property Value As Object
    End Class

    Public Class Parameters
        Friend ReadOnly List As New List(Of Parameter)

        Public Sub Append(Obj As Object)
            List.Add(CType(Obj, Parameter))
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property
    End Class

    Public Class Command
        Public Property ActiveConnection As Connection
        Public Property CommandText As String = ""
        Public Property CommandTimeout As Integer = 30
        Public ReadOnly Property Parameters As New Parameters

        Public Function CreateParameter(Optional Name As String = "", Optional Type As DataTypeEnum = 0, Optional Direction As ParameterDirectionEnum = ParameterDirectionEnum.adParamInput, Optional Size As Integer = 0, Optional Value As Object = Nothing) As Parameter
            Return New Parameter With {.Name = Name, .Type = Type, .Direction = Direction, .Size = Size, .Value = Value}
        End Function

        ''' <summary>Runs CommandText; each ? outside quotes, brackets and comments binds the next
        ''' appended parameter, by position as SQLOLEDB does.</summary>
        Public Function Execute() As Recordset
            ' Unlike ADO's Command.Execute, this takes no RecordsAffected, Parameters or Options
            ' arguments, so parameters can only come from Parameters.Append.
            If ActiveConnection Is Nothing Then Throw IsClosed()
            Dim cmd As SqlCommand = ActiveConnection.NewCommand(Positional(CommandText), CommandTimeout)
            For i As Integer = 0 To Parameters.List.Count - 1
                Dim p As Parameter = Parameters.List(i)
                Dim sp As New SqlParameter("@P" & (i + 1), If(p.Value, DBNull.Value))
                ' Direction is never read, so every parameter is bound as input, with none of the
                ' output or return values ADO gives; types other than adInteger and adVarWChar are
                ' left for SqlClient to infer from the value.
                Select Case p.Type
                    Case DataTypeEnum.adInteger
                        sp.SqlDbType = SqlDbType.Int
                    Case DataTypeEnum.adVarWChar
                        sp.SqlDbType = SqlDbType.NVarChar
                        If p.Size > 0 Then sp.Size = p.Size
                End Select
                cmd.Parameters.Add(sp)
            Next
            Dim affected As Integer
            Return Recordset.Run(cmd, affected)
        End Function

        Private Shared Function Positional(sql As String) As String
            Dim sb As New Text.StringBuilder()
            Dim n As Integer = 0
            Dim i As Integer = 0
            While i < sql.Length
                Dim c As Char = sql(i)
                Dim closer As String = Nothing
                If c = "'"c OrElse c = """"c Then
                    closer = c
                ElseIf c = "["c Then
                    closer = "]"
                ElseIf c = "-"c AndAlso i + 1 < sql.Length AndAlso sql(i + 1) = "-"c Then
                    closer = vbLf
                ElseIf c = "/"c AndAlso i + 1 < sql.Length AndAlso sql(i + 1) = "*"c Then
                    closer = "*/"
                End If
                If closer IsNot Nothing Then
                    Dim e As Integer = sql.IndexOf(closer, i + 1 + If(closer = "*/", 1, 0))
                    e = If(e < 0, sql.Length, e + closer.Length)
                    sb.Append(sql, i, e - i)
                    i = e
                ElseIf c = "?"c Then
                    n += 1
                    sb.Append("@P").Append(n)
                    i += 1
                Else
                    sb.Append(c)
                    i += 1
                End If
            End While
            Return sb.ToString()
        End Function
    End Class

End Namespace
