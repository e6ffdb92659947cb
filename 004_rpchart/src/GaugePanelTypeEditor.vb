' Lets the user pick a gauge type from the modal selecttype list and returns the text part of the
' choice as the property value. The chosen index is read from, and written back to, item(3) of the
' first element of the shared ob list. ob must therefore be filled before the editor opens.
Imports System.Windows.Forms.Design
Imports System.Drawing.Design
Imports System.Windows.Forms
Imports System.ComponentModel
Public Class GaugePanelTypeEditor
    Inherits Drawing.Design.UITypeEditor
    Public Shared ob As List(Of Object)
    Public Overloads Overrides Function EditValue(context As ITypeDescriptorContext, provider As System.IServiceProvider, value As Object) As Object
        Dim pf As New selecttype
        Dim num As Integer
        Dim num_string As String
        num = ob(0).item(3)

        ' Preselects the current type, so num has to be a valid index into lvimage.
        pf.lvimage.Items(num).Selected = True

        pf.ShowDialog()
        If pf.DialogResult = Windows.Forms.DialogResult.OK Then
            ' numstring carries "index|text". For "3|Radial", num is 3, IndexOf("3") is 0, and
            ' value becomes the substring from position 2, "Radial".
            num = Integer.Parse(pf.numstring.Substring(0, pf.numstring.IndexOf("|")))
            num_string = num.ToString()
            value = pf.numstring.Substring(pf.numstring.IndexOf(num_string) + num_string.Length + 1)
            ob(0).item(3) = num

            pf.Close()
        End If
        ' On cancel, value comes back unchanged and item(3) keeps its old index.
        pf.Dispose()
        Return value
    End Function
    Public Overloads Overrides Function GetEditStyle(context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function
    Public Overrides Function GetPaintValueSupported(context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return False
    End Function
End Class
