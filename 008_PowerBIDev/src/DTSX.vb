''' <summary>
''' Holds the editable settings of a data-conversion topic for a property grid. The settings are its
''' name, description, type, whether preset system tasks are generated automatically, and whether it
''' runs in ETL. All five appear under one grid category.
''' </summary>
Public Class DTSX
    Private _主题名称 As String
    <System.ComponentModel.Category("数据转换主题属性")> _
    Public Property 主题名称() As String
        Get
            Return _主题名称
        End Get
        Set(ByVal Value As String)
            _主题名称 = Value
        End Set
    End Property

    Private _说明 As String
    <System.ComponentModel.Category("数据转换主题属性")> _
    Public Property 说明() As String
        Get
            Return _说明
        End Get
        Set(ByVal Value As String)
            _说明 = Value
        End Set
    End Property

    Private _主题类型 As String
    ''' <summary>
    ''' The grid takes the selectable values for the type from OptionConverter. The value is stored
    ''' as a plain string and is not checked here.
    ''' </summary>
    <System.ComponentModel.Category("数据转换主题属性"), System.ComponentModel.TypeConverter(GetType(OptionConverter))> _
    Public Property 主题类型() As String
        Get
            Return _主题类型
        End Get
        Set(ByVal Value As String)
            _主题类型 = Value
        End Set
    End Property

    ''' <summary>
    ''' Both flags default to False until the user sets them in the grid.
    ''' </summary>
    Private _是否自动生成系统预设任务 As Boolean
    <System.ComponentModel.Category("数据转换主题属性")> _
    Public Property 是否自动生成系统预设任务() As Boolean
        Get
            Return _是否自动生成系统预设任务
        End Get
        Set(ByVal Value As Boolean)
            _是否自动生成系统预设任务 = Value
        End Set
    End Property

    Private _是否在ETL中执行 As Boolean
    <System.ComponentModel.Category("数据转换主题属性")> _
    Public Property 是否在ETL中执行() As Boolean
        Get
            Return _是否在ETL中执行
        End Get
        Set(ByVal Value As Boolean)
            _是否在ETL中执行 = Value
        End Set
    End Property

End Class
