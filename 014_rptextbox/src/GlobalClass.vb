''' <summary>
''' Process-wide shared arrays, visible to every form and editor. New String(0) {} creates one
''' element holding Nothing, not an empty array, so Length starts at 1.
''' </summary>
Public Class GlobalClass
    ''' <summary>
    ''' Each field is Public Shared and not ReadOnly, so any code can replace the array or write an
    ''' element, and every reader sees the change; a caller still holding the old array keeps the
    ''' old one.
    ''' </summary>
    Public Shared _仪表盘常规_类型() As String = New String(0) {}
    Public Shared _仪表盘常规_数据集() As String = New String(0) {}
    Public Shared _筛选器_表达式() As String = New String(0) {}
    Public Shared _筛选器_类型() As String = New String(0) {}
    Public Shared _筛选器_运算符() As String = New String(0) {}
    Public Shared _图表设置筛选器_表达式() As String = New String(0) {}
    Public Shared _图表设置筛选器_类型() As String = New String(0) {}
    Public Shared _图表设置筛选器_运算符() As String = New String(0) {}
    Public Shared _参数属性_值() As String = New String(0) {}
    ''' <summary>
    ''' Index 0 is valid from the start but holds Nothing, so calling a String method such as Trim
    ''' on it without a check throws NullReferenceException.
    ''' </summary>
    Public Shared _定义标签_值() As String = New String(0) {}
    Public Shared _范围填充_红() As String = New String(0) {}
    Public Shared _范围填充_黄() As String = New String(0) {}
    Public Shared _范围填充_绿() As String = New String(0) {}
    Public Shared _指针填充() As String = New String(0) {}
    Public Shared _图表设置_A数据集() As String = New String(0) {}
    Public Shared _图表设置_C列表组_方向() As String = New String(0) {}
    Public Shared _图表设置_D列表组_方向() As String = New String(0) {}
    Public Shared _图表值区域_值() As String = New String(0) {}
    Public Shared _常规_数据集() As String = New String(0) {}
    Public Shared _交互式排序_排序内容() As String = New String(0) {}
    Public Shared _分组信息_方向() As String = New String(0) {}
    Public Shared _分组信息_可见性() As String = New String(0) {}
    Public Shared _分组信息_报表项切换显示() As String = New String(0) {}
    ''' <summary>
    ''' These initializers run once, before the class is first used, so every field starts at one
    ''' Nothing element.
    ''' </summary>
    Public Shared _参数() As String = New String(0) {}
End Class
