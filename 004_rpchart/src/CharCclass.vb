' Describes one chart category group for a property grid: name, group level, direction, grouping
' and sort expressions, and a filter made of an expression, type, operator and two values. The
' getters of the expression and value properties copy datasetname and reportnode into the Shared
' fields of their editor before returning. The editor opened next then sees this group's dataset
' and node. Set both fields before binding the object to the grid.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms.Design
Public Class CharCclass
    Private _名称 As String
    Public datasetname As String
    Public reportnode As New TreeNode
    ''' <summary>
    ''' Explicitly editable in the grid, unlike 分组级别 below.
    ''' </summary>
    <[ReadOnly](False)>
    <Category("A图表类别组")>
    Public Property 名称() As String
        Get
            Return _名称
        End Get
        Set(ByVal value As String)
            _名称 = value
        End Set
    End Property
    Private _分组级别 As String
    ''' <summary>
    ''' Read-only only in the grid: the setter stays public, so code fills in the level and the user
    ''' cannot change it.
    ''' </summary>
    <[ReadOnly](True)>
    <Category("A图表类别组")>
    Public Property 分组级别() As String
        Get
            Return _分组级别
        End Get
        Set(ByVal value As String)
            _分组级别 = value
        End Set
    End Property
    Private _方向 As String
    <Category("A图表类别组")>
    <TypeConverterAttribute(GetType(OptionConverter))>
    Public Property 方向() As String
        Get
            Return _方向
        End Get
        Set(ByVal value As String)
            _方向 = value
        End Set
    End Property
    ''' <summary>
    ''' The field carries a C prefix that the property name lacks; both hold the same grouping
    ''' expression.
    ''' </summary>
    Private _C分组表达式 As String
    <Category("A图表类别组")>
    <Editor(GetType(GaugepanelTipsEditor), GetType(UITypeEditor))>
    Public Property 分组表达式() As String
        Get
            GaugepanelTipsEditor.datasetname = datasetname
            GaugepanelTipsEditor.treenode = reportnode
            Return _C分组表达式
        End Get
        Set(ByVal value As String)
            _C分组表达式 = value
        End Set
    End Property
    Private _排序表达式 As String
    <Category("A图表类别组")>
    <Editor(GetType(GaugepanelTipsEditor), GetType(UITypeEditor))>
    Public Property 排序表达式() As String
        Get
            GaugepanelTipsEditor.datasetname = datasetname
            GaugepanelTipsEditor.treenode = reportnode
            Return _排序表达式
        End Get
        Set(ByVal value As String)
            _排序表达式 = value
        End Set
    End Property
    Private _编辑表达式 As String
    <Category("B筛选器")>
    <Editor(GetType(FilterExpressionEditor), GetType(UITypeEditor))>
    Public Property 编辑表达式() As String
        Get
            ' The filter expression and both filter values use FilterExpressionEditor, so each
            ' read overwrites its Shared dataset name and node with this group's.
            FilterExpressionEditor.datasetname = datasetname
            FilterExpressionEditor.treenode = reportnode
            Return _编辑表达式
        End Get
        Set(ByVal value As String)
            _编辑表达式 = value
        End Set
    End Property
    Private _类型 As String
    <Category("B筛选器")>
    <TypeConverterAttribute(GetType(OptionConverter))>
    Public Property 类型() As String
        Get
            Return _类型
        End Get
        Set(ByVal value As String)
            _类型 = value
        End Set
    End Property
    Private _运算符 As String
    <Category("B筛选器")>
    <TypeConverterAttribute(GetType(OptionConverter))>
    Public Property 运算符() As String
        Get
            Return _运算符
        End Get
        Set(ByVal value As String)
            _运算符 = value
        End Set
    End Property
    Private _值1 As String
    <Editor(GetType(FilterExpressionEditor), GetType(UITypeEditor))>
    <Category("B筛选器")>
    Public Property 值1() As String
        Get
            FilterExpressionEditor.datasetname = datasetname
            FilterExpressionEditor.treenode = reportnode
            Return _值1
        End Get
        Set(ByVal value As String)
            _值1 = value
        End Set
    End Property
    Private _值2 As String
    <Editor(GetType(FilterExpressionEditor), GetType(UITypeEditor))>
    <Browsable(True)>
    <Category("B筛选器")>
    Public Property 值2() As String
        Get
            FilterExpressionEditor.datasetname = datasetname
            FilterExpressionEditor.treenode = reportnode
            Return _值2
        End Get
        Set(ByVal value As String)
            _值2 = value
        End Set
    End Property
End Class
