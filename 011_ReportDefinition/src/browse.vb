' Shows a server report in a ReportViewer. The constructor stores the server URL and report path,
' and the Load handler calls ReportViewer1_Load, which applies them and refreshes the report.
Imports Microsoft.Reporting.WinForms


Public Class browse
    Dim urlstr As String
    Dim reportpath As String
    Public Sub New(ByVal url1 As String, ByVal reportpath1 As String)

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        urlstr = url1
        reportpath = reportpath1
    End Sub
    Private Sub browse_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ReportViewer1_Load(Nothing, Nothing)
    End Sub

    Private Sub ReportViewer1_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Throws if the stored URL is not absolute.
        Dim uri As New Uri(urlstr, UriKind.Absolute)
        ReportViewer1.ServerReport.ReportServerUrl = uri
        ReportViewer1.ServerReport.ReportPath = reportpath
        ReportViewer1.RefreshReport()
    End Sub
End Class
