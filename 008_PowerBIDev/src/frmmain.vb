' Declares the main form's shared state and handles its construction and teardown. Integer and
' Boolean fields keep selection modes and first-load flags, fixed-size string arrays hold pairs of
' ids, and one instance of each property-page class is created with the form. The constructor
' builds the designer controls after the field initializers have run. Dispose releases the
' component container before the base form cleans up.
Imports PowerBIDev.FunctionModule
Imports PowerBIDev.DataExchange
Imports ADODB
Imports Microsoft.AnalysisServices.AdomdClient
Imports System.Data.SqlClient
Imports System
Imports Microsoft.VisualBasic.Compatibility


Partial Public Class frmmain
    Inherits System.Windows.Forms.Form

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The grid is created by its field initializer, so it already exists when the constructor runs
    ''' InitializeComponent. WithEvents lets methods declared with Handles DataGridView2 receive its
    ''' events.
    ''' </summary>
    Private WithEvents DataGridView2 As System.Windows.Forms.DataGridView = New System.Windows.Forms.DataGridView()

#Region "属性页变量"

    Dim fclass As Integer = 0    '区分是仓库设计还是数据转换
    Dim ftype As Integer = 0  '区分添加类型

#Region "获取库Id数组变量"


    ''' <summary>
    ''' Both flags start True, while pageload below starts False.
    ''' </summary>
    Dim isinitpagetable As Boolean = True    '表属性
    Dim isinitpagefield As Boolean = True    '表字段属性
    Dim defaultdw As String = "bramelin_kd_k3_dw"    '默认数仓

    ''' <summary>
    ''' VB array bounds are inclusive, so each of these arrays has 101 rows (0 to 100) and 2 columns
    ''' (0 to 1). An index of 101 or higher throws IndexOutOfRangeException, and unassigned slots
    ''' hold Nothing.
    ''' </summary>
    Dim fprojid(100, 1) As String    '项目ID
    Dim findustryid(100, 1) As String    '行业ID
    Dim fthemeid(100, 1) As String    '主题id
    Dim ftaskid(100, 1) As String    '任务id
    Dim fthemeconnid(100, 1) As String    '主题连接id
    Dim fthemevarid(100, 1) As String    '主题变量id
    Dim fvarid(100, 1) As String    '变量ID
    Dim fconnid(100, 1) As String    '连接ID
    Dim ftableid(100, 1) As String    '表ID
    Dim fmoditype(100, 1) As String   '表类型
    Dim folapid(100, 1) As String    '数据库ID
    Dim fdsid(100, 1) As String    '数据连接ID
    Dim fdsvid(100, 1) As String   '数据源视图ID
    Dim fdimid(100, 1) As String    '维度ID
    Dim fcubeid(100, 1) As String    'Cube ID
    Dim froleid(100, 1) As String    '角色ID 
    Dim fdrillid(100, 1) As String    '钻取语句ID
    Dim fuserid(100, 1) As String    '用户ID
#End Region

#End Region

#Region "窗体级变量"

    Dim FormulaValue As String = ""   '公式内容
    Dim ConditionsValue As String = ""   '过滤器条件
    Dim DimensionsPrimaryKey As String = ""   '主键
    Dim DimensionsName As String = ""   '命名
    Dim ShiTuScript As String = ""     '视图语句
    Dim ComboBox35Text As String = ""    '关系种类

#End Region

#Region "定义自定义类标量"

    ''' <summary>
    ''' Each property object is created once per form instance and lives as long as the form, so any
    ''' values set on it remain until the form is disposed.
    ''' </summary>
    Dim myReadOnlyPropertyGridProperties As New ReadOnlyPropertyGridProperties    '属性页只读属性
    Dim my解决方案属性 As New SolutionDesign
    Dim my表属性 As New TableFieldDesign
    Dim myCUBE基本信息 As New CUBEBasicInformation
    Dim my度量值 As New Measure
    Dim my计算成员 As New CalculatedMember
    Dim my生成度量值 As New GeneratingMeasure
    Dim my变量属性 As New VariableDesign

    Dim my角色授权信息 As New RoleLicense
    Dim my钻取SQL信息 As New SQLDesign

    Dim my生成文件信息 As New GenerationDTSX
    Dim my读取文件信息 As New ReadDTSXFile
    Dim my来源数据库信息 As New ReadPhysicsTable
    Dim my表字段说明文件 As New ImportFieldDescription
    Dim myOLAP数据库信息 As New ReadOLAPDataBase
    Dim my生成OLAP信息 As New GenerationOLAPDataBase
    Dim my对象编辑 As New StandardLibrary
    Dim my标准库文件 As New StandardLibraryInOut
    Dim my任务属性 As New SQLTaskDesign
    Dim my数据转换主题属性 As New DTSX


    Dim myOLAP数据库属性 As New OLAPDataBaseProperties
    Dim myOLAP数据源属性 As New OLAPDataSourceDesign
    Dim my数据源视图信息 As New DataSourceViewDesign
    Dim my命名计算信息 As New NamedCalculationInformation
    Dim my维度基本信息 As New DimensionsInformation
    Dim my维度属性信息 As New DimensionsProperties
    Dim my层次结构信息 As New HierarchyInformation
    Dim my层次结构级别信息 As New HierarchtLevel

#End Region

#Region "定义自定义数组"
    ''' <summary>
    ''' Each array has 1001 slots, indexed 0 to 1000.
    ''' </summary>
    Dim v_username(1000) As String   '命名计算结尾的 单元数组
    Dim v_Tdestdataname(1000) As String   '维度映射结尾的 单元数组
    Dim v_Tolapname(1000) As String   '生成派生表分区的部分

#End Region

#Region "标准库数组变量"
    ''字段说明导入部分数组变量定义
    Dim cname(100) As String     '标准库名称
    ''' <summary>
    ''' These arrays and cname all have 101 slots (0 to 100). The Integer arrays start at 0,
    ''' cisidentity starts False and the String arrays start as Nothing.
    ''' </summary>
    Dim cdesc(100) As String     '字段中文说明
    Dim cdatatype(100) As String      '数据类型
    Dim clength(100) As Integer       '字段长度
    Dim cscale(100) As Integer     '小数位
    Dim cisidentity(100) As Boolean     '自增标识
    Dim cseedvalue(100) As Integer     '标识种子
    Dim cincrevalue(100) As Integer    '增幅

#End Region

#Region "维度拖动变量和数组"
    Dim m_DragSource As ListBox = Nothing   '二级目录下拉列表
    Dim Sourcelistview As ListView = Nothing  '一级目录指针
    Dim Sourcelistview1 As ListView = Nothing  '二级目录指针
    ''' <summary>
    ''' Holds 101 Graphics references, all Nothing until assigned.
    ''' </summary>
    Dim gp(100) As Graphics    '行指针
    Dim allowset As String = ""  '已指向的字段
    Dim deniset As String = ""   '未指向的字段
#End Region

    Dim pageload As Boolean = False   '区分是不是第一次加载文件了

#Region "定义钻取SQL信息变量"
    Dim SQLColumnText As String = ""   '用于竖向获取字段
    Dim SQLSortText As String = ""   '用于竖向获取主键

    Dim tableused As String = ""   '记录已经使用过的表
    Dim tableused1 As String = ""   '记录已经使用过的表
    Dim hasrelate As Boolean = False   '表示是否已经有了关联关系
#End Region

#Region "定义数据转换主题部分变量"


#End Region

    ''' <summary>
    ''' Field initializers run before the constructor body, so every object declared with New above
    ''' exists before InitializeComponent builds the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' DebuggerNonUserCode marks this method so the debugger steps over it when only user code is
    ''' shown.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The container is disposed only on an explicit Dispose call (disposing True) and only
            ' when it was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The Finally block makes sure the base form is disposed even if disposing the
            ' components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
