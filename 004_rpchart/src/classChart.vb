' Top-level chart object for the property grid. Its four collection properties default to the text
' "(集合)" and open AcharEditor, CharValue, CharCategory and CharCategory2. Those editors store
' changes in their Shared ob lists and return the incoming value, so the text shown does not
' change. Only A显示类型 pushes datasetname and reportnode into its editor when read.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms.Design
Public Class classChart
    Private _A名称 As String
    ''' <summary>
    ''' Shown but not editable in the grid; code assigns the name through the setter.
    ''' </summary>
    <[ReadOnly](True)>
    <Category("A图表常规")>
    Public Property A名称() As String
        Get
            Return _A名称
        End Get
        Set(ByVal value As String)
            _A名称 = value
        End Set
    End Property
    ''' <summary>
    ''' Copied into GaugepanelTipsEditor whenever A显示类型 is read, so set these before binding.
    ''' </summary>
    Public datasetname As String
    Public reportnode As New TreeNode
    Private _A数据集 As String
    <Category("A图表常规")>
    <TypeConverterAttribute(GetType(OptionConverter))>
    Public Property A数据集() As String
        Get
            Return _A数据集
        End Get
        Set(ByVal value As String)
            _A数据集 = value
        End Set
    End Property
    Private _A标签值 As String
    <Category("A图表常规")>
    Public Property A标签值() As String
        Get
            Return _A标签值
        End Get
        Set(ByVal value As String)
            _A标签值 = value
        End Set
    End Property
    Private _A定义标签 As String
    ''' <summary>
    ''' Char_LableNameEditor reads its nested entry from its own Shared ob list, not from this
    ''' property.
    ''' </summary>
    <Category("A图表常规")>
    <Editor(GetType(Char_LableNameEditor), GetType(UITypeEditor))>
    Public Property A定义标签() As String
        Get
            Return _A定义标签
        End Get
        Set(ByVal value As String)
            _A定义标签 = value
        End Set
    End Property
    Private _A显示类型 As String
    <Category("A图表常规")>
    <Editor(GetType(GaugepanelTipsEditor), GetType(UITypeEditor))>
    Public Property A显示类型() As String
        Get
            GaugepanelTipsEditor.datasetname = datasetname
            GaugepanelTipsEditor.treenode = reportnode
            Return _A显示类型
        End Get
        Set(ByVal value As String)
            _A显示类型 = value
        End Set
    End Property
    ''' <summary>
    ''' "(集合)" is only display text; the filter data sits in AcharEditor.ob(1), which that editor
    ''' updates.
    ''' </summary>
    Private _A筛选器 As String = "(集合)"
    <Category("A图表常规")>
    <Editor(GetType(AcharEditor), GetType(UITypeEditor))>
    Public Property A筛选器() As String
        Get
            Return _A筛选器
        End Get
        Set(ByVal value As String)
            _A筛选器 = value
        End Set
    End Property
    Private _值区域 As String = "(集合)"
    <Category("B图表值区域")>
    <Editor(GetType(CharValue), GetType(UITypeEditor))>
    Public Property 值区域() As String
        Get
            Return _值区域
        End Get
        Set(ByVal value As String)
            _值区域 = value
        End Set
    End Property
    ''' <summary>
    ''' Category groups live in CharCategory.ob(4) and series groups in CharCategory2.ob(5), each as
    ''' six entries per group.
    ''' </summary>
    Private _C类别组 As String = "(集合)"
    <Category("C图表类别组")>
    <Editor(GetType(CharCategory), GetType(UITypeEditor))>
    Public Property C类别组() As String
        Get
            Return _C类别组
        End Get
        Set(ByVal value As String)
            _C类别组 = value
        End Set
    End Property
    Private _D序列组 As String = "(集合)"
    <Category("D图表序列组")>
    <Editor(GetType(CharCategory2), GetType(UITypeEditor))>
    Public Property D序列组() As String
        Get
            Return _D序列组
        End Get
        Set(ByVal value As String)
            _D序列组 = value
        End Set
    End Property
End Class
