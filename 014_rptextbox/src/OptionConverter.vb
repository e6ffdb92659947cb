' Supplies property-grid dropdown lists, choosing behaviour from each property's display name and
' category as read from the descriptor context. GetStandardValuesSupported turns the dropdown on,
' GetStandardValuesExclusive decides whether typing outside the list is allowed, and
' GetStandardValues hands back the matching shared list held on GlobalClass. The lists are read
' from GlobalClass on every call, so code that replaces one of those fields changes what the next
' dropdown shows.
Imports System.ComponentModel
''' <summary>
''' Deriving from StringConverter keeps the edited value a plain string while the grid adds the
''' list; context and its PropertyDescriptor must be non-null, because every method dereferences
''' them.
''' </summary>
Public Class OptionConverter
    Inherits StringConverter

    '是否显示下拉菜单
    Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        ' Returning True for any context makes the grid ask GetStandardValues for every property
        ' tied to this converter, including properties that GetStandardValues does not recognise.
        Return True
    End Function

    ''' <summary>
    ''' False lets the user type a value that is not in the list, and True restricts input to the
    ''' listed values. Free text is allowed for filter expressions, parameter-property values and
    ''' parameter names, and any other display-name and category pair falls through to True.
    ''' </summary>
    Public Overrides Function GetStandardValuesExclusive(
            ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        If context.PropertyDescriptor.DisplayName = "表达式" And context.PropertyDescriptor.Category = "筛选器" Then
            Return False
        ElseIf context.PropertyDescriptor.DisplayName = "值" And context.PropertyDescriptor.Category = "参数属性" Then
            Return False
        ElseIf context.PropertyDescriptor.DisplayName = "参数名" Then
            Return False
        Else
            Return True
        End If
    End Function

    '是下拉框么？
    Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
        ' Branches are tried top to bottom and the first display-name and category match wins. The
        ' category is what separates same-named properties: for example, 类型 under A仪表盘常规, 筛选器 and
        ' B筛选器 each gets a different GlobalClass list.
        If context.PropertyDescriptor.DisplayName = "类型" And context.PropertyDescriptor.Category = "A仪表盘常规" Then
            Return New StandardValuesCollection(GlobalClass._仪表盘常规_类型)
        ElseIf context.PropertyDescriptor.DisplayName = "数据集" And context.PropertyDescriptor.Category = "A仪表盘常规" Then
            Return New StandardValuesCollection(GlobalClass._仪表盘常规_数据集)
        ElseIf context.PropertyDescriptor.DisplayName = "表达式" And context.PropertyDescriptor.Category = "筛选器" Then
            Return New StandardValuesCollection(GlobalClass._筛选器_表达式)
        ElseIf context.PropertyDescriptor.DisplayName = "类型" And context.PropertyDescriptor.Category = "筛选器" Then
            Return New StandardValuesCollection(GlobalClass._筛选器_类型)
        ElseIf context.PropertyDescriptor.DisplayName = "运算符" And context.PropertyDescriptor.Category = "筛选器" Then
            Return New StandardValuesCollection(GlobalClass._筛选器_运算符)
        ElseIf context.PropertyDescriptor.DisplayName = "表达式" And context.PropertyDescriptor.Category = "B筛选器" Then
            Return New StandardValuesCollection(GlobalClass._图表设置筛选器_表达式)
        ElseIf context.PropertyDescriptor.DisplayName = "类型" And context.PropertyDescriptor.Category = "B筛选器" Then
            Return New StandardValuesCollection(GlobalClass._图表设置筛选器_类型)
        ElseIf context.PropertyDescriptor.DisplayName = "运算符" And context.PropertyDescriptor.Category = "B筛选器" Then
            Return New StandardValuesCollection(GlobalClass._图表设置筛选器_运算符)
        ElseIf context.PropertyDescriptor.DisplayName = "值" And context.PropertyDescriptor.Category = "参数属性" Then
            Return New StandardValuesCollection(GlobalClass._参数属性_值)
        ElseIf context.PropertyDescriptor.DisplayName = "值" And context.PropertyDescriptor.Category = "B定义钻取参数" Then
            Return New StandardValuesCollection(GlobalClass._定义标签_值)
        ElseIf context.PropertyDescriptor.DisplayName = "填充_红" And context.PropertyDescriptor.Category = "C-3仪表面版(范围-红)" Then
            Return New StandardValuesCollection(GlobalClass._范围填充_红)
        ElseIf context.PropertyDescriptor.DisplayName = "填充_黄" And context.PropertyDescriptor.Category = "C-4仪表面版(范围-黄)" Then
            Return New StandardValuesCollection(GlobalClass._范围填充_黄)
        ElseIf context.PropertyDescriptor.DisplayName = "填充_绿" And context.PropertyDescriptor.Category = "C-5仪表面版(范围-绿)" Then
            Return New StandardValuesCollection(GlobalClass._范围填充_绿)
        ElseIf context.PropertyDescriptor.DisplayName = "填充" And context.PropertyDescriptor.Category = "C-6仪表面版(指针)" Then
            Return New StandardValuesCollection(GlobalClass._指针填充)
        ElseIf context.PropertyDescriptor.DisplayName = "A数据集" And context.PropertyDescriptor.Category = "A图表常规" Then
            Return New StandardValuesCollection(GlobalClass._图表设置_A数据集)
        ElseIf context.PropertyDescriptor.DisplayName = "方向" And context.PropertyDescriptor.Category = "A图表类别组" Then
            Return New StandardValuesCollection(GlobalClass._图表设置_C列表组_方向)
        ElseIf context.PropertyDescriptor.DisplayName = "D方向" And context.PropertyDescriptor.Category = "D图表列表组" Then
            Return New StandardValuesCollection(GlobalClass._图表设置_D列表组_方向)
        ElseIf context.PropertyDescriptor.DisplayName = "值" And context.PropertyDescriptor.Category = "B钻取" Then
            Return New StandardValuesCollection(GlobalClass._图表值区域_值)
        ElseIf context.PropertyDescriptor.DisplayName = "数据集" And context.PropertyDescriptor.Category = "表属性" Then
            Return New StandardValuesCollection(GlobalClass._常规_数据集)
        ElseIf context.PropertyDescriptor.DisplayName = "排序内容" And context.PropertyDescriptor.Category = "B交互式排序" Then
            Return New StandardValuesCollection(GlobalClass._交互式排序_排序内容)
        ElseIf context.PropertyDescriptor.DisplayName = "方向" And context.PropertyDescriptor.Category = "分组信息" Then
            Return New StandardValuesCollection(GlobalClass._分组信息_方向)
        ElseIf context.PropertyDescriptor.DisplayName = "可见性" And context.PropertyDescriptor.Category = "分组信息" Then
            Return New StandardValuesCollection(GlobalClass._分组信息_可见性)
        ElseIf context.PropertyDescriptor.DisplayName = "报表项切换显示" And context.PropertyDescriptor.Category = "分组信息" Then
            Return New StandardValuesCollection(GlobalClass._分组信息_报表项切换显示)
        ElseIf context.PropertyDescriptor.DisplayName = "值" And context.PropertyDescriptor.Category = "C操作" Then
            Return New StandardValuesCollection(GlobalClass._定义标签_值)
        ElseIf context.PropertyDescriptor.DisplayName = "参数名" Then
            Return New StandardValuesCollection(GlobalClass._参数)
        End If

    End Function
End Class
