' Modal property-grid editor for the nested entry ob(3).item(0).item(4). It hands that entry to
' the label-name dialog and, on OK, replaces it with the dialog's object1, returning the property
' value untouched.
Imports System.ComponentModel
Imports System.Drawing.Design
Public Class ChaeB_zhuanqu
    Inherits UITypeEditor
    Public Shared ob As New List(Of Object)
    Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
        ' The same index path is read here and written back below, so ob(3) must already contain a
        ' first item with at least five entries.
        Dim fm As New fmTableix_LableName(mymodify_object, myMe, ob(3).item(0).item(4))
        fm.ShowDialog()
        If fm.DialogResult = Windows.Forms.DialogResult.OK Then
            ob(3).item(0).item(4) = fm.object1()
        End If
        fm.Dispose()
        Return value
    End Function
    Public Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function
    Public Overloads Overrides Function GetPaintValueSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return False
    End Function
End Class
