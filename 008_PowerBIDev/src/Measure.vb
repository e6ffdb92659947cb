''' <summary>
''' Describes one measure for a PropertyGrid: six properties under 度量值, each stored verbatim in its
''' backing field with no validation.
''' </summary>
Public Class Measure
    Private _度量值名称 As String
    Private _英文名称 As String
    Private _说明 As String
    Private _类型 As String
    Private _是否默认 As Boolean
    Private _来源字段 As String
    <System.ComponentModel.Category("度量值")> Public Property 度量值名称() As String
        Get
            Return _度量值名称
        End Get
        Set(ByVal value As String)
            _度量值名称 = value
        End Set
    End Property
    <System.ComponentModel.Category("度量值")> Public Property 英文名称() As String
        Get
            Return _英文名称
        End Get
        Set(ByVal value As String)
            _英文名称 = value
        End Set
    End Property
    <System.ComponentModel.Category("度量值")> Public Property 说明() As String
        Get
            Return _说明
        End Get
        Set(ByVal value As String)
            _说明 = value
        End Set
    End Property
    ''' <summary>
    ''' 类型 text is converted by OptionConverter when shown and edited in the grid.
    ''' </summary>
    <System.ComponentModel.Category("度量值"), System.ComponentModel.TypeConverterAttribute(GetType(OptionConverter))> Public Property 类型() As String
        Get
            Return _类型
        End Get
        Set(ByVal value As String)
            _类型 = value
        End Set
    End Property
    ''' <summary>
    ''' 是否默认 is set per instance; nothing here limits how many measures are marked default.
    ''' </summary>
    <System.ComponentModel.Category("度量值")> Public Property 是否默认() As Boolean
        Get
            Return _是否默认
        End Get
        Set(ByVal value As Boolean)
            _是否默认 = value
        End Set
    End Property
    ''' <summary>
    ''' Read-only in the grid, so the source field can only be set from code.
    ''' </summary>
    <System.ComponentModel.Category("度量值"), System.ComponentModel.ReadOnly(True)> Public Property 来源字段() As String
        Get
            Return _来源字段
        End Get
        Set(ByVal value As String)
            _来源字段 = value
        End Set
    End Property
End Class
