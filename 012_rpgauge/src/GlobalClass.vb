''' <summary>
''' Shared one-element string arrays that hold the choices OptionConverter turns into drop-down
''' lists, one array per property; callers replace them to change what the grid offers.
''' </summary>
Public Class GlobalClass
    Public Shared _仪表盘常规_类型(0) As String
    Public Shared _仪表盘常规_数据集(0) As String

    Public Shared _筛选器_表达式(0) As String
    Public Shared _筛选器_类型(0) As String
    Public Shared _筛选器_运算符(0) As String

    Public Shared _参数属性_值(0) As String
    Public Shared _定义标签_值(0) As String

    Public Shared _范围填充_红(0) As String
    Public Shared _范围填充_黄(0) As String
    Public Shared _范围填充_绿(0) As String
    Public Shared _指针填充(0) As String

    Public Shared _参数(0) As String


End Class
