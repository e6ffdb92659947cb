' Describes seven string values for a PropertyGrid, split into two Category groups: four in the
' first and three field values in the second. Three properties go through OptionConverter and two
' are read-only in the grid, and every setter simply stores its argument.
Imports System.ComponentModel

Public Class SQLDesign

    Dim _钻取名称 As String
    <Category("SQL信息")> _
    Public Property 钻取名称() As String
        Get
            Return Me._钻取名称
        End Get
        Set(ByVal value As String)
            Me._钻取名称 = value
        End Set
    End Property

    Dim _说明 As String
    <Category("SQL信息")> _
    Public Property 说明() As String
        Get
            Return Me._说明
        End Get
        Set(ByVal value As String)
            Me._说明 = value
        End Set
    End Property

    Dim _来源OLAP As String
    <Category("SQL信息")> _
    <TypeConverter(GetType(OptionConverter))> _
    Public Property 来源OLAP() As String
        Get
            Return Me._来源OLAP
        End Get
        Set(ByVal value As String)
            Me._来源OLAP = value
        End Set
    End Property

    Dim _来源CUBE As String
    <TypeConverter(GetType(OptionConverter))> _
    <Category("SQL信息")> _
    Public Property 来源CUBE() As String
        Get
            Return Me._来源CUBE
        End Get
        Set(ByVal value As String)
            Me._来源CUBE = value
        End Set
    End Property

    Dim _列字段 As String
    ''' <summary>
    ''' 列字段 and 排序字段 sit in the second Category and are ReadOnly, so the grid shows them but only
    ''' code can change them.
    ''' </summary>
    <Category("字段信息")> _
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
    <Category("字段信息")> _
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
    ''' <summary>
    ''' 排序类型 shares the second Category with the read-only fields but stays editable, and
    ''' OptionConverter handles its text.
    ''' </summary>
    <TypeConverter(GetType(OptionConverter))> _
    <Category("字段信息")> _
    Public Property 排序类型() As String
        Get
            Return Me._排序类型
        End Get
        Set(ByVal value As String)
            Me._排序类型 = value
        End Set
    End Property
End Class
