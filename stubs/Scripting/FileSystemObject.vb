' Stand-in for the Windows Scripting Runtime's FileSystemObject (COM "Scripting.FileSystemObject"),
' created by name with CreateObject. Only the members the programs call, over System.IO.
' Paths: the Windows component separates folders with "\". A path that exists as written (a
' literal name with backslashes, as System.IO on Mono writes it) is taken as it is; otherwise each
' "\" that follows an existing folder separates a name inside that folder.
Imports System.IO

Namespace Scripting

    Public Class FileSystemObject
        Friend Shared Function Resolve(path As String) As String
            If IO.File.Exists(path) OrElse Directory.Exists(path) Then Return path
            Dim i = path.LastIndexOf("\"c)
            If i < 0 Then Return path
            Dim folder = Resolve(path.Substring(0, i))
            If Not Directory.Exists(folder) Then Return path
            Return IO.Path.Combine(folder, path.Substring(i + 1))
        End Function

        Public Function FileExists(path As String) As Boolean
            Return IO.File.Exists(Resolve(path))
        End Function

        Public Function FolderExists(path As String) As Boolean
            Return Directory.Exists(Resolve(path))
        End Function

        Public Function CreateFolder(path As String) As Folder
            path = Resolve(path)
            If Directory.Exists(path) Then Throw New IOException("File already exists: " & path)
            ' Directory.CreateDirectory also makes any missing parent folders. The Windows
            ' component instead raises "Path not found" when the parent folder does not exist.
            Return New Folder(Directory.CreateDirectory(path))
        End Function

        Public Function GetFolder(path As String) As Folder
            path = Resolve(path)
            If Not Directory.Exists(path) Then Throw New DirectoryNotFoundException("Path not found: " & path)
            Return New Folder(New DirectoryInfo(path))
        End Function

        Public Function GetFile(path As String) As File
            path = Resolve(path)
            If Not IO.File.Exists(path) Then Throw New FileNotFoundException("File not found", path)
            Return New File(New FileInfo(path))
        End Function

        ' source may end in a wildcard name ("folder\*.*"); files go into destination when it is a folder.
        Public Sub CopyFile(source As String, destination As String, Optional overwrite As Boolean = True)
            Dim i = Math.Max(source.LastIndexOf("\"c), source.LastIndexOf("/"c))
            Dim folder = Resolve(source.Substring(0, i))
            Dim files = Directory.GetFiles(folder, source.Substring(i + 1))
            If files.Length = 0 Then Throw New FileNotFoundException("File not found", source)
            destination = Resolve(destination)
            For Each f In files
                Dim target = If(Directory.Exists(destination), IO.Path.Combine(destination, IO.Path.GetFileName(f)), destination)
                IO.File.Copy(f, target, overwrite)
            Next
        End Sub

        ' Copies the folder's files and subfolders into destination (made when missing); each
        ' subfolder is made inside it first, so its path, which exists, is not split again.
        Public Sub CopyFolder(source As String, destination As String, Optional overwrite As Boolean = True)
            Dim from = GetFolder(source)
            destination = Resolve(destination)
            Directory.CreateDirectory(destination)
            For Each f In from.Files
                IO.File.Copy(f.Path, IO.Path.Combine(destination, f.Name), overwrite)
            Next
            For Each d In from.SubFolders
                CopyFolder(d.Path, Directory.CreateDirectory(IO.Path.Combine(destination, d.Name)).FullName, overwrite)
            Next
        End Sub

        Public Function CreateTextFile(path As String, Optional overwrite As Boolean = True) As TextStream
            path = Resolve(path)
            If Not overwrite AndAlso IO.File.Exists(path) Then Throw New IOException("File already exists: " & path)
            Return New TextStream(New StreamWriter(path, False))
        End Function

        ' iomode 1 reads, 2 writes over the file, 8 appends; create makes a missing file.
        Public Function OpenTextFile(path As String, Optional iomode As Integer = 1, Optional create As Boolean = False) As TextStream
            path = Resolve(path)
            If iomode = 1 Then Return New TextStream(New StreamReader(path))
            If Not create AndAlso Not IO.File.Exists(path) Then Throw New FileNotFoundException("File not found", path)
            Return New TextStream(New StreamWriter(path, iomode = 8))
        End Function
    End Class

    Public Class Folder
        Private ReadOnly info As DirectoryInfo

        Friend Sub New(d As DirectoryInfo)
            info = d
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return info.Name
            End Get
        End Property

        Public ReadOnly Property Path As String
            Get
                Return info.FullName
            End Get
        End Property

        Public ReadOnly Property SubFolders As List(Of Folder)
            Get
                Return info.GetDirectories().Select(Function(d) New Folder(d)).ToList()
            End Get
        End Property

        Public ReadOnly Property Files As List(Of File)
            Get
                Return info.GetFiles().Select(Function(f) New File(f)).ToList()
            End Get
        End Property

        Public Sub Delete(Optional force As Boolean = False)
            ' The force argument is ignored here. The Windows component uses it to decide whether
            ' read-only files may be deleted.
            info.Delete(True)
        End Sub
    End Class

    Public Class File
        Private ReadOnly info As FileInfo

        Friend Sub New(f As FileInfo)
            info = f
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return info.Name
            End Get
        End Property

        Public ReadOnly Property Path As String
            Get
                Return info.FullName
            End Get
        End Property

        Public ReadOnly Property DateLastModified As Date
            Get
                Return info.LastWriteTime
            End Get
        End Property
    End Class

    Public Class TextStream
        Private ReadOnly reader As StreamReader
        Private ReadOnly writer As StreamWriter

        Friend Sub New(r As StreamReader)
            reader = r
        End Sub

        Friend Sub New(w As StreamWriter)
            writer = w
        End Sub

        Public ReadOnly Property AtEndOfStream As Boolean
            Get
                ' On a stream opened for writing, reader is Nothing, so this throws
                ' NullReferenceException. The Windows component raises a bad file mode error
                ' instead.
                Return reader.EndOfStream
            End Get
        End Property

        Public Function ReadLine() As String
            Return reader.ReadLine()
        End Function

        Public Function ReadAll() As String
            Return reader.ReadToEnd()
        End Function

        Public Sub Write(text As String)
            writer.Write(text)
        End Sub

        Public Sub WriteLine(Optional text As String = "")
            writer.Write(text & vbCrLf)
        End Sub

        Public Sub Close()
            If reader IsNot Nothing Then reader.Close()
            If writer IsNot Nothing Then writer.Close()
        End Sub
    End Class
End Namespace
