' fkpiclass (指标分类设置): an empty form opened by the menu 绩效指标设置 > 指标分类设置 (sysadminmain.mindexclass),
' with no table or code behind its subject.
Partial Friend Class fkpiclass
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Me.Text = "指标分类设置"
    End Sub
End Class
