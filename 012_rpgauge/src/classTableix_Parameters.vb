' Holds one parameter row for a property grid: a name chosen through OptionConverter and a value
' edited with FilterExpressionEditor. Reading the value copies this class's shared dataset name
' and tree node into the editor's shared fields, so the editor has them when it opens after that
' read.
Imports GlacialComponents.Controls
Imports System.Drawing.Design
Imports System.ComponentModel
Public Class classTableix_Parameters
    ''' <summary>
    ''' 转存参数用
    ''' </summary>
    ''' <remarks></remarks>
    Public parameterlist As New List(Of Object)
    ''' <summary>
    ''' 当前数据集名称
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared datasetname As String
    ''' <summary>
    ''' Shared across all instances, like datasetname, so the last assignment wins.
    ''' </summary>
    Public Shared treenode As New TreeNode
    Private _参数名 As String
    Private _编辑值 As String

    <TypeConverter(GetType(OptionConverter)), Category("参数属性"), Browsable(True)>
Property 参数名 As String
        Get
            Return Me._参数名
        End Get
        Set(value As String)
            Me._参数名 = value
        End Set
    End Property
    <Editor(GetType(FilterExpressionEditor), GetType(UITypeEditor)), Category("参数属性")>
Property 编辑值 As String
        Get
            FilterExpressionEditor.datasetname = datasetname
            FilterExpressionEditor.treenode = treenode
            Return Me._编辑值
        End Get
        Set(value As String)
            Me._编辑值 = value
        End Set
    End Property

End Class
