' Provides a modal property-grid editor that loads the current value into a scratch TextBox. It
' passes the box to PowerbiPublicForm.showvalue with the shared dataset name and tree node, then
' returns the box's text afterwards. These shared fields are separate from
' FilterExpressionEditor's, so callers must set them on this class.
Imports GlacialComponents.Controls
Imports System.Drawing.Design
Public Class GaugepanelTipsEditor
    Inherits UITypeEditor
    Public Shared datasetname As String
    Public Shared treenode As New TreeNode
    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
        Dim fmpowerbi_form As New PowerbiPublicForm
        Dim textbox1 As New TextBox
        textbox1.Text = value
        fmpowerbi_form.showvalue(textbox1, treenode, datasetname)
        Return textbox1.Text
    End Function

    Public Overloads Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        Return (UITypeEditorEditStyle.Modal)
    End Function

    Public Overrides Function GetPaintValueSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return False
    End Function
End Class
