' Drives the drill-through SQL designer tab. Choosing an OLAP in ComboBox34 loads its cubes into
' ComboBox33. Choosing a cube lists the cube's tables in ListView18, and choosing a table lists
' its fields in ListView16. Fields go from there into the column box RichTextBox6 or the sort box
' RichTextBox8, and gentablejoin turns those boxes into a FROM list and WHERE join conditions
' taken from the cube's data source view relations. The handlers share form-level state: strsql is
' rebuilt before each query, and cubeid, tableid, tablename, dsvid and tableused carry values from
' one handler to the next.
Imports System.Data.OleDb
Imports ADODB
Imports ADOX
Imports System.ComponentModel
Imports Microsoft.AnalysisServices
Imports Microsoft.AnalysisServices.AdomdClient
Partial Public Class frmmain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works only while isTabPage is set and clears it at the end, so later parent changes of the
    ''' tab do not reload the lists. It fills both the property grid's OLAP choices and ComboBox34
    ''' with the OLAPs of project projid.
    ''' </summary>
    Private Sub TabPage钻取SQL设计_ParentChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage钻取SQL设计.ParentChanged
        If isTabPage = False Then Exit Sub
        ' strsql is shared by every handler, so each one rebuilds it immediately before running
        ' it.
        strsql = "select fid,fname from t_olap where fprojid=" & projid
        GlobalClass._钻取SQL设计_来源OLAP = sqlexec.ProPertGridComboBoxValue2(strsql, connectionString)
        Call initcombobox1(strsql, "fname", "fid", ComboBox34)
        ' With an OLAP row, this fires ComboBox34_SelectedIndexChanged, which loads the cubes.
        If ComboBox34.Items.Count > 0 Then Me.ComboBox34.SelectedIndex = 0
        ' Copies the selected OLAP's display text into the property object so the grid shows the
        ' same source as the combo.
        my钻取SQL信息.来源OLAP = ComboBox34.Text
        isTabPage = False
    End Sub

    ''' <summary>
    ''' Loads drill record drillid into my钻取SQL信息, the three text boxes and the two combos. If no
    ''' row exists, the object keeps the blank name and description and the 升序 sort type set just
    ''' before the query.
    ''' </summary>
    Private Sub setupdrill()
        Dim conn As New ADODB.Connection
        Dim rs As ADODB.Recordset
        conn.Open(conndw)
        SelectTabPages(TabPage钻取SQL设计)
        Panel_SQLColumn.Visible = False
        Panel_SQLSort.Visible = True
        ' These two values are the choices the property grid offers for sort type; 升序 is the
        ' default.
        GlobalClass._钻取SQL信息_排序类型 = Split("升序,降序", ",")
        my钻取SQL信息.钻取名称 = ""
        my钻取SQL信息.说明 = ""
        my钻取SQL信息.排序类型 = "升序"
        strsql = "select * from t_drill where fid=" & drillid
        rs = conn.Execute(strsql)
        If rs.EOF = False Then
            rolename = rs.Fields("fname").Value
            oldrolename = rolename
            my钻取SQL信息.钻取名称 = rs.Fields("fname").Value
            my钻取SQL信息.说明 = rs.Fields("fdesc").Value
            my钻取SQL信息.列字段 = rs.Fields("ffield").Value
            my钻取SQL信息.排序字段 = rs.Fields("forderby").Value
            SQLColumnText = my钻取SQL信息.列字段
            SQLSortText = my钻取SQL信息.排序字段
            ' The stored SQL was written by the save handler through pub.sqlcode with Chr(3), and
            ' it is read back here through sqldecode1 with the same Chr(3).
            RichTextBox9.Text = pub.sqldecode1(rs.Fields("fsql").Value.ToString, Chr(3)).Trim
            RichTextBox6.Text = rs.Fields("ffield").Value
            RichTextBox8.Text = rs.Fields("forderby").Value
            olapid = rs.Fields("folapid").Value
            '设置combobox
            Dim k1, k2 As Integer
            ' Steps SelectedIndex until SelectedValue equals the stored OLAP id. Each step fires
            ' ComboBox34_SelectedIndexChanged unless iscomboinit is set, so by the time the cube
            ' loop below runs, ComboBox33 holds the matched OLAP's cubes. If no id matches, the
            ' combo stays on its last item and 来源OLAP keeps its earlier value.
            For k1 = 0 To ComboBox34.Items.Count - 1
                ComboBox34.SelectedIndex = k1
                If ComboBox34.SelectedValue = olapid Then
                    my钻取SQL信息.来源OLAP = ComboBox34.Text
                    Exit For
                End If
            Next
            cubeid = rs.Fields("fcubeid").Value
            ' Same matching for the cube. Each step fires ComboBox33_SelectedIndexChanged, which
            ' reloads the related-table list for that cube.
            For k2 = 0 To ComboBox33.Items.Count - 1
                ComboBox33.SelectedIndex = k2
                If ComboBox33.SelectedValue = cubeid Then
                    my钻取SQL信息.来源CUBE = ComboBox33.Text
                    Exit For
                End If
            Next
        End If
        ' The object is bound only after all loaded values are in it, so the grid shows them.
        PropertyGrid25.SelectedObject = my钻取SQL信息
    End Sub

    ''' <summary>
    ''' Skipped while iscomboinit is set. Otherwise it fills ComboBox33 and the grid's cube choices
    ''' with the cubes of the chosen OLAP, from the same query.
    ''' </summary>
    Private Sub ComboBox34_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox34.SelectedIndexChanged
        If iscomboinit = True Then Exit Sub
        strsql = "select fid,fname from t_cube where folapid=" & ComboBox34.SelectedValue
        Call initcombobox1(strsql, "fname", "fid", ComboBox33)
        GlobalClass._钻取SQL设计_来源CUBE = sqlexec.ProPertGridComboBoxValue2(strsql, connectionString)
    End Sub

    ''' <summary>
    ''' Lists every table the cube touches: measure-group tables unioned with dimension-attribute
    ''' tables. The union drops duplicates, so a table used both as fact and as dimension appears
    ''' once.
    ''' </summary>
    Private Sub ComboBox33_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox33.SelectedIndexChanged
        If iscomboinit = True Then Exit Sub
        cubeid = ComboBox33.SelectedValue
        strsql = "select distinct ftableid from t_cubemeasuregroup where fcubeid=" & cubeid
        strsql = strsql & " union "
        strsql = strsql & " select distinct b.ftableid from t_cubedim a join t_dimattr b on a.fdimid=b.fdimid where a.fcubeid=" & cubeid
        If showname Then
            ' In both branches the first two name columns come out as fname and fdesc. The else
            ' branch swaps the description into fname, so the list shows descriptions while its
            ' column layout stays the same.
            strsql = "select distinct b.fid,b.fname,b.fdesc,b.fclass from ( " & strsql & " ) a join t_tables b on a.ftableid=b.fid order by b.fname"
        Else
            strsql = "select distinct b.fid,b.fdesc as fname,b.fname as fdesc,b.fclass from ( " & strsql & " ) a join t_tables b on a.ftableid=b.fid order by b.fdesc"
        End If

        ' ListView18_SelectedIndexChanged reads subitem 0 of this list as the shown name and
        ' subitem 1 as the table id.
        Call method.initlistview(strsql, "CUBE相关表", ListView18)
    End Sub

    ''' <summary>
    ''' Sets tableid and tablename from the chosen row, reads the cube's view id into dsvid, and
    ''' lists the table's fields whose fdsvid is 0 or that view id.
    ''' </summary>
    Private Sub ListView18_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView18.SelectedIndexChanged
        If ListView18.SelectedItems.Count = 0 Then Exit Sub
        tableid = ListView18.SelectedItems(0).SubItems(1).Text
        If showname Then
            tablename = ListView18.SelectedItems(0).SubItems(0).Text
        Else
            ' In description mode subitem 0 holds the description, so the real table name is read
            ' from t_tables.
            strsql = "select fname from t_tables where fid=" & tableid
            tablename = sqlexec.getsqlvalue(strsql, conndw, "string")
        End If
        strsql = "select fdsvid from t_cube where fid=" & ComboBox33.SelectedValue
        dsvid = sqlexec.getsqlvalue(strsql, conndw, "integer")
        If showname Then
            ' fdesc is selected twice so that subitem 2 holds the second name in either mode. The
            ' add-to-columns menu reads subitems 0 and 2.
            strsql = "select fid,fname,fdesc,fdesc,ftype from v_fieldcalc where ftableid=" & tableid & " and (fdsvid=0 or fdsvid=" & dsvid & ") order by ftype,fname"
        Else
            strsql = "select fid,fdesc as fname,fname as fdesc,fname as fdesc,ftype from v_fieldcalc where ftableid=" & tableid & " and (fdsvid=0 or fdsvid=" & dsvid & ") order by ftype,fdesc"
        End If
        Call method.initlistview(strsql, "表[" & tablename & "]字段", ListView16)
    End Sub

    ''' <summary>
    ''' Runs the SQL in RichTextBox9 against the cube's own source connection, found through cube,
    ''' data source view and connection string. It shows the rows in DataGridView6.
    ''' </summary>
    Private Sub ToolBar_TestSQL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBar_TestSQL.Click
        sql = RichTextBox9.Text
        If sql = "" Then Exit Sub
        strsql = "select fconnstr from t_cube a join t_datasourceview b on a.fdsvid=b.fid join t_connstr c on b.fconnid=c.fid where a.fid=" & ComboBox33.SelectedValue
        Dim constr As String = sqlexec.getsqlvalue(strsql, conndw, "string")
        strsql = "select c.ftype from t_cube a join t_datasourceview b on a.fdsvid=b.fid join t_connstr c on b.fconnid=c.fid where a.fid=" & ComboBox33.SelectedValue
        Dim contype As Integer = sqlexec.getsqlvalue(strsql, conndw, "integer")
        ' Unless the connection string names Oracle or MySQL, or the connection type is 5, the
        ' query is capped with TOP. For example, "select a from t" becomes "select top 10 a from
        ' t", and "select distinct a from t" becomes "select distinct top 10 a from t". The whole
        ' text is lowercased in the process.
        If constr.IndexOf("Oracle") < 0 And constr.IndexOf("MySQL") < 0 And contype <> 5 Then
            If sql.ToLower.IndexOf(" distinct ") >= 0 Then
                sql = sql.ToLower.Replace(" distinct ", " distinct top 10 ")
            Else
                sql = sql.ToLower.Replace("select ", "select top 10 ")
            End If
        End If
        dt_table = pub.GetTable(constr, sql, contype)
        DataGridView6.DataSource = dt_table
        DataGridView6.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
        DataGridView6.AllowUserToAddRows = False
        DataGridView6.AllowUserToDeleteRows = False
    End Sub

    ''' <summary>
    ''' Handling this event, even with an empty body, stops the grid from raising its default error
    ''' dialog for cell values it cannot show.
    ''' </summary>
    Private Sub DataGridView6_DataError(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridView6.DataError

    End Sub

    ''' <summary>
    ''' Builds "select &lt;column fields&gt; from &lt;tables and join conditions&gt;" into
    ''' RichTextBox9 from the property object and the two boxes.
    ''' </summary>
    Private Sub ToolBar_GenerationSQL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBar_GenerationSQL.Click

        ' The OLAP is selected before the cube because the OLAP selection reloads ComboBox33.
        ' FindString matches the first item starting with the text; with no match it gives -1,
        ' which clears the selection.
        ComboBox34.SelectedIndex = ComboBox34.FindString(my钻取SQL信息.来源OLAP)
        ComboBox33.SelectedIndex = ComboBox33.FindString(my钻取SQL信息.来源CUBE)
        ' Normalises both boxes and copies them into the property object before 列字段 is checked.
        Call RTB8()
        Call RTB6()

        If my钻取SQL信息.列字段 = "" Then
            Call pub.TipMsg("列字段不能为空！", pub.Tips.错误)
            Exit Sub
        End If
        ' Trim removes the trailing comma the field menu leaves. For example, "[t].a as x,[t].b as
        ' y," becomes "select [t].a as x,[t].b as y".
        RichTextBox9.Text = "select " & my钻取SQL信息.列字段.Trim(",") & vbCrLf
        RichTextBox9.Text = RichTextBox9.Text & " from " & gentablejoin(cubeid)
        PropertyGrid25.Refresh()
    End Sub

    '通过表id，获得旗下所有子表，找到目的表
    Private Function hasrelation(ByVal ftableid As Integer, ByVal desttablename As String) As String
        Dim conn As New ADODB.Connection
        Dim rs, rs1 As New ADODB.Recordset
        conn.Open(conndw)
        strsql = "select fdsvid from t_cube where fid=" & ComboBox33.SelectedValue
        dsvid = sqlexec.getsqlvalue(strsql, conndw, "integer")
        strsql = " select b1.fid,b1.fname from t_dsvtablerelation a "
        strsql = strsql & " join t_tables b1 on a.fdesttableid=b1.fid"
        strsql = strsql & " where a.fsourcetableid = " & ftableid & " and a.fdsvid=" & dsvid
        rs1 = conn.Execute(strsql)
        While rs1.EOF = False
            If rs1.Fields("fname").Value.ToString.ToLower = desttablename.ToLower Then
                Return "'" & rs1.Fields("fname").Value.ToString.ToLower & "',"
            Else
                tableused1 &= rs1.Fields("fname").Value.ToString & ","
                Dim strstr As String = hasrelation(rs1.Fields("fid").Value, desttablename)
                If strstr <> "" Then
                    Return strstr & "'" & rs1.Fields("fname").Value.ToString & "',"
                Else
                    rs1.MoveNext()
                End If
            End If
        End While
        Return ""
    End Function

    '根据CUBE下的所有表
    Private Function gentablejoin(ByVal dsvid As Integer) As String
        Try
            Dim conn As New ADODB.Connection
            Dim rs, rsrelation As New ADODB.Recordset
            conn.Open(conndw)
            Dim sqlstr As String
            tableused = ""
            'cube基表
            If RichTextBox6.Text.Trim <> "" Then
                ' Each entry is "table.field ..." or "[table].field ..." and the text before the
                ' first dot, without brackets, is taken as the table name. It is lowercased and
                ' quote-doubled because tableused is pasted into IN (...) lists.
                Dim strs() As String = RichTextBox6.Text.Trim(",").Split(",")
                Dim i As Integer
                For i = 0 To strs.Length - 1
                    Dim strs1() As String = strs(i).Split(".")
                    Dim tname As String = Replace(strs1(0).ToLower.Trim("["c, "]"c), "'", "''")
                    If tableused.IndexOf("'" & tname & "'") < 0 Then tableused = tableused & "'" & tname & "',"
                Next
            End If
            ' Same extraction for the sort box. RTB8 has already removed its aliases, and names
            ' already in tableused are skipped.
            If RichTextBox8.Text.Trim <> "" Then
                Dim strs() As String = RichTextBox8.Text.Trim(",").Split(",")
                Dim i As Integer
                For i = 0 To strs.Length - 1
                    Dim strs1() As String = strs(i).Split(".")
                    Dim tname As String = Replace(strs1(0).ToLower.Trim("["c, "]"c), "'", "''")
                    If tableused.IndexOf("'" & tname & "'") < 0 Then tableused = tableused & "'" & tname & "',"
                Next
            End If
            strsql = "select fdsvid from t_cube where fid=" & ComboBox33.SelectedValue
            dsvid = sqlexec.getsqlvalue(strsql, conndw, "integer")
            ' Finds which of the used tables appear as a relation source in the cube's view.
            sqlstr = "select distinct a.fsourcetableid as ftableid from t_dsvtablerelation a join t_tables b on a.fsourcetableid=b.fid where a.fdsvid=" & dsvid & " and b.fname in (" & tableused.Trim(",") & ")"
            rs = conn.Execute(sqlstr)
            ' The FROM list is tableused without its quotes. For example, "'sales','cust',"
            ' becomes " sales,cust".
            sqlstr = " " & tableused.Trim(",").Replace("'", "") & vbCrLf & " where "
            While rs.EOF = False
                strsql = "select fname from t_tables where fid=" & rs.Fields("ftableid").Value
                Dim str1_1 As String = sqlexec.getsqlvalue(strsql, conndw, "string")
                ' Each row of this query is one ready-made join condition such as "sales.custid =
                ' cust.fid". Fields are matched in v_fieldcalc by both id and type.
                strsql = " select a1.fname+'.'+a2.fname+' = '+ ''+b1.fname+'.'+b2.fname from t_dsvtablerelation a "
                strsql = strsql & " join t_tables a1 on a.fsourcetableid=a1.fid"
                strsql = strsql & " join v_fieldcalc a2 on a.fsourcefieldid=a2.fid and a.fsourcetype=a2.ftype"
                strsql = strsql & " join t_tables b1 on a.fdesttableid=b1.fid"
                strsql = strsql & " join v_fieldcalc b2 on a.fdestfieldid=b2.fid and a.fdesttype=b2.ftype"
                ' Only relations whose destination table is also in use are kept, so unrelated
                ' tables of the view add no conditions.
                strsql = strsql & " where a.fsourcetableid = " & rs.Fields("ftableid").Value & " and a.fdsvid=" & dsvid & " and b1.fname in (" & tableused.Trim(",") & ")"
                rsrelation = conn.Execute(strsql)
                Dim str1 As String = ""
                While rsrelation.EOF = False
                    str1 = str1 & rsrelation(0).Value & vbCrLf & "    and "
                    rsrelation.MoveNext()
                End While
                If str1 <> "" Then
                    If sqlstr = "" Then
                        sqlstr = sqlstr & str1_1 + vbCrLf + str1
                    Else
                        sqlstr = sqlstr & str1
                    End If
                End If
                rs.MoveNext()
            End While
            ' Removes the last 6 characters. After at least one condition this cuts "  and " from
            ' the trailing "    and ", leaving a line break and two spaces. With no conditions it
            ' cuts "where ", so " sales" & vbCrLf & " where " becomes just " sales" and a line
            ' break.
            sqlstr = sqlstr.Substring(0, sqlstr.Length - 6)
            If RichTextBox8.Text.Trim <> "" Then
                sqlstr = sqlstr & " order by " & RichTextBox8.Text.Trim(",")
            End If
            ' 降序 appends desc after the sort list; 升序 adds nothing and relies on the default
            ' order.
            If my钻取SQL信息.排序类型 = "降序" Then
                sqlstr = sqlstr & " desc "
            End If
            Return sqlstr
        Catch ex As Exception
            Call pub.TipMsg(ex.Message, pub.Tips.错误)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Writes the SQL, column fields and sort fields back to drill record drillid.
    ''' </summary>
    Private Sub ToolBar_SQLSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBar_SQLSave.Click
        If RichTextBox9.Text.Trim = "" Then
            Call pub.TipMsg("钻取SQL不能为空！", pub.Tips.错误)
            Exit Sub
        End If
        ' The SQL goes through pub.sqlcode with Chr(3), matching the sqldecode1 call in
        ' setupdrill. The two field texts only get their single quotes doubled.
        Dim str1 As String = pub.sqlcode(RichTextBox9.Text, Chr(3))
        strsql = "update t_drill set fsql='" & str1 & "',ffield='" & Replace(my钻取SQL信息.列字段, "'", "''") & "',forderby='" & Replace(my钻取SQL信息.排序字段, "'", "''") & "' where fid=" & drillid
        ' An empty error code means the update succeeded.
        errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
        If errcode <> "" Then
            Call pub.TipMsg(errcode, pub.Tips.错误)
        Else
            Call pub.TipMsg("成功保存！", pub.Tips.提示)
        End If
    End Sub

    Private Sub RichTextBox8_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles RichTextBox8.DragDrop
        ' As RichTextBox6's drop, then the sort entries lose their aliases.
        droptext(RichTextBox8, e)
        RTB8()
    End Sub

    Private Sub RichTextBox8_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBox8.LostFocus
        RTB8()
    End Sub
    ''' <summary>
    ''' Rewrites the sort box as a comma list with each entry's " as alias" removed and empty
    ''' entries dropped. For example, "[t].a as x,,[t].b," becomes "[t].a,[t].b,". The text always
    ''' ends in a comma, which callers trim. Only lowercase " as " is matched.
    ''' </summary>
    Private Sub RTB8()
        Dim str1 As String = RichTextBox8.Text
        Dim strs() As String = str1.Split(",")
        str1 = ""
        Dim i, j, k As Integer
        For i = 0 To strs.Length - 1
            If strs(i) Is Nothing Or strs(i).ToString.Trim = "" Then
                Continue For
            End If
            j = strs(i).IndexOf(" as ")
            If j >= 0 Then
                k = strs(i).IndexOf(",", j)
                If k >= 0 Then
                    str1 = str1 & strs(i).Substring(0, j) & strs(i).Substring(k, strs(i).Length - k) & ","
                Else
                    str1 = str1 & strs(i).Substring(0, j) & ","
                End If
                '去掉as
            Else
                str1 = str1 & strs(i) & ","
            End If
        Next
        RichTextBox8.Text = str1
        ' With both boxes empty, no table is in use any more.
        If RichTextBox6.Text.Trim = "" And RichTextBox8.Text.Trim = "" Then tableused = ""
        my钻取SQL信息.排序字段 = RichTextBox8.Text
    End Sub

    Private Sub RichTextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBox8.TextChanged

    End Sub

    ''' <summary>
    ''' Same one-shot isTabPage pattern as the drill tab. It shows a wait cursor while connecting to
    ''' OLAP and loading domain users.
    ''' </summary>
    Private Sub TabPage角色授权_ParentChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage角色授权.ParentChanged
        If isTabPage = False Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Call ConnectToOlap()
        Call getdomainuser()
        Me.Cursor = Cursors.Default
        isTabPage = False
    End Sub

    Private Sub ComboBox35_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox35.SelectedIndexChanged
        If iscomboinit = True Then Exit Sub
    End Sub

    Private Sub Button67_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button67.Click

    End Sub

    Private Sub GroupBox17_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Makes a click with any mouse button select the node, so actions taken after a right-click
    ''' use the clicked node.
    ''' </summary>
    Private Sub tvwcube1_NodeMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvwcube1.NodeMouseClick
        tvwcube1.SelectedNode = e.Node
    End Sub

    ''' <summary>
    ''' Fills the target-table combo and the SQL task's target-table grid choices with the tables of
    ''' the chosen connection. In description mode fdesc is aliased as fname, so the combo's display
    ''' member works in both modes.
    ''' </summary>
    Private Sub ComboBox16_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox16.SelectedIndexChanged
        If iscomboinit = True Then Exit Sub
        If showname Then
            strsql = "select a.fid,a.fname from t_tables a where a.fconnid=" & ComboBox16.SelectedValue & " order by fname"
        Else
            strsql = "select a.fid,a.fdesc as fname from t_tables a where a.fconnid=" & ComboBox16.SelectedValue & " order by fdesc"
        End If
        Call initcombobox1(strsql, "fname", "fid", ComboBox17)
        GlobalClass._SQL任务设计_目的表 = sqlexec.ProPertGridComboBoxValue2(strsql, connectionString)
    End Sub

    Private Sub ComboBox30_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox30.SelectedIndexChanged
        If iscomboinit = True Then Exit Sub
        Dim connid As Integer = ComboBox30.SelectedValue
        ' While olapid is non-zero, only tables flagged fisolap=1 are listed.
        If olapid <> 0 Then
            If showname Then
                strsql = "select fid,fname,fdesc,fclass from t_tables where fconnid=" & connid & " and fisolap=1 order by fname"
            Else
                strsql = "select fid,fdesc as fname,fname as fdesc,fclass from t_tables where fconnid=" & connid & " and fisolap=1 order by fdesc"
            End If
        Else
            If showname Then
                strsql = "select fid,fname,fdesc,fclass from t_tables where fconnid=" & connid & " order by fname"
            Else
                strsql = "select fid,fdesc as fname,fname as fdesc,fclass from t_tables where fconnid=" & connid & " order by fdesc"
            End If
        End If
        Call method.initlistview(strsql, "所有表", ListView5)
    End Sub

    Private Sub ToolBar_ConnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBar_ConnTest.Click
        ' Selects the combo item matching the property's source type, so SelectedValue supplies
        ' the type value passed to testconnection.
        ComboBox10.SelectedIndex = ComboBox10.FindString(myOLAP数据源属性.数据源类型)
        errcode = sqlexec.testconnection(myOLAP数据源属性.连接串, ComboBox10.SelectedValue)
        If errcode <> "" Then
            Call pub.TipMsg(errcode, pub.Tips.错误)
        Else
            Call pub.TipMsg("测试成功！", pub.Tips.提示)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the two menu items each time the menu opens, which also drops the earlier handlers.
    ''' With no field selected, the menu is left as it is.
    ''' </summary>
    Private Sub CMenu钻取字段_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMenu钻取字段.Opening
        If ListView16.SelectedItems.Count = 0 Then Exit Sub
        CMenu钻取字段.Items.Clear()
        Dim itemadddim As New ToolStripMenuItem

        itemadddim.Text = "添加到列字段"
        AddHandler itemadddim.Click, AddressOf menu添加到列字段_click
        CMenu钻取字段.Items.Add(itemadddim)

        Dim itemaddcalcmember As New ToolStripMenuItem
        itemaddcalcmember.Text = "添加到排序字段"
        AddHandler itemaddcalcmember.Click, AddressOf men添加到排序字段_click
        CMenu钻取字段.Items.Add(itemaddcalcmember)
    End Sub

    ''' <summary>
    ''' Appends "[table].field as name," for each selected field to the column box, using tablename
    ''' from ListView18. For example, table Sales with subitems "amount" and "金额" in name mode gives
    ''' "[Sales].amount as 金额,". gentablejoin later reads this entry as table "sales".
    ''' </summary>
    Private Sub menu添加到列字段_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim str_框 As String = ""
        Dim litem As ListViewItem
        ' Both branches put the same underlying field before "as". The field query swaps fname and
        ' fdesc between modes, and subitems 0 and 2 are swapped here to match.
        For Each litem In ListView16.SelectedItems
            If showname Then
                '显示名称
                str_框 &= "[" & tablename & "]." & litem.SubItems(0).Text & " as " & litem.SubItems(2).Text & ","
            Else
                '隐藏名称
                str_框 &= "[" & tablename & "]." & litem.SubItems(2).Text & " as " & litem.SubItems(0).Text & ","
            End If
        Next
        RichTextBox6.Text &= str_框
        RTB6() ' kept in the property too, which the box is reloaded from when its row is selected
    End Sub

End Class
