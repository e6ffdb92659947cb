' Backs a property grid with four settings: a Boolean, a report path edited with
' ReportParametersEditor, a name chosen through OptionConverter and a value edited with
' FilterExpressionEditor. Reading 指定报表 hands modify_object to ReportParametersEditor so that
' editor can use it when opened.
Imports GlacialComponents.Controls
Imports System.Windows.Forms.Design
Imports System.Drawing.Design
Imports System.ComponentModel

Public Class classfmTableix_LableName
    Public modify_object As Object '要修改属性的对象
    Private _转到报表 As Boolean
    Private _指定报表 As String
    Private _参数名 As String
    Private _编辑值 As String
    <Category("A选项")> Property 转到报表 As Boolean
        Get
            Return Me._转到报表
        End Get
        Set(value As Boolean)
            Me._转到报表 = value
        End Set
    End Property
    <Browsable(True), Category("A选项"), Editor(GetType(ReportParametersEditor), GetType(UITypeEditor))>
    Property 指定报表 As String
        Get
            ReportParametersEditor.modify_object = modify_object
            Return Me._指定报表
        End Get
        Set(value As String)
            Me._指定报表 = value
        End Set
    End Property
    <Category("B定义标签"), TypeConverter(GetType(OptionConverter)), Browsable(True)>
    Property 参数名 As String
        Get
            Return Me._参数名
        End Get
        Set(value As String)
            Me._参数名 = value
        End Set
    End Property
    ''' <summary>
    ''' This getter sets none of FilterExpressionEditor's shared fields, so the editor uses
    ''' whichever dataset name and tree node were stored last by another class.
    ''' </summary>
    <Editor(GetType(FilterExpressionEditor), GetType(UITypeEditor)), Category("B定义标签"), Browsable(True)>
    Property 编辑值 As String
        Get
            Return Me._编辑值
        End Get
        Set(value As String)
            Me._编辑值 = value
        End Set
    End Property

End Class
