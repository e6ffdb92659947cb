' frmmain members of the table and field jobs, with the parameterised SQL helpers they use: the
' 表字段设计 page (SetUpDataGridView1, its value-map combos and grid events) and the 表设计 page
' (SetUpDataGridView3, DataGridView3 and the ToolStrip15 buttons), which works as DataGridView1 does.
Partial Public Class frmmain

    Dim dtable3 As DataTable
    Dim StrDelRow3 As String

    ' The column types offered in the 数据类型 combo column (SQL Server types; the types the
    ' table's own rows hold are added to them).
    Private Shared ReadOnly sqlfieldtypes() As String = {"bigint", "binary", "bit", "char", "date", "datetime", "decimal", "float", "image", "int", "money", "nchar", "ntext", "numeric", "nvarchar", "real", "smalldatetime", "smallint", "smallmoney", "text", "tinyint", "uniqueidentifier", "varbinary", "varchar"}

#Region "参数化SQL"
    Private Shared Function paramcommand(ByVal cn As SqlClient.SqlConnection, ByVal tx As SqlClient.SqlTransaction, ByVal sql As String, ByVal values() As Object) As SqlClient.SqlCommand
        Dim cmd As New SqlClient.SqlCommand(sql, cn, tx)
        For i As Integer = 0 To values.Length - 1
            cmd.Parameters.AddWithValue("@p" & (i + 1), If(values(i), DBNull.Value))
        Next
        Return cmd
    End Function

    ''' <summary>The rows of sql on the metadata database; @p1, @p2 ... take values in order.</summary>
    Private Function paramtable(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
        Dim dt As New DataTable
        dt.Locale = Globalization.CultureInfo.InvariantCulture
        Using cn As New SqlClient.SqlConnection(connectionString)
            cn.Open()
            Using da As New SqlClient.SqlDataAdapter(paramcommand(cn, Nothing, sql, values))
                da.Fill(dt)
            End Using
        End Using
        Return dt
    End Function

    ''' <summary>
    ''' Runs the statements that work adds through its run(sql, values) argument in one transaction
    ''' on the metadata database; returns "" or the error text (everything rolled back).
    ''' </summary>
    Private Function paramtrans(ByVal work As Action(Of Func(Of String, Object(), Object))) As String
        Using cn As New SqlClient.SqlConnection(connectionString)
            cn.Open()
            Dim tx As SqlClient.SqlTransaction = cn.BeginTransaction()
            Try
                work(Function(sql As String, values As Object()) paramcommand(cn, tx, sql, values).ExecuteScalar())
                tx.Commit()
                Return ""
            Catch ex As Exception
                tx.Rollback()
                Return ex.Message
            End Try
        End Using
    End Function

    ''' <summary>A hidden value-map combo bound to fixed (value, text) pairs, nothing selected.</summary>
    Private Sub initlistcombo(ByVal combo As ComboBox, ByVal values() As Object, ByVal texts() As String)
        Dim tb As New DataTable
        tb.Columns.Add("fid", values(0).GetType())
        tb.Columns.Add("fname", GetType(String))
        For i As Integer = 0 To texts.Length - 1
            tb.Rows.Add(values(i), texts(i))
        Next
        bindcombo(combo, tb)
    End Sub

    ''' <summary>A value-map combo bound to rows (fid, fname), nothing selected, its events kept quiet.</summary>
    Private Sub bindcombo(ByVal combo As ComboBox, ByVal tb As DataTable)
        iscomboinit = True
        combo.DataSource = tb
        combo.DisplayMember = "fname"
        combo.ValueMember = "fid"
        combo.SelectedIndex = -1
        iscomboinit = False
    End Sub
#End Region

#Region "表字段设计"
    ''' <summary>
    ''' The page's value maps: ComboBox1 增量更新属性2 (fperiodtype), ComboBox2 增量更新属性1 (its items
    ''' are in the designer), ComboBox3 增量更新时间基于 (fdatetype), ComboBox5 表类型 (ftype),
    ''' ComboBox35 表属于 (fclass) and ComboBox37 数据源 (fconnid), with the grid's option lists.
    ''' The values are those the metadata reader (001 createmeta) writes.
    ''' </summary>
    Private Sub TabPage表字段设计_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage表字段设计.ParentChanged
        If Not isTabPage Then Exit Sub
        initlistcombo(ComboBox1, New Object() {"年", "季", "月", "日"}, New String() {"年", "季", "月", "日"})
        initlistcombo(ComboBox3, New Object() {1}, New String() {"日历时间"})
        initlistcombo(ComboBox5, New Object() {"维度表", "事实表", "其他表"}, New String() {"维度表", "事实表", "其他表"})
        initlistcombo(ComboBox35, New Object() {1, 2}, New String() {"物理表", "视图"})
        inittableconns()
        GlobalClass._表字段设计_增量更新属性2 = New String() {"年", "季", "月", "日"}
        GlobalClass._表字段设计_增量更新属性1 = ComboBox2.Items.Cast(Of Object).Select(Function(o) o.ToString).ToArray
        GlobalClass._表字段设计_增量更新时间基于 = New String() {"日历时间"}
        GlobalClass._表字段设计_表类型 = New String() {"维度表", "事实表", "其他表"}
        GlobalClass._表字段设计_表属于 = New String() {"物理表", "视图"}
        isTabPage = False
    End Sub

    ''' <summary>ComboBox37 and the 数据源 options: the solution's data sources (also on each opening, as sources come and go).</summary>
    Private Sub inittableconns()
        Dim conns As DataTable = paramtable("select fid,fname from t_connstr where fprojid=@p1 order by fid", projid)
        bindcombo(ComboBox37, conns)
        GlobalClass._表字段设计_数据源 = conns.Rows.Cast(Of DataRow).Select(Function(r) r("fname").ToString).ToArray
    End Sub

    ''' <summary>Selects the item of a value-map combo whose value is v and returns its text ("" if none).</summary>
    Private Function combotext(ByVal combo As ComboBox, ByVal v As Object) As String
        iscomboinit = True
        combo.SelectedIndex = -1
        For i As Integer = 0 To combo.Items.Count - 1
            If CType(combo.Items(i), DataRowView)(combo.ValueMember).ToString = v.ToString Then combo.SelectedIndex = i
        Next
        iscomboinit = False
        Return If(combo.SelectedIndex < 0, "", combo.Text)
    End Function

    ''' <summary>
    ''' Opens 表字段设计 for tableid (0 = a new table of tableconnid): the fields in DataGridView1
    ''' through dtable (fid first, then the columns the save reads; 数据类型 is the combo column at
    ''' index 2) and the table's row in my表属性.
    ''' </summary>
    Private Sub SetUpDataGridView1()
        SelectTabPages(TabPage表字段设计)
        StrDelRow = ""
        dtable = paramtable("select fid,fname as 字段名称,fdesc as 说明,fdatatype as 数据类型,flength as 长度,fscale as 小数位数,fisidentity as 是否种子,fseedvalue as 种子起始值,fincrevalue as 种子增量 from t_fields where ftableid=@p1 order by fid", tableid)
        dtable.Columns("是否种子").DefaultValue = False
        If DataGridView1.Columns.Count = 0 Then
            DataGridView1.AutoGenerateColumns = False
            For Each name As String In New String() {"字段名称", "说明", "数据类型", "长度", "小数位数", "是否种子", "种子起始值", "种子增量"}
                Dim col As DataGridViewColumn
                If name = "数据类型" Then
                    col = New DataGridViewComboBoxColumn
                ElseIf name = "是否种子" Then
                    col = New DataGridViewCheckBoxColumn
                Else
                    col = New DataGridViewTextBoxColumn
                End If
                col.Name = name
                col.HeaderText = name
                col.DataPropertyName = name
                DataGridView1.Columns.Add(col)
            Next
        End If
        Dim types As DataGridViewComboBoxColumn = DataGridView1.Columns("数据类型")
        If types.Items.Count = 0 Then types.Items.AddRange(sqlfieldtypes)
        For Each r As DataRow In dtable.Rows
            If Not types.Items.Contains(r("数据类型").ToString) Then types.Items.Add(r("数据类型").ToString)
        Next
        DataGridView1.DataSource = dtable
        initdgv(DataGridView1)

        inittableconns()
        Dim tb As DataTable = paramtable("select * from t_tables where fid=@p1", tableid)
        If tb.Rows.Count = 0 Then
            ' a new table gets the values the metadata reader gives a table it reads
            my表属性.表名称 = ""
            my表属性.说明 = ""
            my表属性.表类型 = "其他表"
            my表属性.增量更新属性1 = "1"
            my表属性.增量更新属性2 = "月"
            my表属性.增量更新时间基于 = combotext(ComboBox3, 1)
            my表属性.表属于 = combotext(ComboBox35, 1)
            my表属性.数据源 = combotext(ComboBox37, tableconnid)
            my表属性.是否生成中间表 = False
            my表属性.是否用于OLAP = False
            my表属性.视图脚本 = ""
        Else
            Dim row As DataRow = tb.Rows(0)
            my表属性.表名称 = row("fname").ToString
            my表属性.说明 = row("fdesc").ToString
            my表属性.表类型 = row("ftype").ToString
            Select Case row("fperiod").ToString
                Case "-1" : my表属性.增量更新属性1 = "全部更新"
                Case "-2" : my表属性.增量更新属性1 = "不更新"
                Case Else : my表属性.增量更新属性1 = row("fperiod").ToString
            End Select
            my表属性.增量更新属性2 = row("fperiodtype").ToString
            my表属性.增量更新时间基于 = combotext(ComboBox3, row("fdatetype"))
            my表属性.表属于 = combotext(ComboBox35, row("fclass"))
            my表属性.数据源 = combotext(ComboBox37, row("fconnid"))
            my表属性.是否生成中间表 = CBool(row("ftemptable"))
            my表属性.是否用于OLAP = CBool(row("fisolap"))
            my表属性.视图脚本 = pub.sqldecode1(row("fscript").ToString, ChrW(3))
        End If
        txt_Script.Text = my表属性.视图脚本
        myfname = my表属性.表名称
        myfdesc = my表属性.说明
        ComboBox35Text = my表属性.表属于
        PropertyGrid14.SelectedObject = my表属性
    End Sub

    ''' <summary>增量更新属性1's value map follows the property (全部更新 -1, 不更新 -2, a number itself).</summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        If iscomboinit Or ComboBox2.SelectedIndex < 0 Then Exit Sub
        my表属性.增量更新属性1 = ComboBox2.Text
    End Sub

    ''' <summary>表类型's value map follows the property.</summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        If iscomboinit Or ComboBox5.SelectedIndex < 0 Then Exit Sub
        my表属性.表类型 = ComboBox5.Text
    End Sub

    ''' <summary>
    ''' Mono adds the bound row for the new row while the current cell is still on it, and where the
    ''' current row does not move with it (the last row, or none) it cancels the current row's edit
    ''' and adds two rows: the current cell leaves the new row first.
    ''' </summary>
    Private Sub DataGridView1_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.RowEnter, DataGridView3.RowEnter
        Dim dgv As DataGridView = sender
        If Type.GetType("Mono.Runtime") Is Nothing OrElse Not dgv.Rows(e.RowIndex).IsNewRow OrElse Not dgv.Rows(e.RowIndex).DataBoundItem Is Nothing Then Exit Sub
        dgv.CurrentCell = If(e.RowIndex > 0, dgv.Rows(e.RowIndex - 1).Cells(e.ColumnIndex), Nothing)
    End Sub

    ''' <summary>
    ''' Mono leaves a row typed into the new row pending, and ending its edit there cancels it and
    ''' ends the program (ArgumentOutOfRangeException in OnCellEnter): the grids' CellValidating ends
    ''' the row here, and clears Mono's new-row flag, which only that path clears, with it.
    ''' </summary>
    Private Sub endnewrow(ByVal dgv As DataGridView, ByVal table As DataTable, ByVal rowindex As Integer)
        Dim view = TryCast(dgv.Rows(rowindex).DataBoundItem, DataRowView)
        If view Is Nothing OrElse Not view.IsNew Then Exit Sub
        dgv.BindingContext(table).EndCurrentEdit()
        GetType(DataGridView).GetField("new_row_editing", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.SetValue(dgv, False)
    End Sub

    ''' <summary>A click on a check box cell commits it at once, so the row rules see the new value.</summary>
    Private Sub DataGridView1_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick, DataGridView3.CellContentClick
        Dim dgv As DataGridView = sender
        If e.RowIndex >= 0 AndAlso TypeOf dgv.Columns(e.ColumnIndex) Is DataGridViewCheckBoxColumn Then dgv.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub

    ''' <summary>Names and descriptions are held to their column sizes; the field grid relocks size and seed cells by data type.</summary>
    Private Sub DataGridView1_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DataGridView1.EditingControlShowing, DataGridView3.EditingControlShowing
        Dim dgv As DataGridView = sender
        If TypeOf e.Control Is TextBox Then
            Select Case dgv.CurrentCell.OwningColumn.HeaderText
                Case "字段名称", "表名称" : CType(e.Control, TextBox).MaxLength = 255
                Case "说明" : CType(e.Control, TextBox).MaxLength = 500
            End Select
        End If
        If dgv Is DataGridView1 Then initdgv(DataGridView1)
    End Sub
#End Region

#Region "表设计"
    ''' <summary>
    ''' Opens 表设计 with the tables of the table data source tableconnid (of the whole solution when
    ''' none is chosen), bound through dtable3 (fid first).
    ''' </summary>
    Private Sub SetUpDataGridView3()
        SelectTabPages(TabPage表设计)
        StrDelRow3 = ""
        Dim sql As String = "select fid,fname as 表名称,fdesc as 说明,ftype as 表类型,ftemptable as 是否生成中间表 from t_tables where "
        If tableconnid = 0 Then
            dtable3 = paramtable(sql & "fprojid=@p1 order by forder,fname", projid)
        Else
            dtable3 = paramtable(sql & "fconnid=@p1 order by forder,fname", tableconnid)
        End If
        dtable3.Columns("表类型").DefaultValue = "其他表"
        dtable3.Columns("是否生成中间表").DefaultValue = False
        DataGridView3.DataSource = dtable3
        DataGridView3.Columns("fid").Visible = False
    End Sub

    ''' <summary>A table needs a name; an empty description takes the name (as for fields).</summary>
    Private Sub DataGridView3_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles DataGridView3.CellValidating
        endnewrow(DataGridView3, dtable3, e.RowIndex)
        If DataGridView3.Rows(e.RowIndex).IsNewRow Then Exit Sub
        DataGridView3.Rows(e.RowIndex).ErrorText = ""
        If DataGridView3.Columns(e.ColumnIndex).HeaderText = "表名称" Then
            If e.FormattedValue.ToString.Trim = "" Then
                e.Cancel = True
                DataGridView3.Rows(e.RowIndex).ErrorText = "必须输入表名称！"
            ElseIf DataGridView3.Rows(e.RowIndex).Cells("说明").Value.ToString = "" Then
                DataGridView3.Rows(e.RowIndex).Cells("说明").Value = e.FormattedValue
            End If
        End If
    End Sub

    Private Sub DataGridView3_UserDeletingRow(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView3.UserDeletingRow, DataGridView3.KeyDown
        ' as for fields: the fids of the rows deleted are kept for the next save (Mono: on the Delete key)
        If TypeOf e Is KeyEventArgs AndAlso CType(e, KeyEventArgs).KeyCode <> Keys.Delete Then Exit Sub
        For Each myrow As DataGridViewRow In DataGridView3.SelectedRows
            If myrow.IsNewRow Then Continue For
            StrDelRow3 = StrDelRow3 & myrow.DataBoundItem.Row.ItemArray(0).ToString() & ","
        Next
    End Sub

    ''' <summary>
    ''' Inserts the added rows into t_tables (on tableconnid, or the solution's preset source),
    ''' updates the changed ones and deletes the deleted tables with their fields, in one transaction.
    ''' </summary>
    Private Sub ToolBar_TableDesign_Save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolBar_TableDesign_Save.Click
        DataGridView3.EndEdit()
        If dtable3.GetChanges Is Nothing And StrDelRow3 = "" Then Exit Sub
        Dim fconnid As Integer = tableconnid
        If fconnid = 0 Then fconnid = CInt(paramtable("select isnull(max(fid),0) from t_connstr where fsource=2 and fprojid=@p1", projid).Rows(0)(0))
        errcode = paramtrans(Sub(run)
                                 Dim changes As DataTable = dtable3.GetChanges(DataRowState.Added)
                                 If Not changes Is Nothing Then
                                     For Each r As DataRow In changes.Rows
                                         run("insert into t_tables(fname,fdesc,ftype,ftemptable,fprojid,fconnid) values(@p1,@p2,@p3,@p4,@p5,@p6)", New Object() {r("表名称").ToString.Trim, r("说明").ToString, r("表类型").ToString, CBool(r("是否生成中间表")), projid, fconnid})
                                     Next
                                 End If
                                 changes = dtable3.GetChanges(DataRowState.Modified)
                                 If Not changes Is Nothing Then
                                     For Each r As DataRow In changes.Rows
                                         run("update t_tables set fname=@p1,fdesc=@p2,ftype=@p3,ftemptable=@p4 where fid=@p5", New Object() {r("表名称").ToString.Trim, r("说明").ToString, r("表类型").ToString, CBool(r("是否生成中间表")), CInt(r("fid"))})
                                     Next
                                 End If
                                 For Each fid As String In StrDelRow3.Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries)
                                     run("delete from t_fields where ftableid=@p1", New Object() {CInt(fid)})
                                     run("delete from t_tables where fid=@p1", New Object() {CInt(fid)})
                                 Next
                             End Sub)
        If errcode <> "" Then
            TipMsg(errcode, Tips.错误)
            Exit Sub
        End If
        dtable3.AcceptChanges()
        tvwcurnode = searchnode(tvwmenu.Nodes(0), projid.ToString, "解决方案：")
        tvwcurnode = searchnode(tvwcurnode, "数据仓库元数据", "")
        refreshtvwmenu(searchnode(tvwcurnode, "表", ""))
        SetUpDataGridView3()
        TipMsg("保存成功！", Tips.提示)
    End Sub

    Private Sub ToolBar_TableDesign_Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolBar_TableDesign_Cancel.Click
        DataGridView3.EndEdit()
        ' Yes saves, No reloads the grid and drops the edits, Cancel keeps them (as for fields)
        If Not dtable3.GetChanges Is Nothing Or StrDelRow3 <> "" Then
            Select Case TipMsg("修改过的数据未保存，是否保存？", Tips.询问2)
                Case Windows.Forms.DialogResult.Yes
                    ToolBar_TableDesign_Save_Click(Nothing, Nothing)
                Case Windows.Forms.DialogResult.No
                    SetUpDataGridView3()
            End Select
        End If
    End Sub

    ''' <summary>Generates every physical table of the data source (the table menu's 生成物理表 with no table chosen).</summary>
    Private Sub ToolBar_TableDesign_GeneratedObj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolBar_TableDesign_GeneratedObj.Click
        tableid = 0
        menu生成表_click(Nothing, Nothing)
    End Sub

    Private Sub ToolBar_TableDesign_ReadObj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolBar_TableDesign_ReadObj.Click
        menu读取表_click(Nothing, Nothing)
    End Sub
#End Region

End Class
