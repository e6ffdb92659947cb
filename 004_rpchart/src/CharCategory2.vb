' Modal editor for the series groups in ob(5), the list that classChart's D序列组 property opens. It
' reads six entries per group, collects each group's second entry, and on OK replaces ob(5) with
' the dialog's list.
Imports System.ComponentModel
Imports System.Drawing.Design
Public Class CharCategory2
    Inherits UITypeEditor
    Public Shared ob As New List(Of Object)
    Public Shared modify_object As New Object
    Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
        Dim template As New List(Of Object)
        ' With 18 entries the bound is 18 / 6 - 1 = 2, so items 1, 7 and 13 are collected.
        For i As Integer = 0 To (ob(5).count / 6 - 1)
            template.Add(ob(5).item(i * 6 + 1))
        Next
        ' modify_object is used late-bound here, so it must be set to an object with a reportnode
        ' member before editing.
        Dim fm As New fmCharC(modify_object, ob(5), template, modify_object.reportnode, ob(0).item(2))
        fm.ShowDialog()
        If fm.DialogResult = Windows.Forms.DialogResult.OK Then
            ob(5) = fm.ob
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
