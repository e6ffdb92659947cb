''' <summary>
''' Dialog for editing report code; the caller reads codevalue after an OK result.
''' </summary>
Public Class rp_code

    Public Sub New(ByVal codetxt As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        codevalue.Text = codetxt
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        ' Setting DialogResult closes a modally shown form.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
