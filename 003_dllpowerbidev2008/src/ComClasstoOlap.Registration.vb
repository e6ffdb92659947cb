' Checks module licences: readregistcode reads the stored registration code, decodes it with the
' pbcode.code COM object and compares each module's granted days with days since issue.
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Windows.Forms
Imports Microsoft.SqlServer.Dts.Runtime
Imports Microsoft.SqlServer.Dts.Pipeline.Wrapper

Imports Microsoft.SqlServer.Dts.Runtime.Wrapper

Imports Microsoft.AnalysisServices
Imports System.Data.OleDb
Imports ADODB

Partial Public Class ComClasstoOlap

    ''' <summary>
    ''' 比较两个数，如果含有-1，返回另一个数字
    ''' </summary>
    Public Function getmin(ByVal p1 As Integer, ByVal p2 As Integer) As Integer
        ' -1 means no value, so getmin(-1, 5) = 5; if both are -1, -1 is returned.
        If p1 = -1 Then
            Return p2
        ElseIf p2 = -1 Then
            Return p1
        Else
            Return Math.Min(p1, p2)
        End If

    End Function

    Public Shared Function readregistcode(ByVal modulename, ByVal connstr) As Boolean

        Dim objDES = CreateObject("pbcode.code")

        Dim infoarr() As String
        Dim registinfo, codestr, modulepwd, ttdate, registdate, usertype As String
        Dim sql As String = "select registcode from userinfo "

        registinfo = sqlexec.getsqlvalue(sql, connstr, "string")
        '对信息解密
        If registinfo = "" Then Return False

        ' The decoded text needs at least three "//"-separated parts for the indexing below.
        registinfo = objDES.decode(2, registinfo)

        '解密后分离注册码和加密值
        infoarr = Split(registinfo, "//")
        codestr = infoarr(0)
        modulepwd = infoarr(1)
        usertype = infoarr(2)

        ' Characters 5-6, 7-8 and 9-10 of the third part are read as year, month and day of issue.
        Dim giveday As DateTime = CDate(Mid(usertype, 7, 2) & "/" & Mid(usertype, 9, 2) & "/20" & Mid(usertype, 5, 2))

        '先判断名称是否含有这代码
        If InStr(codestr, modulename) Then
            '获取剩下天数
            ttdate = Mid(codestr, InStr(codestr, modulename) + 3, InStr(InStr(codestr, modulename), codestr, "-") - InStr(codestr, modulename) - 3)
            ' Takes the text from three characters past the module name's position up to the next
            ' "-", e.g. "ABC090-" with module "ABC" gives 90.
            ttdate = CInt(ttdate)
            ' 1000 means no expiry; otherwise granted days minus days elapsed must stay positive.
            If ttdate = "1000" Then
                Return True
            ElseIf ttdate - (DateDiff("d", giveday, Today, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)) > 0 Then
                Return True
            Else
                Return False
            End If

        Else
            Return False
        End If

    End Function
End Class
