' Stand-in for Microsoft.Reporting.WinForms.ReportViewer (not the real control), with the members
' 011 browse calls. Rendering a report is the report server's work; this plain viewer shows which
' report on which server RefreshReport would display.
Imports System.Windows.Forms

Namespace Global.Microsoft.Reporting.WinForms

    Public Enum ProcessingMode
        Local
        Remote
    End Enum

    Public Class ServerReport
        Public Property ReportServerUrl As Uri
        Public Property ReportPath As String = ""
    End Class

    Public Class ReportViewer
        Inherits UserControl

        Private ReadOnly _server As New ServerReport()
        Private ReadOnly _label As New Label()

        Public Sub New()
            _label.Dock = DockStyle.Fill
            _label.TextAlign = Drawing.ContentAlignment.MiddleCenter
            Controls.Add(_label)
        End Sub

        Public Property ProcessingMode As ProcessingMode = ProcessingMode.Local

        Public ReadOnly Property ServerReport As ServerReport
            Get
                Return _server
            End Get
        End Property

        Public Sub RefreshReport()
            Dim url As String = If(_server.ReportServerUrl Is Nothing, "", _server.ReportServerUrl.ToString())
            _label.Text = _server.ReportPath & Environment.NewLine & url
        End Sub
    End Class

End Namespace
