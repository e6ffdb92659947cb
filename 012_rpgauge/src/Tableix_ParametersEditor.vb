' Provides a modal property-grid editor for the entry kept in ob(2) of the shared list. EditValue
' opens fmTableix_Parameters on that entry and replaces ob(2) with the form's object1 only when
' the dialog returns OK. The grid value itself is returned unchanged, so the result lives in ob.
Imports System.Windows.Forms.Design
Imports System.Drawing.Design
Imports System.ComponentModel
Public Class Tableix_ParametersEditor
    Inherits UITypeEditor
    Public Shared ob As List(Of Object)
    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object

        Dim fm_reportvariable As New fmTableix_Parameters(mymodify_object, myMe, ob(2))
        fm_reportvariable.ShowDialog()
        If fm_reportvariable.DialogResult = Windows.Forms.DialogResult.OK Then
            ob(2) = fm_reportvariable.object1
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
