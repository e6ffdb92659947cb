' Describes a report data source in a PropertyGrid under the category 数据源, where 数据源类型 and 连接类型
' draw their choices from OptionConverter. Browsable is set explicitly on three properties, which
' gives ReadOnlyPropertyGridProperties.SetPropertyVisibility an attribute instance to change,
' since it skips properties that only carry the shared default.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms.Design
Public Class Datasource

    Private _数据源名称 As String
    Private _数据源类型 As String
    Private _共享数据源地址 As String
    Private _连接类型 As String
    Private _连接字符串 As String

    <Category("数据源")> _
    Public Property 数据源名称() As String
        Get
            Return _数据源名称
        End Get
        Set(ByVal value As String)
            _数据源名称 = value
        End Set
    End Property
    <TypeConverter(GetType(OptionConverter))> _
    <Category("数据源")> _
    Public Property 数据源类型() As String
        Get
            Return _数据源类型
        End Get
        Set(ByVal value As String)
            _数据源类型 = value
        End Set
    End Property


    <Category("数据源")> _
    <BrowsableAttribute(True)> _
    Public Property 共享数据源地址() As String
        Get
            Return _共享数据源地址
        End Get
        Set(ByVal value As String)
            _共享数据源地址 = value
        End Set
    End Property

    <BrowsableAttribute(True)> _
    <TypeConverter(GetType(OptionConverter))> _
    <Category("数据源")> _
    Public Property 连接类型() As String
        Get
            Return _连接类型
        End Get
        Set(ByVal value As String)
            _连接类型 = value


        End Set
    End Property

    <CategoryAttribute("数据源")> _
    <EditorAttribute(GetType(ConnectionStringEditor), _
       GetType(System.Drawing.Design.UITypeEditor))> _
   <BrowsableAttribute(True)> _
    Public Property 连接字符串() As String
        Get
            ' Copies 连接类型 into ConnectionStringEditor's shared field on each read, so the editor
            ' opened from this row starts from the connection type set here.
            ConnectionStringEditor.ConnType = 连接类型
            Return _连接字符串
        End Get
        Set(ByVal value As String)
            _连接字符串 = value
        End Set
    End Property

End Class
