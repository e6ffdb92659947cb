' fproductcls (物料分类设置): an empty form opened by the menu 自定义分类设置 > 物料分类设置 (sysadminmain.mprodcls),
' with no table or code behind its subject.
Partial Friend Class fproductcls
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Me.Text = "物料分类设置"
    End Sub
End Class
