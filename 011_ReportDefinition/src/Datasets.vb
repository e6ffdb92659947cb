' Describes one dataset in a PropertyGrid, grouped into the categories A查询, B字段 and C筛选器, whose
' letter prefixes make the grid's alphabetical category order follow that sequence. The 筛选器 row
' opens DatasetFilterEditor, which cannot reach this object directly. Instead, each read of the
' getter copies this object's three context fields into the editor's shared fields.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms.Design
Public Class Datasets

    ''' <summary>
    ''' DatasetsMe, DatasetsModify_object and DatasetsOb must be set before the grid reads 筛选器.
    ''' DatasetsOb is handed over as the same list, so the editor's change to its third element
    ''' shows up here too.
    ''' </summary>
    Public DatasetsMe As Object
    Public DatasetsModify_object As Object
    Public DatasetsOb As List(Of Object)
    Public SharedObjectValue As Object
    Private _名称 As String
    Private _数据源 As String
    Private _字段名称 As String
    Private _字段源 As String
    Private _筛选器 As String = "(集合)"
    <CategoryAttribute("A查询")> _
    Public Property 名称() As String
        Get
            Return _名称
        End Get
        Set(ByVal value As String)
            _名称 = value
        End Set
    End Property


    <CategoryAttribute("A查询")> _
    <TypeConverter(GetType(OptionConverter))> _
    Public Property 数据源() As String
        Get
            Return _数据源
        End Get
        Set(ByVal value As String)
            _数据源 = value
        End Set
    End Property


    <CategoryAttribute("B字段")> _
    Public Property 字段名称() As String
        Get
            Return _字段名称
        End Get
        Set(ByVal value As String)
            _字段名称 = value
        End Set
    End Property
    <CategoryAttribute("B字段")> _
    Public Property 字段源() As String
        Get
            Return _字段源
        End Get
        Set(ByVal value As String)
            _字段源 = value
        End Set
    End Property
    <CategoryAttribute("C筛选器")> _
    <EditorAttribute(GetType(DatasetFilterEditor), _
       GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property 筛选器() As String
        Get
            DatasetFilterEditor.modify_object1 = DatasetsModify_object
            DatasetFilterEditor.ob1 = DatasetsOb
            DatasetFilterEditor.Me1 = DatasetsMe
            Return _筛选器
        End Get
        Set(ByVal value As String)
            _筛选器 = value
        End Set
    End Property


End Class
