''' <summary>
''' Opens the OLE DB Data Link dialog and returns the connection string the user ends up with. A
''' non-blank input is loaded into a connection and edited in place; a blank input starts a new
''' connection instead. Every error goes to the handler at L1, which retries, jumps to cleanup at
''' L0, or shows a message and then cleans up.
''' </summary>
Public Class BuildAdoConnectionClass

    Function BuildAdoConnection(ByVal ConnectionString As String) As String
        On Error GoTo L1
        Dim adoCn As ADODB.Connection
        Dim strResult As String
        Dim objDtl As MSDASC.DataLinks
        If Trim(ConnectionString) <> "" Then
            adoCn = New ADODB.Connection
            adoCn.ConnectionString = ConnectionString
            objDtl = New MSDASC.DataLinks
            With objDtl
                Dim Result As Boolean
                ' PromptEdit returns False when the dialog is cancelled, so the input string is
                ' returned unchanged.
                Result = .PromptEdit(adoCn)
                If Result Then
                    strResult = adoCn.ConnectionString
                Else
                    strResult = ConnectionString
                End If
            End With
            objDtl = Nothing
            adoCn = Nothing
        Else
            objDtl = New MSDASC.DataLinks
            adoCn = objDtl.PromptNew()
            strResult = adoCn.ConnectionString
            objDtl = Nothing
            adoCn = Nothing
        End If
L0:
        On Error Resume Next
        If adoCn Is Nothing = False Then adoCn = Nothing
        If objDtl Is Nothing = False Then objDtl = Nothing
        On Error GoTo 0
        Return strResult
L1:
        Select Case Err.Number
            Case 0
                Resume Next
            Case -2147217805
                ' On this error the string is cleared and the failing statement is retried, so the
                ' dialog opens empty.
                adoCn.ConnectionString = ""
                Resume
            Case 91
                ' Goes to cleanup with no message, for example when PromptNew leaves adoCn as
                ' Nothing.
                Resume L0
        End Select
        TipMsg("发生错误:   " & Err.Number & vbCrLf & vbCrLf & Err.Description, Tips.提示)
        Resume L0
        Return strResult
    End Function
End Class
