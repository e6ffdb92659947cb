' Provides a modal property-grid editor whose edits land in the shared ob list, not the grid
' value. EditValue opens fmTableix_LableName with modify_object, the whole list and the nested
' item ob(3).item(0).item(2). On OK it writes the form's object1 back into that same nested slot,
' and the original value is always returned.
Imports System.Windows.Forms.Design
Imports System.Drawing.Design
Imports System.ComponentModel
Public Class Tableix_LableNameEditor
    Inherits UITypeEditor
    Public Shared ob As List(Of Object)
    Public Shared modify_object As Object
    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object

        Dim fm_reportvariable As New fmTableix_LableName(modify_object, ob, ob(3).item(0).item(2))
        fm_reportvariable.ShowDialog()
        If fm_reportvariable.DialogResult = Windows.Forms.DialogResult.OK Then
            ob(3).item(0).item(2) = fm_reportvariable.object1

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
