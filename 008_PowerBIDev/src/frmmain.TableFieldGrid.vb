' Backs the table-design tab, which has a grid of field definitions held in dtable and a property
' grid of table-level settings in my表属性. Each property edit is written straight to t_tables: a row
' is inserted when tableid is 0 and updated otherwise, and the tree node is refreshed when the
' name or description changes. Grid edits are checked cell by cell and kept in dtable and
' StrDelRow. They reach t_fields only when the save button runs the insert, update and delete
' batches in that order. initdgv sets which numeric cells each row may edit, and CellValidating
' opens or locks the seed cells as the seed flag changes.
Imports PowerBIDev.pub
Partial Public Class frmmain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared scratch buffer for SQL text; each save step overwrites it before use.
    ''' </summary>
    Dim strsql As String
    Dim dtable As DataTable
    ''' <summary>
    ''' Comma-terminated list of fid values taken from rows the user deleted, for example "12,15,";
    ''' the save handler turns it into an IN list.
    ''' </summary>
    Dim StrDelRow As String
    ''' <summary>
    ''' Message returned by sqlexec.executeSQLbyTran1; an empty string means the statement
    ''' succeeded, and anything else aborts the current save.
    ''' </summary>
    Dim errcode As String
    Dim tvwcurnode As TreeNode
    ''' <summary>
    ''' Name and description from the last successful property save, compared against the next save
    ''' to decide whether the tree must be rebuilt.
    ''' </summary>
    Dim myfname As String
    Dim myfdesc As String

    ''' <summary>
    ''' Locks the length, scale and seed cells of every row, then unlocks only those that suit the
    ''' row's data type; the checks run in order, so a later match overrides an earlier one.
    ''' </summary>
    Private Sub initdgv(ByVal dgv As DataGridView)
        Dim flent As Integer
        ' If no header is "数据类型", flent stays 0 and the first column is read as the type.
        For i As Integer = 0 To dgv.Columns.Count - 1
            If dgv.Columns(i).HeaderText.ToString = "数据类型" Then
                flent = i
                Exit For
            End If
        Next
        ' Stops at Count - 2, which leaves out the last grid row (the new-row placeholder when
        ' adding rows is allowed).
        For i As Integer = 0 To dgv.Rows.Count - 2
            dgv.Rows(i).Cells("长度").ReadOnly = True
            dgv.Rows(i).Cells("小数位数").ReadOnly = True
            dgv.Rows(i).Cells("是否种子").ReadOnly = True
            dgv.Rows(i).Cells("种子起始值").ReadOnly = True
            dgv.Rows(i).Cells("种子增量").ReadOnly = True

            ' Substring match, so "varchar" and "nchar" open only the "长度" cell.
            If dgv.Rows(i).Cells(flent).Value.ToString.IndexOf("char") >= 0 Then
                dgv.Rows(i).Cells("长度").ReadOnly = False
                dgv.Rows(i).Cells("小数位数").ReadOnly = True
                dgv.Rows(i).Cells("是否种子").ReadOnly = True
                dgv.Rows(i).Cells("种子起始值").ReadOnly = True
                dgv.Rows(i).Cells("种子增量").ReadOnly = True
            End If

            ' Also matches "bigint", "smallint" and "tinyint"; only the seed flag becomes
            ' editable.
            If dgv.Rows(i).Cells(flent).Value.ToString.IndexOf("int") >= 0 Then
                dgv.Rows(i).Cells("长度").ReadOnly = True
                dgv.Rows(i).Cells("小数位数").ReadOnly = True
                dgv.Rows(i).Cells("是否种子").ReadOnly = False
                dgv.Rows(i).Cells("种子起始值").ReadOnly = True
                dgv.Rows(i).Cells("种子增量").ReadOnly = True
            End If
            ' The argument order is reversed here: the test passes when the type text occurs
            ' inside "decimal,numeric", e.g. "decimal" or "numeric", which opens both length and
            ' scale.
            If InStr("decimal,numeric", dgv.Rows(i).Cells(flent).Value.ToString) > 0 Then
                dgv.Rows(i).Cells("长度").ReadOnly = False
                dgv.Rows(i).Cells("小数位数").ReadOnly = False
                dgv.Rows(i).Cells("是否种子").ReadOnly = True
                dgv.Rows(i).Cells("种子起始值").ReadOnly = True
                dgv.Rows(i).Cells("种子增量").ReadOnly = True
            End If
        Next
    End Sub
    ''' <summary>
    ''' Runs endnewrow before anything else, then skips read-only cells and cells whose stored value
    ''' is DBNull. The rules are keyed on the column header text.
    ''' </summary>
    Private Sub dataGridView1_CellValidating(ByVal sender As Object, _
             ByVal e As DataGridViewCellValidatingEventArgs) _
             Handles DataGridView1.CellValidating
        endnewrow(DataGridView1, dtable, e.RowIndex)

        If DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).ReadOnly Then
            Exit Sub
        End If
        If IsDBNull(DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then
            Exit Sub
        Else
            ' Clears any earlier message, so a row shows only the error found by this validation.
            DataGridView1.Rows(e.RowIndex).ErrorText = ""
            '以下为控制是否种子的更新设置
            If DataGridView1.Columns(e.ColumnIndex).HeaderText = "是否种子" Then
                ' Ticking the seed flag sets the start and increment to 1 and makes them editable.
                ' Clearing it nulls both and locks them again, so an unticked row saves 0 for
                ' both.
                If CBool(e.FormattedValue) Then
                    DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells("种子起始值").Value = 1
                    DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells("种子增量").Value = 1
                    DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells("种子起始值").ReadOnly = False
                    DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells("种子增量").ReadOnly = False
                Else
                    DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells("种子起始值").Value = System.DBNull.Value
                    DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells("种子增量").Value = System.DBNull.Value
                    DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells("种子起始值").ReadOnly = True
                    DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells("种子增量").ReadOnly = True
                End If
            End If
            ' Copies the field name into "说明" only while the description is DBNull or empty, so a
            ' description the user typed is never overwritten.
            If DataGridView1.Columns(e.ColumnIndex).HeaderText = "字段名称" Then
                If IsDBNull(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells("说明").Value) Then
                    DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells("说明").Value = e.FormattedValue
                Else
                    If DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells("说明").Value = "" Then
                        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells("说明").Value = e.FormattedValue
                    End If
                End If
            End If
            '控制数量相关的输入
            If InStr("种子起始值,种子增量,长度,小数位数", DataGridView1.Columns(e.ColumnIndex).HeaderText) Then
                ' The placeholder row is not checked, so a value typed there is not rejected.
                If DataGridView1.Rows(e.RowIndex).IsNewRow Then
                    Exit Sub
                End If
                Dim i As Integer
                ' On a failed parse, i stays 0. Text such as "abc" or "-3" cancels the edit and
                ' keeps focus in the cell.
                Dim m As Boolean = Integer.TryParse(e.FormattedValue.ToString(), i)

                If m And i >= 0 Then
                    '合法输入或空白。
                    ' 不执行其他操作。
                Else
                    ' 取消事件并选择不正确的文本。
                    e.Cancel = True
                    DataGridView1.Rows(e.RowIndex).ErrorText = "必须是正整数！"
                End If
                ' A zero increment or length only sets the row's error text and does not cancel,
                ' so the 0 is still accepted into the cell.
                If InStr("种子增量,长度", DataGridView1.Columns(e.ColumnIndex).HeaderText) Then
                    If i = 0 Then
                        DataGridView1.Rows(e.RowIndex).ErrorText = "必须大于0！"
                    End If
                End If
                If InStr("小数位数", DataGridView1.Columns(e.ColumnIndex).HeaderText) Then
                    ' Compares against the row's stored length, e.g. length 10 with scale 10 flags
                    ' the row, while scale 2 passes; like the zero check, it does not cancel.
                    If Not IsDBNull(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells("长度").Value) AndAlso DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells("长度").Value <= i Then
                        DataGridView1.Rows(e.RowIndex).ErrorText = "必须小于长度！"
                    End If
                End If
            End If
        End If
    End Sub
    Private Sub PropertyGrid14_SelectedGridItemChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SelectedGridItemChangedEventArgs) Handles PropertyGrid14.SelectedGridItemChanged
        ' When focus leaves any item other than "增量更新属性1", the value is copied into ComboBox2 and
        ' checked. Non-numeric text other than the two keywords shows a message and skips the
        ' script-panel handling below.
        If PropertyGrid14.SelectedGridItem.Label <> "增量更新属性1" Then
            ComboBox2.Text = my表属性.增量更新属性1
            Select Case ComboBox2.Text
                Case "全部更新"

                Case "不更新"

                Case Else
                    If IsNumeric(ComboBox2.Text) Then

                    Else
                        MessageBox.Show("增量更新属性1:请输入整数!", "提示!")
                        Exit Sub
                    End If
            End Select
        End If
        ' The script editor only opens when the table is not "物理表"; ShiTuScript keeps the text as
        ' loaded.
        If PropertyGrid14.SelectedGridItem.Label = "视图脚本" Then
            If my表属性.表属于 <> "物理表" Then
                Panel_Script.Visible = True
                txt_Script.Text = my表属性.视图脚本
                ShiTuScript = my表属性.视图脚本
            End If
        Else
            ' Moving to any other item hides the editor and, if its text was changed, writes it
            ' back into my表属性 and saves, so script edits are stored on the next selection change.
            Panel_Script.Visible = False
            If my表属性.视图脚本 <> txt_Script.Text Then
                If Not (my表属性.视图脚本.Equals(txt_Script.Text)) Then
                    my表属性.视图脚本 = txt_Script.Text
                    PropertyGrid14_Save()
                End If

            End If
        End If
    End Sub
    Private Sub PropertyGrid14_PropertyValueChanged(ByVal s As Object, _
    ByVal e As PropertyValueChangedEventArgs) Handles PropertyGrid14.PropertyValueChanged
        ' Every property edit triggers a full save of the table row.
        PropertyGrid14_Save()
    End Sub
    ''' <summary>
    ''' Converts the property values into column values, inserts or updates t_tables, then keeps the
    ''' tree and the recorded name and description in step.
    ''' </summary>
    Private Sub PropertyGrid14_Save()
        Dim tablename As String = my表属性.表名称
        Dim tableDesc As String = my表属性.说明
        Dim tableZZXG As Integer
        Dim tableconnid As String = ComboBox1.Text
        Dim tableScript As String
        Dim temptable As Integer
        Dim isOLAP As Integer
        Dim tempval As String
        Dim tempval1 As Integer
        Dim tempval2 As Integer
        Dim tableDQXG As Integer

        ' tableZZXG is taken from "增量更新属性1" on every save. The codes are
        ' "全部更新" = -1, "不更新" = -2, and a number is stored as itself. Non-numeric text abandons the
        ' whole save.
            ComboBox2.Text = my表属性.增量更新属性1
            Select Case ComboBox2.Text
                Case "全部更新"
                    tableZZXG = -1
                Case "不更新"
                    tableZZXG = -2
                Case Else
                    If IsNumeric(ComboBox2.Text) Then
                        tableZZXG = CInt(ComboBox2.Text)
                    Else
                        Exit Sub
                    End If
            End Select
        '文件原有相关类转换
        '表类型
        ComboBox5.SelectedIndex = ComboBox5.FindString(my表属性.表类型)
        ' FindString matches by prefix, so the first item that begins with the property text is
        ' selected and its text becomes ftype.
        tempval = ComboBox5.Text
        '增量更新时间基于
        ComboBox3.SelectedIndex = ComboBox3.FindString(my表属性.增量更新时间基于)
        '增量更新属性
        tableDQXG = CInt(ComboBox3.SelectedValue)
        '是否生成中间表
        temptable = CInt(my表属性.是否生成中间表)
        '是否用于OLAP	
        isOLAP = CInt(my表属性.是否用于OLAP)
        '视图脚本	
        tableScript = pub.sqlcode(my表属性.视图脚本, ChrW(3))

        '表属于
        ComboBox35.SelectedIndex = ComboBox35.FindString(my表属性.表属于)
        ' ComboBox35Text holds the last confirmed "表属于". A switch to "物理表" must be confirmed,
        ' because that clears the view script. On No, both the combo and the property go back to
        ' the earlier value, and the save continues with it.
        If ComboBox35.Text <> ComboBox35Text And ComboBox35.Text = "物理表" Then
            If MessageBox.Show("选择" & ComboBox35.Text & "后视图脚本将会丢失,是否确定选择" & ComboBox35.Text & "?", "注意!", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                my表属性.视图脚本 = ""
                txt_Script.Text = ""
                ComboBox35Text = ComboBox35.Text
            Else
                ComboBox35.SelectedIndex = ComboBox35.FindString(ComboBox35Text)
                my表属性.表属于 = ComboBox35.Text

            End If

        Else
            ComboBox35Text = ComboBox35.Text
        End If
        '数据源	
        ComboBox37.SelectedIndex = ComboBox37.FindString(my表属性.数据源)
        ' The selected values of ComboBox35 and ComboBox37 are stored as fclass and fconnid.
        tempval1 = CInt(ComboBox35.SelectedValue)
        tempval2 = CInt(ComboBox37.SelectedValue)

        If tableid = 0 Then
            ' The column order maps tableZZXG to fperiod, ComboBox1's text to fperiodtype and
            ' tableDQXG to fdatetype; the update below keeps that same mapping.
            strsql = "insert into t_tables(fname,fdesc,ftype,fisolap,ftemptable,fperiod,fperiodtype,fdatetype,fprojid,fclass,fscript,fconnid) "
            strsql = strsql & " values('" & Replace(tablename, "'", "''") & "','" & Replace(tableDesc, "'", "''") & "','" & Replace(tempval, "'", "''") & "'," & isOLAP & "," & temptable & "," _
                        & tableZZXG & ",'" & Replace(tableconnid, "'", "''") & "','" & tableDQXG & "'," & projid & "," _
                        & tempval1 & ",'" & tableScript & "'," & tempval2 & ")"
            errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
            If errcode <> "" Then
                TipMsg(errcode, Tips.错误)
                Exit Sub
            End If
            ' Reads back the new table id as the highest fid for this fconnid, so later saves take
            ' the update branch.
            strsql = "select max(fid) from t_tables where fconnid=" & tempval2
            tableid = CInt(sqlexec.getsqlvalue(strsql, conndw, "integer"))
            setidarray(Me.TabPage表字段设计.Text)
        Else
            ' Numbered placeholders follow the insert's column order, with {12} as the row key
            ' tableid.
            strsql = "update t_tables set fname='{0}',fdesc='{1}',ftype='{2}',fisolap={3},ftemptable={4},fperiod='{5}',fperiodtype='{6}',fdatetype='{7}',fprojid='{8}',fclass='{9}',fscript='{10}',fconnid='{11}' where fid={12}"
            strsql = String.Format(strsql, Replace(tablename, "'", "''"), Replace(tableDesc, "'", "''"), Replace(tempval, "'", "''"), isOLAP, temptable, tableZZXG, Replace(tableconnid, "'", "''"), tableDQXG, projid, tempval1, tableScript, tempval2, tableid)
            errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
            If errcode <> "" Then
                TipMsg(errcode, Tips.错误)
                Exit Sub
            End If
        End If
        ToolBarTableField_ReadObj.Enabled = True
        ' Walks down from the project node to its "表" node. searchnode returns Nothing for a null
        ' start, so a failed step carries Nothing down to the later calls.
        tvwcurnode = searchnode(tvwmenu.Nodes(0), projid.ToString, "解决方案：")
        tvwcurnode = searchnode(tvwcurnode, "数据仓库元数据", "")
        tvwcurnode = searchnode(tvwcurnode, "表", "")

        ' The name and the description are checked one after the other, so a change to both
        ' refreshes the tree twice; either way the saved table is selected again by id and name.
        If tablename <> myfname Then
            refreshtvwmenu(tvwcurnode)
            tvwmenu.SelectedNode = searchnode(tvwcurnode, tableid.ToString, tablename)
            myfname = tablename
        End If
        If tableDesc <> myfdesc Then
            refreshtvwmenu(tvwcurnode)
            tvwmenu.SelectedNode = searchnode(tvwcurnode, tableid.ToString, tablename)
            myfdesc = tableDesc
        End If
        PropertyGrid14.Refresh()
    End Sub
    ''' <summary>
    ''' Depth-first search for a node whose Name equals nodename. When nodetext is given, the match
    ''' must also contain it in its Text; if not, Nothing is returned for that level, its remaining
    ''' siblings are skipped and outer levels keep searching. A matching node's children are never
    ''' searched.
    ''' </summary>
    Private Function searchnode(ByVal tvw As TreeNode, ByVal nodename As String, Optional ByVal nodetext As String = "")
        If tvw Is Nothing Then
            Return Nothing
        End If
        Dim lent As Integer = tvw.Nodes.Count
        Dim mynode, myresult As TreeNode

        For Each mynode In tvw.Nodes
            If mynode.Name = nodename Then
                If nodetext <> "" Then
                    If mynode.Text.IndexOf(nodetext) >= 0 Then
                        Return mynode
                    Else
                        Return Nothing
                    End If
                Else
                    Return mynode
                End If
            Else
                myresult = searchnode(mynode, nodename, nodetext)
                If Not (myresult Is Nothing) Then
                    Return myresult
                End If
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Also wired to KeyDown, where only the Delete key gets past the first check.
    ''' </summary>
    Private Sub DataGridView1_UserDeletingRow(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.UserDeletingRow, DataGridView1.KeyDown
        Dim myrow As DataGridViewRow
        ' Mono never raises UserDeletingRow: its Delete key removes the selected rows right after KeyDown.
        If TypeOf e Is KeyEventArgs AndAlso CType(e, KeyEventArgs).KeyCode <> Keys.Delete Then Exit Sub
        For Each myrow In Me.DataGridView1.SelectedRows
            If myrow.IsNewRow Then Continue For
            ' ItemArray(0) of the bound DataRow is taken as the fid; if both events fire for one
            ' deletion, the id appears twice, which the IN list tolerates.
            StrDelRow = StrDelRow & myrow.DataBoundItem.Row.ItemArray(0).ToString() & ","
        Next
    End Sub
    Private Sub ToolBarTableField_Save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolBarTableField_Save.Click
        ' EndEdit and moving focus off the grid commit a cell still being edited, so
        ' dtable.GetChanges sees it.
        DataGridView1.EndEdit()
        GroupBox1.Focus()
        If IsNothing(dtable.GetChanges) Then
            Exit Sub
        End If
        Dim changes As DataTable
        Dim templength, tempscale, tempseed, tempincre As Integer
        Try
            '-------下面代码-1-----
            changes = dtable.GetChanges(DataRowState.Added)
            strsql = ""
            If Not IsNothing(changes) Then
                ' Null length, scale, seed and increment become 0. All rows go into one batch, one
                ' statement per line.
                For i As Integer = 0 To changes.Rows.Count - 1
                    If IsDBNull(changes.Rows(i)("长度")) Then
                        templength = 0
                    Else
                        templength = changes.Rows(i)("长度")
                    End If
                    If IsDBNull(changes.Rows(i)("小数位数")) Then
                        tempscale = 0
                    Else
                        tempscale = changes.Rows(i)("小数位数")
                    End If
                    If IsDBNull(changes.Rows(i)("种子起始值")) Then
                        tempseed = 0
                    Else
                        tempseed = changes.Rows(i)("种子起始值")
                    End If
                    If IsDBNull(changes.Rows(i)("种子增量")) Then
                        tempincre = 0
                    Else
                        tempincre = changes.Rows(i)("种子增量")
                    End If
                    ' CInt turns a True flag into -1 in Visual Basic, so that is the number
                    ' written to fisidentity for a checked row.
                    strsql = strsql & " insert into t_fields(ftableid,fname,fdesc,fdatatype,flength,fscale,fisidentity,fseedvalue,fincrevalue)"
                    strsql = strsql & " values(" & tableid & ",'" & Replace(changes.Rows(i)("字段名称").ToString.Trim, "'", "''") & "','" & Replace(changes.Rows(i)("说明").ToString, "'", "''") & "','" & Replace(changes.Rows(i)("数据类型").ToString, "'", "''") & "'," & templength & "," & tempscale & "," _
                                & CInt(changes.Rows(i)("是否种子")) & "," & tempseed & "," & tempincre & ")"
                    strsql = strsql + vbCrLf
                Next
                errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
                If errcode <> "" Then
                    TipMsg(errcode, Tips.错误)
                    Exit Sub
                End If
                ' Accepting the inserted rows at once means a failure in the update or delete
                ' step, followed by a retry, does not insert them again.
                For Each addedrow As DataRow In dtable.Select("", "", DataViewRowState.Added)
                    addedrow.AcceptChanges()
                Next
            End If
            '-------下面代码-2-----
            changes = dtable.GetChanges(DataRowState.Modified)
            strsql = ""
            If Not IsNothing(changes) Then
                For i As Integer = 0 To changes.Rows.Count - 1
                    If IsDBNull(changes.Rows(i)("长度")) Then
                        templength = 0
                    Else
                        templength = changes.Rows(i)("长度")
                    End If
                    If IsDBNull(changes.Rows(i)("小数位数")) Then
                        tempscale = 0
                    Else
                        tempscale = changes.Rows(i)("小数位数")
                    End If
                    If IsDBNull(changes.Rows(i)("种子起始值")) Then
                        tempseed = 0
                    Else
                        tempseed = changes.Rows(i)("种子起始值")
                    End If
                    If IsDBNull(changes.Rows(i)("种子增量")) Then
                        tempincre = 0
                    Else
                        tempincre = changes.Rows(i)("种子增量")
                    End If
                    strsql = strsql + " update t_fields set fname='" & Replace(changes.Rows(i)("字段名称").ToString.Trim, "'", "''") & "',fdesc='" & Replace(changes.Rows(i)("说明").ToString, "'", "''") _
                        & "',fdatatype='" & Replace(changes.Rows(i)("数据类型").ToString, "'", "''") & "',flength=" & templength _
                        & " ,fscale=" & tempscale _
                        & ",fisidentity=" & CInt(changes.Rows(i)("是否种子")) _
                        & ",fseedvalue=" & tempseed _
                        & ",fincrevalue=" & tempincre
                    ' Each update is limited to this table and matched by the row's fid.
                    strsql = strsql + " where ftableid=" & tableid & " and fid=" & changes.Rows(i)("fid")
                    strsql = strsql + vbCrLf
                Next
                errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
                If errcode <> "" Then
                    TipMsg(errcode, Tips.错误)
                    Exit Sub
                End If
            End If
            If StrDelRow <> "" Then
                ' Trim(",") removes the trailing comma, e.g. "12,15," becomes "delete ... in
                ' (12,15)".
                strsql = "delete from t_fields where fid in (" & StrDelRow.Trim(",") & ")"
                errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
                If errcode <> "" Then
                    TipMsg(errcode, Tips.错误)
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            ' Any exception, such as a failed conversion of a cell value, stops the save before
            ' the remaining changes are accepted, so they stay pending.
            TipMsg(ex.Message, Tips.错误)
            Exit Sub
        End Try
        ' Added rows are accepted once their batch succeeded; the remaining changes are accepted
        ' only after every batch succeeded; the grid is then reloaded.
        dtable.AcceptChanges()
        ' The grid is reloaded from the database after the save.
        SetUpDataGridView1()
        TipMsg("保存成功！", Tips.提示)
    End Sub
    ''' <summary>
    ''' Asks before discarding unsaved grid changes. Yes saves, No reloads the grid and drops the
    ''' edits, and Cancel leaves them pending.
    ''' </summary>
    Private Sub ToolBarTableField_Cancle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolBarTableField_Cancle.Click
        DataGridView1.EndEdit()
        GroupBox1.Focus()

        If Not (IsNothing(dtable.GetChanges)) Then
            Dim myres As DialogResult = TipMsg("修改过的数据未保存，是否保存？", Tips.询问2)
            Select Case myres
                Case Windows.Forms.DialogResult.Yes
                    ToolBarTableField_Save_Click(Nothing, Nothing)
                Case Windows.Forms.DialogResult.No
                    SetUpDataGridView1()
                Case Windows.Forms.DialogResult.Cancel
            End Select
        End If
    End Sub
End Class
