''' <summary>
''' Holds one TXT file name in the 标准库文件 category of a PropertyGrid, stored as given.
''' </summary>
Public Class StandardLibraryInOut
    Private _TXT文件名称 As String
    <System.ComponentModel.Category("标准库文件")> Public Property TXT文件名称() As String
        Get
            Return _TXT文件名称
        End Get
        Set(ByVal value As String)
            _TXT文件名称 = value
        End Set
    End Property
End Class
