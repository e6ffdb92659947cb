' Collects a server name, a read-roles flag and a database name for a PropertyGrid under one
' Category. The database name is converted through OptionConverter, and the Boolean starts False
' and appears as a True/False choice.
Imports System.ComponentModel

Public Class ReadOLAPDataBase

    Dim _OLAP服务器 As String
    <Category("OLAP数据库信息")> _
    Public Property OLAP服务器 As String
        Get
            Return Me._OLAP服务器
        End Get
        Set(ByVal value As String)
            Me._OLAP服务器 = value
        End Set
    End Property

    Dim _是否读取角色 As Boolean
    <Category("OLAP数据库信息")> _
    Public Property 是否读取角色 As Boolean
        Get
            Return Me._是否读取角色
        End Get
        Set(ByVal value As Boolean)
            Me._是否读取角色 = value
        End Set
    End Property

    Dim _OLAP数据库名称 As String
    <Category("OLAP数据库信息")> _
    <TypeConverter(GetType(OptionConverter))> _
    Public Property OLAP数据库名称() As String
        Get
            Return Me._OLAP数据库名称
        End Get
        Set(ByVal value As String)
            Me._OLAP数据库名称 = value
        End Set
    End Property
End Class
