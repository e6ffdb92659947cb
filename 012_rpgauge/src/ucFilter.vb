' Holds one filter row as PropertyGrid properties: an expression, a type, an operator and two
' values. Each time the expression or a value is read, the shared treenode and datasetname are
' copied into FilterExpressionEditor's shared fields. As a result, whatever a caller assigns to
' them before the grid reads these properties is what the editor works with.
Imports System.ComponentModel
Public Class ucFilter
    ''' <summary>
    ''' Shared, so every ucFilter instance uses the same tree and dataset name.
    ''' </summary>
    Public Shared treenode As New TreeNode
    Public Shared datasetname As String

    Private _编辑表达式 As String
    Private _值1 As String
    Private _值2 As String

    <CategoryAttribute("筛选器"), Editor(GetType(FilterExpressionEditor), GetType(System.Drawing.Design.UITypeEditor))> Public Property 编辑表达式 As String
        Get
            '在使用数据集中字段创建筛选器表达式时使用
            FilterExpressionEditor.treenode = treenode
            FilterExpressionEditor.datasetname = datasetname
            Return _编辑表达式
        End Get
        Set(value As String)
            _编辑表达式 = value
        End Set
    End Property

    ''' <summary>
    ''' OptionConverter gives 类型 and 运算符 in category 筛选器 exclusive lists taken from
    ''' GlobalClass._筛选器_类型 and GlobalClass._筛选器_运算符.
    ''' </summary>
    <CategoryAttribute("筛选器"), TypeConverter(GetType(OptionConverter))> Public Property 类型 As String
    <CategoryAttribute("筛选器"), TypeConverter(GetType(OptionConverter))> Public Property 运算符 As String

    <CategoryAttribute("筛选器"), Editor(GetType(FilterExpressionEditor), GetType(System.Drawing.Design.UITypeEditor))> Public Property 值1 As String
        Get
            '在使用数据集中字段创建筛选器值时使用
            FilterExpressionEditor.treenode = treenode
            FilterExpressionEditor.datasetname = datasetname
            Return _值1
        End Get
        Set(value As String)
            _值1 = value
        End Set
    End Property

    <Browsable(True), CategoryAttribute("筛选器"), Editor(GetType(FilterExpressionEditor), GetType(System.Drawing.Design.UITypeEditor))> Public Property 值2 As String
        Get
            '在使用数据集中字段创建筛选器值时使用
            FilterExpressionEditor.treenode = treenode
            FilterExpressionEditor.datasetname = datasetname
            Return _值2
        End Get
        Set(value As String)
            _值2 = value
        End Set
    End Property
End Class
