' Presents four string values in a PropertyGrid under one Category, and each setter stores
' whatever it receives without checks.
Imports System.ComponentModel

Public Class OLAPDataBaseProperties

    Dim _OLAP数据库名称 As String
    <Category("OLAP数据库属性")> _
    Public Property OLAP数据库名称() As String
        Get
            Return Me._OLAP数据库名称
        End Get
        Set(ByVal value As String)
            Me._OLAP数据库名称 = value
        End Set
    End Property

    Dim _服务器名称 As String
    <Category("OLAP数据库属性")> _
    Public Property 服务器名称() As String
        Get
            Return Me._服务器名称
        End Get
        Set(ByVal value As String)
            Me._服务器名称 = value
        End Set
    End Property

    Dim _版本 As String
    <Category("OLAP数据库属性")> _
    <TypeConverter(GetType(OptionConverter))> _
    Public Property 版本() As String
        Get
            Return Me._版本
        End Get
        Set(ByVal value As String)
            Me._版本 = value
        End Set
    End Property

    Dim _说明 As String
    <Category("OLAP数据库属性")> _
    Public Property 说明() As String
        Get
            Return Me._说明
        End Get
        Set(ByVal value As String)
            Me._说明 = value
        End Set
    End Property
End Class
