' Holds three plain string properties grouped under one Category for a PropertyGrid. None is
' read-only or converted, so the user can type all three freely, and each is Nothing until set.
Imports System.ComponentModel

Public Class HierarchyInformation

    Dim _层次名称 As String
    <Category("层次结构信息")> _
    Public Property 层次名称() As String
        Get
            Return Me._层次名称
        End Get
        Set(ByVal value As String)
            Me._层次名称 = value
        End Set
    End Property

    Dim _英文名称 As String
    <Category("层次结构信息")> _
    Public Property 英文名称() As String
        Get
            Return Me._英文名称
        End Get
        Set(ByVal value As String)
            Me._英文名称 = value
        End Set
    End Property

    Dim _说明 As String
    <Category("层次结构信息")> _
    Public Property 说明() As String
        Get
            Return Me._说明
        End Get
        Set(ByVal value As String)
            Me._说明 = value
        End Set
    End Property
End Class
