' The save button that frmrpt_right.btnSave_Click (grant the user every scheme listed as granted)
' handles. The form's designer has no such button, so it is created here and placed on load between
' the two lists, under the add / remove buttons.
Partial Class frmrpt_right
    Friend WithEvents btnSave As New Button

    Private Sub frmrpt_right_AddSave(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        If btnSave.Parent Is Nothing Then place(GroupBox2, btnSave, 181, 209, 63, 23, "保存")
    End Sub
End Class
