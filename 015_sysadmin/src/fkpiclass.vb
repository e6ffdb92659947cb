' fkpiclass (指标分类设置): the first commit has no more of this form than its menu caption (sysadminmain
' opens it with .Show) and no table or code of its subject. Its job is not in the first commit;
' the form stays as its caller uses it.
Partial Friend Class fkpiclass
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Me.Text = "指标分类设置"
    End Sub
End Class
