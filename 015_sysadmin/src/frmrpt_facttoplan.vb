' frmrpt_facttoplan: an empty form that no menu opens; frmlogin closes its default instance when
' frmlogin closes. No table or code lies behind its subject.
Partial Friend Class frmrpt_facttoplan
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Me.Text = "frmrpt_facttoplan"
    End Sub
End Class
