' Holds one shared ODBCTool.Dsn instance that the whole project can use.
Imports ADODB
Imports System.IO

Imports System
Imports System.Security.Cryptography
Imports System.Net.Mail
Imports System.Net.Mime
Imports System.Text.encoding
Imports System.Xml
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Module mpublic1
    ''' <summary>
    ''' Expects
    ''' &lt;strkey1&gt;&lt;strkey2&gt;&lt;child&gt;value&lt;/child&gt;&lt;/strkey2&gt;&lt;/strkey1&gt;
    ''' and returns the child's text; the child's name is not checked. A mismatched name or an extra
    ''' sibling throws, and the exception message is then returned in place of a value.
    ''' </summary>
    Function readxml(ByVal filename As String, ByVal strkey1 As String, ByVal strkey2 As String) As String
        Dim config1 As XmlReaderSettings = New XmlReaderSettings()

        Dim strconn As String = "kingdee"
        Try

            Using reader As XmlReader = XmlReader.Create(filename)
                reader.Read()
                reader.ReadStartElement(strkey1)
                reader.ReadStartElement(strkey2)
                strconn = reader.ReadElementString()
                reader.ReadEndElement()
                reader.ReadEndElement()
            End Using
        Catch e As Exception
            strconn = e.Message.ToString
        End Try

        Return strconn
    End Function
    ''' <summary>
    ''' Computes the time elapsed since dwstime and overwrites the log with errcode1 plus a success
    ''' or failure summary. Only when errcode is non-blank does it offer to mail the log.
    ''' </summary>
    Public Sub writesysadminerror(ByVal dwstime As Date)
        Dim xs2 As StreamWriter
        Try
            Dim ier As Integer
            Dim strcontent As Object
            ' The default Date value means there is no start time, so the elapsed time is reported
            ' as zero.
            If dwstime = "0001-1-1" Then
                diff = 0
            Else
                diff = DateDiff(DateInterval.Second, dwstime, Now())
            End If

            ' Example: diff = 3725 gives hdiff = 1, mdiff = Int(125 / 60) = 2 and sdiff = 3725 -
            ' 3600 - 120 = 5.
            hdiff = Int(diff / 3600)
            mdiff = Int((diff - hdiff * 3600) / 60)
            sdiff = diff - hdiff * 3600 - mdiff * 60
            fs = CreateObject("scripting.FileSystemObject")
            xs2 = File.CreateText("c:\powerbi\powerbierr.txt")
            If Trim(errcode) = "" Then
                errcode1 = "顺利结束！" + vbCrLf + errcode1 + vbCrLf + "更新结束,共用时" & hdiff & "小时" & mdiff & "分钟" & sdiff & "秒" & vbCrLf
                xs2.Write(errcode1)
                xs2.Close()
                TipMsg("操作成功！")
                Exit Sub
            End If
            errcode1 = "发生错误！" + vbCrLf + errcode1 + vbCrLf + "最后错误信息:" & errcode & vbCrLf & "安装结束,共用时" & hdiff & "小时" & mdiff & "分钟" & sdiff & "秒" & vbCrLf
            xs2.Write(errcode1)
            xs2.Close()
            ier = TipMsg("操作过程中发生了错误，错误信息保存在c:\powerbi\powerbierr.txt中！您需要直接发送到软件供应商的技术支持吗？", Tips.询问1)
            If ier = 1 Then
                Dim rstr As String
                If vemail = "" Then
                    vemail = InputBox("请正确输入回复邮箱，以便我们与您联系！", "回复邮箱", "", VB6.TwipsToPixelsX(4000), VB6.TwipsToPixelsY(1000))
                End If
                strcontent = "操作发生错误！产品序列号：" & vprodcode & "客户名称：" & vcustname
                rstr = dl2.sendlog(vcustname, vemail, strcontent, errcode1, vprodcode, "", "系统管理错误")
                ' sendlog reports failure in its returned text, so that text is searched for the
                ' error marker.
                If InStr(rstr, "发生错误") <> 0 Then
                    TipMsg(rstr + "，您可以手工发送给我们的技术支持！")
                Else
                    TipMsg("成功发送！我们会尽快给您回复！")
                End If

            End If
        Catch ex As Exception
            TipMsg(ex.Message.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the first column of the first row as text. With no rows, or on an error (shown in a
    ''' message box), it returns "" when returndatatype is "string" and "0" otherwise, so an error
    ''' looks the same as an empty result.
    ''' </summary>
    Public Function getsqlvalue(ByVal strSQL As String, connsource As String, returndatatype As String) As String
        Dim conn As ADODB.Connection = New ADODB.Connection
        Dim rs1 As New ADODB.Recordset()
        Try
            conn.Open(connsource)
            rs1 = conn.Execute(strSQL)
            If Not rs1.EOF Then
                getsqlvalue = rs1.Fields(0).Value.ToString()
            Else
                If returndatatype = "string" Then
                    getsqlvalue = ""
                Else
                    getsqlvalue = "0"
                End If
            End If
        Catch ex As Exception
            TipMsg(ex.Message)
            If returndatatype = "string" Then
                getsqlvalue = ""
            Else
                getsqlvalue = "0"
            End If

            Exit Function
        Finally
            ' This runs after the Exit Function in Catch as well, so the connection is closed on
            ' every path.
            If conn.State <> ObjectStateEnum.adStateClosed Then conn.Close()
            conn = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Gives the same results as getsqlvalue, but errors are appended to errcode without a prompt,
    ''' so they appear later in writesysadminerror's report.
    ''' </summary>
    Public Function getsqlvalue1(ByVal strSQL As String, connsource As String, returndatatype As String) As String
        Dim conn As ADODB.Connection = New ADODB.Connection
        Dim rs1 As New ADODB.Recordset()
        Try
            conn.Open(connsource)
            rs1 = conn.Execute(strSQL)
            If Not rs1.EOF Then
                getsqlvalue1 = rs1.Fields(0).Value.ToString()
            Else
                If returndatatype = "string" Then
                    getsqlvalue1 = ""
                Else
                    getsqlvalue1 = "0"
                End If
            End If
        Catch ex As Exception
            errcode = errcode + ex.Message.ToString()
            If returndatatype = "string" Then
                getsqlvalue1 = ""
            Else
                getsqlvalue1 = "0"
            End If


            Exit Function
        Finally
            If conn.State <> ObjectStateEnum.adStateClosed Then conn.Close()
            conn = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Runs strSQL in one transaction: either all of it commits or all of it rolls back and a
    ''' message is shown. Open sits outside the Try, so a failed connect propagates to the caller. A
    ''' CommandTimeout of 0 removes the time limit.
    ''' </summary>
    Public Sub executeSQLbyTran(ByVal strSQL As String, connsource As String)
        Dim conn As ADODB.Connection = New ADODB.Connection
        conn.Open(connsource)
        conn.CommandTimeout = 0
        conn.BeginTrans()
        Try
            conn.Execute(strSQL)
            conn.CommitTrans()
        Catch ex As Exception
            conn.RollbackTrans()
            TipMsg(ex.Message)
        Finally
            conn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Works like executeSQLbyTran, but the message of a rolled-back failure is appended to errcode
    ''' instead of being shown.
    ''' </summary>
    Public Sub executeSQLbyTran1(ByVal strSQL As String, connsource As String)
        Dim conn As ADODB.Connection = New ADODB.Connection
        conn.Open(connsource)
        conn.CommandTimeout = 0
        conn.BeginTrans()

        Try
            conn.Execute(strSQL)
            conn.CommitTrans()
        Catch ex As Exception
            conn.RollbackTrans()
            errcode = errcode + ex.Message.ToString()
        Finally
            conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Returns "1" if the query yields a row, "0" if it yields none, or text starting with the
    ''' error marker. An empty strSQL returns that marker without connecting.
    ''' </summary>
    Function hasrecord(ByVal strSQL As String, ByVal connsource As String) As String
        Dim conn As ADODB.Connection

        Dim rs1 As Recordset
        Dim strsave As String
        If strSQL = "" Then
            hasrecord = "发生错误：SQL脚本为空！"
            Exit Function
        End If
        conn = New ADODB.Connection()
        rs1 = New Recordset
        conn.Open(connsource)
        Try

            rs1 = conn.Execute(strSQL)
            If Not rs1.EOF Then
                strsave = "1"
            Else
                strsave = "0"
            End If


        Catch ex As Exception
            ' Quotes, CR and LF become "|", so the returned message has no quotes and stays on one
            ' line.
            strsave = "发生错误：" + Replace(ex.Message, "'", "|")
            strsave = Replace(strsave, Chr(13), "|")
            strsave = Replace(strsave, Chr(10), "|")

        Finally
            conn.Close()
        End Try

        hasrecord = strsave
    End Function
    ''' <summary>
    ''' Searches depth-first and returns True as soon as any descendant is checked. The node's own
    ''' state is ignored, and a node without children returns False.
    ''' </summary>
    Function getchecked(ByVal node As TreeNode) As Boolean
        Dim subnode As TreeNode
        Dim checkresult As Boolean
        For Each subnode In node.Nodes
            If subnode.Checked Then
                getchecked = True
                Exit Function
            End If
            checkresult = getchecked(subnode)
            If checkresult Then
                getchecked = checkresult
                Exit Function
            End If
        Next
        getchecked = False
    End Function
    ''' <summary>
    ''' Copies curNode's checked state to every descendant. Setting Checked raises the TreeView
    ''' check events, and pageload is set before each change so those event handlers can read it.
    ''' </summary>
    Sub setSelect(ByVal curNode As TreeNode)
        Dim subNode As TreeNode
        For Each subNode In curNode.Nodes
            pageload = True
            subNode.Checked = curNode.Checked
            If Not (subNode.FirstNode Is Nothing) Then
                setSelect(subNode)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Sets ischecked on leaves only, at any depth. Nodes that have children keep their own value
    ''' and are only walked through.
    ''' </summary>
    Sub setSelect1(ByVal curNode As TreeNode, ByVal ischecked As Boolean)
        Dim subNode As TreeNode
        For Each subNode In curNode.Nodes
            pageload = True
            If Not (subNode.FirstNode Is Nothing) Then
                setSelect1(subNode, ischecked)
            Else
                subNode.Checked = ischecked
            End If
        Next
    End Sub
    Sub setSelect2(ByVal curNode As TreeNode, ByVal ischecked As Boolean)
        Dim subNode As TreeNode
        For Each subNode In curNode.Nodes
            pageload = True
            subNode.Checked = ischecked
        Next
    End Sub
    ''' <summary>
    ''' Recomputes curNode from its children. If every child equals ischecked, curNode takes that
    ''' value; otherwise curNode is forced checked. The parent is then processed with the value
    ''' curNode received. So unchecking one of two checked children leaves the parent checked, while
    ''' unchecking the last one unchecks it. Recursion ends when Parent is Nothing above a root
    ''' node.
    ''' </summary>
    Sub setparentSelect(ByVal curNode As TreeNode, ByVal ischecked As Boolean)
        Dim ischenked2 As Boolean
        Dim subNode As TreeNode
        If curNode Is Nothing Then

        Else
            ischenked2 = True
            For Each subNode In curNode.Nodes
                If subNode.Checked <> ischecked Then
                    ischenked2 = False
                    Exit For
                End If
            Next
            If ischenked2 Then
                pageload = True
                curNode.Checked = ischecked
                '如果有上级菜单，选中上级
                setparentSelect(curNode.Parent, ischecked)
            Else
                pageload = True
                curNode.Checked = True
                setparentSelect(curNode.Parent, True)
            End If
        End If

    End Sub
    Enum Tips
        提示
        警告
        禁止
        错误
        询问1
        询问2
    End Enum


    ''' <summary>
    ''' Shows the caption, buttons and icon for the Tips style and returns the button pressed. The
    ''' confirmation styles default to the second button (No or Cancel), and callers of 询问1 treat 1
    ''' (OK) as consent.
    ''' </summary>
    Public Function TipMsg(ByVal Message As String, Optional ByVal TipsType As Tips = Tips.提示) As DialogResult
        Select Case TipsType
            Case Tips.提示
                Return MessageBox.Show(Message, "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case Tips.警告
                Return MessageBox.Show(Message, "警告", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
            Case Tips.禁止
                Return MessageBox.Show(Message, "禁止", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Case Tips.错误
                Return MessageBox.Show(Message, "错误", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Case Tips.询问1
                Return MessageBox.Show(Message, "询问", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            Case Tips.询问2
                Return MessageBox.Show(Message, "询问", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        End Select
    End Function
    ''' <summary>
    ''' Tests connstr1 by opening it and reports success or the error. Finally closes the connection
    ''' either way.
    ''' </summary>
    Function connok(ByVal connstr1 As String) As Boolean
        Dim conn1 As ADODB.Connection
        Dim rs1 As Recordset
        Try
            conn1 = New ADODB.Connection
            conn1.Open(connstr1)
            connok = True
            TipMsg("数据连接测试成功！")
        Catch ex As Exception
            TipMsg("连接错误: " + ex.Message.ToString)
            Return False
        Finally
            rs1 = Nothing
            If conn1 IsNot Nothing AndAlso conn1.State <> ObjectStateEnum.adStateClosed Then conn1.Close()
            conn1 = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Compares password1 exactly with the stored userpassword of the fixed user admin in t_user. A
    ''' missing user and a wrong password show the same message and return False. An error in the
    ''' count query yields "0" and is treated as a missing user.
    ''' </summary>
    Public Function rightconfirm(ByVal password1 As String, conndest As String) As Boolean
        Dim strsql As String
        Dim user1 As String
        user1 = "admin"
        strsql = "select count(*) from t_user where username='" + user1 + "'"
        If getsqlvalue1(strsql, conndest, "int") = "0" Then
            TipMsg("密码不正确！")
            Return False
        End If
        strsql = "select userpassword from t_user where username='" + user1 + "'"
        If password1 = getsqlvalue1(strsql, conndest, "string") Then
            rightconfirm = True
            Exit Function
        Else
            TipMsg("密码不正确！")
            Return False
        End If
    End Function
    ''' <summary>
    ''' Returns True when a database named destdataname is listed in sysdatabases on connstr1's
    ''' server; otherwise it shows a message and returns False. Single quotes in the name are
    ''' doubled so it stays one SQL literal.
    ''' </summary>
    Public Function connokdata(ByRef connstr1 As String, ByVal destdataname As String) As Boolean
        Dim conn1 As ADODB.Connection
        conn1 = New ADODB.Connection
        Dim rs1 As Recordset
        Try
            conn1.Open(connstr1)
            Dim strsql As String
            strsql = "select * from sysdatabases where name='" + Replace(destdataname, "'", "''") + " '"
            rs1 = conn1.Execute(strsql)
            If Not rs1.EOF Then
                connokdata = True
                Exit Function
            Else
                TipMsg("找不到数据库：" + destdataname)
                connokdata = False
                Exit Function
            End If
        Catch ex As Exception
            TipMsg("连接错误: " + ex.Message.ToString)
            Return False
        Finally
            ' rs1 is still Nothing if Open or Execute failed. Finally also runs after each Exit
            ' Function above.
            If rs1 IsNot Nothing AndAlso rs1.State <> ObjectStateEnum.adStateClosed Then rs1.Close()
            rs1 = Nothing
            If conn1.State <> ObjectStateEnum.adStateClosed Then conn1.Close()
            conn1 = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Checks a name for a new target. An existing database must be confirmed for overwriting,
    ''' where OK gives True and Cancel gives False. A name that does not exist is reported as a good
    ''' connection and returns True.
    ''' </summary>
    Public Function connokdest(ByRef connstr1 As String, ByVal destdataname As String) As Boolean
        Dim conn1 As ADODB.Connection
        conn1 = New ADODB.Connection
        Dim rs1 As Recordset
        Try
            conn1.Open(connstr1)
            Dim strsql As String
            strsql = "select * from sysdatabases where name='" + Replace(destdataname, "'", "''") + " '"
            rs1 = conn1.Execute(strsql)
            If Not rs1.EOF Then
                Dim msb As String
                msb = TipMsg("该数据仓库已经存在，请取消后重新录入！如果确定继续安装，将覆盖原数据仓库！", Tips.询问1)
                If msb = 1 Then
                    connokdest = True
                Else
                    Return False
                End If
                Exit Function
            Else
                TipMsg("数据连接测试成功！")
                connokdest = True
                Exit Function
            End If
        Catch ex As Exception
            TipMsg("连接错误: " + ex.Message.ToString)
            Return False
        Finally
            If rs1 IsNot Nothing AndAlso rs1.State <> ObjectStateEnum.adStateClosed Then rs1.Close()
            rs1 = Nothing
            If conn1.State <> ObjectStateEnum.adStateClosed Then conn1.Close()
            conn1 = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Works the reverse way from connokdest: the database must already exist and must be confirmed
    ''' as the group warehouse. A missing database returns False.
    ''' </summary>
    Public Function connokdest_groupsetup(ByRef connstr1 As String, ByVal destdataname As String) As Boolean
        Dim conn1 As ADODB.Connection
        conn1 = New ADODB.Connection
        Dim rs1 As Recordset
        Try
            conn1.Open(connstr1)
            Dim strsql As String
            strsql = "select * from sysdatabases where name='" + Replace(destdataname, "'", "''") + " '"
            rs1 = conn1.Execute(strsql)
            If Not rs1.EOF Then
                Dim msb As String
                msb = TipMsg("您确定该数据仓库为集团数据仓库吗？", Tips.询问1)
                If msb = 1 Then
                    connokdest_groupsetup = True
                Else
                    Return False
                End If
                Exit Function
            Else
                TipMsg("集团数据仓库不存在！")
                connokdest_groupsetup = False
                Exit Function

            End If
        Catch ex As Exception
            TipMsg("连接错误: " + ex.Message.ToString)
            Return False
        Finally
            If rs1 IsNot Nothing AndAlso rs1.State <> ObjectStateEnum.adStateClosed Then rs1.Close()
            rs1 = Nothing
            If conn1.State <> ObjectStateEnum.adStateClosed Then conn1.Close()
            conn1 = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Returns column 0 of the first row in 0..vTotal whose trimmed column 1 equals vName, or "0"
    ''' if no row matches. vTotal must not exceed the last row index. Example: rows ("A1","x") and
    ''' ("B2","y") with vName "y" and vTotal 1 give "B2".
    ''' </summary>
    Public Function getArrValue(ByVal arr(,) As String, ByVal vName As String, ByVal vTotal As Integer) As String
        getArrValue = "0"
        For i As Integer = 0 To vTotal
            If Trim(arr(i, 1)) = vName Then
                getArrValue = arr(i, 0)
                Exit Function
            End If
        Next
    End Function
End Module
