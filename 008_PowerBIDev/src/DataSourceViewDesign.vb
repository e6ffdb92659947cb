''' <summary>
''' Holds the name, source view and description of a data source view as three pass-through
''' properties grouped under 数据源视图信息 in a PropertyGrid.
''' </summary>
Public Class DataSourceViewDesign
    Private _数据源视图名称 As String
    Private _来源视图 As String
    Private _数据源说明 As String
    <System.ComponentModel.Category("数据源视图信息")> Public Property 数据源视图名称() As String
        Get
            Return _数据源视图名称
        End Get
        Set(ByVal value As String)
            _数据源视图名称 = value
        End Set
    End Property
    ''' <summary>
    ''' Unlike 来源视图 on the CUBE and dimension classes, this one is editable in the grid; its text
    ''' passes through OptionConverter.
    ''' </summary>
    <System.ComponentModel.Category("数据源视图信息"), System.ComponentModel.TypeConverterAttribute(GetType(OptionConverter))> Public Property 来源视图() As String
        Get
            Return _来源视图
        End Get
        Set(ByVal value As String)
            _来源视图 = value
        End Set
    End Property
    <System.ComponentModel.Category("数据源视图信息")> Public Property 数据源说明() As String
        Get
            Return _数据源说明
        End Get
        Set(ByVal value As String)
            _数据源说明 = value
        End Set
    End Property
End Class
