' Builds, over one or two wizard pages, a SQL batch that creates a time-dimension hierarchy. Each
' page lists the time attributes year, half-year, quarter, month, week and day from t_type, and
' the user picks a source field for each one from a combo-box column. Button1_Click turns the
' mapped rows into insert statements. It stores them in dimsql1 for the first hierarchy or in
' dimsql2 for the second, chosen by ComboBox3's index. CheckBox1 decides whether Button1 moves on
' to a second page or finishes; on finish both batches are appended to the shared autosql, and
' stepto reports how the form was left ("end", "pre" or "cancel").
Imports System.data.sql
Imports System.data.sqlclient

Public Class createtimedim1
    ''' <summary>
    ''' strsql is reused for every query and sql1 is the batch under construction, while dimsql1 and
    ''' dimsql2 keep each page's finished batch until the form finishes.
    ''' </summary>
    Dim strsql, sql1, dimsql1, dimsql2 As String

    Private Sub createtimedim1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Closing the window without using a button leaves stepto at "cancel".
        stepto = "cancel"
        dimsql1 = ""
        dimsql2 = ""
        ComboBox3.SelectedIndex = 0
        CheckBox1.Visible = True
        DataGridView1.VirtualMode = True
        DataGridView1.AllowUserToAddRows = False
        DataGridView1.AllowUserToDeleteRows = False
        DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        ' The empty second column is a placeholder that AddComboBoxColumns replaces with a
        ' drop-down; its trimmed text is what Button1_Click tests to decide whether a row is
        ' mapped.
        strsql = "select fname as 维度属性,'' as 来源字段 from t_type where fclassid=15 and fname in ('年','半年','季度','月','周','日') order by fid"
        Dim datasource1 As DataTable = pub.Populate(strsql, connectionString, False)
        datasource1.AcceptChanges()
        DataGridView1.DataSource = datasource1
        ' The drop-down always stores fname; showname only picks whether the list shows fname or
        ' fdesc.
        If showname Then
            strsql = "select fname,fname as 来源字段 from v_fieldcalc where ftableid=" & tableid & " and (fdsvid=0 or fdsvid=" & dsvid & ") order by ftype,fname"

        Else
            strsql = "select fname,fdesc as 来源字段 from v_fieldcalc where ftableid=" & tableid & " and (fdsvid=0 or fdsvid=" & dsvid & ") order by ftype,fdesc"

        End If
        AddComboBoxColumns(DataGridView1, "来源字段", strsql)

    End Sub


    ''' <summary>
    ''' Swaps the text column whose header is ColumnName for a combo-box column at the same
    ''' position. The new column has the same DataPropertyName, so the chosen value is written back
    ''' into that column of the bound DataTable. If no header matches, columnidx stays 0 and the new
    ''' column is inserted first.
    ''' </summary>
    Private Sub AddComboBoxColumns(ByVal dgv As DataGridView, ByVal ColumnName As String, ByVal sql As String)
        Dim columnidx As Integer
        Dim idx As Integer
        For idx = 0 To dgv.Columns.Count - 1
            If dgv.Columns(idx).HeaderText.ToString = ColumnName Then
                columnidx = idx
                Exit For
            End If
        Next idx

        dgv.Columns.Remove(ColumnName)
        Dim combocolumn As DataGridViewComboBoxColumn = _
        CreateComboBoxColumn(ColumnName)
        SetAlternateChoicesUsingDataSource(combocolumn, ColumnName, sql)
        combocolumn.HeaderText = ColumnName
        dgv.Columns.Insert(columnidx, combocolumn)
    End Sub

    Private Function CreateComboBoxColumn(ByVal ColumnName As String) As DataGridViewComboBoxColumn
        Dim column As New DataGridViewComboBoxColumn()
        With column
            .DataPropertyName = ColumnName
            .HeaderText = ColumnName
            .DropDownWidth = 160
            .Width = 90
            .MaxDropDownItems = 10
            .FlatStyle = FlatStyle.Flat
        End With
        Return column
    End Function

    Private Sub SetAlternateChoicesUsingDataSource(ByVal comboboxColumn As DataGridViewComboBoxColumn, ByVal ColumnName As String, ByVal sql As String)
        With comboboxColumn
            ' ValueMember fname is what lands in the cell, and DisplayMember is the query alias
            ' 来源字段, which holds fname or fdesc depending on showname.
            .DataSource = pub.Populate(sql, connectionString, True)
            .ValueMember = "fname"
            .DisplayMember = ColumnName
        End With
    End Sub

    Private Sub dataGridView1_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles DataGridView1.EditingControlShowing

        If (e.Control.GetType.ToString.IndexOf("ComboBox") >= 0) Then
            Dim cb As ComboBox = CType(e.Control, ComboBox)

            If Not cb Is Nothing Then

                ' The grid reuses its editing control, so removing the handler before adding it
                ' keeps LostFocus from being subscribed once more each time editing starts.
                RemoveHandler cb.LostFocus, AddressOf ComboBox_LostFocus
                AddHandler cb.LostFocus, AddressOf ComboBox_LostFocus
            End If
        End If
    End Sub


    Private Sub ComboBox_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim cb As ComboBox = CType(sender, ComboBox)

        If DataGridView1.CurrentCell.ColumnIndex = 1 Then Exit Sub

    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub
    Private Sub DataGridView1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles DataGridView1.Validating

    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim sdvcolname, fftype As String
        Dim ffieldid, fsourcetype As Integer
        Dim ftypeid As Short
        Dim fdescribe As String
        Dim fname_e As String
        Dim hasal As Boolean = False

        ' At least one row must have a chosen source field; otherwise the batch would hold a
        ' hierarchy with no attributes or levels.
        For Each row As DataGridViewRow In DataGridView1.Rows
            If Not row.Cells(1).Value.ToString.Trim = "" Then
                hasal = True
                Exit For
            End If

        Next
        If Not hasal Then
            pub.TipMsg("至少必须匹配一个时间属性！", pub.Tips.禁止)
            Exit Sub
        End If

        sql1 = ""
        ' The hierarchy row is inserted first so that @@identity can be captured into @dimhierid,
        ' which every level inserted below refers to.
        sql1 = sql1 & " insert into t_dimhier(fname,fname_e,fdesc,fdimid) " _
            & " values('" & ComboBox3.Text & "','" & ComboBox3.Text _
            & "','" & ComboBox3.Text & "',@dimid)"
        sql1 = sql1 & ControlChars.CrLf
        sql1 = sql1 & " set @dimhierid=@@identity "
        sql1 = sql1 & ControlChars.CrLf
        Dim i As Integer
        ' i is the level order and advances only on mapped rows: if just year and month are
        ' mapped, they get levels 1 and 2, in the fid order of the grid rows.
        i = 1
        For Each row As DataGridViewRow In DataGridView1.Rows
            If Not row.Cells(1).Value.ToString.Trim = "" Then
                fftype = "Regular"
                sdvcolname = row.Cells(1).Value.ToString.Trim
                ' The cell holds the field's fname (the ValueMember), so the field id is looked up
                ' by that name under the same table and fdsvid filter as the drop-down list.
                strsql = "select fid from v_fieldcalc where ftableid=" & tableid & " and (fdsvid=0 or fdsvid=" & dsvid & ") and fname='" & sdvcolname.Replace("'", "''") & "'"
                ffieldid = getsqlvalue(strsql, conndw, "integer")
                strsql = "select ftype from v_fieldcalc where ftableid=" & tableid & " and (fdsvid=0 or fdsvid=" & dsvid & ") and fid='" & ffieldid & "'"
                fsourcetype = getsqlvalue(strsql, conndw, "integer")
                strsql = "select fitemid from t_type where fclassid=15 and fname='" & row.Cells(0).Value.ToString.Replace("'", "''") & "'"
                ftypeid = getsqlvalue(strsql, conndw, "integer")
                strsql = "select fdesc from t_type where fclassid=15 and fname='" & row.Cells(0).Value.ToString.Replace("'", "''") & "'"
                fdescribe = getsqlvalue(strsql, conndw, "string")
                ' Attribute names are prefixed with the hierarchy text, e.g. hierarchy H and row 月
                ' give H月, while the level inserted below uses the bare attribute name.
                fname_e = ComboBox3.Text & row.Cells(0).Value.ToString().Trim

                sql1 = sql1 & " insert into t_dimattr(fdimid,fname,fname_e,fdesc,fsourcetype,fnamefieldid" _
                    & ",fhiervisible,fnonleafvisible,forderby,forderbyattr,fusage,ftableid,ftype,ftypeid)"
                sql1 = sql1 & " values(@dimid,'" & fname_e _
                    & "','" & fname_e _
                    & "','" & fname_e & "'," _
                    & fsourcetype & "," & ffieldid & ",1,0,'Key','','" & fftype & "'," & tableid & ",'" & fdescribe & "'," & ftypeid & ")"

                sql1 = sql1 & ControlChars.CrLf
                ' @dimattrid is overwritten for each row, so this row's key and level inserts must
                ' come before the next row's attribute insert.
                sql1 = sql1 & " set @dimattrid=@@identity "
                sql1 = sql1 & ControlChars.CrLf

                sql1 = sql1 & " insert into t_dimattrkey(fdimattrid,ffieldid,fsourcetype)"
                sql1 = sql1 & " values(@dimattrid," & ffieldid & "," & fsourcetype & ")"
                sql1 = sql1 & ControlChars.CrLf

                fname_e = row.Cells(0).Value.ToString().Trim
                sql1 = sql1 & " insert into t_dimhierlevel(fhierid,fname,fname_e,fdesc,fsourceattrid,forder)"
                sql1 = sql1 & " values(@dimhierid,'" & fname_e _
                    & "','" & fname_e _
                    & "','" & fname_e & "',@dimattrid," & i & ")"
                sql1 = sql1 & ControlChars.CrLf
                i = i + 1

            End If
        Next
        ' ComboBox3's index marks which page is being built: 0 for the first hierarchy, 1 for the
        ' second.
        If ComboBox3.SelectedIndex = 0 Then
            dimsql1 = sql1
        Else
            dimsql2 = sql1
        End If
        If Button1.Text = "完  成" Then
            ' Only @dimhierid is declared here, so @dimid and @dimattrid used in the batches must
            ' already be declared in autosql for it to run. Both pages share @dimhierid, and the
            ' second batch reassigns it after its own hierarchy insert.
            autosql = autosql & " declare @dimhierid as int "
            autosql = autosql & ControlChars.CrLf
            autosql = autosql & dimsql1 & dimsql2
            Me.Close()
            stepto = "end"

        Else
            ' Switches to the second page: it clears any earlier second batch, keeps dimsql1, and
            ' reloads an unmapped grid.
            stepto = "cancel"
            dimsql2 = ""
            Button1.Text = "完  成"
            ComboBox3.SelectedIndex = 1
            CheckBox1.Visible = False
            DataGridView1.VirtualMode = True
            DataGridView1.AllowUserToAddRows = False
            DataGridView1.AllowUserToDeleteRows = False
            DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            strsql = "select fname as 维度属性,'' as 来源字段 from t_type where fclassid=15 and fname in ('年','半年','季度','月','周','日') order by fid"
            Dim datasource1 As DataTable
            datasource1 = pub.Populate(strsql, connectionString, False)
            datasource1.AcceptChanges()
            DataGridView1.DataSource = datasource1
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Back: on the second page this returns to the first and drops dimsql1, since that page
        ' will be built again; on the first page it closes with stepto "pre".
        If ComboBox3.SelectedIndex = 1 Then
            dimsql1 = ""
            Button1.Text = "下一步 >"
            CheckBox1.Visible = True
            ComboBox3.SelectedIndex = 0
            DataGridView1.VirtualMode = True
            DataGridView1.AllowUserToAddRows = False
            DataGridView1.AllowUserToDeleteRows = False
            DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            strsql = "select fname as 维度属性,'' as 来源字段 from t_type where fclassid=15 and fname in ('年','半年','季度','月','周','日') order by fid"
            Dim datasource1 As DataTable = pub.Populate(strsql, connectionString, False)
            datasource1.AcceptChanges()
            DataGridView1.DataSource = datasource1

        Else
            Me.Close()
            stepto = "pre"
        End If

    End Sub

    ''' <summary>
    ''' Cancel leaves autosql untouched, because only finishing appends to it.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
        stepto = "cancel"
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' Checked means a second hierarchy follows, so Button1 becomes Next; unchecked makes the
        ' first page the last.
        If CheckBox1.Checked Then
            Button1.Text = "下一步 >"
        Else
            Button1.Text = "完  成"
        End If
    End Sub
End Class
