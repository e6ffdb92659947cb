' Shared helpers used by the forms: a message-box wrapper, ADO routines that test connections,
' check a password or database existence, read a single value or run SQL in a transaction,
' TreeView check-state propagation, an error-log writer and a small XML reader. Each database
' routine opens its own ADODB connection from the given string and closes it before returning, so
' no connection is shared between calls. Errors are reported in two ways: the plain variants show
' a message box, while the variants ending in 1 append the text to the shared errcode field.
' writesysadminerror reads errcode to choose between the success and failure log, so errors
' gathered by the 1 variants reach that log only if errcode is not cleared in between.
Imports system.xml
Imports System.IO
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Module mpublic1

    ''' <summary>
    ''' Maps each Tips value to a caption, button set and icon, and returns the button the user
    ''' pressed. The warning and both question styles default to the second button (No or Cancel),
    ''' so pressing Enter does not confirm. A TipsType outside the enum matches no case and returns
    ''' the default DialogResult, None (0).
    ''' </summary>
    Public Function TipMsg(ByVal Message As String, Optional ByVal TipsType As Tips = Tips.提示) As Windows.Forms.DialogResult
        Select Case TipsType
            Case Tips.提示
                Return MessageBox.Show(Message, "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case Tips.警告
                Return MessageBox.Show(Message, "警告", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
            Case Tips.禁止
                Return MessageBox.Show(Message, "禁止", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case Tips.错误
                Return MessageBox.Show(Message, "错误", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Case Tips.询问1
                Return MessageBox.Show(Message, "询问", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            Case Tips.询问2
                Return MessageBox.Show(Message, "询问", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        End Select
    End Function
    ''' <summary>
    ''' Message styles for TipMsg; 询问1 gives OK/Cancel and 询问2 gives Yes/No/Cancel.
    ''' </summary>
    Enum Tips
        提示 = 0
        警告 = 1
        禁止 = 2
        错误 = 3
        询问1 = 4
        询问2 = 5
    End Enum

    ''' <summary>
    ''' Succeeds only when the connection opens, and tells the user either way. The connection is
    ''' closed again at once, so this is only a reachability test.
    ''' </summary>
    Public Function connok(ByVal connstr1 As String) As Boolean
        Dim conn1 As ADODB.Connection
        Dim rs1 As ADODB.Recordset
        Try
            conn1 = New ADODB.Connection
            conn1.Open(connstr1)
            connok = True
            TipMsg("数据连接测试成功！", Tips.提示)
        Catch ex As Exception
            TipMsg("连接错误: " + ex.Message.ToString, Tips.提示)
            connok = False
            Exit Function
        Finally
            ' conn1 can still be Nothing here if creating the ADODB object threw, hence the
            ' Nothing check before reading State.
            If Not conn1 Is Nothing AndAlso conn1.State <> ADODB.ObjectStateEnum.adStateClosed Then conn1.Close()
            rs1 = Nothing
            conn1 = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Checks the given password against the stored one for the fixed user admin. Because
    ''' getsqlvalue1 is used, a failed query shows no message of its own; its text is added to
    ''' errcode instead.
    ''' </summary>
    Public Function rightconfirm(ByVal password1 As String, ByVal conndest As String) As Boolean
        Dim sql1 As String
        Dim username1 As String
        username1 = "admin"
        sql1 = "select userpassword from t_user where username='" & username1 & "'"
        ' getsqlvalue1 returns "" when no row is found or the query fails, so an empty value only
        ' counts when the admin row exists.
        Dim storedpassword As String = getsqlvalue1(sql1, conndest, "string")
        ' OrElse means the count query runs only when the stored password is empty; for example an
        ' empty password1 with no admin row gives count "0" and the check fails.
        If password1 = storedpassword AndAlso (storedpassword <> "" OrElse getsqlvalue1("select count(*) from t_user where username='" & username1 & "'", conndest, "number") <> "0") Then
            rightconfirm = True
        Else
            TipMsg("密码不正确！", Tips.提示)
            rightconfirm = False
        End If
    End Function
    ''' <summary>
    ''' Returns True only when a database with the given name is listed in sysdatabases. A missing
    ''' database is reported to the user and gives False. connstr1 is ByRef but is not changed here.
    ''' </summary>
    Public Function connokdata(ByRef connstr1 As String, ByVal destdataname As String) As Boolean
        Dim conn1 As New ADODB.Connection
        Dim rs1 As ADODB.Recordset
        Dim result1 As String
        Dim sql1 As String
        Try
            conn1.Open(connstr1)
            ' Single quotes in the name are doubled so the value stays inside the SQL string
            ' literal.
            sql1 = "select * from sysdatabases where name='" & Replace(destdataname, "'", "''") & " '"
            rs1 = conn1.Execute(sql1)
            If rs1.EOF = False Then
                connokdata = True
            Else
                TipMsg("找不到数据库：" & destdataname, Tips.提示)
                connokdata = False
            End If
        Catch ex As Exception
            TipMsg("连接错误: " + ex.Message.ToString, Tips.提示)
            connokdata = False
            Exit Function
        Finally
            If Not rs1 Is Nothing AndAlso rs1.State <> ADODB.ObjectStateEnum.adStateClosed Then rs1.Close()
            If conn1.State <> ADODB.ObjectStateEnum.adStateClosed Then conn1.Close()
            rs1 = Nothing
            conn1 = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Unlike connokdata, a missing database counts as success here. An existing one needs the user
    ''' to confirm overwriting it.
    ''' </summary>
    Public Function connokdest(ByRef connstr1 As String, ByVal destdataname As String) As Boolean
        Dim conn1 As New ADODB.Connection
        Dim rs1 As ADODB.Recordset
        Dim result1 As String
        Dim sql1 As String
        Try
            conn1.Open(connstr1)
            sql1 = "select * from sysdatabases where name='" & Replace(destdataname, "'", "''") & " '"
            rs1 = conn1.Execute(sql1)
            If rs1.EOF = False Then
                result1 = TipMsg("该数据仓库已经存在，请取消后重新录入！如果确定继续安装，将覆盖原数据仓库！", Tips.询问1)
                ' TipMsg returns a DialogResult, and OK has the value 1, so only OK confirms;
                ' Cancel or closing the box gives False.
                If result1 = 1 Then
                    connokdest = True
                Else
                    connokdest = False
                End If

            Else
                TipMsg("数据连接测试成功！", Tips.提示)
                connokdest = True
            End If
        Catch ex As Exception
            TipMsg("连接错误: " + ex.Message.ToString, Tips.提示)
            connokdest = False
            Exit Function
        Finally
            If Not rs1 Is Nothing AndAlso rs1.State <> ADODB.ObjectStateEnum.adStateClosed Then rs1.Close()
            If conn1.State <> ADODB.ObjectStateEnum.adStateClosed Then conn1.Close()
            rs1 = Nothing
            conn1 = Nothing
        End Try
    End Function
    ''' <summary>
    ''' The reverse of connokdest: the database must already exist and the user must confirm it with
    ''' OK, otherwise the result is False.
    ''' </summary>
    Public Function connokdest_groupsetup(ByRef connstr1 As String, ByVal destdataname As String) As Boolean
        Dim conn1 As New ADODB.Connection
        Dim rs1 As ADODB.Recordset
        Dim result1 As String
        Dim sql1 As String
        Try
            conn1.Open(connstr1)
            sql1 = "select * from sysdatabases where name='" & Replace(destdataname, "'", "''") & " '"
            rs1 = conn1.Execute(sql1)
            If rs1.EOF = False Then
                result1 = TipMsg("您确定该数据仓库为集团数据仓库吗？", Tips.询问1)
                If result1 = 1 Then
                    connokdest_groupsetup = True
                Else
                    connokdest_groupsetup = False
                End If

            Else
                TipMsg("集团数据仓库不存在！", Tips.提示)
                connokdest_groupsetup = False
            End If
        Catch ex As Exception
            TipMsg("连接错误: " + ex.Message.ToString, Tips.提示)
            connokdest_groupsetup = False
            Exit Function
        Finally
            If Not rs1 Is Nothing AndAlso rs1.State <> ADODB.ObjectStateEnum.adStateClosed Then rs1.Close()
            If conn1.State <> ADODB.ObjectStateEnum.adStateClosed Then conn1.Close()
            rs1 = Nothing
            conn1 = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Depth-first search of the descendants of node (not node itself); returns True as soon as any
    ''' checked node is found and False for a node with no children.
    ''' </summary>
    Public Function getchecked(ByVal node As TreeNode) As Boolean
        Dim tn As TreeNode
        Dim returnvalue As Boolean
        For Each tn In node.Nodes
            If tn.Checked Then
                Return True
            End If
            returnvalue = getchecked(tn)
            If returnvalue Then
                Return returnvalue
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Copies curNode's checked state to every descendant, recursing into branches. pageload is set
    ''' to True before each assignment and never cleared here.
    ''' </summary>
    Public Sub setSelect(ByVal curNode As TreeNode)
        Dim childnode As TreeNode

        For Each childnode In curNode.Nodes
            pageload = True
            childnode.Checked = curNode.Checked
            If childnode.FirstNode Is Nothing Then 'Leaf node. Do nothing
            Else 'This node looks to be a branch node.
                setSelect(childnode)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Sets only leaf descendants to ischecked; branch nodes keep their own Checked value while the
    ''' recursion passes through them.
    ''' </summary>
    Public Sub setSelect1(ByVal curNode As TreeNode, ByVal ischecked As Boolean)
        Dim childnode As TreeNode

        For Each childnode In curNode.Nodes
            pageload = True
            If childnode.FirstNode Is Nothing Then 'Leaf node.
                childnode.Checked = ischecked
            Else 'This node looks to be a branch node.
                setSelect1(childnode, ischecked)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Sets only the direct children, with no recursion, so grandchildren keep their state.
    ''' </summary>
    Public Sub setSelect2(ByVal curNode As TreeNode, ByVal ischecked As Boolean)
        Dim childnode As TreeNode

        For Each childnode In curNode.Nodes
            pageload = True
            childnode.Checked = ischecked
        Next
    End Sub
    ''' <summary>
    ''' Walks upward from curNode, stopping when Parent is Nothing at the root. If every child of a
    ''' node has the state ischecked, that node takes it too and the walk continues with the same
    ''' value. Otherwise the node and all its ancestors are forced to checked. Example: a parent
    ''' with two children where one is unchecked and the other is still checked stays checked, and
    ''' so does every node above it.
    ''' </summary>
    Public Sub setparentSelect(ByVal curNode As TreeNode, ByVal ischecked As Boolean)
        Dim childnode As TreeNode
        Dim ok As Boolean
        If curNode Is Nothing Then
            Exit Sub
        End If
        ok = True
        For Each childnode In curNode.Nodes
            If childnode.Checked <> ischecked Then
                ok = False
                Exit For
            End If
        Next
        If ok = True Then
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
    ''' Works out the elapsed time since dwstime, writes a success or failure log, and on failure
    ''' offers to send the log through dl2.sendlog. The dwstime parameter hides the module field of
    ''' the same name.
    ''' </summary>
    Public Sub writesysadminerror(ByVal dwstime As Date)
        Dim result As Integer
        Dim msg1 As Object
        Try

            ' A Date that was never set equals 0001-01-01, so no start time gives an elapsed time
            ' of zero instead of about two thousand years.
            If dwstime = "0001-1-1" Then
                diff = 0
            Else
                diff = DateDiff(DateInterval.Second, dwstime, Now())
            End If
            ' Splits seconds into hours, minutes and seconds; e.g. diff = 3725 gives hdiff = 1,
            ' mdiff = Int(125 / 60) = 2 and sdiff = 3725 - 3600 - 120 = 5.
            hdiff = Int(diff / 3600)
            mdiff = Int((diff - (hdiff * 3600)) / 60)
            sdiff = diff - hdiff * 3600 - mdiff * 60
            fs = CreateObject("scripting.FileSystemObject")
            Dim appendFile As StreamWriter
            ' File.CreateText replaces any existing contents, so the log holds only this run. The
            ' folder must already exist, or the Catch shows the exception message.
            appendFile = File.CreateText("c:\powerbi\powerbierr.txt")
            ' An empty or blank errcode means no helper recorded an error, so the run is reported
            ' as successful.
            If Trim(errcode) = "" Then
                errcode1 = "顺利结束！" & vbCrLf & errcode1 & vbCrLf & _
                "更新结束,共用时" & hdiff & "小时" & mdiff & "分钟" & sdiff & "秒" & vbCrLf
                appendFile.Write(errcode1)
                appendFile.Close()
                TipMsg("操作成功！", Tips.提示)
            Else
                errcode1 = "发生错误！" & vbCrLf & errcode1 & vbCrLf & "最后错误信息:" & errcode & vbCrLf & _
                "安装结束,共用时" & hdiff & "小时" & mdiff & "分钟" & sdiff & "秒" & vbCrLf
                appendFile.Write(errcode1)
                appendFile.Close()
                result = TipMsg("操作过程中发生了错误，错误信息保存在c:\powerbi\powerbierr.txt中！您需要直接发送到软件供应商的技术支持吗？", Tips.询问1)
                If result = 1 Then
                    ' The reply address is asked for only when vemail is still empty.
                    If vemail = "" Then
                        vemail = InputBox("请正确输入回复邮箱，以便我们与您联系！", "回复邮箱", "", VB6.TwipsToPixelsX(4000), VB6.TwipsToPixelsY(1000))
                    End If
                    Dim sendmsg As String
                    msg1 = "操作发生错误！产品序列号：" & vprodcode & "客户名称：" & vcustname


                    sendmsg = dl2.sendlog(vcustname, vemail, msg1, errcode1, vprodcode, "", "系统管理错误")
                    ' The send result is treated as a failure when it contains the same error
                    ' phrase the helpers use as a prefix.
                    If InStr(sendmsg, "发生错误") <> 0 Then
                        TipMsg(sendmsg & "，您可以手工发送给我们的技术支持！", Tips.提示)
                        Exit Sub
                    Else
                        TipMsg("成功发送！我们会尽快给您回复！", Tips.提示)
                        Exit Sub
                    End If
                End If
                Exit Sub
            End If
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
            Exit Sub
        End Try


    End Sub


    ''' <summary>
    ''' Returns the first column of the first row as text. With no row it returns "" when
    ''' returndatatype is "string" and "0" for anything else, and a query error is shown to the user
    ''' and returns the same fallback.
    ''' </summary>
    Public Function getsqlvalue(ByVal strSQL As String, ByVal connsource As String, ByVal returndatatype As String) As String
        Dim cn As New ADODB.Connection
        Dim retruen As String
        Dim rs As New ADODB.Recordset
        Try
            cn.Open(connsource)
            rs = cn.Execute(strSQL)
            If Not rs.EOF Then
                retruen = rs.Fields(0).Value.ToString
            Else
                If returndatatype = "string" Then
                    retruen = ""
                Else
                    retruen = "0"
                End If
            End If
        Catch ex As Exception
            TipMsg(ex.Message(), Tips.提示)
            If returndatatype = "string" Then
                retruen = ""
            Else
                retruen = "0"
            End If
        Finally
            If Not rs Is Nothing AndAlso rs.State <> ADODB.ObjectStateEnum.adStateClosed Then rs.Close()
            If cn.State <> ADODB.ObjectStateEnum.adStateClosed Then cn.Close()
            cn = Nothing
        End Try
        getsqlvalue = retruen
    End Function
    ''' <summary>
    ''' Same as getsqlvalue except that an error is appended to errcode without a message box, so a
    ''' caller cannot tell a failed query from an empty result by the return value alone.
    ''' </summary>
    Public Function getsqlvalue1(ByVal strSQL As String, ByVal connsource As String, ByVal returndatatype As String) As String
        Dim cn As New ADODB.Connection
        Dim retruen As String
        Dim rs As New ADODB.Recordset
        Try
            cn.Open(connsource)
            rs = cn.Execute(strSQL)
            If Not rs.EOF Then
                retruen = rs.Fields(0).Value.ToString
            Else
                If returndatatype = "string" Then
                    retruen = ""
                Else
                    retruen = "0"
                End If
            End If
        Catch ex As Exception
            errcode += ex.Message.ToString
            If returndatatype = "string" Then
                retruen = ""
            Else
                retruen = "0"
            End If
        Finally
            If Not rs Is Nothing AndAlso rs.State <> ADODB.ObjectStateEnum.adStateClosed Then rs.Close()
            If cn.State <> ADODB.ObjectStateEnum.adStateClosed Then cn.Close()
            cn = Nothing
        End Try
        getsqlvalue1 = retruen
    End Function
    ''' <summary>
    ''' Runs strSQL inside one transaction and rolls it back on any error, which is shown to the
    ''' user. A CommandTimeout of 0 lets long scripts run without an ADO timeout. Open sits outside
    ''' the Try, so a connection failure reaches the caller as an exception.
    ''' </summary>
    Public Sub executeSQLbyTran(ByVal strSQL As String, ByVal connsource As String)
        Dim conn = New ADODB.Connection
        conn.Open(connsource)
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
    ''' Transactional twin of executeSQLbyTran that appends the error to errcode instead of showing
    ''' it.
    ''' </summary>
    Public Sub executeSQLbyTran1(ByVal strSQL As String, ByVal connsource As String)
        Dim conn = New ADODB.Connection
        conn.Open(connsource)
        conn.CommandTimeout = 0
        conn.BeginTrans()
        Try
            conn.Execute(strSQL)
            conn.CommitTrans()
        Catch ex As Exception
            conn.RollbackTrans()
            errcode += ex.Message.ToString
        Finally
            conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Returns "1" when the query yields a row, "0" when it yields none, or error text starting
    ''' with the error phrase. An empty SQL string returns that error text without connecting, but a
    ''' failure to open the connection is not caught here.
    ''' </summary>
    Public Function hasrecord(ByVal strSQL As String, ByVal connsource As String) As String
        Dim conn As ADODB.Connection
        Dim rs As ADODB.Recordset
        If strSQL = "" Then
            Return "发生错误：SQL脚本为空！"
        End If
        conn = New ADODB.Connection
        rs = New ADODB.Recordset
        conn.Open(connsource)
        Try
            rs = conn.Execute(strSQL)
            If Not rs.EOF Then
                hasrecord = "1"
            Else
                hasrecord = "0"
            End If
        Catch ex As Exception
            ' Single quotes, CR and LF in the error message become "|", so the returned text has
            ' no quotes or line breaks.
            hasrecord = "发生错误：" & Replace(ex.Message, "'", "|")
            hasrecord = Replace(hasrecord, vbCr, "|")
            hasrecord = Replace(hasrecord, vbLf, "|")
        Finally
            conn.Close()
        End Try



    End Function
    ''' <summary>
    ''' Looks up vName in column 1 of rows 0 to vTotal inclusive, comparing after Trim, and returns
    ''' column 0 of the first match, or "0" when none matches. For example, with rows ("10","A") and
    ''' ("20","B"), vName "B" and vTotal 1, the result is "20". vTotal must not exceed the first
    ''' dimension's upper bound.
    ''' </summary>
    Public Function getArrValue(ByVal arr(,) As String, ByVal vName As String, ByVal vTotal As Integer) As String
        Dim i As Integer
        getArrValue = "0"
        For i = 0 To vTotal
            If Trim(arr(i, 1)) = vName Then
                getArrValue = arr(i, 0)
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Expects the shape
    ''' &lt;strkey1&gt;&lt;strkey2&gt;&lt;child&gt;value&lt;/child&gt;&lt;/strkey2&gt;&lt;/strkey1&gt;
    ''' and returns the text of the first child element of strkey2. Any other shape, an extra
    ''' sibling after that child or an unreadable file throws, and the exception message is returned
    ''' in place of the value, so callers get text either way.
    ''' </summary>
    Public Function readxml(ByVal filename As String, ByVal strkey1 As String, ByVal strkey2 As String) As String
        Dim settings As XmlReaderSettings = New XmlReaderSettings()
        Dim rvalue As String = "kingdee"
        Try

            Using reader = XmlReader.Create(filename)

                ' Read moves onto the first node, which may be the XML declaration;
                ' ReadStartElement skips to the next content node before checking the element
                ' name.
                reader.Read()
                reader.ReadStartElement(strkey1)
                reader.ReadStartElement(strkey2)
                rvalue = reader.ReadElementString
                reader.ReadEndElement()
                reader.ReadEndElement()
            End Using
        Catch ex As Exception
            rvalue = ex.Message.ToString
        End Try
        readxml = rvalue
    End Function



End Module
