' Stand-in for the Word automation object "Word.Application" (not Word, which is a host program
' that does not run here), as 008 frmrpt_format reaches it late-bound through
' CreateObject("Word.Application"): Visible and Documents.Open. Opening checks that the file
' exists and keeps it in the document list; nothing is shown or rendered.
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Global.Microsoft.Office.Interop.Word

    <ProgId("Word.Application")>
    Public Class Application
        Private ReadOnly _documents As New Documents()
        Public Property Visible As Boolean
        Public ReadOnly Property Documents As Documents
            Get
                Return _documents
            End Get
        End Property
        Public Sub Quit(Optional ByVal SaveChanges As Object = Nothing)
            _documents.CloseAll()
        End Sub
    End Class

    Public Class Documents
        Implements IEnumerable
        Private ReadOnly _list As New List(Of Document)
        Public Function Open(ByVal FileName As Object) As Document
            Dim name As String = If(FileName Is Nothing, "", FileName.ToString())
            If Not File.Exists(name) Then Throw New FileNotFoundException("The file could not be found.", name)
            Dim d As New Document(Path.GetFullPath(name))
            _list.Add(d)
            Return d
        End Function
        Public ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property
        Friend Sub CloseAll()
            _list.Clear()
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _list.GetEnumerator()
        End Function
    End Class

    Public Class Document
        Private ReadOnly _fullName As String
        Friend Sub New(ByVal fullName As String)
            _fullName = fullName
        End Sub
        Public ReadOnly Property FullName As String
            Get
                Return _fullName
            End Get
        End Property
    End Class

End Namespace
