' Supplies property-grid support for design objects. OptionConverter turns a string property into
' a drop-down by matching the descriptor's display name and category to a prepared value list.
' ReadOnlyPropertyGridProperties switches a property's read-only and browsable flags at run time
' through reflection. SolutionDesign is a plain bound object whose 行业 property takes its choices
' from the converter.
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Win32
Imports System.ComponentModel

''' <summary>
''' One converter class serves every property that carries it. It tells properties apart only by
''' their display name and category pair, so a property gets a list only when its pair appears in
''' GetStandardValues.
''' </summary>
Public Class OptionConverter : Inherits System.ComponentModel.StringConverter
    ''' <summary>
    ''' Always True, so the grid offers a drop-down for every property bound to this converter,
    ''' including one whose pair has no list.
    ''' </summary>
    Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Returns False only for 增量更新属性1 in 表属性, which lets the user type a value outside the list.
    ''' Every other property is held to its listed values. VB's And evaluates both comparisons, so
    ''' context and its PropertyDescriptor must not be Nothing.
    ''' </summary>
    Public Overloads Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        If context.PropertyDescriptor.DisplayName = "增量更新属性1" And context.PropertyDescriptor.Category = "表属性" Then
            Return False
        Else
            Return True
        End If

    End Function
    ''' <summary>
    ''' Returns a new collection over the variable paired with the property. Without a DisplayName
    ''' attribute, the display name is the property name, so SolutionDesign.行业 under 解决方案属性 resolves
    ''' to _解决方案设计_行业. If no pair matches, the function ends without a Return and yields Nothing.
    ''' </summary>
    Public Overloads Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
        ' Every pair in this chain is distinct, so the order of the branches does not change the
        ' result. The category check is what separates same-named properties such as 来源视图, which
        ' appears under three categories, or 数据源, which also appears under three.
        If context.PropertyDescriptor.DisplayName = "版本" And context.PropertyDescriptor.Category = "OLAP数据库属性" Then
            Return New StandardValuesCollection(_OLAP数据库设计_版本)
        ElseIf context.PropertyDescriptor.DisplayName = "来源视图" And context.PropertyDescriptor.Category = "数据源视图信息" Then
            Return New StandardValuesCollection(_数据源视图设计_来源视图)
        ElseIf context.PropertyDescriptor.DisplayName = "维度类型" And context.PropertyDescriptor.Category = "维度基本信息" Then
            Return New StandardValuesCollection(_维度设计_维度类型)
        ElseIf context.PropertyDescriptor.DisplayName = "来源视图" And context.PropertyDescriptor.Category = "维度基本信息" Then
            Return New StandardValuesCollection(_维度设计_来源视图)
        ElseIf context.PropertyDescriptor.DisplayName = "数据源类型" And context.PropertyDescriptor.Category = "数据源属性" Then
            Return New StandardValuesCollection(_OLAP数据源设计_数据源类型)
        ElseIf context.PropertyDescriptor.DisplayName = "用途" And context.PropertyDescriptor.Category = "维度属性信息" Then
            Return New StandardValuesCollection(_维度设计_用途)
        ElseIf context.PropertyDescriptor.DisplayName = "依据属性" And context.PropertyDescriptor.Category = "维度属性信息" Then
            Return New StandardValuesCollection(_维度设计_依据属性)
        ElseIf context.PropertyDescriptor.DisplayName = "排序依据" And context.PropertyDescriptor.Category = "维度属性信息" Then
            Return New StandardValuesCollection(_维度设计_排序依据)
        ElseIf context.PropertyDescriptor.DisplayName = "对应类型" And context.PropertyDescriptor.Category = "维度属性信息" Then
            Return New StandardValuesCollection(_维度设计_对应类型)
        ElseIf context.PropertyDescriptor.DisplayName = "来源视图" And context.PropertyDescriptor.Category = "CUBE基本信息" Then
            Return New StandardValuesCollection(_多维数据集设计_来源视图)
        ElseIf context.PropertyDescriptor.DisplayName = "时间基于" And context.PropertyDescriptor.Category = "生成度量值/计算成员" Then
            Return New StandardValuesCollection(_多维数据集设计_时间基于)
        ElseIf context.PropertyDescriptor.DisplayName = "类型" And context.PropertyDescriptor.Category = "度量值" Then
            Return New StandardValuesCollection(_多维数据集设计_类型)
        ElseIf context.PropertyDescriptor.DisplayName = "类型" And context.PropertyDescriptor.Category = "计算成员" Then
            Return New StandardValuesCollection(_多维数据集设计_计算成员类型)
        ElseIf context.PropertyDescriptor.DisplayName = "行业" And context.PropertyDescriptor.Category = "解决方案属性" Then
            Return New StandardValuesCollection(_解决方案设计_行业)
        ElseIf context.PropertyDescriptor.DisplayName = "数据源" And context.PropertyDescriptor.Category = "表属性" Then
            Return New StandardValuesCollection(_表字段设计_数据源)
        ElseIf context.PropertyDescriptor.DisplayName = "表类型" And context.PropertyDescriptor.Category = "表属性" Then
            Return New StandardValuesCollection(_表字段设计_表类型)
        ElseIf context.PropertyDescriptor.DisplayName = "表属于" And context.PropertyDescriptor.Category = "表属性" Then
            Return New StandardValuesCollection(_表字段设计_表属于)
        ElseIf context.PropertyDescriptor.DisplayName = "增量更新时间基于" And context.PropertyDescriptor.Category = "表属性" Then
            Return New StandardValuesCollection(_表字段设计_增量更新时间基于)
        ElseIf context.PropertyDescriptor.DisplayName = "增量更新属性1" And context.PropertyDescriptor.Category = "表属性" Then
            Return New StandardValuesCollection(_表字段设计_增量更新属性1)
        ElseIf context.PropertyDescriptor.DisplayName = "增量更新属性2" And context.PropertyDescriptor.Category = "表属性" Then
            Return New StandardValuesCollection(_表字段设计_增量更新属性2)
        ElseIf context.PropertyDescriptor.DisplayName = "数据类型" And context.PropertyDescriptor.Category = "变量属性" Then
            Return New StandardValuesCollection(_变量设计_数据类型)
        ElseIf context.PropertyDescriptor.DisplayName = "主题类型" And context.PropertyDescriptor.Category = "数据转换主题属性" Then
            Return New StandardValuesCollection(_数据转换主题设计_主题类型)
        ElseIf context.PropertyDescriptor.DisplayName = "主题类型" And context.PropertyDescriptor.Category = "读取文件信息" Then
            Return New StandardValuesCollection(_读取DTSX文件_主题类型)
        ElseIf context.PropertyDescriptor.DisplayName = "来源数据源" And context.PropertyDescriptor.Category = "来源数据库信息" Then
            Return New StandardValuesCollection(_读取物理表_来源数据源)
        ElseIf context.PropertyDescriptor.DisplayName = "OLAP数据库名称" And context.PropertyDescriptor.Category = "OLAP数据库信息" Then
            Return New StandardValuesCollection(_读取OLAP数据库_OLAP数据库名称)
        ElseIf context.PropertyDescriptor.DisplayName = "对象大类" And context.PropertyDescriptor.Category = "对象编辑" Then
            Return New StandardValuesCollection(_标准库设计_对象大类)
        ElseIf context.PropertyDescriptor.DisplayName = "对象属性" And context.PropertyDescriptor.Category = "对象编辑" Then
            Return New StandardValuesCollection(_标准库设计_对象属性)
        ElseIf context.PropertyDescriptor.DisplayName = "来源CUBE" And context.PropertyDescriptor.Category = "SQL信息" Then
            Return New StandardValuesCollection(_钻取SQL设计_来源CUBE)
        ElseIf context.PropertyDescriptor.DisplayName = "来源OLAP" And context.PropertyDescriptor.Category = "SQL信息" Then
            Return New StandardValuesCollection(_钻取SQL设计_来源OLAP)
        ElseIf context.PropertyDescriptor.DisplayName = "排序类型" And context.PropertyDescriptor.Category = "字段信息" Then
            Return New StandardValuesCollection(_钻取SQL信息_排序类型)
        ElseIf context.PropertyDescriptor.DisplayName = "数据源" And context.PropertyDescriptor.Category = "SQL查询" Then
            Return New StandardValuesCollection(_SQL查询构建器_数据源)
        ElseIf context.PropertyDescriptor.DisplayName = "数据源视图" And context.PropertyDescriptor.Category = "SQL查询" Then
            Return New StandardValuesCollection(_SQL查询构建器_数据源视图)
        ElseIf context.PropertyDescriptor.DisplayName = "排序类型" And context.PropertyDescriptor.Category = "SQL查询" Then
            Return New StandardValuesCollection(_SQL查询构建器_排序类型)
        ElseIf context.PropertyDescriptor.DisplayName = "目的表" And context.PropertyDescriptor.Category = "任务属性" Then
            Return New StandardValuesCollection(_SQL任务设计_目的表)
        ElseIf context.PropertyDescriptor.DisplayName = "任务类型" And context.PropertyDescriptor.Category = "任务属性" Then
            Return New StandardValuesCollection(_SQL任务设计_任务类型)
        ElseIf context.PropertyDescriptor.DisplayName = "SQL来源" And context.PropertyDescriptor.Category = "任务属性" Then
            Return New StandardValuesCollection(_SQL任务设计_SQL来源)
        ElseIf context.PropertyDescriptor.DisplayName = "目的" And context.PropertyDescriptor.Category = "任务属性" Then
            Return New StandardValuesCollection(_SQL任务设计_目的)
        ElseIf context.PropertyDescriptor.DisplayName = "数据源" And context.PropertyDescriptor.Category = "任务属性" Then
            Return New StandardValuesCollection(_SQL任务设计_数据源)
        ElseIf context.PropertyDescriptor.DisplayName = "成员类型" And context.PropertyDescriptor.Category = "角色信息" Then
            Return New StandardValuesCollection(__角色_成员类型)
        End If

    End Function
End Class

''' <summary>
''' Changes a property's grid flags by writing into the attribute instance held in its descriptor's
''' attribute collection, rather than by replacing the attribute.
''' </summary>
Public Class ReadOnlyPropertyGridProperties

    ''' <summary>
    ''' propertyName must name a property of obj; otherwise pdc(propertyName) is Nothing and reading
    ''' Attributes throws. The property must also declare its own ReadOnly attribute. When none is
    ''' declared, the collection hands back the shared ReadOnlyAttribute.Default, which the check
    ''' below leaves untouched. Example: with &lt;ReadOnly(False)&gt; declared, calling with True
    ''' makes the grid show the property as read-only.
    ''' </summary>
    Sub SetPropertyReadOnly(ByVal obj As Object, ByVal propertyName As String, ByVal [readOnly] As Boolean)
        Dim t As Type = GetType(ReadOnlyAttribute)
        Dim pdc As PropertyDescriptorCollection = TypeDescriptor.GetProperties(obj)
        Dim a As AttributeCollection = pdc(propertyName).Attributes
        ' The private field is "isReadOnly" on .NET and "<IsReadOnly>k__BackingField" on Mono.
        Dim fld As Reflection.FieldInfo = t.GetField("isReadOnly", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.CreateInstance)
        ' If neither field name exists, fld stays Nothing and the SetValue call below throws.
        If fld Is Nothing Then fld = t.GetField("<IsReadOnly>k__BackingField", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        ' Is compares references, so a declared <ReadOnly(False)> passes this test even though it
        ' equals Default in value. Writing into Default itself would change every property that
        ' relies on it.
        If Not a(t) Is ReadOnlyAttribute.Default Then
            fld.SetValue(a(t), [readOnly])
        End If
    End Sub

    ''' <summary>
    ''' Follows the same steps as SetPropertyReadOnly, applied to BrowsableAttribute. Passing False
    ''' hides the property from the grid. The property must declare its own Browsable attribute for
    ''' anything to change, since an undeclared one yields BrowsableAttribute.Default.
    ''' </summary>
    Sub SetPropertyVisibility(ByVal obj As Object, ByVal propertyName As String, ByVal visible As Boolean)
        Dim t As Type = GetType(BrowsableAttribute)
        Dim pdc As PropertyDescriptorCollection = System.ComponentModel.TypeDescriptor.GetProperties(obj)
        Dim a As AttributeCollection = pdc(propertyName).Attributes
        ' The private field is "browsable" on .NET and "<Browsable>k__BackingField" on Mono.
        Dim fld As Reflection.FieldInfo = t.GetField("browsable", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        If fld Is Nothing Then fld = t.GetField("<Browsable>k__BackingField", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        ' Skips the shared default instance so that hiding one property does not hide every
        ' property that lacks a declared Browsable attribute.
        If Not a(t) Is BrowsableAttribute.Default Then
            fld.SetValue(a(t), visible)
        End If
    End Sub
End Class

#Region "文件"
''_____________________________________________________________________________________________________________    SolutionDesign'解决方案
Public Class SolutionDesign

    ''' <summary>
    ''' Each property wraps its backing field with no checks, so Nothing and empty strings pass
    ''' through unchanged. All four properties share the 解决方案属性 category, so the grid groups them
    ''' under one heading.
    ''' </summary>
    Private _方案名称 As String
    <CategoryAttribute("解决方案属性")> _
    Public Property 方案名称() As String
        Get
            Return _方案名称
        End Get
        Set(ByVal Value As String)
            _方案名称 = Value
        End Set
    End Property

    Private _说明 As String
    <CategoryAttribute("解决方案属性")> _
    Public Property 说明() As String
        Get
            Return _说明
        End Get
        Set(ByVal Value As String)
            _说明 = Value
        End Set
    End Property

    Private _公司名称 As String
    <CategoryAttribute("解决方案属性")> _
    Public Property 公司名称() As String
        Get
            Return _公司名称
        End Get
        Set(ByVal Value As String)
            _公司名称 = Value
        End Set
    End Property

    Private _行业 As String
    ''' <summary>
    ''' Attaches OptionConverter to this property. Since it has no DisplayName attribute, the
    ''' descriptor reports 行业, and the converter's 行业/解决方案属性 branch supplies the list. The value is
    ''' limited to that list because GetStandardValuesExclusive returns True for this pair.
    ''' </summary>
    <TypeConverter(GetType(OptionConverter))> _
    <CategoryAttribute("解决方案属性")> _
    Public Property 行业() As String
        Get
            Return _行业
        End Get
        Set(ByVal Value As String)
            _行业 = Value
        End Set
    End Property
End Class

#End Region
