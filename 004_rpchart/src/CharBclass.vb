' Holds one chart value-area entry for a property grid: its name, legend name, expression and tip,
' plus drill-through settings. Several getters copy this object's datasetname, reportnode or
' modify_object into Shared fields of the editor named in the property's Editor attribute.
' Whichever editor the grid opens next therefore works against this entry. Assign those fields
' before the grid reads the properties.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms.Design
Public Class CharBclass
    Private _名称 As String
    Public datasetname As String
    ''' <summary>
    ''' Starts as an empty TreeNode, so the editors receive a node even if the caller never assigns
    ''' one.
    ''' </summary>
    Public reportnode As New TreeNode
    Public modify_object As Object
    ''' <summary>
    ''' The letter that opens each category name sets its alphabetical place in a categorized grid,
    ''' so A comes before B.
    ''' </summary>
    <Category("A图表值区域")>
    Public Property 名称() As String
        Get
            Return _名称
        End Get
        Set(ByVal value As String)
            _名称 = value
        End Set
    End Property
    Private _图例名称 As String
    <Editor(GetType(GaugepanelTipsEditor), GetType(UITypeEditor))>
    <Category("A图表值区域")>
    Public Property 图例名称() As String
        Get
            ' Context is pushed on every read because the editor's fields are Shared, and the
            ' entry the grid read last wins.
            GaugepanelTipsEditor.datasetname = datasetname
            GaugepanelTipsEditor.treenode = reportnode
            Return _图例名称
        End Get
        Set(ByVal value As String)
            _图例名称 = value
        End Set
    End Property
    Private _表达式 As String
    <Editor(GetType(GaugepanelTipsEditor), GetType(UITypeEditor))>
    <Category("A图表值区域")>
    Public Property 表达式() As String
        Get
            GaugepanelTipsEditor.datasetname = datasetname
            GaugepanelTipsEditor.treenode = reportnode
            Return _表达式
        End Get
        Set(ByVal value As String)
            _表达式 = value
        End Set
    End Property
    Private _提示 As String
    <Editor(GetType(GaugepanelTipsEditor), GetType(UITypeEditor))>
    <Category("A图表值区域")>
    Public Property 提示() As String
        Get
            GaugepanelTipsEditor.datasetname = datasetname
            GaugepanelTipsEditor.treenode = reportnode
            Return _提示
        End Get
        Set(ByVal value As String)
            _提示 = value
        End Set
    End Property
    Private _转到报表 As Boolean
    <Category("A钻取")>
    Public Property 转到报表() As Boolean
        Get
            Return _转到报表
        End Get
        Set(ByVal value As Boolean)
            _转到报表 = value
        End Set
    End Property
    Private _指定报表 As String
    <Browsable(True)>
    <Category("A钻取")>
    <Editor(GetType(ReportParametersEditor), GetType(UITypeEditor))>
    Public Property 指定报表() As String
        Get
            ' ReportParametersEditor is given modify_object, not the dataset name and node.
            ReportParametersEditor.modify_object1 = modify_object
            Return _指定报表
        End Get
        Set(ByVal value As String)
            _指定报表 = value
        End Set
    End Property
    Private _参数名 As String
    <Browsable(True)>
    <Category("B钻取")>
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
    <Browsable(True)>
    <Category("B钻取")>
    <Editor(GetType(FilterExpressionEditor), GetType(UITypeEditor))>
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
End Class
