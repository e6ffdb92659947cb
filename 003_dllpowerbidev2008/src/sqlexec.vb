Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports Microsoft.SqlServer.Dts.Runtime.Wrapper
Imports system.Text
Imports Microsoft.SqlServer.Dts.Pipeline.Wrapper
Imports Microsoft.SqlServer.Dts.Runtime
Imports Microsoft.SqlServer.Dts
Imports Microsoft.DataTransformationServices

Public Class sqlexec

    ''' <summary>
    ''' Runs strSQL as one command inside an OleDb transaction. It returns "" after the commit, or
    ''' the exception message after a rollback. Open runs before the Try, so a failed Open throws to
    ''' the caller instead of returning a message, and the Finally closes the connection on both
    ''' other paths.
    ''' </summary>
    Public Shared Function executeSQLbyTran(ByVal strSQL As String, ByVal connsource As String) As String
        Dim conn = System.Data.Common.DbProviderFactories.GetFactory("System.Data.OleDb").CreateConnection() : conn.ConnectionString = connsource
        Dim mcommand = conn.CreateCommand()
        conn.Open()
        Dim blast As System.Data.Common.DbTransaction
        blast = conn.BeginTransaction
        Try
            mcommand.CommandText = strSQL
            mcommand.Connection = conn
            mcommand.Transaction = blast
            mcommand.CommandType = CommandType.Text
            mcommand.ExecuteNonQuery()
            blast.Commit()
            Return ""
        Catch ex As Exception
            blast.Rollback()
            Return ex.Message
        Finally
            conn.Close()
        End Try

    End Function

    ''' <summary>
    ''' Checks whether an ADODB connection string opens, returning "" or the error text; the
    ''' connection is closed as soon as it has opened.
    ''' </summary>
    Public Shared Function testconnection_bak(ByVal connsource As String) As String
        Dim conn As New ADODB.Connection
        Dim rs As New ADODB.Recordset
        Try
            conn.Open(connsource)
            conn.Close()
            Return ""
        Catch ex As Exception
            Return (ex.Message)
        Finally
            conn = Nothing
        End Try

    End Function
    ''' <summary>
    ''' Opens and closes a connection through a provider factory chosen from the string and ftype,
    ''' returning "" or the error message.
    ''' </summary>
    Public Shared Function testconnection(ByVal connsource As String, ByVal ftype As Integer) As String
        Dim providerstr As String = "System.Data.OleDb"
        ' The ODBC and MySqlClient tests are case-sensitive and run in this order, so MySql wins
        ' when both match: ftype 6 with a string containing MySqlClient resolves to
        ' MySql.Data.MySqlClient. Any other ftype whose string has neither marker stays on OleDb.
        If connsource.IndexOf("ODBC") >= 0 Or ftype = 6 Then
            providerstr = "System.Data.Odbc"
        End If
        If connsource.IndexOf("MySqlClient") >= 0 Or ftype = 5 Then
            providerstr = "MySql.Data.MySqlClient"
        End If
        ' GetFactory sits outside the Try, so a provider name that is not registered throws to the
        ' caller instead of returning a message.
        Dim factory As System.Data.Common.DbProviderFactory = System.Data.Common.DbProviderFactories.GetFactory(providerstr)
        Try

            Dim connection As System.Data.IDbConnection = factory.CreateConnection
            connection.ConnectionString = connsource
            connection.Open()
            connection.Close()
            Return ""

        Catch ex As Exception
            Return (ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Returns the first column of the first row as text through ADODB. returndatatype only picks
    ''' the defaults: "string" gets "" when there is no row or on error, and any other value gets
    ''' "0".
    ''' </summary>
    Public Shared Function getsqlvalue(ByVal strSQL As String, ByVal connsource As String, ByVal returndatatype As String) As String
        Dim conn As New ADODB.Connection
        Dim rs As New ADODB.Recordset
        Try
            conn.Open(connsource)
            rs = conn.Execute(strSQL)
            If rs.EOF = False Then
                ' Assigning to the function name sets the return value, and execution still
                ' continues to the checks below and the Finally.
                getsqlvalue = rs.Fields(0).Value.ToString()
                ' For "integer", a blank result becomes "0" because the Integer 0 is converted to
                ' the String return type.
                If returndatatype = "integer" And (getsqlvalue.Trim = "" Or IsDBNull(getsqlvalue)) Then
                    getsqlvalue = 0
                End If
            Else
                If returndatatype = "string" Then
                    getsqlvalue = ""
                Else
                    getsqlvalue = "0"
                End If

            End If
        Catch ex As Exception
            ' The error is reported through AppHelper.TipMsg instead of being thrown, so callers
            ' get the same "" or "0" as for an empty result.
            AppHelper.TipMsg(ex.Message, AppHelper.Tips.提示)
            If returndatatype = "string" Then
                getsqlvalue = ""
            Else
                getsqlvalue = "0"
            End If

        Finally
            ' State is a bit mask, and closing only when adStateOpen is set skips objects that
            ' never opened, for instance when Open itself failed.
            If (rs.State And ADODB.ObjectStateEnum.adStateOpen) <> 0 Then rs.Close()
            If (conn.State And ADODB.ObjectStateEnum.adStateOpen) <> 0 Then conn.Close()
            conn = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Returns "1" when strSQL yields at least one row and "0" when it yields none. On any failure
    ''' it returns 发生错误： followed by the exception message, so callers must compare against "1"
    ''' rather than read the result as a flag. ftype defaults to 1, which leaves the provider choice
    ''' to the connection string.
    ''' </summary>
    Public Shared Function hasrecord(ByVal strSQL As String, ByVal connsource As String, Optional ByVal ftype As Integer = 1) As String
        Try
            Dim providerstr As String = "System.Data.OleDb"
            If connsource.IndexOf("ODBC") >= 0 Or ftype = 6 Then
                providerstr = "System.Data.Odbc"
            End If
            If connsource.IndexOf("MySqlClient") >= 0 Or ftype = 5 Then
                providerstr = "MySql.Data.MySqlClient"
            End If

            Dim factory As System.Data.Common.DbProviderFactory = System.Data.Common.DbProviderFactories.GetFactory(providerstr)

            ' Using disposes the connection when the block is left, including when an exception
            ' jumps to the Catch.
            Using conn As System.Data.IDbConnection = factory.CreateConnection
            conn.ConnectionString = connsource
            Dim cmd As System.Data.IDbCommand = conn.CreateCommand
            cmd.CommandType = CommandType.Text
            cmd.CommandText = strSQL
            conn.Open()

            Dim sdr As System.Data.IDataReader = cmd.ExecuteReader()
            Dim dt As DataTable

            dt = New DataTable
            ' Load reads the whole result into the table just to count rows, so every returned row
            ' is fetched even though only presence matters.
            dt.Load(sdr)
            If dt.Rows.Count > 0 Then
                hasrecord = "1"
            Else
                hasrecord = "0"
            End If
            conn.Close()
            End Using

        Catch ex As Exception
            Dim str As String = "发生错误：" + ex.Message.ToString
            hasrecord = str
        End Try

    End Function
    ''' <summary>
    ''' Splits strSQL into batches and runs them in order on one transaction from the chosen
    ''' provider. It commits only if every batch succeeds; any failure rolls back all batches and
    ''' returns that message.
    ''' </summary>
    Public Shared Function executeSQLbyTranmysql(ByVal strSQL As String, ByVal connsource As String, Optional ByVal ftype As Integer = 1) As String
        Dim providerstr As String = "System.Data.OleDb"
        If connsource.IndexOf("ODBC") >= 0 Or ftype = 6 Then
            providerstr = "System.Data.Odbc"
        End If
        If connsource.IndexOf("MySqlClient") >= 0 Or ftype = 5 Then
            providerstr = "MySql.Data.MySqlClient"
        End If

        Dim factory As System.Data.Common.DbProviderFactory = System.Data.Common.DbProviderFactories.GetFactory(providerstr)

        Dim conn As System.Data.IDbConnection = factory.CreateConnection
        conn.ConnectionString = connsource

        Dim cmd As System.Data.IDbCommand = conn.CreateCommand
        cmd.CommandType = CommandType.Text


        ' A separator is go or GO with CRLF on both sides, and it becomes Chr(2). Trim then drops
        ' separators at the ends, so A, CRLF, go, CRLF, B, CRLF, go, CRLF becomes two batches, A
        ' and B. A go at the very start has no CRLF before it, and a mixed-case Go is not matched,
        ' so neither of these is replaced.
        strSQL = strSQL.Replace(vbCrLf & "go" & vbCrLf, Chr(2))
        strSQL = strSQL.Replace(vbCrLf & "GO" & vbCrLf, Chr(2))
        Dim mstrings() As String
        mstrings = strSQL.Trim(Chr(2)).Split(Chr(2))
        Dim i As Integer
        Dim cmdstring As String = ""
        ' Open and BeginTransaction run before the Try, so their failures throw to the caller;
        ' once the transaction exists, the Finally closes the connection on every path.
        conn.Open()
        Dim tran As System.Data.IDbTransaction = conn.BeginTransaction
        Try
            For i = 0 To mstrings.Length - 1
                If Not mstrings(i) Is Nothing Then
                    cmdstring = mstrings(i)
                    cmd.CommandText = cmdstring
                    ' Every batch reuses one command bound to the open transaction, so all batches
                    ' commit or roll back together.
                    cmd.Transaction = tran
                    cmd.ExecuteNonQuery()
                End If
            Next
            tran.Commit()
            Return ""
        Catch ex As Exception
            tran.Rollback()
            Return ex.Message

        Finally
            conn.Close()
        End Try
    End Function


    ''' <summary>
    ''' ADODB version of the batched transaction: all batches commit together, or everything is
    ''' rolled back and a translated message is returned.
    ''' </summary>
    Public Shared Function executeSQLbyTran1(ByVal strSQL As String, ByVal connsource As String) As String
        Dim conn As New ADODB.Connection
        conn.Open(connsource)
        ' In ADO a CommandTimeout of 0 means no limit, so long scripts are not cut off.
        conn.CommandTimeout = 0
        conn.BeginTrans()
        ' Only the lowercase go separator is replaced here; a line reading GO stays inside its
        ' batch and is sent to the server as text.
        strSQL = strSQL.Replace(vbCrLf & "go" & vbCrLf, Chr(2))
        Dim mstrings() As String = strSQL.Trim(Chr(2)).Split(Chr(2))
        Dim i As Integer
        Dim cmdstring As String = ""
        Try
            For i = 0 To mstrings.Length - 1
                If Not mstrings(i) Is Nothing Then
                    cmdstring = mstrings(i)
                    conn.Execute(cmdstring)
                End If
            Next
            conn.CommitTrans()
            Return ""
        Catch ex As Exception
            conn.RollbackTrans()
            ' The text of the failing batch is put on the clipboard; Windows Forms clipboard calls
            ' require an STA thread.
            Clipboard.Clear()
            Clipboard.SetText(cmdstring)
            ' Known server messages are mapped to Chinese user texts. A duplicate-key message
            ' containing 重复键 becomes a same-name-exists notice, and a message with both REFERENCE
            ' and DELETE becomes an object-in-use notice. A message mentioning sys.objects becomes
            ' a request to confirm system administrator rights on the source server. The checks
            ' run in order, so the last match wins, and unmatched messages are returned unchanged.
            Dim mstr As String = ex.Message.ToString
            If mstr.IndexOf("重复键") >= 0 Then
                mstr = "已经存在相同名称的记录！"
            End If
            If mstr.IndexOf("REFERENCE") >= 0 And mstr.IndexOf("DELETE") >= 0 Then
                mstr = "该对象已经在使用，无法删除！"
            End If
            If mstr.IndexOf("sys.objects") >= 0 Then
                mstr = "请确认拥有来源数据库服务器的系统管理员权限！"
            End If
            Return mstr
        Finally
            conn.Close()
        End Try

    End Function
    ''' <summary>
    ''' Runs the batches one at a time with no transaction, so work done before a failure stays
    ''' applied. With three batches where the second fails, the first remains and the third never
    ''' runs. Errors are translated as in executeSQLbyTran1.
    ''' </summary>
    Public Shared Function executeSQLbyTran2(ByVal strSQL As String, ByVal connsource As String) As String
        Dim conn As New ADODB.Connection
        conn.Open(connsource)
        conn.CommandTimeout = 0
        strSQL = strSQL.Replace(vbCrLf & "go" & vbCrLf, Chr(2))
        strSQL = strSQL.Replace(vbCrLf & "GO" & vbCrLf, Chr(2))
        Dim mstrings() As String = strSQL.Trim(Chr(2)).Split(Chr(2))
        Dim i As Integer
        Dim cmdstring As String = ""
        Try
            For i = 0 To mstrings.Length - 1
                If Not mstrings(i) Is Nothing Then
                    cmdstring = mstrings(i)
                    conn.Execute(cmdstring)
                End If
            Next
            Return ""
        Catch ex As Exception
            Clipboard.Clear()
            Clipboard.SetText(cmdstring)
            Dim mstr As String = ex.Message.ToString
            If mstr.IndexOf("重复键") >= 0 Then
                mstr = "已经存在相同名称的记录！"
            End If
            If mstr.IndexOf("REFERENCE") >= 0 And mstr.IndexOf("DELETE") >= 0 Then
                mstr = "该对象已经在使用，无法删除！"
            End If
            If mstr.IndexOf("sys.objects") >= 0 Then
                mstr = "请确认拥有来源数据库服务器的系统管理员权限！"
            End If
            Return mstr
        Finally
            conn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Test run of a script: every batch executes inside an ADODB transaction that is rolled back
    ''' even on success. A result of "" therefore means all batches ran and nothing was kept, and
    ''' failures return the translated message.
    ''' </summary>
    Public Shared Function executeSQLtest(ByVal strSQL As String, ByVal connsource As String) As String
        Dim conn As New ADODB.Connection
        conn.Open(connsource)
        Dim mstrings() As String
        Dim i As Integer
        Dim cmdstring As String = ""
        conn.CommandTimeout = 0
        conn.BeginTrans()
        strSQL = strSQL.Replace(vbCrLf & "go" & vbCrLf, Chr(2))
        strSQL = strSQL.Replace(vbCrLf & "GO" & vbCrLf, Chr(2))
        mstrings = strSQL.Trim(Chr(2)).Split(Chr(2))
        Try
            For i = 0 To mstrings.Length - 1
                If Not mstrings(i) Is Nothing Then
                    cmdstring = mstrings(i)
                    conn.Execute(cmdstring)
                End If
            Next
            ' Rolling back here instead of committing is what leaves the database unchanged after
            ' a successful run.
            conn.RollbackTrans()
            Return ""
        Catch ex As Exception
            conn.RollbackTrans()
            Clipboard.Clear()
            Clipboard.SetText(cmdstring)
            Dim mstr As String = ex.Message.ToString
            If mstr.IndexOf("重复键") >= 0 Then
                mstr = "已经存在相同名称的记录！"
            End If
            If mstr.IndexOf("REFERENCE") >= 0 And mstr.IndexOf("DELETE") >= 0 Then
                mstr = "该对象已经在使用，无法删除！"
            End If
            If mstr.IndexOf("sys.objects") >= 0 Then
                mstr = "请确认拥有来源数据库服务器的系统管理员权限！"
            End If
            Return mstr
        Finally
            conn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Returns name, or name with "_1" appended as often as needed, once the query filtered on
    ''' fname finds no row.
    ''' </summary>
    Public Shared Function uniname(ByVal name As String, ByVal sql As String, ByVal conndw As String) As String
        Dim sqlstr As String
        ' A query containing lowercase " where " gets the fname test joined with and, while any
        ' other query gets a new where clause. Single quotes in name are doubled so the literal
        ' stays intact.
        If sql.IndexOf(" where ") >= 0 Then
            sqlstr = sql + " and fname='" & name.Replace("'", "''") & "'"
        Else
            sqlstr = sql + " where fname='" & name.Replace("'", "''") & "'"
        End If

        ' Only "1" counts as taken; an error text returns the name as given. Each collision
        ' appends "_1", so if "Sales" and "Sales_1" both exist, the result is "Sales_1_1".
        If hasrecord(sqlstr, conndw) <> "1" Then
            uniname = name
        Else
            name = name & "_1"
            uniname = uniname(name, sql, conndw)
        End If
    End Function
    ''' <summary>
    ''' Same suffixing as uniname, but the quoted name is appended straight after sql, so sql must
    ''' end just before a string literal, for example with fname=.
    ''' </summary>
    Public Shared Function uniname1(ByVal name As String, ByVal sql As String, ByVal conndw As String) As String
        Dim sqlstr As String
        sqlstr = sql + "'" & name.Replace("'", "''") & "'"

        If hasrecord(sqlstr, conndw) <> "1" Then
            uniname1 = name
        Else
            name = name & "_1"
            uniname1 = uniname1(name, sql, conndw)
        End If
    End Function
    ''' <summary>
    ''' Returns the fname values of t_type rows with the given fclassid as an array. It returns
    ''' Nothing when Populate gives no table or no rows, because Exit Function leaves the return
    ''' value unassigned.
    ''' </summary>
    Public Shared Function ProPertGridComboBoxValue(ByVal fclassid As Integer, ByVal connectionString As String) As String()
        Dim myDataTable As DataTable
        Dim i As Integer
        Dim sql As String = ""
        Dim result As String = ""
        sql = "select fname from t_type" _
        & " where fclassid=" & fclassid
        myDataTable = AppHelper.Populate(sql, connectionString, False)
        If myDataTable Is Nothing = True Then
            Exit Function
        End If
        If myDataTable.Rows.Count = 0 Then
            Exit Function
        End If
        For i = 0 To myDataTable.Rows.Count - 1
            ' Names are joined with commas and split again, so each comma inside a name produces
            ' an extra entry: rows "A" and "B,C" give A, B and C.
            result = result & myDataTable.Rows(i).Item("fname") & ","
        Next
        ' Dropping the last character removes the trailing comma from the loop; the zero-row exit
        ' above ensures result is not empty at this point.
        result = result.Substring(0, result.Length - 1)
        ProPertGridComboBoxValue = Split(result, ",")
    End Function
    ''' <summary>
    ''' Same as ProPertGridComboBoxValue but with caller-supplied sql, which must return a column
    ''' named fname.
    ''' </summary>
    Public Shared Function ProPertGridComboBoxValue2(ByVal sql As String, ByVal connectionString As String) As String()
        Dim myDataTable As DataTable
        Dim i As Integer
        Dim result As String = ""
        myDataTable = AppHelper.Populate(sql, connectionString, False)
        If myDataTable Is Nothing = True Then
            Exit Function
        End If
        If myDataTable.Rows.Count = 0 Then
            Exit Function
        End If
        For i = 0 To myDataTable.Rows.Count - 1
            result = result & myDataTable.Rows(i).Item("fname") & ","
        Next
        result = result.Substring(0, result.Length - 1)
        ProPertGridComboBoxValue2 = Split(result, ",")
    End Function
End Class
