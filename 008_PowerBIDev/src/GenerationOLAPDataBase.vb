' Carries three free-text values for a PropertyGrid under one Category. There is no ReadOnly flag,
' converter or check, so empty or Nothing values pass unchanged to whatever reads the object.
Imports System.ComponentModel

Public Class GenerationOLAPDataBase

    Dim _来源数据库名称 As String
    <Category("生成OLAP信息")> _
    Public Property 来源数据库名称 As String
        Get
            Return Me._来源数据库名称
        End Get
        Set(ByVal value As String)
            Me._来源数据库名称 = value
        End Set
    End Property

    Dim _目的数据库名称 As String
    <Category("生成OLAP信息")> _
    Public Property 目的数据库名称 As String
        Get
            Return Me._目的数据库名称
        End Get
        Set(ByVal value As String)
            Me._目的数据库名称 = value
        End Set
    End Property

    Dim _OLAP服务器名称 As String
    <Category("生成OLAP信息")> _
    Public Property OLAP服务器名称 As String
        Get
            Return Me._OLAP服务器名称
        End Get
        Set(ByVal value As String)
            Me._OLAP服务器名称 = value
        End Set
    End Property
End Class
