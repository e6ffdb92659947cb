' frmrpt_facttoplan: the first commit has only its name (frmlogin closes it; no menu opens it).
' Its job is not in the first commit; the form stays as its callers use it.
Partial Friend Class frmrpt_facttoplan
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Me.Text = "frmrpt_facttoplan"
    End Sub
End Class
