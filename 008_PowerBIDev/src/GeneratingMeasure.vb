''' <summary>
''' Collects the choices used to generate measures or calculated members from one source field: a
''' read-only field name, two names, seven Boolean flags and a time basis, all in one PropertyGrid
''' category. Setters do no validation and do not affect each other, so any mix of flags can be set.
''' Every flag starts as False.
''' </summary>
Public Class GeneratingMeasure
    Private _来源字段 As String
    Private _度量值名称 As String
    Private _英文名称 As String
    Private _汇总 As Boolean
    Private _期初期末余额 As Boolean
    Private _最大最小值 As Boolean

    Private _计数 As Boolean
    Private _唯一计数 As Boolean


    Private _本年累计 As Boolean
    Private _同比环比 As Boolean
    Private _时间基于 As String
    ''' <summary>
    ''' Shown read-only in the grid, so the source field can only be set from code.
    ''' </summary>
    <System.ComponentModel.Category("生成度量值/计算成员"), System.ComponentModel.ReadOnly(True)> Public Property 来源字段() As String
        Get
            Return _来源字段
        End Get
        Set(ByVal value As String)
            _来源字段 = value
        End Set
    End Property
    <System.ComponentModel.Category("生成度量值/计算成员")> Public Property 度量值名称() As String
        Get
            Return _度量值名称
        End Get
        Set(ByVal value As String)
            _度量值名称 = value
        End Set
    End Property
    <System.ComponentModel.Category("生成度量值/计算成员")> Public Property 英文名称() As String
        Get
            Return _英文名称
        End Get
        Set(ByVal value As String)
            _英文名称 = value
        End Set
    End Property

    ''' <summary>
    ''' ReadOnly(False) is the default, so these flags are editable just as if the attribute were
    ''' absent. It is written out on the five flags from 汇总 to 唯一计数.
    ''' </summary>
    <System.ComponentModel.Category("生成度量值/计算成员"), ComponentModel.ReadOnly(False)> Public Property 汇总() As Boolean
        Get
            Return _汇总
        End Get
        Set(ByVal value As Boolean)
            _汇总 = value
        End Set
    End Property
    <System.ComponentModel.Category("生成度量值/计算成员"), ComponentModel.ReadOnly(False)> Public Property 期初期末余额() As Boolean
        Get
            Return _期初期末余额
        End Get
        Set(ByVal value As Boolean)
            _期初期末余额 = value
        End Set
    End Property
    <System.ComponentModel.Category("生成度量值/计算成员"), ComponentModel.ReadOnly(False)> Public Property 最大最小值() As Boolean
        Get
            Return _最大最小值
        End Get
        Set(ByVal value As Boolean)
            _最大最小值 = value
        End Set
    End Property
    <ComponentModel.Category("生成度量值/计算成员"), ComponentModel.ReadOnly(False)> Public Property 计数() As Boolean
        Get
            Return _计数
        End Get
        Set(ByVal value As Boolean)
            _计数 = value
        End Set
    End Property
    <ComponentModel.Category("生成度量值/计算成员"), ComponentModel.ReadOnly(False)> Public Property 唯一计数() As Boolean
        Get
            Return _唯一计数
        End Get
        Set(ByVal value As Boolean)
            _唯一计数 = value
        End Set
    End Property
    ''' <summary>
    ''' 本年累计 and 同比环比 omit the ReadOnly attribute but are editable in the same way as the flags
    ''' above.
    ''' </summary>
    <System.ComponentModel.Category("生成度量值/计算成员")> Public Property 本年累计() As Boolean
        Get
            Return _本年累计
        End Get
        Set(ByVal value As Boolean)
            _本年累计 = value
        End Set
    End Property
    <System.ComponentModel.Category("生成度量值/计算成员")> Public Property 同比环比() As Boolean
        Get
            Return _同比环比
        End Get
        Set(ByVal value As Boolean)
            _同比环比 = value
        End Set
    End Property
    ''' <summary>
    ''' 时间基于 is plain text converted by OptionConverter in the grid. Nothing here ties it to the
    ''' flags, so it keeps its value whether or not any flag is set.
    ''' </summary>
    <System.ComponentModel.Category("生成度量值/计算成员"), System.ComponentModel.TypeConverterAttribute(GetType(OptionConverter))> Public Property 时间基于() As String
        Get
            Return _时间基于
        End Get
        Set(ByVal value As String)
            _时间基于 = value
        End Set
    End Property
End Class
