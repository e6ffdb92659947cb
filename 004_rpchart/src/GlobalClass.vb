''' <summary>
''' Holds the shared option arrays that OptionConverter offers in the property grid, one per
''' property and category pair. Each array starts with a single Nothing element and is replaced as a
''' whole, as ReportParametersEditor does with _参数.
''' </summary>
Public Class GlobalClass
        Public Shared _仪表盘常规_类型(0) As String
        Public Shared _仪表盘常规_数据集(0) As String
        Public Shared _筛选器_表达式(0) As String
        Public Shared _筛选器_类型(0) As String
        Public Shared _筛选器_运算符(0) As String
        Public Shared _图表设置筛选器_表达式(0) As String
        Public Shared _图表设置筛选器_类型(0) As String
        Public Shared _图表设置筛选器_运算符(0) As String
        Public Shared _参数属性_值(0) As String
        Public Shared _定义标签_值(0) As String
        Public Shared _范围填充_红(0) As String
        Public Shared _范围填充_黄(0) As String
        Public Shared _范围填充_绿(0) As String
        Public Shared _指针填充(0) As String
        Public Shared _图表设置_A数据集(0) As String
        Public Shared _图表设置_C列表组_方向(0) As String
        Public Shared _图表设置_D列表组_方向(0) As String
    '值区域 
    Public Shared _图表值区域_值(0) As String
    '报表参数
    Public Shared _参数(0) As String
End Class
