' Backs a PropertyGrid page for a shared data source under the category 共享数据源. 连接类型 gets its
' choices from OptionConverter. Reading 连接字符串 pushes that type into a shared field on
' ConnectionStringEditor, so the editor opened from the connection-string row starts from the type
' set on this object.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms.Design
Public Class AddSharedDatasource

    Private _信息 As String
    Private _数据源名称 As String
    Private _连接类型 As String
    Private _连接字符串 As String

    <ReadOnlyAttribute(True)> _
    <CategoryAttribute("共享数据源")> _
    Public Property 信息() As String
        Get
            Return _信息
        End Get
        Set(ByVal value As String)
            _信息 = value
        End Set
    End Property
    <CategoryAttribute("共享数据源")> _
    Public Property 数据源名称() As String
        Get
            Return _数据源名称
        End Get
        Set(ByVal value As String)
            _数据源名称 = value
        End Set
    End Property
    <TypeConverter(GetType(OptionConverter))> _
    <CategoryAttribute("共享数据源")> _
    Public Property 连接类型() As String
        Get
            Return _连接类型
        End Get
        Set(ByVal value As String)
            _连接类型 = value


        End Set
    End Property

    <CategoryAttribute("共享数据源")> _
    <ReadOnlyAttribute(True)> _
    <EditorAttribute(GetType(ConnectionStringEditor), _
       GetType(System.Drawing.Design.UITypeEditor))> _
   Public Property 连接字符串() As String
        Get
            ' This runs on every read. Because the field is shared, the editor uses the type of
            ' whichever object's connection string was read last.
            ConnectionStringEditor.ConnType = 连接类型
            Return _连接字符串
        End Get
        Set(ByVal value As String)
            _连接字符串 = value
        End Set
    End Property
End Class
