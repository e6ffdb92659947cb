Imports System.Windows.Forms.Design
Imports System.Drawing.Design
Imports System.ComponentModel

Public Class FontStyleEditor
    Inherits UITypeEditor
    Public Shared modify_object As Object
    Public Shared ob As Object

    'Handles overriding the UITypeEditor
    Public Overloads Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
        'uses the FontDialog to display the font selection
        Dim form As FontDialog = New FontDialog()
        ' Lets the user change the character set as well as face, size and style.
        form.AllowScriptChange = True
        Dim result As DialogResult = form.ShowDialog()
        'if the user presses OK, set the new font value
        If result = DialogResult.OK Then
            value = form.Font
        End If
        ' On Cancel the incoming value goes back unchanged, so the grid keeps the old font.
        form.Dispose()
        Return value
    End Function


    'Select the modal editor style
    Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function


    'This method will not indicate the value.
    Public Overloads Overrides Function GetPaintValueSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return False
    End Function

End Class
