' The gauge component of 011's report designer (rp_design), with GaugepanelGeneral1's categories
' and editors: rp_gaugepanel_Load fills its properties from the gauge list `ob` (readgaugepanel
' layout) and savegauge reads them back; the property getters hand `ob`, `modify_object` and the
' dataset to the editors' shared fields, as rp_chart does.
Imports System.ComponentModel
Imports System.Drawing.Design

''' <summary>
''' The control is a plain bordered box on the design surface. Its value lies in the properties the
''' PropertyGrid shows, grouped by the Category prefixes A, B, C-1 … C-6.
''' </summary>
Public Class rp_gauge
    Inherits UserControl

    ''' <summary>
    ''' ob and modify_object are handed to the editors only when a property getter runs. Until they
    ''' are assigned, the editors receive Nothing.
    ''' </summary>
    Public ob As List(Of Object)
    Public treenode As TreeNode
    Public modify_object As Object
    ' Colour lists 011 fills (Red, Yellow, Green, White); a selected item overrides the fill on save.
    Public scalefill As New ComboBox, scalefill2 As New ComboBox, scalefill3 As New ComboBox, pointfill As New ComboBox

    Public Sub New()
        BackColor = Color.White
        BorderStyle = Windows.Forms.BorderStyle.FixedSingle
        Size = New Size(150, 150)
    End Sub

    ''' <summary>The expression editors browse the report tree for the gauge's dataset.</summary>
    Private Function PrepareTipsEditor(value As String) As String
        ' The editors' fields are Shared, so they hold whichever gauge's property was read last.
        ' The PropertyGrid reads the value before it opens the editor, so this call points the
        ' fields at this gauge just in time. When modify_object is Nothing, treenode keeps its
        ' earlier value.
        If modify_object IsNot Nothing Then GaugepanelTipsEditor.treenode = modify_object.reportnode
        ' 数据集 is read at call time, so a dataset change takes effect the next time an editor
        ' opens.
        GaugepanelTipsEditor.datasetname = 数据集
        Return value
    End Function

    <Category("A仪表盘常规"), TypeConverter(GetType(OptionConverter))> Public Property 数据集 As String
    <Category("A仪表盘常规"), TypeConverter(GetType(OptionConverter))> Public Property 类型 As String
    Private _提示 As String
    <Category("A仪表盘常规"), Editor(GetType(GaugepanelTipsEditor), GetType(UITypeEditor))> Public Property 提示 As String
        Get
            Return PrepareTipsEditor(_提示)
        End Get
        Set(value As String)
            _提示 = value
        End Set
    End Property
    Private _筛选器 As String
    <Category("A仪表盘常规"), Editor(GetType(GaugepanelGeneralEditor), GetType(UITypeEditor))> Public Property 筛选器 As String
        Get
            ' The filter editor receives the whole ob list, not just the filter entries.
            GaugepanelGeneralEditor.ob = ob
            Return _筛选器
        End Get
        Set(value As String)
            _筛选器 = value
        End Set
    End Property
    ''' <summary>
    ''' "(集合)" is only the text the grid shows. The collection itself is edited through ob, which
    ''' the getter hands to Tableix_ParametersEditor.
    ''' </summary>
    Private _报表参数 As String = "(集合)"
    <Category("B仪表盘操作"), Editor(GetType(Tableix_ParametersEditor), GetType(UITypeEditor))> Public Property 报表参数 As String
        Get
            Tableix_ParametersEditor.ob = ob
            Return _报表参数
        End Get
        Set(value As String)
            _报表参数 = value
        End Set
    End Property

    Private _最小值, _最大值 As String
    <Category("C-1仪表面版(刻度)"), Editor(GetType(GaugepanelTipsEditor), GetType(UITypeEditor))> Public Property 最小值 As String
        Get
            Return PrepareTipsEditor(_最小值)
        End Get
        Set(value As String)
            _最小值 = value
        End Set
    End Property
    <Category("C-1仪表面版(刻度)"), Editor(GetType(GaugepanelTipsEditor), GetType(UITypeEditor))> Public Property 最大值 As String
        Get
            Return PrepareTipsEditor(_最大值)
        End Get
        Set(value As String)
            _最大值 = value
        End Set
    End Property

    ''' <summary>
    ''' 标签值 is plain text with no editor and no shared-field side effect.
    ''' </summary>
    <Category("C-2仪表面版(标签)")> Public Property 标签值 As String
    Private _定义标签 As String = "(集合)"
    <Category("C-2仪表面版(标签)"), Editor(GetType(Tableix_LableNameEditor), GetType(UITypeEditor))> Public Property 定义标签 As String
        Get
            ' The label editor needs both ob and modify_object, so both are set on each read.
            Tableix_LableNameEditor.ob = ob
            Tableix_LableNameEditor.modify_object = modify_object
            Return _定义标签
        End Get
        Set(value As String)
            _定义标签 = value
        End Set
    End Property

    ' Ranges: red runs up to 阀值_红, green from 阀值_绿, yellow between them.
    <Category("C-3仪表面版(范围-红)")> Public Property 名称_红 As String
    ''' <summary>
    ''' Only red and green carry a threshold. The yellow category below has no 阀值 property.
    ''' </summary>
    <Category("C-3仪表面版(范围-红)")> Public Property 阀值_红 As String
    <Category("C-3仪表面版(范围-红)"), TypeConverter(GetType(OptionConverter))> Public Property 填充_红 As String
    Private _编辑填充_红, _提示_红 As String
    ''' <summary>
    ''' The fill of a range can come from two properties: the option list 填充_红 or the expression
    ''' 编辑填充_红 edited here.
    ''' </summary>
    <Category("C-3仪表面版(范围-红)"), Editor(GetType(GaugepanelTipsEditor), GetType(UITypeEditor))> Public Property 编辑填充_红 As String
        Get
            Return PrepareTipsEditor(_编辑填充_红)
        End Get
        Set(value As String)
            _编辑填充_红 = value
        End Set
    End Property
    <Category("C-3仪表面版(范围-红)"), Editor(GetType(GaugepanelTipsEditor), GetType(UITypeEditor))> Public Property 提示_红 As String
        Get
            Return PrepareTipsEditor(_提示_红)
        End Get
        Set(value As String)
            _提示_红 = value
        End Set
    End Property

    <Category("C-4仪表面版(范围-黄)")> Public Property 名称_黄 As String
    <Category("C-4仪表面版(范围-黄)"), TypeConverter(GetType(OptionConverter))> Public Property 填充_黄 As String
    Private _编辑填充_黄, _提示_黄 As String
    <Category("C-4仪表面版(范围-黄)"), Editor(GetType(GaugepanelTipsEditor), GetType(UITypeEditor))> Public Property 编辑填充_黄 As String
        Get
            Return PrepareTipsEditor(_编辑填充_黄)
        End Get
        Set(value As String)
            _编辑填充_黄 = value
        End Set
    End Property
    <Category("C-4仪表面版(范围-黄)"), Editor(GetType(GaugepanelTipsEditor), GetType(UITypeEditor))> Public Property 提示_黄 As String
        Get
            Return PrepareTipsEditor(_提示_黄)
        End Get
        Set(value As String)
            _提示_黄 = value
        End Set
    End Property

    <Category("C-5仪表面版(范围-绿)")> Public Property 名称_绿 As String
    <Category("C-5仪表面版(范围-绿)")> Public Property 阀值_绿 As String
    <Category("C-5仪表面版(范围-绿)"), TypeConverter(GetType(OptionConverter))> Public Property 填充_绿 As String
    Private _编辑填充_绿, _提示_绿 As String
    <Category("C-5仪表面版(范围-绿)"), Editor(GetType(GaugepanelTipsEditor), GetType(UITypeEditor))> Public Property 编辑填充_绿 As String
        Get
            Return PrepareTipsEditor(_编辑填充_绿)
        End Get
        Set(value As String)
            _编辑填充_绿 = value
        End Set
    End Property
    <Category("C-5仪表面版(范围-绿)"), Editor(GetType(GaugepanelTipsEditor), GetType(UITypeEditor))> Public Property 提示_绿 As String
        Get
            Return PrepareTipsEditor(_提示_绿)
        End Get
        Set(value As String)
            _提示_绿 = value
        End Set
    End Property

    <Category("C-6仪表面版(指针)")> Public Property 指针名称 As String
    ''' <summary>
    ''' 填充 is the pointer's option-list fill. Its expression counterpart is not a separate property,
    ''' unlike the ranges.
    ''' </summary>
    <Category("C-6仪表面版(指针)"), TypeConverter(GetType(OptionConverter))> Public Property 填充 As String
    Private _值, _指针提示 As String
    <Category("C-6仪表面版(指针)"), Editor(GetType(GaugepanelTipsEditor), GetType(UITypeEditor))> Public Property 值 As String
        Get
            Return PrepareTipsEditor(_值)
        End Get
        Set(value As String)
            _值 = value
        End Set
    End Property
    <Category("C-6仪表面版(指针)"), Editor(GetType(GaugepanelTipsEditor), GetType(UITypeEditor))> Public Property 指针提示 As String
        Get
            Return PrepareTipsEditor(_指针提示)
        End Get
        Set(value As String)
            _指针提示 = value
        End Set
    End Property

    ''' <summary>Shows the kind and value on the design surface.</summary>
    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        ' The 值 getter goes through PrepareTipsEditor, so every repaint also points the shared
        ' editor fields at this gauge. For 类型 "指针盘" and 值 "=Fields!X.Value", two lines are drawn.
        ' When both are Nothing, only the line break is drawn.
        e.Graphics.DrawString(类型 & vbCrLf & 值, Font, Brushes.Black, 2, 2)
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then
            ' The four ComboBoxes are field instances that this class never adds to Controls, so
            ' the base Dispose would not reach them. They are disposed here instead.
            scalefill.Dispose() : scalefill2.Dispose() : scalefill3.Dispose() : pointfill.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
