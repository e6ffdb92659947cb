' Test helper: answers the modal dialogs (message boxes) that the code under test opens, and keeps
' what they said, so that jobs which report through TipMsg / MsgBox run unattended.
Imports System.Reflection
Imports System.Windows.Forms

Public Class Dialogs
    Implements IDisposable

    Private ReadOnly timer As New Timer With {.Interval = 50}
    Public ReadOnly Seen As New List(Of String)
    Public Property Answer As DialogResult

    Public Sub New(Optional answer As DialogResult = DialogResult.OK)
        Me.Answer = answer
        AddHandler timer.Tick, AddressOf Tick
        timer.Start()
    End Sub

    Private Sub Tick(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.Modal Then
                Dim text = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Seen.Add(f.Text & ": " & If(text Is Nothing, "", CStr(text.GetValue(f))))
                f.DialogResult = Answer
            End If
        Next
    End Sub

    Public ReadOnly Property All As String
        Get
            Return String.Join(vbLf, Seen)
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Stop()
        timer.Dispose()
    End Sub
End Class
