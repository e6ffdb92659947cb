' Provides a modal property-grid editor whose edits go into the shared ob object rather than the
' grid value. It opens fmTableix_LableNameCS with modify_object, ob.Item(2) and
' ob.item(0).item(2). On OK it stores the form's object1 back into ob.item(2), and the grid value
' is returned unchanged either way.
Imports System.Windows.Forms.Design
Imports System.Drawing.Design
Imports System.ComponentModel
Public Class TableOperationEditor
    Inherits UITypeEditor
    Public Shared ob As Object
    Public Shared modify_object As Object
    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object

        ' ob and its items are reached late-bound, so their shape is only checked at run time.
        Dim fm_reportvariable As New fmTableix_LableNameCS(modify_object, Nothing, ob.Item(2), ob.item(0).item(2))
        fm_reportvariable.ShowDialog()
        If fm_reportvariable.DialogResult = Windows.Forms.DialogResult.OK Then
            ob.item(2) = fm_reportvariable.object1
        End If
        fm_reportvariable.Close()
        fm_reportvariable.Dispose()
        Return value
    End Function

    Public Overloads Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        Return (UITypeEditorEditStyle.Modal)
    End Function

    Public Overrides Function GetPaintValueSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return False
    End Function
End Class
