' Supplies PropertyGrid drop-down lists for the string properties that use this converter,
' choosing each list from a GlobalClass array by the property's display name and category. The
' lists are pick-only except for filter expressions, parameter values and any property named 参数名,
' which also accept typed text. Because every lookup compares fixed strings, a property that is
' renamed or moved to another category loses its list.
Imports System.ComponentModel
Public Class OptionConverter
    Inherits StringConverter


    ' 将可选值提供到列表中
    Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function

    ' 使得不能键入，只能从列表中选择
    Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
        ' And does not short-circuit, so both comparisons always run; the branch order does not
        ' matter here because each pairs a different name and category.
        If (context.PropertyDescriptor.DisplayName = "表达式" And context.PropertyDescriptor.Category = "筛选器") Then
            Return False
        ElseIf (context.PropertyDescriptor.DisplayName = "值" And context.PropertyDescriptor.Category = "参数属性") Then
            Return False
        ElseIf (context.PropertyDescriptor.DisplayName = "参数名") Then
            Return False
        End If

        Return True
    End Function

    ' 将可选值定义到列表中
    Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection

        ' Each branch wraps the current GlobalClass array, so the list shown is whatever that
        ' array holds when the grid asks; for example, an array of three dataset names gives a
        ' three-item drop-down.
        If (context.PropertyDescriptor.DisplayName = "类型" And context.PropertyDescriptor.Category = "A仪表盘常规") Then
            Return New TypeConverter.StandardValuesCollection(GlobalClass._仪表盘常规_类型)

        ElseIf (context.PropertyDescriptor.DisplayName = "数据集" And context.PropertyDescriptor.Category = "A仪表盘常规") Then
            Return New TypeConverter.StandardValuesCollection(GlobalClass._仪表盘常规_数据集)

        ElseIf (context.PropertyDescriptor.DisplayName = "表达式" And context.PropertyDescriptor.Category = "筛选器") Then
            Return New TypeConverter.StandardValuesCollection(GlobalClass._筛选器_表达式)
        ElseIf (context.PropertyDescriptor.DisplayName = "类型" And context.PropertyDescriptor.Category = "筛选器") Then
            Return New TypeConverter.StandardValuesCollection(GlobalClass._筛选器_类型)
        ElseIf (context.PropertyDescriptor.DisplayName = "运算符" And context.PropertyDescriptor.Category = "筛选器") Then
            Return New TypeConverter.StandardValuesCollection(GlobalClass._筛选器_运算符)
        ElseIf (context.PropertyDescriptor.DisplayName = "值" And context.PropertyDescriptor.Category = "参数属性") Then
            Return New TypeConverter.StandardValuesCollection(GlobalClass._参数属性_值)
        ElseIf (context.PropertyDescriptor.DisplayName = "值" And context.PropertyDescriptor.Category = "B定义标签") Then
            Return New TypeConverter.StandardValuesCollection(GlobalClass._定义标签_值)

        ElseIf (context.PropertyDescriptor.DisplayName = "填充_红" And context.PropertyDescriptor.Category = "C-3仪表面版(范围-红)") Then
            Return New TypeConverter.StandardValuesCollection(GlobalClass._范围填充_红)
        ElseIf (context.PropertyDescriptor.DisplayName = "填充_黄" And context.PropertyDescriptor.Category = "C-4仪表面版(范围-黄)") Then
            Return New TypeConverter.StandardValuesCollection(GlobalClass._范围填充_黄)
        ElseIf (context.PropertyDescriptor.DisplayName = "填充_绿" And context.PropertyDescriptor.Category = "C-5仪表面版(范围-绿)") Then
            Return New TypeConverter.StandardValuesCollection(GlobalClass._范围填充_绿)
        ElseIf (context.PropertyDescriptor.DisplayName = "填充" And context.PropertyDescriptor.Category = "C-6仪表面版(指针)") Then
            Return New TypeConverter.StandardValuesCollection(GlobalClass._指针填充)

        ElseIf (context.PropertyDescriptor.DisplayName = "参数名") Then
            Return New TypeConverter.StandardValuesCollection(GlobalClass._参数)
        End If

    End Function


End Class
