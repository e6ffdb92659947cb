' Holds the general properties shown in a property grid under the 常规 category: the table name,
' which the grid shows as read-only, and the dataset name, which the grid edits through
' OptionConverter.
Imports System.Windows.Forms.Design
Imports System.Drawing.Design
Imports System.ComponentModel
Public Class General
    Private _表名称 As String
    <Category("常规"), [ReadOnly](True)> _
    Public Property 表名称() As String
        Get
            Return _表名称
        End Get
        Set(ByVal Value As String)
            _表名称 = Value
        End Set
    End Property

    Private _数据集 As String
    <CategoryAttribute("常规")> _
    <TypeConverterAttribute(GetType(OptionConverter))> _
    Public Property 数据集() As String
        Get
            Return _数据集
        End Get

        Set(ByVal Value As String)
            _数据集 = Value
        End Set
    End Property
End Class
