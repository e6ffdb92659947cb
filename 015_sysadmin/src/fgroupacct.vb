' fgroupacct (集团基准科目设置): the first commit has no more of this form than its menu caption (sysadminmain
' opens it with .Show). Only t_Accountbudget2.fgroupid, which fbudget_data reads as the subject's group
' id, touches its subject, and nothing shows where group accounts are kept or how they are set. Its
' job is not in the first commit; the form stays as its caller uses it.
Partial Friend Class fgroupacct
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Me.Text = "集团基准科目设置"
    End Sub
End Class
