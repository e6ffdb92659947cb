' PowerBIDev's globals (frmmain also addresses them as Module1.conndw ...): the login connection,
' the ids of the objects being edited, the report settings and the check helpers of the rights tree.
Imports Microsoft.AnalysisServices.AdomdClient

Module Module1

    '登录 (set by fmLogin)
    Public conndw As String, connectionString As String, servername As String
    Public DataBaseName As String = "", LoginUser As String = "", LoginPWD As String = ""
    Public sqlversion As String
    Public isdv, isdvadv, isdtsx, isolap, isdesktop, isreports, isreport As Boolean

    '当前对象
    Public projid, tableid, connid, olapid, dsvid, roleid, userid, moditype As Integer
    Public cubeid As String
    Public cubeid1 As Integer
    Public sourcetableid, desttableid, dsvid1, destconnid As Integer
    Public sourcetablename, desttablename, sourcefieldname, destfieldname As String
    Public relationtype As Integer
    Public cubename, olapname, olapversion As String
    Public iscomboinit As Boolean
    Public showname As Boolean '是否显示Name属性
    Public stepto As String
    Public autosql As String
    Public rootnode, dwnode, dtsnode, olapnode, desknode As TreeNode
    Public molap_cnActiveConnection As AdomdConnection

    '报告
    Public connsource As String, conndest As String
    Public pageload As Boolean
    Public reportconnstr As String
    Public curformat As String
    Public txt As String
    Public strServer As String
    Public fileiteminport As String
    Public elfolder As String = "C:\powerbi\report"
    '报告方案设计 (frmProject and its item dialogs frmrpt_SQL, frmrpt_MDX, frmrpt_itemexport)
    Public tvwItemNodeMouseClickName As String
    Public vconnstr As String
    Public pro_id As Integer
    Public itemcontent As String

    '菜单权限树 (fmodiuser): a checked node checks its children; a parent follows its children when
    'they agree, and is checked (with its ancestors) when they differ. pageload marks changes made
    'here so AfterCheck does not spread them again.
    Public Sub setSelect(ByVal curNode As TreeNode)
        For Each subNode As TreeNode In curNode.Nodes
            pageload = True
            subNode.Checked = curNode.Checked
            If Not subNode.FirstNode Is Nothing Then setSelect(subNode)
        Next
    End Sub

    Public Sub setparentSelect(ByVal curNode As TreeNode, ByVal ischecked As Boolean)
        If curNode Is Nothing Then Exit Sub
        Dim same As Boolean = True
        For Each subNode As TreeNode In curNode.Nodes
            If subNode.Checked <> ischecked Then same = False : Exit For
        Next
        pageload = True
        curNode.Checked = If(same, ischecked, True)
        setparentSelect(curNode.Parent, If(same, ischecked, True))
    End Sub

End Module

'TipMsg (询问1) answers OK = 1
Public Enum Answer
    Yes = 1
End Enum
