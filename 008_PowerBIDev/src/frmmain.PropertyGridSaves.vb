Partial Public Class frmmain
    Inherits System.Windows.Forms.Form

#Region "声明变量"
    '变量声明
    Private dsvtableid As Integer
    Private datasourceid As Integer

#End Region

#Region "数据源视图设计"
    ''' <summary>
    ''' Saves the data source view whenever a property changes in PropertyGrid7. If the view has no
    ''' id yet, it inserts a new row; otherwise it updates the row. It then enables the design list
    ''' views and rebuilds and reselects the view's node in the solution tree.
    ''' </summary>
    Private Sub PropertyGrid7_PropertyValueChanged(ByVal s As Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles PropertyGrid7.PropertyValueChanged
        ' While the source-view combo is being filled, iscomboinit is True and the table list is
        ' not reloaded. Otherwise ListView5 is refilled with the OLAP tables of the connection now
        ' selected in ComboBox30.
        If iscomboinit = False Then '初始化属于"来源视图"属性下拉列表不执行
            Dim mydatasourceid As Integer
            mydatasourceid = CInt(ComboBox30.SelectedValue)
            ' When showname is False, the query swaps fname and fdesc, so the list shows
            ' descriptions in the name column. It also sorts by whichever column is shown first.
            If showname = True Then
                strsql = "select fid,fname,fdesc,fclass from t_tables where fconnid=" & mydatasourceid & " and fisolap=1 order by fname"
            Else
                strsql = "select fid,fdesc as fname,fname as fdesc,fclass from t_tables where fconnid=" & mydatasourceid & " and fisolap=1 order by fdesc"
            End If
            Call initlistview(strsql, "所有表", Me.ListView5)
        End If
        ' Single quotes are doubled because these values are concatenated into SQL string
        ' literals.
        Dim dsvname As String = Replace(my数据源视图信息.数据源视图名称, "'", "''")
        Dim dsvdesc As String = Replace(my数据源视图信息.数据源说明, "'", "''")
        ' A dsvid of 0 means the view has not been stored yet. The insert does not return the new
        ' id, so it is read back by name and connection afterwards.
        If dsvid = 0 Then
            '第一次保存数据视图
            Me.ComboBox30.Focus()
            ' FindStringExact turns the display text chosen in the grid into a combo index, so
            ' SelectedValue gives the connection id. If the text is not listed, the index becomes
            ' -1, SelectedValue is Nothing and CInt gives 0.
            Me.ComboBox30.SelectedIndex = Me.ComboBox30.FindStringExact(my数据源视图信息.来源视图)
            Dim datasourceid As Integer = CInt(Me.ComboBox30.SelectedValue)
            strsql = "insert into t_datasourceview(fname,fdesc,fconnid) " & _
                " values('" & dsvname & "','" & dsvdesc & "'," & datasourceid & ")"
            errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
            If errcode <> "" Then Call TipMsg(errcode, Tips.错误) : Exit Sub
            strsql = "select fid from t_datasourceview where fname='" & dsvname & "' and fconnid=" & datasourceid
            dsvid = CInt(sqlexec.getsqlvalue(strsql, conndw, "integer"))
            ' A nonzero olapid means the view was created under an OLAP database. In that case a
            ' t_olapdsv row links the database and the new view.
            If olapid <> 0 Then '在OLAP数据库下直接新建数据源视图(不是在数据源视图文件夹单独新建视图)，需添加相应的关联
                strsql = "insert into t_olapdsv(folapid,fdsvid) " & _
                    " values(" & olapid & "," & dsvid & ")"
                errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
                If errcode <> "" Then Call TipMsg(errcode, Tips.错误) : Exit Sub
            End If
            Call setidarray(Me.TabPage数据源视图设计.Text)
        Else
            ' The combo text differs from the grid's source view only when the user picked another
            ' one in the grid. Confirming moves the view to that connection (fconnid). Declining
            ' saves only name and description.
            If ComboBox30.Text <> my数据源视图信息.来源视图 Then
                '修改数据源视图所属的数据源
                If System.Windows.Forms.MessageBox.Show("您是否确定修改来源视图?", "提示!", _
                              MessageBoxButtons.YesNo) = DialogResult.Yes Then
                    ' The combo is moved to the newly chosen entry before its SelectedValue is
                    ' read. As a result, both the field and the local get the new connection id.
                    Me.ComboBox30.SelectedIndex = Me.ComboBox30.FindStringExact(my数据源视图信息.来源视图)
                    datasourceid = CInt(ComboBox30.SelectedValue)
                    Dim mydatasourceid As Integer = CInt(Me.ComboBox30.SelectedValue)
                    strsql = String.Format("update t_datasourceview set fname='{0}',fdesc='{1}',fconnid={2} where fid={3}", _
                                             dsvname, dsvdesc, mydatasourceid, dsvid)
                    errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
                    If errcode <> "" Then Call TipMsg(errcode, Tips.错误) : Exit Sub
                Else
                    strsql = String.Format("update t_datasourceview set fname='{0}',fdesc='{1}' where fid={2}", _
                        dsvname, dsvdesc, dsvid) '正常更新“说明”和“数据源视图”第一项信息
                    errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
                    If errcode <> "" Then Call TipMsg(errcode, Tips.错误) : Exit Sub
                    ' After the user declines, the grid's source view is reset to the combo text,
                    ' so the grid shows the connection that is actually stored.
                    my数据源视图信息.来源视图 = Me.ComboBox30.Text
                    datasourceid = CInt(Me.ComboBox30.SelectedValue)
                End If
            Else
                '正常更新“说明”和“数据源视图”第一项信息
                strsql = String.Format("update t_datasourceview set fname='{0}',fdesc='{1}' where fid={2}", _
                dsvname, dsvdesc, dsvid)
                errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
                If errcode <> "" Then Call TipMsg(errcode, Tips.错误) : Exit Sub
            End If
        End If
        ' The list views are enabled only after a save, when dsvid refers to a stored view.
        Me.ListView4.Enabled = True
        Me.ListView5.Enabled = True
        Me.ListView6.Enabled = True
        Me.ListView7.Enabled = True
        '-----改变结点信息-----
        tvwcurnode = searchnode(Me.tvwmenu.Nodes(0), projid.ToString, "解决方案：")
        tvwcurnode = searchnode(tvwcurnode, "OLAP数据库元数据", "")
        tvwcurnode = searchnode(tvwcurnode, olapid.ToString, "") 'folapid数据库节点
        tvwcurnode = searchnode(tvwcurnode, "数据源视图", "") '数据源视图作为某个数据库的子节点
        Me.PropertyGrid7.Refresh()
        Call refreshtvwmenu(tvwcurnode)
        Me.tvwmenu.SelectedNode = searchnode(tvwcurnode, dsvid.ToString, "")
    End Sub

    ''' <summary>
    ''' Each grid edit of a named calculation is saved right away.
    ''' </summary>
    Private Sub PropertyGrid8_PropertyValueChanged(ByVal s As Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles PropertyGrid8.PropertyValueChanged
        Call PropertyGrid8_Save()
    End Sub


    ''' <summary>
    ''' When the formula row is selected, the formula is edited in the separate txt_ConditionsValue
    ''' panel instead of the grid. When another row is selected, panel text that differs from
    ''' ConditionsValue and from the stored formula is copied back and saved.
    ''' </summary>
    Private Sub PropertyGrid8_SelectedGridItemChanged(sender As Object, e As SelectedGridItemChangedEventArgs) Handles PropertyGrid8.SelectedGridItemChanged
        If PropertyGrid8.SelectedGridItem.Label = "公式" Then
            Me.Panel_DBView.Visible = True
            Me.txt_ConditionsValue.Text = Me.my命名计算信息.公式
        Else
            Me.Panel_DBView.Visible = False
            If Me.txt_ConditionsValue.Text <> ConditionsValue Then
                If Not Me.my命名计算信息.公式.Equals(Me.txt_ConditionsValue.Text) Then
                    Me.my命名计算信息.公式 = Me.txt_ConditionsValue.Text
                    PropertyGrid8_Save()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves a named calculation for table calctableid in view dsvid. It rejects an empty name or
    ''' formula and a name already used by a field of that table. It then inserts or updates
    ''' t_dsvtablecalc and reloads the source or destination field list so the calculation appears.
    ''' </summary>
    Private Sub PropertyGrid8_Save()
        If my命名计算信息.名称 = "" Then
            Call TipMsg("名称不允许为空！", Tips.禁止)
            Exit Sub
        End If
        If my命名计算信息.公式 = "" Then
            Call TipMsg("公式不允许为空！", Tips.禁止)
            Exit Sub
        End If

        Dim fname As String = Replace(my命名计算信息.名称, "'", "''")
        Dim fdesc As String = Replace(my命名计算信息.说明, "'", "''")
        ' Name and description are quote-doubled above, while the formula goes through sqlcode
        ' when the statement is built.
        Dim ffomula As String = my命名计算信息.公式
        Dim fsourcename As String = my命名计算信息.来源表
        ' This name check runs on updates as well as on the first insert.
        strsql = "select * from t_fields where ftableid=" & calctableid & " and fname='" & fname & "'"
        If sqlexec.hasrecord(strsql, conndw, 1) = 1 Then
            Call TipMsg("已经存在相同名称的字段！", Tips.错误) : Exit Sub
        End If

        '先确定fdsvtableid值
        strsql = "select a.fid from t_dsvtable a join t_tables b on a.ftableid=b.fid where a.fdsvid=" & dsvid & " and b.fid=" & calctableid
        dsvtableid = CInt(sqlexec.getsqlvalue(strsql, conndw, "integer"))
        ' A dsvtablecalcid of 0 means the calculation is new. After inserting, its id is read back
        ' by name within the same dsvtableid.
        If dsvtablecalcid = 0 Then '第一次保存时，在t_dsvtablecalc表插入一条记录
            strsql = "insert into t_dsvtablecalc(fname,fformula,fdesc,fdsvtableid)"
            strsql &= " values('" & fname & "','" & sqlcode(ffomula) & "','" & fdesc & "'," & dsvtableid & ")"
            errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
            If errcode <> "" Then Call TipMsg(errcode, Tips.错误) : Exit Sub
            strsql = "select fid from t_dsvtablecalc where fname='" & fname & "' and fdsvtableid=" & dsvtableid
            dsvtablecalcid = CInt(sqlexec.getsqlvalue(strsql, conndw, "integer"))
        Else
            strsql = "update t_dsvtablecalc set fname='" & fname & "',fdesc='" & fdesc & "',fformula='" & sqlcode(ffomula) & "' where fid=" & dsvtablecalcid
            errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
            If errcode <> "" Then Call TipMsg(errcode, Tips.错误) : Exit Sub
        End If

        ' The header text of Sourcelistview1 decides which list to reload: one containing 来源表
        ' reloads ListView6, anything else reloads ListView7. Rows are limited to fdsvid 0 or the
        ' current view, so calculations of other views are left out.
        If Sourcelistview1.Columns(0).Text.IndexOf("来源表") >= 0 Then
            '来源表
            If showname = True Then
                strsql = "select fid,fname,fdesc,ftype from v_fieldcalc where ftableid=" & sourcetableid & " and (fdsvid=0 or fdsvid=" & dsvid & ") order by ftype,fname"
            Else
                strsql = "select fid,fdesc as fname,fname as fdesc,ftype from v_fieldcalc where ftableid=" & sourcetableid & " and (fdsvid=0 or fdsvid=" & dsvid & ") order by ftype,fdesc"
            End If
            Call initlistview(strsql, "来源表[" & sourcetablename & "]", Me.ListView6)
        Else
            '目的表
            If showname = True Then
                strsql = "select fid,fname,fdesc,ftype from v_fieldcalc where ftableid=" & desttableid & " and (fdsvid=0 or fdsvid=" & dsvid & ") order by ftype,fname"
            Else
                strsql = "select fid,fdesc as fname,fname as fdesc,ftype from v_fieldcalc where ftableid=" & desttableid & " and (fdsvid=0 or fdsvid=" & dsvid & ") order by ftype,fdesc"
            End If
            Call initlistview(strsql, "目的表[" & desttablename & "]", Me.ListView7)
        End If
        Me.PropertyGrid8.Refresh()
    End Sub

    ''' <summary>
    ''' Dimension property edits are saved right away through PropertyGrid9_Save.
    ''' </summary>
    Private Sub PropertyGrid9_PropertyValueChanged(ByVal s As Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles PropertyGrid9.PropertyValueChanged
        Call PropertyGrid9_Save()
    End Sub
    ''' <summary>
    ''' Takes the same save path as editing the grid.
    ''' </summary>
    Private Sub btn_DimensionsInformation_Save_Click(sender As Object, e As EventArgs)
        Call PropertyGrid9_Save()
    End Sub
    '"属性窗口保存"方法
    Private Sub PropertyGrid9_Save()
        ' Saves the dimension's basic information. Name, description and English name are
        ' quote-doubled for the SQL literals.
        Dim fname As String = Replace(my维度基本信息.维度名称, "'", "''")
        Dim fdesc As String = Replace(my维度基本信息.维度说明, "'", "''")
        Dim fname_e As String = Replace(my维度基本信息.维度英文名称, "'", "''")

        Dim fdimtype As String
        Me.ComboBox21.Focus()
        ' The grid holds the Chinese display text of the dimension type. Selecting it in
        ' ComboBox21 lets SelectedValue supply the English code stored in fdimtype.
        Me.ComboBox21.SelectedIndex = Me.ComboBox21.FindStringExact(my维度基本信息.维度类型)
        '上一句中的my维度基本信息.维度类型是综合属性中的“维度类型”的中文内容，而fdimtype变量值需要英文内容
        fdimtype = CStr(Me.ComboBox21.SelectedValue)

        ' A dimid of 0 means a new dimension. After the insert, its id is read back by name within
        ' olapid.
        If dimid = 0 Then
            '第一次保存维度设计时，新建一个维度
            Me.ComboBox22.Focus()
            Me.ComboBox22.SelectedIndex = Me.ComboBox22.FindStringExact(my维度基本信息.来源视图)
            ' dsvid is shared with the data source view and calculation code, and is overwritten
            ' here with the dimension's source view.
            dsvid = CInt(Me.ComboBox22.SelectedValue)
            strsql = "insert into t_dim(fname,fname_e,fdesc,fdimtype,fdsvid,folapid) " & _
                     " values('" & fname & "','" & fname_e & "','" & fdesc & "','" & fdimtype & "'," & dsvid & "," & olapid & ")"
            errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
            If errcode <> "" Then Call TipMsg(errcode, Tips.错误) : Exit Sub
            strsql = "select fid from t_dim where fname='" & fname & "' and folapid=" & olapid
            dimid = CInt(sqlexec.getsqlvalue(strsql, conndw, "integer"))
            Call setidarray(Me.TabPage维度设计.Text)
        Else
            ' Same pattern as for views. Confirming also stores the new fdsvid, while declining
            ' resets the grid to the combo text. Every update also writes ftableid from
            ' dimtableid.
            If my维度基本信息.来源视图 <> Me.ComboBox22.Text Then
                If System.Windows.Forms.MessageBox.Show("您是否确定修改来源视图?", "提示!", _
                       MessageBoxButtons.YesNo) = DialogResult.Yes Then
                    Me.ComboBox22.SelectedIndex = Me.ComboBox22.FindStringExact(my维度基本信息.来源视图)
                    dsvid = CInt(Me.ComboBox22.SelectedValue)
                    strsql = String.Format("update t_dim set fname='{0}',fname_e='{1}',fdesc='{2}',fdimtype='{3}',ftableid={4},fdsvid={5} where fid={6}", _
                       fname, fname_e, fdesc, fdimtype, dimtableid, dsvid, dimid)
                    errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
                    If errcode <> "" Then Call TipMsg(errcode, Tips.错误) : Exit Sub
                Else
                    strsql = String.Format("update t_dim set fname='{0}',fname_e='{1}',fdesc='{2}',fdimtype='{3}',ftableid={4} where fid={5}", _
                       fname, fname_e, fdesc, fdimtype, dimtableid, dimid)
                    errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
                    If errcode <> "" Then Call TipMsg(errcode, Tips.错误) : Exit Sub
                    my维度基本信息.来源视图 = Me.ComboBox22.Text
                    dsvid = CInt(Me.ComboBox22.SelectedValue)
                End If
            Else
                strsql = String.Format("update t_dim set fname='{0}',fname_e='{1}',fdesc='{2}',fdimtype='{3}',ftableid={4} where fid={5}", _
                      fname, fname_e, fdesc, fdimtype, dimtableid, dimid)
                errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
                If errcode <> "" Then Call TipMsg(errcode, Tips.错误) : Exit Sub
            End If
        End If
        ' The attribute lists become usable once the dimension exists.
        Me.ListView1.Enabled = True
        Me.ListView2.Enabled = True
        Me.ListView3.Enabled = True
        '-----改变结点信息-----
        tvwcurnode = searchnode(Me.tvwmenu.Nodes(0), projid.ToString, "解决方案：")
        tvwcurnode = searchnode(tvwcurnode, "OLAP数据库元数据", "")
        tvwcurnode = searchnode(tvwcurnode, olapid.ToString, "") 'folapid数据库节点
        tvwcurnode = searchnode(tvwcurnode, "维度", "") '维度作为某个数据库的子节点
        Me.PropertyGrid9.Refresh()
        Call refreshtvwmenu(tvwcurnode)
        Me.tvwmenu.SelectedNode = searchnode(tvwcurnode, dimid.ToString, "")
    End Sub
    'propertygrid文本框可接收从其他控件中拖拽过来的文本
    Private Sub PropertyGrid10_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PropertyGrid10.DragDrop
        ' Drops are accepted only when the drag source list is showing a source table (its header
        ' contains 来源表[).
        If Me.Sourcelistview Is Nothing OrElse Me.Sourcelistview.Columns(0).Text.IndexOf("来源表[") < 0 Then Exit Sub
        ' nametableid holds the table of the last name-field drop. It must equal the current
        ' tableid, so key and name fields always come from one table.
        If nametableid <> tableid Then
            Call TipMsg("主键字段与名称字段必须来自于同一个表！", Tips.禁止) : Exit Sub
        End If
        strsql = ""
        ' Builds one batch for the key field. It first deletes the attribute's existing key rows,
        ' then inserts one row per selected ListView1 item. For example, two selected items give
        ' one delete followed by two inserts in a single executeSQLbyTran1 call. The field id and
        ' source type are converted implicitly from the text of SubItems 1 and 2.
        If Me.PropertyGrid10.SelectedGridItem.Label = "主键字段" Then
            Dim mylistview As ListViewItem
            Dim fieldid As Integer
            Dim sourcetype As Integer 'PropertyGrid6项目选择的类型
            For Each mylistview In Me.ListView1.SelectedItems
                fieldid = mylistview.SubItems(1).Text
                sourcetype = mylistview.SubItems(2).Text
                If strsql = "" Then strsql = "delete from t_dimattrkey where fdimattrid=" & dimattrid & vbCrLf
                strsql += " insert into t_dimattrkey(fdimattrid,ffieldid,fsourcetype) "
                strsql += " values( " & dimattrid & "," & fieldid & "," & sourcetype & ")"
                strsql += vbCrLf
            Next
            ' The grid displays the dropped text, while the stored keys come from the selected
            ' items.
            Me.my维度属性信息.主键字段 = e.Data.GetData(DataFormats.Text).ToString
        ElseIf Me.PropertyGrid10.SelectedGridItem.Label = "名称字段" Then
            Dim mylistview As ListViewItem
            Dim fieldid As Integer
            Dim sourcetype As Integer 'PropertyGrid6项目选择的类型
            If Me.Sourcelistview.Columns(0).Text.IndexOf("来源表[") < 0 Then Exit Sub
            ' A comma in the dropped text means several fields were dragged, but the name field
            ' takes exactly one.
            If e.Data.GetData(DataFormats.Text).ToString.IndexOf(",") >= 0 Then
                Call TipMsg("只能选择一个字段！", Tips.禁止)
                Exit Sub
            End If
            Me.my维度属性信息.名称字段 = e.Data.GetData(DataFormats.Text).ToString
            ' Each pass replaces strsql, so only the last selected item would be written.
            For Each mylistview In Me.ListView1.SelectedItems
                fieldid = mylistview.SubItems(1).Text
                sourcetype = mylistview.SubItems(2).Text
                strsql = String.Format("update t_dimattr set fsourcetype='{0}',fnamefieldid='{1}' where fid={2}", sourcetype, fieldid, dimattrid)
            Next
        End If
        ' strsql stays empty when the row is neither key nor name or nothing is selected; then
        ' nothing is executed.
        If strsql <> "" Then
            errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
            If errcode <> "" Then Call TipMsg(errcode, Tips.错误) : Exit Sub
        End If
        '-----------------------
        If Me.PropertyGrid10.SelectedGridItem.Label = "主键字段" Then
            ' The tables the key and name fields came from are remembered for the same-table rule.
            keytableid = tableid
        ElseIf Me.PropertyGrid10.SelectedGridItem.Label = "名称字段" Then
            nametableid = tableid
        End If
        Me.PropertyGrid10.Refresh()
    End Sub

    Private Sub PropertyGrid10_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PropertyGrid10.DragEnter
        ' Accepting whatever effect the source allows is what makes PropertyGrid10 a drop target.
        e.Effect = e.AllowedEffect
    End Sub


    ''' <summary>
    ''' Typed edits in PropertyGrid10 go to PropertyGrid10_Save, while drops are written directly in
    ''' the DragDrop handler.
    ''' </summary>
    Private Sub PropertyGrid10_PropertyValueChanged(ByVal s As Object, ByVal e As PropertyValueChangedEventArgs) Handles PropertyGrid10.PropertyValueChanged
        Call PropertyGrid10_Save()
    End Sub
#End Region

End Class
