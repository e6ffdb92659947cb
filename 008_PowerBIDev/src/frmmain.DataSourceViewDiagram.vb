' Manages the data source view designer on frmmain. Tables chosen in ListView5 are added to the
' current view (dsvid) and listed in ListView4. Dragging a view table onto ListView7 makes it the
' destination table, and drawline then shows its relation to the source table as a line on Panel3
' and as join text in RichTextBox4. Dragging a field from the source list ListView6 onto a
' ListView7 field starts a new connection. The shared fields Sourcelistview (set only while a drag
' runs), Sourcelistview1 (the list the named-calculation menus act on), isdrag and the source and
' destination table ids and names tie these handlers together; context menus edit named
' calculations and the OLAP database properties.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports AxMSComctlLib
Imports System.Drawing.Drawing2D

Partial Public Class frmmain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Id of the named calculation shown in PropertyGrid8: modicalc sets it from subitem 1 of the
    ''' selected row, and menu增加命名计算_click resets it to 0.
    ''' </summary>
    Dim dsvtablecalcid As Integer


    ''' <summary>
    ''' Handles two kinds of drop. A table from the view table list becomes the destination table,
    ''' and ListView7 and the relation display are reloaded. A field from the source table list is
    ''' joined to the ListView7 field that DragOver selected under the pointer.
    ''' </summary>
    Private Sub ListView7_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListView7.DragDrop
        Dim ge As Graphics
        ' The header text tells which list the drag came from. Sourcelistview is set in the source
        ' list's MouseDown before DoDragDrop, which returns only after the drop, so it is still
        ' set here. A drag from another program leaves it Nothing.
        If Sourcelistview Is Nothing Then Exit Sub
        ' menu添加到视图_click gives ListView4 this header through initlistview, so this branch runs
        ' only for drags from that list.
        If Sourcelistview.Columns(0).Text = "数据源视图表" Then
            desttableid = CInt(ListView4.SelectedItems.Item(0).SubItems(1).Text)
            desttablename = ListView4.SelectedItems.Item(0).SubItems(0).Text
            ' When showname is off, the aliases swap fname and fdesc, so the column order stays
            ' the same and later code can read the same subitem positions.
            If showname Then
                ' Takes the rows with fdsvid=0 plus those tied to the current view, grouped by
                ' ftype.
                strsql = "select fid,fname,fdesc,ftype from v_fieldcalc where ftableid=" & desttableid & " and (fdsvid=0 or fdsvid=" & dsvid & ") order by ftype,fname"
            Else
                strsql = "select fid,fdesc as fname,fname as fdesc,ftype from v_fieldcalc where ftableid=" & desttableid & " and (fdsvid=0 or fdsvid=" & dsvid & ") order by ftype,fdesc"
            End If


            ' The "目的表[...]" header is what men删除命名计算_click tests to tell ListView7 apart from
            ' ListView6.
            Call method.initlistview(strsql, "目的表[" & desttablename & "]", ListView7)
            ' Any relation row between the current source and destination tables in this view
            ' means there is a link to draw; with none, the panel and join text are cleared.
            strsql = "select * from t_dsvtablerelation  where fsourcetableid=" & sourcetableid & " and fdesttableid=" & desttableid & " and fdsvid=" & dsvid
            If sqlexec.hasrecord(strsql, conndw, 1) = 1 Then
                ' y=100 is the height that the 95 to 105 band in Panel3_MouseDoubleClick tests
                ' for.
                Call drawline(100, g)
            Else
                RichTextBox4.Text = ""
                ge = Panel3.CreateGraphics()
                ge.Clear(Color.White)
                ge.Dispose()

            End If
        End If
        '3数据源层
        If Sourcelistview.Columns(0).Text.IndexOf("来源表[") >= 0 Then

            ' Column 0 holds the description when showname is off, so the real fname is read back
            ' by id (subitem 1) and type (subitem 2).
            strsql = "select fname from v_fieldcalc where fid=" & ListView6.SelectedItems.Item(0).SubItems(1).Text & " and ftype=" & ListView6.SelectedItems.Item(0).SubItems(2).Text
            sourcefieldname = sqlexec.getsqlvalue(strsql, conndw, "string")

            ' The target field is whichever ListView7 row DragOver last selected under the
            ' pointer.
            strsql = "select fname from v_fieldcalc where fid=" & ListView7.SelectedItems.Item(0).SubItems(1).Text & " and ftype=" & ListView7.SelectedItems.Item(0).SubItems(2).Text

            destfieldname = sqlexec.getsqlvalue(strsql, conndw, "string")

            ' Called with Nothing arguments; it runs after sourcefieldname and destfieldname have
            ' been filled above.
            Call menu新增连接_click(Nothing, Nothing)
        End If
    End Sub


    ''' <summary>
    ''' Accepting whatever effect the source offers lets both table drags and field drags drop here.
    ''' </summary>
    Private Sub ListView7_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListView7.DragEnter
        e.Effect = e.AllowedEffect
    End Sub

    ''' <summary>
    ''' Draws a horizontal blue line across Panel3 at height y and fills RichTextBox4 with the join
    ''' condition built from this view's relation rows between sourcetableid and desttableid.
    ''' </summary>
    Private Sub drawline(ByVal y As Integer, ByVal g1 As Graphics)

        Dim myGraphicsPath As GraphicsPath = New GraphicsPath()
        Dim points(1) As Point
        points(0) = New Point(0, y)
        points(1) = New Point(1500, y)
        myGraphicsPath.AddLines(points)
        ' The Graphics passed in is replaced by a new one from Panel3 and disposed after drawing,
        ' so the caller's object is never drawn on.
        g1 = Panel3.CreateGraphics()
        g1.Clear(Color.White)

        g1.DrawPath(Pens.Blue, myGraphicsPath)
        g1.Dispose()
        Dim strcon As String
        Dim myConn As New ADODB.Connection()
        myConn.Open(conndw, "", "", -1)
        If showname = True Then
            ' Both ends of each relation row are joined to v_fieldcalc by table, type and field
            ' id, so a relation whose field row is not in this view's set gives no output row.
            strsql = "select b.fname as fsourcename,c.fname as fdestname from t_dsvtablerelation a "
            strsql = strsql & " join (select ftableid,ftype,fid,fname from v_fieldcalc where fdsvid=0 or fdsvid=" & dsvid & ") b on a.fsourcetableid=b.ftableid and a.fsourcetype=b.ftype and a.fsourcefieldid=b.fid"
            strsql = strsql & " join (select ftableid,ftype,fid,fname from v_fieldcalc where fdsvid=0 or fdsvid=" & dsvid & ") c on a.fdesttableid=c.ftableid and a.fdesttype=c.ftype and a.fdestfieldid=c.fid"
            strsql = strsql & " where(a.fsourcetableid = " & sourcetableid & " And a.fdesttableid = " & desttableid & " And a.fdsvid = " & dsvid & ")"
        Else
            strsql = "select b.fname as fsourcename,c.fname as fdestname from t_dsvtablerelation a "
            strsql = strsql & " join (select ftableid,ftype,fid,fdesc as fname from v_fieldcalc where fdsvid=0 or fdsvid=" & dsvid & ") b on a.fsourcetableid=b.ftableid and a.fsourcetype=b.ftype and a.fsourcefieldid=b.fid"
            strsql = strsql & " join (select ftableid,ftype,fid,fdesc as fname from v_fieldcalc where fdsvid=0 or fdsvid=" & dsvid & ") c on a.fdesttableid=c.ftableid and a.fdesttype=c.ftype and a.fdestfieldid=c.fid"
            strsql = strsql & " where(a.fsourcetableid = " & sourcetableid & " And a.fdesttableid = " & desttableid & " And a.fdsvid = " & dsvid & ")"
        End If
        strcon = ""
        Dim myrs As ADODB.Recordset = myConn.Execute(strsql)
        Do While Not myrs.EOF
            ' Example: source table A, destination B and rows (x,y),(p,q) build "A.x=B.y and
            ' A.p=B.q and ".
            strcon = strcon & sourcetablename & "." & myrs.Fields("fsourcename").Value & "=" & desttablename & "." & myrs.Fields("fdestname").Value
            strcon = strcon & " and "
            myrs.MoveNext()
        Loop
        myrs.Close()
        myConn.Close()
        ' Each row adds " and " (five characters), and cutting four leaves one trailing space:
        ' "A.x=B.y and " becomes "A.x=B.y ". With no joined rows the text is left empty.
        If strcon.Length >= 4 Then
            RichTextBox4.Text = strcon.Substring(0, strcon.Length - 4)
        Else
            RichTextBox4.Text = ""
        End If

    End Sub


    ''' <summary>
    ''' Sets isdrag so that modicalc ignores selection changes until ListView7_MouseUp clears it
    ''' again.
    ''' </summary>
    Private Sub ListView7_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView7.DragLeave
        isdrag = True

    End Sub

    ''' <summary>
    ''' Only while a source-table field is dragged over ListView7, the item under the pointer is
    ''' selected, and DragDrop later reads that selection as the target field. e.X and e.Y are
    ''' screen coordinates, hence PointToClient.
    ''' </summary>
    Private Sub ListView7_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListView7.DragOver
        Dim displaytext As String
        If Sourcelistview IsNot Nothing AndAlso Sourcelistview.Columns(0).Text.IndexOf("来源表[") >= 0 Then
            Dim point1 As New Point(e.X, e.Y)
            Dim point2 As Point = ListView7.PointToClient(point1)
            Dim lvi As ListViewItem = ListView7.GetItemAt(point2.X, point2.Y)
            If lvi IsNot Nothing Then
                displaytext = lvi.GetSubItemAt(point2.X, point2.Y).Text
                ListView7.Items(lvi.Index).Selected = True
            End If
        End If

    End Sub


    ''' <summary>
    ''' The band from 95 to 105 brackets the line that drawline draws at y=100, so only a
    ''' double-click within about five pixels of it opens the connection editor.
    ''' </summary>
    Private Sub Panel3_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel3.MouseDoubleClick
        If e.Y > 95 And e.Y < 105 Then
            menu编辑连接_click(Nothing, Nothing)
        End If

    End Sub

    Private Sub Panel3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel3.MouseDown

    End Sub

    ''' <summary>
    ''' On any button, the destination table becomes the table for named calculations. A left press
    ''' with a selected row then drags that field's real fname, read by id and type.
    ''' </summary>
    Private Sub ListView7_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView7.MouseDown
        calctablename = desttablename
        calctableid = desttableid
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
        Else
            If ListView7.SelectedItems.Count = 0 Then
                Exit Sub
            End If
            ' DoDragDrop blocks until the drop or cancel, so Sourcelistview is set only for the
            ' length of the drag.
            Sourcelistview = ListView7
            strsql = "select fname from v_fieldcalc where fid=" & ListView7.SelectedItems.Item(0).SubItems(1).Text & " and ftype=" & ListView7.SelectedItems.Item(0).SubItems(2).Text
            Dim myname As String = sqlexec.getsqlvalue(strsql, conndw, "string")
            '拖动选中的东西开始移动，设置拖放的类型
            ListView7.DoDragDrop(myname, DragDropEffects.Move)
            Sourcelistview = Nothing

        End If
    End Sub

    ''' <summary>
    ''' Loads the named calculation of the selected row into PropertyGrid8 and txt_ConditionsValue.
    ''' For rows that are not named calculations it only clears ConditionsValue.
    ''' </summary>
    Private Sub modicalc(ByVal mylist As ListView)

        If isdrag Then Exit Sub
        If mylist.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        Dim mylistview1 As ListViewItem
        mylistview1 = mylist.SelectedItems.Item(0)
        Dim myConn As ADODB.Connection
        Dim myrs As ADODB.Recordset
        ' Implicit conversion of the subitem text to Integer; text that is not numeric throws
        ' here.
        dsvtablecalcid = mylistview1.SubItems(1).Text
        ' StateImageIndex 1 marks named-calculation rows, the same test the context menus use to
        ' enable delete.
        If mylistview1.StateImageIndex = 1 Then
            strsql = "select * from t_dsvtablecalc where fid=" & dsvtablecalcid
            myConn = New ADODB.Connection()
            myConn.Open(conndw, "", "", -1)
            myrs = myConn.Execute(strsql)
            If Not myrs.EOF Then
                ' Setting Parent puts TabPage6 into TabControl2 so that it can be selected.
                TabPage6.Parent = TabControl2
                TabControl2.SelectedTab = TabPage6
                PropertyGrid8.Enabled = True
                my命名计算信息.名称 = myrs.Fields("fname").Value
                my命名计算信息.说明 = myrs.Fields("fdesc").Value
                ' The same decoded formula goes to three places: the grid's 公式 property, the text
                ' box and ConditionsValue.
                my命名计算信息.公式 = sqldecode1(myrs.Fields("fformula").Value, Chr(3)).Trim
                txt_ConditionsValue.Text = sqldecode1(myrs.Fields("fformula").Value, Chr(3)).Trim
                ConditionsValue = sqldecode1(myrs.Fields("fformula").Value, Chr(3)).Trim
            End If
            myrs.Close()
            myConn.Close()
            ' 来源表 is set even when no t_dsvtablecalc row was found.
            my命名计算信息.来源表 = calctablename
            PropertyGrid8.Refresh()
        Else
            ConditionsValue = ""
        End If
    End Sub


    ''' <summary>
    ''' Ends the drag state that DragLeave set, so selection changes load named calculations again.
    ''' </summary>
    Private Sub ListView7_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView7.MouseUp
        isdrag = False
    End Sub

    Private Sub ListView7_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView7.SelectedIndexChanged
        ' Records ListView7 as the list the delete handler will use.
        Sourcelistview1 = ListView7
        Call modicalc(ListView7)
    End Sub

    ''' <summary>
    ''' With no Handles clause, this runs only if attached with AddHandler.
    ''' </summary>
    Private Sub RichTextBox3_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        e.Effect = e.AllowedEffect
    End Sub

    Private Sub ListView6_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView6.SelectedIndexChanged
        Sourcelistview1 = ListView6
        Call modicalc(ListView6)

    End Sub

    ''' <summary>
    ''' A double-click adds the selected tables just as the context menu item does.
    ''' </summary>
    Private Sub ListView5_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView5.DoubleClick
        Call menu添加到视图_click(Nothing, Nothing)

    End Sub

    Private Sub ListView5_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListView5.DragDrop

    End Sub


    Private Sub ListView5_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView5.MouseDoubleClick

    End Sub

    ''' <summary>
    ''' A left press with a selection drags the item text. Sourcelistview lets the drop target tell
    ''' where the drag came from.
    ''' </summary>
    Private Sub ListView5_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView5.MouseDown

        If e.Button = System.Windows.Forms.MouseButtons.Right Then
        Else

            '如果没有选中，则返回
            If ListView5.SelectedItems.Count = 0 Then
                Exit Sub
            End If
            '记录是那个ListBox 调用返回
            Sourcelistview = ListView5

            Dim mystr As String = ListView5.SelectedItems.Item(0).Text
            '拖动选中的东西开始移动，设置拖放的类型
            ListView5.DoDragDrop(mystr, DragDropEffects.Move)
            Sourcelistview = Nothing
        End If

    End Sub

    ''' <summary>
    ''' The menu is rebuilt at each opening; clearing first stops items and handlers from earlier
    ''' openings piling up.
    ''' </summary>
    Private Sub CMenu视图表_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMenu视图表.Opening
        CMenu视图表.Items.Clear()
        Dim menu添加到视图 As New ToolStripMenuItem
        menu添加到视图.Text = "添加到视图"
        AddHandler menu添加到视图.Click, AddressOf menu添加到视图_click
        CMenu视图表.Items.Add(menu添加到视图)
    End Sub

    ''' <summary>
    ''' Inserts one t_dsvtable row per selected table and stops at the first error message; rows
    ''' sent by earlier calls are not undone here.
    ''' </summary>
    Private Sub menu添加到视图_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If ListView5.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        For Each mylistview1 As ListViewItem In ListView5.SelectedItems
            strsql = "insert into t_dsvtable(fdsvid,ftableid)"
            strsql = strsql & " values(" & dsvid & "," & mylistview1.SubItems(1).Text & ")"
            errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
            If errcode <> "" Then
                TipMsg(errcode, Tips.错误)
                Exit Sub
            End If

        Next

        ' Reloads ListView4 under the "数据源视图表" header that ListView7_DragDrop checks for.
        If showname Then
            strsql = "select b.fid,b.fname,b.fdesc,b.fclass from t_dsvtable a join t_tables b on a.ftableid=b.fid where a.fdsvid=" & dsvid & " order by b.fname"
        Else
            strsql = "select b.fid,b.fdesc as fname,b.fname as fdesc,b.fclass from t_dsvtable a join t_tables b on a.ftableid=b.fid where a.fdsvid=" & dsvid & " order by b.fdesc"
        End If
        Call method.initlistview(strsql, "数据源视图表", ListView4)

    End Sub

    ''' <summary>
    ''' With no row selected in ListView6 the menu is left unchanged. Otherwise it is rebuilt, and
    ''' delete is enabled only for named-calculation rows.
    ''' </summary>
    Private Sub CMenu计算单元_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMenu计算单元.Opening
        Dim men删除命名计算 As ToolStripMenuItem
        Dim menu增加命名计算 As ToolStripMenuItem

        If ListView6.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        CMenu计算单元.Items.Clear()
        '源表增加命名计算是第三层
        menu增加命名计算 = New ToolStripMenuItem
        menu增加命名计算.Text = "增加命名计算"
        AddHandler menu增加命名计算.Click, AddressOf menu增加命名计算_click
        CMenu计算单元.Items.Add(menu增加命名计算)

        men删除命名计算 = New ToolStripMenuItem
        men删除命名计算.Text = "删除命名计算"
        AddHandler men删除命名计算.Click, AddressOf men删除命名计算_click
        CMenu计算单元.Items.Add(men删除命名计算)
        If ListView6.SelectedItems.Item(0).StateImageIndex = 1 Then '命名计算
            men删除命名计算.Enabled = True
        Else
            men删除命名计算.Enabled = False
        End If
        Sourcelistview1 = ListView6

    End Sub

    ''' <summary>
    ''' Refuses to delete a named calculation that a t_dimattr row with fsourcetype=2 refers to
    ''' through fnamefieldid. After deleting, it reloads whichever list Sourcelistview1 points to.
    ''' </summary>
    Private Sub men删除命名计算_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Sourcelistview1 Is Nothing Then
            Exit Sub
        End If

        If Sourcelistview1.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        strsql = "select * from t_dimattr where fsourcetype=2 and fnamefieldid=" & Sourcelistview1.SelectedItems.Item(0).SubItems(1).Text
        If sqlexec.hasrecord(strsql, conndw, 1) = 1 Then
            TipMsg("不允许删除正在使用的命名计算！", Tips.禁止)
            Exit Sub
        End If
        strsql = " delete from t_dsvtablecalc where fid=" & Sourcelistview1.SelectedItems.Item(0).SubItems(1).Text
        errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
        If errcode <> "" Then
            TipMsg(errcode, Tips.错误)
            Exit Sub
        End If

        ' The header decides what is reloaded: a "来源表" header means ListView6 by sourcetableid,
        ' anything else means ListView7 by desttableid.
        If Sourcelistview1.Columns(0).Text.IndexOf("来源表") >= 0 Then
            If showname Then
                strsql = "select fid,fname,fdesc,ftype from v_fieldcalc where ftableid=" & sourcetableid & " and (fdsvid=0 or fdsvid=" & dsvid & ") order by ftype,fname"
            Else
                strsql = "select fid,fdesc as fname,fname as fdesc,ftype from v_fieldcalc where ftableid=" & sourcetableid & " and (fdsvid=0 or fdsvid=" & dsvid & ") order by ftype,fdesc"
            End If
            Call method.initlistview(strsql, "来源表[" & sourcetablename & "]", ListView6)
        Else
            If showname Then
                strsql = "select fid,fname,fdesc,ftype from v_fieldcalc where ftableid=" & desttableid & " and (fdsvid=0 or fdsvid=" & dsvid & ") order by ftype,fname"
            Else
                strsql = "select fid,fdesc as fname,fname as fdesc,ftype from v_fieldcalc where ftableid=" & desttableid & " and (fdsvid=0 or fdsvid=" & dsvid & ") order by ftype,fdesc"
            End If


            Call method.initlistview(strsql, "目的表[" & desttablename & "]", ListView7)
        End If

    End Sub

    ''' <summary>
    ''' Same menu as CMenu计算单元, built for ListView7 and pointing Sourcelistview1 at it.
    ''' </summary>
    Private Sub CMenu计算单元1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMenu计算单元1.Opening
        Dim men删除命名计算 As ToolStripMenuItem
        Dim menu增加命名计算 As ToolStripMenuItem

        If ListView7.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        CMenu计算单元1.Items.Clear()
        '源表增加命名计算是第三层
        menu增加命名计算 = New ToolStripMenuItem
        menu增加命名计算.Text = "增加命名计算"
        AddHandler menu增加命名计算.Click, AddressOf menu增加命名计算_click
        CMenu计算单元1.Items.Add(menu增加命名计算)

        men删除命名计算 = New ToolStripMenuItem
        men删除命名计算.Text = "删除命名计算"
        AddHandler men删除命名计算.Click, AddressOf men删除命名计算_click
        CMenu计算单元1.Items.Add(men删除命名计算)
        If ListView7.SelectedItems.Item(0).StateImageIndex = 1 Then '命名计算
            men删除命名计算.Enabled = True
        Else
            men删除命名计算.Enabled = False
        End If
        Sourcelistview1 = ListView7

    End Sub



    ''' <summary>
    ''' Opens PropertyGrid8 with default values for a new named calculation. Unlike modicalc, it
    ''' sets dsvtablecalcid to 0 rather than an existing row's id.
    ''' </summary>
    Private Sub menu增加命名计算_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Sourcelistview1 Is Nothing Then
            Exit Sub
        End If
        If Sourcelistview1.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        TabPage6.Parent = TabControl2
        TabControl2.SelectedTab = TabPage6
        PropertyGrid8.Enabled = True
        Panel_DBView.Visible = True
        txt_ConditionsValue.Text = ""
        ConditionsValue = ""
        my命名计算信息.名称 = "新增命名计算"
        my命名计算信息.说明 = ""
        my命名计算信息.公式 = ""
        my命名计算信息.来源表 = calctablename
        dsvtablecalcid = 0
        PropertyGrid8.Refresh()

    End Sub

    ''' <summary>
    ''' Loads the t_olap row for olapid into myOLAP数据库属性 and shows it in PropertyGrid5. With no row,
    ''' the name, description and server are blanked and 版本 keeps its old value.
    ''' </summary>
    Private Sub setupolap()
        Dim myconn As New ADODB.Connection()
        myconn.Open(conndw, "", "", -1)
        Call SelectTabPages(TabPageOLAP数据库设计)
        strsql = "select * from t_olap where fid=" & olapid
        Dim myrs As ADODB.Recordset = myconn.Execute(strsql)



        If Not myrs.EOF Then
            myOLAP数据库属性.OLAP数据库名称 = myrs.Fields("fname").Value
            myOLAP数据库属性.说明 = myrs.Fields("fdesc").Value
            myOLAP数据库属性.服务器名称 = myrs.Fields("fserver").Value
            Dim i As Integer
            ' The version is found by stepping ComboBox29 through each index and comparing
            ' SelectedValue with fversion. The combo is left on the match, or on the last item if
            ' none matches, and then 版本 is not changed.
            For i = 0 To ComboBox29.Items.Count - 1
                ComboBox29.SelectedIndex = i
                If ComboBox29.SelectedValue = myrs.Fields("fversion").Value Then
                    myOLAP数据库属性.版本 = ComboBox29.Text
                    Exit For
                End If
            Next i
        Else
            myOLAP数据库属性.OLAP数据库名称 = ""
            myOLAP数据库属性.说明 = ""
            myOLAP数据库属性.服务器名称 = ""
        End If
        myrs.Close()
        myconn.Close()
        PropertyGrid5.SelectedObject = myOLAP数据库属性

    End Sub


    ''' <summary>
    ''' Passes the tab page's own text to getidarray each time the page is entered.
    ''' </summary>
    Private Sub TabPageOLAP数据库设计_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPageOLAP数据库设计.Enter

        Call getidarray(sender.Text)
    End Sub

    ''' <summary>
    ''' isTabPage gates the fill: the combo and the version list are loaded on the first
    ''' ParentChanged after the flag is set, and then the flag is cleared.
    ''' </summary>
    Private Sub TabPageOLAP数据库设计_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPageOLAP数据库设计.ParentChanged
        If Not isTabPage Then Exit Sub
        initcombobox(17, ComboBox29)
        GlobalClass._OLAP数据库设计_版本 = sqlexec.ProPertGridComboBoxValue(17, connectionString)
        isTabPage = False

    End Sub

    ''' <summary>
    ''' Rebuilt at each opening with the same four items, each wired to its click handler.
    ''' </summary>
    Private Sub CMenu数据源视图_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMenu数据源视图.Opening
        Dim men删除数据源视图 As ToolStripMenuItem
        Dim men新增数据源视图 As ToolStripMenuItem
        Dim men查询构建器 As ToolStripMenuItem
        Dim men刷新 As ToolStripMenuItem
        CMenu数据源视图.Items.Clear()
        men新增数据源视图 = New ToolStripMenuItem
        men新增数据源视图.Text = "新增数据源视图"
        AddHandler men新增数据源视图.Click, AddressOf menu新增数据源视图_click
        CMenu数据源视图.Items.Add(men新增数据源视图)


        men删除数据源视图 = New ToolStripMenuItem
        men删除数据源视图.Text = "删除数据源视图"
        AddHandler men删除数据源视图.Click, AddressOf menu删除数据源视图_click
        CMenu数据源视图.Items.Add(men删除数据源视图)

        men查询构建器 = New ToolStripMenuItem
        men查询构建器.Text = "查询构建器"
        AddHandler men查询构建器.Click, AddressOf menu查询构建器_click
        CMenu数据源视图.Items.Add(men查询构建器)

        men刷新 = New ToolStripMenuItem
        men刷新.Text = "刷新"
        AddHandler men刷新.Click, AddressOf menu刷新_click
        CMenu数据源视图.Items.Add(men刷新)

    End Sub

    ''' <summary>
    ''' Form7 opens modally only when the t_connstr type for connid is not 2, 3 or 4; getsqlvalue
    ''' may run the same query up to three times to decide.
    ''' </summary>
    Private Sub menu查询构建器_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        strsql = "select ftype from t_connstr where fid=" & connid

        If sqlexec.getsqlvalue(strsql, conndw, "integer") = 4 Then
            Exit Sub

        ElseIf sqlexec.getsqlvalue(strsql, conndw, "integer") = 2 Or sqlexec.getsqlvalue(strsql, conndw, "integer") = 3 Then
            Exit Sub


        Else
            Dim myfrm As New Form7()
            myfrm.ShowDialog()

        End If

    End Sub

End Class
