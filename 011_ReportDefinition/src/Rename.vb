' Holds 信息, 名称 and 说明 for a PropertyGrid under the category 重命名. Unlike in AddFile and AddReport,
' 信息 has no ReadOnlyAttribute here, so the grid lets the user edit it.
Imports System.ComponentModel
Public Class Rename

    Private _信息 As String
    Private _名称 As String
    Private _说明 As String
    <CategoryAttribute("重命名")> _
    Public Property 信息() As String
        Get
            Return _信息
        End Get
        Set(ByVal value As String)
            _信息 = value
        End Set
    End Property
    <CategoryAttribute("重命名")> _
    Public Property 名称() As String
        Get
            Return _名称
        End Get
        Set(ByVal value As String)
            _名称 = value
        End Set
    End Property
    <CategoryAttribute("重命名")> _
    Public Property 说明() As String
        Get
            Return _说明
        End Get
        Set(ByVal value As String)
            _说明 = value
        End Set
    End Property
End Class
