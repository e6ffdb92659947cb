' Holds the group and filter settings shown in a PropertyGrid, with Category attributes placing
' them under 分组信息 and 筛选器. Plain properties just store strings, while those tagged with
' FilterExpressionEditor also copy this object's modify_object and datasetname into that editor's
' shared fields each time their getter runs. The grid reads a property's value before opening its
' editor, so the editor works against the instance whose value was read last. The owner must fill
' modify_object and datasetname before the object is shown.
Imports Microsoft.ReportingServices.RdlExpressions.ExpressionHostObjectModel
Imports System.Drawing.Design
Imports System.ComponentModel
Public Class GroupInformation
    Public treenode As New TreeNode
    ''' <summary>
    ''' Declared without a type, so it is Object; it is only forwarded to FilterExpressionEditor by
    ''' the getters below.
    ''' </summary>
    Public modify_object
    Public datasetname As String
    Public ob
    Private _名称 As String

    Private _可见性 As String

    Private _报表项切换显示 As String
    Private _分组表达式 As String
    Private _排序表达式 As String
    Private _方向 As String
    Private _分组级别 As String

    Private _表达式 As String
    Private _编辑表达式 As String
    Private _类型 As String
    Private _运算符 As String
    Private _值1 As String
    Private _值2 As String
    <System.ComponentModel.Category("分组信息")> _
    Public Property 名称() As String
        Get
            Return _名称
        End Get
        Set(ByVal value As String)
            _名称 = value
        End Set
    End Property

    ''' <summary>
    ''' The offered options and the string conversion come from OptionConverter; the setter accepts
    ''' any string without checking it against them.
    ''' </summary>
    <System.ComponentModel.Category("分组信息")> _
    <System.ComponentModel.TypeConverter(GetType(OptionConverter))> _
    Public Property 可见性() As String
        Get
            Return _可见性

        End Get
        Set(ByVal value As String)

            _可见性 = value
        End Set
    End Property

    <System.ComponentModel.Category("分组信息")> _
    <System.ComponentModel.TypeConverter(GetType(OptionConverter))> _
      <System.ComponentModel.Browsable(True)> _
    Public Property 报表项切换显示() As String
        Get

            Return _报表项切换显示
        End Get
        Set(ByVal value As String)

            _报表项切换显示 = value
        End Set
    End Property

    <Editor(GetType(FilterExpressionEditor), GetType(UITypeEditor)), _
       System.ComponentModel.Category("分组信息")> _
    Public Property 分组表达式() As String
        Get
            ' Both shared fields are overwritten on every read, even a plain repaint of the grid,
            ' so another GroupInformation read later replaces them.
            FilterExpressionEditor.modify_object = modify_object
            FilterExpressionEditor.datasetname = datasetname
            Return _分组表达式
        End Get
        Set(ByVal value As String)

            _分组表达式 = value
        End Set
    End Property

    <Editor(GetType(FilterExpressionEditor), GetType(UITypeEditor)), _
      System.ComponentModel.Category("分组信息")> _
   Public Property 排序表达式() As String
        Get
            FilterExpressionEditor.modify_object = modify_object
            FilterExpressionEditor.datasetname = datasetname
            Return _排序表达式
        End Get
        Set(ByVal value As String)

            _排序表达式 = value
        End Set
    End Property

    ''' <summary>
    ''' 方向 is a free string like the others; OptionConverter only shapes how the grid offers and
    ''' converts it.
    ''' </summary>
    <System.ComponentModel.TypeConverter(GetType(OptionConverter)), System.ComponentModel.Category("分组信息")> _
    Public Property 方向() As String
        Get
            Return _方向

        End Get
        Set(ByVal value As String)

            _方向 = value
        End Set
    End Property
    ''' <summary>
    ''' ReadOnly(True) only stops editing in the grid; code can still assign 分组级别 through the
    ''' setter.
    ''' </summary>
    <System.ComponentModel.ReadOnly(True), _
        System.ComponentModel.Category("分组信息")> _
    Public Property 分组级别() As String
        Get

            Return _分组级别
        End Get
        Set(ByVal value As String)

            _分组级别 = value
        End Set
    End Property

    ''' <summary>
    ''' 表达式 is also written by the 编辑表达式 setter, so a value chosen here can be replaced from the
    ''' editor.
    ''' </summary>
    <System.ComponentModel.TypeConverter(GetType(OptionConverter)), System.ComponentModel.Category("筛选器")> _
        Public Property 表达式() As String
        Get
            Return _表达式

        End Get
        Set(ByVal value As String)

            _表达式 = value
        End Set
    End Property

    <System.ComponentModel.Category("筛选器"), _
  Editor(GetType(FilterExpressionEditor), GetType(UITypeEditor))> _
  Public Property 编辑表达式() As String
        Get
            FilterExpressionEditor.modify_object = modify_object
            FilterExpressionEditor.datasetname = datasetname
            Return _编辑表达式
        End Get
        Set(ByVal value As String)
            ' Writing both fields keeps 表达式 in step with the text returned from the editor;
            ' setting 表达式 alone leaves 编辑表达式 unchanged.
            _表达式 = value
            _编辑表达式 = value

        End Set
    End Property
    <System.ComponentModel.TypeConverter(GetType(OptionConverter)), System.ComponentModel.Category("筛选器")> _
        Public Property 类型() As String
        Get
            Return _类型

        End Get
        Set(ByVal value As String)

            _类型 = value
        End Set
    End Property
    <System.ComponentModel.TypeConverter(GetType(OptionConverter)), System.ComponentModel.Category("筛选器")> _
    Public Property 运算符() As String
        Get
            Return _运算符

        End Get
        Set(ByVal value As String)

            _运算符 = value
        End Set
    End Property
    ''' <summary>
    ''' 值1 and 值2 use the same shared editor context as the expression properties, so both need
    ''' modify_object and datasetname set first.
    ''' </summary>
    <System.ComponentModel.Category("筛选器"), _
   Editor(GetType(FilterExpressionEditor), GetType(UITypeEditor))> _
    Public Property 值1() As String
        Get
            FilterExpressionEditor.modify_object = modify_object
            FilterExpressionEditor.datasetname = datasetname
            Return _值1

        End Get
        Set(ByVal value As String)

            _值1 = value
        End Set
    End Property
    <System.ComponentModel.Category("筛选器")> _
    <Editor(GetType(FilterExpressionEditor), GetType(UITypeEditor))> _
      <System.ComponentModel.Browsable(True)> _
      Public Property 值2() As String
        Get
            FilterExpressionEditor.modify_object = modify_object
            FilterExpressionEditor.datasetname = datasetname
            Return _值2

        End Get
        Set(ByVal value As String)

            _值2 = value
        End Set
    End Property


End Class
