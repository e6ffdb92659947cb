' Defines three objects whose public properties are shown and edited in a WinForms PropertyGrid
' for a report table: one filter row, the table-level regions, and the settings of one table text
' box. Category attributes group the properties in the grid, and Editor and TypeConverter
' attributes attach pop-up editors and option lists to them. Getters of properties that have a
' custom editor copy context into shared fields on the editor class, such as a tree node, a
' dataset name or a report object. The editor therefore works on whichever object was read last.
' TableSetting keeps each colour in step with its expression string and copies the last value set
' into a public Object field.
Imports System.Windows.Forms
Imports PowerbiReportPublic
Imports PowerbiPublicForm
Imports System.Drawing
Imports public_rpt.PowerbiRptModify

''' <summary>
''' One filter row: an expression, a type, an operator and up to two values. The expression and both
''' values open FilterExpressionEditor.
''' </summary>
Public Class ucFilter
    ''' <summary>
    ''' Shared, so every ucFilter instance uses the same tree node and dataset name. Assigning them
    ''' once updates the context for all filter rows.
    ''' </summary>
    Public Shared treenode As New TreeNode, datasetname As String
    Private _编辑表达式, _类型, _运算符, _值1, _值2 As String

    ''' <summary>
    ''' The getter pushes the shared context into FilterExpressionEditor's shared fields before
    ''' returning. The grid reads the value to show it and to pass it to the editor, so the editor
    ''' sees the current tree node and dataset when it opens.
    ''' </summary>
    <System.ComponentModel.Editor(GetType(PowerbiReportPublic.FilterExpressionEditor), GetType(System.Drawing.Design.UITypeEditor)), System.ComponentModel.Category("筛选器")> Public Property 编辑表达式 As String

        Get
            FilterExpressionEditor.treenode = treenode
            FilterExpressionEditor.datasetname = datasetname
            Return _编辑表达式
        End Get
        Set(ByVal value As String)
            _编辑表达式 = value
        End Set
    End Property
    ''' <summary>
    ''' OptionConverter supplies the list of choices, and the stored value is whatever string the
    ''' user picks. 运算符 below works the same way.
    ''' </summary>
    <System.ComponentModel.TypeConverterAttribute(GetType(OptionConverter)), System.ComponentModel.Category("筛选器")> Public Property 类型 As String
        Get
            Return _类型
        End Get
        Set(ByVal value As String)
            _类型 = value
        End Set
    End Property

    <System.ComponentModel.TypeConverterAttribute(GetType(OptionConverter)), System.ComponentModel.Category("筛选器")> Public Property 运算符 As String
        Get
            Return _运算符
        End Get
        Set(ByVal value As String)
            _运算符 = value
        End Set
    End Property

    ''' <summary>
    ''' Same context push as 编辑表达式. 值2 below repeats it, so any of the three editable fields can
    ''' open the editor with the right dataset.
    ''' </summary>
    <System.ComponentModel.Editor(GetType(FilterExpressionEditor), GetType(System.Drawing.Design.UITypeEditor)), System.ComponentModel.Category("筛选器")> Public Property 值1 As String
        Get
            FilterExpressionEditor.treenode = treenode
            FilterExpressionEditor.datasetname = datasetname
            Return _值1
        End Get
        Set(ByVal value As String)
            _值1 = value
        End Set
    End Property

    <System.ComponentModel.Editor(GetType(FilterExpressionEditor), GetType(System.Drawing.Design.UITypeEditor)), System.ComponentModel.Category("筛选器"), System.ComponentModel.Browsable(True)> Public Property 值2 As String
        Get
            FilterExpressionEditor.treenode = treenode
            FilterExpressionEditor.datasetname = datasetname
            Return _值2
        End Get
        Set(ByVal value As String)
            _值2 = value
        End Set
    End Property
End Class
''' <summary>
''' Table-level properties. Each region is a string opened through its own editor in the 表属性
''' category.
''' </summary>
Public Class TableProperties
    ''' <summary>
    ''' Report object handed to DetailsRegionEditor when 详细区域 is read. It is typed Object, so no
    ''' shape is checked here.
    ''' </summary>
    Public myobClass As Object
    Private _筛选器, _详细区域, _行组标题区域, _行组区域, _列组区域 As String


    <System.ComponentModel.Editor(GetType(FilterEditor), GetType(System.Drawing.Design.UITypeEditor)), System.ComponentModel.Category("表属性")> Public Property 筛选器 As String
        Get
            Return _筛选器
        End Get
        Set(ByVal value As String)
            _筛选器 = value
        End Set
    End Property

    <System.ComponentModel.Editor(GetType(DetailsRegionEditor), GetType(System.Drawing.Design.UITypeEditor)), System.ComponentModel.Category("表属性")> Public Property 详细区域 As String
        Get

            ' Gives the details-region editor the table's report object before the grid opens it.
            ' Without this the editor would still hold the object from the last table read.
            DetailsRegionEditor.ob = myobClass
            Return _详细区域
        End Get
        Set(ByVal value As String)
            _详细区域 = value
        End Set
    End Property

    ''' <summary>
    ''' This getter and the two that follow set no editor context. GaugepanelTipsEditor keeps
    ''' whatever treenode and datasetname another property last assigned.
    ''' </summary>
    <System.ComponentModel.Editor(GetType(GaugepanelTipsEditor), GetType(System.Drawing.Design.UITypeEditor)), System.ComponentModel.Category("表属性")> Public Property 行组标题区域 As String
        Get
            Return _行组标题区域
        End Get
        Set(ByVal value As String)
            _行组标题区域 = value
        End Set
    End Property
    <System.ComponentModel.Editor(GetType(GaugepanelTipsEditor), GetType(System.Drawing.Design.UITypeEditor)), System.ComponentModel.Category("表属性")> Public Property 行组区域 As String
        Get
            Return _行组区域
        End Get
        Set(ByVal value As String)
            _行组区域 = value
        End Set
    End Property
    <System.ComponentModel.Editor(GetType(GaugepanelTipsEditor), GetType(System.Drawing.Design.UITypeEditor)), System.ComponentModel.Category("表属性")> Public Property 列组区域 As String
        Get
            Return _列组区域
        End Get
        Set(ByVal value As String)
            _列组区域 = value
        End Set
    End Property
End Class
''' <summary>
''' Settings of one table text box: general, interactive-sort, and go-to-report actions, plus font
''' and colours. detail_textbox switches groups of these on and off by property name.
''' </summary>
Public Class TableSetting
    ''' <summary>
    ''' modify_object is passed to ReportParametersEditor when 指定报表 is read.
    ''' </summary>
    Public myobClass, modify_object As Object
    ''' <summary>
    ''' Instance fields, unlike ucFilter's shared ones, so each TableSetting pushes its own tree
    ''' node and dataset into the editors.
    ''' </summary>
    Public treenode As New TreeNode
    ''' <summary>
    ''' Hold the border, background and font colour last set. Each holds a Color or a String
    ''' depending on whether the colour or its expression was assigned last.
    ''' </summary>
    Public datasetname As String, bkcolor, bjcolor, ztcolor As Object
    Private _名称, _文档结构图, _列, _排序内容, _排序依据, _指定报表, _参数名, _编辑值 As String
    Private _文本框启用交互式排序, _转到报表 As Boolean
    Private _字体样式 As Font
    Private _字体颜色, _边框颜色, _背景颜色 As Color
    Private _字体颜色表达式, _边框颜色表达式, _背景颜色表达式 As String
    ''' <summary>
    ''' Shown but read-only in the grid, so the name can only be changed from code.
    ''' </summary>
    <System.ComponentModel.Category("A常规"), System.ComponentModel.ReadOnlyAttribute(True), System.ComponentModel.BrowsableAttribute(True)> Public Property 名称 As String

        Get
            Return _名称
        End Get
        Set(ByVal value As String)
            _名称 = value
        End Set
    End Property
    ''' <summary>
    ''' Hidden from the grid, so only code reads or writes this value.
    ''' </summary>
    <System.ComponentModel.BrowsableAttribute(False), System.ComponentModel.Category("A常规")> Public Property 文档结构图 As String
        Get

            Return _文档结构图
        End Get
        Set(ByVal value As String)
            _文档结构图 = value
        End Set
    End Property

    ''' <summary>
    ''' Supplies this object's tree node and dataset name to GaugepanelTipsEditor, which edits the
    ''' text box's value expression.
    ''' </summary>
    <System.ComponentModel.Editor(GetType(GaugepanelTipsEditor), GetType(System.Drawing.Design.UITypeEditor)), System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.Category("A常规")> Public Property 列 As String
        Get
            GaugepanelTipsEditor.treenode = treenode
            GaugepanelTipsEditor.datasetname = datasetname
            Return _列
        End Get
        Set(ByVal value As String)
            _列 = value
        End Set
    End Property
    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.Category("B交互式排序")> Public Property 文本框启用交互式排序 As Boolean
        Get
            Return _文本框启用交互式排序
        End Get
        Set(ByVal value As Boolean)
            _文本框启用交互式排序 = value
        End Set
    End Property
    <System.ComponentModel.TypeConverterAttribute(GetType(OptionConverter)), System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.Category("B交互式排序")> Public Property 排序内容 As String
        Get
            Return _排序内容
        End Get
        Set(ByVal value As String)
            _排序内容 = value
        End Set
    End Property
    ''' <summary>
    ''' Hidden by default. detail_textbox makes it visible together with 文本框启用交互式排序 and 排序内容 when
    ''' the text box is not numeric.
    ''' </summary>
    <System.ComponentModel.Editor(GetType(GaugepanelTipsEditor), GetType(System.Drawing.Design.UITypeEditor)), System.ComponentModel.BrowsableAttribute(False), System.ComponentModel.Category("B交互式排序")> Public Property 排序依据 As String
        Get
            GaugepanelTipsEditor.treenode = treenode
            GaugepanelTipsEditor.datasetname = datasetname
            Return _排序依据
        End Get
        Set(ByVal value As String)
            _排序依据 = value
        End Set
    End Property
    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.Category("C操作")> Public Property 转到报表 As Boolean
        Get
            Return _转到报表
        End Get
        Set(ByVal value As Boolean)
            _转到报表 = value
        End Set
    End Property

    ''' <summary>
    ''' Gives ReportParametersEditor the report object, so the target-report editor works against
    ''' the current report.
    ''' </summary>
    <System.ComponentModel.Editor(GetType(ReportParametersEditor), GetType(System.Drawing.Design.UITypeEditor)), System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.Category("C操作")> Public Property 指定报表 As String
        Get
            ReportParametersEditor.modify_object1 = modify_object

            Return _指定报表
        End Get
        Set(ByVal value As String)
            _指定报表 = value
        End Set
    End Property
    <System.ComponentModel.TypeConverterAttribute(GetType(OptionConverter)), System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.Category("C操作")> Public Property 参数名 As String
        Get
            Return _参数名
        End Get
        Set(ByVal value As String)
            _参数名 = value
        End Set
    End Property
    ''' <summary>
    ''' Uses the same FilterExpressionEditor as the filter rows, fed with this object's tree node
    ''' and dataset, to edit the value passed to the target report's parameter.
    ''' </summary>
    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.Category("C操作"), System.ComponentModel.Editor(GetType(FilterExpressionEditor), GetType(System.Drawing.Design.UITypeEditor))> Public Property 编辑值 As String

        Get
            FilterExpressionEditor.treenode = treenode
            FilterExpressionEditor.datasetname = datasetname
            Return _编辑值
        End Get
        Set(ByVal value As String)
            _编辑值 = value
        End Set
    End Property

    ''' <summary>
    ''' Edited through FontStyleEditor. The Font object is stored as given.
    ''' </summary>
    <System.ComponentModel.Editor(GetType(FontStyleEditor), GetType(System.Drawing.Design.UITypeEditor)), System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.Category("A常规")> Public Property 字体样式 As Font

        Get

            Return _字体样式
        End Get
        Set(ByVal value As Font)
            _字体样式 = value
        End Set
    End Property
    ''' <summary>
    ''' Each colour is kept as a Color and an expression string in step. Setting the Color stores
    ''' its Name as the expression, and setting the expression parses it back with
    ''' ColorFromExpression. Named colours round-trip, for example Color.Red and "Red". A colour
    ''' without a name has a hex ARGB Name such as "ff336699", which is read back as the same ARGB
    ''' value.
    ''' </summary>
    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.Category("A常规")> Public Property 字体颜色 As Color
        Get
            Return _字体颜色
        End Get
        Set(ByVal value As Color)
            _字体颜色 = value
            ' Mirrors the Color into ztcolor, so that field now holds a Color rather than an
            ' expression string.
            ztcolor = value
            _字体颜色表达式 = value.Name
        End Set
    End Property
    <System.ComponentModel.Editor(GetType(GaugepanelTipsEditor), GetType(System.Drawing.Design.UITypeEditor)), System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.Category("A常规")> Public Property 字体颜色表达式 As String
        Get
            Return _字体颜色表达式
        End Get
        Set(ByVal value As String)
            _字体颜色表达式 = value
            ' After this line ztcolor holds the expression String. The same Object field can hold
            ' either type.
            ztcolor = value
            ' Parsing back keeps the Color property in step with the text. The border and
            ' background pairs below repeat this pattern with bkcolor and bjcolor.
            _字体颜色 = rp_textbox.rp_textbox.ColorFromExpression(_字体颜色表达式)
        End Set
    End Property
    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.Category("A常规")> Public Property 边框颜色 As Color
        Get
            Return _边框颜色
        End Get
        Set(ByVal value As Color)
            _边框颜色 = value
            bkcolor = value
            _边框颜色表达式 = value.Name
        End Set
    End Property
    <System.ComponentModel.Editor(GetType(GaugepanelTipsEditor), GetType(System.Drawing.Design.UITypeEditor)), System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.Category("A常规")> Public Property 边框颜色表达式 As String
        Get
            Return _边框颜色表达式
        End Get
        Set(ByVal value As String)
            _边框颜色表达式 = value
            bkcolor = value
            _边框颜色 = rp_textbox.rp_textbox.ColorFromExpression(_边框颜色表达式)
        End Set
    End Property
    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.Category("A常规")> Public Property 背景颜色 As Color
        Get
            Return _背景颜色
        End Get
        Set(ByVal value As Color)
            _背景颜色 = value
            bjcolor = value
            _背景颜色表达式 = value.Name
        End Set
    End Property
    <System.ComponentModel.Editor(GetType(GaugepanelTipsEditor), GetType(System.Drawing.Design.UITypeEditor)), System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.Category("A常规")> Public Property 背景颜色表达式 As String
        Get
            Return _背景颜色表达式
        End Get
        Set(ByVal value As String)
            _背景颜色表达式 = value
            bjcolor = value
            _背景颜色 = rp_textbox.rp_textbox.ColorFromExpression(_背景颜色表达式)


        End Set
    End Property
End Class
