' Stand-in for the OLE DB service component MSDASC.DataLinks (the Windows "Data Link Properties"
' dialog; not the real thing), as 008 and 015 use it: PromptNew / PromptEdit open a small dialog
' in which the user types or confirms an OLE DB connection string.
Imports System.Windows.Forms

Namespace Global.MSDASC

    Public Class DataLinks

        ' Window handle of the owner form (0: no owner).
        Public Property hWnd As Integer

        ' A new ADODB.Connection carrying the typed string, or Nothing when the user cancels.
        Public Function PromptNew() As Object
            Dim s As String = Ask("")
            If s Is Nothing Then Return Nothing
            Dim c As New ADODB.Connection()
            c.ConnectionString = s
            Return c
        End Function

        ' Shows the connection's string for editing; True and the string updated on OK.
        Public Function PromptEdit(ByRef ppADOConnection As Object) As Boolean
            Dim s As String = Ask(CStr(ppADOConnection.ConnectionString))
            If s Is Nothing Then Return False
            ppADOConnection.ConnectionString = s
            Return True
        End Function

        Private Function Ask(ByVal current As String) As String
            Using f As New Form(), box As New TextBox(), ok As New Button(), cancel As New Button(), lbl As New Label()
                f.Text = "Data Link Properties"
                f.FormBorderStyle = FormBorderStyle.FixedDialog
                f.MinimizeBox = False
                f.MaximizeBox = False
                f.ShowInTaskbar = False
                f.StartPosition = FormStartPosition.CenterParent
                f.ClientSize = New Drawing.Size(420, 170)
                lbl.Text = "OLE DB connection string:"
                lbl.SetBounds(10, 10, 400, 18)
                box.Multiline = True
                box.ScrollBars = ScrollBars.Vertical
                box.SetBounds(10, 30, 400, 96)
                box.Text = current
                ok.Text = "OK"
                ok.DialogResult = DialogResult.OK
                ok.SetBounds(250, 136, 75, 24)
                cancel.Text = "Cancel"
                cancel.DialogResult = DialogResult.Cancel
                cancel.SetBounds(335, 136, 75, 24)
                f.Controls.AddRange(New Control() {lbl, box, ok, cancel})
                f.AcceptButton = ok
                f.CancelButton = cancel
                Dim owner As Control = If(hWnd = 0, Nothing, Control.FromHandle(New IntPtr(hWnd)))
                Dim r As DialogResult = If(owner Is Nothing, f.ShowDialog(), f.ShowDialog(owner))
                If r <> DialogResult.OK Then Return Nothing
                Return box.Text.Trim()
            End Using
        End Function
    End Class

    Public Class DataLinksClass
        Inherits DataLinks
    End Class

End Namespace
