' Provides a modal property-grid editor for a report path. EditValue lets the user pick a report
' in selectactionreport. If one is chosen, it loads that report's parameters into GlobalClass._参数
' through PowerbiPublicForm.getparemeterarray, then returns the new path. modify_object must be
' set first, which the 指定报表 getters in the label classes do.
Imports System.Drawing.Design
Public Class ReportParametersEditor
    Inherits UITypeEditor

    Public Shared modify_object As Object '要修改属性的对象
    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
        Dim fmselectactionreport As New selectactionreport(public_rpt.ReportService2005.ItemTypeEnum.Report)
        Dim pagepath As String = ""
        fmselectactionreport.ShowDialog()
        If fmselectactionreport.DialogResult = Windows.Forms.DialogResult.OK Then
            pagepath = fmselectactionreport.reportpath
        End If
        fmselectactionreport.Dispose()
        ' Cancel leaves pagepath empty with length 0, so the original value is returned and
        ' GlobalClass._参数 is left untouched.
        If (pagepath.Length > 0) Then
            GlobalClass._参数 = PowerbiPublicForm.getparemeterarray(pagepath, modify_object.reportpath)
            Return pagepath
        Else
            Return value
        End If
    End Function

    Public Overloads Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        Return (UITypeEditorEditStyle.Modal)
    End Function

    Public Overrides Function GetPaintValueSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return False
    End Function
End Class
