' Backs a PropertyGrid page for an item's action settings, split into the A选项 and B定义钻取参数
' categories. 文本值 and 编辑值 prime FilterExpressionEditor with this object's datasetname and
' modify_object inside their getters, and 指定报表 primes ReportParametersEditor with modify_object
' alone, so the owner must set those fields before showing the object.
Imports System.Drawing.Design
Imports System.ComponentModel
Imports Microsoft.ReportingServices.RdlExpressions.ExpressionHostObjectModel
Public Class classfmTableix_LableName
    ''' <summary>
    ''' Untyped Object that is only forwarded to the two editors' shared fields, so the same
    ''' instance can end up in both.
    ''' </summary>
    Public modify_object
    Public ob
    Public datasetname As String
    Private _无 As Boolean
    Private _文本值 As String
    Private _转到报表 As Boolean
    Private _指定报表 As String
    Private _参数名 As String
    Private _值 As String
    Private _编辑值 As String


    <System.ComponentModel.Category("A选项")> _
    Public Property 无() As Boolean
        Get
            Return _无
        End Get
        Set(ByVal value As Boolean)
            _无 = value
        End Set
    End Property

    <System.ComponentModel.Category("A选项")> _
    <System.ComponentModel.Browsable(True)> _
    <Editor(GetType(FilterExpressionEditor), GetType(UITypeEditor))> _
    Public Property 文本值() As String
        Get
            FilterExpressionEditor.datasetname = datasetname
            FilterExpressionEditor.modify_object = modify_object
            Return _文本值
        End Get
        Set(ByVal value As String)
            _文本值 = value
        End Set
    End Property

    ''' <summary>
    ''' 无 and 转到报表 are separate fields; setting one leaves the other unchanged.
    ''' </summary>
    <System.ComponentModel.Category("A选项")> _
    Public Property 转到报表() As Boolean
        Get
            Return _转到报表
        End Get
        Set(ByVal value As Boolean)
            _转到报表 = value
        End Set
    End Property

    <System.ComponentModel.Category("A选项")> _
   <Editor(GetType(ReportParametersEditor), GetType(UITypeEditor))> _
   <System.ComponentModel.Browsable(True)> _
    Public Property 指定报表() As String
        Get
            ' Only modify_object is passed on; ReportParametersEditor gets no dataset name from
            ' this class.
            ReportParametersEditor.modify_object = modify_object
            Return _指定报表
        End Get
        Set(ByVal value As String)
            _指定报表 = value
        End Set
    End Property

    ''' <summary>
    ''' 参数名 and 值 store plain strings whose choices come from OptionConverter; 编辑值 is held
    ''' separately and is not copied into 值.
    ''' </summary>
    <System.ComponentModel.TypeConverter(GetType(OptionConverter))> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("B定义钻取参数")> _
    Public Property 参数名() As String
        Get
            Return _参数名
        End Get
        Set(ByVal value As String)
            _参数名 = value
        End Set
    End Property

    <System.ComponentModel.TypeConverter(GetType(OptionConverter))> _
    <System.ComponentModel.Category("B定义钻取参数")> _
     <System.ComponentModel.Browsable(True)> _
    Public Property 值() As String
        Get
            Return _值
        End Get
        Set(ByVal value As String)
            _值 = value
        End Set
    End Property

    <Editor(GetType(FilterExpressionEditor), GetType(UITypeEditor))> _
   <System.ComponentModel.Category("B定义钻取参数")> _
    <System.ComponentModel.Browsable(True)> _
Public Property 编辑值() As String
        Get
            ' Set on every read, so the editor reflects whichever instance the grid read most
            ' recently.
            FilterExpressionEditor.datasetname = datasetname
            FilterExpressionEditor.modify_object = modify_object
            Return _编辑值
        End Get
        Set(ByVal value As String)
            _编辑值 = value
        End Set
    End Property


End Class
