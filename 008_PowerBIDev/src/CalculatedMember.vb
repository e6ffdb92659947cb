''' <summary>
''' Describes one calculated member for editing in a PropertyGrid: seven properties under 计算成员, each
''' a plain pass-through to its own field. Editing behaviour comes only from attributes: a read-only
''' formula, a type converted by OptionConverter, and a non-empty behaviour edited in the
''' NotNullEditor dialog.
''' </summary>
Public Class CalculatedMember
    Private _成员名称 As String
    Private _英文名称 As String
    Private _说明 As String
    Private _公式 As String
    Private _类型 As String
    Private _是否显示 As Boolean
    Private _非空行为 As String
    <System.ComponentModel.Category("计算成员")> Public Property 成员名称() As String
        Get
            Return _成员名称
        End Get
        Set(ByVal value As String)
            _成员名称 = value
        End Set
    End Property
    <System.ComponentModel.Category("计算成员")> Public Property 英文名称() As String
        Get
            Return _英文名称
        End Get
        Set(ByVal value As String)
            _英文名称 = value
        End Set
    End Property
    <System.ComponentModel.Category("计算成员")> Public Property 说明() As String
        Get
            Return _说明
        End Get
        Set(ByVal value As String)
            _说明 = value
        End Set
    End Property
    ''' <summary>
    ''' Because the grid treats 公式 as read-only, it can be filled only by code calling the setter.
    ''' </summary>
    <System.ComponentModel.Category("计算成员"), System.ComponentModel.ReadOnly(True)> Public Property 公式() As String
        Get
            Return _公式
        End Get
        Set(ByVal value As String)
            _公式 = value
        End Set
    End Property
    <System.ComponentModel.Category("计算成员"), System.ComponentModel.TypeConverterAttribute(GetType(OptionConverter))> Public Property 类型() As String
        Get
            Return _类型
        End Get
        Set(ByVal value As String)
            _类型 = value
        End Set
    End Property
    ''' <summary>
    ''' 是否显示 is a Boolean, so a new instance starts as False and the grid shows a True/False choice.
    ''' </summary>
    <System.ComponentModel.Category("计算成员")> Public Property 是否显示() As Boolean
        Get
            Return _是否显示
        End Get
        Set(ByVal value As Boolean)
            _是否显示 = value
        End Set
    End Property
    ''' <summary>
    ''' NotNullEditor passes the current text into its dialog and stores the dialog's Result however
    ''' the dialog closes, so the value can change even when the user backs out.
    ''' </summary>
    <System.ComponentModel.Category("计算成员"), System.ComponentModel.Editor(GetType(NotNullEditor), GetType(System.Drawing.Design.UITypeEditor))> Public Property 非空行为() As String
        Get
            Return _非空行为
        End Get
        Set(ByVal value As String)
            _非空行为 = value
        End Set
    End Property
End Class
