' Holds five string properties for a PropertyGrid under one Category. Two are read-only in the
' grid and one is converted through OptionConverter, while every setter accepts any value.
Imports System.ComponentModel

Public Class RoleLicense

    Dim _角色名称 As String
    <Category("角色信息")> _
    Public Property 角色名称() As String
        Get
            Return Me._角色名称
        End Get
        Set(ByVal value As String)
            Me._角色名称 = value
        End Set
    End Property

    Dim _说明 As String
    <Category("角色信息")> _
    Public Property 说明() As String
        Get
            Return Me._说明
        End Get
        Set(ByVal value As String)
            Me._说明 = value
        End Set
    End Property

    Dim _NT用户 As String
    ''' <summary>
    ''' NT用户 and 权限设置 are read-only only in the grid, so code must set them through their public
    ''' setters. The two list their attributes in different orders, but this changes nothing.
    ''' </summary>
    <[ReadOnly](True)> _
    <Category("角色信息")> _
    Public Property NT用户() As String
        Get
            Return Me._NT用户
        End Get
        Set(ByVal value As String)
            Me._NT用户 = value
        End Set
    End Property

    Dim _权限设置 As String
    <Category("角色信息")> _
    <[ReadOnly](True)> _
    Public Property 权限设置() As String
        Get
            Return Me._权限设置
        End Get
        Set(ByVal value As String)
            Me._权限设置 = value
        End Set
    End Property

    Dim _成员类型 As String
    <Category("角色信息")> _
    <TypeConverter(GetType(OptionConverter))> _
    Public Property 成员类型() As String
        Get
            Return Me._成员类型
        End Get
        Set(ByVal value As String)
            Me._成员类型 = value
        End Set
    End Property
End Class
