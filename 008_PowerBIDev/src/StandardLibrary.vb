''' <summary>
''' Holds one standard library object for a PropertyGrid under 对象编辑: six pass-through properties, of
''' which only the name and description are editable in the grid.
''' </summary>
Public Class StandardLibrary
    Private _对象名称 As String
    Private _说明 As String
    Private _对象大类 As String
    Private _对象属性 As String
    Private _是否默认 As Boolean
    Private _对象来源 As String
    <System.ComponentModel.Category("对象编辑")> Public Property 对象名称() As String
        Get
            Return _对象名称
        End Get
        Set(ByVal value As String)
            _对象名称 = value
        End Set
    End Property
    <System.ComponentModel.Category("对象编辑")> Public Property 说明() As String
        Get
            Return _说明
        End Get
        Set(ByVal value As String)
            _说明 = value
        End Set
    End Property
    ''' <summary>
    ''' 对象大类 and 对象属性 are read-only but still converted by OptionConverter, so the grid shows their
    ''' text through it while refusing edits.
    ''' </summary>
    <System.ComponentModel.Category("对象编辑"), System.ComponentModel.ReadOnly(True), System.ComponentModel.TypeConverterAttribute(GetType(OptionConverter))> Public Property 对象大类() As String
        Get
            Return _对象大类
        End Get
        Set(ByVal value As String)
            _对象大类 = value
        End Set
    End Property
    <System.ComponentModel.Category("对象编辑"), System.ComponentModel.ReadOnly(True), System.ComponentModel.TypeConverterAttribute(GetType(OptionConverter))> Public Property 对象属性() As String
        Get
            Return _对象属性
        End Get
        Set(ByVal value As String)
            _对象属性 = value
        End Set
    End Property
    ''' <summary>
    ''' Read-only Boolean: a user cannot toggle it in the grid, so code decides which objects are
    ''' default.
    ''' </summary>
    <System.ComponentModel.Category("对象编辑"), System.ComponentModel.ReadOnly(True)> Public Property 是否默认() As Boolean
        Get
            Return _是否默认
        End Get
        Set(ByVal value As Boolean)
            _是否默认 = value
        End Set
    End Property
    ''' <summary>
    ''' 对象来源 is likewise set only from code; the class puts no limits on its text.
    ''' </summary>
    <System.ComponentModel.Category("对象编辑"), System.ComponentModel.ReadOnly(True)> Public Property 对象来源() As String
        Get
            Return _对象来源
        End Get
        Set(ByVal value As String)
            _对象来源 = value
        End Set
    End Property
End Class
