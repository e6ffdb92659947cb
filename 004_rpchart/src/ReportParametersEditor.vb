' Lets the user pick a report in the modal selectactionreport dialog and stores its path as the
' property value. It then reloads GlobalClass._参数 with that report's parameters, which feed
' OptionConverter's 参数名 drop-down. modify_object1 must hold an object with reportpath before a
' report is picked.
Imports System.Windows.Forms
Imports System.Windows.Forms.Design
Imports System.Drawing.Design
Imports System.ComponentModel
Imports System



Public Class ReportParametersEditor
    Inherits UITypeEditor

    Public Shared modify_object1 As Object

    Public Overloads Overrides Function EditValue(context As ITypeDescriptorContext, provider As System.IServiceProvider, value As Object) As Object
        ' Only items of type Report are offered for selection.
        Dim pf As New selectactionreport(public_rpt.ReportService2005.ItemTypeEnum.Report)

        Dim num_string As String = ""
        pf.ShowDialog()
        If pf.DialogResult = DialogResult.OK Then
            num_string = pf.reportpath
        End If
        pf.Dispose()

        ' Cancel or an empty path returns the old value and leaves the old parameter list in
        ' place.
        If num_string.Length > 0 Then
            ' The new array replaces the list wholesale, so later 参数名 drop-downs show only this
            ' report's parameters.
            GlobalClass._参数 = PowerbiPublicForm.getparemeterarray(num_string, modify_object1.reportpath)
            Return (num_string)
        End If
        Return value
    End Function

    Public Overloads Overrides Function GetEditStyle(context As ITypeDescriptorContext) As UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function

    Public Overrides Function GetPaintValueSupported(context As ITypeDescriptorContext) As Boolean
        Return False
    End Function


End Class
