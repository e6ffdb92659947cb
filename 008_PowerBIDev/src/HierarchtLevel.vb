' Exposes four string values to a PropertyGrid under one shared Category, each with a plain
' get/set and no checks.
Imports System.ComponentModel

Public Class HierarchtLevel

    Dim _级别名称 As String
    <Category("层次结构级别信息")> _
    Public Property 级别名称() As String
        Get
            Return Me._级别名称
        End Get
        Set(ByVal value As String)
            Me._级别名称 = value
        End Set
    End Property

    Dim _英文名称 As String
    <Category("层次结构级别信息")> _
    Public Property 英文名称() As String
        Get
            Return Me._英文名称
        End Get
        Set(ByVal value As String)
            Me._英文名称 = value
        End Set
    End Property

    Dim _说明 As String
    <Category("层次结构级别信息")> _
    Public Property 说明() As String
        Get
            Return Me._说明
        End Get
        Set(ByVal value As String)
            Me._说明 = value
        End Set
    End Property

    Dim _来源属性 As String
    ''' <summary>
    ''' 来源属性 is ReadOnly, so the grid shows it but will not edit it; only code calling the public
    ''' setter can change it.
    ''' </summary>
    <[ReadOnly](True)> _
    <Category("层次结构级别信息")> _
    Public Property 来源属性() As String
        Get
            Return Me._来源属性
        End Get
        Set(ByVal value As String)
            Me._来源属性 = value
        End Set
    End Property
End Class
