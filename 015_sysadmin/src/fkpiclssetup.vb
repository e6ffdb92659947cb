' fkpiclssetup (指标分类分配): an empty form opened by the menu 绩效指标设置 > 指标分类分配
' (sysadminmain.mindexsetup), with no table or code behind its subject.
Partial Friend Class fkpiclssetup
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Me.Text = "指标分类分配"
    End Sub
End Class
