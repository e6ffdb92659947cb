''' <summary>
''' Wraps one Excel file name in a PropertyGrid property whose ellipsis button opens
''' ImportFieldDescriptionEditor, which returns the path picked in its file dialog.
''' </summary>
Public Class ImportFieldDescription
    Private _EXCEL文件名称 As String
    <System.ComponentModel.Editor(GetType(ImportFieldDescriptionEditor), GetType(System.Drawing.Design.UITypeEditor)), System.ComponentModel.Category("表字段说明文件")> Public Property EXCEL文件名称() As String
        Get
            Return _EXCEL文件名称
        End Get
        Set(ByVal value As String)
            _EXCEL文件名称 = value
        End Set
    End Property
End Class
