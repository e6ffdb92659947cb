' Works like FilterExpressionEditor's modal text editor but reads its own shared treenode and
' datasetname. Until a caller assigns them, these are an empty TreeNode and Nothing.
Imports System.Windows.Forms.Design
Imports System.Drawing.Design
Imports System.Windows.Forms
Imports System.ComponentModel
Public Class GaugepanelTipsEditor
    Inherits Drawing.Design.UITypeEditor
    Public Shared treenode As New TreeNode
        Public Shared datasetname As String
        Public Overloads Overrides Function EditValue(context As System.ComponentModel.ITypeDescriptorContext, provider As System.IServiceProvider, value As Object) As Object
            Dim pf As New PowerbiPublicForm()
            Dim t As New TextBox
            t.Text = value
            ' showvalue edits through the TextBox. The box's text after the call is returned as
            ' the new value.
            pf.showvalue(t, treenode, datasetname)
            Return t.Text
        End Function

        Public Overloads Overrides Function GetEditStyle(context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
            Return UITypeEditorEditStyle.Modal
        End Function
        Public Overrides Function GetPaintValueSupported(context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return False
        End Function
End Class
