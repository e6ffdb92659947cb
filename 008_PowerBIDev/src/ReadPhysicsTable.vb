''' <summary>
''' Holds a source data source and a table name under 来源数据库信息 in a PropertyGrid, both stored without
''' checks.
''' </summary>
Public Class ReadPhysicsTable
    Private _来源数据源 As String
    ''' <summary>
    ''' 来源数据源 text goes through OptionConverter in the grid, while 表名称 below is free text.
    ''' </summary>
    <System.ComponentModel.Category("来源数据库信息"), _
    System.ComponentModel.TypeConverterAttribute(GetType(OptionConverter))> Public Property 来源数据源() As String
        Get
            Return _来源数据源
        End Get
        Set(ByVal value As String)
            _来源数据源 = value
        End Set
    End Property
    Private _表名称 As String
    <System.ComponentModel.Category("来源数据库信息")> Public Property 表名称() As String
        Get
            Return _表名称
        End Get
        Set(ByVal value As String)
            _表名称 = value
        End Set
    End Property
End Class
