' Modal editor for the category groups in ob(4), read as six entries per group. It collects each
' group's second entry and passes the list and those entries to the category dialog. On OK it
' replaces ob(4) with the dialog's list.
Imports System.ComponentModel
Imports System.Drawing.Design
Public Class CharCategory
    Inherits UITypeEditor
    Public Shared ob As New List(Of Object)
    Public Shared modify_object As New Object
    Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
        Dim template As New List(Of Object)
        ' ob(4).count / 6 is floating division converted to the loop bound. With 12 entries the
        ' bound is 0 To 1, which collects items 1 and 7. An empty list gives 0 To -1 and no pass.
        For i As Integer = 0 To (ob(4).count / 6 - 1)
            template.Add(ob(4).item(i * 6 + 1))
        Next
        Dim fm As New fmCharC(modify_object, ob(4), template, modify_object.reportnode, ob(0).item(2))
        fm.ShowDialog()
        If fm.DialogResult = Windows.Forms.DialogResult.OK Then
            ob(4) = fm.ob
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
