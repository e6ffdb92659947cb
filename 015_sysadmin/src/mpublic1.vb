' Shared helpers for a database setup and administration tool. They cover single-value and
' existence queries, transactional script execution and connection checks over ADO, plus
' check-state propagation in a tree, a message box wrapper and a completion log. Most failures are
' reported through TipMsg. getsqlvalue1 and executeSQLbyTran1 instead append the message to the
' shared errcode, so a long run can continue and collect errors. writesysadminerror later reads
' errcode and the progress text in errcode1 to write the log and optionally send it. The tree
' helpers set the shared pageload flag before each Checked change.
Option Strict Off
Option Explicit On
Imports ADODB
Imports System.Xml
Imports Microsoft.VisualBasic.Compatibility.VB6
Module mpublic1

    ''' <summary>
    ''' Message box kinds for TipMsg: info, warning, forbidden, error and two question kinds.
    ''' TipMsg's Select Case matches on these numeric values.
    ''' </summary>
    Public Enum Tips
        提示 = 0
        警告 = 1
        禁止 = 2
        错误 = 3
        询问1 = 4
        询问2 = 5
    End Enum
    ''' <summary>
    ''' Expects the first element to be strkey1 with strkey2 as its first child, holding one element
    ''' whose text is the value.
    ''' On any failure the exception message is returned in place of the value.
    ''' </summary>
    Public Function readxml(ByVal filename As String, ByVal strkey1 As String, ByVal strkey2 As String) As String

        ' Create an XmlReader
        Dim settings As XmlReaderSettings = New XmlReaderSettings()
        readxml = "kingdee"
        Try
            Using reader As XmlReader = XmlReader.Create(filename)

                ' Read moves to the first node. ReadStartElement then skips any declaration or
                ' whitespace before checking the name, so a name mismatch throws and its message
                ' is returned.
                reader.Read()
                reader.ReadStartElement(strkey1)
                reader.ReadStartElement(strkey2)
                readxml = reader.ReadElementString
                ' The value is already assigned at this point. If anything other than the two
                ' closing tags follows, the exception replaces the value with its message.
                reader.ReadEndElement()
                reader.ReadEndElement()

            End Using

        Catch ex As Exception
            readxml = ex.Message.ToString
        End Try

    End Function

    Public Sub writesysadminerror(ByVal dwstime As Date)
        Dim dd As Integer
        Dim vp As String
        Try
            ' An unset Date equals 0001-01-01. A start time that was never recorded therefore
            ' reports zero elapsed time instead of a huge span.
            If dwstime = "0001-1-1" Then
                diff = 0
            Else
                diff = DateDiff(DateInterval.Second, dwstime, Now)
            End If
            ' Int floors each part when splitting seconds into hours, minutes and seconds; for
            ' example, 3725 seconds gives 1 hour, 2 minutes and 5 seconds.
            hdiff = Int(diff / 3600)
            mdiff = Int((diff - hdiff * 3600) / 60)
            sdiff = diff - hdiff * 3600 - mdiff * 60
            '写文件
            fs = CreateObject("scripting.FileSystemObject")
            Dim objTxtFile As IO.StreamWriter
            ' CreateText overwrites any earlier log, so the file holds only the latest run. If the
            ' directory is missing, the Catch shows the exception and nothing is written.
            objTxtFile = IO.File.CreateText("c:\powerbi\powerbierr.txt")

            ' An empty errcode means no step reported an error. errcode1 holds the accumulated
            ' progress text and is rewritten here with a heading and the elapsed time.
            If Trim(errcode) = "" Then
                errcode1 = "顺利结束！" & vbCrLf & errcode1 & vbCrLf & "更新结束,共用时" & CStr(hdiff) & "小时" & CStr(mdiff) & "分钟" & CStr(sdiff) & "秒" & vbCrLf
                objTxtFile.Write(errcode1)
                objTxtFile.Close()
                TipMsg("操作成功！", Tips.提示)
            Else
                '写文件
                errcode1 = "发生错误！" & vbCrLf & errcode1 & vbCrLf & "最后错误信息:" & errcode & vbCrLf & "安装结束,共用时" & CStr(hdiff) & "小时" & CStr(mdiff) & "分钟" & CStr(sdiff) & "秒" & vbCrLf
                objTxtFile.Write(errcode1)
                objTxtFile.Close()
                ' The question box offers OK and Cancel. OK returns DialogResult value 1, which is
                ' what dd is compared with below.
                dd = TipMsg("操作过程中发生了错误，错误信息保存在c:\powerbi\powerbierr.txt中！您需要直接发送到软件供应商的技术支持吗？", Tips.询问1)

                If dd = 1 Then
                    ' The reply address is asked for only while vemail is empty; later calls reuse
                    ' the stored value.
                    If vemail = "" Then
                        vemail = InputBox("请正确输入回复邮箱，以便我们与您联系！", "回复邮箱", , TwipsToPixelsX(4000), TwipsToPixelsY(1000))
                    End If
                    vp = "操作发生错误！产品序列号：" & vprodcode & "客户名称：" & vcustname
                    vp = dl2.sendlog(vcustname, vemail, vp, errcode1, vprodcode, "", "系统管理错误")
                    ' sendlog's reply counts as a failure when it contains the phrase for "an
                    ' error occurred".
                    If InStr(vp, "发生错误") <> 0 Then
                        TipMsg(vp & "，您可以手工发送给我们的技术支持！", Tips.提示)
                    Else
                        TipMsg("成功发送！我们会尽快给您回复！", Tips.提示)
                    End If
                End If

            End If

        Catch err As Exception
            TipMsg(err.Message.ToString, Tips.提示)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the first column of the first row as text. With no rows, or after showing an error,
    ''' it returns "" when returndatatype is "string" and "0" for any other value, so numeric
    ''' callers can convert the result directly.
    ''' </summary>
    Public Function getsqlvalue(ByVal strSQL As String, ByVal connsource As String, ByVal returndatatype As String) As String
        Dim conn As New ADODB.Connection
        Dim Rs As New ADODB.Recordset
        Try
            conn.Open(connsource)
            Rs = conn.Execute(strSQL)
            If Rs.EOF = False Then
                getsqlvalue = Rs.Fields(0).Value.ToString
            ElseIf returndatatype = "string" Then
                getsqlvalue = ""

            Else
                getsqlvalue = "0"
            End If

        Catch ex As Exception
            TipMsg(ex.Message, Tips.提示)
            If returndatatype = "string" Then
                getsqlvalue = ""

            Else
                getsqlvalue = "0"
            End If
        Finally
            ' Runs whether or not the query worked, so the connection is not left open.
            If conn.State <> ObjectStateEnum.adStateClosed Then conn.Close()
            conn = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Same result rules as getsqlvalue, but errors are appended silently to errcode so that
    ''' writesysadminerror can report them at the end.
    ''' </summary>
    Public Function getsqlvalue1(ByVal strSQL As String, ByVal connsource As String, ByVal returndatatype As String) As String
        Dim conn As New ADODB.Connection
        Dim Rs As New ADODB.Recordset
        Try
            conn.Open(connsource)
            Rs = conn.Execute(strSQL)
            If Rs.EOF = False Then
                getsqlvalue1 = Rs.Fields(0).Value.ToString
            ElseIf returndatatype = "string" Then
                getsqlvalue1 = ""

            Else
                getsqlvalue1 = "0"
            End If

        Catch ex As Exception
            ' Successive messages are concatenated with no separator.
            errcode = errcode & ex.Message.ToString
            If returndatatype = "string" Then
                getsqlvalue1 = ""

            Else
                getsqlvalue1 = "0"
            End If
        Finally
            If conn.State <> ObjectStateEnum.adStateClosed Then conn.Close()
            conn = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Runs the whole script in one transaction, so either all of it commits or none does. A
    ''' failure rolls back and shows the message. The connection opens before the Try, so a bad
    ''' connection string throws to the caller.
    ''' </summary>
    Public Sub executeSQLbyTran(ByVal strSQL As String, ByVal connsource As String)
        Dim conn As New ADODB.Connection
        conn.Open(connsource)
        ' Zero removes the command timeout, so long scripts are not cut off.
        conn.CommandTimeout = 0
        conn.BeginTrans()
        Try
            conn.Execute(strSQL)
            conn.CommitTrans()
        Catch ex As Exception
            conn.RollbackTrans()
            TipMsg(ex.Message, Tips.提示)
        Finally
            conn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Same as executeSQLbyTran, except the error text goes to errcode instead of a message box.
    ''' </summary>
    Public Sub executeSQLbyTran1(ByVal strSQL As String, ByVal connsource As String)
        Dim conn As New ADODB.Connection
        conn.Open(connsource)
        conn.CommandTimeout = 0
        conn.BeginTrans()
        Try
            conn.Execute(strSQL)
            conn.CommitTrans()
        Catch ex As Exception
            conn.RollbackTrans()
            errcode &= ex.Message.ToString
        Finally
            conn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Returns "1" if the query yields a row, "0" if not, or text beginning with the error prefix.
    ''' Callers must test the string rather than convert it. An empty script is rejected before
    ''' connecting, but an open failure throws to the caller.
    ''' </summary>
    Public Function hasrecord(ByVal strSQL As String, ByVal connsource As String) As String
        If strSQL = "" Then
            hasrecord = "发生错误：SQL脚本为空！"
            Exit Function
        End If
        Dim conn = New ADODB.Connection
        Dim rs = New ADODB.Recordset

        conn.Open(connsource)

        Try
            rs = conn.Execute(strSQL)
            If rs.EOF = False Then
                hasrecord = "1"
            Else
                hasrecord = "0"
            End If
        Catch ex As Exception

            ' Single quotes, CR and LF become "|", so the returned message stays on one line with
            ' no single quote.
            hasrecord = "发生错误：" & Replace(ex.Message, "'", "|")
            hasrecord = Replace(hasrecord, Chr(13), "|")
            hasrecord = Replace(hasrecord, Chr(10), "|")

        Finally
            conn.Close()
        End Try

    End Function
    ''' <summary>
    ''' Depth-first over descendants only, not the node itself. It returns true as soon as any child
    ''' or deeper node is checked, and false for a leaf.
    ''' </summary>
    Public Function getchecked(ByVal node As TreeNode) As Boolean
        Dim n As TreeNode
        Dim cc As Boolean
        For Each n In node.Nodes
            If n.Checked = True Then
                getchecked = True
                Exit Function
            End If
            cc = getchecked(n)
            If cc = True Then
                getchecked = cc
                Exit Function
            End If
        Next
        getchecked = False
    End Function
    ''' <summary>
    ''' Copies curNode's state to every descendant. pageload is set before each assignment because
    ''' changing Checked raises the tree's check events.
    ''' </summary>
    Public Sub setSelect(ByVal curNode As TreeNode)
        Dim ltrSubNode As TreeNode
        For Each ltrSubNode In curNode.Nodes
            pageload = True
            ltrSubNode.Checked = curNode.Checked
            If ltrSubNode.FirstNode Is Nothing Then
            Else
                setSelect(ltrSubNode)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Only leaves receive ischecked; nodes that have children keep their current state.
    ''' </summary>
    Public Sub setSelect1(ByVal curNode As TreeNode, ByVal ischecked As Boolean)
        Dim ltrSubNode As TreeNode
        For Each ltrSubNode In curNode.Nodes
            pageload = True
            If ltrSubNode.FirstNode Is Nothing Then
                ltrSubNode.Checked = ischecked
            Else
                setSelect1(ltrSubNode, ischecked)
            End If

        Next
    End Sub
    ''' <summary>
    ''' Changes only the direct children, not deeper levels.
    ''' </summary>
    Public Sub setSelect2(ByVal curNode As TreeNode, ByVal ischecked As Boolean)
        Dim ltrSubNode As TreeNode
        For Each ltrSubNode In curNode.Nodes
            pageload = True
            ltrSubNode.Checked = ischecked
        Next
    End Sub
    ''' <summary>
    ''' Walks up from curNode. If all its children match ischecked, or it has none, it takes
    ''' ischecked and the parent is tested the same way; otherwise it becomes checked and every
    ''' ancestor is forced checked. For example, unchecking one of two checked siblings leaves the
    ''' parent and all ancestors checked.
    ''' </summary>
    Public Sub setparentSelect(ByVal curNode As TreeNode, ByVal ischecked As Boolean)
        Dim ltrSubNode As TreeNode
        Dim b As Boolean
        ' Recursion ends above the root, whose Parent is Nothing.
        If curNode Is Nothing Then Exit Sub
        b = True
        For Each ltrSubNode In curNode.Nodes

            If ltrSubNode.Checked <> ischecked Then
                b = False
                Exit For
            End If

        Next
        If b = True Then
            pageload = True
            curNode.Checked = ischecked
            setparentSelect(curNode.Parent, ischecked)
        Else
            pageload = True
            curNode.Checked = True
            setparentSelect(curNode.Parent, True)
        End If
    End Sub

    ''' <summary>
    ''' Maps each Tips value to a caption, buttons and icon, and returns the button pressed. Warning
    ''' and question boxes make the second button the default, so Enter picks No or Cancel rather
    ''' than the affirmative choice.
    ''' </summary>
    Public Function TipMsg(ByVal Message As String, Optional ByVal TipsType As Tips = Tips.提示) As System.Windows.Forms.DialogResult
        Select Case TipsType
            Case 0
                TipMsg = System.Windows.Forms.MessageBox.Show(Message, "提示", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
            Case 1
                TipMsg = System.Windows.Forms.MessageBox.Show(Message, "警告", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Warning, System.Windows.Forms.MessageBoxDefaultButton.Button2)
            Case 2
                TipMsg = System.Windows.Forms.MessageBox.Show(Message, "禁止", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            Case 3
                TipMsg = System.Windows.Forms.MessageBox.Show(Message, "错误", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Case 4
                TipMsg = System.Windows.Forms.MessageBox.Show(Message, "询问", System.Windows.Forms.MessageBoxButtons.OKCancel, System.Windows.Forms.MessageBoxIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button2)
            Case 5
                TipMsg = System.Windows.Forms.MessageBox.Show(Message, "询问", System.Windows.Forms.MessageBoxButtons.YesNoCancel, System.Windows.Forms.MessageBoxIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button2)
        End Select
    End Function
    ''' <summary>
    ''' Only checks that the connection opens; the user is told of both success and failure.
    ''' </summary>
    Public Function connok(ByVal connstr1 As String) As Boolean
        Dim con As ADODB.Connection
        Dim rs As ADODB.Recordset
        Try
            con = New ADODB.Connection
            con.Open(connstr1)
            connok = True
            TipMsg("数据连接测试成功！", Tips.提示)
        Catch ex As Exception
            TipMsg("连接错误: " & ex.Message.ToString, Tips.提示)
            connok = False
        Finally
            rs = Nothing
            If con IsNot Nothing AndAlso con.State <> ObjectStateEnum.adStateClosed Then con.Close()
            con = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Compares the input with the stored password of the admin user, and shows a message on any
    ''' mismatch.
    ''' </summary>
    Public Function rightconfirm(ByVal password1 As String, ByVal conndest As String) As Boolean
        Dim strSQL As String
        Dim adminuser As String = "admin"
        strSQL = "select userpassword from t_user where username='" & adminuser & "'"
        ' Query errors go to errcode and yield "", so an empty value only counts when the admin row exists.
        Dim storedpassword As String = getsqlvalue1(strSQL, conndest, "string")
        If password1 = storedpassword AndAlso (storedpassword <> "" OrElse getsqlvalue1("select count(*) from t_user where username='" & adminuser & "'", conndest, "number") <> "0") Then
            rightconfirm = True

        Else
            TipMsg("密码不正确！", Tips.提示)

            rightconfirm = False
        End If

    End Function
    ''' <summary>
    ''' True when destdataname is listed in the server's sysdatabases; single quotes in the name are
    ''' doubled for the literal. Open or query errors show a message and return False.
    ''' </summary>
    Public Function connokdata(ByRef connstr1 As String, ByVal destdataname As String) As Boolean
        Dim conn1 = New ADODB.Connection
        Dim strsql As String
        Dim rs As New ADODB.Recordset

        Try
            conn1.Open(connstr1)
            strsql = "select * from sysdatabases where name='" & Replace(destdataname, "'", "''") & " '"
            rs = conn1.Execute(strsql)
            If rs.EOF = False Then
                connokdata = True

            Else
                TipMsg("找不到数据库：" & destdataname, Tips.提示)
                connokdata = False
            End If

        Catch ex As Exception
            TipMsg("连接错误: " & ex.Message.ToString, Tips.提示)
            connokdata = False
        Finally
            If rs IsNot Nothing AndAlso rs.State <> ObjectStateEnum.adStateClosed Then rs.Close()
            rs = Nothing
            If conn1.State <> ObjectStateEnum.adStateClosed Then conn1.Close()
            conn1 = Nothing
        End Try
    End Function

    ''' <summary>
    ''' A missing database is accepted at once. An existing one is accepted only if the user
    ''' confirms overwriting it with OK.
    ''' </summary>
    Public Function connokdest(ByRef connstr1 As String, ByVal destdataname As String) As Boolean
        Dim conn1 = New ADODB.Connection
        Dim strsql As String
        Dim rs As New ADODB.Recordset
        Dim ua As String
        Try
            conn1.Open(connstr1)
            strsql = "select * from sysdatabases where name='" & Replace(destdataname, "'", "''") & " '"
            rs = conn1.Execute(strsql)
            If rs.EOF = False Then
                ua = TipMsg("该数据仓库已经存在，请取消后重新录入！如果确定继续安装，将覆盖原数据仓库！", Tips.询问1)
                ' ua holds the dialog result as text. With Option Strict Off it is compared
                ' numerically, and 1 is OK.
                If ua = 1 Then
                    connokdest = True
                Else
                    connokdest = False
                End If
            Else
                TipMsg("数据连接测试成功！", Tips.提示)
                connokdest = True
            End If
        Catch ex As Exception
            TipMsg("连接错误: " & ex.Message.ToString, Tips.提示)
            connokdest = False
        Finally
            If rs IsNot Nothing AndAlso rs.State <> ObjectStateEnum.adStateClosed Then rs.Close()
            rs = Nothing
            If conn1.State <> ObjectStateEnum.adStateClosed Then conn1.Close()
            conn1 = Nothing


        End Try
    End Function
    ''' <summary>
    ''' The opposite of connokdest: the group database must already exist, and the user must confirm
    ''' it with OK.
    ''' </summary>
    Public Function connokdest_groupsetup(ByRef connstr1 As String, ByVal destdataname As String) As Boolean
        Dim conn1 = New ADODB.Connection
        Dim strsql As String
        Dim rs As New ADODB.Recordset
        Dim ua As String
        Try
            conn1.Open(connstr1)
            strsql = "select * from sysdatabases where name='" & Replace(destdataname, "'", "''") & " '"
            rs = conn1.Execute(strsql)
            If rs.EOF = False Then
                ua = TipMsg("您确定该数据仓库为集团数据仓库吗？", Tips.询问1)
                If ua = 1 Then
                    connokdest_groupsetup = True
                Else
                    connokdest_groupsetup = False
                End If
            Else
                TipMsg("集团数据仓库不存在！", Tips.提示)
                connokdest_groupsetup = False
            End If
        Catch ex As Exception
            TipMsg("连接错误: " & ex.Message.ToString, Tips.提示)
            connokdest_groupsetup = False
        Finally
            If rs IsNot Nothing AndAlso rs.State <> ObjectStateEnum.adStateClosed Then rs.Close()
            rs = Nothing
            If conn1.State <> ObjectStateEnum.adStateClosed Then conn1.Close()
            conn1 = Nothing


        End Try
    End Function

    ''' <summary>A copy of a (rows, columns) array with about twice the rows, for a table longer than
    ''' the array.</summary>
    Public Function growRows(ByVal arr(,) As String) As String(,)
        ' For an old row upper bound u, the new upper bound is 2u+1. So 10 rows (u = 9) become 20
        ' (upper bound 19); the columns are unchanged and the added rows are Nothing.
        Dim bigger(arr.GetUpperBound(0) * 2 + 1, arr.GetUpperBound(1)) As String
        For i As Integer = 0 To arr.GetUpperBound(0)
            For j As Integer = 0 To arr.GetUpperBound(1)
                bigger(i, j) = arr(i, j)
            Next
        Next
        Return bigger
    End Function
    ''' <summary>
    ''' Searches rows 0 to vTotal inclusive for a trimmed column-1 value equal to vName. It returns
    ''' column 0 of the first match, or "0" when none matches. vTotal must not exceed the row upper
    ''' bound.
    ''' </summary>
    Public Function getArrValue(ByVal arr(,) As String, ByVal vName As String, ByVal vTotal As Integer) As String
        Dim ii As Integer
        getArrValue = "0"
        For ii = 0 To vTotal
            If Trim(arr(ii, 1)) = vName Then
                getArrValue = arr(ii, 0)
                Exit For
            End If
        Next
    End Function

End Module
