' Placeholder, not the report editor: rp_modify and the editors it opens (rp_modify_*.vb,
' rp_design*.vb, rp_variable, tablix_detail, DatasetFilterEditor, PowerbiPublicForm) need pieces
' that issues 17 and 18 bring (004/012/013/014, querydesign, rp_addvalues, rp_design ...), so
' they are out of the build until then. Delete this file and the Compile Remove lines of
' ReportDefinition.vbproj when they land.
Public Class rp_modify
    Inherits UserControl
    Public TreeView1 As New TreeView()

    Public Sub New(ByVal m_reportService As public_rpt.ReportService2005.ReportingService2005, ByVal rs2010 As public_rpt.ReportService2010.ReportingService2010, ByVal path As String)
        Controls.Add(New Label() With {.Text = "Report editing is not in this build yet: " & path, .Dock = DockStyle.Fill})
    End Sub
End Class
