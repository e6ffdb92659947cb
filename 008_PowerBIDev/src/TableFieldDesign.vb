''' <summary>
''' Describes one table for a PropertyGrid under 表属性: eleven pass-through properties, two of them
''' Booleans. Attributes alone decide what the grid lets a user edit. The setters never validate, so
''' code can fill read-only values such as 视图脚本 or 是否用于OLAP directly.
''' </summary>
Public Class TableFieldDesign
    Private _表名称 As String
    Private _说明 As String
    Private _数据源 As String
    Private _增量更新属性1 As String
    Private _增量更新属性2 As String
    Private _增量更新时间基于 As String
    Private _是否生成中间表 As Boolean
    Private _表类型 As String
    Private _是否用于OLAP As Boolean
    Private _表属于 As String
    Private _视图脚本 As String
    <System.ComponentModel.Category("表属性")> Public Property 表名称() As String
        Get
            Return _表名称
        End Get
        Set(ByVal value As String)
            _表名称 = value
        End Set
    End Property
    <System.ComponentModel.Category("表属性")> Public Property 说明() As String
        Get
            Return _说明
        End Get
        Set(ByVal value As String)
            _说明 = value
        End Set
    End Property
    <System.ComponentModel.Category("表属性"), System.ComponentModel.TypeConverterAttribute(GetType(OptionConverter))> Public Property 数据源() As String
        Get
            Return _数据源
        End Get
        Set(ByVal value As String)
            _数据源 = value
        End Set
    End Property
    ''' <summary>
    ''' Only 增量更新属性1 of the three 增量更新 properties is editable in the grid. 增量更新属性2 and 增量更新时间基于 are
    ''' read-only and change only from code, and nothing here links the three.
    ''' </summary>
    <System.ComponentModel.Category("表属性"), System.ComponentModel.TypeConverterAttribute(GetType(OptionConverter))> Public Property 增量更新属性1() As String
        Get
            Return _增量更新属性1
        End Get
        Set(ByVal value As String)
            _增量更新属性1 = value
        End Set
    End Property
    <System.ComponentModel.Category("表属性"), System.ComponentModel.TypeConverterAttribute(GetType(OptionConverter)), System.ComponentModel.ReadOnly(True)> Public Property 增量更新属性2() As String
        Get
            Return _增量更新属性2
        End Get
        Set(ByVal value As String)
            _增量更新属性2 = value
        End Set
    End Property
    <System.ComponentModel.Category("表属性"), System.ComponentModel.TypeConverterAttribute(GetType(OptionConverter)), System.ComponentModel.ReadOnly(True)> Public Property 增量更新时间基于() As String
        Get
            Return _增量更新时间基于
        End Get
        Set(ByVal value As String)
            _增量更新时间基于 = value
        End Set
    End Property
    ''' <summary>
    ''' 是否生成中间表 is editable in the grid and starts as False.
    ''' </summary>
    <System.ComponentModel.Category("表属性")> Public Property 是否生成中间表() As Boolean
        Get
            Return _是否生成中间表
        End Get
        Set(ByVal value As Boolean)
            _是否生成中间表 = value
        End Set
    End Property
    <System.ComponentModel.Category("表属性"), System.ComponentModel.TypeConverterAttribute(GetType(OptionConverter))> Public Property 表类型() As String
        Get
            Return _表类型
        End Get
        Set(ByVal value As String)
            _表类型 = value
        End Set
    End Property
    ''' <summary>
    ''' 是否用于OLAP is read-only in the grid, so a user cannot toggle it there; it stays False until
    ''' code sets it.
    ''' </summary>
    <System.ComponentModel.Category("表属性"), System.ComponentModel.ReadOnly(True)> Public Property 是否用于OLAP() As Boolean
        Get
            Return _是否用于OLAP
        End Get
        Set(ByVal value As Boolean)
            _是否用于OLAP = value
        End Set
    End Property
    ''' <summary>
    ''' 表属于 and 表类型 are both editable text converted by OptionConverter.
    ''' </summary>
    <System.ComponentModel.Category("表属性"), System.ComponentModel.TypeConverterAttribute(GetType(OptionConverter))> Public Property 表属于() As String
        Get
            Return _表属于
        End Get
        Set(ByVal value As String)
            _表属于 = value
        End Set
    End Property
    ''' <summary>
    ''' 视图脚本 can hold text of any length, but the grid shows it read-only on one line, so long
    ''' scripts can be viewed but not edited there.
    ''' </summary>
    <System.ComponentModel.Category("表属性"), System.ComponentModel.ReadOnly(True)> Public Property 视图脚本() As String
        Get
            Return _视图脚本
        End Get
        Set(ByVal value As String)
            _视图脚本 = value
        End Set
    End Property
End Class
