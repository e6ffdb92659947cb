' Holds ten values as plain backing-field properties that all carry the same Category, so a
' PropertyGrid shows them together under one heading. No property checks or reacts to its value.
' The attributes only control how the grid shows and edits each one. The strings start as Nothing
' and the two Booleans start as False until a caller sets them.
Imports System.ComponentModel

Public Class DimensionsProperties


    Dim _属性名称 As String
    <Category("维度属性信息")> _
    Public Property 属性名称() As String
        Get
            Return Me._属性名称
        End Get
        Set(ByVal value As String)
            Me._属性名称 = value
        End Set
    End Property

    Dim _英文名称 As String
    <Category("维度属性信息")> _
    Public Property 英文名称() As String
        Get
            Return Me._英文名称
        End Get
        Set(ByVal value As String)
            Me._英文名称 = value
        End Set
    End Property

    Dim _说明 As String
    <Category("维度属性信息")> _
    Public Property 说明() As String
        Get
            Return Me._说明
        End Get
        Set(ByVal value As String)
            Me._说明 = value
        End Set
    End Property

    Dim _主键字段 As String
    ''' <summary>
    ''' ReadOnly(True) only stops editing in the grid, and the setter stays public. Code must
    ''' therefore fill 主键字段, and likewise 名称字段 below, before the object is shown.
    ''' </summary>
    <[ReadOnly](True)> _
    <Category("维度属性信息")> _
    Public Property 主键字段() As String
        Get
            Return Me._主键字段
        End Get
        Set(ByVal value As String)
            Me._主键字段 = value
        End Set
    End Property

    Dim _名称字段 As String
    <[ReadOnly](True)> _
    <Category("维度属性信息")> _
    Public Property 名称字段() As String
        Get
            Return Me._名称字段
        End Get
        Set(ByVal value As String)
            Me._名称字段 = value
        End Set
    End Property

    Dim _用途 As String
    ''' <summary>
    ''' The grid converts this value to and from text through OptionConverter instead of the default
    ''' string handling; 排序依据, 依据属性 and 对应类型 below do the same.
    ''' </summary>
    <TypeConverter(GetType(OptionConverter))> _
    <Category("维度属性信息")> _
    Public Property 用途() As String
        Get
            Return Me._用途
        End Get
        Set(ByVal value As String)
            Me._用途 = value
        End Set
    End Property

    Dim _排序依据 As String
    <TypeConverter(GetType(OptionConverter))> _
    <Category("维度属性信息")> _
    Public Property 排序依据 As String
        Get
            Return Me._排序依据
        End Get
        Set(ByVal value As String)
            Me._排序依据 = value
        End Set
    End Property

    Dim _依据属性 As String
    ''' <summary>
    ''' 依据属性 has both ReadOnly and OptionConverter, so the grid displays it through the converter
    ''' but the user cannot change it there.
    ''' </summary>
    <[ReadOnly](True)> _
    <TypeConverter(GetType(OptionConverter))> _
    <Category("维度属性信息")> _
    Public Property 依据属性 As String
        Get
            Return Me._依据属性
        End Get
        Set(ByVal value As String)
            Me._依据属性 = value
        End Set
    End Property

    Dim _对应类型 As String
    <TypeConverter(GetType(OptionConverter))> _
    <Category("维度属性信息")> _
    Public Property 对应类型 As String
        Get
            Return Me._对应类型
        End Get
        Set(ByVal value As String)
            Me._对应类型 = value
        End Set
    End Property

    Dim _显示在层次中 As Boolean
    <Category("维度属性信息")> _
    Public Property 显示在层次中 As Boolean
        Get
            Return Me._显示在层次中
        End Get
        Set(ByVal value As Boolean)
            Me._显示在层次中 = value
        End Set
    End Property

    Dim _非叶结点显示 As Boolean
    <Category("维度属性信息")> _
    Public Property 非叶结点显示 As Boolean
        Get
            Return Me._非叶结点显示
        End Get
        Set(ByVal value As Boolean)
            Me._非叶结点显示 = value
        End Set
    End Property

End Class
