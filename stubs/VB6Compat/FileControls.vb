' Stand-in for DriveListBox, DirListBox and FileListBox of Microsoft.VisualBasic.Compatibility.VB6
' (not the real library), as 008 and 015 use them, working on this Linux file system.
' Paths: a path starting with "/" is a real Linux folder. A Windows path such as "C:\powerbi\report"
' follows the rule this Mono applies to the code's own file access: a backslash path is one literal
' file name in the working folder. So "C:\powerbi\report" lists the working-folder entries named
' "C:\powerbi\report\<name>" (letter case ignored): a name with a further "\" gives a sub-folder, a
' literal folder entry too, anything else a file. Path & "\" & FileName then opens exactly the file
' that was listed.
Imports System.IO
Imports System.Windows.Forms

Namespace Global.Microsoft.VisualBasic.Compatibility.VB6

    Friend Module PathModel

        Friend Function IsWindows(ByVal p As String) As Boolean
            Return p IsNot Nothing AndAlso p.Length >= 2 AndAlso Char.IsLetter(p(0)) AndAlso p(1) = ":"c
        End Function

        ' "c" / "c:" / "c: [x]" / "C:\a\" -> "c:\" / "C:\a"; Linux paths keep their form.
        Friend Function Normalize(ByVal p As String) As String
            If p Is Nothing OrElse p.Trim() = "" Then Return Environment.CurrentDirectory
            p = p.Trim()
            If p.Length = 1 AndAlso Char.IsLetter(p(0)) Then Return p & ":\"
            If IsWindows(p) Then
                If p.Length = 2 OrElse p(2) <> "\"c Then Return p.Substring(0, 2) & "\"
                Dim t As String = p.TrimEnd("\"c)
                Return Spelled(If(t.Length <= 2, t & "\", t))
            End If
            If p.Length > 1 Then p = p.TrimEnd("/"c)
            Return If(p = "", "/", p)
        End Function

        ' The letter case the working folder's entries use for this Windows path, so that
        ' Path & "\" & name opens the entry exactly as it is named.
        Private Function Spelled(ByVal p As String) As String
            If p.Length <= 3 Then Return p
            Try
                For Each entry As String In Directory.GetFileSystemEntries(Environment.CurrentDirectory)
                    Dim name As String = Path.GetFileName(entry)
                    If name.Length >= p.Length AndAlso name.StartsWith(p, StringComparison.OrdinalIgnoreCase) AndAlso
                       (name.Length = p.Length OrElse name(p.Length) = "\"c) Then Return name.Substring(0, p.Length)
                Next
            Catch ex As IOException
            End Try
            Return p
        End Function

        Friend Function Combine(ByVal folder As String, ByVal name As String) As String
            If IsWindows(folder) Then Return If(folder.EndsWith("\"), folder & name, folder & "\" & name)
            Return Path.Combine(folder, name)
        End Function

        Friend Function ParentOf(ByVal folder As String) As String
            If IsWindows(folder) Then
                If folder.Length <= 3 Then Return Nothing
                Dim i As Integer = folder.LastIndexOf("\"c)
                Return If(i <= 2, folder.Substring(0, 3), folder.Substring(0, i))
            End If
            If folder = "/" Then Return Nothing
            Return Path.GetDirectoryName(folder)
        End Function

        Friend Function LeafOf(ByVal folder As String) As String
            If IsWindows(folder) Then
                If folder.Length <= 3 Then Return folder
                Return folder.Substring(folder.LastIndexOf("\"c) + 1)
            End If
            If folder = "/" Then Return "/"
            Return Path.GetFileName(folder)
        End Function

        ' Sub-folder and file names of a folder, sorted, each without duplicates.
        Friend Sub List(ByVal folder As String, ByVal dirs As List(Of String), ByVal files As List(Of String))
            Try
                If IsWindows(folder) Then
                    Dim prefix As String = If(folder.EndsWith("\"), folder, folder & "\")
                    For Each entry As String In Directory.GetFileSystemEntries(Environment.CurrentDirectory)
                        Dim name As String = Path.GetFileName(entry)
                        If Not name.StartsWith(prefix, StringComparison.OrdinalIgnoreCase) Then Continue For
                        Dim rest As String = name.Substring(prefix.Length)
                        If rest = "" Then Continue For
                        Dim i As Integer = rest.IndexOf("\"c)
                        If i >= 0 Then
                            AddOnce(dirs, rest.Substring(0, i))
                        ElseIf Directory.Exists(entry) Then
                            AddOnce(dirs, rest)
                        Else
                            AddOnce(files, rest)
                        End If
                    Next
                ElseIf Directory.Exists(folder) Then
                    For Each d As String In Directory.GetDirectories(folder)
                        AddOnce(dirs, Path.GetFileName(d))
                    Next
                    For Each f As String In Directory.GetFiles(folder)
                        AddOnce(files, Path.GetFileName(f))
                    Next
                End If
            Catch ex As IOException
            Catch ex As UnauthorizedAccessException
            End Try
            dirs.Sort(StringComparer.OrdinalIgnoreCase)
            files.Sort(StringComparer.OrdinalIgnoreCase)
        End Sub

        Private Sub AddOnce(ByVal l As List(Of String), ByVal s As String)
            For Each x As String In l
                If String.Equals(x, s, StringComparison.OrdinalIgnoreCase) Then Return
            Next
            l.Add(s)
        End Sub

        ' Drive letters present in the working folder's literal names, always c:, and "/".
        Friend Function Drives() As List(Of String)
            Dim l As New List(Of String) From {"c:"}
            Try
                For Each entry As String In Directory.GetFileSystemEntries(Environment.CurrentDirectory)
                    Dim name As String = Path.GetFileName(entry)
                    If name.Length >= 3 AndAlso IsWindows(name) AndAlso name(2) = "\"c Then
                        Dim d As String = Char.ToLowerInvariant(name(0)) & ":"
                        If Not l.Contains(d) Then l.Add(d)
                    End If
                Next
            Catch ex As IOException
            End Try
            l.Sort()
            l.Add("/")
            Return l
        End Function

    End Module

    Public Class DriveListBox
        Inherits ComboBox

        Public Sub New()
            DropDownStyle = ComboBoxStyle.DropDownList
            For Each d As String In PathModel.Drives()
                Items.Add(d)
            Next
        End Sub

        ' The selected drive ("c:" or "/"); setting "C", "c:" or "C:\..." selects that drive.
        Public Property Drive As String
            Get
                If SelectedIndex < 0 Then Return ""
                Return Items(SelectedIndex).ToString()
            End Get
            Set(ByVal value As String)
                If value Is Nothing OrElse value.Trim() = "" Then Return
                value = value.Trim()
                Dim want As String = If(Char.IsLetter(value(0)), Char.ToLowerInvariant(value(0)) & ":", "/")
                Dim i As Integer = Items.IndexOf(want)
                If i < 0 Then i = Items.Add(want)
                SelectedIndex = i
            End Set
        End Property
    End Class

    Public Class DirListBox
        Inherits ListBox

        Private _path As String
        Private ReadOnly _paths As New List(Of String)

        Public Sub New()
            Path = Environment.CurrentDirectory
        End Sub

        ' The current folder. The list shows its ancestors, itself and its sub-folders; a double
        ' click opens the clicked folder.
        Public Property Path As String
            Get
                Return _path
            End Get
            Set(ByVal value As String)
                _path = PathModel.Normalize(value)
                Fill()
            End Set
        End Property

        Private Sub Fill()
            BeginUpdate()
            Items.Clear()
            _paths.Clear()
            Dim chain As New List(Of String)
            Dim p As String = _path
            While p IsNot Nothing
                chain.Insert(0, p)
                p = PathModel.ParentOf(p)
            End While
            For i As Integer = 0 To chain.Count - 1
                Items.Add(New String(" "c, i * 2) & PathModel.LeafOf(chain(i)))
                _paths.Add(chain(i))
            Next
            Dim dirs As New List(Of String), files As New List(Of String)
            PathModel.List(_path, dirs, files)
            For Each d As String In dirs
                Items.Add(New String(" "c, chain.Count * 2) & d)
                _paths.Add(PathModel.Combine(_path, d))
            Next
            EndUpdate()
            SelectedIndex = chain.Count - 1
        End Sub

        Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
            If SelectedIndex >= 0 AndAlso SelectedIndex < _paths.Count Then
                Dim target As String = _paths(SelectedIndex)
                If Not String.Equals(target, _path, StringComparison.Ordinal) Then Path = target
            End If
            MyBase.OnDoubleClick(e)
        End Sub
    End Class

    Public Class FileListBox
        Inherits ListBox

        Private _path As String = Environment.CurrentDirectory
        Private _pattern As String = "*.*"

        Public Sub New()
            Fill()
        End Sub

        Public Property Path As String
            Get
                Return _path
            End Get
            Set(ByVal value As String)
                _path = PathModel.Normalize(value)
                Fill()
            End Set
        End Property

        ' File patterns separated by ";" (e.g. "*.txt"); "*.*" lists every file.
        Public Property Pattern As String
            Get
                Return _pattern
            End Get
            Set(ByVal value As String)
                _pattern = If(value Is Nothing OrElse value.Trim() = "", "*.*", value.Trim())
                Fill()
            End Set
        End Property

        ' Get: the selected file's name (no folder). Set: a wildcard sets Pattern, a name selects it.
        Public Property FileName As String
            Get
                If SelectedIndex < 0 Then Return ""
                Return Items(SelectedIndex).ToString()
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then value = ""
                If value.IndexOfAny(New Char() {"*"c, "?"c}) >= 0 Then
                    Pattern = value
                Else
                    Dim i As Integer = Items.IndexOf(value)
                    If i >= 0 Then SelectedIndex = i
                End If
            End Set
        End Property

        Private Function Matches(ByVal name As String) As Boolean
            For Each p As String In _pattern.Split(";"c)
                p = p.Trim().ToLowerInvariant()
                If p = "" Then Continue For
                If p = "*.*" OrElse p = "*" Then Return True
                If name.ToLowerInvariant() Like p Then Return True
            Next
            Return False
        End Function

        Private Sub Fill()
            BeginUpdate()
            Items.Clear()
            Dim dirs As New List(Of String), files As New List(Of String)
            PathModel.List(_path, dirs, files)
            For Each f As String In files
                If Matches(f) Then Items.Add(f)
            Next
            EndUpdate()
        End Sub
    End Class

End Namespace
