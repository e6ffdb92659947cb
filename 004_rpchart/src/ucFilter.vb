' Describes one filter row for the property grid. The expression and both values open
' FilterExpressionEditor, while type and operator get drop-downs from OptionConverter under
' category 筛选器. Each time the grid reads one of the editable properties, the shared treenode and
' datasetname are copied into FilterExpressionEditor. They must therefore be set on ucFilter
' beforehand, and all instances share them.
Imports System.Windows.Forms.Design
Imports System.Drawing.Design
Imports System.Windows.Forms
Imports System.ComponentModel

Public Class ucFilter
        Public Shared treenode As New TreeNode
        Private _表达式 As String
        <Editor(GetType(FilterExpressionEditor), GetType(UITypeEditor)), Category("筛选器")> _
        Public Property 编辑表达式() As String
            Get
                ' Copying in the getter is what points the editor at this filter's tree and
                ' dataset rather than whatever another caller left there.
                FilterExpressionEditor.treenode = ucFilter.treenode
                FilterExpressionEditor.datasetname = ucFilter.datasetname
                Return _编辑表达式
            End Get
            Set(ByVal Value As String)
                _表达式 = Value
                _编辑表达式 = Value
            End Set
        End Property
    Public Shared datasetname As String
    Private _编辑表达式 As String

    Private _类型 As String
    ''' <summary>
    ''' OptionConverter keys on DisplayName 类型 and Category 筛选器, so this drop-down shows _筛选器_类型 and
    ''' accepts only its entries.
    ''' </summary>
    <TypeConverter(GetType(OptionConverter)), Category("筛选器")> _
    Public Property 类型() As String
        Get
            Return _类型
        End Get
        Set(ByVal Value As String)
            _类型 = Value
        End Set
    End Property
    Private _运算符 As String
    <TypeConverter(GetType(OptionConverter)), Category("筛选器")> _
    Public Property 运算符() As String
        Get
            Return _运算符
        End Get
        Set(ByVal Value As String)
            _运算符 = Value
        End Set
    End Property
    Private _值1 As String
    <Editor(GetType(FilterExpressionEditor), GetType(UITypeEditor)), Category("筛选器")> _
 Public Property 值1() As String
        Get
            FilterExpressionEditor.treenode = ucFilter.treenode
            FilterExpressionEditor.datasetname = ucFilter.datasetname
            Return _值1
        End Get
        Set(ByVal Value As String)
            _值1 = Value
        End Set
    End Property
    Private _值2 As String
    ''' <summary>
    ''' The declared Browsable gives 值2 its own attribute instance, which SetPropertyVisibility can
    ''' switch to show or hide the second value.
    ''' </summary>
    <Editor(GetType(FilterExpressionEditor), GetType(UITypeEditor)), Browsable(True), Category("筛选器")> _
    Public Property 值2() As String
        Get
            FilterExpressionEditor.treenode = ucFilter.treenode
            FilterExpressionEditor.datasetname = ucFilter.datasetname
            Return _值2
        End Get
        Set(ByVal Value As String)
            _值2 = Value
        End Set
    End Property
End Class
