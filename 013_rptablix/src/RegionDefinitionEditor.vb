' Edits the label definition held at ob.Item(2).item(0).item(0) in a modal fmTableix_LableName
' dialog. The shared modify_object, tablixobject and ob must be set before the grid calls
' EditValue. On OK, the dialog's object1 is written back to that same nested slot. The property
' value passed in is always returned unchanged.
Imports System.Windows.Forms.Design
Imports System.Drawing.Design
Imports System.ComponentModel

Public Class RegionDefinitionEditor
    Inherits UITypeEditor
    Public Shared modify_object As Object
    Public Shared tablixobject As Object

    Public Shared ob As Object

    'Handles overriding the UITypeEditor
    Public Overloads Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
        Dim tablixform As fmTableix_LableName = New fmTableix_LableName(modify_object, tablixobject, ob.Item(2).item(0).item(0))
        tablixform.ShowDialog()
        If tablixform.DialogResult = DialogResult.OK Then
            ob.Item(2).item(0).item(0) = tablixform.object1
        End If

        ' The dialog is closed and disposed only after object1 has been read.
        tablixform.Close()
        tablixform.Dispose()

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
