' fitemcls (核算项目分类设置): an empty form opened by the menu 自定义分类设置 > 核算项目分类设置 (sysadminmain.mitemcls),
' with no table or code behind its subject.
Partial Friend Class fitemcls
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Me.Text = "核算项目分类设置"
    End Sub
End Class
