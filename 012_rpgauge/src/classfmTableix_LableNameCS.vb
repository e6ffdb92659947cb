' Backs a property grid with the same four settings as classfmTableix_LableName, but its value
' editor draws on this instance. Reading 编辑值 copies datasetname and modify_object.reportnode into
' FilterExpressionEditor's shared fields. Reading 指定报表 passes modify_object to
' ReportParametersEditor, so each editor finds its data when opened after the matching read.
Imports GlacialComponents.Controls
Imports System.Windows.Forms.Design
Imports System.Drawing.Design
Imports System.ComponentModel

Public Class classfmTableix_LableNameCS
    ''' <summary>
    ''' Must be set before 编辑值 or 指定报表 is read. The 編辑值 getter reads reportnode from it late-bound,
    ''' so the object needs that member at run time.
    ''' </summary>
    Public modify_object As Object '要修改属性的对象
    Public ob As Object
    Public datasetname As String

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
    <Category("B定义钻取参数"), TypeConverter(GetType(OptionConverter)), Browsable(True)>
Property 参数名 As String

        Get
            Return Me._参数名
        End Get
        Set(value As String)
            Me._参数名 = value
        End Set
    End Property
    <Editor(GetType(FilterExpressionEditor), GetType(UITypeEditor)), Category("B定义钻取参数"), Browsable(True)>
Property 编辑值 As String
        Get
            FilterExpressionEditor.datasetname = datasetname
            FilterExpressionEditor.treenode = modify_object.reportnode
            Return Me._编辑值
        End Get
        Set(value As String)
            Me._编辑值 = value
        End Set
    End Property

End Class
