' fgroupacct (集团基准科目设置): an empty form opened by the menu 集团版设置 > 集团基准科目设置
' (sysadminmain.mgroupacct), with no table or code behind its subject. Only t_Accountbudget2.fgroupid,
' which fbudget_data reads as the subject's group id, touches it; no code keeps or sets group accounts.
Partial Friend Class fgroupacct
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Me.Text = "集团基准科目设置"
    End Sub
End Class
