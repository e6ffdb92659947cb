' Edits the column pairs that link a source table to a destination table within one data source
' view (dsvid1), using shared values set before the form opens. On load the grid gets either a
' single proposed pair (relationtype 1) or the pairs stored in t_dsvtablerelation. Both grid
' columns are then turned into drop-downs listing each table's fields. Whenever a pair is picked,
' its two data types are compared and a warning is shown if they differ. Saving deletes every
' stored pair for the two tables and sends one insert per grid row in a single batch.
Imports public_rpt

Public Class Form5
    ''' <summary>
    ''' Scratch SQL buffer shared by Load, checkdatatype and Button1_Click, each of which overwrites
    ''' it before use.
    ''' </summary>
    Private strsql As String
    ''' <summary>
    ''' Grid rows; its column names 源列 and 目标列 are what the drop-down columns bind back to.
    ''' </summary>
    Private dtable As DataTable
    Private dtable1 As DataTable
    Private tableid As Int32
    Private Sub Form5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label1.Text = "来源表：" & sourcetablename
        Label2.Text = "目标表：" & desttablename

        DataGridView1.VirtualMode = True
        DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        If relationtype = 1 Then '自动创建关联
            ' Builds one row from the proposed names as string literals, doubling quotes so that
            ' ab'c becomes 'ab''c'.
            strsql = "select '" & Replace(sourcefieldname, "'", "''") & "' as 源列,'" & Replace(destfieldname, "'", "''") & "' as 目标列"

        Else
            ' Resolves stored field ids to names. fdsvid=0 rows are fields common to all views;
            ' the other rows are this view's own fields. Matching on table, type and id picks the
            ' right one.
            strsql = "select b.fname as 源列,c.fname as 目标列 from t_dsvtablerelation a "
            strsql = strsql & " join (select ftableid,ftype,fid,fname from v_fieldcalc where fdsvid=0 or fdsvid=" & dsvid1 & ") b on a.fsourcetableid=b.ftableid and a.fsourcetype=b.ftype and a.fsourcefieldid=b.fid"
            strsql = strsql & " join (select ftableid,ftype,fid,fname from v_fieldcalc where fdsvid=0 or fdsvid=" & dsvid1 & ") c on a.fdesttableid=c.ftableid and a.fdesttype=c.ftype and a.fdestfieldid=c.fid"
            strsql = strsql & " where(a.fsourcetableid = " & sourcetableid & " And a.fdesttableid = " & desttableid & " And a.fdsvid = " & dsvid1 & ")"
        End If
        dtable = pub.Populate(strsql, connectionString, False)
        ' Marks the loaded rows as unchanged, so only later edits count as changes.
        dtable.AcceptChanges()
        DataGridView1.DataSource = dtable
        If showname = True Then
            ' showname only switches the visible text between fname and fdesc. The alias gives the
            ' display column the grid column's name, which becomes DisplayMember, while the stored
            ' value stays fname.
            strsql = "select fname,fname as 源列 from v_fieldcalc where ftableid=" & sourcetableid & " and (fdsvid=0 or fdsvid=" & dsvid1 & ") order by ftype,fname"

        Else
            strsql = "select fname,fdesc as 源列 from v_fieldcalc where ftableid=" & sourcetableid & " and (fdsvid=0 or fdsvid=" & dsvid1 & ") order by ftype,fdesc"

        End If
        ' The bound text column must already exist here, because AddComboBoxColumns finds and
        ' replaces it by header text.
        AddComboBoxColumns(DataGridView1, "源列", strsql)
        If showname = True Then
            strsql = "select fname,fname as 目标列 from v_fieldcalc where ftableid=" & desttableid & " and (fdsvid=0 or fdsvid=" & dsvid1 & ") order by ftype,fname"

        Else
            strsql = "select fname,fdesc as 目标列 from v_fieldcalc where ftableid=" & desttableid & " and (fdsvid=0 or fdsvid=" & dsvid1 & ") order by ftype,fdesc"

        End If

        AddComboBoxColumns(DataGridView1, "目标列", strsql)

        If relationtype = 1 Then    '自动创建关联
            ' Right after load the current row is the first one. Cells are read by index (0
            ' source, 1 destination), which holds because each combo column is reinserted where
            ' its text column was.
            destfieldname = DataGridView1.CurrentRow.Cells(1).Value.ToString
            sourcefieldname = DataGridView1.CurrentRow.Cells(0).Value.ToString
            checkdatatype()
        End If
    End Sub

    ''' <summary>
    ''' Swaps the text column named ColumnName for a combo column at the same position. The new
    ''' column is bound to the same data column, so edits still land in dtable.
    ''' </summary>
    Private Sub AddComboBoxColumns(ByVal dgv As DataGridView, ByVal ColumnName As String, ByVal sql As String)
        Dim InsertIndex As Int32
        Dim ColIndex As Int32
        For ColIndex = 0 To dgv.Columns.Count - 1
            If dgv.Columns(ColIndex).HeaderText.ToString = ColumnName Then
                InsertIndex = ColIndex
                Exit For
            End If
        Next
        dgv.Columns.Remove(ColumnName)
        Dim comboboxColumn As DataGridViewComboBoxColumn = CreateComboBoxColumn(ColumnName)
        SetAlternateChoicesUsingDataSource(comboboxColumn, ColumnName, sql)
        comboboxColumn.HeaderText = ColumnName
        dgv.Columns.Insert(InsertIndex, comboboxColumn)

    End Sub
    Private Function CreateComboBoxColumn(ByVal ColumnName As String) As DataGridViewComboBoxColumn
        Dim column As DataGridViewComboBoxColumn = New DataGridViewComboBoxColumn()
        With column
            ' Binds the combo to the same DataTable column it replaces.
            .DataPropertyName = ColumnName
            .HeaderText = ColumnName
            .DropDownWidth = 160
            .Width = 90
            .MaxDropDownItems = 10
            .FlatStyle = FlatStyle.Flat
        End With
        CreateComboBoxColumn = column
    End Function 'CreateComboBoxColumn

    Private Sub SetAlternateChoicesUsingDataSource(ByVal comboboxColumn As DataGridViewComboBoxColumn, ByVal ColumnName As String, ByVal sql As String)
        With comboboxColumn
            .DataSource = pub.Populate(sql, connectionString, False)
            ' Each cell stores the field name, which checkdatatype and the save lookups query by.
            .ValueMember = "fname"
            .DisplayMember = ColumnName
        End With
    End Sub


    '选择后的时间

    Private Sub dataGridView1_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DataGridView1.EditingControlShowing
        ' The grid's combo editing control derives from ComboBox, so a type-name match identifies
        ' it.
        If e.Control.GetType().ToString.IndexOf("ComboBox") >= 0 Then
            Dim cb As ComboBox = CType(e.Control, ComboBox)
            If (Not (cb) Is Nothing) Then
                ' The grid reuses its editing control, so detaching before attaching keeps exactly
                ' one handler. Otherwise each edit would stack another call to checkdatatype.
                RemoveHandler cb.LostFocus, AddressOf ComboBox_LostFocus
                AddHandler cb.LostFocus, AddressOf ComboBox_LostFocus


            End If
        End If
    End Sub

    Private Sub ComboBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim combo As ComboBox = CType(sender, ComboBox)
        ' Column 0 is the source column. The edited side is read from the combo's selected value, because
        ' the cell may not be committed yet when focus leaves. The other side is read from the
        ' cell.
        If DataGridView1.CurrentCell.ColumnIndex = 0 Then
            sourcefieldname = Convert.ToString(combo.SelectedValue)
            destfieldname = DataGridView1.CurrentRow.Cells(1).Value.ToString
        Else
            sourcefieldname = DataGridView1.CurrentRow.Cells(0).Value.ToString
            destfieldname = Convert.ToString(combo.SelectedValue)
        End If
        checkdatatype()
    End Sub

    ''' <summary>
    ''' Looks up each chosen field's fdatatype in t_fields within its own table and compares the two
    ''' as strings. For example, int against varchar shows both types in the warning. Equal types
    ''' clear the labels, and Save reads a non-empty Label4 as the cue to ask for confirmation.
    ''' </summary>
    Private Sub checkdatatype()
        strsql = "select fdatatype from t_fields where fname='" & Replace(sourcefieldname, "'", "''") & "' and ftableid=" & sourcetableid
        Dim sourcedatatype As String = sqlexec.getsqlvalue(strsql, PowerbiRptModify.conndw, "string")
        strsql = "select fdatatype from t_fields where fname='" & Replace(destfieldname, "'", "''") & "' and ftableid=" & desttableid
        Dim destdatatype As String = sqlexec.getsqlvalue(strsql, PowerbiRptModify.conndw, "string")
        If destdatatype <> sourcedatatype Then
            Label4.Text = "警告：源列的数据类型为[" & sourcedatatype & "]，目标列的数据类型为[" & destdatatype & "]"
            Label5.Text = "不一致可能会导致出错！"

            If destdatatype = "" Or sourcedatatype = "" Then
                Button1.Enabled = True
            Else
                Button1.Enabled = True

            End If
        Else
            Label4.Text = ""
            Label5.Text = ""
            Button1.Enabled = True

        End If
    End Sub
    Private Sub ComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)


    End Sub
    '保存
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim s As String
        Dim sourcecolumnid, sourcecolumntype, destcolumnid, destcolumntype As Int32
        Dim sqlstr As String
        Dim r1 As DataGridViewRow
        ' Only a reply of 1 continues; any other reply leaves the stored pairs untouched.
        If Label4.Text <> "" Then
            Dim x As Int32 = CInt(pub.TipMsg("数据类型不相同，您确定要保存吗？", pub.Tips.询问1))
            If x <> 1 Then
                Exit Sub
            End If
        End If
        '清除原有的关联
        strsql = "delete from t_dsvtablerelation where fsourcetableid=" & sourcetableid & " and fdesttableid=" & desttableid & " and fdsvid=" & dsvid1
        strsql = strsql & ChrW(2)
        For Each r1 In DataGridView1.Rows
            ' Stops at the first row with no source value, such as the grid's trailing new-row
            ' placeholder, so rows after it are not saved.
            If r1.Cells(0).Value Is Nothing Then Exit For
            ' Name to fid, then fid to ftype, using the same fdsvid scope as the load query. This
            ' way the saved ids resolve back to the same names when the form is reopened.
            sqlstr = "select fid from v_fieldcalc where ftableid=" & sourcetableid & " and (fdsvid=0 or fdsvid=" & dsvid1 & ") and fname='" & Replace(r1.Cells(0).Value.ToString, "'", "''") & "'"
            sourcecolumnid = CInt(sqlexec.getsqlvalue(sqlstr, PowerbiRptModify.conndw, "integer"))
            sqlstr = "select ftype from v_fieldcalc where ftableid=" & sourcetableid & " and (fdsvid=0 or fdsvid=" & dsvid1 & ") and fid='" & sourcecolumnid & "'"
            sourcecolumntype = CInt(sqlexec.getsqlvalue(sqlstr, PowerbiRptModify.conndw, "integer"))
            sqlstr = "select fid from v_fieldcalc where ftableid=" & desttableid & " and (fdsvid=0 or fdsvid=" & dsvid1 & ") and fname='" & Replace(r1.Cells(1).Value.ToString, "'", "''") & "'"
            destcolumnid = CInt(sqlexec.getsqlvalue(sqlstr, PowerbiRptModify.conndw, "integer"))
            sqlstr = "select ftype from v_fieldcalc where ftableid=" & desttableid & " and (fdsvid=0 or fdsvid=" & dsvid1 & ") and fid='" & destcolumnid & "'"
            destcolumntype = CInt(sqlexec.getsqlvalue(sqlstr, PowerbiRptModify.conndw, "integer"))

            strsql = strsql & "insert into t_dsvtablerelation(fdsvid,fsourcetableid,fsourcefieldid,fsourcetype,fdesttableid,fdestfieldid,fdesttype)"
            strsql = strsql & " values(" & dsvid1 & "," & sourcetableid & "," & sourcecolumnid & "," & sourcecolumntype & "," & desttableid & "," & destcolumnid & "," & destcolumntype & ")"
            strsql = strsql & ChrW(2)
        Next

        ' A non-empty result is shown as an error and the form stays open with the grid as edited.
        s = sqlexec.executeSQLbyTran1(strsql, PowerbiRptModify.conndw)
        If s <> "" Then
            pub.TipMsg(s, pub.Tips.错误)
            Exit Sub
        End If
        Me.Close()

    End Sub

    '关闭
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

End Class
