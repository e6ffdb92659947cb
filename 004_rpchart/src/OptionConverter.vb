' Turns plain string properties into property grid drop-downs. The list is chosen by the
' property's DisplayName and Category and read from GlobalClass on every call. Because nothing is
' cached, replacing an array in GlobalClass changes the next drop-down without touching the
' converter. A few properties stay open to free text; the rest accept only listed values.
Imports System
Imports System.ComponentModel

Public Class OptionConverter
    Inherits StringConverter
    ''' <summary>
    ''' Always True, so every property using this converter gets a drop-down, even when
    ''' GetStandardValues finds no list for it.
    ''' </summary>
    Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Returning False lets the user type any text besides the listed values. This is allowed for
    ''' 表达式 in 筛选器, 值 in 参数属性 and 参数名 in any category.
    ''' </summary>
    Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
        ' And evaluates both sides, so context and its PropertyDescriptor must be present. Names
        ' compare exactly, so 筛选器 here does not match B筛选器.
        If context.PropertyDescriptor.DisplayName = "表达式" And context.PropertyDescriptor.Category = "筛选器" Then
            Return False
        End If

        If context.PropertyDescriptor.DisplayName = "值" And context.PropertyDescriptor.Category = "参数属性" Then
            Return False
        End If
        If context.PropertyDescriptor.DisplayName = "参数名" Then
            Return False
        End If
        ' Every other property, such as 类型 or 运算符 in 筛选器, is limited to its list.
        Return True
    End Function

    ''' <summary>
    ''' Checks run in order and the first matching pair wins. For example, DisplayName 类型 with
    ''' Category B筛选器 passes the A仪表盘常规 and 筛选器 checks and returns _图表设置筛选器_类型.
    ''' </summary>
    Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection


        If context.PropertyDescriptor.DisplayName = "类型" And context.PropertyDescriptor.Category = "A仪表盘常规" Then
            Return New StandardValuesCollection(GlobalClass._仪表盘常规_类型)
        End If
        If context.PropertyDescriptor.DisplayName = "数据集" And context.PropertyDescriptor.Category = "A仪表盘常规" Then
            Return New StandardValuesCollection(GlobalClass._仪表盘常规_数据集)
        End If
        If context.PropertyDescriptor.DisplayName = "表达式" And context.PropertyDescriptor.Category = "筛选器" Then
            Return New StandardValuesCollection(GlobalClass._筛选器_表达式)
        End If
        If context.PropertyDescriptor.DisplayName = "类型" And context.PropertyDescriptor.Category = "筛选器" Then
            Return New StandardValuesCollection(GlobalClass._筛选器_类型)
        End If
        If context.PropertyDescriptor.DisplayName = "运算符" And context.PropertyDescriptor.Category = "筛选器" Then
            Return New StandardValuesCollection(GlobalClass._筛选器_运算符)
        End If
        If context.PropertyDescriptor.DisplayName = "表达式" And context.PropertyDescriptor.Category = "B筛选器" Then
            Return New StandardValuesCollection(GlobalClass._图表设置筛选器_表达式)
        End If
        If context.PropertyDescriptor.DisplayName = "类型" And context.PropertyDescriptor.Category = "B筛选器" Then
            Return New StandardValuesCollection(GlobalClass._图表设置筛选器_类型)
        End If
        If context.PropertyDescriptor.DisplayName = "运算符" And context.PropertyDescriptor.Category = "B筛选器" Then
            Return New StandardValuesCollection(GlobalClass._图表设置筛选器_运算符)
        End If
        If context.PropertyDescriptor.DisplayName = "值" And context.PropertyDescriptor.Category = "参数属性" Then
            Return New StandardValuesCollection(GlobalClass._参数属性_值)
        End If
        If context.PropertyDescriptor.DisplayName = "值" And context.PropertyDescriptor.Category = "B定义标签" Then
            Return New StandardValuesCollection(GlobalClass._定义标签_值)
        End If
        If context.PropertyDescriptor.DisplayName = "填充_红" And context.PropertyDescriptor.Category = "C-3仪表面版(范围-红)" Then
            Return New StandardValuesCollection(GlobalClass._范围填充_红)
        End If
        If context.PropertyDescriptor.DisplayName = "填充_黄" And context.PropertyDescriptor.Category = "C-4仪表面版(范围-黄)" Then
            Return New StandardValuesCollection(GlobalClass._范围填充_黄)
        End If
        If context.PropertyDescriptor.DisplayName = "填充_绿" And context.PropertyDescriptor.Category = "C-5仪表面版(范围-绿)" Then
            Return New StandardValuesCollection(GlobalClass._范围填充_绿)
        End If
        If context.PropertyDescriptor.DisplayName = "填充" And context.PropertyDescriptor.Category = "C-6仪表面版(指针)" Then
            Return New StandardValuesCollection(GlobalClass._指针填充)
        End If
        If context.PropertyDescriptor.DisplayName = "A数据集" And context.PropertyDescriptor.Category = "A图表常规" Then
            Return New StandardValuesCollection(GlobalClass._图表设置_A数据集)
        End If
        ' The two direction lists come from separate arrays, matched on 方向 in A图表类别组 and on D方向 in
        ' D图表列表组.
        If context.PropertyDescriptor.DisplayName = "方向" And context.PropertyDescriptor.Category = "A图表类别组" Then
            Return New StandardValuesCollection(GlobalClass._图表设置_C列表组_方向)
        End If
        If context.PropertyDescriptor.DisplayName = "D方向" And context.PropertyDescriptor.Category = "D图表列表组" Then
            Return New StandardValuesCollection(GlobalClass._图表设置_D列表组_方向)
        End If
        If context.PropertyDescriptor.DisplayName = "值" And context.PropertyDescriptor.Category = "B钻取" Then
            Return New StandardValuesCollection(GlobalClass._图表值区域_值)
        End If
        ' Matched on DisplayName alone, so 参数名 in any category gets the parameter list that
        ' ReportParametersEditor loads.
        If context.PropertyDescriptor.DisplayName = "参数名" Then
            Return New StandardValuesCollection(GlobalClass._参数)
        End If

        ' A property with no matching pair gets Nothing rather than an empty collection.
        Return Nothing

    End Function

End Class
