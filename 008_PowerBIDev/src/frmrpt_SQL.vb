' A form for writing and saving report SQL. The user builds a connection string through the OLE DB
' data-link dialog and runs the SQL into the grid with the start and end dates filled in. A
' successful run enables saving. Saving replaces the query stored for the selected tree key under
' the current project, then flags that report item as having SQL.
Imports sysadmin.mpublic1
Imports System.data.SqlClient
Public Class frmrpt_SQL
    Dim adoconn As ADODB.Connection '获取控件的连接 ADODB.
    Dim sql As String
    ''' <summary>
    ''' Shared by the save routine and closed in its Finally block if still open.
    ''' </summary>
    Dim conn As ADODB.Connection    '定义操作库的连接
    Dim rst As ADODB.Recordset      '定义数据集

    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click
        If txtSQL.Text.Trim = "" Then Exit Sub
        Dim tmpstr, strsql As String
        ' SqlClient rejects the OLE DB Provider keyword, so the segment from "provider" up to its
        ' next semicolon is cut out. For example, "Provider=SQLOLEDB.1;Data Source=x" becomes
        ' "Data Source=x". A string with no semicolon after "provider" is not trimmed.
        tmpstr = Trim(txtConn.Text)
        If InStr(LCase(tmpstr), "provider") > 0 Then
            tmpstr = Microsoft.VisualBasic.Left(tmpstr, InStr(LCase(tmpstr), "provider") - 1) & Microsoft.VisualBasic.Right(tmpstr, Len(tmpstr) - InStr(InStr(LCase(tmpstr), "provider"), tmpstr, ";"))
        End If
        strsql = txtSQL.Text
        If InStr(strsql, "@@@@@@") And DateTimePickerStart.Value.ToString = "" Then
            TipMsg("请输入起始时间", Tips.提示)
            Exit Sub
        End If
        If InStr(strsql, "######") And DateTimePickerEnd.Value.ToString = "" Then
            TipMsg("请输入结束时间", Tips.提示)
            Exit Sub
        End If
        ' Every six-@ marker becomes the start picker's value wrapped in single quotes, and every
        ' six-# marker the end value, so each marker becomes a quoted SQL literal.
        While InStr(strsql, "@@@@@@")
            strsql = Replace(strsql, "@@@@@@", "'" & DateTimePickerStart.Value.ToString & "'")
        End While
        While InStr(strsql, "######")
            strsql = Replace(strsql, "######", "'" & DateTimePickerEnd.Value.ToString & "'")
        End While
        ' For the period type, only the text before the first " as " is checked, so a "top" later
        ' in the query is allowed.
        If cboSQLType.Text = "同比分析" Then
            If InStr(LCase(Microsoft.VisualBasic.Left(strsql, InStr(strsql, " as "))), " top ") Then
                TipMsg("首列不能有 top 项", Tips.提示)
                Exit Sub
            End If
        End If

        If cboSQLType.Text = "排行榜分析" Then
            If InStr(strsql, " order by ") And InStr(strsql, " top ") Then
            End If

        End If

        Try

            ' A SqlException raised while filling the table surfaces here. An invalid connection
            ' string is handled inside GetData instead.
            With DataGridView1
                .AutoGenerateColumns = True '允许显示自定义列
                BindingSource1.DataSource = getData(strsql, tmpstr)
                .DataSource = BindingSource1
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
                .BorderStyle = BorderStyle.Fixed3D
                .EditMode = DataGridViewEditMode.EditOnEnter
            End With

        Catch ex As SqlException
            TipMsg(ex.Message, Tips.错误)
        End Try

    End Sub

    ''' <summary>
    ''' The adapter opens and closes the connection itself during Fill. The table uses the invariant
    ''' culture so value formatting does not follow the machine locale. Success enables Save. An
    ''' ArgumentException, such as a bad connection-string keyword, disables Save and returns an
    ''' empty table so the grid is cleared.
    ''' </summary>
    Private Function GetData(ByVal sqlCommand As String, ByVal reportconnstr As String) As DataTable


        Try
            Dim connection As New SqlConnection(reportconnstr)
            Dim cmd As New SqlCommand(sqlCommand, connection)
            Dim adapter As New SqlDataAdapter
            adapter.SelectCommand = cmd
            Dim table As New DataTable()
            table.Locale = System.Globalization.CultureInfo.InvariantCulture

            adapter.Fill(table)
            btnSave.Enabled = True
            Return table
        Catch ex As ArgumentException
            btnSave.Enabled = False
            TipMsg(ex.Message, Tips.提示)
            Return New DataTable
        End Try
    End Function

    '获取连接字符串
    Private Sub btnGetConn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetConn.Click
        adoconn = New ADODB.ConnectionClass
        Dim connstr As String
        ' An empty argument always takes the PromptNew path. If the dialog fails or is cancelled,
        ' the result stays empty and the text box keeps its current text.
        connstr = BuildAdoConnection("")
        If connstr <> "" Then txtConn.Text = connstr

    End Sub

    Private Function BuildAdoConnection(ByVal ConnectionString As String) As String
        On Error GoTo ErrHandler
        '建立一个ADO的Connection对象，用于设定当前数据库配置
        Dim Connection As ADODB.Connection
        Dim LinksClass As MSDASC.DataLinks
        Dim hWnd As IntPtr
        Dim obj As Object

        ' PromptEdit pre-fills the dialog from the given string. If the user cancels, the original
        ' string is returned unchanged.
        If Trim(ConnectionString) <> "" Then
            '程序本身不使用这个连接
            Connection = New ADODB.Connection
            '连接字符串只用来初始化PromptEdit上的窗口
            Connection.ConnectionString = ConnectionString
            '建立一个DataLink对象
            LinksClass = New MSDASC.DataLinks()
            '设置一下激活的窗口
            hWnd = Me.Handle
            LinksClass.hWnd = hWnd.ToInt32
            obj = Connection
            If LinksClass.PromptEdit(obj) Then
                BuildAdoConnection = Connection.ConnectionString()
            Else
                BuildAdoConnection = ConnectionString
            End If
            LinksClass = Nothing
            Connection = Nothing
        Else
            LinksClass = New MSDASC.DataLinks()
            '设置一下激活的窗口
            hWnd = Me.Handle
            LinksClass.hWnd = hWnd.ToInt32
            Connection = LinksClass.PromptNew()
            BuildAdoConnection = Connection.ConnectionString
            LinksClass = Nothing
            Connection = Nothing
        End If

ErrExit:    '先尝试关闭连接对象
        On Error Resume Next
        If Not Connection Is Nothing Then
            Connection = Nothing
        End If
        '再尝试关闭数据链接对象
        If Not LinksClass Is Nothing Then
            LinksClass = Nothing
        End If
        On Error GoTo 0
        '将ConnectionString返回
        Exit Function

' Error 0 continues at the next statement. The listed negative error clears the connection string
' and retries the failing statement. Error 91 goes straight to cleanup. Any other error is shown
' to the user before cleanup. In every error path the function returns an empty string.
ErrHandler: '错误抓获部分
        Select Case Err.Number
            Case 0
                Resume Next
            Case -2147217805
                Connection.ConnectionString = ""
                Resume
            Case 91
                '用户放弃设置，强制结束
                Resume ErrExit
        End Select
        TipMsg("Error:   " & Err.Number & vbCrLf & vbCrLf & Err.Description, Tips.提示)
        Resume ErrExit
    End Function


    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If cboSQLType.Text = "" Then
            TipMsg("请选择分析方式", Tips.禁止)
            Exit Sub
        Else
            Dim tmpTitle, tmpSQL, SQLType, Sqlkey As String
            tmpTitle = Trim(txtTitle.Text)
            ' Line breaks become spaces, so the stored SQL is a single line. Line breaks in the
            ' connection string are removed entirely.
            tmpSQL = Trim(txtSQL.Text)
            tmpSQL = Replace(tmpSQL, vbCr, " ")
            tmpSQL = Replace(tmpSQL, vbLf, " ")

            vconnstr = Trim(txtConn.Text)
            vconnstr = Replace(vconnstr, vbCr, "")
            vconnstr = Replace(vconnstr, vbLf, "")

            Sqlkey = tvwItemNodeMouseClickName 'TreeView项目键名；
            SQLType = "" '初始化操作类型
            ' Unmatched combo text leaves the type empty. For example, trend with Table and Chart
            ' checked gives "trend,table,chart", and the same boxes with no matching type give
            ' ",table,chart".
            If cboSQLType.Text = "同比分析" Then SQLType = "period"
            If cboSQLType.Text = "结构分析" Then SQLType = "structure"
            If cboSQLType.Text = "趋势分析" Then SQLType = "trend"
            If cboSQLType.Text = "排行榜分析" Then SQLType = "top"
            If cboSQLType.Text = "任意表格" Then SQLType = "manymea"
            If chkLetter.Checked = False And chkTable.Checked = False And chkChart.Checked = False Then
            Else
                If chkLetter.Checked = True Then SQLType = SQLType & ",letter"
                If chkTable.Checked = True Then SQLType = SQLType & ",table"
                If chkChart.Checked = True Then SQLType = SQLType & ",chart"
            End If
            '添加一个新连接
            Try
            conn = New ADODB.ConnectionClass
            ' This connection uses the module-level report connection string, not the one typed on
            ' the form.
            conn.Open(reportconnstr)
            '先查询项目ID项
            sql = "select pro_id,rpt_title from reportproject where pro_name='" & modisql(frmProject.cboProject.Text) & "'"
            rst = conn.Execute(sql)
            ' Leaving here still runs the Finally block, which closes the recordset and the
            ' connection.
            If rst.EOF Then
                TipMsg("项目不存在", Tips.提示)
                Exit Sub
            End If
            pro_id = rst.Fields("pro_id").Value
            ' The delete and the insert are committed together, so a failed insert rolls back and
            ' keeps the previous row for this project and key. The rethrown error is reported by
            ' the outer Catch.
            conn.BeginTrans()
            Try
            '-----先删除用户已生成的该结点及其子结点下的所有叶子结点SQL;
            sql = "delete from reportsql where pro_id=" & CStr(pro_id) & " and sqlkey='" & modisql(Sqlkey) & "'"
            rst = conn.Execute(sql)
            '保存SQL-------
            sql = "insert into reportsql(sqltitle,sqlstr,connstr,addtype,sqlkey,pro_id) "
            sql = sql & "values('" & modisql(tmpTitle) & "','" & modisql(tmpSQL) & "','" & modisql(vconnstr) & "','" & SQLType & "','" & modisql(Sqlkey) & "'," & CStr(pro_id) & ")"
            conn.Execute(sql)
                conn.CommitTrans()
            Catch
                conn.RollbackTrans()
                Throw
            End Try
            ' This update runs after the commit, so it is not part of the transaction.
            sql = "update reportitem set issql=1 where pro_id=" & CStr(pro_id) & "and node_key='" & modisql(Sqlkey) & "'"
            conn.Execute(sql)
            conn.Close()
            TipMsg("保存成功", Tips.提示)
            Me.Close()
            Catch ex As Exception
                TipMsg(ex.Message, Tips.错误)
            Finally
                If Not rst Is Nothing AndAlso rst.State = ADODB.ObjectStateEnum.adStateOpen Then rst.Close()
                If Not conn Is Nothing AndAlso conn.State = ADODB.ObjectStateEnum.adStateOpen Then conn.Close()
            End Try
        End If

    End Sub

    '将用户输入的SQL语句中的单引号替换成双单引号;
    Public Function modisql(ByVal sqltxt As String) As String
        ' Doubling each single quote lets the text sit inside a quoted SQL literal. For example,
        ' it's becomes it''s.
        modisql = Replace(sqltxt, "'", "''")
    End Function
    '关闭本程序
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()

    End Sub

    Private Sub cboSQLType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSQLType.SelectedIndexChanged
        ' The any-table type clears and locks Letter and Chart, so saving can append only ",table"
        ' to its type.
        If cboSQLType.Text = "任意表格" Then
            chkLetter.Enabled = False
            chkChart.Enabled = False
            chkChart.Checked = False
            chkLetter.Checked = False
        Else
            chkLetter.Enabled = True
            chkChart.Enabled = True
        End If
    End Sub
End Class
