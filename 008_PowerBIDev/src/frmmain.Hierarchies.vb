' Lets the user edit dimension hierarchies and data source views on this form, mostly by dragging
' items between ListViews. Attributes dragged from ListView2 onto ListView3 become ordered rows in
' t_dimhierlevel under the hierarchy picked in ComboBox24, and ListView3's context menu deletes,
' reorders or drops them through SQL sent to conndw. Each drop handler finds the drag source
' through the shared Sourcelistview field, which a MouseDown handler sets just before DoDragDrop
' and clears once it returns. setupdsv loads a data source view and fills ListView4 with its
' tables, and dropping one of those on ListView6 lists that table's fields there.
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports system.Data.OleDb
Imports ADODB

Imports Microsoft.AnalysisServices.AdomdClient

Partial Public Class frmmain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Form-level Graphics passed to drawline when a table relation exists; the locals named g in
    ''' setupdsv and ListView6_DragDrop shadow it only inside their own blocks.
    ''' </summary>
    Dim g As Drawing.Graphics
    ''' <summary>
    ''' Copies of sourcetablename and sourcetableid, taken on every mouse press in ListView6,
    ''' whatever the button.
    ''' </summary>
    Dim calctablename As String
    Dim calctableid As Integer


    ''' <summary>
    ''' Creates a hierarchy row with a fixed placeholder name under dimid, then adds each selected
    ''' ListView2 attribute as a level of it in selection order.
    ''' </summary>
    Private Sub menu添加到新层次_click(ByVal sender As Object, ByVal e As System.EventArgs)
        If ListView2.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        strsql = "insert into t_dimhier(fname,fname_e,fdesc,fdimid)  values('新层次结构','new hier','新层次结构'," & dimid & ")"
        errcode = executeSQLbyTran1(strsql, conndw)
        If errcode <> "" Then
            TipMsg(errcode, Tips.错误)
            Exit Sub
        End If



        ' The new fid is read back as the highest fid with the fixed name and dimid, and the level
        ' inserts below attach to the row this returns.
        strsql = "select max(fid) from t_dimhier where fname='新层次结构' and fdimid=" & dimid
        dimhierid = getsqlvalue(strsql, conndw, "integer")


        ' The hierarchy list is reloaded so the new row can be found and selected by fid.
        strsql = "select fid,fname from t_dimhier where fdimid=" & dimid
        initcombobox1(strsql, "fname", "fid", ComboBox24)
        ' The new row is selected by its fid, because ComboBox24_SelectedIndexChanged sets
        ' dimhierid from the selected row.
        For i As Integer = 0 To ComboBox24.Items.Count - 1
            If CType(ComboBox24.Items(i), DataRowView)("fid") = dimhierid Then
                ComboBox24.SelectedIndex = i
                Exit For
            End If
        Next


        ' Orders are read per item, so several selected items get consecutive orders: with levels
        ' 1..2 already present, three items get 3, 4 and 5.
        Dim myenum As IEnumerator = Me.ListView2.SelectedItems.GetEnumerator()
        Do While myenum.MoveNext()


            Dim fname As String
            Dim norder, fsourceattrid As Integer


            Dim myitem As ListViewItem = myenum.Current
            ' Doubling apostrophes keeps the name valid inside the quoted SQL literal, for example
            ' a'b becomes a''b.
            fname = myitem.Text.Replace("'", "''")

            ' The next order is the current maximum plus one, or 1 when the hierarchy has no
            ' levels yet because isnull turns the empty max into 0.
            strsql = "select isnull(max(forder),0)+1 from t_dimhierlevel where fhierid=" & dimhierid
            norder = getsqlvalue(strsql, conndw, "integer")
            ' The second subitem holds the attribute id, and the String is converted implicitly to
            ' Integer.
            fsourceattrid = myitem.SubItems.Item(1).Text


            strsql = "insert into t_dimhierlevel(fhierid,fname,fname_e,fdesc,fsourceattrid,forder)"
            strsql = strsql & " values(" & dimhierid & ",'" & fname & "','" & fname & "','" & fname & "'," & fsourceattrid & "," & norder & ")"
            errcode = executeSQLbyTran1(strsql, conndw)
            ' Stops at the first failing insert; levels already inserted stay and ListView3 is not
            ' reloaded.
            If errcode <> "" Then
                TipMsg(errcode, Tips.错误)
                Exit Sub
            End If

        Loop

        ' ListView3 is rebuilt from the database in forder order, so it shows the levels as stored
        ' rather than as dropped.
        strsql = "select fid,fname,fdesc from t_dimhierlevel where fhierid=" & dimhierid & " order by forder"
        initlistview(strsql, ComboBox24.Text, ListView3)

        PropertyGrid12.Enabled = False

    End Sub


    ''' <summary>
    ''' Appends each selected ListView2 attribute as a level of the hierarchy now selected in
    ''' ComboBox24, with the same order rule as for a new hierarchy.
    ''' </summary>
    Private Sub menu添加到层次_click(ByVal sender As Object, ByVal e As System.EventArgs)
        If ListView2.SelectedItems.Count = 0 Then
            Exit Sub
        End If


        Dim myenum As IEnumerator = Me.ListView2.SelectedItems.GetEnumerator()
        Do While myenum.MoveNext()


            Dim fname As String
            Dim norder, fsourceattrid As Integer


            Dim myitem As ListViewItem = myenum.Current
            fname = myitem.Text.Replace("'", "''")
            ' The shared dimhierid is refreshed from the combo on each pass, so the reload after
            ' the loop uses the same hierarchy.
            dimhierid = ComboBox24.SelectedValue

            strsql = "select isnull(max(forder),0)+1 from t_dimhierlevel where fhierid=" & dimhierid
            norder = getsqlvalue(strsql, conndw, "integer")
            fsourceattrid = myitem.SubItems.Item(1).Text


            strsql = "insert into t_dimhierlevel(fhierid,fname,fname_e,fdesc,fsourceattrid,forder)"
            strsql = strsql & " values(" & dimhierid & ",'" & fname & "','" & fname & "','" & fname & "'," & fsourceattrid & "," & norder & ")"

            errcode = executeSQLbyTran1(strsql, conndw)
            If errcode <> "" Then
                TipMsg(errcode, Tips.错误)
                Exit Sub
            End If

        Loop

        strsql = "select fid,fname,fdesc from t_dimhierlevel where fhierid=" & dimhierid & " order by forder"
        initlistview(strsql, ComboBox24.Text, ListView3)

        PropertyGrid12.Enabled = False

    End Sub

    ''' <summary>
    ''' The menu is enabled only while a level is selected in ListView3, so deleting the whole
    ''' hierarchy also needs a selected level.
    ''' </summary>
    Private Sub CMenu层次级别_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMenu层次级别.Opening
        If ListView3.SelectedItems.Count = 0 Then
            CMenu层次级别.Enabled = False
            Exit Sub
        End If
        CMenu层次级别.Enabled = True
        ' The items are rebuilt on every opening, and clearing first keeps handlers and entries
        ' from piling up.
        CMenu层次级别.Items.Clear()


        Dim smMenu As New ToolStripMenuItem

        smMenu.Text = "删除层次级别"
        AddHandler smMenu.Click, AddressOf menu删除层次级别_click
        CMenu层次级别.Items.Add(smMenu)

        smMenu = New ToolStripMenuItem
        smMenu.Text = "上移"
        AddHandler smMenu.Click, AddressOf menu上移层次级别_click
        CMenu层次级别.Items.Add(smMenu)

        smMenu = New ToolStripMenuItem
        smMenu.Text = "下移"
        AddHandler smMenu.Click, AddressOf menu下移层次级别_click
        CMenu层次级别.Items.Add(smMenu)


        smMenu = New ToolStripMenuItem
        smMenu.Text = "删除当前层次结构"
        AddHandler smMenu.Click, AddressOf menu删除层次结构_click
        CMenu层次级别.Items.Add(smMenu)


    End Sub

    ''' <summary>
    ''' Removes the levels of dimhierid and then the hierarchy itself, passing both statements,
    ''' joined by Chr(2), in one call to executeSQLbyTran1.
    ''' </summary>
    Private Sub menu删除层次结构_click(ByVal sender As Object, ByVal e As System.EventArgs)
        strsql = " delete from t_dimhierlevel where fhierid=" & dimhierid
        strsql = strsql & Chr(2)
        strsql = strsql & " delete from t_dimhier where fid=" & dimhierid

        errcode = executeSQLbyTran1(strsql, conndw)
        If errcode <> "" Then
            TipMsg(errcode, Tips.错误)
            Exit Sub
        End If

        ' dimhierid is reset before the reload; selecting the first remaining hierarchy sets it
        ' again through the combo's selection handler.
        dimhierid = 0
        strsql = "select fid,fname from t_dimhier where fdimid=" & dimid
        initcombobox1(strsql, "fname", "fid", ComboBox24)
        If ComboBox24.Items.Count > 0 Then
            ComboBox24.SelectedIndex = 0
        Else
            ListView3.Items.Clear()
        End If


    End Sub

    ''' <summary>
    ''' Moves the selected level one place down by swapping its forder with that of the level below
    ''' it in ListView3.
    ''' </summary>
    Private Sub menu下移层次级别_click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim item As ListViewItem
        ' Indexes and orders are Short, so these values must stay within -32768..32767. Level ids
        ' are Integer.
        Dim index As Short
        ' Holds the neighbour's list index at first, then is reused for the neighbour's level fid.
        Dim nextindex As Integer
        Dim norder, nextorder As Short
        Dim levelid As Integer


        item = ListView3.SelectedItems.Item(0)
        index = ListView3.Items.IndexOf(item)

        ' The last item cannot move down; the same test on 0 guards moving up.
        If index = ListView3.Items.Count - 1 Then
            TipMsg("已经到最底端！", Tips.提示)
            Exit Sub
        End If

        nextindex = index + 1

        ' The level's fid comes from the item's second subitem, and its order is read from the
        ' database rather than taken from its list position.
        levelid = item.SubItems.Item(1).Text
        strsql = "select forder from t_dimhierlevel where fid=" & levelid
        norder = getsqlvalue(strsql, conndw, "integer")


        item = ListView3.Items.Item(nextindex)
        nextindex = item.SubItems.Item(1).Text
        strsql = "select forder from t_dimhierlevel where fid=" & nextindex
        nextorder = getsqlvalue(strsql, conndw, "integer")

        ' Swapping the two stored orders, for example 2 and 3, makes the selected level 3 and its
        ' neighbour 2 after the reload.
        strsql = " update t_dimhierlevel set forder=" & nextorder & " where fid=" & levelid
        strsql = strsql & Chr(2)
        strsql = strsql & " update t_dimhierlevel set forder=" & norder & " where fid=" & nextindex

        ' On error the message is shown and the list is still reloaded from the database.
        errcode = executeSQLbyTran1(strsql, conndw)
        If errcode <> "" Then
            TipMsg(errcode, Tips.错误)
        End If

        strsql = "select fid,fname,fdesc from t_dimhierlevel where fhierid=" & ComboBox24.SelectedValue & " order by forder"

        PropertyGrid12.Enabled = False
        initlistview(strsql, ComboBox24.Text, ListView3)
    End Sub


    ''' <summary>
    ''' Mirror of the move-down handler: swaps the selected level's forder with that of the level
    ''' above it.
    ''' </summary>
    Private Sub menu上移层次级别_click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim item As ListViewItem
        Dim index As Short
        Dim nextindex As Integer
        Dim norder, nextorder As Short
        Dim levelid As Integer


        item = ListView3.SelectedItems.Item(0)
        index = ListView3.Items.IndexOf(item)

        If index = 0 Then
            TipMsg("已经到最顶端！", Tips.提示)
            Exit Sub
        End If
        nextindex = index - 1

        levelid = item.SubItems.Item(1).Text
        strsql = "select forder from t_dimhierlevel where fid=" & levelid
        norder = getsqlvalue(strsql, conndw, "integer")


        item = ListView3.Items.Item(nextindex)
        nextindex = item.SubItems.Item(1).Text
        strsql = "select forder from t_dimhierlevel where fid=" & nextindex
        nextorder = getsqlvalue(strsql, conndw, "integer")

        strsql = " update t_dimhierlevel set forder=" & nextorder & " where fid=" & levelid
        strsql = strsql & Chr(2)
        strsql = strsql & " update t_dimhierlevel set forder=" & norder & " where fid=" & nextindex

        errcode = executeSQLbyTran1(strsql, conndw)
        If errcode <> "" Then
            TipMsg(errcode, Tips.错误)
        End If

        strsql = "select fid,fname,fdesc from t_dimhierlevel where fhierid=" & ComboBox24.SelectedValue & " order by forder"

        initlistview(strsql, ComboBox24.Text, ListView3)
        PropertyGrid12.Enabled = False
    End Sub


    ''' <summary>
    ''' Deletes the level identified by dimhierlevelid and closes the gap in the orders of the
    ''' levels after it.
    ''' </summary>
    Private Sub menu删除层次级别_click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The order is read before the delete, because afterward the row is gone.
        strsql = "select forder from t_dimhierlevel where fid=" & dimhierlevelid
        Dim norder As Integer = getsqlvalue(strsql, conndw, "integer")

        strsql = " delete from t_dimhierlevel where fid=" & dimhierlevelid
        strsql = strsql & Chr(2)
        ' Levels after the deleted one shift up by one: deleting order 2 from orders 1..4 turns 3
        ' and 4 into 2 and 3.
        strsql = strsql & " update t_dimhierlevel set forder=forder-1 where fhierid=" & ComboBox24.SelectedValue & " and forder>" & norder

        errcode = executeSQLbyTran1(strsql, conndw)
        If errcode <> "" Then
            TipMsg(errcode, Tips.错误)
            Exit Sub
        End If

        ' Cleared because the level it identified no longer exists.
        dimhierlevelid = 0
        strsql = "select fid,fname,fdesc from t_dimhierlevel where fhierid=" & ComboBox24.SelectedValue & " order by forder"
        initlistview(strsql, ComboBox24.Text, ListView3)

        PropertyGrid12.Enabled = False
    End Sub


    ''' <summary>
    ''' Opens the hierarchy information tab blank; dimhierid set to 0 marks that no existing
    ''' hierarchy is being edited.
    ''' </summary>
    Private Sub menu新增层次结构_click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Setting Parent re-adds the tab page to TabControl4 so it can be selected.
        TabPage9.Parent = TabControl4
        TabControl4.SelectedTab = TabPage9
        allowedit = True

        dimhierid = 0
        my层次结构信息.层次名称 = ""
        my层次结构信息.英文名称 = ""
        my层次结构信息.说明 = ""
        PropertyGrid11.Refresh()
    End Sub


    ''' <summary>
    ''' Left-button press starts a drag of all selected ListView1 columns; right-button presses are
    ''' ignored here.
    ''' </summary>
    Private Sub ListView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then

        Else
            If ListView1.SelectedItems.Count = 0 Then
                Exit Sub
            End If
            Sourcelistview = ListView1

            Dim sourcecolumns As String
            sourcecolumns = ""

            Dim myenum1 As IEnumerator = Me.ListView1.SelectedItems.GetEnumerator()
            '用While循环语句利用IEnumerator物件得到所有的所选项
            While (myenum1.MoveNext())
                Dim myitem As ListViewItem = myenum1.Current
                ' Each column is qualified with the current tablename.
                sourcecolumns = sourcecolumns & tablename & "." & myitem.Text & ","
            End While
            ' Trim drops the trailing comma, so columns a and b of table t become t.a,t.b.
            sourcecolumns = sourcecolumns.Trim(",")

            ' DoDragDrop blocks until the drop ends, so the target handler still sees
            ' Sourcelistview set; it is cleared afterward.
            ListView1.DoDragDrop(sourcecolumns, DragDropEffects.Move)

            Sourcelistview = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Acts only when the drag source's first column header contains 来源表[, the header ListView6
    ''' gets when a table is dropped on it, and then adds the dropped columns as attributes.
    ''' </summary>
    Private Sub ListView2_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListView2.DragDrop
        If Sourcelistview Is Nothing OrElse Sourcelistview.Columns.Item(0).Text.IndexOf("来源表[") < 0 Then
        Else
            menu添加到属性_click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Accepts whatever effect the source allows, so drops are filtered in the DragDrop handler
    ''' rather than here.
    ''' </summary>
    Private Sub ListView2_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListView2.DragEnter
        e.Effect = e.AllowedEffect

    End Sub

    ''' <summary>
    ''' Starts a drag of the first selected attribute's text; ListView3's drop handler acts on the
    ''' ListView2 selection, not on this text.
    ''' </summary>
    Private Sub ListView2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView2.MouseDown
        Dim sourcecolumns As String
        If e.Button = Windows.Forms.MouseButtons.Right Then

        Else
            If ListView2.SelectedItems.Count = 0 Then
                Exit Sub
            End If
            Sourcelistview = ListView2


            sourcecolumns = ListView2.SelectedItems(0).Text

            ListView2.DoDragDrop(sourcecolumns, DragDropEffects.Move)
            Sourcelistview = Nothing
        End If
    End Sub
    Private Sub TextBox40_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        e.Effect = e.AllowedEffect
    End Sub

    Private Sub ListView3_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListView3.DragEnter
        e.Effect = e.AllowedEffect
    End Sub


    ''' <summary>
    ''' Accepts only drags whose source's first column header is 维度属性; other drops are ignored.
    ''' </summary>
    Private Sub ListView3_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListView3.DragDrop

        If Sourcelistview IsNot Nothing AndAlso Sourcelistview.Columns.Item(0).Text = "维度属性" Then
        Else
            Exit Sub
        End If

        ' With no hierarchy shown in the combo, a new hierarchy is created for the dropped
        ' attributes; otherwise they go to the selected one.
        If ComboBox24.Text = "" Then
            menu添加到新层次_click(Nothing, Nothing)
        Else
            menu添加到层次_click(Nothing, Nothing)
        End If

    End Sub


    ''' <summary>
    ''' Resets the data source view page, then loads the view dsvid with its tables and its
    ''' connection; when no such row exists, the table and field lists are disabled.
    ''' </summary>
    Private Sub setupdsv()
        Dim conn As New ADODB.Connection
        conn.Open(conndw)

        SelectTabPages(Me.TabPage数据源视图设计)

        RichTextBox4.Text = ""
        my数据源视图信息.数据源视图名称 = ""
        my数据源视图信息.数据源说明 = ""


        Panel_DBView.Visible = False

        Dim g As Drawing.Graphics = Panel3.CreateGraphics()
        g.Clear(Color.White)
        g.Dispose()

        ListView4.Items.Clear()
        ListView6.Items.Clear()
        ListView7.Items.Clear()

        sourcetableid = 0
        desttableid = 0


        ' With an olapid set, only the connections used by that OLAP's data sources are offered;
        ' otherwise every connection is listed.
        If olapid <> 0 Then
            strsql = "select b.fid,b.fname from t_datasource a join t_connstr b on a.fconnid=b.fid where a.folapid=" & olapid
        Else
            strsql = "select fid,fname from t_connstr"
        End If

        initcombobox1(strsql, "fname", "fid", ComboBox30)
        GlobalClass._数据源视图设计_来源视图 = ProPertGridComboBoxValue2(strsql, connectionString)


        strsql = "select * from t_datasourceview where fid=" & dsvid

        Dim myrs As ADODB.Recordset = conn.Execute(strsql)
        ' Filled only when the dsvid row exists; otherwise the view fields stay blank from the
        ' reset above.
        If Not myrs.EOF Then
            my数据源视图信息.数据源视图名称 = myrs.Fields("fname").Value
            my数据源视图信息.数据源说明 = myrs.Fields("fdesc").Value


            dsvid = myrs.Fields("fid").Value
            ' When showname is False the fname and fdesc columns are swapped in the query, so
            ' descriptions are shown and sorted in the name column.
            If showname Then
                strsql = "select b.fid,b.fname,b.fdesc,b.fclass from t_dsvtable a join t_tables b on a.ftableid=b.fid where a.fdsvid=" & dsvid & " order by b.fname"
            Else
                strsql = "select b.fid,b.fdesc as fname,b.fname as fdesc,b.fclass from t_dsvtable a join t_tables b on a.ftableid=b.fid where a.fdsvid=" & dsvid & " order by b.fdesc"
            End If
            initlistview(strsql, "数据源视图表", ListView4)

            Dim myindex As Integer
            ' Each entry is selected in turn until its value matches the view's fconnid, which
            ' leaves the matching connection selected; with no match the last entry stays
            ' selected.
            For myindex = 0 To ComboBox30.Items.Count - 1
                ComboBox30.SelectedIndex = myindex
                If ComboBox30.SelectedValue = myrs.Fields("fconnid").Value Then
                    my数据源视图信息.来源视图 = ComboBox30.Text
                    Exit For
                End If
            Next

            ListView4.Enabled = True
            ListView5.Enabled = True
            ListView6.Enabled = True
            ListView7.Enabled = True
        Else
            ListView4.Enabled = False
            ListView5.Enabled = False
            ListView6.Enabled = False
            ListView7.Enabled = False
        End If

        myrs.Close()
        conn.Close()

        PropertyGrid7.SelectedObject = my数据源视图信息
        PropertyGrid8.SelectedObject = my命名计算信息
        PropertyGrid8.Enabled = False


    End Sub
    ''' <summary>
    ''' Accepts only drags whose source header is 数据源视图表 (ListView4's header set in setupdsv) and
    ''' lists the fields of the table selected in ListView4.
    ''' </summary>
    Private Sub ListView6_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListView6.DragDrop
        If Sourcelistview IsNot Nothing AndAlso Sourcelistview.Columns.Item(0).Text = "数据源视图表" Then
        Else
            Exit Sub
        End If

        ' The table id is taken from the second subitem and the name from the item text.
        sourcetableid = ListView4.SelectedItems(0).SubItems.Item(1).Text
        sourcetablename = ListView4.SelectedItems(0).SubItems.Item(0).Text

        If showname Then
            ' Fields with fdsvid 0 or equal to the current view's id are listed, grouped by ftype.
            strsql = "select fid,fname,fdesc,ftype from v_fieldcalc where ftableid=" & sourcetableid & " and (fdsvid=0 or fdsvid=" & dsvid & ") order by ftype,fname"
        Else
            strsql = "select fid,fdesc as fname,fname as fdesc,ftype from v_fieldcalc where ftableid=" & sourcetableid & " and (fdsvid=0 or fdsvid=" & dsvid & ") order by ftype,fdesc"
        End If

        initlistview(strsql, "来源表[" & sourcetablename & "]", ListView6)

        ' If a relation from this source table to desttableid exists in this view it is drawn;
        ' otherwise the panel is cleared and the relation text emptied.
        strsql = "select * from t_dsvtablerelation  where fsourcetableid=" & sourcetableid & " and fdesttableid=" & desttableid & " and fdsvid=" & dsvid
        If hasrecord(strsql, conndw, 1) = 1 Then
            drawline(100, g)
        Else
            Dim g As Drawing.Graphics = Panel3.CreateGraphics()
            g.Clear(Color.White)
            g.Dispose()
            RichTextBox4.Text = ""
        End If

    End Sub

    Private Sub ListView6_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListView6.DragEnter
        e.Effect = e.AllowedEffect

    End Sub

    ''' <summary>
    ''' Left-button drag passes the field's stored fname, looked up by fid and ftype from the second
    ''' and third subitems, so the dragged text is the real name even when descriptions are shown.
    ''' </summary>
    Private Sub ListView6_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView6.MouseDown
        calctablename = sourcetablename
        calctableid = sourcetableid

        If e.Button = Windows.Forms.MouseButtons.Right Then

        Else
            If ListView6.SelectedItems.Count = 0 Then
                Exit Sub
            End If
            Sourcelistview = ListView6

            strsql = "select fname from v_fieldcalc where fid=" & ListView6.SelectedItems(0).SubItems.Item(1).Text & " and ftype=" & ListView6.SelectedItems(0).SubItems.Item(2).Text


            Dim sourcecolumn As String
            sourcecolumn = getsqlvalue(strsql, conndw, "string")

            ListView6.DoDragDrop(sourcecolumn, DragDropEffects.Move)
            Sourcelistview = Nothing
        End If
    End Sub


    ''' <summary>
    ''' Only tables dragged from a list headed 所有表 are added to the view.
    ''' </summary>
    Private Sub ListView4_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListView4.DragDrop
        If Sourcelistview Is Nothing OrElse Sourcelistview.Columns.Item(0).Text <> "所有表" Then
            Exit Sub
        End If

        menu添加到视图_click(Nothing, Nothing)
    End Sub

    Private Sub ListView4_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListView4.DragEnter
        e.Effect = e.AllowedEffect
    End Sub

    ''' <summary>
    ''' Drags the selected table's display text; ListView6's drop handler reads the ListView4
    ''' selection instead of this text.
    ''' </summary>
    Private Sub ListView4_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView4.MouseDown
        Dim sourcetable As String
        If e.Button = Windows.Forms.MouseButtons.Right Then


        Else
            If ListView4.SelectedItems.Count = 0 Then
                Exit Sub
            End If
            Sourcelistview = ListView4

            sourcetable = ListView4.SelectedItems(0).Text

            ListView4.DoDragDrop(sourcetable, DragDropEffects.Move)
            Sourcelistview = Nothing

        End If
    End Sub


End Class
