''' <summary>
''' Modal editor that opens a ucNotNullBehavior form seeded with the current text and returns the
''' form's Result when it closes.
''' </summary>
Public Class NotNullEditor
    Inherits System.Drawing.Design.UITypeEditor

    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object

        Dim frm As New ucNotNullBehavior

        ' A Nothing value leaves Result at the form's own default instead of calling ToString on
        ' Nothing.
        If Not value Is Nothing Then
            frm.Result = value.ToString
        End If


        frm.StartPosition = Windows.Forms.FormStartPosition.CenterScreen
        Try
            frm.ShowDialog()

            ' Result is returned however the form was closed, and Finally disposes the form even
            ' if showing it throws.
            Return frm.Result
        Finally
            frm.Dispose()
        End Try
    End Function 'EditValue

    Public Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        Return System.Drawing.Design.UITypeEditorEditStyle.Modal
    End Function 'GetEditStyle

    Public Overrides Function GetPaintValueSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return False
    End Function 'GetPaintValueSupported

End Class
