' The table component of 011's report designer (rp_design), loaded by rp_tablix_load and saved by
' savetablixdesign, with 013's region editors: `object1` is the table list (readtablix layout), the
' property getters hand it and `modify_object` to the editors' shared fields; the editors write
' their results back into object1 and the report.
Imports System.ComponentModel
Imports System.Drawing.Design

Public Class rp_tablix
    Inherits UserControl

    Public modify_object As Object
    Public treenode As TreeNode
    Public object1 As New List(Of Object)

    Public Sub New()
        BackColor = Color.White
        BorderStyle = Windows.Forms.BorderStyle.FixedSingle
        Size = New Size(200, 60)
    End Sub

    Private _数据集 As String
    <Category("表属性"), TypeConverter(GetType(OptionConverter))> Public Property 数据集 As String
        Get
            Return _数据集
        End Get
        Set(value As String)
            _数据集 = value
            If object1.Count > 0 Then object1(0).item(2) = value
        End Set
    End Property

    ' Each region shows "(集合)"; its content is edited in the region's editor.
    Private _筛选器, _详细区域, _数值标题区域, _行组标题区域, _行组区域, _列组区域 As String
    <Category("表属性"), Editor(GetType(FilterEditor), GetType(UITypeEditor))> Public Property 筛选器 As String
        Get
            FilterEditor.ob = object1
            FilterEditor.modify_object = modify_object
            Return If(_筛选器, "(集合)")
        End Get
        Set(value As String)
            _筛选器 = value
        End Set
    End Property
    <Category("表属性"), Editor(GetType(DetailsRegionEditor), GetType(UITypeEditor))> Public Property 详细区域 As String
        Get
            DetailsRegionEditor.ob = object1
            DetailsRegionEditor.modify_object = modify_object
            DetailsRegionEditor.reportnode = treenode
            Return If(_详细区域, "(集合)")
        End Get
        Set(value As String)
            _详细区域 = value
        End Set
    End Property
    <Category("表属性"), Editor(GetType(detailLableRegion), GetType(UITypeEditor))> Public Property 数值标题区域 As String
        Get
            detailLableRegion.ob = object1
            detailLableRegion.modify_object = modify_object
            Return If(_数值标题区域, "(集合)")
        End Get
        Set(value As String)
            _数值标题区域 = value
        End Set
    End Property
    <Category("表属性"), Editor(GetType(RowLableRegion), GetType(UITypeEditor))> Public Property 行组标题区域 As String
        Get
            RowLableRegion.ob = object1
            RowLableRegion.modify_object = modify_object
            Return If(_行组标题区域, "(集合)")
        End Get
        Set(value As String)
            _行组标题区域 = value
        End Set
    End Property
    <Category("表属性"), Editor(GetType(RowRegionEditor), GetType(UITypeEditor))> Public Property 行组区域 As String
        Get
            RowRegionEditor.ob = object1
            RowRegionEditor.modify_object = modify_object
            Return If(_行组区域, "(集合)")
        End Get
        Set(value As String)
            _行组区域 = value
        End Set
    End Property
    <Category("表属性"), Editor(GetType(ColumnRegionEditor), GetType(UITypeEditor))> Public Property 列组区域 As String
        Get
            ColumnRegionEditor.ob = object1
            ColumnRegionEditor.modify_object = modify_object
            Return If(_列组区域, "(集合)")
        End Get
        Set(value As String)
            _列组区域 = value
        End Set
    End Property

    ''' <summary>Shows the table's name and dataset on the design surface.</summary>
    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        e.Graphics.DrawString(Name & " (" & 数据集 & ")", Font, Brushes.Black, 2, 2)
    End Sub
End Class
