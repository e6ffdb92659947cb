' Edits the filter list at ob.Item(1) in a modal fmTableix_filter dialog, passing it
' modify_object, myMe and ob.Item(0).item(2). On OK, the dialog's object1 replaces ob.Item(1); on
' cancel, ob is untouched. The value passed in is returned unchanged, so the result lives only in
' the shared ob.
Imports System.Windows.Forms.Design
Imports System.Drawing.Design
Imports System.ComponentModel

Public Class FilterEditor
    Inherits UITypeEditor
    Public Shared ob As Object
    Public Shared modify_object As Object

    'Handles overriding the UITypeEditor
    Public Overloads Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
        Dim filter As fmTableix_filter = New fmTableix_filter(modify_object, myMe, ob.Item(1), Nothing, ob.Item(0).item(2))
        filter.ShowDialog()
        If filter.DialogResult = DialogResult.OK Then
            ob.Item(1) = filter.object1
        End If
        filter.Dispose()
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
