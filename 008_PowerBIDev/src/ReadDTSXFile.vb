''' <summary>
''' Holds the property-grid settings for reading a DTS file: file name, topic type and an optional
''' password. The password is split across two properties. DTS文件密码 keeps only asterisks for display,
''' while the hidden DTS文件密码2 keeps the real text.
''' </summary>
Public Class ReadDTSXFile
    Private _文件名称 As String
    <System.ComponentModel.Category("读取文件信息"), System.ComponentModel.Editor(GetType(ReafDTSXFileEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property 文件名称() As String
        Get
            Return _文件名称
        End Get
        Set(ByVal Value As String)
            _文件名称 = Value
        End Set
    End Property

    Private _主题类型 As String
    <System.ComponentModel.Category("读取文件信息"), System.ComponentModel.TypeConverter(GetType(OptionConverter))> _
    Public Property 主题类型() As String
        Get
            Return _主题类型
        End Get
        Set(ByVal Value As String)
            _主题类型 = Value
        End Set
    End Property

    Private _是否输入DTS文件密码 As Boolean
    <System.ComponentModel.Category("读取文件信息")> _
    Public Property 是否输入DTS文件密码() As Boolean
        Get
            Return _是否输入DTS文件密码
        End Get
        Set(ByVal Value As Boolean)
            _是否输入DTS文件密码 = Value
        End Set
    End Property

    Private _DTS文件密码 As String
    <System.ComponentModel.[Editor](GetType(PWDCharEdit), GetType(System.Drawing.Design.UITypeEditor)), _
     System.ComponentModel.Category("读取文件信息")> _
    Public Property DTS文件密码() As String
        Get
            ' Before the masked text is shown, the real password is copied into PWDCharEdit's
            ' shared PWDvalue, so the editor starts from it.
            PWDCharEdit.PWDvalue = DTS文件密码2
            Return _DTS文件密码
        End Get
        Set(ByVal Value As String)
            DTS文件密码2 = Value
            _DTS文件密码 = ""
            ' For example, setting "abc" stores "abc" in DTS文件密码2 and "***" here.
            For i As Integer = 1 To Value.Length
                _DTS文件密码 &= "*"
            Next
            _DTS文件密码 = _DTS文件密码
        End Set
    End Property

    Private _DTS文件密码2 As String
    ''' <summary>
    ''' Browsable(False) keeps the real password out of the grid.
    ''' </summary>
    <System.ComponentModel.Category("读取文件信息"), System.ComponentModel.Browsable(False)> _
    Public Property DTS文件密码2() As String
        Get
            Return _DTS文件密码2
        End Get
        Set(ByVal Value As String)
            _DTS文件密码2 = Value
        End Set
    End Property

End Class
