' Supplies a modal PropertyGrid editor for choosing what to upload, with the shared UpLoadType,
' set elsewhere, deciding which dialog appears. For 批量 it picks a folder and makes sure the path
' ends with a backslash. Otherwise it shows a multi-select file picker.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms.Design
Public Class SelectFileEditor
    Inherits UITypeEditor
    Public Shared UpLoadType As String

    Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
        Dim dlg As New FolderBrowserDialog
        If UpLoadType = "批量" Then
            dlg.RootFolder = Environment.SpecialFolder.Desktop
            dlg.ShowNewFolderButton = True
            dlg.Description = "请选择输出目录"
            If dlg.ShowDialog = DialogResult.OK Then
                value = dlg.SelectedPath
            End If
            Dim folderPath As String = CStr(value)
            ' This check also runs when the dialog is cancelled, so an existing path is normalized
            ' too: C:\Out becomes C:\Out\, while C:\ is left as it is. An empty or Nothing value
            ' is skipped.
            If folderPath <> "" And folderPath <> Nothing Then
                If CStr(folderPath(folderPath.Length - 1)) <> "\" Then
                    folderPath += "\"
                    value = folderPath
                End If
            End If
        Else
            Dim ofd As New OpenFileDialog
            ofd.InitialDirectory = "c:\"
            ' FilterIndex 1 selects the first pair, *.rdl, and the second pair offers *.smdl.
            ofd.Filter = "报表文件(*.rdl)|*.rdl|模型文件(*.smdl)|*.smdl"
            ofd.RestoreDirectory = False
            ofd.FilterIndex = 1
            ofd.Multiselect = True
            If ofd.ShowDialog = DialogResult.OK Then
                For i As Integer = 0 To ofd.FileNames.Length - 1
                    Dim fullName As String = ofd.FileNames(i)
                    Dim fileName As String = fullName.Substring(fullName.LastIndexOf("\") + 1)
                    Dim found As Boolean = False
                Next
            End If
        End If
        ' In 批量 mode this is the chosen or normalized folder path; otherwise it is the incoming
        ' value.
        Return value
    End Function

    Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function

    Public Overrides Function GetPaintValueSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return False
    End Function
End Class
