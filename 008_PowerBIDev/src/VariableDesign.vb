''' <summary>
''' Holds a variable's name, description, data type and default value for a PropertyGrid under 变量属性,
''' each stored without checks.
''' </summary>
Public Class VariableDesign
    Private _变量名称 As String
    Private _说明 As String
    Private _数据类型 As String
    Private _默认值 As String
    <System.ComponentModel.Category("变量属性")> Public Property 变量名称() As String
        Get
            Return _变量名称
        End Get
        Set(ByVal value As String)
            _变量名称 = value
        End Set
    End Property
    <System.ComponentModel.Category("变量属性")> Public Property 说明() As String
        Get
            Return _说明
        End Get
        Set(ByVal value As String)
            _说明 = value
        End Set
    End Property
    ''' <summary>
    ''' 数据类型 text goes through OptionConverter in the grid.
    ''' </summary>
    <System.ComponentModel.Category("变量属性"), System.ComponentModel.TypeConverterAttribute(GetType(OptionConverter))> Public Property 数据类型() As String
        Get
            Return _数据类型
        End Get
        Set(ByVal value As String)
            _数据类型 = value
        End Set
    End Property
    ''' <summary>
    ''' 默认值 is free text; nothing here checks it against 数据类型.
    ''' </summary>
    <System.ComponentModel.Category("变量属性")> Public Property 默认值() As String
        Get
            Return _默认值
        End Get
        Set(ByVal value As String)
            _默认值 = value
        End Set
    End Property
End Class
