' Stand-in for the Windows user directory (ADSI's WinNT provider), which is not here: the computer
' object that GetObject("WinNT://<server>,computer") binds on Windows. Mono cannot bind that moniker,
' so the programs create it by name, CreateObject("WinNT.Computer", server). It lists this machine's
' groups (/etc/group) and users (/etc/passwd); Filter picks the classes enumerated ("group", "user";
' none set lists both), and each entry has its name.
Imports System.IO
Imports System.Runtime.InteropServices

Namespace WinNT

    <ProgId("WinNT.Computer")>
    Public Class Computer
        Implements IEnumerable

        Public Property Filter As Object

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim classes = If(Filter Is Nothing, New List(Of String), CType(Filter, IEnumerable).Cast(Of Object)().Select(Function(c) CStr(c).ToLowerInvariant()).ToList())
            Dim entries As New List(Of Entry)
            For Each kind In {"group:/etc/group", "user:/etc/passwd"}
                Dim parts = kind.Split(":"c)
                If classes.Count > 0 AndAlso Not classes.Contains(parts(0)) Then Continue For
                For Each line In File.ReadAllLines(parts(1))
                    If line.Contains(":") Then entries.Add(New Entry(line.Split(":"c)(0)))
                Next
            Next
            Return entries.GetEnumerator()
        End Function
    End Class

    Public Class Entry
        Public ReadOnly Property Name As String

        Public Sub New(name As String)
            Me.Name = name
        End Sub
    End Class

End Namespace
