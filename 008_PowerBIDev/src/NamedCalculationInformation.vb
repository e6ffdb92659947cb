''' <summary>
''' Holds a named calculation's name, formula, source table and description for a PropertyGrid, with
''' each property passing straight through to its field.
''' </summary>
Public Class NamedCalculationInformation
    Private _名称 As String
    Private _公式 As String
    Private _来源表 As String
    Private _说明 As String
    <System.ComponentModel.Category("命名计算信息")> Public Property 名称() As String
        Get
            Return _名称
        End Get
        Set(ByVal value As String)
            _名称 = value
        End Set
    End Property
    ''' <summary>
    ''' 公式 and 来源表 are both read-only in the grid, so a user can rename or describe the calculation
    ''' there, but its formula and table change only through code.
    ''' </summary>
    <System.ComponentModel.Category("命名计算信息"), System.ComponentModel.ReadOnly(True)> Public Property 公式() As String
        Get
            Return _公式
        End Get
        Set(ByVal value As String)
            _公式 = value
        End Set
    End Property
    <System.ComponentModel.Category("命名计算信息"), System.ComponentModel.ReadOnly(True)> Public Property 来源表() As String
        Get
            Return _来源表
        End Get
        Set(ByVal value As String)
            _来源表 = value
        End Set
    End Property
    <System.ComponentModel.Category("命名计算信息")> Public Property 说明() As String
        Get
            Return _说明
        End Get
        Set(ByVal value As String)
            _说明 = value
        End Set
    End Property
End Class
