''' <summary>
''' Dialog that defines one OLAP dimension from a data source view table and builds, without running
''' it, a T-SQL batch into the shared autosql string. Selection cascades: the view in ComboBox20
''' fills the table list in ComboBox1, whose choice fills the field combos ComboBox2 to ComboBox7
''' from v_fieldcalc. The dimension type in ComboBox21 decides which field combos show and which
''' rows Button1 appends. The shared iscomboinit flag stops the change handlers while a combo is
''' being rebound. On close, stepto reports "cancel", "end" or "next" (the last only for the Time
''' type).
''' </summary>
Public Class createdim1
    Dim strsql As String

    Private Sub createdim1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Starts as "cancel", so closing the dialog any way other than a successful Button1
        ' reports a cancel.
        stepto = "cancel"
        Button1.Text = "完  成"
        Call initcombobox(13, ComboBox21) '初始化维度类型
        '初始化数据源视图
        strsql = "select b.fid,b.fname from t_olapdsv a join t_datasourceview b on a.fdsvid=b.fid where a.folapid=" & olapid
        ' olapid comes from outside the form, so the view list holds only views linked to the
        ' current OLAP model through t_olapdsv.
        Call initcombobox1(strsql, "fname", "fid", ComboBox20)
    End Sub
    ''' <summary>
    ''' Fills a combo with t_type items of one class, showing fname and keeping fitemid as the
    ''' value; the Time, Parent and Regular cases below compare against these values.
    ''' </summary>
    Private Sub initcombobox(ByVal fclassid As Integer, ByVal combo As ComboBox)
        ' Setting DataSource raises SelectedIndexChanged, so the flag is raised first and every
        ' handler exits early while it is set.
        iscomboinit = True
        strsql = "select fitemid,fname from t_type where fclassid=" & fclassid
        Dim dt As DataTable = pub.Populate(strsql, connectionString, False)
        combo.Text = ""
        combo.DataSource = dt
        combo.DisplayMember = "fname"
        combo.ValueMember = "fitemid"
        iscomboinit = False
    End Sub
    ''' <summary>
    ''' Binds any query result to a combo with type-ahead completion; SelectedIndex -1 leaves
    ''' nothing chosen, so the user must make the first pick that drives the cascade.
    ''' </summary>
    Private Sub initcombobox1(ByVal sql As String, ByVal fname As String, ByVal fid As String, ByVal combo As ComboBox)
        iscomboinit = True
        Dim dt As DataTable = pub.Populate(sql, connectionString, False)
        combo.Text = ""
        combo.DataSource = dt
        combo.DisplayMember = fname
        combo.ValueMember = fid
        combo.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        combo.AutoCompleteSource = AutoCompleteSource.ListItems
        combo.SelectedIndex = -1
        iscomboinit = False
    End Sub
    ''' <summary>
    ''' Same binding as initcombobox1, but through pub.Populateblank; it is used only for the field
    ''' combos 4 to 7 (parent, long code, full name, code).
    ''' </summary>
    Private Sub initcombobox(ByVal sql As String, ByVal fname As String, ByVal fid As String, ByVal combo As ComboBox)
        iscomboinit = True
        Dim dt As DataTable = pub.Populateblank(sql, connectionString)
        combo.Text = ""
        combo.DataSource = dt
        combo.DisplayMember = fname
        combo.ValueMember = fid
        combo.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        combo.AutoCompleteSource = AutoCompleteSource.ListItems
        combo.SelectedIndex = -1
        iscomboinit = False
    End Sub

    ''' <summary>
    ''' Shows or hides the field rows for the chosen type; the Button1 checks on ComboBox5 and
    ''' ComboBox7 only apply while they are visible, so this also decides which fields are required.
    ''' </summary>
    Private Sub ComboBox21_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox21.SelectedIndexChanged
        If iscomboinit Then Exit Sub
        Select Case ComboBox21.SelectedValue
            ' Time keeps only the key field, and the caption changes to the next-step text, which
            ' later makes stepto "next" instead of "end".
            Case "Time"
                Label70.Visible = False
                ComboBox3.Visible = False
                Label2.Visible = False
                ComboBox4.Visible = False
                Label3.Visible = False
                ComboBox5.Visible = False
                Label4.Visible = False
                ComboBox6.Visible = False
                Label6.Visible = False
                ComboBox7.Visible = False
                Button1.Text = "下一步 >"
            ' Parent is the only type that shows ComboBox4, the parent key field.
            Case "Parent"
                Label70.Visible = True
                ComboBox3.Visible = True
                Label2.Visible = True
                ComboBox4.Visible = True
                Label3.Visible = True
                ComboBox5.Visible = True
                Label4.Visible = True
                ComboBox6.Visible = True
                Label6.Visible = True
                ComboBox7.Visible = True
                Button1.Text = "完  成"
            ' Regular shows every field row except the parent key.
            Case "Regular"
                Label70.Visible = True
                ComboBox3.Visible = True
                Label2.Visible = False
                ComboBox4.Visible = False
                Label3.Visible = True
                ComboBox5.Visible = True
                Label4.Visible = True
                ComboBox6.Visible = True
                Label6.Visible = True
                ComboBox7.Visible = True
                Button1.Text = "完  成"
        End Select
    End Sub

    ''' <summary>
    ''' Reloads the table list for the chosen view and records it in the shared dsvid.
    ''' </summary>
    Private Sub ComboBox20_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox20.SelectedIndexChanged
        If iscomboinit Then Exit Sub
        ' showname picks what the lists display: true shows fname, false shows fdesc under the
        ' alias fname, so the binding code stays the same either way.
        If showname = True Then
            strsql = "select b.fid,b.fname from t_dsvtable a join t_tables b on a.ftableid=b.fid where a.fdsvid=" & ComboBox20.SelectedValue & " order by b.fname"
        Else
            strsql = "select b.fid,b.fdesc as fname from t_dsvtable a join t_tables b on a.ftableid=b.fid where a.fdsvid=" & ComboBox20.SelectedValue & " order by b.fdesc"
        End If
        Call initcombobox1(strsql, "fname", "fid", ComboBox1)
        ComboBox1.Enabled = True
        dsvid = ComboBox20.SelectedValue
    End Sub

    ''' <summary>
    ''' Loads the fields of the chosen table into all six field combos, using one query for each.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If iscomboinit Then Exit Sub
        If showname = True Then
            ' The filter keeps field rows with fdsvid 0 as well as those of the current view;
            ' ftype is sorted first, so fields come out grouped by type.
            strsql = "select fid,fname,ftype from v_fieldcalc where ftableid=" & ComboBox1.SelectedValue & " and (fdsvid=0 or fdsvid=" & ComboBox20.SelectedValue & ") order by ftype,fname"
        Else
            strsql = "select fid,fdesc as fname,ftype from v_fieldcalc where ftableid=" & ComboBox1.SelectedValue & " and (fdsvid=0 or fdsvid=" & ComboBox20.SelectedValue & ") order by ftype,fdesc"
        End If
        tableid = ComboBox1.SelectedValue
        GroupBox1.Enabled = True
        ' ComboBox2 (key) and ComboBox3 (name) are bound with initcombobox1, while the optional
        ' combos use the Populateblank overload.
        Call initcombobox1(strsql, "fname", "fid", ComboBox2)
        Call initcombobox1(strsql, "fname", "fid", ComboBox3)
        Call initcombobox(strsql, "fname", "fid", ComboBox4)
        Call initcombobox(strsql, "fname", "fid", ComboBox5)
        Call initcombobox(strsql, "fname", "fid", ComboBox7)
        Call initcombobox(strsql, "fname", "fid", ComboBox6)
        ' Both branches default the dimension name to the table's description. When showname is
        ' true the list shows fname, so fdesc is read from t_tables through conndw. Otherwise the
        ' list text already is the description.
        If showname = True Then
            strsql = "select fdesc from t_tables where fid=" & ComboBox1.SelectedValue
            TextBox1.Text = sqlexec.getsqlvalue(strsql, conndw, "string")
        Else
            TextBox1.Text = ComboBox1.Text
        End If
        TextBox1.Enabled = True
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The checks use Text rather than SelectedValue. ComboBox3 is checked even when hidden for
        ' Time, because the ComboBox2 handler fills it automatically.
        If TextBox1.Text.Trim = "" Then
            pub.TipMsg("请正确设置维度名称！", pub.Tips.错误)
            Exit Sub
        ElseIf ComboBox2.Text = "" Then
            pub.TipMsg("请正确设置主键字段！", pub.Tips.错误)
            Exit Sub
        ElseIf ComboBox3.Text = "" Then
            pub.TipMsg("请正确设置名称字段！", pub.Tips.错误)
            Exit Sub
        ElseIf ComboBox5.Visible = True And ComboBox5.Text = "" Then
            pub.TipMsg("请正确设置长码字段！", pub.Tips.错误)
            Exit Sub
        ElseIf ComboBox7.Visible = True And ComboBox7.Text = "" Then
            pub.TipMsg("请正确设置全名字段！", pub.Tips.错误)
            Exit Sub
        End If
        Dim strName As String
        ' ComboBox21's value is the t_type fitemid, expected to be Regular, Time or Parent; any
        ' other value gets only the key attribute.
        Dim strGrouping As String = CStr(ComboBox21.SelectedValue)
        Dim blnIsParent As Boolean
        Dim strNamefield As String
        Dim strGroupfields As String
        ' Single quotes are doubled because the name is put inside SQL string literals; for
        ' example, a name of O'Neil becomes O''Neil.
        Dim strDimName As String = Replace(TextBox1.Text, "'", "''")
        ' Regular names its key attribute after the dimension. Every other type names it after the
        ' key field text, so for Time with key field fdate the attribute is called fdate.
        Select Case strGrouping
            Case "Regular"
                strNamefield = TextBox1.Text.Trim
                strName = strDimName.Trim
                strGroupfields = TextBox1.Text.Trim
                ' blnIsParent goes into the SQL as the text 'True' or 'False' for fhiervisible.
                blnIsParent = True
            Case Else
                strNamefield = ComboBox2.Text.Trim
                strName = Replace(ComboBox2.Text.Trim, "'", "''")
                strGroupfields = ComboBox2.Text.Trim
                blnIsParent = False
        End Select
        dsvid = ComboBox20.SelectedValue
        tableid = ComboBox1.SelectedValue
        ' The dimension name is stored as fname, fname_e and fdesc alike; dsvid and tableid are
        ' taken again from the combos in case they changed after the cascade.
        autosql = "insert into t_dim(fname,fname_e,fdesc,fdimtype,fdsvid,folapid,ftableid) " & " values('" & strDimName.Trim & "','" & strDimName.Trim & "','" & strDimName.Trim & "','" & strGrouping & "'," & dsvid & "," & olapid & "," & tableid & ")"
        autosql = autosql & vbNewLine
        autosql = autosql & " declare @dimid as int "
        autosql = autosql & vbNewLine
        ' @dimid holds the new t_dim row's identity, so each later t_dimattr row is tied to this
        ' dimension.
        autosql = autosql & " set @dimid=@@identity "
        autosql = autosql & vbNewLine
        Dim strProperty As String = "Key"
        ' The key attribute's name field is the one chosen in ComboBox3.
        Dim intFID As Integer = ComboBox3.SelectedValue '默认
        ' Each attribute's fsourcetype is the ftype of its source field, read one value at a time
        ' from v_fieldcalc through conndw. The same view filter as the field lists is used, so the
        ' lookup finds the same row.
        strsql = "select ftype from v_fieldcalc where ftableid=" & tableid & " and (fdsvid=0 or fdsvid=" & dsvid & ") and fid='" & ComboBox3.SelectedValue & "'"
        Dim fdatatype As Integer = sqlexec.getsqlvalue(strsql, conndw, "integer")
        autosql = autosql & " insert into t_dimattr(fdimid,fname,fname_e,fdesc,fsourcetype,fnamefieldid,fhiervisible,fnonleafvisible,forderby,forderbyattr,fusage,ftableid,ftype,ftypeid)"
        ' This first attribute has usage 'Key' and is ordered by 'Name'; the extra attributes
        ' below use 'Key' ordering and usage 'Regular' or 'Parent'.
        autosql = autosql & " values(@dimid,'" & strName & "','" & strName & "','" & strName & "'," & fdatatype & "," & intFID & ",'" & blnIsParent & "',0,'Name','','" & strProperty & "'," & tableid & ",'Regular',180)"
        autosql = autosql & vbNewLine
        autosql = autosql & " declare @dimattrid as int "
        autosql = autosql & vbNewLine
        ' @dimattrid is declared once here and then reset after each attribute insert, so it
        ' always points at the latest attribute.
        autosql = autosql & " set @dimattrid=@@identity "
        autosql = autosql & vbNewLine
        '-----------维度属性键字段------------------
        intFID = ComboBox2.SelectedValue    '主键
        strsql = "select ftype from v_fieldcalc where ftableid=" & tableid & " and (fdsvid=0 or fdsvid=" & dsvid & ") and fid='" & ComboBox2.SelectedValue & "'"
        fdatatype = sqlexec.getsqlvalue(strsql, conndw, "integer")
        autosql = autosql & " insert into t_dimattrkey(fdimattrid,ffieldid,fsourcetype)"
        ' Links the key attribute to the key column from ComboBox2, whose own ftype was looked up
        ' just above.
        autosql = autosql & " values(@dimattrid," & intFID & "," & fdatatype & ")"
        Select Case strGrouping
            Case "Regular"
                '编码作为一个属性
                If ComboBox6.Text <> "" Then
                    strProperty = "Regular"
                    strName = "编码"
                    intFID = ComboBox6.SelectedValue
                    strsql = "select ftype from v_fieldcalc where ftableid=" & tableid & " and (fdsvid=0 or fdsvid=" & dsvid & ") and fid='" & ComboBox6.SelectedValue & "'"
                    fdatatype = sqlexec.getsqlvalue(strsql, conndw, "integer")
                    autosql = autosql & " insert into t_dimattr(fdimid,fname,fname_e,fdesc,fsourcetype,fnamefieldid,fhiervisible,fnonleafvisible,forderby,forderbyattr,fusage,ftableid,ftype,ftypeid)"
                    autosql = autosql & " values(@dimid,'" & strName & "','" & strName & "','" & strName & "'," & fdatatype & "," & intFID & ",0,0,'Key','','" & strProperty & "'," & tableid & ",'Regular',180)"
                    autosql = autosql & vbNewLine
                    autosql = autosql & " set @dimattrid=@@identity "
                    autosql = autosql & vbNewLine
                    autosql = autosql & " insert into t_dimattrkey(fdimattrid,ffieldid,fsourcetype)"
                    autosql = autosql & " values(@dimattrid," & intFID & "," & fdatatype & ")"
                End If
                ' For Regular, ComboBox5 is visible, so the check at the top already made this
                ' field non-empty.
                If ComboBox5.Text <> "" Then
                    strProperty = "Regular"
                    strName = "长码"
                    intFID = ComboBox5.SelectedValue
                    strsql = "select ftype from v_fieldcalc where ftableid=" & tableid & " and (fdsvid=0 or fdsvid=" & dsvid & ") and fid='" & ComboBox5.SelectedValue & "'"
                    fdatatype = sqlexec.getsqlvalue(strsql, conndw, "integer")
                    autosql = autosql & " insert into t_dimattr(fdimid,fname,fname_e,fdesc,fsourcetype,fnamefieldid,fhiervisible,fnonleafvisible,forderby,forderbyattr,fusage,ftableid,ftype,ftypeid)"
                    autosql = autosql & " values(@dimid,'" & strName & "','" & strName & "','" & strName & "'," & fdatatype & "," & intFID & ",0,0,'Key','','" & strProperty & "'," & tableid & ",'Regular',180)"
                    autosql = autosql & vbNewLine
                    autosql = autosql & " set @dimattrid=@@identity "
                    autosql = autosql & vbNewLine
                    autosql = autosql & " insert into t_dimattrkey(fdimattrid,ffieldid,fsourcetype)"
                    autosql = autosql & " values(@dimattrid," & intFID & "," & fdatatype & ")"
                End If
                If ComboBox7.Text <> "" Then
                    strProperty = "Regular"
                    strName = "全名"
                    intFID = ComboBox7.SelectedValue
                    strsql = "select ftype from v_fieldcalc where ftableid=" & tableid & " and (fdsvid=0 or fdsvid=" & dsvid & ") and fid='" & ComboBox7.SelectedValue & "'"
                    fdatatype = sqlexec.getsqlvalue(strsql, conndw, "integer")
                    autosql = autosql & " insert into t_dimattr(fdimid,fname,fname_e,fdesc,fsourcetype,fnamefieldid,fhiervisible,fnonleafvisible,forderby,forderbyattr,fusage,ftableid,ftype,ftypeid)"
                    autosql = autosql & " values(@dimid,'" & strName & "','" & strName & "','" & strName & "'," & fdatatype & "," & intFID & ",0,0,'Key','','" & strProperty & "'," & tableid & ",'Regular',180)"
                    autosql = autosql & vbNewLine
                    autosql = autosql & " set @dimattrid=@@identity "
                    autosql = autosql & vbNewLine
                    autosql = autosql & " insert into t_dimattrkey(fdimattrid,ffieldid,fsourcetype)"
                    autosql = autosql & " values(@dimattrid," & intFID & "," & fdatatype & ")"
                End If
            ' Time adds nothing after the key attribute; the next step, named by the caption,
            ' carries on from here.
            Case "Time"
            Case "Parent"
                ' The parent key is checked only here, after the key rows are already in autosql.
                ' A missing value keeps the dialog open, and stepto stays unchanged.
                If ComboBox4.Text = "" Then
                    pub.TipMsg("请正确设置父键字段！", pub.Tips.错误)
                    Exit Sub
                End If
                '增加维度级别
                autosql = autosql & " insert into t_dimhier(fname,fname_e,fdesc,fdimid)" & " values('" & strDimName & "all','" & strDimName & "all','" & strDimName & "all',@dimid)"
                autosql = autosql & vbNewLine
                autosql = autosql & " declare @dimhierid as int "
                autosql = autosql & vbNewLine
                autosql = autosql & " set @dimhierid=@@identity "
                autosql = autosql & vbNewLine
                autosql = autosql & " insert into t_dimhierlevel(fhierid,fname,fname_e,fdesc,fsourceattrid,forder)"
                ' This level points at @dimattrid while it still holds the key attribute, so the
                ' hierarchy insert must come before the parent attribute resets that variable.
                autosql = autosql & " values(@dimhierid,'" & strDimName & "','" & strDimName & "','" & strDimName & "',@dimattrid,1)"
                autosql = autosql & vbNewLine
                strProperty = "Parent"
                strName = strDimName
                intFID = ComboBox4.SelectedValue
                strsql = "select ftype from v_fieldcalc where ftableid=" & tableid & " and (fdsvid=0 or fdsvid=" & dsvid & ") and fid='" & ComboBox4.SelectedValue & "'"
                fdatatype = sqlexec.getsqlvalue(strsql, conndw, "integer")
                autosql = autosql & " insert into t_dimattr(fdimid,fname,fname_e,fdesc,fsourcetype,fnamefieldid,fhiervisible,fnonleafvisible,forderby,forderbyattr,fusage,ftableid,ftype,ftypeid)"
                ' The parent attribute is the only one written with fhiervisible and
                ' fnonleafvisible set to 1 and usage 'Parent'; it carries the dimension's own
                ' name.
                autosql = autosql & " values(@dimid,'" & strName & "','" & strName & "','" & strName & "'," & fdatatype & "," & intFID & ",1,1,'Key','','" & strProperty & "'," & tableid & ",'Regular',180)"
                autosql = autosql & vbNewLine
                autosql = autosql & " set @dimattrid=@@identity "
                autosql = autosql & vbNewLine
                autosql = autosql & " insert into t_dimattrkey(fdimattrid,ffieldid,fsourcetype)"
                autosql = autosql & " values(@dimattrid," & intFID & "," & fdatatype & ")"
                autosql = autosql & vbNewLine
                ' These are the same optional attributes as in the Regular case, added after the
                ' parent attribute.
                If ComboBox6.Text <> "" Then
                    strProperty = "Regular"
                    strName = "编码"
                    intFID = ComboBox6.SelectedValue
                    strsql = "select ftype from v_fieldcalc where ftableid=" & tableid & " and (fdsvid=0 or fdsvid=" & dsvid & ") and fid='" & ComboBox6.SelectedValue & "'"
                    fdatatype = sqlexec.getsqlvalue(strsql, conndw, "integer")
                    autosql = autosql & " insert into t_dimattr(fdimid,fname,fname_e,fdesc,fsourcetype,fnamefieldid,fhiervisible,fnonleafvisible,forderby,forderbyattr,fusage,ftableid,ftype,ftypeid)"
                    autosql = autosql & " values(@dimid,'" & strName & "','" & strName & "','" & strName & "'," & fdatatype & "," & intFID & ",0,0,'Key','','" & strProperty & "'," & tableid & ",'Regular',180)"
                    autosql = autosql & vbNewLine
                    autosql = autosql & " set @dimattrid=@@identity "
                    autosql = autosql & vbNewLine
                    autosql = autosql & " insert into t_dimattrkey(fdimattrid,ffieldid,fsourcetype)"
                    autosql = autosql & " values(@dimattrid," & intFID & "," & fdatatype & ")"
                End If
                If ComboBox5.Text <> "" Then
                    strProperty = "Regular"
                    strName = "长码"
                    intFID = ComboBox5.SelectedValue
                    strsql = "select ftype from v_fieldcalc where ftableid=" & tableid & " and (fdsvid=0 or fdsvid=" & dsvid & ") and fid='" & ComboBox5.SelectedValue & "'"
                    fdatatype = sqlexec.getsqlvalue(strsql, conndw, "integer")
                    autosql = autosql & " insert into t_dimattr(fdimid,fname,fname_e,fdesc,fsourcetype,fnamefieldid,fhiervisible,fnonleafvisible,forderby,forderbyattr,fusage,ftableid,ftype,ftypeid)"
                    autosql = autosql & " values(@dimid,'" & strName & "','" & strName & "','" & strName & "'," & fdatatype & "," & intFID & ",0,0,'Key','','" & strProperty & "'," & tableid & ",'Regular',180)"
                    autosql = autosql & vbNewLine
                    autosql = autosql & " set @dimattrid=@@identity "
                    autosql = autosql & vbNewLine
                    autosql = autosql & " insert into t_dimattrkey(fdimattrid,ffieldid,fsourcetype)"
                    autosql = autosql & " values(@dimattrid," & intFID & "," & fdatatype & ")"
                End If
                If ComboBox7.Text <> "" Then
                    strProperty = "Regular"
                    strName = "全名"
                    intFID = ComboBox7.SelectedValue
                    strsql = "select ftype from v_fieldcalc where ftableid=" & tableid & " and (fdsvid=0 or fdsvid=" & dsvid & ") and fid='" & ComboBox7.SelectedValue & "'"
                    fdatatype = sqlexec.getsqlvalue(strsql, conndw, "integer")
                    autosql = autosql & " insert into t_dimattr(fdimid,fname,fname_e,fdesc,fsourcetype,fnamefieldid,fhiervisible,fnonleafvisible,forderby,forderbyattr,fusage,ftableid,ftype,ftypeid)"
                    autosql = autosql & " values(@dimid,'" & strName & "','" & strName & "','" & strName & "'," & fdatatype & "," & intFID & ",0,0,'Key','','" & strProperty & "'," & tableid & ",'Regular',180)"
                    autosql = autosql & vbNewLine
                    autosql = autosql & " set @dimattrid=@@identity "
                    autosql = autosql & vbNewLine
                    autosql = autosql & " insert into t_dimattrkey(fdimattrid,ffieldid,fsourcetype)"
                    autosql = autosql & " values(@dimattrid," & intFID & "," & fdatatype & ")"
                End If
        End Select
        ' stepto is set from the caption that the type handler chose: the finish text gives "end"
        ' and the next-step text (Time) gives "next".
        Me.Close()
        If Button1.Text = "完  成" Then stepto = "end" Else stepto = "next"
    End Sub
    ''' <summary>
    ''' Leaves autosql untouched and reports a cancel.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        stepto = "cancel"
        Me.Close()
    End Sub

    ''' <summary>
    ''' Keeps the name field in step with the key field by finding the first list item that starts
    ''' with the key's text; when no item matches, FindString returns -1 and the name selection is
    ''' cleared.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        If iscomboinit Then Exit Sub
        ComboBox3.SelectedIndex = ComboBox3.FindString(ComboBox2.Text)
    End Sub
End Class
