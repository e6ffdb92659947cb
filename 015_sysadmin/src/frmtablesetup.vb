' frmtablesetup (系统设置表导入导出): an empty form opened by the menu 系统 > 系统设置表导入导出
' (sysadminmain.mtablesetup), with no table or code behind its subject.
Partial Friend Class frmtablesetup
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Me.Text = "系统设置表导入导出"
    End Sub
End Class
