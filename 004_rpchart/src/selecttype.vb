''' <summary>
''' A dialog where double-clicking a list item stores "imageIndex|text" (for example "2|Bar") in
''' numstring and closes with OK, or closes with Cancel after a prompt if nothing is selected.
''' </summary>
Public Class selecttype
    Public numstring As String
    Private Sub lvimage_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvimage.MouseDoubleClick

        If lvimage.SelectedItems.Count > 0 Then
            numstring = lvimage.SelectedItems(0).ImageIndex.ToString & "|" & lvimage.SelectedItems(0).Text
            Me.DialogResult = DialogResult.OK
        Else
            MsgBox("请选择类型！", , "温馨提示！")
            Me.DialogResult = DialogResult.Cancel
        End If

    End Sub
End Class
