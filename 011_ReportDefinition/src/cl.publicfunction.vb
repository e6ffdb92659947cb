' Property-grid data holders for a filter row, an upload task, a variable and a report parameter,
' plus a converter that supplies their drop-down lists. Each class keeps plain String or Boolean
' fields behind properties whose Category attribute groups them in the grid. OptionConverter
' chooses a list by matching the property's DisplayName and Category against fixed pairs, and
' returns arrays held on GlobalClass. Several getters copy context into shared fields of
' FilterExpressionEditor, SelectFileEditor or GaugepanelTipsEditor before returning. The grid
' therefore has to read the property before its editor opens, and the host must set modify_object,
' datasetname or reportnode first.
Imports GlacialList

''' <summary>
''' One filter row edited in a property grid: an expression, a type, an operator and two values, all
''' in the "筛选器" category.
''' </summary>
Public Class ucFilter
    ''' <summary>
    ''' Late bound. The getters of 编辑表达式, 值1 and 值2 read its reportnode member, so it must be
    ''' assigned before the grid reads those properties, or the getter throws
    ''' NullReferenceException.
    ''' </summary>
    Public modify_object As Object '修改对象
    ''' <summary>
    ''' Passed on to FilterExpressionEditor.datasetname each time 编辑表达式, 值1 or 值2 is read.
    ''' </summary>
    Public datasetname As String '数据集名称
    Private _表达式 As String
    Private _编辑表达式 As String
    Private _类型 As String
    Private _运算符 As String
    Private _值1 As String
    Private _值2 As String
    ''' <summary>
    ''' OptionConverter reports this DisplayName and Category pair as non-exclusive. The user can
    ''' pick from GlobalClass._筛选器_表达式 or type any other text.
    ''' </summary>
    <System.ComponentModel.TypeConverter(GetType(OptionConverter))> <System.ComponentModel.Category("筛选器")> Public Property 表达式() As String
        Get
            Return _表达式
        End Get
        Set(ByVal value As String)
            _表达式 = value
        End Set
    End Property
    ''' <summary>
    ''' Paired with 表达式: writing here updates both fields, but writing 表达式 leaves this field
    ''' unchanged.
    ''' </summary>
    <System.ComponentModel.Category("筛选器")> <System.ComponentModel.Editor(GetType(ReportDefinition.FilterExpressionEditor), GetType(System.Drawing.Design.UITypeEditor))> Public Property 编辑表达式() As String
        Get
            ' The grid reads the value before it opens the editor, so this getter is where the
            ' shared editor fields get pointed at this filter's report node and dataset.
            ' Reordering or removing these two lines would let the editor work on whatever another
            ' object last assigned.
            FilterExpressionEditor.reportnode = modify_object.reportnode
            FilterExpressionEditor.datasetname = datasetname
            Return _编辑表达式
        End Get
        Set(ByVal value As String)
            ' Copies the editor result into 表达式 too, so the drop-down property shows the same
            ' text.
            _表达式 = value
            _编辑表达式 = value
        End Set
    End Property
    ''' <summary>
    ''' Exclusive list: OptionConverter returns GlobalClass._筛选器_类型 for this pair and does not allow
    ''' typed values.
    ''' </summary>
    <System.ComponentModel.TypeConverter(GetType(OptionConverter))> <System.ComponentModel.Category("筛选器")> Public Property 类型() As String
        Get
            Return _类型
        End Get
        Set(ByVal value As String)
            _类型 = value
        End Set
    End Property
    ''' <summary>
    ''' Exclusive list from GlobalClass._筛选器_运算符, matched on DisplayName "运算符" with Category "筛选器".
    ''' </summary>
    <System.ComponentModel.TypeConverter(GetType(OptionConverter))> <System.ComponentModel.Category("筛选器")> Public Property 运算符() As String
        Get
            Return _运算符
        End Get
        Set(ByVal value As String)
            _运算符 = value
        End Set
    End Property
    ''' <summary>
    ''' Same editor-context pattern as 编辑表达式, but the setter touches only _值1.
    ''' </summary>
    <System.ComponentModel.Category("筛选器")> <System.ComponentModel.Editor(GetType(ReportDefinition.FilterExpressionEditor), GetType(System.Drawing.Design.UITypeEditor))> Public Property 值1() As String
        Get
            FilterExpressionEditor.reportnode = modify_object.reportnode
            FilterExpressionEditor.datasetname = datasetname
            Return _值1
        End Get
        Set(ByVal value As String)
            _值1 = value
        End Set
    End Property
    ''' <summary>
    ''' Browsable(True) is already the default, so this attribute changes nothing compared with 值1.
    ''' </summary>
    <System.ComponentModel.Browsable(True)> <System.ComponentModel.Category("筛选器")> <System.ComponentModel.Editor(GetType(ReportDefinition.FilterExpressionEditor), GetType(System.Drawing.Design.UITypeEditor))> Public Property 值2() As String
        Get
            FilterExpressionEditor.reportnode = modify_object.reportnode
            FilterExpressionEditor.datasetname = datasetname
            Return _值2
        End Get
        Set(ByVal value As String)
            _值2 = value
        End Set
    End Property
End Class
''' <summary>
''' Settings for an upload task. Only 上传类型 draws on OptionConverter, and 选定文件夹 hands that type on to
''' its file editor.
''' </summary>
Public Class Upload
    Private _上传类型 As String
    Private _报表上传目录 As String
    Private _选定文件夹 As String
    ''' <summary>
    ''' The defaults mean a fresh instance includes no subfolders and allows overwriting.
    ''' </summary>
    Private _包含子文件夹 As Boolean = False
    Private _允许覆盖报表或模型 As Boolean = True
    ''' <summary>
    ''' OptionConverter matches DisplayName "上传类型" with Category "上传" and returns
    ''' GlobalClass._上传_上传类型. Because that pair is not among the non-exclusive cases, only listed
    ''' values are accepted.
    ''' </summary>
    <System.ComponentModel.Category("上传")> <System.ComponentModel.TypeConverter(GetType(OptionConverter))> Public Property 上传类型() As String
        Get
            Return _上传类型
        End Get
        Set(ByVal value As String)
            _上传类型 = value
        End Set
    End Property
    ''' <summary>
    ''' A free-text property with no converter or editor.
    ''' </summary>
    <System.ComponentModel.Category("上传")> Public Property 报表上传目录() As String
        Get
            Return _报表上传目录
        End Get
        Set(ByVal value As String)
            _报表上传目录 = value
        End Set
    End Property
    ''' <summary>
    ''' SelectFileEditor gets its mode from the shared UpLoadType field instead of from the property
    ''' context. That field is refreshed here each time the grid reads the folder.
    ''' </summary>
    <System.ComponentModel.Category("上传")> <System.ComponentModel.Editor(GetType(SelectFileEditor), GetType(System.Drawing.Design.UITypeEditor))> Public Property 选定文件夹() As String
        Get
            ' Set 上传类型 before the folder editor opens. Otherwise UpLoadType receives Nothing, or a
            ' type left from an earlier read.
            SelectFileEditor.UpLoadType = 上传类型
            Return _选定文件夹
        End Get
        Set(ByVal value As String)
            _选定文件夹 = value
        End Set
    End Property
    <System.ComponentModel.Category("上传")> Public Property 包含子文件夹() As Boolean
        Get
            Return _包含子文件夹
        End Get
        Set(ByVal value As Boolean)
            _包含子文件夹 = value
        End Set
    End Property
    <System.ComponentModel.Category("上传")> Public Property 允许覆盖报表或模型() As Boolean
        Get
            Return _允许覆盖报表或模型
        End Get
        Set(ByVal value As Boolean)
            _允许覆盖报表或模型 = value
        End Set
    End Property

End Class
''' <summary>
''' A name and value pair shown under "变量设计".
''' </summary>
Public Class Variable
    Private _名称 As String
    Private _值 As String

    <System.ComponentModel.Category("变量设计")> Public Property 名称() As String
        Get
            Return _名称
        End Get
        Set(ByVal value As String)
            _名称 = value
        End Set
    End Property
    ''' <summary>
    ''' Uses FilterExpressionEditor, but the getter assigns none of its shared fields. The editor
    ''' therefore sees whatever reportnode and datasetname a ucFilter getter last set.
    ''' </summary>
    <System.ComponentModel.Category("变量设计")> <System.ComponentModel.Editor(GetType(ReportDefinition.FilterExpressionEditor), GetType(System.Drawing.Design.UITypeEditor))> Public Property 值() As String
        Get
            Return _值
        End Get
        Set(ByVal value As String)
            _值 = value
        End Set
    End Property
End Class
''' <summary>
''' A StringConverter that turns every property it decorates into a drop-down. The list and its
''' exclusivity depend only on the property's DisplayName and Category.
''' </summary>
Public Class OptionConverter
    Inherits System.ComponentModel.StringConverter

    ''' <summary>
    ''' Returning True for every context makes the grid show a drop-down button on each property
    ''' that uses this converter.
    ''' </summary>
    Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function
    ''' <summary>
    ''' Only two pairs accept free text: "表达式" in "筛选器" and "值" in "参数属性". For example, ucFilter.运算符
    ''' has DisplayName "运算符" and Category "筛选器", so it reaches the Else branch and gets True, which
    ''' restricts input to the list. Uses And, not AndAlso, so both comparisons always run. A
    ''' Nothing context throws before either comparison.
    ''' </summary>
    Public Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        If context.PropertyDescriptor.DisplayName = "表达式" And context.PropertyDescriptor.Category = "筛选器" Then
            Return False
        ElseIf context.PropertyDescriptor.DisplayName = "值" And context.PropertyDescriptor.Category = "参数属性" Then
            Return False
        Else : Return True
        End If
    End Function
    ''' <summary>
    ''' Walks the If/ElseIf chain and returns the first branch whose DisplayName and Category both
    ''' match exactly. A fresh StandardValuesCollection wraps the named GlobalClass field on every
    ''' call, so those fields must be filled before a drop-down opens. Renaming a property, or
    ''' changing its Category attribute, drops it out of the chain.
    ''' </summary>
    Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
        ' The pairs are compared as they appear in attributes, so prefixes such as "A" or "B" in
        ' category names must match the attribute text exactly.
        If context.PropertyDescriptor.DisplayName = "类型" And context.PropertyDescriptor.Category = "A仪表盘常规" Then
            Return New StandardValuesCollection(GlobalClass._仪表盘常规_类型)
        ElseIf context.PropertyDescriptor.DisplayName = "数据集" And context.PropertyDescriptor.Category = "A仪表盘常规" Then
            Return New StandardValuesCollection(GlobalClass._仪表盘常规_数据集)
        ElseIf context.PropertyDescriptor.DisplayName = "表达式" And context.PropertyDescriptor.Category = "筛选器" Then
            Return New StandardValuesCollection(GlobalClass._筛选器_表达式)
        ElseIf context.PropertyDescriptor.DisplayName = "表达式" And context.PropertyDescriptor.Category = "筛选器" Then
            Return New StandardValuesCollection(GlobalClass._dataset筛选器_表达式)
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
        ElseIf context.PropertyDescriptor.DisplayName = "值" And context.PropertyDescriptor.Category = "B定义标签" Then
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
        ElseIf context.PropertyDescriptor.DisplayName = "数据集" And context.PropertyDescriptor.Category = "常规" Then
            Return New StandardValuesCollection(GlobalClass._常规_数据集)
        ElseIf context.PropertyDescriptor.DisplayName = "排序内容" And context.PropertyDescriptor.Category = "交互式排序" Then
            Return New StandardValuesCollection(GlobalClass._交互式排序_排序内容)
        ElseIf context.PropertyDescriptor.DisplayName = "方向" And context.PropertyDescriptor.Category = "分组信息" Then
            Return New StandardValuesCollection(GlobalClass._分组信息_方向)
        ElseIf context.PropertyDescriptor.DisplayName = "可见性" And context.PropertyDescriptor.Category = "分组信息" Then
            Return New StandardValuesCollection(GlobalClass._分组信息_可见性)
        ElseIf context.PropertyDescriptor.DisplayName = "报表项切换显示" And context.PropertyDescriptor.Category = "分组信息" Then
            Return New StandardValuesCollection(GlobalClass._分组信息_报表项切换显示)
        ElseIf context.PropertyDescriptor.DisplayName = "连接类型" And context.PropertyDescriptor.Category = "共享数据源" Then
            Return New StandardValuesCollection(GlobalClass._新建共享数据源_连接类型)
        ElseIf context.PropertyDescriptor.DisplayName = "数据源类型" And context.PropertyDescriptor.Category = "数据源" Then
            Return New StandardValuesCollection(GlobalClass._数据源_数据源类型)
        ElseIf context.PropertyDescriptor.DisplayName = "连接类型" And context.PropertyDescriptor.Category = "数据源" Then
            Return New StandardValuesCollection(GlobalClass._数据源_连接类型)
        ElseIf context.PropertyDescriptor.DisplayName = "上传类型" And context.PropertyDescriptor.Category = "上传" Then
            Return New StandardValuesCollection(GlobalClass._上传_上传类型)
        ElseIf context.PropertyDescriptor.DisplayName = "参数可见性" And context.PropertyDescriptor.Category = "A常规" Then
            Return New StandardValuesCollection(GlobalClass._参数常规_参数可见性)
        ElseIf context.PropertyDescriptor.DisplayName = "B数据集" And context.PropertyDescriptor.Category = "B可用值" Then
            Return New StandardValuesCollection(GlobalClass._参数可用值_数据集)
        ElseIf context.PropertyDescriptor.DisplayName = "C数据集" And context.PropertyDescriptor.Category = "C默认值" Then
            Return New StandardValuesCollection(GlobalClass._参数默认值_数据集)
        ElseIf context.PropertyDescriptor.DisplayName = "B值字段" And context.PropertyDescriptor.Category = "B可用值" Then
            Return New StandardValuesCollection(GlobalClass._参数可用值_值字段)
        ElseIf context.PropertyDescriptor.DisplayName = "B标签字段" And context.PropertyDescriptor.Category = "B可用值" Then
            Return New StandardValuesCollection(GlobalClass._参数可用值_标签字段)
        ElseIf context.PropertyDescriptor.DisplayName = "C值字段" And context.PropertyDescriptor.Category = "C默认值" Then
            Return New StandardValuesCollection(GlobalClass._参数默认值_值字段)
        ElseIf context.PropertyDescriptor.DisplayName = "B可用值类型" And context.PropertyDescriptor.Category = "B可用值" Then
            Return New StandardValuesCollection(GlobalClass._参数可用值_可用值类型)
        ElseIf context.PropertyDescriptor.DisplayName = "C默认值类型" And context.PropertyDescriptor.Category = "C默认值" Then
            Return New StandardValuesCollection(GlobalClass._参数默认值_默认值类型)
        ElseIf context.PropertyDescriptor.DisplayName = "数据源" And context.PropertyDescriptor.Category = "A查询" Then
            Return New StandardValuesCollection(GlobalClass._数据集查询_数据源)
        ElseIf context.PropertyDescriptor.DisplayName = "数据类型" And context.PropertyDescriptor.Category = "A常规" Then
            Return New StandardValuesCollection(GlobalClass._参数常规_数据类型)
        Else : End If
    End Function

End Class
''' <summary>
''' A report parameter definition in three grid groups: A常规 for general settings, B可用值 for available
''' values and C默认值 for default values. Each group names its own dataset and fields.
''' </summary>
Public Class ParametersConventional
    ''' <summary>
    ''' Late bound. It is handed to GaugepanelTipsEditor.reportnode whenever B标签, B值 or C值 is read,
    ''' so assign it before the grid reads those properties.
    ''' </summary>
    Public reportnode As Object
    Private _名称 As String
    Private _提示 As String
    Private _数据类型 As String
    Private _允许空值 As Boolean
    Private _允许多个值 As Boolean
    Private _参数可见性 As String
    Private _B可用值类型 As String
    Private _B标签 As String
    Private _B值 As String
    Private _B数据集 As String
    Private _B值字段 As String
    Private _B标签字段 As String
    Private _C默认值类型 As String
    Private _C值 As String
    Private _C数据集 As String
    Private _C值字段 As String
    ''' <summary>
    ''' ReadOnly(False) is the default, so the name stays editable as on any other property.
    ''' </summary>
    <System.ComponentModel.ReadOnly(False)> <System.ComponentModel.Category("A常规")> Public Property 名称() As String
        Get
            Return _名称
        End Get
        Set(ByVal value As String)
            _名称 = value
        End Set
    End Property
    <System.ComponentModel.Category("A常规")> Public Property 提示() As String
        Get
            Return _提示
        End Get
        Set(ByVal value As String)
            _提示 = value
        End Set
    End Property
    ''' <summary>
    ''' Exclusive list from GlobalClass._参数常规_数据类型, the final branch of
    ''' OptionConverter.GetStandardValues.
    ''' </summary>
    <System.ComponentModel.Category("A常规")> <System.ComponentModel.TypeConverter(GetType(OptionConverter))> Public Property 数据类型() As String
        Get
            Return _数据类型
        End Get
        Set(ByVal value As String)
            _数据类型 = value
        End Set
    End Property
    <System.ComponentModel.Category("A常规")> Public Property 允许空值() As Boolean
        Get
            Return _允许空值
        End Get
        Set(ByVal value As Boolean)
            _允许空值 = value
        End Set
    End Property
    <System.ComponentModel.Category("A常规")> Public Property 允许多个值() As Boolean
        Get
            Return _允许多个值
        End Get
        Set(ByVal value As Boolean)
            _允许多个值 = value
        End Set
    End Property
    <System.ComponentModel.Category("A常规")> <System.ComponentModel.TypeConverter(GetType(OptionConverter))> Public Property 参数可见性() As String
        Get
            Return _参数可见性
        End Get
        Set(ByVal value As String)
            _参数可见性 = value
        End Set
    End Property
    ''' <summary>
    ''' Exclusive list from GlobalClass._参数可用值_可用值类型. The other B properties carry Browsable(False)
    ''' and stay hidden unless their attributes change.
    ''' </summary>
    <System.ComponentModel.Category("B可用值")> <System.ComponentModel.TypeConverter(GetType(OptionConverter))> Public Property B可用值类型() As String
        Get
            Return _B可用值类型
        End Get
        Set(ByVal value As String)
            _B可用值类型 = value
        End Set
    End Property
    ''' <summary>
    ''' Points the shared GaugepanelTipsEditor fields at this parameter's report node and at B数据集.
    ''' The editor then works with the dataset chosen in the same group, and gets Nothing if B数据集 is
    ''' unset.
    ''' </summary>
    <System.ComponentModel.ReadOnly(False)> <System.ComponentModel.Category("B可用值")> <System.ComponentModel.Browsable(False)> <System.ComponentModel.Editor(GetType(ReportDefinition.GaugepanelTipsEditor), GetType(System.Drawing.Design.UITypeEditor))> Public Property B标签() As String
        Get
            GaugepanelTipsEditor.reportnode = reportnode
            GaugepanelTipsEditor.datasetname = B数据集
            Return _B标签
        End Get
        Set(ByVal value As String)
            _B标签 = value
        End Set
    End Property
    ''' <summary>
    ''' ReadOnly(True) and Browsable(False) keep it out of grid editing, yet its getter still
    ''' refreshes the shared editor fields from B数据集.
    ''' </summary>
    <System.ComponentModel.ReadOnly(True)> <System.ComponentModel.Browsable(False)> <System.ComponentModel.Category("B可用值")> <System.ComponentModel.Editor(GetType(ReportDefinition.GaugepanelTipsEditor), GetType(System.Drawing.Design.UITypeEditor))> Public Property B值() As String
        Get
            GaugepanelTipsEditor.reportnode = reportnode
            GaugepanelTipsEditor.datasetname = B数据集
            Return _B值
        End Get
        Set(ByVal value As String)
            _B值 = value
        End Set
    End Property
    ''' <summary>
    ''' Drop-down from GlobalClass._参数可用值_数据集. Its value becomes the editor dataset for B标签 and B值.
    ''' </summary>
    <System.ComponentModel.Category("B可用值")> <System.ComponentModel.TypeConverter(GetType(OptionConverter))> <System.ComponentModel.Browsable(False)> Public Property B数据集() As String
        Get
            Return _B数据集
        End Get
        Set(ByVal value As String)
            _B数据集 = value
        End Set
    End Property
    ''' <summary>
    ''' OptionConverter matches "B值字段" with "B可用值" and returns GlobalClass._参数可用值_值字段 as an
    ''' exclusive list.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> <System.ComponentModel.Category("B可用值")> <System.ComponentModel.TypeConverter(GetType(OptionConverter))> Public Property B值字段() As String
        Get
            Return _B值字段
        End Get
        Set(ByVal value As String)
            _B值字段 = value
        End Set
    End Property
    ''' <summary>
    ''' Exclusive list from GlobalClass._参数可用值_标签字段.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> <System.ComponentModel.Category("B可用值")> <System.ComponentModel.TypeConverter(GetType(OptionConverter))> Public Property B标签字段() As String
        Get
            Return _B标签字段
        End Get
        Set(ByVal value As String)
            _B标签字段 = value
        End Set
    End Property
    ''' <summary>
    ''' Exclusive list from GlobalClass._参数默认值_默认值类型.
    ''' </summary>
    <System.ComponentModel.Category("C默认值")> <System.ComponentModel.TypeConverter(GetType(OptionConverter))> Public Property C默认值类型() As String
        Get
            Return _C默认值类型
        End Get
        Set(ByVal value As String)
            _C默认值类型 = value
        End Set
    End Property
    ''' <summary>
    ''' Same pattern as B值, except the editor dataset comes from C数据集, so B and C can point at
    ''' different datasets.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> <System.ComponentModel.ReadOnly(True)> <System.ComponentModel.Category("C默认值")> <System.ComponentModel.Editor(GetType(ReportDefinition.GaugepanelTipsEditor), GetType(System.Drawing.Design.UITypeEditor))> Public Property C值() As String
        Get
            GaugepanelTipsEditor.reportnode = reportnode
            GaugepanelTipsEditor.datasetname = C数据集
            Return _C值
        End Get
        Set(ByVal value As String)
            _C值 = value
        End Set
    End Property
    ''' <summary>
    ''' The one dataset property with Browsable(True); the list comes from GlobalClass._参数默认值_数据集.
    ''' Its value feeds GaugepanelTipsEditor.datasetname through the C值 getter.
    ''' </summary>
    <System.ComponentModel.Category("C默认值")> <System.ComponentModel.TypeConverter(GetType(OptionConverter))> <System.ComponentModel.Browsable(True)> Public Property C数据集() As String
        Get
            Return _C数据集
        End Get
        Set(ByVal value As String)
            _C数据集 = value
        End Set
    End Property
    ''' <summary>
    ''' Hidden from the grid. OptionConverter matches "C值字段" with "C默认值" and returns
    ''' GlobalClass._参数默认值_值字段.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> <System.ComponentModel.Category("C默认值")> <System.ComponentModel.TypeConverter(GetType(OptionConverter))> Public Property C值字段() As String
        Get
            Return _C值字段
        End Get
        Set(ByVal value As String)
            _C值字段 = value
        End Set
    End Property
End Class
