' fcustomercls (客户分类设置): an empty form opened by the menu 自定义分类设置 > 客户分类设置 (sysadminmain.mcustcls),
' with no table or code behind its subject.
Partial Friend Class fcustomercls
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Me.Text = "客户分类设置"
    End Sub
End Class
