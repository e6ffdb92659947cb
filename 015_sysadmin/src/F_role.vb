' F_role (管理者角色设置): an empty form opened by the menu 管理驾驶舱设置 > 管理者角色设置 (sysadminmain.mrole), with no
' table or code behind its subject.
Partial Friend Class F_role
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Me.Text = "管理者角色设置"
    End Sub
End Class
