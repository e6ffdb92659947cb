' Binds four data-source values to a PropertyGrid and gives 连接串 a modal editor, so the user builds
' that string instead of typing it. When the grid's button is pressed, OLAPDataSourceEditor gets a
' new string from BuildAdoConnectionClass, and the grid stores the returned value through the 连接串
' setter.
Imports System.ComponentModel

Public Class OLAPDataSourceDesign

    Dim _数据源名称 As String
    <Category("数据源属性")> _
    Public Property 数据源名称 As String
        Get
            Return Me._数据源名称
        End Get
        Set(ByVal value As String)
            Me._数据源名称 = value
        End Set
    End Property

    Dim _连接串 As String
    <Editor(GetType(OLAPDataSourceEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <Category("数据源属性")> _
    Public Property 连接串 As String
        Get
            Return Me._连接串
        End Get
        Set(ByVal value As String)
            Me._连接串 = value
        End Set
    End Property

    Dim _数据源类型 As String
    <Category("数据源属性")> _
    <TypeConverter(GetType(OptionConverter))> _
    Public Property 数据源类型 As String
        Get
            Return Me._数据源类型
        End Get
        Set(ByVal value As String)
            Me._数据源类型 = value
        End Set
    End Property

    Dim _说明 As String
    <Category("数据源属性")> _
    Public Property 说明 As String
        Get
            Return Me._说明
        End Get
        Set(ByVal value As String)
            Me._说明 = value
        End Set
    End Property
End Class

Public Class OLAPDataSourceEditor
    Inherits System.Drawing.Design.UITypeEditor
    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, _
                                      ByVal provider As System.IServiceProvider, _
                                      ByVal value As Object) As Object
        ' This throwaway instance only holds the builder's result, and the current value is not
        ' handed to the builder.
        Dim OLAPDataSourceDesign As New OLAPDataSourceDesign

        Dim builder As New BuildAdoConnectionClass
        OLAPDataSourceDesign.连接串 = builder.BuildAdoConnection("")
        ' Concatenating with an empty string turns Nothing into empty text. A null or empty result
        ' therefore falls through, and the original value comes back unchanged.
        If OLAPDataSourceDesign.连接串 & "" <> "" Then
            Return OLAPDataSourceDesign.连接串
        End If
        Return value
    End Function

    Public Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        ' Modal makes the grid show a button that opens the builder. The False returned below
        ' stops the grid from drawing a value preview.
        Return System.Drawing.Design.UITypeEditorEditStyle.Modal
    End Function

    Public Overrides Function GetPaintValueSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return False
    End Function
End Class
