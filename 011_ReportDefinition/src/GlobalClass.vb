''' <summary>
''' Holds only Friend Shared string arrays, with no methods or other logic, so any code in the
''' assembly reads and writes the same arrays. Each array is declared with upper bound 0, so it
''' starts as a single element set to Nothing until other code fills, replaces or resizes it. Each
''' name joins two parts with an underscore, as in _数据源_连接类型 or _SQL任务设计_数据源. Because the arrays are
''' shared and mutable, a change made by one form is seen by every later reader.
''' </summary>
Public Class GlobalClass
    Friend Shared _仪表盘常规_类型(0) As String
    Friend Shared _仪表盘常规_数据集(0) As String
    Friend Shared _筛选器_表达式(0) As String
    Friend Shared _dataset筛选器_表达式(0) As String
    Friend Shared _筛选器_类型(0) As String
    Friend Shared _筛选器_运算符(0) As String
    Friend Shared _图表设置筛选器_表达式(0) As String
    Friend Shared _图表设置筛选器_类型(0) As String
    Friend Shared _图表设置筛选器_运算符(0) As String
    Friend Shared _参数属性_值(0) As String
    Friend Shared _定义标签_值(0) As String
    Friend Shared _范围填充_红(0) As String
    Friend Shared _范围填充_黄(0) As String
    Friend Shared _范围填充_绿(0) As String
    Friend Shared _指针填充(0) As String
    Friend Shared _图表设置_A数据集(0) As String
    Friend Shared _图表设置_C列表组_方向(0) As String
    Friend Shared _图表设置_D列表组_方向(0) As String
    Friend Shared _图表值区域_值(0) As String

    Friend Shared _常规_数据集(0) As String
    Friend Shared _交互式排序_排序内容(0) As String
    Friend Shared _分组信息_方向(0) As String
    Friend Shared _分组信息_可见性(0) As String
    Friend Shared _分组信息_报表项切换显示(0) As String

    Friend Shared _新建共享数据源_连接类型(0) As String
    Friend Shared _数据源_数据源类型(0) As String
    Friend Shared _数据源_连接类型(0) As String
    Friend Shared _上传_上传类型(0) As String

    Friend Shared _参数常规_数据类型(0) As String
    Friend Shared _参数常规_参数可见性(0) As String
    Friend Shared _参数可用值_数据集(0) As String
    Friend Shared _参数默认值_数据集(0) As String
    Friend Shared _参数可用值_值字段(0) As String
    Friend Shared _参数可用值_标签字段(0) As String
    Friend Shared _参数默认值_值字段(0) As String

    Friend Shared _参数可用值_可用值类型(0) As String
    Friend Shared _参数默认值_默认值类型(0) As String

    Friend Shared _数据集查询_数据源(0) As String

    Friend Shared _解决方案设计_行业(0) As String
    Friend Shared _OLAP数据库设计_版本(0) As String
    Friend Shared _OLAP数据源设计_数据源类型(0) As String
    Friend Shared _数据源视图设计_来源视图(0) As String
    Friend Shared _维度设计_维度类型(0) As String
    Friend Shared _维度设计_来源视图(0) As String
    Friend Shared _维度设计_用途(0) As String
    Friend Shared _维度设计_依据属性(0) As String
    Friend Shared _维度设计_排序依据(0) As String
    Friend Shared _维度设计_对应类型(0) As String
    Friend Shared _多维数据集设计_来源视图(0) As String
    Friend Shared _多维数据集设计_时间基于(0) As String
    Friend Shared _多维数据集设计_类型(0) As String
    Friend Shared _多维数据集设计_计算成员类型(0) As String
    Friend Shared _表字段设计_数据源(0) As String
    Friend Shared _表字段设计_增量更新属性1(0) As String
    Friend Shared _表字段设计_增量更新属性2(0) As String
    Friend Shared _表字段设计_增量更新时间基于(0) As String
    Friend Shared _表字段设计_表类型(0) As String
    Friend Shared _表字段设计_表属于(0) As String
    Friend Shared _变量设计_数据类型(0) As String
    Friend Shared _数据转换主题设计_主题类型(0) As String
    Friend Shared _读取DTSX文件_主题类型(0) As String
    Friend Shared _读取物理表_来源数据源(0) As String
    Friend Shared _读取OLAP数据库_OLAP数据库名称(0) As String
    Friend Shared _标准库设计_对象大类(0) As String
    Friend Shared _标准库设计_对象属性(0) As String
    Friend Shared _钻取SQL设计_来源OLAP(0) As String
    Friend Shared _钻取SQL设计_来源CUBE(0) As String
    Friend Shared _钻取SQL信息_排序类型(0) As String
    Friend Shared _SQL查询构建器_数据源(0) As String
    Friend Shared _SQL查询构建器_数据源视图(0) As String
    Friend Shared _SQL查询构建器_排序类型(0) As String
    Friend Shared _SQL任务设计_目的表(0) As String
    Friend Shared _SQL任务设计_任务类型(0) As String
    Friend Shared _SQL任务设计_SQL来源(0) As String
    Friend Shared _SQL任务设计_目的(0) As String
    Friend Shared _SQL任务设计_数据源(0) As String

End Class
