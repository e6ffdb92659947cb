' Holds three string properties shown in a PropertyGrid under the category 文件夹. 信息 is marked
' read-only, so the grid displays it but does not let the user edit it.
Imports System.ComponentModel
Public Class AddFile
    Private _信息 As String
    Private _名称 As String
    Private _说明 As String
    <CategoryAttribute("文件夹")> _
    <ReadOnlyAttribute(True)> _
    Public Property 信息() As String
        Get
            Return _信息
        End Get
        Set(ByVal value As String)
            ' The setter still accepts values from code, because ReadOnlyAttribute only affects
            ' the grid.
            _信息 = value
        End Set
    End Property

    <CategoryAttribute("文件夹")> _
    Public Property 名称() As String
        Get
            Return _名称
        End Get
        Set(ByVal value As String)
            _名称 = value
        End Set
    End Property
    <CategoryAttribute("文件夹")> _
    Public Property 说明() As String
        Get
            Return _说明
        End Get
        Set(ByVal value As String)
            _说明 = value
        End Set
    End Property
End Class
