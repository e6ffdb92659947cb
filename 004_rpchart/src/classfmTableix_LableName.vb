' Property-grid model for the label-name dialog's drill-through options: whether to jump to a
' report, which report, and a parameter name with its value. Reading 指定报表 hands modify_object to
' ReportParametersEditor. Reading 编辑值 hands datasetname and reportnode to FilterExpressionEditor.
' Those three fields must be assigned before the grid shows the object.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms.Design
Public Class classfmTableix_LableName
    Public datasetname As String
    ''' <summary>
    ''' Defaults to an empty TreeNode, so FilterExpressionEditor is handed a node even when none was
    ''' assigned.
    ''' </summary>
    Public reportnode As New TreeNode
    Public modify_object As Object
    Private _转到报表 As Boolean
    <Category("A选项")>
    Public Property 转到报表() As Boolean
        Get
            Return _转到报表
        End Get
        Set(ByVal value As Boolean)
            _转到报表 = value
        End Set
    End Property
    Private _指定报表 As String
    <Category("A选项")>
    <Editor(GetType(ReportParametersEditor), GetType(UITypeEditor))>
    <Browsable(True)>
    Public Property 指定报表() As String
        Get
            ReportParametersEditor.modify_object1 = modify_object
            Return _指定报表
        End Get
        Set(ByVal value As String)
            _指定报表 = value
        End Set
    End Property
    Private _参数名 As String
    <Category("B定义标签")>
    <Browsable(True)>
    <TypeConverterAttribute(GetType(OptionConverter))>
    Public Property 参数名() As String
        Get

            Return _参数名
        End Get
        Set(ByVal value As String)
            _参数名 = value
        End Set
    End Property
    Private _编辑值 As String
    <Category("B定义标签")>
    <Editor(GetType(FilterExpressionEditor), GetType(UITypeEditor))>
    <Browsable(True)>
    Public Property 编辑值() As String
        Get
            FilterExpressionEditor.datasetname = datasetname
            FilterExpressionEditor.treenode = reportnode
            Return _编辑值
        End Get
        Set(ByVal value As String)
            _编辑值 = value
        End Set
    End Property
    ' 013's label dialog names each row by 标签 where this one uses 参数名.
    <Category("B定义标签")>
    <Browsable(True)>
    Public Property 标签 As String
End Class
