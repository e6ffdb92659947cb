' Handles frmmain events for testing and previewing SQL, for the navigation tree and for the OLAP
' context menu. tvwmenu_MouseClick reads the clicked node's Name and Tag into form-level ids such
' as projid, taskid, olapid, connid and dsid, chosen by the marker text in the node, and then
' calls the matching setup routine. The later handlers read those ids, so their results depend on
' which node was clicked last. Every time the OLAP context menu opens it is rebuilt, and its items
' add, delete, process, generate or read OLAP metadata through conndw.
Imports System
Imports System.DirectoryServices
Imports System.IO
Imports System.Text

Partial Public Class frmmain
   Inherits System.Windows.Forms.Form

#Region "内部窗体"
   ''' <summary>
   ''' Holds the last preview result from ToolBar_SQLTest_Click, and DataGridView5 is bound to it;
   ''' each preview replaces it.
   ''' </summary>
   Dim dt_table As DataTable

   ''' <summary>
   ''' Set only when the clicked variable node's text contains "Dts包", taken from that node's Tag.
   ''' </summary>
   Dim themevarid As Integer

   ''' <summary>
   ''' dimid, dsid, olapdsvid and drillid are filled by tvwmenu_MouseClick from the Name or Tag of
   ''' the clicked node.
   ''' </summary>
   Dim dimid As Integer
   Dim dsid As Integer
   Dim olapdsvid As Integer
   Dim drillid As Integer

#End Region

#Region "菜单事件"




#End Region

#Region "拖动功能"


#End Region


   ''' <summary>
   ''' Only a right-button press starts a drag. The drag payload is a SELECT prefix built from the
   ''' selected items, ready to be completed with a table name.
   ''' </summary>
   Private Sub ListBox2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox2.MouseDown
      If e.Button = Windows.Forms.MouseButtons.Right Then
         Dim source As ListBox
         source = CType(sender, ListBox)
         ' Moves the selection to the item under the pointer; IndexFromPoint gives -1 when no item
         ' is there.
         source.SelectedIndex = source.IndexFromPoint(e.X, e.Y)
         ' Return if the mouse isn't over an item.
         If source.SelectedIndex < 0 Then
            Return
         End If
         ' DoDragDrop does not return until the drag ends, so m_DragSource names this list only
         ' while the drag is running.
         m_DragSource = source

         Dim strsql As String
         Dim selectitem As String
         strsql = "select "
         For Each selectitem In source.SelectedItems
            strsql = strsql & selectitem & ","
         Next

         ' Trace: items "fid" and "fname" give "select fid,fname,", Trim drops the trailing comma
         ' and the result is "select fid,fname from ".
         strsql = strsql.Trim(",") & " from "

         source.DoDragDrop(strsql, DragDropEffects.Move)
         m_DragSource = Nothing
      End If
   End Sub


   Private Sub RichTextBox1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles RichTextBox1.DragDrop

   End Sub

   Private Sub RichTextBox1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles RichTextBox1.DragEnter

   End Sub
   ''' <summary>
   ''' Looks up the connection string and its type for the id chosen in ComboBox15. In SQL-task mode
   ''' it only runs the statement as a test. Otherwise it loads up to ten rows into DataGridView5.
   ''' </summary>
   Private Sub ToolBar_SQLTest_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolBar_SQLTest.Click
      strsql = "select fconnstr from t_connstr where fid=" & ComboBox15.SelectedValue
      Dim connstr As String
      connstr = getsqlvalue(strsql, conndw, "string")

      strsql = "select ftype from t_connstr where fid=" & ComboBox15.SelectedValue
      Dim connstr_type As Integer
      connstr_type = getsqlvalue(strsql, conndw, "integer")

      If ComboBox13.Text = "SQL任务" Then
         Dim sqltext As String
         Dim varname As String
         If ComboBox14.Text = "变量" Then

            ' Expects at least one checked variable; only the first checked item is used, and its
            ' stored fvalue becomes the SQL text.
            varname = CheckedListBox1.CheckedItems(0).ToString
            strsql = "select fvalue from t_variables where fname='" & varname.Replace("'", "''") & "' and fprojid=" & projid
            sqltext = getsqlvalue(strsql, conndw, "string")
         Else
            If ComboBox14.Text = "文件" Then
               Dim myfile As System.IO.StreamReader
               ' In file mode RichTextBox1 holds a file path, not SQL, and the file is read with
               ' the system default encoding.
               myfile = New System.IO.StreamReader(RichTextBox1.Text.Trim, System.Text.Encoding.Default)
               sqltext = myfile.ReadToEnd()
               myfile.Close()
            Else
               sqltext = readsql(RichTextBox1.Text, 1, conndw, taskid, themeid)
            End If
         End If

         ' Empty SQL text ends the handler without any message.
         If sqltext = "" Then
            Return
         End If

         errcode = executeSQLtest(sqltext, connstr)

         ' executeSQLtest returns an error text; an empty string counts as success.
         If errcode <> "" Then
            TipMsg(errcode, Tips.错误)
            Return
         End If

         TipMsg("测试SQL通过！", Tips.提示)
      Else
         Dim sqltext As String
         Dim varname As String
         If ComboBox14.Text = "变量" Then

            varname = CheckedListBox1.CheckedItems(0).ToString
            strsql = "select fvalue from t_variables where fname='" & varname.Replace("'", "''") & "' and fprojid=" & projid
            sqltext = getsqlvalue(strsql, conndw, "string")
         Else
            ' Selected text takes priority over the whole box, so a single statement can be
            ' previewed on its own.
            If RichTextBox1.SelectedText <> "" Then
               sqltext = readsql(RichTextBox1.SelectedText, 1, conndw, taskid, themeid)
            Else
               sqltext = readsql(RichTextBox1.Text, 1, conndw, taskid, themeid)
            End If
         End If

         If sqltext = "" Then
            Return
         End If
         ' TOP is T-SQL syntax, which Oracle and MySQL do not accept, so the row limit is only
         ' added when the connection string names neither of them and the type is not 5.
         If connstr.IndexOf("Oracle") < 0 And connstr.IndexOf("MySQL") < 0 And connstr_type <> 5 Then

            ' The text is lowercased and every match is replaced, nested selects included. "select
            ' distinct a from t" becomes "select distinct top 10 a from t", and "select a from t"
            ' becomes "select top 10 a from t".
            If sqltext.ToLower.IndexOf(" distinct ") >= 0 Then
               sqltext = sqltext.ToLower.Replace(" distinct ", " distinct top 10 ")
            Else
               sqltext = sqltext.ToLower.Replace("select ", "select top 10 ")
            End If

         End If

         dt_table = GetTable(connstr, sqltext, connstr_type)

         DataGridView5.DataSource = dt_table
         DataGridView5.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
         ' Turning off add and delete removes the blank new-row line and stops rows being deleted
         ' from the preview.
         DataGridView5.AllowUserToAddRows = False
         DataGridView5.AllowUserToDeleteRows = False
      End If
   End Sub
   Private Sub tvwmenu_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvwmenu.MouseUp
      ' tvwmenu_MouseClick skips its dispatch while isdrag is True; clearing it on release lets
      ' later clicks dispatch normally.
      isdrag = False
   End Sub
   Private Sub 关闭ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 关闭ToolStripMenuItem.Click
      '关闭此页
      isTabPage = False
      ' Setting Parent to Nothing detaches the selected page from TabControl1 without disposing
      ' it, so the same page object can be added again.
      TabControl1.SelectedTab.Parent = Nothing
   End Sub

   ''' <summary>
   ''' Because this event has a handler, the grid's default data-error dialog is not shown.
   ''' </summary>
   Private Sub DataGridView5_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridView5.DataError

   End Sub

   Private Sub TextBox20_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

   End Sub

   Private Sub TextBox20_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

   End Sub

   Private Sub TabPage表设计_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage表设计.Enter
      ' Each of these tab pages passes its own caption to getidarray when it gains focus; sender
      ' is late-bound here.
      getidarray(sender.Text)
   End Sub

   Private Sub TabPage表字段设计_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage表字段设计.Enter
      getidarray(sender.Text)
   End Sub

   Private Sub TabPage读取物理表_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage读取物理表.Enter
      getidarray(sender.Text)
   End Sub

   Private Sub TabPage生成Dtsx文件_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage生成Dtsx文件.Enter
      getidarray(sender.Text)
   End Sub

   Private Sub tvwmenu_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvwmenu.MouseClick
      ' Mono raises MouseClick before it selects the clicked node (NodeMouseClick comes later), so a
      ' click on a node's text or image selects it here.
      If (tvwmenu.HitTest(e.X, e.Y).Location And (TreeViewHitTestLocations.Label Or TreeViewHitTestLocations.Image)) <> 0 Then tvwmenu.SelectedNode = tvwmenu.HitTest(e.X, e.Y).Node
      ' A click that selects no node does nothing.
      If tvwmenu.SelectedNode Is Nothing Then Return
      Dim xmlnodes As TreeNode
      xmlnodes = Me.tvwmenu.SelectedNode
      ' getid runs for every mouse button. Right-clicks stop right after it, and only other
      ' buttons go on to the dispatch below.
      getid(xmlnodes)
      If e.Button = Windows.Forms.MouseButtons.Right Then
         Exit Sub
      End If

      If isdrag = True Then

         Exit Sub
      End If
      ' The root node is ignored. The checks below are separate Ifs, not ElseIf, so a text that
      ' matches several markers runs several setups.
      If xmlnodes.Level <> 0 Then

         If xmlnodes.Text.IndexOf("登录用户") >= 0 Then
            SetUpuser()
         End If

         If xmlnodes.Text.IndexOf("登录菜单") >= 0 Then
            SetUpmenu()
         End If

         If xmlnodes.Text.IndexOf("解决方案") >= 0 Then
            projid = xmlnodes.Name
            projname = xmlnodes.Text
            industryid = xmlnodes.Tag
            setupproject()
         End If

         If xmlnodes.Text.IndexOf("报告方案设计") >= 0 Then
            SetUpreport()
         End If

         If xmlnodes.Text.IndexOf("报告格式设计") >= 0 Then
            SetUpreportformat()
         End If

         If xmlnodes.Text.IndexOf("报告权限设计") >= 0 Then
            SetUpreportright()
         End If

         If xmlnodes.Text.IndexOf("生成报告") >= 0 Then
            SetUpreportgen()
         End If

         ' Parent is never Nothing here because the node is below the root. Children of a table
         ' data-source node load the table grid.
         If xmlnodes.Parent.Text.IndexOf("表数据源：") >= 0 Then
            tableid = xmlnodes.Name
            SetUpDataGridView1()
         End If
         ' Unlike most checks, these need the marker at the very start of the text (IndexOf = 0).
         If xmlnodes.Text.IndexOf("OLAP数据库：") = 0 Then
            olapid = xmlnodes.Name
            setupolap()
         End If
         If xmlnodes.Text.IndexOf("Dts包：") = 0 Then
            themeid = xmlnodes.Name
            orderid = xmlnodes.Tag
            setupdtsx()
         End If
         If xmlnodes.Text.IndexOf("数据源视图：") = 0 Then

            dsvid = xmlnodes.Name
            olapdsvid = xmlnodes.Tag
            ' connid is only replaced when the view sits under a data-source node; otherwise the
            ' earlier value stays.
            If xmlnodes.Parent.Text.IndexOf("数据源：") >= 0 Then
               connid = xmlnodes.Parent.Name
            End If

            setupdsv()
         End If
         ' Rules: a "Dts包" source is read-only and sets themeconnid from Tag. "OLAP数据源：" is
         ' read-only and sets dsid. "表数据源：" resets tableid to 0 and sets tableconnid. Any other
         ' source is editable unless its Tag is 2. In all cases connid comes from Name.
         If xmlnodes.Text.IndexOf("数据源：") >= 0 Then
            allowedit = True
            If xmlnodes.Text.IndexOf("Dts包") >= 0 Then

               allowedit = False
               themeconnid = xmlnodes.Tag

            Else
               If xmlnodes.Text.IndexOf("OLAP数据源：") >= 0 Then

                  dsid = xmlnodes.Tag
                  allowedit = False
               Else
                  If xmlnodes.Text.IndexOf("表数据源：") >= 0 Then

                     tableid = 0
                     tableconnid = xmlnodes.Name
                     allowedit = False
                  Else

                     If xmlnodes.Tag = 2 Then
                        allowedit = False
                     Else
                        allowedit = True
                     End If
                  End If

               End If
            End If

            connid = xmlnodes.Name
            setupconnstr()

         End If

         ' Variables under a Dts package are read-only and record themevarid; all other variables
         ' stay editable.
         If xmlnodes.Text.IndexOf("变量：") >= 0 Then
            allowedit = True
            If xmlnodes.Text.IndexOf("Dts包") >= 0 Then

               allowedit = False
               themevarid = xmlnodes.Tag

            Else
               allowedit = True
            End If


            varid = xmlnodes.Name
            setupvar()
         End If
         If xmlnodes.Text.IndexOf("任务：") >= 0 Then
            ' Tasks store their id in Name and their order in Tag; readsql in the test handler
            ' uses this taskid.
            taskid = xmlnodes.Name

            orderid = xmlnodes.Tag
            setupsqltask()
         End If

         If xmlnodes.Text.IndexOf("维度：") >= 0 Then
            dimid = xmlnodes.Name
            setupdim()
         End If
         If xmlnodes.Text.IndexOf("多维数据集：") >= 0 Then
            cubeid = xmlnodes.Name
            setupcube()
         End If


         If xmlnodes.Text.IndexOf("角色：") >= 0 Then
            roleid = xmlnodes.Name
            setuprole()
         End If

         '钻取
         If xmlnodes.Text.IndexOf("钻取SQL：") >= 0 Then

            drillid = xmlnodes.Name
            setupdrill()
         End If

      End If

   End Sub

   ''' <summary>
   ''' Clear runs first and every item is recreated on each opening, so items never pile up.
   ''' Processing is disabled while olapid is 0, meaning no OLAP database is chosen.
   ''' </summary>
   Private Sub CMenuOLAP_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMenuOLAP.Opening

      CMenuOLAP.Items.Clear()

      Dim itemmenu As ToolStripMenuItem
      itemmenu = New ToolStripMenuItem
      itemmenu.Text = "新增OLAP数据库"
      AddHandler itemmenu.Click, AddressOf Me.menu新增OLAP_click
      CMenuOLAP.Items.Add(itemmenu)

      Dim itemmenu删除OLAP As ToolStripMenuItem
      itemmenu删除OLAP = New ToolStripMenuItem
      itemmenu删除OLAP.Text = "删除OLAP数据库"
      AddHandler itemmenu删除OLAP.Click, AddressOf Me.menu删除OLAP_click
      CMenuOLAP.Items.Add(itemmenu删除OLAP)

      Dim itemmenu生成OLAP As ToolStripMenuItem
      itemmenu生成OLAP = New ToolStripMenuItem
      itemmenu生成OLAP.Text = "生成OLAP数据库"
      AddHandler itemmenu生成OLAP.Click, AddressOf Me.menu生成OLAP_click
      CMenuOLAP.Items.Add(itemmenu生成OLAP)

      Dim itemmenu读取OLAP As ToolStripMenuItem
      itemmenu读取OLAP = New ToolStripMenuItem
      itemmenu读取OLAP.Text = "读取OLAP数据库"
      AddHandler itemmenu读取OLAP.Click, AddressOf Me.menu读取OLAP_click
      CMenuOLAP.Items.Add(itemmenu读取OLAP)

      '处理
      Dim itemmenu处理 As ToolStripMenuItem
      itemmenu处理 = New ToolStripMenuItem
      itemmenu处理.Text = "处理OLAP数据库"
      AddHandler itemmenu处理.Click, AddressOf Me.menu处理对象_click
      CMenuOLAP.Items.Add(itemmenu处理)
      If olapid = 0 Then
         itemmenu处理.Enabled = False
      Else
         itemmenu处理.Enabled = True
      End If

      Dim itemmenu刷新 As ToolStripMenuItem
      itemmenu刷新 = New ToolStripMenuItem
      itemmenu刷新.Text = "刷新"
      AddHandler itemmenu刷新.Click, AddressOf Me.menu刷新_click
      CMenuOLAP.Items.Add(itemmenu刷新)

   End Sub
   Private Sub menu处理对象_click(ByVal sender As Object, ByVal e As System.EventArgs)
      Dim myobject As Object
      '处理属性中设置的对象
      If sqlversion = "sql2005" Then
         ' sqlversion picks one of two late-bound COM classes; any value other than "sql2005" gets
         ' the 2008 class.
         myobject = CreateObject("dllpowerbidev.ComClasstoOlap")
      Else
         myobject = CreateObject("dllpowerbidev2008.ComClasstoOlap")
      End If
      Dim fserver As String
      Dim fdb As String
      ' Rows(0) needs a t_olap row for olapid; the server is read with a parameter and the name by
      ' plain lookup.
      fserver = paramtable("select fserver from t_olap where fid=@p1", olapid).Rows(0)(0).ToString()
      strsql = "select fname from t_olap where fid=" & olapid
      fdb = getsqlvalue(strsql, conndw, "string")


      Me.Cursor = Cursors.WaitCursor
      ' A wait cursor covers the updatedb call. An empty return means success.
      errcode = myobject.updatedb(fdb, fserver)
      Me.Cursor = Cursors.Default

      If errcode <> "" Then
         TipMsg(errcode, Tips.错误)
      Else
         TipMsg("成功处理！", Tips.提示)
      End If
   End Sub
   Private Sub menu删除OLAP_click(ByVal sender As Object, ByVal e As System.EventArgs)
      '1删除信息
      Dim myconn As New ADODB.Connection
      Dim answerid As Integer
      Dim tipmessage As String
      Dim myrec As New ADODB.Recordset

      ' An olapid of 0 widens the delete to every OLAP database of the current solution; the
      ' confirmation text says which case applies.
      If olapid = 0 Then
         strsql = "select fid,fname from t_olap where fprojid=" & projid
         tipmessage = "它会删除当前解决方案的所有OLAP信息，继续吗？"
      Else
         strsql = "select fid,fname from t_olap where fid=" & olapid
         tipmessage = "它会删除当前OLAP信息，继续吗？"
      End If

      answerid = TipMsg(tipmessage, Tips.询问1)
      If answerid <> Answer.Yes Then
         Exit Sub
      End If

      myconn.Open(conndw)
      myrec = myconn.Execute(strsql)

      ' When no rows match, the handler returns without refreshing the tree.
      If myrec.EOF Then Exit Sub
      strsql = ""

      Do While Not myrec.EOF
         ' olapid is overwritten with each row's id, so after the loop it holds the id of the last
         ' row processed.
         olapid = myrec("fid").Value

         ' Deletes run from the deepest child tables upward: cube detail tables, cubes, dimension
         ' detail tables, dimensions, views, data sources, permissions, roles and finally the
         ' t_olap row.
         strsql = strsql & " delete t_cubemgfactkey from t_cubemgfactkey a join t_cubemgreference b on a.fmgdimid=b.fid join t_cubemeasuregroup c on b.fmgid=c.fid join t_cube d on c.fcubeid=d.fid where d.folapid=" & olapid
         strsql = strsql & vbCrLf
         strsql = strsql & " delete t_cubemgreference from t_cubemgreference b join t_cubemeasuregroup c on b.fmgid=c.fid join t_cube d on c.fcubeid=d.fid where d.folapid=" & olapid
         strsql = strsql & vbCrLf
         strsql = strsql & " delete t_cubemeasure from t_cubemeasure b join t_cubemeasuregroup c on b.fmgid=c.fid join t_cube d on c.fcubeid=d.fid where d.folapid=" & olapid
         strsql = strsql & vbCrLf
         strsql = strsql & " delete t_cubemeasuregroup from t_cubemeasuregroup c join t_cube d on c.fcubeid=d.fid where d.folapid=" & olapid
         strsql = strsql & vbCrLf
         strsql = strsql & " delete t_cubedim from t_cubedim a join t_cube b on a.fcubeid=b.fid where b.folapid=" & olapid
         strsql = strsql & vbCrLf
         strsql = strsql & " delete t_cubecalcmember from t_cubecalcmember a join t_cube b on a.fcubeid=b.fid where b.folapid=" & olapid
         strsql = strsql & vbCrLf
         strsql = strsql & " delete from t_cube where folapid=" & olapid
         strsql = strsql & vbCrLf
         strsql = strsql & " delete t_dimattrkey from t_dimattrkey a join t_dimattr b on a.fdimattrid=b.fid join t_dim c on b.fdimid=c.fid where c.folapid=" & olapid
         strsql = strsql & vbCrLf
         strsql = strsql & " delete t_dimattrrollup from t_dimattrrollup a join t_dimattr b on a.fdimattrid=b.fid join t_dim c on b.fdimid=c.fid where c.folapid=" & olapid
         strsql = strsql & vbCrLf
         strsql = strsql & " delete t_dimhierlevel from t_dimhierlevel a join t_dimhier b on a.fhierid=b.fid join t_dim c on b.fdimid=c.fid where c.folapid=" & olapid
         strsql = strsql & vbCrLf
         strsql = strsql & " delete t_dimhier from t_dimhier b join t_dim c on b.fdimid=c.fid where c.folapid=" & olapid
         strsql = strsql & vbCrLf
         strsql = strsql & " delete t_dimattr from t_dimattr b join t_dim c on b.fdimid=c.fid where c.folapid=" & olapid
         strsql = strsql & vbCrLf
         strsql = strsql & " delete t_dim from t_dim c where c.folapid=" & olapid
         strsql = strsql & vbCrLf

         strsql = strsql & " delete from t_olapdsv where folapid=" & olapid
         strsql = strsql & vbCrLf
         strsql = strsql & " delete from t_datasource where folapid=" & olapid
         strsql = strsql & vbCrLf
         strsql = strsql & " delete t_dimperm from t_dimperm a join  t_olaprole b on a.froleid=b.fid where b.folapid= " & olapid
         strsql = strsql & vbCrLf
         strsql = strsql & " delete from t_olaprole where folapid=" & olapid
         strsql = strsql & vbCrLf

         strsql = strsql & " delete from t_olap  where fid=" & olapid

         ' Each record's batch runs in its own executeSQLbyTran1 call.
         errcode = executeSQLbyTran1(strsql, conndw)

         ' Stops at the first failure; databases deleted in earlier passes stay deleted.
         If errcode <> "" Then
            TipMsg("删除对象[" & myrec("fname").Value & "]时发生错误：" & errcode, Tips.错误)
            Exit Sub
         End If
         myrec.MoveNext()
      Loop

      ' When an OLAP node was selected, the selection moves to its parent before refreshing,
      ' because that node's record is gone.
      If Me.tvwmenu.SelectedNode.Text.IndexOf("OLAP数据库：") >= 0 Then
         Me.tvwmenu.SelectedNode = Me.tvwmenu.SelectedNode.Parent
      End If
      refreshtvwmenu(Me.tvwmenu.SelectedNode)

   End Sub

   Private Sub menu新增OLAP_click(ByVal sender As Object, ByVal e As System.EventArgs)
      Dim temp As Short
      ' When isolap is False, a solution may hold at most 2 OLAP databases. With 2 already stored,
      ' the count is 2 >= 2 and the add is refused.
      If isolap = False Then

         temp = 2
         strsql = "select count(*) from t_olap where fprojid=" & projid
         If getsqlvalue(strsql, conndw, "integer") >= temp Then
            TipMsg("请购买软件后使用！", Tips.提示)
            Exit Sub
         End If
      End If
      Dim tempolapname As String
      tempolapname = uniname("新OLAP", "select * from t_olap where fprojid=" & projid, conndw)
      ' The generated name is used as both name and description, with the current servername and a
      ' fixed MSOLAP.3 version.
      strsql = "insert into t_olap(fname,fdesc,fserver,fversion,fprojid) " & vbCrLf & " values('" & tempolapname & "','" & tempolapname & "','" & servername & "','MSOLAP.3'," & projid & ")"

      errcode = executeSQLbyTran1(strsql, conndw)
      If errcode <> "" Then
         TipMsg(errcode, Tips.错误)
      Else


         ' The new row's id is found again by its generated name within the project.
         strsql = "select fid from t_olap where fname='" & tempolapname & "' and fprojid=" & projid
         olapid = getsqlvalue(strsql, conndw, "integer")


         ' Finds the solution node and its OLAP metadata branch, refreshes it, then selects the
         ' new node so setupolap shows it.
         tvwcurnode = searchnode(tvwmenu.Nodes(0), projid.ToString, "解决方案：")
         tvwcurnode = searchnode(tvwcurnode, "OLAP数据库元数据", "")
         refreshtvwmenu(tvwcurnode)

         tvwmenu.SelectedNode = searchnode(tvwcurnode, olapid.ToString, tempolapname)

         setupolap()
      End If
   End Sub

   Private Sub menu读取OLAP_click(ByVal sender As Object, ByVal e As System.EventArgs)
      SelectTabPages(Me.TabPage读取OLAP数据库)
      ' The read page edits myOLAP数据库信息 through PropertyGrid22.
      PropertyGrid22.SelectedObject = myOLAP数据库信息
   End Sub

   Private Sub menu生成OLAP_click(ByVal sender As Object, ByVal e As System.EventArgs)
      SelectTabPages(Me.TabPage生成OLAP数据库)
      ' With an OLAP selected, both names are filled from the node text with its prefix removed,
      ' so "OLAP数据库：Sales" gives "Sales". Otherwise the earlier values stay.
      If olapid <> 0 Then
         my生成OLAP信息.来源数据库名称 = Me.tvwmenu.SelectedNode.Text.Replace("OLAP数据库：", "")
         my生成OLAP信息.目的数据库名称 = my生成OLAP信息.来源数据库名称
      End If

      PropertyGrid21.SelectedObject = my生成OLAP信息
   End Sub


End Class
