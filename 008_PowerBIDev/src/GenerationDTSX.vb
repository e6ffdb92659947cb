''' <summary>
''' Holds the topic name and output path shown under one property-grid category when a file is
''' generated. The path is picked through DTSXEditor.
''' </summary>
Public Class GenerationDTSX

    Private _主题名称 As String
    <System.ComponentModel.Category("生成文件信息")> _
    Public Property 主题名称() As String
        Get
            Return _主题名称
        End Get
        Set(ByVal Value As String)
            _主题名称 = Value
        End Set
    End Property

    Private _生成路径 As String
    <System.ComponentModel.Category("生成文件信息"), System.ComponentModel.Editor(GetType(DTSXEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property 生成路径() As String
        Get
            Return _生成路径
        End Get
        Set(ByVal Value As String)
            _生成路径 = Value
        End Set
    End Property
End Class
