' Editor dialog of NotNullEditor (CalculatedMember.非空行为): Result holds the non-empty behaviour text
' in and out.
Public Class ucNotNullBehavior
    Inherits System.Windows.Forms.Form
    Friend WithEvents TextBox1 As New System.Windows.Forms.TextBox()
    Friend WithEvents btnOK As New System.Windows.Forms.Button()
    Friend WithEvents btnCancel As New System.Windows.Forms.Button()
    ''' <summary>
    ''' Set by the caller before showing, since Load copies it into the text box; only OK writes it
    ''' back, so after Cancel it keeps the incoming value.
    ''' </summary>
    Public Result As String

    Public Sub New()
        Me.Text = "非空行为"
        Me.ClientSize = New System.Drawing.Size(360, 70)
        TextBox1.SetBounds(10, 10, 340, 20)
        btnOK.Text = "确定" : btnOK.SetBounds(190, 40, 75, 23)
        btnCancel.Text = "取消" : btnCancel.SetBounds(275, 40, 75, 23)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {TextBox1, btnOK, btnCancel})
        Me.AcceptButton = btnOK
        Me.CancelButton = btnCancel
    End Sub

    ''' <summary>
    ''' Load runs once the form is first shown, so a Result assigned after the dialog opens never
    ''' reaches the text box.
    ''' </summary>
    Private Sub ucNotNullBehavior_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox1.Text = Result
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Result = TextBox1.Text
        ' Setting DialogResult closes the form when it was opened with ShowDialog.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
End Class
