' Stand-in for the OLE DB data provider (System.Data.OleDb), not the real thing: a DbProviderFactory
' that serves SQL Server OLE DB strings (Provider=SQLOLEDB...) over System.Data.SqlClient; other
' providers are refused. The framework's own providers (OleDb among them) cannot be replaced through
' app.config: the framework adds its own rows first and drops config rows of the same invariant
' name. OleDbStandInFactory.Register puts this factory under "System.Data.OleDb" instead.
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Reflection

Public NotInheritable Class OleDbStandInFactory
    Inherits DbProviderFactory

    ''' <summary>DbProviderFactories looks this field up.</summary>
    Public Shared ReadOnly Instance As New OleDbStandInFactory()

    ''' <summary>Makes DbProviderFactories.GetFactory("System.Data.OleDb") return this factory in
    ''' this process, by pointing the "System.Data.OleDb" row of the framework's provider table
    ''' (built once and kept in a private field) at this class. Calling it again does no harm.</summary>
    Public Shared Sub Register()
        DbProviderFactories.GetFactoryClasses()
        Dim field As FieldInfo = GetType(DbProviderFactories).GetField("_providerTable", BindingFlags.NonPublic Or BindingFlags.Static)
        Dim table As DataTable = CType(field.GetValue(Nothing), DataTable)
        SyncLock table
            Dim row As DataRow = table.Rows.Find("System.Data.OleDb")
            If row IsNot Nothing Then table.Rows.Remove(row)
            row = table.NewRow()
            row("Name") = "OLE DB stand-in"
            row("Description") = "SQL Server OLE DB connection strings served over System.Data.SqlClient"
            row("InvariantName") = "System.Data.OleDb"
            row("AssemblyQualifiedName") = GetType(OleDbStandInFactory).AssemblyQualifiedName
            table.Rows.Add(row)
        End SyncLock
    End Sub

    Public Overrides Function CreateConnection() As DbConnection
        Return New OleDbStandInConnection()
    End Function

    Public Overrides Function CreateCommand() As DbCommand
        Return New OleDbStandInCommand()
    End Function

    Public Overrides Function CreateDataAdapter() As DbDataAdapter
        Return New OleDbStandInDataAdapter()
    End Function

    Public Overrides Function CreateParameter() As DbParameter
        Return New SqlParameter()
    End Function
End Class

''' <summary>A connection that takes the OLE DB string and opens a SqlConnection with it.</summary>
Public NotInheritable Class OleDbStandInConnection
    Inherits DbConnection

    Private _connStr As String = ""
    Friend ReadOnly Inner As New SqlConnection()

    Public Overrides Property ConnectionString As String
        Get
            Return _connStr
        End Get
        Set(value As String)
            If Inner.State <> ConnectionState.Closed Then Throw New InvalidOperationException("The connection is open.")
            _connStr = If(value, "")
        End Set
    End Property

    ''' <summary>The OLE DB string for SqlClient: Provider and the keywords SqlClient does not know
    ''' are left out. Providers other than SQL Server ones are not served.</summary>
    Private Shared Function ForSqlClient(oledb As String) As String
        Dim parsed As New DbConnectionStringBuilder()
        parsed.ConnectionString = oledb
        Dim provider As String = ""
        If parsed.ContainsKey("Provider") Then provider = CStr(parsed("Provider")).Trim()
        Dim p As String = provider.ToUpperInvariant()
        If provider = "" Then Throw New ArgumentException("An OLE DB Provider was not specified in the ConnectionString.  An example would be, 'Provider=SQLOLEDB;'.")
        If Not (p.StartsWith("SQLOLEDB") OrElse p.StartsWith("SQLNCLI") OrElse p.StartsWith("MSOLEDBSQL")) Then
            Throw New InvalidOperationException("The '" & provider & "' provider is not registered on the local machine.")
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
        Return b.ConnectionString
    End Function

    Public Overrides Sub Open()
        If Inner.State <> ConnectionState.Closed Then Throw New InvalidOperationException("The connection is already open.")
        Inner.ConnectionString = ForSqlClient(_connStr)
        Inner.Open()
    End Sub

    Public Overrides Sub Close()
        Inner.Close()
    End Sub

    Public Overrides ReadOnly Property State As ConnectionState
        Get
            Return Inner.State
        End Get
    End Property

    Public Overrides ReadOnly Property Database As String
        Get
            Return Inner.Database
        End Get
    End Property

    Public Overrides ReadOnly Property DataSource As String
        Get
            Return Inner.DataSource
        End Get
    End Property

    Public Overrides ReadOnly Property ServerVersion As String
        Get
            Return Inner.ServerVersion
        End Get
    End Property

    Public Overrides Sub ChangeDatabase(databaseName As String)
        Inner.ChangeDatabase(databaseName)
    End Sub

    Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
        Return New OleDbStandInTransaction(Me, Inner.BeginTransaction(isolationLevel))
    End Function

    Protected Overrides Function CreateDbCommand() As DbCommand
        Return New OleDbStandInCommand() With {.Connection = Me}
    End Function

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then Inner.Dispose()
        MyBase.Dispose(disposing)
    End Sub
End Class

Public NotInheritable Class OleDbStandInTransaction
    Inherits DbTransaction

    Private ReadOnly _conn As OleDbStandInConnection
    Friend ReadOnly Inner As SqlTransaction

    Friend Sub New(conn As OleDbStandInConnection, inner As SqlTransaction)
        _conn = conn
        Me.Inner = inner
    End Sub

    Protected Overrides ReadOnly Property DbConnection As DbConnection
        Get
            Return _conn
        End Get
    End Property

    Public Overrides ReadOnly Property IsolationLevel As IsolationLevel
        Get
            Return Inner.IsolationLevel
        End Get
    End Property

    Public Overrides Sub Commit()
        Inner.Commit()
    End Sub

    Public Overrides Sub Rollback()
        Inner.Rollback()
    End Sub
End Class

''' <summary>A command that runs as a SqlCommand on the inner SqlConnection of its connection.</summary>
Public NotInheritable Class OleDbStandInCommand
    Inherits DbCommand

    Private ReadOnly _inner As New SqlCommand()
    Private _conn As OleDbStandInConnection
    Private _tx As OleDbStandInTransaction

    Public Overrides Property CommandText As String
        Get
            Return _inner.CommandText
        End Get
        Set(value As String)
            _inner.CommandText = value
        End Set
    End Property

    Public Overrides Property CommandTimeout As Integer
        Get
            Return _inner.CommandTimeout
        End Get
        Set(value As Integer)
            _inner.CommandTimeout = value
        End Set
    End Property

    Public Overrides Property CommandType As CommandType
        Get
            Return _inner.CommandType
        End Get
        Set(value As CommandType)
            _inner.CommandType = value
        End Set
    End Property

    Public Overrides Property DesignTimeVisible As Boolean

    Public Overrides Property UpdatedRowSource As UpdateRowSource
        Get
            Return _inner.UpdatedRowSource
        End Get
        Set(value As UpdateRowSource)
            _inner.UpdatedRowSource = value
        End Set
    End Property

    Protected Overrides Property DbConnection As DbConnection
        Get
            Return _conn
        End Get
        Set(value As DbConnection)
            _conn = CType(value, OleDbStandInConnection)
            _inner.Connection = If(_conn Is Nothing, Nothing, _conn.Inner)
        End Set
    End Property

    Protected Overrides Property DbTransaction As DbTransaction
        Get
            Return _tx
        End Get
        Set(value As DbTransaction)
            _tx = CType(value, OleDbStandInTransaction)
            _inner.Transaction = If(_tx Is Nothing, Nothing, _tx.Inner)
        End Set
    End Property

    Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
        Get
            Return _inner.Parameters
        End Get
    End Property

    Protected Overrides Function CreateDbParameter() As DbParameter
        Return _inner.CreateParameter()
    End Function

    Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader
        Return _inner.ExecuteReader(behavior)
    End Function

    Public Overrides Function ExecuteNonQuery() As Integer
        Return _inner.ExecuteNonQuery()
    End Function

    Public Overrides Function ExecuteScalar() As Object
        Return _inner.ExecuteScalar()
    End Function

    Public Overrides Sub Prepare()
        _inner.Prepare()
    End Sub

    Public Overrides Sub Cancel()
        _inner.Cancel()
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then _inner.Dispose()
        MyBase.Dispose(disposing)
    End Sub
End Class

''' <summary>DbDataAdapter's own Fill/FillSchema over the stand-in commands.</summary>
Public NotInheritable Class OleDbStandInDataAdapter
    Inherits DbDataAdapter
End Class
