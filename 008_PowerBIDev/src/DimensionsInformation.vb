''' <summary>
''' Carries the basic settings of one dimension for a PropertyGrid under 维度基本信息. Every property just
''' stores and returns its private field with no checks, so empty or Nothing values pass through
''' unchanged.
''' </summary>
Public Class DimensionsInformation
    Private _维度名称 As String
    Private _维度英文名称 As String
    Private _维度类型 As String
    Private _来源视图 As String
    Private _维度说明 As String
    <System.ComponentModel.Category("维度基本信息")> Public Property 维度名称() As String
        Get
            Return _维度名称
        End Get
        Set(ByVal value As String)
            _维度名称 = value
        End Set
    End Property
    <System.ComponentModel.Category("维度基本信息")> Public Property 维度英文名称() As String
        Get
            Return _维度英文名称
        End Get
        Set(ByVal value As String)
            _维度英文名称 = value
        End Set
    End Property
    ''' <summary>
    ''' 维度类型 is editable, and its text is converted by OptionConverter when shown and edited in the
    ''' grid.
    ''' </summary>
    <System.ComponentModel.Category("维度基本信息"), System.ComponentModel.TypeConverterAttribute(GetType(OptionConverter))> Public Property 维度类型() As String
        Get
            Return _维度类型
        End Get
        Set(ByVal value As String)
            _维度类型 = value
        End Set
    End Property
    ''' <summary>
    ''' 来源视图 is read-only in the grid, so only code can change it, though it is still shown through
    ''' OptionConverter.
    ''' </summary>
    <System.ComponentModel.Category("维度基本信息"), System.ComponentModel.TypeConverterAttribute(GetType(OptionConverter)), System.ComponentModel.ReadOnly(True)> Public Property 来源视图() As String
        Get
            Return _来源视图
        End Get
        Set(ByVal value As String)
            _来源视图 = value
        End Set
    End Property
    <System.ComponentModel.Category("维度基本信息")> Public Property 维度说明() As String
        Get
            Return _维度说明
        End Get
        Set(ByVal value As String)
            _维度说明 = value
        End Set
    End Property
End Class
