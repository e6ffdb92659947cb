' Modal editor for the chart's custom label. It passes the whole ob list and the nested entry
' ob(2).item(0).item(2) to the label-name dialog, and on OK writes the dialog's object1 back to
' that entry.
Imports System.ComponentModel
Imports System.Drawing.Design
Public Class Char_LableNameEditor
    Inherits UITypeEditor
    Public Shared modify_object As Object
    Public Shared ob As New List(Of Object)
    Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
        ' ChaeB_zhuanqu reaches ob(3).item(0).item(4) instead; this editor uses ob(2) and gives
        ' the dialog the full ob list.
        Dim fm As New fmTableix_LableName(modify_object, ob, ob(2).item(0).item(2))
        fm.ShowDialog()
        If fm.DialogResult = Windows.Forms.DialogResult.OK Then
            ob(2).item(0).item(2) = fm.object1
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
