' Test helper: answers the modal dialogs (message boxes) that the code under test opens, and keeps
' what they said, so that jobs which report through TipMsg / MsgBox run unattended.
Imports System.Reflection
Imports System.Windows.Forms

<Assembly: TestRunSetup>
<Assembly: Xunit.TestFramework("Tests.TestRunFramework", "Tests")>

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
                Dim textField = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Seen.Add(f.Text & ": " & If(textField Is Nothing, "", CStr(textField.GetValue(f))))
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

' The data providers are read from Tests.dll.config before any test class is made: once a page test
' or a web service proxy (made in a test class's constructor) brings in System.Web's configuration,
' the MySQL provider that Tests.dll.config registers is no longer found.
Public Class TestRunFramework
    Inherits Xunit.Sdk.XunitTestFramework

    Public Sub New(sink As Xunit.Abstractions.IMessageSink)
        MyBase.New(sink)
        Data.Common.DbProviderFactories.GetFactoryClasses()
    End Sub
End Class

' Set up once, before the first test: since a dialog that no test answers would stop the whole run,
' a watch cancels a modal dialog left open for 20 seconds (the test then fails on what it expected
' instead of hanging).
<AttributeUsage(AttributeTargets.Assembly)>
Public Class TestRunSetupAttribute
    Inherits Xunit.Sdk.BeforeAfterTestAttribute

    Private Shared watcher As Threading.Thread
    Private Shared ReadOnly openSince As New Dictionary(Of Form, Date)

    Public Overrides Sub Before(methodUnderTest As MethodInfo)
        If watcher IsNot Nothing Then Return
        watcher = New Threading.Thread(AddressOf Watch) With {.IsBackground = True}
        watcher.Start()
    End Sub

    Private Shared Sub Watch()
        Do
            Threading.Thread.Sleep(1000)
            Try
                For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                    If Not f.Modal Then Continue For
                    If Not openSince.ContainsKey(f) Then openSince(f) = Now
                    If (Now - openSince(f)).TotalSeconds > 20 Then
                        Console.Error.WriteLine("unanswered dialog cancelled: " & f.Text)
                        openSince.Remove(f)
                        f.BeginInvoke(Sub() f.DialogResult = DialogResult.Cancel)
                    End If
                Next
            Catch ex As Exception
            End Try
        Loop
    End Sub
End Class
