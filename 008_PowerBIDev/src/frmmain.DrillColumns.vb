' Saves property-grid edits for dimension attributes, hierarchies, hierarchy levels and drill SQL
' definitions to tables reached through conndw, and handles the toolbar, clipboard-script and
' drag-and-drop events around them. Each save builds one UPDATE per column in the shared strsql
' field and runs it through executeSQLbyTran1, which returns an error string. The first non-empty
' errcode is shown with TipMsg and ends the save, so columns written before it stay changed. The
' drill handlers share the fields tableused and hasrelate. Text dropped into RichTextBox6 and
' RichTextBox8 names table.column fields, and leaving ListView16 rebuilds tableused from them and
' checks those tables against the ListView18 selection through hasrelation.
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports Microsoft.AnalysisServices
Imports AxMSComctlLib

Partial Public Class frmmain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Writes my维度属性信息 to the t_dimattr row dimattrid, one column at a time. Name, English name and
    ''' description are committed before the usage checks, so a refused usage still leaves those
    ''' three saved.
    ''' </summary>
    Private Sub PropertyGrid10_Save()
        ' The 依据属性 row is made editable only when the sort basis is 其他属性. This runs before the
        ' empty-name check, so the grid's read-only state follows the choice even when nothing is
        ' saved.
        If my维度属性信息.排序依据 = "其他属性" Then
            myReadOnlyPropertyGridProperties.SetPropertyReadOnly(my维度属性信息, "依据属性", False)
        Else
            myReadOnlyPropertyGridProperties.SetPropertyReadOnly(my维度属性信息, "依据属性", True)
        End If
        If my维度属性信息.属性名称 = "" Then
            TipMsg("属性名称不允许为空！", pub.Tips.错误)
        Else
            ' Single quotes are doubled so a name can hold an apostrophe inside the SQL literal,
            ' e.g. O'Brien is written as 'O''Brien'.
            strsql = String.Format("update t_dimattr set fname='{0}' where fid={1}", Replace(my维度属性信息.属性名称, "'", "''"), dimattrid)
            errcode = executeSQLbyTran1(strsql, conndw)
            If errcode <> "" Then
                TipMsg(errcode, pub.Tips.错误)
            Else
                strsql = "select fid,fname,fdesc from t_dimattr where fdimid=" & dimid & " order by fname"
                ' ListView2 is reloaded right after the name update, sorted by fname, so the
                ' renamed attribute is shown even if a later column update fails.
                initlistview(strsql, "维度属性", ListView2)
                strsql = String.Format("update t_dimattr set fname_e='{0}' where fid={1}", Replace(my维度属性信息.英文名称, "'", "''"), dimattrid)
                errcode = executeSQLbyTran1(strsql, conndw)
                If errcode <> "" Then
                    TipMsg(errcode, pub.Tips.错误)
                Else
                    strsql = String.Format("update t_dimattr set fdesc='{0}' where fid={1}", Replace(my维度属性信息.说明, "'", "''"), dimattrid)
                    errcode = executeSQLbyTran1(strsql, conndw)
                    If errcode <> "" Then
                        TipMsg(errcode, pub.Tips.错误)
                    Else
                        ' The combo box turns the display text in 用途 into the stored code.
                        ' FindStringExact gives -1 when no item matches exactly, which leaves no
                        ' item selected, so SelectedValue then matches neither Key nor Parent.
                        ComboBox28.Focus()
                        ComboBox28.SelectedIndex = ComboBox28.FindStringExact(my维度属性信息.用途)
                        If ComboBox28.SelectedValue = "Key" Then
                            ' Counts the other attributes of the same dimension that already use
                            ' Key, leaving this row out. When that count is 1, the save stops
                            ' before fusage and every later column.
                            strsql = "select count(*) from t_dimattr where fdimid=" & dimid & " and fusage='Key' and fid<>" & dimattrid
                            If sqlexec.getsqlvalue(strsql, conndw, "integer") = 1 Then
                                TipMsg("已经存在用途为[主键]的属性！", pub.Tips.禁止)
                                Exit Sub
                            End If
                        End If
                        If ComboBox28.SelectedValue = "Parent" Then
                            ' The same check for Parent: one other Parent attribute in the
                            ' dimension stops the save at this point.
                            strsql = "select count(*) from t_dimattr where fdimid=" & dimid & " and fusage='Parent' and fid<>" & dimattrid
                            If sqlexec.getsqlvalue(strsql, conndw, "integer") = 1 Then
                                TipMsg("已经存在用途为[父键]的属性！", pub.Tips.禁止)
                                Exit Sub
                            End If
                        End If
                        strsql = String.Format("update t_dimattr set fusage='{0}' where fid={1}", ComboBox28.SelectedValue, dimattrid)
                        errcode = executeSQLbyTran1(strsql, conndw)
                        If errcode <> "" Then
                            TipMsg(errcode, pub.Tips.错误)
                        Else
                            If ComboBox28.SelectedValue = "Key" Then
                                ' Making an attribute the Key also points the dimension's ftableid
                                ' at that attribute's source table, read back from t_dimattr.
                                strsql = "select ftableid from t_dimattr where fid=" & dimattrid
                                dimtableid = sqlexec.getsqlvalue(strsql, conndw, "integer")
                                strsql = "update t_dim set ftableid=" & dimtableid & " where fid=" & dimid
                                errcode = executeSQLbyTran1(strsql, conndw)
                                If errcode <> "" Then
                                    TipMsg(errcode, pub.Tips.错误)
                                    Exit Sub
                                End If
                            End If
                            ComboBox25.Focus()
                            ComboBox25.SelectedIndex = ComboBox25.FindStringExact(my维度属性信息.排序依据)
                            strsql = String.Format("update t_dimattr set forderby='{0}' where fid={1}", ComboBox25.SelectedValue, dimattrid)
                            errcode = executeSQLbyTran1(strsql, conndw)
                            If errcode <> "" Then
                                TipMsg(errcode, pub.Tips.错误)
                            Else
                                ' forderbyattr is written only when sorting by another attribute.
                                ' Otherwise the earlier value stays in the row.
                                If ComboBox25.Text = "其他属性" Then
                                    ComboBox26.Focus()
                                    ComboBox26.SelectedIndex = ComboBox26.FindStringExact(my维度属性信息.依据属性)
                                    strsql = String.Format("update t_dimattr set forderbyattr='{0}' where fid={1}", Replace(ComboBox26.Text, "'", "''"), dimattrid)
                                    errcode = executeSQLbyTran1(strsql, conndw)
                                    If errcode <> "" Then
                                        TipMsg(errcode, pub.Tips.错误)
                                        Exit Sub
                                    End If
                                End If
                                ComboBox27.Focus()
                                ComboBox27.SelectedIndex = ComboBox27.FindStringExact(my维度属性信息.对应类型)
                                ' The type is stored twice: its id from SelectedValue and its
                                ' display text, quotes doubled.
                                strsql = String.Format("update t_dimattr set ftypeid='{0}',ftype='{1}' where fid={2}", ComboBox27.SelectedValue, Replace(ComboBox27.Text, "'", "''"), dimattrid)
                                errcode = executeSQLbyTran1(strsql, conndw)
                                If errcode <> "" Then
                                    TipMsg(errcode, pub.Tips.错误)
                                Else
                                    ' Both visibility flags go into the SQL as the string form of
                                    ' the property values.
                                    strsql = String.Format("update t_dimattr set fhiervisible='{0}' where fid={1}", my维度属性信息.显示在层次中, dimattrid)
                                    errcode = executeSQLbyTran1(strsql, conndw)
                                    If errcode <> "" Then
                                        TipMsg(errcode, pub.Tips.错误)
                                    Else
                                        strsql = String.Format("update t_dimattr set fnonleafvisible='{0}' where fid={1}", my维度属性信息.非叶结点显示, dimattrid)
                                        errcode = executeSQLbyTran1(strsql, conndw)
                                        If errcode <> "" Then
                                            TipMsg(errcode, pub.Tips.错误)
                                        Else
                                            ' Rebinding SelectedObject and refreshing makes the
                                            ' grid show the read-only state set at the top of the
                                            ' method.
                                            PropertyGrid10.SelectedObject = my维度属性信息
                                            PropertyGrid10.Refresh()
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub PropertyGrid10_SelectedGridItemChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SelectedGridItemChangedEventArgs) Handles PropertyGrid10.SelectedGridItemChanged
        ' Only these two rows trigger a save, and only when their value differs from
        ' DimensionsPrimaryKey or DimensionsName. Selecting any other row writes nothing.
        If PropertyGrid10.SelectedGridItem.Label = "主键字段" Then
            If my维度属性信息.主键字段 <> DimensionsPrimaryKey Then
                PropertyGrid10_Save()
            End If
        ElseIf PropertyGrid10.SelectedGridItem.Label = "名称字段" Then
            If my维度属性信息.名称字段 <> DimensionsName Then
                PropertyGrid10_Save()
            End If
        End If
    End Sub

    Private Sub PropertyGrid11_PropertyValueChanged(ByVal s As System.Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles PropertyGrid11.PropertyValueChanged
        PropertyGrid11_Save()
    End Sub

    ''' <summary>
    ''' Writes my层次结构信息 to the t_dimhier row dimhierid. The name must be non-empty and must differ
    ''' from every attribute name of the same dimension, checked through hasrecord before any
    ''' update.
    ''' </summary>
    Private Sub PropertyGrid11_Save()
        If my层次结构信息.层次名称 = "" Then
            TipMsg("层次名称不允许为空！", pub.Tips.错误)
        Else
            strsql = "select * from t_dimattr where fname='" & Replace(my层次结构信息.层次名称, "'", "''") & "' and fdimid=" & dimid
            If hasrecord(strsql, conndw, 1) = 1 Then
                TipMsg("不允许与现有的维度属性同名！", pub.Tips.错误)
            Else
                strsql = String.Format("update t_dimhier set fname='{0}' where fid={1}", Replace(my层次结构信息.层次名称, "'", "''"), dimhierid)
                errcode = executeSQLbyTran1(strsql, conndw)
                If errcode <> "" Then
                    TipMsg(errcode, pub.Tips.错误)
                Else
                    strsql = String.Format("update t_dimhier set fname_e='{0}' where fid={1}", Replace(my层次结构信息.英文名称, "'", "''"), dimhierid)
                    errcode = executeSQLbyTran1(strsql, conndw)
                    If errcode <> "" Then
                        TipMsg(errcode, pub.Tips.错误)
                    Else
                        strsql = String.Format("update t_dimhier set fdesc='{0}' where fid={1}", Replace(my层次结构信息.说明, "'", "''"), dimhierid)
                        errcode = executeSQLbyTran1(strsql, conndw)
                        If errcode <> "" Then
                            TipMsg(errcode, pub.Tips.错误)
                        Else
                            ' After the three updates, setidarray gets the dimension-design tab
                            ' text, and ComboBox24 is refilled with the dimension's hierarchies.
                            ' FindString matches a prefix and takes the first item that starts
                            ' with the name, so "Time" can select "Time2" when that item comes
                            ' first in the unordered list.
                            setidarray(TabPage维度设计.Text)
                            PropertyGrid11.Refresh()
                            strsql = "select fid,fname from t_dimhier where fdimid=" & dimid
                            initcombobox1(strsql, "fname", "fid", ComboBox24)
                            ComboBox24.SelectedIndex = ComboBox24.FindString(my层次结构信息.层次名称)
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub PropertyGrid12_PropertyValueChanged(ByVal s As System.Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles PropertyGrid12.PropertyValueChanged
        PropertyGrid12_Save()
    End Sub

    ''' <summary>
    ''' Writes my层次结构级别信息 to the t_dimhierlevel row dimhierlevelid: name, English name, then
    ''' description, stopping at the first error.
    ''' </summary>
    Private Sub PropertyGrid12_Save()
        If my层次结构级别信息.级别名称 = "" Then
            TipMsg("不允许为空！", pub.Tips.错误)
        Else
            strsql = String.Format("update t_dimhierlevel set fname='{0}' where fid={1}", Replace(my层次结构级别信息.级别名称, "'", "''"), dimhierlevelid)
            errcode = executeSQLbyTran1(strsql, conndw)
            If errcode <> "" Then
                TipMsg(errcode, pub.Tips.错误)
            Else
                strsql = String.Format("update t_dimhierlevel set fname_e='{0}' where fid={1}", Replace(my层次结构级别信息.英文名称, "'", "''"), dimhierlevelid)
                errcode = executeSQLbyTran1(strsql, conndw)
                If errcode <> "" Then
                    TipMsg(errcode, pub.Tips.错误)
                Else
                    strsql = String.Format("update t_dimhierlevel set fdesc='{0}' where fid={1}", Replace(my层次结构级别信息.说明, "'", "''"), dimhierlevelid)
                    errcode = executeSQLbyTran1(strsql, conndw)
                    If errcode <> "" Then
                        TipMsg(errcode, pub.Tips.错误)
                    Else
                        ' Reloads ListView3 with the levels of the hierarchy selected in
                        ' ComboBox24, ordered by forder, and uses the combo text as the list
                        ' caption. The level grid is disabled after every successful save.
                        strsql = "select fid,fname,fdesc from t_dimhierlevel where fhierid=" & ComboBox24.SelectedValue & " order by forder"
                        initlistview(strsql, ComboBox24.Text, ListView3)
                        PropertyGrid12.Enabled = False
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub ToolStripButton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Clearing Parent takes the tab page out of its tab control, which hides it while the page
        ' object stays.
        TabPage生成Dtsx文件.Parent = Nothing
    End Sub

    Private Sub ToolBar_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBar_Exit.Click, ToolStripButton11.Click, ToolStripButton10.Click, ToolStripButton4.Click, ToolStripButton16.Click, ToolStripButton15.Click, ToolStripButton14.Click, ToolStripButton13.Click, ToolStripButton12.Click, ToolStripButton17.Click, ToolStripButton21.Click, ToolStripButton20.Click, ToolStripButton19.Click, ToolStripButton22.Click, ToolStripButton26.Click, ToolStripButton25.Click, ToolStripButton30.Click, ToolStripButton31.Click, ToolStripButton33.Click, ToolStripButton32.Click
        ' One close handler for many toolbar buttons. It clears isTabPage and detaches whichever
        ' tab is currently selected in TabControl1.
        isTabPage = False
        TabControl1.SelectedTab.Parent = Nothing
    End Sub

    ''' <summary>
    ''' Builds a CREATE TABLE script from a query and puts it on the clipboard. The connection
    ''' string and its ftype come from the t_connstr row chosen in ComboBox15.
    ''' </summary>
    Private Sub ToolBar_CreateScript_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBar_CreateScript.Click
        Dim sqlcode, connstr As String
        Dim contype As Integer
        Dim textname As String
        strsql = "select fconnstr from t_connstr where fid=" & ComboBox15.SelectedValue
        connstr = getsqlvalue(strsql, conndw, "string")
        strsql = "select ftype from t_connstr where fid=" & ComboBox15.SelectedValue
        contype = CInt(getsqlvalue(strsql, conndw, "integer"))
        ' In SQL任务 mode sqlcode is never assigned. VB's string equality treats Nothing as equal to
        ' "", so the check below exits without a script.
        If ComboBox13.Text = "SQL任务" Then
        ElseIf ComboBox14.Text = "变量" Then
            ' Only the first checked variable is used. With none checked there is no script.
            If Me.CheckedListBox1.CheckedItems.Count = 0 Then Exit Sub
            textname = Me.CheckedListBox1.CheckedItems(0).ToString
            strsql = "select fvalue from t_variables where fname='" & Replace(textname, "'", "''") & "' and fprojid=" & projid
            sqlcode = getsqlvalue(strsql, conndw, "string")
        Else
            ' A selection in RichTextBox1 takes priority over the whole text. Either one goes
            ' through readsql with the current task and theme ids.
            If RichTextBox1.SelectedText <> "" Then
                sqlcode = readsql(RichTextBox1.SelectedText, 1, conndw, taskid, themeid)
            Else
                sqlcode = readsql(RichTextBox1.Text, 1, conndw, taskid, themeid)
            End If
        End If
        If sqlcode = "" Then Exit Sub
        ' Unless the connection string contains "Oracle" or "MySQL" (case-sensitive) or ftype is
        ' 5, the query is cut to 10 rows with TOP. The whole statement is lowercased, and every
        ' "select " occurrence is rewritten, e.g. "SELECT a FROM t" becomes "select top 10 a from
        ' t", and "select distinct a" becomes "select distinct top 10 a".
        If connstr.IndexOf("Oracle") < 0 And connstr.IndexOf("MySQL") < 0 And contype <> 5 Then
            If sqlcode.ToLower.IndexOf(" distinct ") >= 0 Then
                sqlcode = sqlcode.ToLower.Replace(" distinct ", " distinct top 10 ")
            Else
                sqlcode = sqlcode.ToLower.Replace("select ", "select top 10 ")
            End If
        End If
        ' GetCreateTable gets the connection and its type and returns the script text. That text
        ' replaces sqlcode and is what goes to the clipboard.
        sqlcode = GetCreateTable(connstr, sqlcode, contype)
        Clipboard.Clear()
        Clipboard.SetText(sqlcode)
        TipMsg("已经成功生成Create Table脚本，可按Ctrl+V从剪贴板中获得！", pub.Tips.提示)
    End Sub

    Private Sub TabControl3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl3.SelectedIndexChanged
        ' The cube-generation toolbar button is shown only while the second tab (index 1) of
        ' TabControl3 is active.
        If TabControl3.SelectedIndex = 1 Then
            ToolBar_CUBEGeneration.Visible = True
        Else
            ToolBar_CUBEGeneration.Visible = False
        End If
    End Sub


    Private Sub PropertyGrid25_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PropertyGrid25.DragDrop
    End Sub

    Private Sub PropertyGrid25_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PropertyGrid25.DragEnter
        ' The grid accepts any drag effect the source offers. Its DragDrop handler does nothing
        ' with the data.
        e.Effect = e.AllowedEffect
    End Sub

    Private Sub PropertyGrid25_PropertyValueChanged(ByVal s As System.Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles PropertyGrid25.PropertyValueChanged
        ' Saves my钻取SQL信息 to the t_drill row drillid in this order: name, description, cube id,
        ' OLAP id. Each error shows TipMsg and skips the columns after it.
        If my钻取SQL信息.钻取名称 = "" Then
            TipMsg("钻取名称不能为空！", pub.Tips.提示)
        Else
            strsql = String.Format("update t_drill set fname='{0}' where fid={1}", Replace(my钻取SQL信息.钻取名称, "'", "''"), drillid)
            errcode = executeSQLbyTran1(strsql, conndw)
            If errcode = "" Then
            Else
                TipMsg(errcode, pub.Tips.错误)
                Exit Sub
            End If
            ' After the rename the menu node is refreshed and the drill node is found again by
            ' drillid. If the selected node is itself a drill node (its text contains 钻取SQL：), the
            ' search starts from its parent; otherwise it starts from the selected node.
            refreshtvwmenu(tvwmenu.SelectedNode)
            If tvwmenu.SelectedNode.Text.IndexOf("钻取SQL：") >= 0 Then
                tvwmenu.SelectedNode = searchnode(tvwmenu.SelectedNode.Parent, drillid.ToString, "")
            Else
                tvwmenu.SelectedNode = searchnode(tvwmenu.SelectedNode, drillid.ToString, "")
            End If
            strsql = String.Format("update t_drill set fdesc='{0}' where fid={1}", Replace(my钻取SQL信息.说明, "'", "''"), drillid)
            errcode = executeSQLbyTran1(strsql, conndw)
            If errcode = "" Then
            Else
                TipMsg(errcode, pub.Tips.错误)
                Exit Sub
            End If

            ' The cube and OLAP ids are found by selecting the combo item whose text exactly
            ' matches the object's display value, then reading SelectedValue.
            ComboBox33.SelectedIndex = ComboBox33.FindStringExact(my钻取SQL信息.来源CUBE)
            strsql = String.Format("update t_drill set fcubeid='{0}' where fid={1}", ComboBox33.SelectedValue, drillid)
            errcode = executeSQLbyTran1(strsql, conndw)
            If errcode = "" Then
            Else
                TipMsg(errcode, pub.Tips.错误)
                Exit Sub
            End If

            ComboBox34.SelectedIndex = ComboBox34.FindStringExact(my钻取SQL信息.来源OLAP)
            strsql = String.Format("update t_drill set folapid='{0}' where fid={1}", ComboBox34.SelectedValue, drillid)
            errcode = executeSQLbyTran1(strsql, conndw)
            If errcode = "" Then
                PropertyGrid25.Refresh()
            Else
                TipMsg(errcode, pub.Tips.错误)
                Exit Sub
            End If
        End If
    End Sub

    Private Sub PropertyGrid25_SelectedGridItemChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SelectedGridItemChangedEventArgs) Handles PropertyGrid25.SelectedGridItemChanged
        ' The combos are first re-synced to the object's cube and OLAP texts. The column or sort
        ' panel is then shown for the selected row, with its box loaded from the object.
        ComboBox34.SelectedIndex = ComboBox34.FindStringExact(my钻取SQL信息.来源OLAP)
        ComboBox33.SelectedIndex = ComboBox33.FindStringExact(my钻取SQL信息.来源CUBE)
        If PropertyGrid25.SelectedGridItem.Label = "列字段" Then
            Panel_SQLColumn.Visible = True
            RichTextBox6.Text = my钻取SQL信息.列字段
            Panel_SQLSort.Visible = False
        ElseIf PropertyGrid25.SelectedGridItem.Label = "排序字段" Then
            Panel_SQLSort.Visible = True
            RichTextBox8.Text = my钻取SQL信息.排序字段
            Panel_SQLColumn.Visible = False
        Else
            Panel_SQLColumn.Visible = False
            Panel_SQLSort.Visible = False
        End If
        ' Box text is copied back into the object only when it differs from the last synced copy.
        ' For example, after editing RichTextBox6 and then selecting some other row, the box is
        ' not reloaded, so the edited columns go into 列字段 and SQLColumnText.
        If SQLColumnText <> RichTextBox6.Text Then
            my钻取SQL信息.列字段 = RichTextBox6.Text
            SQLColumnText = RichTextBox6.Text
        End If
        If SQLSortText <> RichTextBox8.Text Then
            my钻取SQL信息.排序字段 = RichTextBox8.Text
            SQLSortText = RichTextBox8.Text
        End If
        PropertyGrid25.Refresh()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' LeftClick gets the cursor position in screen coordinates.
        LeftClick(Cursor.Position.X, Cursor.Position.Y)
    End Sub

    Private Sub ListView16_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub RichTextBox6_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles RichTextBox6.DragEnter, RichTextBox8.DragEnter
        ' Both field boxes accept any offered drag effect. Only RichTextBox6's drop is handled
        ' here, through droptext.
        e.Effect = e.AllowedEffect
    End Sub

    Private Sub RichTextBox6_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles RichTextBox6.DragDrop
        droptext(RichTextBox6, e)
    End Sub

    ''' <summary>
    ''' A field box's own drop (EnableAutoDragDrop, which Mono's RichTextBox lacks): the dragged text
    ''' goes in at the character under the drop point.
    ''' </summary>
    Private Sub droptext(ByVal box As RichTextBox, ByVal e As System.Windows.Forms.DragEventArgs)
        ' The drop point arrives in screen coordinates and is converted to client coordinates. It
        ' becomes a zero-length selection, so assigning SelectedText inserts the text there
        ' instead of replacing anything.
        box.Select(box.GetCharIndexFromPosition(box.PointToClient(New Point(e.X, e.Y))), 0)
        box.SelectedText = e.Data.GetData(DataFormats.Text)
    End Sub

    Private Sub RichTextBox6_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBox6.LostFocus
        RTB6()
    End Sub

    Private Sub RTB6()
        ' When both field boxes are blank, tableused is emptied, so the next ListView16 drag-leave
        ' rebuilds the table list from nothing. The column text is always copied into the object.
        If Me.RichTextBox6.Text.Trim = "" And Me.RichTextBox8.Text.Trim = "" Then tableused = ""
        my钻取SQL信息.列字段 = RichTextBox6.Text
    End Sub

    Private Sub RichTextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBox6.TextChanged
    End Sub

    Private Sub RichTextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBox1.TextChanged
    End Sub

    Private Sub ListView16_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView16.DragLeave
        ' Builds tableused as a comma-terminated list of quoted, lowercase table prefixes. For
        ' example, "Orders.Amount,Customer.Name" adds "'orders','customer',".
        If Me.RichTextBox6.Text.Trim <> "" Then
            Dim columlist() As String = Me.RichTextBox6.Text.Trim(",").Split(",")
            '解析列字段，获得所有需要用到的表
            For k As Integer = 0 To columlist.Length - 1
                Dim onecolumnfield() As String = columlist(k).Split(".")
                ' The quotes make the lookup match whole names, so 'order' is not found inside
                ' 'orders'.
                If tableused.IndexOf("'" & onecolumnfield(0).ToLower & "'") < 0 Then
                    tableused = tableused + "'" & onecolumnfield(0).ToLower & "',"
                End If
            Next
        End If
        If Me.RichTextBox8.Text.Trim <> "" Then
            Dim columlist() As String = Me.RichTextBox8.Text.Trim(",").Split(",")
            '解析排序字段，获得所有需要用到的表
            For k As Integer = 0 To columlist.Length - 1
                Dim onecolumnfield() As String = columlist(k).Split(".")
                If tableused.IndexOf("'" & onecolumnfield(0).ToLower & "'") < 0 Then
                    tableused = tableused + "'" & onecolumnfield(0).ToLower & "',"
                End If
            Next
        End If
        Dim samesourcetable() As String
        Dim onetable As String
        Dim i As Integer
        Dim relationtablelist As String
        Dim targettableid As Integer
        ' The data-source view id comes from the cube selected in ComboBox33 and limits the
        ' relation lookups below.
        strsql = "select fdsvid from t_cube where fid=" & ComboBox33.SelectedValue
        dsvid = getsqlvalue(strsql, conndw, "integer")
        ' The trailing comma in tableused leaves a final empty element, which the non-empty test
        ' in the loop skips.
        samesourcetable = tableused.Split(",")
        ' With no table selected in ListView18 there is none to relate to, and hasrelate stays.
        If Me.ListView18.SelectedItems.Count = 0 Then Exit Sub
        onetable = Me.ListView18.SelectedItems(0).Text
        Dim j As Integer = 0
        For i = 0 To samesourcetable.Length - 1
            ' Entries are still quoted and are compared without quotes to the ListView18 table, so
            ' the selected table itself is never examined.
            If samesourcetable(i) <> "" And samesourcetable(i).Replace("'", "") <> onetable.Trim Then
                ' The entry goes into the SQL with its own quotes, so b.fname is compared to it as
                ' a string literal.
                strsql = "select a.fsourcetableid as ftableid from t_dsvtablerelation a join t_tables b on a.fsourcetableid=b.fid where a.fdsvid=" & dsvid & " and b.fname =" & samesourcetable(i)
                targettableid = getsqlvalue(strsql, conndw, "integer")
                relationtablelist = hasrelation(targettableid, onetable)
                If relationtablelist <> "" Then
                    Dim onerelationtable() As String = relationtablelist.Trim(",").Split(",")
                    For m As Integer = 0 To onerelationtable.Length - 1
                        Dim tablename() As String = onerelationtable(m).Split(".")
                        ' The names taken from hasrelation's result (text before the first dot)
                        ' are appended without quotes, unlike the other entries in tableused.
                        If tableused.IndexOf(tablename(0).ToLower) < 0 Then tableused = tableused + tablename(0).ToLower + ","
                    Next
                    hasrelate = True
                Else
                    ' When no relation is found from the used table, the reverse direction is
                    ' tried from the ListView18 table. onetable now holds this used table, so
                    ' later loop passes compare against it instead of the selection.
                    onetable = samesourcetable(i).Replace("'", "")
                    strsql = "select a.fsourcetableid as ftableid from t_dsvtablerelation a join t_tables b on a.fsourcetableid=b.fid where a.fdsvid=" & dsvid & " and b.fname ='" & Replace(Me.ListView18.SelectedItems(0).Text, "'", "''") & "'"
                    targettableid = getsqlvalue(strsql, conndw, "integer")
                    relationtablelist = hasrelation(targettableid, samesourcetable(i).Replace("'", ""))
                    If relationtablelist <> "" Then
                        ' A relation in the reverse direction also adds the ListView18 table to
                        ' tableused, quoted and lowercased.
                        If tableused.IndexOf("'" & ListView18.SelectedItems(0).Text.ToLower & "'") < 0 Then tableused = tableused + "'" & ListView18.SelectedItems(0).Text.ToLower & "',"
                        Dim onerelationtable() As String = relationtablelist.Trim(",").Split(",")
                        For m As Integer = 0 To onerelationtable.Length - 1
                            Dim tablename() As String = onerelationtable(m).Split(".")
                            If tableused.IndexOf(tablename(0).ToLower) < 0 Then tableused = tableused + tablename(0).ToLower + ","
                        Next
                        hasrelate = True
                    End If
                End If
                ' j counts the tables actually examined. hasrelate is not cleared on entry, so a
                ' True left from an earlier call ends the loop after the first examined table.
                j = j + 1
                If hasrelate = True Then Exit For
            End If
        Next
        ' When no table other than the selected one was examined, the selection counts as related.
        If j = 0 Then hasrelate = True
    End Sub

End Class
