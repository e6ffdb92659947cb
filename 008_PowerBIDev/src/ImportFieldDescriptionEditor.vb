''' <summary>
''' Modal property editor that opens a file dialog filtered to .xls files and returns the chosen
''' full path, or the unchanged value on Cancel. The path passes through the EXCEL文件名称 property of a
''' new ImportFieldDescription before being returned.
''' </summary>
Public Class ImportFieldDescriptionEditor
    Inherits System.Drawing.Design.UITypeEditor
    Private MyOpenFileDialog As New System.Windows.Forms.OpenFileDialog
    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
        Dim a As New ImportFieldDescription
        If a.EXCEL文件名称 = "" Then
            MyOpenFileDialog.InitialDirectory = "c:\"
        Else
            ' InStrRev is 1-based, so Substring keeps everything through the last backslash:
            ' c:\data\a.xls gives c:\data\, and a name with no backslash gives an empty string.
            MyOpenFileDialog.InitialDirectory = a.EXCEL文件名称.Substring(0, InStrRev(a.EXCEL文件名称, "\"))
        End If
        ' FilterIndex 1 selects the first filter pair, so only .xls files show until the user
        ' switches to all files.
        MyOpenFileDialog.Filter = "XLS文件|*.xls|所有文件|*.*"
        MyOpenFileDialog.FilterIndex = 1
        MyOpenFileDialog.RestoreDirectory = False
        '文件不重名
        MyOpenFileDialog.FileName = ""
        ' The dialog instance is reused; Cancel keeps the existing value.
        If MyOpenFileDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
            Return value
        End If
        a.EXCEL文件名称 = MyOpenFileDialog.FileName
        Return a.EXCEL文件名称
    End Function

    Public Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        Return System.Drawing.Design.UITypeEditorEditStyle.Modal
    End Function 'GetEditStyle

    Public Overrides Function GetPaintValueSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return False
    End Function 'GetPaintValueSupported

End Class
