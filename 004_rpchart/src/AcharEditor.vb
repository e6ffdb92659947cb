' Modal property-grid editor that opens the filter dialog on the Shared list ob and, on OK, stores
' the dialog's object1 in ob(1). The incoming value is returned unchanged, so the edit lives in ob
' and not in the property string.
Imports System.ComponentModel
Imports System.Drawing.Design
Public Class AcharEditor
    Inherits UITypeEditor
    Public Shared ob As New List(Of Object)
    Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
        ' ob is Shared and must already hold at least two entries. ob(1) goes to the dialog,
        ' together with ob(0).item(2).
        Using fm As New fmTableix_filter(mymodify_object, myMe, ob(1), Nothing, ob(0).item(2))
        fm.ShowDialog()
        If fm.DialogResult = Windows.Forms.DialogResult.OK Then
            ob(1) = fm.object1
        End If
        End Using
        Return value
    End Function
    Public Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function
    Public Overloads Overrides Function GetPaintValueSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return False
    End Function
End Class
