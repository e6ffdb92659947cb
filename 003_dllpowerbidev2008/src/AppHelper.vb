Option Explicit On
Imports ADODB
Imports System.Windows.Forms
Imports System.Data
Imports Microsoft.AnalysisServices
Imports System.Data.OleDb

Public Class AppHelper


    Public Enum Tips
        提示 = 0
        警告 = 1
        禁止 = 2
        错误 = 3
        询问1 = 4
        询问2 = 5
    End Enum
    ''' <summary>
    ''' Shows a message box whose caption, buttons and icon depend on TipsType, and returns the
    ''' button the user pressed so callers can branch on the question and warning kinds. A TipsType
    ''' outside the six enum values matches no case, and the function returns the default
    ''' DialogResult, None.
    ''' </summary>
    Public Shared Function TipMsg(ByVal [Message] As String, Optional ByVal TipsType As Tips = Tips.提示) As DialogResult
        Select Case TipsType
            Case Tips.提示
                TipMsg = MessageBox.Show([Message], "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case Tips.警告
                ' The warning kind asks Yes/No and makes No the default button, so pressing Enter
                ' does not confirm.
                TipMsg = System.Windows.Forms.MessageBox.Show([Message], "警告", MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
            Case Tips.禁止
                TipMsg = MessageBox.Show([Message], "禁止", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case Tips.错误
                TipMsg = MessageBox.Show([Message], "错误", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Case Tips.询问1
                ' Both question kinds default to their second button: Cancel for 询问1 and No for
                ' 询问2.
                TipMsg = MessageBox.Show([Message], "询问", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            Case Tips.询问2
                TipMsg = MessageBox.Show([Message], "询问", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        End Select


    End Function

    ''' <summary>
    ''' Reads the column metadata of source table tablesourceid from t_fields and builds one T-SQL
    ''' batch. The batch drops tabledest if it exists as a user table, then recreates it with those
    ''' columns. On any exception the error is shown and "" is returned; the batch is only built,
    ''' never executed here.
    ''' </summary>
    Public Shared Function gencript(ByVal connstr As String, ByVal tablesourceid As Integer, ByVal tabledest As String) As String
        Dim conn As New ADODB.Connection

        Dim rs As Recordset
        Dim strSQL As String
        Dim sqlcode As String = ""

        Try
            conn.Open(connstr)
            'get field metadata
            strSQL = "select fname,fdatatype,flength,fscale,fisidentity,fseedvalue,fincrevalue from t_fields where ftableid=" & CStr(tablesourceid)
            rs = conn.Execute(strSQL)
            If rs.EOF = False Then
                ' The DROP/CREATE header is written only when at least one field row exists.
                sqlcode = "IF  EXISTS (SELECT * FROM sysobjects WHERE id = OBJECT_ID(N'[dbo].["
                sqlcode = sqlcode & tabledest
                sqlcode = sqlcode & "]') AND type in (N'U')) DROP TABLE [dbo].[" & tabledest & "] "
                sqlcode = sqlcode & " CREATE TABLE [dbo].[" & tabledest & "]( "
            End If

            While rs.EOF = False
                ' Column names are lowercased; the data type is written bracketed exactly as
                ' stored, e.g. "[fname] [varchar]".
                sqlcode = sqlcode + " [" + rs.Fields("fname").Value.ToString.ToLower + "] [" + rs.Fields("fdatatype").Value + "] "
                ' Identity columns take only IDENTITY(seed,increment) NOT NULL and skip the length
                ' and scale branch; seed 1 and increment 1 give " IDENTITY(1,1) NOT NULL ".
                If CBool(rs.Fields("fisidentity").Value) Then
                    sqlcode = sqlcode & " IDENTITY(" & rs.Fields("fseedvalue").Value.ToString & "," & rs.Fields("fincrevalue").Value.ToString & ") NOT NULL "
                Else
                    ' Any type name containing "char", such as varchar or nvarchar, gets its
                    ' length from flength, e.g. flength 50 gives " (50) ".
                    If InStr(rs.Fields("fdatatype").Value.ToString, "char") > 0 Then
                        sqlcode = sqlcode & " (" & rs.Fields("flength").Value.ToString & ") "
                    End If
                    ' decimal and numeric get precision from flength and scale from fscale, so 18
                    ' and 2 give " (18,2) ".
                    If rs.Fields("fdatatype").Value.ToString = "decimal" Or rs.Fields("fdatatype").Value.ToString = "numeric" Then
                        sqlcode = sqlcode & " (" & rs.Fields("flength").Value.ToString & "," & rs.Fields("fscale").Value.ToString & ") "
                    End If
                End If
                ' Every column, including the last, is followed by a comma before the closing
                ' parenthesis is appended after the loop.
                sqlcode = sqlcode & " ,"
                rs.MoveNext()
            End While
            sqlcode = sqlcode & " ) ON [PRIMARY]"
        Catch ex As Exception
            TipMsg(ex.Message.ToString)
            sqlcode = ""
        Finally
            ' Runs whether or not the build failed, closing whichever ADO objects are still open.
            If rs IsNot Nothing AndAlso rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
            If conn.State = ObjectStateEnum.adStateOpen Then conn.Close()
            rs = Nothing
            conn = Nothing
        End Try

        gencript = sqlcode
    End Function


    ''' <summary>
    ''' Prepares SQL text for storage inside a quoted string by doubling single quotes and replacing
    ''' each line feed with a marker character, ChrW(3) by default. For example, "a'b" LF "c"
    ''' becomes "a''b" &amp; ChrW(3) &amp; "c". sqldecode1 and sqldecode reverse only the marker
    ''' step.
    ''' </summary>
    Public Shared Function sqlcode(ByVal strsql As String, Optional ByVal code As String = ChrW(3)) As String
        strsql = Replace(strsql, "'", "''")
        strsql = Replace(strsql, vbLf, code)
        ' Replace yields Nothing for an empty input, so this keeps the result a non-null empty
        ' string.
        If strsql Is Nothing Then strsql = ""
        sqlcode = strsql
    End Function
    ''' <summary>
    ''' Turns the marker back into line feeds only; quotes stay doubled.
    ''' </summary>
    Public Shared Function sqldecode1(ByVal strsql As String, ByVal code As String) As String
        strsql = Replace(strsql, code, vbLf)
        If strsql Is Nothing Then strsql = ""
        sqldecode1 = strsql
    End Function

    Public Shared Function sqldecode(ByVal strsql As String, Optional ByVal code As String = ChrW(3)) As String
        Dim mysql() As String, comment As Integer
        sqldecode = ""
        comment = 0 '0-false,1-true
        mysql = strsql.Split(code)

        For i As Integer = 0 To mysql.Length - 1
            If mysql(i) Is Nothing Then GoTo ContinueLoop0
            If Left(mysql(i).Trim, 2) = "--" Then GoTo ContinueLoop0
            If Left(mysql(i).Trim, 2) = "/*" Then
                If Len(mysql(i).Trim) < 4 OrElse Right(mysql(i).Trim, 2) <> "*/" Then comment = 1
            ElseIf Right(mysql(i).Trim, 2) = "*/" Then
                comment = 0
            Else
                If comment = 0 Then sqldecode = sqldecode & mysql(i) & vbCrLf
            End If
ContinueLoop0:
        Next i

    End Function

    ''' <summary>
    ''' Walks ?name? placeholders left to right. Type 1 replaces each with the quoted value of the
    ''' theme variable of that name. Type 2 records each variable in t_taskvar for taskid, in order
    ''' of appearance, and leaves a bare "?". For example, type 2 turns "a=?x? and b=?y?" into "a=?
    ''' and b=?" with rows forder 1 for x and 2 for y. Any lookup or write failure shows a message
    ''' and returns "".
    ''' </summary>
    Public Shared Function readsql(ByVal sql As String, ByVal type As Integer, ByVal conndw As String, ByVal taskid As Integer, ByVal themeid As Integer) As String
        'type:1-'?value?',2-?varid?
        Dim myerror As String
        If sql = "" Then Return ""
        Dim i As Short = CShort(sql.IndexOf("?", 0))

        readsql = ""
        ' Without any '?', the SQL is returned unchanged and t_taskvar is not touched.
        If i < 0 Then
            readsql = sql
        Else
            ' Clearing the task's existing rows first makes forder restart at 1 on each rebinding.
            ' This happens before any lookup, so a later failure leaves only the rows inserted so
            ' far.
            If type = 2 Then
                '先把原来的变量参数清空(先定位到主题变量，节点绑定时，重新选择节点后，合需要重新生成！)
                Dim sqldelete As String
                sqldelete = "delete from t_taskvar where ftaskid=" & taskid
                myerror = sqlexec.executeSQLbyTran1(sqldelete, conndw)
                If myerror <> "" Then
                    TipMsg(myerror, Tips.错误)
                    Return ""
                End If
            End If
            readsql = sql.Substring(0, i)
        End If
        ' Here i marks an opening '?' and j its closing '?'; the text between them is the variable
        ' name.
        While i >= 0
            Dim j As Short = CShort(sql.IndexOf("?", (i + 1)))
            ' An opening '?' with no partner is copied through unchanged with the rest of the
            ' text.
            If j < 0 Then readsql = readsql & sql.Substring(i) : Exit While
            Dim varName As String = sql.Substring(i + 1, (j - i) - 1)

            If type = 1 Then
                Dim strsql As String
                Dim varValue As String

                strsql = "select b.fvalue from t_themevars a join t_variables b on a.fvarid=b.fid where b.fname='" & Replace(varName, "'", "''") & "' and a.fthemeid=" & themeid
                varValue = sqlexec.getsqlvalue(strsql, conndw, "string")
                ' An empty value is treated the same as a missing variable and aborts the whole
                ' conversion.
                If varValue = "" Then
                    TipMsg("变量[" & varName & "]的值为空值或未找到！")
                    Return ""
                End If
                ' Quotes in the value are doubled inside the literal, so O'Neil becomes 'O''Neil'.
                readsql = readsql & "'" & Replace(varValue, "'", "''") & "'"
            Else
                Dim strsql As String
                Dim varid As Integer
                Dim findex As Integer

                strsql = "select b.fid from t_themevars a join t_variables b on a.fvarid=b.fid where b.fname='" & Replace(varName, "'", "''") & "' and a.fthemeid=" & themeid
                varid = sqlexec.getsqlvalue(strsql, conndw, "integer")
                ' A returned id of 0 is taken to mean the name is not bound to this theme.
                If varid = 0 Then
                    TipMsg("变量[" & varName & "]未找到！")
                    Return ""
                End If

                ' The next forder is the current row count plus one, which after the earlier
                ' delete numbers placeholders 1, 2, 3 in order of appearance.
                strsql = "select count(*) from t_taskvar where ftaskid=" & taskid
                findex = sqlexec.getsqlvalue(strsql, conndw, "integer")
                strsql = "insert into t_taskvar(ftaskid,fvarid,forder) values(" & taskid & "," & varid & "," & (findex + 1) & ")"
                myerror = sqlexec.executeSQLbyTran1(strsql, conndw)
                If myerror <> "" Then
                    TipMsg(myerror, Tips.错误)
                    Return ""
                End If
                readsql = readsql & "?"
            End If
            ' Text between a closing '?' and the next opening '?', or to the end of the string, is
            ' copied literally.
            i = CShort(sql.IndexOf("?", (j + 1)))
            If i >= 0 Then
                readsql = readsql & sql.Substring(j + 1, (i - j) - 1)
            Else
                readsql = readsql & sql.Substring(j + 1, sql.Length - j - 1)
            End If
        End While
    End Function

    ''' <summary>
    ''' Reverses the type-2 form of readsql by filling bare '?' placeholders from t_taskvar rows for
    ''' taskid, ordered by forder. Type 1 restores ?name?; type 2 inserts the variable's value as a
    ''' quoted literal. For example, "a=? and b=?" with rows x and y gives "a=?x? and b=?y?" under
    ''' type 1. Processing is line by line. Comment lines are copied as is, but lines inside an open
    ''' block comment are dropped entirely.
    ''' </summary>
    Public Shared Function readsql1(ByVal sql As String, ByVal type As Integer, ByVal conndw As String, ByVal taskid As Integer) As String
        'type:1-'?value?',2-?varid?
        '差别在于'匹配方式不同，key-用用set eval解析出参数名称匹配，value用value匹配;
        If sql = "" Then Return ""

        Dim myconn As New ADODB.Connection, myrecord As ADODB.Recordset, strsql As String
        ' The connection is opened before the Try, and the Finally closes it together with the
        ' recordset.
        myconn.Open(conndw)
        Try

        Dim mysql() As String, sqlsegment As String, pCode As Short
        sqlsegment = ""
        pCode = 0 '0-false,1-true
        ' Each kept line is re-added with a trailing line feed, so the result ends with one.
        mysql = sql.Split(vbLf)

        readsql1 = ""
        For i As Integer = 0 To mysql.Length - 1
            If Left(mysql(i).Trim, 2) = "--" Then
                sqlsegment = sqlsegment & mysql(i) & vbLf
            ElseIf Left(mysql(i).Trim, 2) = "/*" Then
                sqlsegment = sqlsegment & mysql(i) & vbLf
                If Len(mysql(i).Trim) < 4 OrElse Right(mysql(i).Trim, 2) <> "*/" Then pCode = 1
            ElseIf Right(mysql(i).Trim, 2) = "*/" Then
                sqlsegment = sqlsegment & mysql(i) & vbLf
                pCode = 0
            Else
                If pCode = 1 Then GoTo ContinueLoop0
                Dim pos As Short = CShort(mysql(i).IndexOf("?", 0))
                If pos < 0 Then
                    sqlsegment = sqlsegment & mysql(i)
                Else
                    If type = 1 Then
                        strsql = "select b.fname from t_taskvar a join t_variables b on a.fvarid=b.fid where a.ftaskid=" & taskid & " order by a.forder"
                    Else
                        strsql = "select b.fvalue from t_taskvar a join t_variables b on a.fvarid=b.fid where a.ftaskid=" & taskid & " order by a.forder"
                    End If
                    ' The query runs only at the first placeholder, and the same cursor is shared
                    ' across all lines. The nth '?' in the text therefore takes the row with the
                    ' nth forder.
                    If myrecord Is Nothing Then myrecord = myconn.Execute(strsql)
                    sqlsegment = sqlsegment & mysql(i).Substring(0, pos)
                End If
                While pos >= 0
                    Dim varName As String
                    If type = 1 Then
                        If myrecord.EOF = False Then
                            varName = CStr(myrecord.Fields("fname").Value)
                        Else
                            ' When there are more placeholders than bound rows, each extra one
                            ' shows this message and is filled with an empty name.
                            TipMsg("参数未绑定变量！")
                            varName = ""
                        End If
                        sqlsegment = sqlsegment & "?" & varName & "?"
                    Else
                        If myrecord.EOF = False Then
                            varName = CStr(myrecord.Fields("fvalue").Value)
                        Else
                            TipMsg("参数未绑定变量！")
                            varName = ""
                        End If
                        sqlsegment = sqlsegment & "'" & Replace(varName, "'", "''") & "'"
                    End If
                    Dim j As Short = CShort(mysql(i).IndexOf("?", (pos + 1)))
                    If j >= 0 Then
                        sqlsegment = sqlsegment & mysql(i).Substring(pos + 1, (j - pos) - 1)
                    Else
                        sqlsegment = sqlsegment & mysql(i).Substring(pos + 1, mysql(i).Length - pos - 1)
                    End If
                    pos = j
                    ' The cursor advances one row per placeholder, but never past the end.
                    If myrecord.EOF = False Then myrecord.MoveNext()
                End While
                sqlsegment = sqlsegment & vbLf
            End If
ContinueLoop0:
        Next
        readsql1 = sqlsegment
        Finally
            If myrecord IsNot Nothing AndAlso myrecord.State = ObjectStateEnum.adStateOpen Then myrecord.Close()
            myconn.Close()
        End Try
    End Function


    ''' <summary>
    ''' Searches rows of a two-column array, where column 1 holds a name and column 0 its value,
    ''' comparing trimmed names exactly. The first row with a Nothing name ends the search, so it
    ''' acts as the end of the used rows. When the name is not found, "0" is returned, which a
    ''' caller cannot tell apart from a stored value of "0".
    ''' </summary>
    Public Shared Function getArrValue(ByVal arr(,) As String, ByVal vName As String) As String
        For i As Integer = 0 To arr.GetUpperBound(0)
            If arr(i, 1) Is Nothing Then
                Return "0"
            ElseIf Trim(arr(i, 1)) = vName Then
                Return arr(i, 0)
            End If
        Next i
        Return "0"
    End Function
    ''' <summary>
    ''' Same search, but returns the matching row index as a string; "0" means both not found and a
    ''' match in row 0.
    ''' </summary>
    Public Shared Function getArrindex(ByVal arr(,) As String, ByVal vName As String) As String

        For i As Integer = 0 To arr.GetUpperBound(0)
            If arr(i, 1) Is Nothing Then
                Return "0"
            ElseIf Trim(arr(i, 1)) = vName Then
                Return CStr(i)
            End If
        Next i
        Return "0"
    End Function

    ''' <summary>
    ''' Arrays are reference types, so setting column 0 of the first row whose trimmed name matches
    ''' changes the caller's array even though it is passed ByVal. This loop does not stop at
    ''' Nothing names, and the return value is always "".
    ''' </summary>
    Public Shared Function setArrValue(ByVal arr(,) As String, ByVal vName As String, ByVal vValue As String) As String
        For i As Integer = 0 To arr.GetUpperBound(0)
            If Trim(arr(i, 1)) = vName Then
                arr(i, 0) = vValue : Exit For
            End If
        Next i
        Return ""
    End Function

    ''' <summary>
    ''' Fills a DataTable from a SqlClient query using the invariant culture. The Using block
    ''' disposes the connection even on the early Return. With needblankrow set, one extra row is
    ''' appended whose first column is "" and whose other columns are left unset. Errors are shown
    ''' and Nothing is returned.
    ''' </summary>
    Public Shared Function Populate(ByVal sqlCommand As String, ByVal connectionString As String, ByVal needblankrow As Boolean) As DataTable
        Try
            Using myConnection As New SqlClient.SqlConnection(connectionString)
            myConnection.Open()
            Dim myCommand As New SqlClient.SqlCommand(sqlCommand, myConnection)
            Dim myAdapter As New SqlClient.SqlDataAdapter
            myAdapter.SelectCommand = myCommand
            Dim DBTable As New DataTable
            DBTable.Locale = System.Globalization.CultureInfo.InvariantCulture
            myAdapter.Fill(DBTable)
            If needblankrow Then
                Dim row As String() = {""}
                DBTable.Rows.Add(row)
            End If
            Return DBTable
            End Using
        Catch ex As Exception
            TipMsg("SQL执行发生错误：" & ex.Message.ToString, Tips.错误)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Always appends a row whose first two columns get "0" and "", since the String array converts
    ''' 0 to "0". A result with fewer than two columns makes Rows.Add throw, which lands in the
    ''' Catch and returns Nothing.
    ''' </summary>
    Public Shared Function Populateblank(ByVal sqlCommand As String, ByVal connectionString As String) As DataTable '带空行的populate
        Dim myConnection As New SqlClient.SqlConnection(connectionString)
        Try

            myConnection.Open()
            Dim myCommand As New SqlClient.SqlCommand(sqlCommand, myConnection)
            Dim myAdapter As New SqlClient.SqlDataAdapter
            myAdapter.SelectCommand = myCommand
            Dim DBTable As New DataTable
            DBTable.Locale = System.Globalization.CultureInfo.InvariantCulture
            myAdapter.Fill(DBTable)
            Dim row As String() = {0, ""}
            DBTable.Rows.Add(row)
            Return DBTable
        Catch ex As Exception
            TipMsg("SQL执行发生错误：" & ex.Message.ToString, Tips.错误)
            Return Nothing
        Finally
            myConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Runs a query through a provider factory and loads the reader into a DataTable that uses the
    ''' current culture. OleDb is the default. A connection string containing "ODBC" or ftype 6
    ''' selects Odbc. A string containing "MySqlClient" or ftype 5 selects the MySql provider, and
    ''' because that check comes second, it wins when both match. An unregistered provider makes
    ''' GetFactory throw, which is shown and returns Nothing.
    ''' </summary>
    Public Shared Function GetTable(ByVal strConn As String, ByVal Str As String, Optional ByVal ftype As Integer = 1) As DataTable
        Try

            Dim provideName As String = "System.Data.OleDb"
            If strConn.IndexOf("ODBC") >= 0 Or ftype = 6 Then
                provideName = "System.Data.Odbc"
            End If
            If strConn.IndexOf("MySqlClient") >= 0 Or ftype = 5 Then
                provideName = "MySql.Data.MySqlClient"
            End If

            Dim GetTable1 As New DataTable
            GetTable1.Locale = System.Globalization.CultureInfo.CurrentCulture

            Dim provideFactory As System.Data.Common.DbProviderFactory = System.Data.Common.DbProviderFactories.GetFactory(provideName)
            Dim dt As DataTable = System.Data.Common.DbProviderFactories.GetFactoryClasses()
            For i As Integer = 0 To dt.Rows.Count - 1
                Dim dbname As String = dt.Rows(i).Item("InvariantName") & " " & dt.Rows(i).Item("AssemblyQualifiedName")
            Next

            Using provideConn As System.Data.IDbConnection = provideFactory.CreateConnection
            provideConn.ConnectionString = strConn
            Using provideCmd As System.Data.IDbCommand = provideConn.CreateCommand
            provideCmd.CommandType = CommandType.Text
            provideCmd.CommandText = Str
            provideConn.Open()
            ' The nested Using blocks dispose the reader, command and connection in reverse order
            ' even though Return leaves from inside them.
            Using provideRead As IDataReader = provideCmd.ExecuteReader()
            GetTable1.Load(provideRead)
            Return GetTable1
            End Using
            End Using
            End Using

        Catch ex As Exception
            TipMsg(ex.Message, Tips.错误)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Runs the query with the same provider choice as GetTable, but reads only the result's schema
    ''' table and emits CREATE TABLE newtable with one line per column. String becomes
    ''' varchar(ColumnSize), Int32 becomes int and Decimal becomes decimal(precision,scale). Columns
    ''' of other types are left out. For example, a string column Name of size 50 gives "Name
    ''' varchar(50) ,".
    ''' </summary>
    Public Shared Function GetCreateTable(ByVal strConn As String, ByVal Str As String, Optional ByVal ftype As Integer = 1) As String
        Try
            Dim provideName As String = "System.Data.OleDb"
            If strConn.IndexOf("ODBC") >= 0 Or ftype = 6 Then
                provideName = "System.Data.Odbc"
            End If
            If strConn.IndexOf("MySqlClient") >= 0 Or ftype = 5 Then
                provideName = "MySql.Data.MySqlClient"
            End If


            Dim provideFactory As System.Data.Common.DbProviderFactory = System.Data.Common.DbProviderFactories.GetFactory(provideName)
            Using provideConn As System.Data.IDbConnection = provideFactory.CreateConnection
            provideConn.ConnectionString = strConn
            Using provideCmd As System.Data.IDbCommand = provideConn.CreateCommand
            provideCmd.CommandType = CommandType.Text
            provideCmd.CommandText = Str

            provideConn.Open()
            Using provideRead As IDataReader = provideCmd.ExecuteReader()
            Dim table As DataTable = provideRead.GetSchemaTable()

            Dim sql As String = "CREATE TABLE newtable ( " + vbCrLf

            Dim dt As String
            For Each row As DataRow In table.Rows
                dt = row.Item(table.Columns("DataType")).ToString().ToLower
                If dt = "system.string" Then
                    sql = sql + row.Item(table.Columns("ColumnName")).ToString() + " varchar(" & row.Item(table.Columns("ColumnSize")) & ") ," & vbCrLf
                ElseIf dt = "system.int32" Then
                    sql = sql + row.Item(table.Columns("ColumnName")).ToString() + " int ," + vbCrLf

                ElseIf dt = "system.decimal" Then
                    ' When the reported scale is 255, a scale of 4 is written instead, so
                    ' precision 19 gives decimal(19,4).
                    If row.Item(table.Columns("NumericScale")) = 255 Then
                        sql = sql + row.Item(table.Columns("ColumnName")).ToString() + " decimal(" & row.Item(table.Columns("NumericPrecision")) & ",4) ," & vbCrLf
                    Else
                        sql = sql + row.Item(table.Columns("ColumnName")).ToString() + " decimal(" & row.Item(table.Columns("NumericPrecision")) & "," & row.Item(table.Columns("NumericScale")) & ") ," & vbCrLf

                    End If
                End If
            Next
            sql = sql + " )"
            Return sql
            End Using
            End Using
            End Using
        Catch ex As Exception
            TipMsg(ex.Message, Tips.错误)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Fills a DataTable through a data adapter. It uses the Odbc classes when the connection
    ''' string mentions MSDASQL or ODBC, and otherwise OleDb through its factory. The adapter opens
    ''' and closes a closed connection itself during Fill, so no explicit Open is needed.
    ''' </summary>
    Public Shared Function GetTable1(ByVal strConn As String, ByVal Str As String) As DataTable
        Dim dt As New DataSet
        Try


            Dim dtResult As New DataTable
            dtResult.Locale = System.Globalization.CultureInfo.CurrentCulture
            If (strConn.IndexOf("MSDASQL") >= 0) Or (strConn.IndexOf("ODBC") >= 0) Then
                Dim Conn As New Odbc.OdbcConnection(strConn)
                Dim Command As New Odbc.OdbcCommand(Str, Conn)
                Dim Adapter As New Odbc.OdbcDataAdapter
                Adapter.SelectCommand = Command
                Adapter.Fill(dtResult)
            Else
                Dim factory = System.Data.Common.DbProviderFactories.GetFactory("System.Data.OleDb")
                Dim Conn = factory.CreateConnection() : Conn.ConnectionString = strConn
                Dim Command = Conn.CreateCommand() : Command.CommandText = Str
                Dim Adapter = factory.CreateDataAdapter()
                Adapter.SelectCommand = Command
                Adapter.Fill(dtResult)
            End If
            Return dtResult
        Catch ex As Exception
            TipMsg(ex.Message, Tips.错误)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Creates an IIS virtual directory under the root of site 1 on iisserver through late-bound
    ''' ADSI objects. The steps run in order: reach the service, reject a name already present,
    ''' require the physical folder, then create and configure the directory. It returns "" on
    ''' success, after an information box, and otherwise returns the error text.
    ''' </summary>
    Public Shared Function setvirtualdir(ByVal iisserver As String, ByVal strRootPath As String, ByVal strVRName As String) As String
        Dim ss As String, objs As Object, objFtpServer As Object, objftp As Object, sstr As Object
        setvirtualdir = ""

        sstr = "default.asp"
        ' Errors from reaching the IIS object are trapped so Err.Number can be tested. One
        ' specific code gives the IIS-not-installed message; any other nonzero code gives a
        ' generic one.
        On Error Resume Next
        ' 创建VD目录        
        objs = GetObject("IIS://" & iisserver & "/W3SVC/1")
        ' 检测iis是否存在        
        If Err.Number = -2147024893 Then
            setvirtualdir = "IIS不存在!" & vbCrLf & "请验证IIS是否已正确安装!"
            Exit Function
        ElseIf Err.Number <> 0 Then
            setvirtualdir = "未知错误!"
            Exit Function
        End If
        ' From here, errors while reading or enumerating the existing directories propagate to the
        ' caller instead of being trapped.
        On Error GoTo 0
        objFtpServer = objs.GetObject("IISWebVirtualDir", "Root")
        For Each objftp In objFtpServer
            ' Name matching is exact, so an existing directory with the same name stops the
            ' function before anything is created.
            If objftp.Name = strVRName Then
                setvirtualdir = "虚拟目录" & strVRName & "已存在!"

                Exit Function

            End If
        Next
        On Error Resume Next
        '验证目录是否存在        

        If Not System.IO.Directory.Exists(strRootPath) Then
            setvirtualdir = "路径" & strRootPath & "不存在!"

            Exit Function

        End If
        On Error GoTo 0

        '创建目录        
        On Error Resume Next

        ' Creation and all property settings run under Resume Next, so a failing step does not
        ' stop the later ones. Err keeps the last error raised, so the single check after SetInfo
        ' catches a failure anywhere in the block.
        objftp = objFtpServer.Create("IISWebVirtualDir", strVRName)
        objftp.AccessRead = True
        objftp.Path = strRootPath
        ' Appends default.asp to whatever default documents the new directory already lists.
        objftp.DefaultDoc = objftp.DefaultDoc & "," & sstr
        objftp.AccessExecute = False
        objftp.AccessScript = True
        objftp.AppIsolated = 2
        objftp.appcreate(0)
        objftp.CreateProcessAsUser = 0

        objftp.setInfo()
        If Err.Number <> 0 Then
            setvirtualdir = setvirtualdir & "创建虚拟目录失败!" & "请手工添加虚拟目录!"
            ss = setvirtualdir
            Exit Function
        End If

        TipMsg("虚拟目录" & strVRName & "成功创建在服务器" & iisserver & "上!", Tips.提示)
        setvirtualdir = ""
    End Function
    ''' <summary>
    ''' Reads the text of element strkey2 nested directly inside root element strkey1.
    ''' ReadStartElement skips past the declaration and whitespace to the content first. Any
    ''' exception, such as a missing file or an unexpected element, returns the exception message in
    ''' place of the value, so callers cannot tell the two apart.
    ''' </summary>
    Public Shared Function readxml(ByVal filename As String, ByVal strkey1 As String, ByVal strkey2 As String) As String
        Dim settings As New System.Xml.XmlReaderSettings
        Dim retstr As String = "kingdee"
        Try
            Using reader As System.Xml.XmlReader = System.Xml.XmlReader.Create(filename)
                reader.Read()
                reader.ReadStartElement(strkey1)
                reader.ReadStartElement(strkey2)
                retstr = reader.ReadElementString()
                reader.ReadEndElement()
                reader.ReadEndElement()
            End Using
        Catch ex As System.Exception
            retstr = ex.Message.ToString
        End Try
        readxml = retstr
    End Function

    ''' <summary>
    ''' Returns strlen random decimal digits drawn from the cryptographic generator; strlen of zero
    ''' or less gives "". Bytes of 250 or more are redrawn so that 0 to 249, exactly 25 of each
    ''' digit, map evenly under Mod 10. Mod binds before +, so byte 137 gives 48 + 7 = 55, which is
    ''' the character "7".
    ''' </summary>
    Public Shared Function keygen(ByVal strlen As Integer) As String
        Dim i, n, first, last
        first = 48
        last = 57
        keygen = ""
        Using rng As System.Security.Cryptography.RandomNumberGenerator = System.Security.Cryptography.RandomNumberGenerator.Create()
            Dim buffer(0) As Byte
            For i = 1 To strlen
                Do
                    rng.GetBytes(buffer)
                Loop While buffer(0) >= 250
                n = first + buffer(0) Mod (last - first + 1)
                keygen = keygen & Chr(n) & ""
            Next i
        End Using
    End Function

    ''' <summary>
    ''' Returns the t_tables id of tablename for connection fconnid, creating its metadata through a
    ''' late-bound COM object when no row exists. A lookup result of 0 is treated as absent. A
    ''' non-empty string from createmeta counts as failure and yields 0; otherwise the id is looked
    ''' up again after creation.
    ''' </summary>
    Public Shared Function get_gentableid(ByVal tablename As String, ByVal fconnid As Integer, ByVal conndw As String, ByVal projid As Integer) As Integer
        Dim str As String
        Dim strsql As String = "select fid from t_tables where fname='" & Replace(tablename, "'", "''") & "' and fconnid=" & fconnid
        Dim myid As Integer
        myid = sqlexec.getsqlvalue(strsql, conndw, "integer")
        If myid = 0 Then
            Dim myclass1 As Object = CreateObject("dllpowerbidev.comclasstometa", "")
            str = myclass1.createmeta(fconnid, conndw, projid, tablename)
            If str <> "" Then
                Return 0
            Else
                strsql = "select fid from t_tables where fname='" & Replace(tablename, "'", "''") & "' and fconnid=" & fconnid
                Return sqlexec.getsqlvalue(strsql, conndw, "integer")
            End If
        Else
            Return myid
        End If
    End Function
    ''' <summary>
    ''' Looks up fieldname among the columns of dbo table tablename and returns the name as the
    ''' catalog stores it, which can differ in case under a case-insensitive collation. When no such
    ''' column is found, fieldname is returned unchanged.
    ''' </summary>
    Public Shared Function getcolname(ByVal tablename As String, ByVal fieldname As String, ByVal conndw As String) As String
        Dim strsql As String
        strsql = "select name from dbo.syscolumns where id = object_id(N'[dbo].[" & Replace(tablename, "'", "''") & "]')  and [name]='" & Replace(fieldname, "'", "''") & "'"
        Dim colname As String
        colname = sqlexec.getsqlvalue(strsql, conndw, "string")
        If colname = "" Then
            Return fieldname
        Else
            Return colname
        End If
    End Function
End Class
