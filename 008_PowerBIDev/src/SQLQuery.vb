' Holds five string values for a PropertyGrid in one Category. It repeats the field group of
' SQLDesign and adds 数据源 and 数据源视图, whose values are converted through OptionConverter.
Imports System.ComponentModel

Public Class SQLQuery

    Dim _数据源 As String
    <Category("SQL查询")> _
    <TypeConverter(GetType(OptionConverter))> _
    Public Property 数据源 As String
        Get
            Return Me._数据源
        End Get
        Set(ByVal value As String)
            Me._数据源 = value
        End Set
    End Property

    ''' <summary>
    ''' The backing field is _来数据源视图 while the property is 数据源视图. The grid lists the property name,
    ''' and code inside the class must use the field name.
    ''' </summary>
    Dim _来数据源视图 As String
    <TypeConverter(GetType(OptionConverter))> _
    <Category("SQL查询")> _
    Public Property 数据源视图() As String
        Get
            Return Me._来数据源视图
        End Get
        Set(ByVal value As String)
            Me._来数据源视图 = value
        End Set
    End Property

    Dim _列字段 As String
    <Category("SQL查询")> _
    <[ReadOnly](True)> _
    Public Property 列字段() As String
        Get
            Return Me._列字段
        End Get
        Set(ByVal value As String)
            Me._列字段 = value
        End Set
    End Property

    Dim _排序字段 As String
    <Category("SQL查询")> _
    <[ReadOnly](True)> _
    Public Property 排序字段() As String
        Get
            Return Me._排序字段
        End Get
        Set(ByVal value As String)
            Me._排序字段 = value
        End Set
    End Property

    Dim _排序类型 As String
    <TypeConverter(GetType(OptionConverter))> _
    <Category("SQL查询")> _
    Public Property 排序类型 As String
        Get
            Return Me._排序类型
        End Get
        Set(ByVal value As String)
            Me._排序类型 = value
        End Set
    End Property
End Class
