' Holds the settings of one gauge panel as string and boolean properties shown in a PropertyGrid,
' grouped by the category attribute into general, action, scale, label, red/yellow/green range and
' pointer sections. Properties marked with OptionConverter get drop-down lists that
' OptionConverter picks by comparing each property's display name and category against fixed
' strings, so the names and category texts here must stay exactly in step with that converter. The
' other properties open UITypeEditor dialogs, and "(集合)" is the initial text of the
' collection-style ones.
Imports System.ComponentModel
Public Class GaugepanelGeneral1
    ''' <summary>
    ''' Starts read-only through ReadOnlyAttribute;
    ''' ReadOnlyPropertyGridProperties.SetPropertyReadOnly can switch that flag at run time by
    ''' property name.
    ''' </summary>
    <CategoryAttribute("A仪表盘常规"), [ReadOnly](True)> Public Property 名称 As String
    ''' <summary>
    ''' OptionConverter feeds this list from GlobalClass._仪表盘常规_数据集 because both the name and the
    ''' category "A仪表盘常规" match, and the list is exclusive, so only its entries can be chosen.
    ''' </summary>
    <CategoryAttribute("A仪表盘常规"), TypeConverter(GetType(OptionConverter))> Public Property 数据集 As String
    <CategoryAttribute("A仪表盘常规"), Editor(GetType(GaugepanelTipsEditor), GetType(System.Drawing.Design.UITypeEditor))> Public Property 提示 As String
    ''' <summary>
    ''' Gets GlobalClass._仪表盘常规_类型 as an exclusive list; a property named 类型 in the 筛选器 category
    ''' would get the filter types instead.
    ''' </summary>
    <CategoryAttribute("A仪表盘常规"), TypeConverter(GetType(OptionConverter))> Public Property 类型 As String
    ''' <summary>
    ''' Edited through GaugepanelGeneralEditor; "(集合)" is the text shown before any edit replaces
    ''' it.
    ''' </summary>
    <CategoryAttribute("A仪表盘常规"), Editor(GetType(GaugepanelGeneralEditor), GetType(System.Drawing.Design.UITypeEditor))> Public Property 筛选器 As String = "(集合)"

    <CategoryAttribute("B仪表盘操作")> Public Property 无 As Boolean
    <CategoryAttribute("B仪表盘操作")> Public Property 转到报表 As Boolean
    ''' <summary>
    ''' Browsable(True) is stated explicitly, which matches the default of being shown in the grid.
    ''' </summary>
    <CategoryAttribute("B仪表盘操作"), Browsable(True), Editor(GetType(ReportParametersEditor), GetType(System.Drawing.Design.UITypeEditor))> Public Property 指定报表 As String
    <CategoryAttribute("B仪表盘操作"), Editor(GetType(Tableix_ParametersEditor), GetType(System.Drawing.Design.UITypeEditor))> Public Property 报表参数 As String = "(集合)"

    <CategoryAttribute("C-1仪表面版(刻度)"), Editor(GetType(GaugepanelTipsEditor), GetType(System.Drawing.Design.UITypeEditor))> Public Property 最小值 As String
    <CategoryAttribute("C-1仪表面版(刻度)"), Editor(GetType(GaugepanelTipsEditor), GetType(System.Drawing.Design.UITypeEditor))> Public Property 最大值 As String
    'C-2仪表面版(标签)
    <CategoryAttribute("C-2仪表面版(标签)")> Public Property 标签值 As String
    <CategoryAttribute("C-2仪表面版(标签)"), Editor(GetType(Tableix_LableNameEditor), GetType(System.Drawing.Design.UITypeEditor))> Public Property 定义标签 As String = "(集合)"
    'C-3仪表面版(范围-红)
    <CategoryAttribute("C-3仪表面版(范围-红)")> Public Property 名称_红 As String
    <CategoryAttribute("C-3仪表面版(范围-红)"), Editor(GetType(GaugepanelTipsEditor), GetType(System.Drawing.Design.UITypeEditor))> Public Property 起始值_红 As String
    <CategoryAttribute("C-3仪表面版(范围-红)"), Editor(GetType(GaugepanelTipsEditor), GetType(System.Drawing.Design.UITypeEditor))> Public Property 终点值_红 As String
    ''' <summary>
    ''' OptionConverter matches both the name 填充_红 and this exact category to supply
    ''' GlobalClass._范围填充_红; the yellow and green fills follow the same pattern with their own
    ''' arrays.
    ''' </summary>
    <CategoryAttribute("C-3仪表面版(范围-红)"), TypeConverter(GetType(OptionConverter))> Public Property 填充_红 As String
    <CategoryAttribute("C-3仪表面版(范围-红)"), Editor(GetType(GaugepanelTipsEditor), GetType(System.Drawing.Design.UITypeEditor))> Public Property 编辑填充_红 As String
    <CategoryAttribute("C-3仪表面版(范围-红)"), Editor(GetType(GaugepanelTipsEditor), GetType(System.Drawing.Design.UITypeEditor))> Public Property 提示_红 As String
    'C-4仪表面版(范围-黄)
    <CategoryAttribute("C-4仪表面版(范围-黄)")> Public Property 名称_黄 As String
    <CategoryAttribute("C-4仪表面版(范围-黄)"), Editor(GetType(GaugepanelTipsEditor), GetType(System.Drawing.Design.UITypeEditor))> Public Property 起始值_黄 As String
    <CategoryAttribute("C-4仪表面版(范围-黄)"), Editor(GetType(GaugepanelTipsEditor), GetType(System.Drawing.Design.UITypeEditor))> Public Property 终点值_黄 As String
    Private _填充黄 As String
    ''' <summary>
    ''' Behaves like the neighbouring auto-properties, since the explicit backing field _填充黄 adds no
    ''' logic; its list comes from GlobalClass._范围填充_黄.
    ''' </summary>
    <CategoryAttribute("C-4仪表面版(范围-黄)"), TypeConverter(GetType(OptionConverter))> Public Property 填充_黄 As String
        Get
            Return _填充黄
        End Get
        Set(value As String)
            _填充黄 = value
        End Set
    End Property
    <CategoryAttribute("C-4仪表面版(范围-黄)"), Editor(GetType(GaugepanelTipsEditor), GetType(System.Drawing.Design.UITypeEditor))> Public Property 编辑填充_黄 As String
    <CategoryAttribute("C-4仪表面版(范围-黄)"), Editor(GetType(GaugepanelTipsEditor), GetType(System.Drawing.Design.UITypeEditor))> Public Property 提示_黄 As String
    'C-5仪表面版(范围-绿)
    <CategoryAttribute("C-5仪表面版(范围-绿)")> Public Property 名称_绿 As String
    <CategoryAttribute("C-5仪表面版(范围-绿)"), Editor(GetType(GaugepanelTipsEditor), GetType(System.Drawing.Design.UITypeEditor))> Public Property 起始值_绿 As String
    <CategoryAttribute("C-5仪表面版(范围-绿)"), Editor(GetType(GaugepanelTipsEditor), GetType(System.Drawing.Design.UITypeEditor))> Public Property 终点值_绿 As String
    <CategoryAttribute("C-5仪表面版(范围-绿)"), TypeConverter(GetType(OptionConverter))> Public Property 填充_绿 As String
    <CategoryAttribute("C-5仪表面版(范围-绿)"), Editor(GetType(GaugepanelTipsEditor), GetType(System.Drawing.Design.UITypeEditor))> Public Property 编辑填充_绿 As String
    <CategoryAttribute("C-5仪表面版(范围-绿)"), Editor(GetType(GaugepanelTipsEditor), GetType(System.Drawing.Design.UITypeEditor))> Public Property 提示_绿 As String
    'C-6仪表面版(指针)
    <CategoryAttribute("C-6仪表面版(指针)")> Public Property 指针名称 As String
    ''' <summary>
    ''' Though named 值, it uses an editor rather than OptionConverter, so none of the converter's 值
    ''' branches applies to it.
    ''' </summary>
    <CategoryAttribute("C-6仪表面版(指针)"), Editor(GetType(GaugepanelTipsEditor), GetType(System.Drawing.Design.UITypeEditor))> Public Property 值 As String
    ''' <summary>
    ''' The name 填充 together with the category "C-6仪表面版(指针)" selects GlobalClass._指针填充 as the
    ''' pointer fill list.
    ''' </summary>
    <CategoryAttribute("C-6仪表面版(指针)"), TypeConverter(GetType(OptionConverter))> Public Property 填充 As String
    <CategoryAttribute("C-6仪表面版(指针)"), Editor(GetType(GaugepanelTipsEditor), GetType(System.Drawing.Design.UITypeEditor))> Public Property 指针提示 As String

End Class
