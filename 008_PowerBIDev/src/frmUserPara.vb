''' <summary>
''' Maintains a table of user report parameters, each with a title, a keyword and an optional source
''' query, through an editable grid. On load, the form creates the table with one seed row if it is
''' missing. It then adds the two default date parameters if they are absent and binds the hidden-ID
''' rows to the grid. The grid's deletions are collected as IDs in StrDelRow, and all of the
''' DataTable's pending changes go to the database in one transaction on save. After a successful
''' save, AcceptChanges resets the tracking that the close handler uses to detect unsaved edits.
''' </summary>
Public Class frmUserPara

    Dim DTPara As DataTable '参数表
    ''' <summary>
    ''' Comma-separated fitemid values with a trailing comma, e.g. "3,7,". It is cleared only after
    ''' a successful commit.
    ''' </summary>
    Dim StrDelRow As String  '欲删除的行列表
    ''' <summary>
    ''' 设置缺省参数
    ''' </summary>
    ''' <param name="DtPara">参数表</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetDefaultPara(ByVal Dtpara As DataTable) As Boolean
        Dim HasStartDate As Boolean = False
        Dim HasEndDate As Boolean = False

        ' Scans titles only, so a default is added just when no row carries that exact title. This
        ' function always returns True, so the caller always re-reads the table.
        For i As Integer = 0 To Dtpara.Rows.Count - 1
            If Dtpara.Rows(i)("标题") = "起始时间" Then HasStartDate = True
            If Dtpara.Rows(i)("标题") = "结束时间" Then HasEndDate = True
        Next

        Dim Connp As New ADODB.Connection
        Connp.Open(reportconnstr)

        If Not HasStartDate Then
            Call AddNewPara(Connp, "起始时间", "@@@@@@")
        End If

        If Not HasEndDate Then
            Call AddNewPara(Connp, "结束时间", "######")
        End If
        Connp.Close()
        Return True
    End Function

    ''' <summary>
    ''' 增加新的参数
    ''' </summary>
    ''' <param name="Conn">连接</param>
    ''' <param name="Title">标题</param>
    ''' <param name="Key">关键字</param>
    ''' <param name="Value"></param>
    ''' <remarks></remarks>
    Private Sub AddNewPara(ByVal Conn As ADODB.Connection, ByVal Title As String, ByVal Key As String, Optional ByVal Value As String = "")
        ' The next ID is one above the current maximum. For IDs 1 and 4 it is 5, and an empty
        ' table gives isnull(0)+1 = 1. Callers must use the same connection as the insert, so
        ' inside a transaction the new row is seen by later calls.
        Dim strsql As String = "select isnull(max(fitemid),0)+1 as MaxID from userkeyword"
        Dim rs As New ADODB.Recordset
        rs = Conn.Execute(strsql)
        Dim ID As Integer
        If Not rs.BOF Then
            ID = rs.Fields("MaxID").Value
        Else
            ID = 1
        End If
        ' Single quotes are doubled in each text value so they survive inside the SQL literals.
        strsql = "insert into userkeyword(fitemid,fkeyword,ftitle,sourcesql) values (" & ID & ",'" & Replace(Key, "'", "''") & "','" & Replace(Title, "'", "''") & "','" & Replace(Value, "'", "''") & "')"
        Conn.Execute(strsql)
    End Sub
    Private Sub frmUserPara_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim strexist As String = "select * from dbo.sysobjects where id = object_id(N'[dbo].[userkeyword]') and OBJECTPROPERTY(id, N'IsUserTable') = 1"
        ' The table is created, and its seed row inserted, only when the existence query finds no
        ' row.
        If sqlexec.hasrecord(strexist, reportconnstr, 1) = "0" Then
            strexist = "CREATE TABLE [dbo].[userkeyword] ([fitemid] [int],[fkeyword] [varchar] (50) COLLATE Chinese_PRC_CI_AS NULL ," &
                        "[ftitle] [varchar] (50) COLLATE Chinese_PRC_CI_AS NULL,[sourcesql] [varchar] (1000) ) ON [PRIMARY]"
            strexist += " insert into userkeyword (fitemid,fkeyword,ftitle,sourcesql) values('1','@item@','起始物料代码','select fnumber as 代码,fname as 名称 from t_item where fitemclassid=4 and fnumber like ''%keyword%''')"
            sqlexec.executeSQLbyTran1(strexist, reportconnstr)
        End If

        Dim strpara As String = "select fitemid,ftitle as 标题, fkeyword as 关键字 from userkeyword"
        DTPara = GetTable(conndw, strpara, 1)

        If SetDefaultPara(DTPara) Then
            DTPara = GetTable(conndw, strpara, 1) ' 如果设置了缺省参数，需要重新获取
        End If
        ' Hiding fitemid keeps it out of the grid while still tracking it per row for updates and
        ' deletes.
        DTPara.Columns("fitemid").ColumnMapping = MappingType.Hidden
        ' Marks the loaded rows Unchanged, so GetChanges later reports only the user's edits.
        DTPara.AcceptChanges() '表更改状态刷新
        If IsNothing(DTPara) Then
            DataGridView1.DataSource = Nothing
        Else
            DataGridView1.DataSource = DTPara
        End If
    End Sub

    Private Sub ToolStripMenuItem保存_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem保存.Click
        ' EndEdit pushes an in-progress cell edit into DTPara before GetChanges is checked.
        DataGridView1.EndEdit()      '先保存正打开的编辑状态的行数据到DatatableDataGridView1
        GroupBox1.Focus()            '再将焦点离开DATAGRIDVIEW，以免当前行更新到DataGridView1.CurrentRowIndex（表示当前行数）
        '修改的参数保存到数据库
        If IsNothing(DTPara.GetChanges()) Then Exit Sub

        Dim changtable As DataTable
        Dim ConnClient As New ADODB.Connection
        ConnClient.Open(reportconnstr)
        Dim i As Integer
        Try
            ConnClient.BeginTrans()

            changtable = DTPara.GetChanges(DataRowState.Added)
            If Not IsNothing(changtable) Then
                ' Added rows stay in the Added state even after fitemid is assigned here. They
                ' therefore do not reappear in the Modified pass below.
                For Each addedRow As DataRow In DTPara.Select("", "", DataViewRowState.Added)
                    Call AddNewPara(ConnClient, addedRow("标题").ToString, addedRow("关键字").ToString)
                    ' Reads back the ID just inserted on this connection and transaction, so the
                    ' row can be updated or deleted later without reloading.
                    addedRow("fitemid") = ConnClient.Execute("select max(fitemid) from userkeyword").Fields(0).Value
                Next
            End If

            changtable = DTPara.GetChanges(DataRowState.Modified)
            If Not IsNothing(changtable) Then
                Dim strUpdate As String
                For i = 0 To changtable.Rows.Count - 1
                    strUpdate = String.Format("update userkeyword set fkeyword='{0}',ftitle='{1}' where fitemid={2}", changtable.Rows(i)("关键字").ToString.Replace("'", "''"), changtable.Rows(i)("标题").ToString.Replace("'", "''"), changtable.Rows(i)("fitemid"))
                    ConnClient.Execute(strUpdate)
                Next
            End If

            If StrDelRow <> "" Then
                ' Trim removes the trailing comma: "3,7," becomes "in (3,7)".
                Dim strdelkeyword As String = "delete from userkeyword where fitemid in (" & StrDelRow.Trim(",") & ")"
                ConnClient.Execute(strdelkeyword)
            End If

            ConnClient.CommitTrans()
            StrDelRow = ""
            DTPara.AcceptChanges()
            TipMsg("保存成功！", Tips.提示)
        Catch ex As Exception
            ' On failure nothing is committed and StrDelRow and the row states are kept, so the
            ' user can save again.
            ConnClient.RollbackTrans()
            TipMsg(ex.Message, Tips.错误)
        End Try
        ConnClient.Close()
    End Sub

    Private Sub DataGridView1_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles DataGridView1.UserDeletingRow
        ' Column 0 of the bound row is fitemid. A new, unsaved row has no ID (DBNull gives ""), so
        ' nothing is queued for it.
        Dim DelID As String = DataGridView1.SelectedRows(0).DataBoundItem.Row.ItemArray(0).ToString
        If DelID <> "" Then StrDelRow += DelID + ","
    End Sub

    Private Sub ToolStripMenuItem关闭_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem关闭.Click
        DataGridView1.EndEdit()      '先保存正打开的编辑状态的行数据到DatatableDataGridView1
        GroupBox1.Focus()            '再将焦点离开DATAGRIDVIEW，以免当前行更新到DataGridView1.CurrentRowIndex（表示当前行数）

        If Not IsNothing(DTPara.GetChanges()) Then
            Dim result As DialogResult = TipMsg("修改过的数据未保存，是否保存？", Tips.询问2)
            Select Case result
                Case MsgBoxResult.Yes
                    Call ToolStripMenuItem保存_Click(Nothing, Nothing)
                    ' If the save failed, changes remain pending and the form stays open.
                    If Not IsNothing(DTPara.GetChanges()) Then Exit Sub
                Case MsgBoxResult.No
                    Me.Close()
                Case MsgBoxResult.Cancel
                    Exit Sub
            End Select
        End If
        Me.Close()
    End Sub
End Class
