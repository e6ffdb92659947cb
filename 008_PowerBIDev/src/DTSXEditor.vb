''' <summary>
''' Property editor that lets a user pick a folder in a modal dialog and returns it as the new
''' value, passing the path through the 生成路径 property of a new GenerationDTSX object.
''' </summary>
Public Class DTSXEditor
    Inherits System.Drawing.Design.UITypeEditor
    ''' <summary>
    ''' This field outlives each EditValue call, so SelectedPath from the last pick becomes the
    ''' dialog's starting folder.
    ''' </summary>
    Private MyFolderBrowserDialog As New System.Windows.Forms.FolderBrowserDialog

    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object

        Dim dd As PowerBIDev.GenerationDTSX = New PowerBIDev.GenerationDTSX()
        ' The dialog instance is reused; Cancel keeps the existing value.
        If MyFolderBrowserDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
            Return value
        End If
        dd.生成路径 = MyFolderBrowserDialog.SelectedPath
        ' The returned value is read back from the property, not taken straight from SelectedPath.
        Return dd.生成路径
    End Function

    Public Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        ' Modal makes the PropertyGrid show an ellipsis button that calls EditValue.
        Return System.Drawing.Design.UITypeEditorEditStyle.Modal
    End Function 'GetEditStyle

    Public Overrides Function GetPaintValueSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return False
    End Function 'GetPaintValueSupported

End Class
