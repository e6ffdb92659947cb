' Shows a report in a WebBrowser by navigating to the server URL followed by ? and the encoded
' report path.
Imports System.Web
Imports System.Drawing.Design
Public Class browseIE
    Public url As String
    Public Sub New(ByVal url1 As String, ByVal reportpath1 As String)

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Dim s As String
        For i As Integer = 0 To reportpath1.Length - 1
            ' Each character is encoded separately as UTF-8; for example, /A B becomes %2fA+B.
            Dim r As Object = HttpUtility.UrlEncode(reportpath1.Substring(i, 1), System.Text.Encoding.UTF8)
            s += r
        Next
        Me.url = url1 & "?" & s


    End Sub
    Private Sub browseIE_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim uri As New Uri(url, UriKind.Absolute)

        WebBrowser1.Navigate(url)
    End Sub

End Class
