' Stand-in for Microsoft SQL Server (not the real thing): the databases of the server, one
' SQLite file <name>.sqlite per catalog in the data folder.
Imports System.IO
Imports Mono.Data.Sqlite

Public Module Catalog
    Private ReadOnly Lock As New Object()

    Public Function PathOf(name As String) As String
        Return Path.Combine(DataFolder, name & ".sqlite")
    End Function

    ' The stored spelling of a database name (names compare case-insensitively), or Nothing.
    Public Function FindDb(name As String) As String
        If String.IsNullOrEmpty(name) Then Return Nothing
        For Each n In ListDbs()
            If String.Equals(n, name.Trim(), StringComparison.OrdinalIgnoreCase) Then Return n
        Next
        Return Nothing
    End Function

    Public Function ListDbs() As List(Of String)
        Return Directory.GetFiles(DataFolder, "*.sqlite").Select(Function(f) Path.GetFileNameWithoutExtension(f)).OrderBy(Function(n) n).ToList()
    End Function

    Public Sub Create(name As String)
        If name.Trim() = "" OrElse name.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0 OrElse name.Length > 128 Then
            Throw New SqlErr(102, "Incorrect syntax near '" & name & "'.")
        End If
        SyncLock Lock
            If FindDb(name) IsNot Nothing Then Throw New SqlErr(1801, "Database '" & name & "' already exists. Choose a different database name.")
            SqliteConnection.CreateFile(PathOf(name))
        End SyncLock
    End Sub

    Public Sub Drop(name As String)
        SyncLock Lock
            Dim real = FindDb(name)
            If real Is Nothing Then Throw New SqlErr(3701, "Cannot drop the database '" & name & "', because it does not exist or you do not have permission.")
            For Each suffix In {"", "-wal", "-shm", "-journal"}
                If File.Exists(PathOf(real) & suffix) Then File.Delete(PathOf(real) & suffix)
            Next
        End SyncLock
    End Sub

    Public Sub EnsureMaster()
        ' The master database here is only a newly created, empty SQLite file, unlike SQL Server's
        ' master, which holds the server's system catalog.
        If FindDb("master") Is Nothing Then SqliteConnection.CreateFile(PathOf("master"))
    End Sub
End Module
