''' <summary>
''' Modal editor, attached to SQLTaskDesign.来源地址, that shows a file dialog filtered to .sql files
''' and returns the chosen path, or the unchanged value on Cancel.
''' </summary>
Public Class SQLTaskEditor
    Inherits System.Drawing.Design.UITypeEditor
    Private MyOpenFileDialog As New System.Windows.Forms.OpenFileDialog
    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
        Dim a As New SQLTaskDesign
        If a.来源地址 = "" Then
            MyOpenFileDialog.InitialDirectory = "c:\"
        Else
            ' Keeps the folder part, up to and including the last backslash, as the dialog's start
            ' folder.
            MyOpenFileDialog.InitialDirectory = a.来源地址.Substring(0, InStrRev(a.来源地址, "\"))
        End If
        MyOpenFileDialog.Filter = "SQL文件|*.sql|所有文件|*.*"
        MyOpenFileDialog.FilterIndex = 1
        ' With RestoreDirectory False, the process current directory can stay at the folder where
        ' the user picked the file.
        MyOpenFileDialog.RestoreDirectory = False
        '文件不重名
        MyOpenFileDialog.FileName = ""
        ' Cancel keeps the existing value.
        If MyOpenFileDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
            Return value
        End If
        a.来源地址 = MyOpenFileDialog.FileName
        ' The path is read back through a new SQLTaskDesign's property before being returned.
        Return a.来源地址
    End Function
    Public Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        Return System.Drawing.Design.UITypeEditorEditStyle.Modal
    End Function
    Public Overrides Function GetPaintValueSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return False
    End Function
End Class
