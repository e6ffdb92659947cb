''' <summary>
''' Holds four text settings for a CUBE as pass-through properties in one Category, so a
''' PropertyGrid groups them together; each getter returns its private field and each setter stores
''' the value as given.
''' </summary>
Public Class CUBEBasicInformation
    Private _CUBE名称 As String
    Private _英文名称 As String
    Private _来源视图 As String
    Private _CUBE说明 As String
    <System.ComponentModel.Category("CUBE基本信息")> Public Property CUBE名称() As String
        Get
            Return _CUBE名称
        End Get
        Set(ByVal value As String)
            _CUBE名称 = value
        End Set
    End Property
    <System.ComponentModel.Category("CUBE基本信息")> Public Property 英文名称() As String
        Get
            Return _英文名称
        End Get
        Set(ByVal value As String)
            _英文名称 = value
        End Set
    End Property
    ''' <summary>
    ''' ReadOnly(True) stops the grid from editing 来源视图, but code can still call the setter. Its
    ''' text is shown through OptionConverter.
    ''' </summary>
    <System.ComponentModel.Category("CUBE基本信息"), System.ComponentModel.TypeConverterAttribute(GetType(OptionConverter)), System.ComponentModel.ReadOnly(True)> Public Property 来源视图() As String
        Get
            Return _来源视图
        End Get
        Set(ByVal value As String)
            _来源视图 = value
        End Set
    End Property
    <System.ComponentModel.Category("CUBE基本信息")> Public Property CUBE说明() As String
        Get
            Return _CUBE说明
        End Get
        Set(ByVal value As String)
            _CUBE说明 = value
        End Set
    End Property

End Class
