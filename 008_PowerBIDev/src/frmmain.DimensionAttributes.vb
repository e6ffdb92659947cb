' Handles the dimension-attribute part of the form. Attribute and hierarchy-level rows are read
' from the warehouse database over ADODB into list views and property grids, and context menus
' insert or delete attributes. The handlers share form-level state: dimid, dimattrid, dimtableid,
' tableid, strsql and errcode. Picking a data source view in ComboBox22 fills ListView8 and
' ListView9. Picking an attribute in ListView2 fills my维度属性信息 for PropertyGrid10. Adding or
' deleting attributes reloads ListView2 and ListView9 through method.initlistview so the lists
' match the database.
Imports ADODB
Imports System.Windows.Forms

Partial Public Class frmmain
    Inherits System.Windows.Forms.Form

#Region "实例变量"


    ''' <summary>
    ''' Holds the fid of the hierarchy level last selected in ListView3.
    ''' </summary>
    Dim dimhierlevelid As Integer

    ''' <summary>
    ''' Set to the attribute's ftableid when an attribute is selected, and to tableid when
    ''' attributes are added.
    ''' </summary>
    Dim keytableid As Integer
    ''' <summary>
    ''' Takes the same ftableid as keytableid on selection, but Module1.tableid when attributes are
    ''' added.
    ''' </summary>
    Dim nametableid As Integer
#End Region

    ''' <summary>
    ''' Runs sql on conndw and rebuilds the list with a single header column. Each row becomes an
    ''' item whose text is fname, with fid as its first subitem. The query must therefore return
    ''' columns named fname and fid.
    ''' </summary>
    Private Sub initlistview1(ByVal sql As String, ByVal headertext As String, ByVal mylistbox As ListView)
        Dim myconn As ADODB.Connection
        Dim rs As ADODB.Recordset
        Dim columnheader1 As ColumnHeader
        Dim listitem1 As ListViewItem
        myconn = New ADODB.Connection
        myconn.Open(Module1.conndw)
        rs = myconn.Execute(sql)

        mylistbox.Items.Clear()
        mylistbox.BeginUpdate()
        mylistbox.AllowDrop = True
        mylistbox.View = View.Details
        mylistbox.GridLines = True
        mylistbox.FullRowSelect = True
        mylistbox.ShowItemToolTips = True
        ' Clearing the columns first keeps repeated calls from stacking headers. Only one column
        ' exists, so in Details view the subitems hold data but are not displayed.
        mylistbox.Columns.Clear()
        columnheader1 = New ColumnHeader
        columnheader1.Text = headertext
        columnheader1.Width = 120
        mylistbox.Columns.Add(columnheader1)


        Do Until rs.EOF
            listitem1 = mylistbox.Items.Add(rs.Fields("fname").Value)
            listitem1.ToolTipText = "123"
            listitem1.SubItems.Add(rs.Fields("fid").Value)
            ' The column count picks the layout: two columns give name and id, three add ftype,
            ' and four also add the fourth column by position.
            If rs.Fields.Count > 2 Then
                listitem1.SubItems.Add(rs.Fields("ftype").Value)
                ' State image 1 marks ftype 2. The handlers below test the same StateImageIndex =
                ' 1 on ListView1 items to tell computed fields from plain ones.
                If rs.Fields("ftype").Value() = 2 Then listitem1.StateImageIndex = 1
                If rs.Fields.Count = 4 Then
                    listitem1.SubItems.Add(rs.Fields(3).Value)
                End If
            End If

            rs.MoveNext()
        Loop
        mylistbox.EndUpdate()
        rs.Close()
        myconn.Close()
        myconn = Nothing
    End Sub

    ''' <summary>
    ''' Loads the selected attribute by dimension id and display name, joining its table name and
    ''' name-field name. It fills my维度属性信息 and records dimattrid, keytableid, nametableid,
    ''' DimensionsName and DimensionsPrimaryKey. If no row matches, only the grid's enabled state
    ''' changes.
    ''' </summary>
    Private Sub ListView2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView2.SelectedIndexChanged

        If ListView2.SelectedItems.Count = 0 Then Exit Sub
        PropertyGrid10.Enabled = True
        Dim cn As ADODB.Connection
        Dim rs, rs1 As Recordset
        Dim i, j1, j2 As Integer
        Dim deliiter() As Char
        Dim deliiter1 As Char
        strsql = "select a.*,b.fname as ftablename,c.fname as fnamefieldname from t_dimattr a join t_tables b on a.ftableid=b.fid" _
        & " join v_fieldcalc c on a.fnamefieldid=c.fid and a.fsourcetype=c.ftype where a.fdimid=" & dimid & " and a.fname='" & ListView2.SelectedItems(0).Text.Replace("'", "''") & "'"
        cn = New ADODB.Connection
        cn.Open(Module1.conndw)
        rs = cn.Execute(strsql)
        If Not rs.EOF Then
            ' Setting Parent attaches TabPage8 to TabControl4 so it can be shown and selected.
            TabPage8.Parent = TabControl4
            TabControl4.SelectedTab = TabPage8
            my维度属性信息.属性名称 = rs.Fields("fname").Value
            my维度属性信息.英文名称 = rs.Fields("fname_e").Value
            my维度属性信息.说明 = rs.Fields("fdesc").Value
            dimattrid = rs.Fields("fid").Value
            keytableid = rs.Fields("ftableid").Value
            nametableid = rs.Fields("ftableid").Value

            my维度属性信息.名称字段 = rs.Fields("ftablename").Value & "." & rs.Fields("fnamefieldname").Value
            DimensionsName = rs.Fields("ftablename").Value & "." & rs.Fields("fnamefieldname").Value
            ' Steps through the combo box to turn the stored fusage code into its display text. It
            ' leaves the combo on the matching item, or on the last item when none matches.
            For i = 0 To ComboBox28.Items.Count - 1
                ComboBox28.SelectedIndex = i
                If ComboBox28.SelectedValue = rs.Fields("fusage").Value Then
                    my维度属性信息.用途 = ComboBox28.Text
                    Exit For
                End If
            Next
            For j1 = 0 To ComboBox25.Items.Count - 1
                ComboBox25.SelectedIndex = j1
                If ComboBox25.SelectedValue = rs.Fields("forderby").Value Then
                    my维度属性信息.排序依据 = ComboBox25.Text
                    Exit For
                End If
            Next
            ' Key fields come from t_dimattrkey. Fields with fdsvid 0 and those belonging to the
            ' view chosen in ComboBox22 both count.
            strsql = "select b.fname from t_dimattrkey a join v_fieldcalc b on a.ffieldid=b.fid and a.fsourcetype=b.ftype where a.fdimattrid=" & dimattrid & " and (b.fdsvid=0 or b.fdsvid=" & ComboBox22.SelectedValue & ")"
            rs1 = cn.Execute(strsql)
            my维度属性信息.主键字段 = ""
            DimensionsPrimaryKey = ""
            Do Until rs1.EOF
                ' Each key field is prefixed with the attribute's table name and followed by a
                ' comma. For example, table T with key fields A and B builds "T.A,T.B,".
                my维度属性信息.主键字段 = my维度属性信息.主键字段 & rs.Fields("ftablename").Value & "." & rs1.Fields("fname").Value & ","
                rs1.MoveNext()
            Loop
            deliiter1 = ","
            ReDim deliiter(0)
            deliiter(0) = deliiter1
            ' Trim removes commas at both ends, so "T.A,T.B," becomes "T.A,T.B". With no key rows
            ' the result stays empty.
            my维度属性信息.主键字段 = my维度属性信息.主键字段.Trim(deliiter)
            DimensionsPrimaryKey = my维度属性信息.主键字段
            strsql = "select fid,fname from t_dimattr where fdimid=" & dimid
            ' ComboBox26 is refilled with every attribute of this dimension. The same query also
            ' supplies the dropdown values kept in GlobalClass for the property grid.
            initcombobox1(strsql, "fname", "fid", ComboBox26)
            GlobalClass._维度设计_依据属性 = sqlexec.ProPertGridComboBoxValue2(strsql, Module1.connectionString)
            ' ComboBox25 was left on the matched forderby item above, so its text decides whether
            ' the order-by attribute is looked up. FindString matches by prefix and returns -1
            ' when nothing matches, which clears the selection.
            If ComboBox25.Text = "其他属性" Then
                ComboBox26.SelectedIndex = ComboBox26.FindString(rs.Fields("forderbyattr").Value)
            Else
                ComboBox26.SelectedIndex = -1
            End If
            my维度属性信息.依据属性 = ComboBox26.Text
            ' Same lookup as above, turning the stored ftypeid into its display text in
            ' ComboBox27.
            For j2 = 0 To ComboBox27.Items.Count - 1
                ComboBox27.SelectedIndex = j2
                If ComboBox27.SelectedValue = rs.Fields("ftypeid").Value Then
                    my维度属性信息.对应类型 = ComboBox27.Text
                    Exit For
                End If
            Next
            my维度属性信息.显示在层次中 = rs.Fields("fhiervisible").Value
            my维度属性信息.非叶结点显示 = rs.Fields("fnonleafvisible").Value

            PropertyGrid10.Refresh()
            ' rs1 is opened only inside this branch, so it is closed here rather than with rs.
            rs1.Close()

        End If
        rs.Close()
        cn.Close()

    End Sub

    ''' <summary>
    ''' Skipped while Module1.iscomboinit is set. showname swaps the fname and fdesc aliases so the
    ''' list shows either name or description, sorted by the shown column. ListView8 gets the tables
    ''' of the chosen view. ListView9 gets the distinct tables used by this dimension's attributes,
    ''' and its first item is selected.
    ''' </summary>
    Private Sub ComboBox22_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox22.SelectedIndexChanged
        If Module1.iscomboinit Then Exit Sub
        If showname = True Then
            strsql = "select b.fid,b.fname,b.fdesc,b.fclass from t_dsvtable a join t_tables b on a.ftableid=b.fid where a.fdsvid=" & ComboBox22.SelectedValue & " order by b.fname"
        Else
            strsql = "select b.fid,b.fdesc as fname,b.fname as fdesc,b.fclass from t_dsvtable a join t_tables b on a.ftableid=b.fid where a.fdsvid=" & ComboBox22.SelectedValue & " order by b.fdesc"
        End If
        method.initlistview(strsql, "数据源视图表", ListView8)

        If showname = True Then
            strsql = "select distinct b.fid,b.fname,b.fdesc,b.fclass from t_dimattr a join t_tables b on a.ftableid=b.fid where a.fdimid=" & dimid & " order by b.fname"
        Else
            strsql = "select distinct b.fid,b.fdesc as fname,b.fname as fdesc,b.fclass from t_dimattr a join t_tables b on a.ftableid=b.fid where a.fdimid=" & dimid & " order by b.fdesc"
        End If

        method.initlistview(strsql, "维度相关表", ListView9)
        If ListView9.Items.Count > 0 Then ListView9.Items(0).Selected = True
    End Sub

    ''' <summary>
    ''' Finds the level by the hierarchy chosen in ComboBox24 and the selected level name. It joins
    ''' to the source attribute for its name, then fills my层次结构级别信息 for PropertyGrid12 and records
    ''' dimhierlevelid.
    ''' </summary>
    Private Sub ListView3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView3.SelectedIndexChanged

        If ListView3.SelectedItems.Count = 0 Then Exit Sub
        Dim cn As ADODB.Connection
        Dim rs As Recordset
        strsql = "select a.*,b.fname as fdimattrname from t_dimhierlevel a join t_dimattr b on a.fsourceattrid=b.fid where a.fhierid=" & ComboBox24.SelectedValue & " and a.fname='" & ListView3.SelectedItems(0).Text.Replace("'", "''") & "'"
        cn = New ADODB.Connection
        cn.Open(Module1.conndw)
        rs = cn.Execute(strsql)

        If Not rs.EOF Then
            TabPage10.Parent = TabControl4
            TabControl4.SelectedTab = TabPage10
            PropertyGrid12.Enabled = True
            dimhierlevelid = rs.Fields("fid").Value
            my层次结构级别信息.级别名称 = rs.Fields("fname").Value
            my层次结构级别信息.英文名称 = rs.Fields("fname_e").Value
            my层次结构级别信息.说明 = rs.Fields("fdesc").Value
            my层次结构级别信息.来源属性 = rs.Fields("fdimattrname").Value
            PropertyGrid12.Refresh()
            PropertyGrid12.Enabled = True
        End If
        rs.Close()
        cn.Close()

    End Sub

    ''' <summary>
    ''' The menu is rebuilt on every opening and disabled when ListView1 has no selection. Only the
    ''' first item gets a click handler. The delete item is enabled only when the first selected
    ''' field carries state image 1.
    ''' </summary>
    Private Sub CMenu来源字段_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMenu来源字段.Opening
        If ListView1.SelectedItems.Count = 0 Then
            CMenu来源字段.Enabled = False
            Exit Sub
        Else
            CMenu来源字段.Enabled = True
        End If
        CMenu来源字段.Items.Clear()
        Dim menu0, menu1, menu2 As ToolStripMenuItem
        menu0 = New ToolStripMenuItem
        menu0.Text = "添加到维度属性"
        AddHandler menu0.Click, AddressOf menu添加到属性_click
        CMenu来源字段.Items.Add(menu0)
        menu1 = New ToolStripMenuItem
        menu1.Text = "新增命名计算"
        CMenu来源字段.Items.Add(menu1)

        menu2 = New ToolStripMenuItem
        menu2.Text = "删除命名计算"
        CMenu来源字段.Items.Add(menu2)

        Dim listitem1 As ListViewItem
        '******判断是否是计算字段，如果是，则删除菜单可用，
        listitem1 = ListView1.SelectedItems(0)
        If listitem1.StateImageIndex = 1 Then
            menu2.Enabled = True
        Else
            menu2.Enabled = False

        End If
    End Sub
    ''' <summary>
    ''' When the dimension already has attributes and the source table differs from the dimension's
    ''' main table, a t_dsvtablerelation row from the main table to the source table is required in
    ''' the current view, otherwise nothing is added. After the check, each selected field is
    ''' inserted as an attribute with one key row.
    ''' </summary>
    Private Sub menu添加到属性_click(ByVal sender As Object, ByVal e As System.EventArgs)
        If ListView1.SelectedItems.Count = 0 Then Exit Sub
        Dim fsourcetype As Integer
        If ListView2.Items.Count > 0 Then
            If tableid <> Me.dimtableid Then
                strsql = "select * from t_dsvtablerelation  where fsourcetableid=" & dimtableid & " and fdesttableid=" & tableid & " and fdsvid=" & ComboBox22.SelectedValue
                If sqlexec.hasrecord(strsql, Module1.conndw, 1) = 0 Then
                    pub.TipMsg("来源表与维度主表没有任何关联关系，不允许添加！", pub.Tips.禁止)
                    Exit Sub
                End If
            End If
        End If
        Dim fsourceflag, fname As String

        For Each listitem As ListViewItem In ListView1.SelectedItems

            fname = listitem.Text

            ' fsourcetype is 2 for computed fields and 1 otherwise. It is stored in t_dimattr and
            ' t_dimattrkey and matched against v_fieldcalc.ftype when attributes are read back.
            If listitem.StateImageIndex = 1 Then
                fsourcetype = 2
            Else
                fsourcetype = 1
            End If
            ' The count is taken per item. In a multi-selection on an empty dimension, only the
            ' first field becomes the Key attribute and sets Module1.tableid as the dimension's
            ' main table in t_dim. Every later field is Regular.
            strsql = "select count(*) from t_dimattr where fdimid=" & dimid
            If sqlexec.getsqlvalue(strsql, Module1.conndw, "integer") = 0 Then
                fsourceflag = "Key"
                dimtableid = Module1.tableid
                strsql = "update t_dim set ftableid=" & dimtableid & " where fid=" & dimid
                errcode = sqlexec.executeSQLbyTran1(strsql, Module1.conndw)
                If errcode <> "" Then
                    pub.TipMsg(errcode, pub.Tips.错误)
                    Exit Sub
                End If
            Else
                fsourceflag = "Regular"
            End If
            keytableid = tableid
            nametableid = Module1.tableid
            Dim listfieldid As Integer
            ' SubItems(1) holds the field's fid as loaded into the list; the text converts
            ' implicitly to Integer.
            listfieldid = listitem.SubItems(1).Text
            strsql = "insert into t_dimattr(fdimid,fname,fname_e,fdesc,fsourcetype,fnamefieldid,fhiervisible,fnonleafvisible,forderby,forderbyattr,fusage,ftableid,ftype,ftypeid)"
            ' The field name fills fname, fname_e and fdesc alike. Both visibility flags start at
            ' 0, ordering defaults to 'Key' with no order-by attribute, and ftype is 'Regular'
            ' with ftypeid 180.
            strsql = strsql & " values(" & dimid & ",'" & fname.Replace("'", "''") & "','" & fname.Replace("'", "''") & "','" & fname.Replace("'", "''") & "'," & fsourcetype & "," & listfieldid & ",0,0,'Key','','" & fsourceflag & "'," & tableid & ",'Regular',180)"
            errcode = sqlexec.executeSQLbyTran1(strsql, Module1.conndw)
            If errcode <> "" Then
                pub.TipMsg(errcode, pub.Tips.错误)
                Exit Sub
            End If
            ' max(fid) picks the row just inserted, taking the newest row when names repeat within
            ' the dimension.
            strsql = "select max(fid) from t_dimattr where fname='" & fname.Replace("'", "''") & "' and fdimid=" & dimid
            dimattrid = sqlexec.getsqlvalue(strsql, Module1.conndw, "integer")
            strsql = " insert into t_dimattrkey(fdimattrid,ffieldid,fsourcetype)"
            strsql = strsql & " values(" & dimattrid & "," & listfieldid & "," & fsourcetype & ")"
            errcode = sqlexec.executeSQLbyTran1(strsql, Module1.conndw)
            ' Any error message ends the handler before the lists below are reloaded.
            If errcode <> "" Then
                pub.TipMsg(errcode, pub.Tips.错误)
                Exit Sub
            End If
        Next
        ' Reloads the attribute list and the related-table list so they include the new attributes
        ' and any newly used table.
        strsql = "select fid,fname,fdesc from t_dimattr where fdimid=" & dimid & " order by fname"
        method.initlistview(strsql, "维度属性", ListView2)
        If showname = True Then
            strsql = "select distinct b.fid,b.fname,b.fdesc,b.fclass from t_dimattr a join t_tables b on a.ftableid=b.fid where a.fdimid=" & dimid & " order by b.fname"
        Else
            strsql = "select distinct b.fid,b.fdesc as fname,b.fname as fdesc,b.fclass from t_dimattr a join t_tables b on a.ftableid=b.fid where a.fdimid=" & dimid & " order by b.fdesc"
        End If
        method.initlistview(strsql, "维度相关表", ListView9)
    End Sub
    ''' <summary>
    ''' Rebuilt on every opening. Adding to the current hierarchy is enabled only when ComboBox24
    ''' shows a hierarchy.
    ''' </summary>
    Private Sub CMenu维度属性_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMenu维度属性.Opening

        If ListView2.SelectedItems.Count = 0 Then
            CMenu维度属性.Enabled = False
            Exit Sub
        Else
            CMenu维度属性.Enabled = True
        End If

        Dim menu0, menu1, menu2 As ToolStripMenuItem
        CMenu维度属性.Items.Clear()
        menu1 = New ToolStripMenuItem
        menu1.Text = "添加到当前层次结构"
        If ComboBox24.Text = "" Then
            menu1.Enabled = False
        Else
            menu1.Enabled = True

        End If
        AddHandler menu1.Click, AddressOf menu添加到层次_click
        CMenu维度属性.Items.Add(menu1)

        menu2 = New ToolStripMenuItem
        menu2.Text = "添加到新层次结构"
        AddHandler menu2.Click, AddressOf menu添加到新层次_click
        CMenu维度属性.Items.Add(menu2)

        menu0 = New ToolStripMenuItem
        menu0.Text = "删除属性"
        AddHandler menu0.Click, AddressOf menu删除属性_click
        CMenu维度属性.Items.Add(menu0)

    End Sub
    ''' <summary>
    ''' Looks up the attribute id by dimension and selected name, where 0 means no match. It refuses
    ''' while t_cubemgreference still refers to the attribute. Otherwise key and rollup rows are
    ''' deleted before the attribute row, joined with Chr(2) into one string for executeSQLbyTran1.
    ''' </summary>
    Private Sub menu删除属性_click(ByVal sender As Object, ByVal e As System.EventArgs)
        strsql = "select fid from t_dimattr where fdimid=" & dimid & " and fname='" & ListView2.SelectedItems(0).Text.Replace("'", "''") & "'"
        dimattrid = sqlexec.getsqlvalue(strsql, Module1.conndw, "integer")
        If dimattrid = 0 Then
            pub.TipMsg("意外错误！", pub.Tips.错误)
            Exit Sub
        End If
        strsql = "select * from t_cubemgreference where finterdimattrid=" & dimattrid
        If sqlexec.hasrecord(strsql, Module1.conndw, 1) = 1 Then
            pub.TipMsg("无法删除正在使用的对象！", pub.Tips.错误)
            Exit Sub
        End If
        strsql = "delete from t_dimattrkey where fdimattrid=" & dimattrid
        strsql = strsql & Chr(2)
        strsql = strsql & " delete from t_dimattrrollup where fdimattrid=" & dimattrid
        strsql = strsql & Chr(2)
        strsql = strsql & " delete from t_dimattr where fid=" & dimattrid
        errcode = sqlexec.executeSQLbyTran1(strsql, Module1.conndw)
        If errcode <> "" Then
            pub.TipMsg(errcode, pub.Tips.错误)
            Exit Sub
        End If
        ' Clears the remembered attribute id, disables the grid below and reloads both lists,
        ' since the selected attribute no longer exists.
        dimattrid = 0
        strsql = "select fid,fname,fdesc from t_dimattr where fdimid=" & dimid & " order by fname"
        method.initlistview(strsql, "维度属性", ListView2)
        If Module1.showname = True Then
            strsql = "select distinct b.fid,b.fname,b.fdesc,b.fclass from t_dimattr a join t_tables b on a.ftableid=b.fid where a.fdimid=" & dimid & " order by b.fname"
        Else
            strsql = "select distinct b.fid,b.fdesc as fname,b.fname as fdesc,b.fclass from t_dimattr a join t_tables b on a.ftableid=b.fid where a.fdimid=" & dimid & " order by b.fdesc"
        End If
        method.initlistview(strsql, "维度相关表", ListView9)


        PropertyGrid10.Enabled = False

    End Sub
End Class
