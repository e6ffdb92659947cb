''' <summary>
''' Modal editor that lets the user pick a .dtsx file and returns its full path through the 文件名称
''' property of a new ReadDTSXFile, or the unchanged value on Cancel.
''' </summary>
Public Class ReafDTSXFileEditor
    Inherits System.Drawing.Design.UITypeEditor
    Private MyOpenFileDialog As New System.Windows.Forms.OpenFileDialog
    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
        Dim a As New ReadDTSXFile

        If a.文件名称 = "" Then
            MyOpenFileDialog.InitialDirectory = "c:\"
        Else

            ' InStrRev is 1-based, so the substring ends at the last backslash: d:\pkg\a.dtsx
            ' gives d:\pkg\, and a name with no backslash gives an empty folder.
            MyOpenFileDialog.InitialDirectory = a.文件名称.Substring(0, InStrRev(a.文件名称, "\"))

        End If

        MyOpenFileDialog.Filter = "Dtsx文件|*.dtsx|所有文件|*.*"
        MyOpenFileDialog.FilterIndex = 1

        ' With RestoreDirectory False, picking a file can leave the process current directory at
        ' that file's folder.
        MyOpenFileDialog.RestoreDirectory = False
        '文件不重名
        MyOpenFileDialog.FileName = ""
        ' Cancel keeps the existing value.
        If MyOpenFileDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
            Return value
        End If
        a.文件名称 = MyOpenFileDialog.FileName
        Return a.文件名称
    End Function

    Public Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        Return System.Drawing.Design.UITypeEditorEditStyle.Modal
    End Function 'GetEditStyle

    Public Overrides Function GetPaintValueSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return False
    End Function 'GetPaintValueSupported

End Class
