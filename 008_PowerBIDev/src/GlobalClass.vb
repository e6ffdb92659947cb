''' <summary>
''' Holds shared String arrays named after design screens and their properties, with no instance
''' members. Friend lets any code in the assembly read or replace them, so their contents are global
''' state seen by every caller.
''' </summary>
Public Class GlobalClass
    ''' <summary>
    ''' Declaring with (0) gives an upper bound of 0, so each array starts with one element, index
    ''' 0, holding Nothing. Holding more entries needs ReDim or a new array.
    ''' </summary>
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
    ''' <summary>
    ''' The double leading underscore is part of this field's name and must be kept when referring
    ''' to it.
    ''' </summary>
    Friend Shared __角色_成员类型(0) As String
End Class
