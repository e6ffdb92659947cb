''' <summary>
''' Describes one SQL task for a PropertyGrid under 任务属性: eight text properties and one Boolean.
''' Several text properties are converted by OptionConverter, and 来源地址 opens SQLTaskEditor, a file
''' picker for .sql files. Setters store values without checks and do not depend on each other.
''' </summary>
Public Class SQLTaskDesign
    Private _任务名称 As String
    Private _说明 As String
    Private _任务类型 As String
    Private _SQL来源 As String
    <System.ComponentModel.Category("任务属性")> Public Property 任务名称() As String
        Get
            Return _任务名称
        End Get
        Set(ByVal value As String)
            _任务名称 = value
        End Set
    End Property
    <System.ComponentModel.Category("任务属性")> Public Property 说明() As String
        Get
            Return _说明
        End Get
        Set(ByVal value As String)
            _说明 = value
        End Set
    End Property
    <System.ComponentModel.Category("任务属性"), System.ComponentModel.TypeConverterAttribute(GetType(OptionConverter))> Public Property 任务类型() As String
        Get
            Return _任务类型
        End Get
        Set(ByVal value As String)
            _任务类型 = value
        End Set
    End Property
    ''' <summary>
    ''' SQL来源 is read-only in the grid but still shown through OptionConverter; only code can change
    ''' it.
    ''' </summary>
    <System.ComponentModel.Category("任务属性"), System.ComponentModel.ReadOnly(True), System.ComponentModel.TypeConverterAttribute(GetType(OptionConverter))> Public Property SQL来源() As String
        Get
            Return _SQL来源
        End Get
        Set(ByVal value As String)
            _SQL来源 = value
        End Set
    End Property
    Private _来源地址 As String
    ''' <summary>
    ''' Browsable(True) is the default and only restates that the grid shows this property.
    ''' SQLTaskEditor returns the chosen full path, or the old value if its dialog is cancelled.
    ''' </summary>
    <System.ComponentModel.Editor(GetType(SQLTaskEditor), GetType(System.Drawing.Design.UITypeEditor)), System.ComponentModel.Browsable(True), System.ComponentModel.Category("任务属性")> Public Property 来源地址() As String
        Get
            Return _来源地址
        End Get
        Set(ByVal value As String)
            _来源地址 = value
        End Set
    End Property
    Private _数据源 As String
    ''' <summary>
    ''' 数据源, 目的 and 目的表 are editable text converted by OptionConverter; nothing here relates their
    ''' values to each other.
    ''' </summary>
    <System.ComponentModel.Category("任务属性"), System.ComponentModel.Browsable(True), System.ComponentModel.TypeConverterAttribute(GetType(OptionConverter))> Public Property 数据源() As String
        Get
            Return _数据源
        End Get
        Set(ByVal value As String)
            _数据源 = value
        End Set
    End Property
    Private _目的 As String
    <System.ComponentModel.Category("任务属性"), System.ComponentModel.Browsable(True), System.ComponentModel.TypeConverterAttribute(GetType(OptionConverter))> Public Property 目的() As String
        Get
            Return _目的
        End Get
        Set(ByVal value As String)
            _目的 = value
        End Set
    End Property
    Private _目的表 As String
    <System.ComponentModel.Category("任务属性"), System.ComponentModel.Browsable(True), System.ComponentModel.TypeConverterAttribute(GetType(OptionConverter))> Public Property 目的表() As String
        Get
            Return _目的表
        End Get
        Set(ByVal value As String)
            _目的表 = value
        End Set
    End Property
    Private _数据流任务之后 As Boolean
    ''' <summary>
    ''' A Boolean, so it starts as False until set.
    ''' </summary>
    <System.ComponentModel.Category("任务属性"), System.ComponentModel.Browsable(True)> Public Property 数据流任务之后() As Boolean
        Get
            Return _数据流任务之后
        End Get
        Set(ByVal value As Boolean)
            _数据流任务之后 = value
        End Set
    End Property

End Class
