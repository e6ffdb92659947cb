' Modal editor for the value-area list ob(3). It opens the chart value dialog on that list with
' the Shared modify_object and treenode. On OK it replaces ob(3) with the dialog's list and leaves
' the property string as passed in.
Imports System.ComponentModel
Imports System.Drawing.Design
Public Class CharValue
    Inherits UITypeEditor
    Public Shared modify_object As Object
    Public Shared ob As New List(Of Object)
    ''' <summary>
    ''' Shared across every use, so assign it for the current chart before the grid opens the
    ''' editor.
    ''' </summary>
    Public Shared treenode As New TreeNode
    Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
        Dim fm As New fmCharB(modify_object, ob(3), treenode, ob(0).item(2))
        fm.ShowDialog()
        If fm.DialogResult = Windows.Forms.DialogResult.OK Then
            ob(3) = fm.ob
        End If
        fm.Close()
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
