' faccount (科目分类设置): an empty form opened by the menu 自定义分类设置 > 科目分类设置 (sysadminmain.macctcls), with
' no table or code behind its subject.
Partial Friend Class faccount
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Me.Text = "科目分类设置"
    End Sub
End Class
