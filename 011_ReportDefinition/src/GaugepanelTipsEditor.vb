' Follows the same flow as the filter expression editor but with its own shared fields. The value
' goes into a TextBox, PowerbiPublicForm.showvalue works on it, and the TextBox text afterwards is
' returned.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms.Design
Public Class GaugepanelTipsEditor
    Inherits UITypeEditor
    Public Shared reportnode As Object
    Public Shared datasetname As String
    Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
        Dim fm As New PowerbiPublicForm
        Dim tx As New TextBox
        tx.Text = value
        ' reportnode and datasetname are shared, so they hold whatever was assigned last, from any
        ' caller.
        fm.showvalue(tx, reportnode, datasetname)
        Return tx.Text
    End Function

    Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function

    Public Overrides Function GetPaintValueSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return False
    End Function
End Class
