' fpaitemsetup (薪酬项目设置): an empty form opened by the menu 人力资源设置 > 薪酬项目设置 (sysadminmain.mhrpa), with
' no table or code behind its subject.
Partial Friend Class fpaitemsetup
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Me.Text = "薪酬项目设置"
    End Sub
End Class
