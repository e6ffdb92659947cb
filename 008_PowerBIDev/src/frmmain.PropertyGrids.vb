Imports System.IO
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.DirectoryServices
Imports System.Text
Partial Public Class frmmain
    Inherits System.Windows.Forms.Form
    ''-----计算成员id
    ''-----度量值成员id
    ''------选择的当前节点
    Private Sub men添加到排序字段_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Builds one "[table].field," entry for each selected row of ListView16; showname decides
        ' whether the field text comes from sub-item 0 or sub-item 2. For example, with tablename
        ' "T" and rows "a" and "b" selected, strres becomes "[T].a,[T].b,". Each entry ends with a
        ' comma, so the box text keeps a trailing comma.
        Dim strres As String = ""
        For Each item As ListViewItem In Me.ListView16.SelectedItems
            If showname Then
                strres += "[" & tablename & "]." & item.SubItems(0).Text & ","
            Else
                strres += "[" & tablename & "]." & item.SubItems(2).Text & ","
            End If
        Next
        ' The new entries are appended after whatever RichTextBox8 already holds, so repeated
        ' clicks add to the list rather than replace it.
        Me.RichTextBox8.Text = Me.RichTextBox8.Text & strres
        RTB8() ' kept in the property too, which the box is reloaded from when its row is selected
    End Sub
    Public Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Try
            Dim answer As Integer
            ' Only an answer of 1 from TipMsg continues; any other answer leaves without touching
            ' the server.
            answer = TipMsg("初始化会删除所有的解决方案，继续吗？", Tips.询问1)
            If answer <> 1 Then
                Exit Sub
            End If
            Dim curpath As String
            Dim str1 As String
            curpath = Directory.GetCurrentDirectory
            Me.Cursor = Cursors.WaitCursor
            ' The first connection targets master because the solution database may not exist yet.
            conndw = "Data Source=" & servername & ";Initial Catalog=master;Provider=SQLOLEDB.1;User ID=sa;Password=" & sConnStrPassword(LoginPWD) & ";Persist Security Info=false;"
            ' Single quotes in the name are doubled so it fits inside the SQL string literal.
            strsql = "select * from sysdatabases where name='" & Replace(DataBaseName, "'", "''") & "'"
            errcode = hasrecord(strsql, conndw, 1)
            ' hasrecord is expected to return "0" or "1"; any other text is treated as an error
            ' message and shown to the user.
            If errcode <> "0" And errcode <> "1" Then
                TipMsg(errcode, Tips.错误)
                Exit Sub
            Else
                ' "0" means no database of that name was found, so it is created and seeded. With
                ' "1" the creation steps are skipped and the code goes straight to init.sql.
                If errcode = "0" Then
                    ' A closing bracket in the name is doubled so the name stays inside one
                    ' bracketed identifier.
                    strsql = "create database [" & Replace(DataBaseName, "]", "]]") & "]"
                    errcode = executeSQLbyTran2(strsql, conndw)
                    If errcode <> "" Then
                        TipMsg(errcode, Tips.错误)
                        Exit Sub
                    Else
                        ' From here on the connection points at the newly created database rather
                        ' than master.
                        conndw = "Data Source=" & servername & ";Initial Catalog=" & DataBaseName & ";Provider=SQLOLEDB.1;User ID=sa;Password=" & sConnStrPassword(LoginPWD) & ";Persist Security Info=false;"
                        ' initdw.sql is read from the process's current working directory, using
                        ' the system's default ANSI code page.
                        str1 = curpath + "\initdw.sql"
                        Dim sr As StreamReader = New StreamReader(str1, System.Text.Encoding.Default)
                        strsql = sr.ReadToEnd()
                        sr.Close()
                        errcode = executeSQLbyTran2(strsql, conndw)
                        If errcode <> "" Then
                            TipMsg(errcode, Tips.错误)
                            Exit Sub
                        End If

                        ' The delete and the insert are sent as one string with Chr(2) between
                        ' them. This removes any earlier sqlversion row before the new one is
                        ' written, so t_system keeps a single sqlversion row.
                        strsql = "delete from t_system where fkey='sqlversion'"
                        strsql += Chr(2)

                        ' The COM object is created and its members are called late-bound, so
                        ' these checks only run if that component is registered on the machine.
                        Dim reg2008 As Object = CreateObject("pbcode.reg")
                        Dim sqlversion08 As Integer = reg2008.sqlcheck2008
                        Dim sqlversion08r2 As Integer = reg2008.sqlcheck2008r2

                        ' If either check returns 1, sql2008 is recorded. Otherwise sql2005 is
                        ' recorded, and that includes any value other than 1.
                        If sqlversion08 = 1 Or sqlversion08r2 = 1 Then
                            strsql += " insert into [t_system]( [fkey],[fvalue],[fdescription] )"
                            strsql += " values('sqlversion','sql2008','SQL版本' )"
                        Else
                            strsql += " insert into [t_system]( [fkey],[fvalue],[fdescription] )"
                            strsql += " values('sqlversion','sql2005','SQL版本' )"
                        End If

                        errcode = executeSQLbyTran1(strsql, conndw)
                        If errcode <> "" Then
                            TipMsg(errcode, Tips.错误)
                            Exit Sub
                        End If
                        ' A first account set named 新方案 is added; if this fails, the rest of the
                        ' setup is abandoned.
                        errcode = addacct("新方案", 1)
                        If errcode <> "" Then
                            TipMsg("增加账套信息时发生错误：" + errcode, Tips.错误)
                            Exit Sub
                        End If

                        ' The folder is created when missing. CreateText overwrites any existing
                        ' datasource.txt.
                        Dim connstrfile As String = "c:\powerbi"
                        If Directory.Exists(connstrfile) = False Then
                            Directory.CreateDirectory(connstrfile)
                        End If
                        Dim fs As StreamWriter = File.CreateText(connstrfile + "\datasource.txt")
                        ' Written as "////" followed by server, user, password and database,
                        ' separated by "/".
                        fs.WriteLine("////" & servername & "/" & LoginUser & "/" & LoginPWD & "/" & DataBaseName)
                        fs.Close()

                        ' A failure here only shows a message. Initialisation continues, unlike
                        ' the earlier steps, which all return on error.
                        errcode = setvirtualdir(servername, connstrfile, "PowerBI")
                        If errcode <> "" Then
                            TipMsg(errcode, Tips.错误)
                        End If

                    End If
                End If
                ' init.sql runs in both cases, whether the database already existed or was just
                ' created.
                str1 = curpath + "\init.sql"



                ' The connection string is rebuilt here because on the "database already exists"
                ' path conndw still points at master.
                conndw = "Data Source=" & servername & ";Initial Catalog=" & DataBaseName & ";Provider=SQLOLEDB.1;User ID=sa;Password=" & sConnStrPassword(LoginPWD) & ";Persist Security Info=false;"
                Dim sr2 As StreamReader = New StreamReader(str1, System.Text.Encoding.Default)
                strsql = sr2.ReadToEnd()
                sr2.Close()
                errcode = executeSQLbyTran2(strsql, conndw)
                If errcode <> "" Then
                    TipMsg(errcode, Tips.错误)
                    Exit Sub
                End If

                ' After the scripts succeed, a new solution is started exactly as if its menu item
                ' had been clicked.
                menu新增解决方案_click(Nothing, Nothing)

                Me.Cursor = Cursors.Default
                TipMsg("成功初始化！", Tips.提示)

            End If

        Catch ex As Exception
            TipMsg(ex.Message, Tips.错误)
        Finally
            ' Resets the cursor on every path, including the early Exit Sub returns that skip the
            ' reset above.
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Saves the cube's basic properties whenever a value changes in the grid. A cubeid of 0 means
    ''' the cube has not been stored yet, so it is inserted; otherwise the existing row is updated.
    ''' </summary>
    Private Sub PropertyGrid1_PropertyValueChanged(ByVal s As Object, ByVal e As PropertyValueChangedEventArgs) Handles PropertyGrid1.PropertyValueChanged
        ComboBox20.Focus()
        ' Selecting the combo item whose text matches the chosen source view makes SelectedValue
        ' yield that view's id. If nothing matches, the index is -1 and CInt of the empty value
        ' gives a dsvid of 0.
        ComboBox20.SelectedIndex = ComboBox20.FindStringExact(myCUBE基本信息.来源视图)
        ' Quotes are doubled in all three text values because they are pasted into SQL literals.
        Dim fname As String = Replace(myCUBE基本信息.CUBE名称, "'", "''")
        Dim fdesc As String = Replace(myCUBE基本信息.CUBE说明, "'", "''")
        Dim fname_e As String = Replace(myCUBE基本信息.英文名称, "'", "''")
        dsvid = CInt(Me.ComboBox20.SelectedValue)
        If cubeid = 0 Then
            Me.strsql = "insert into t_cube(fname,fname_e,fdesc,fdsvid,folapid)  values('" + fname + "','" & fname_e & "','" + fdesc + "'," & CStr(dsvid) + "," & CStr(olapid) + ")"
            errcode = executeSQLbyTran1(strsql, conndw)
            If errcode <> "" Then
                TipMsg(errcode, Tips.错误)
                Exit Sub
            Else
                ' The new id is read back by name within the current OLAP database, so cubeid
                ' depends on that name lookup finding the row just inserted.
                strsql = "select fid from t_cube where fname='" + fname + "' and folapid=" + CStr(olapid)
                cubeid = getsqlvalue(strsql, conndw, "integer")
                ' setidarray and setupcube run only after cubeid is known, so the cube designer is
                ' set up with the new id.
                setidarray(Me.TabPage多维数据集设计.Text)
                setupcube()
            End If

        Else
            Me.strsql = String.Format("update t_cube set fname='{0}',fname_e='{1}',fdesc='{2}',fdsvid={3} where fid={4}", _
                                      fname, fname_e, fdesc, dsvid, cubeid)
            errcode = executeSQLbyTran1(strsql, conndw)
            If errcode <> "" Then
                TipMsg(errcode, Tips.错误)
                Exit Sub
            End If
        End If

        ' The dimension and measure lists and the cube tree become usable once the cube row
        ' exists.
        ListView10.Enabled = True
        ListView11.Enabled = True
        ListView12.Enabled = True
        ListView13.Enabled = True
        tvwcube1.Enabled = True
        ' Walks the menu tree path: solution node, then "OLAP数据库元数据", then this OLAP id, then
        ' "多维数据集". That branch is refreshed and the cube's node is selected so the tree matches
        ' the saved data.
        tvwcurnode = searchnode(tvwmenu.Nodes(0), projid.ToString, "解决方案：")
        tvwcurnode = searchnode(tvwcurnode, "OLAP数据库元数据", "")
        tvwcurnode = searchnode(tvwcurnode, olapid.ToString, "")
        tvwcurnode = searchnode(tvwcurnode, "多维数据集", "")
        refreshtvwmenu(tvwcurnode)
        Me.tvwmenu.SelectedNode = searchnode(tvwcurnode, cubeid.ToString, "")
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ' Clearing connid before setupconnstr opens the connection editor with no existing
        ' connection chosen.
        allowedit = True
        connid = 0
        setupconnstr()
    End Sub
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        menu新增OLAP_click(Nothing, Nothing)
    End Sub
    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        menu新增数据源视图_click(Nothing, Nothing)
    End Sub
    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        menu维度向导_click(Nothing, Nothing)
    End Sub
    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        menu新增CUBE_click(Nothing, Nothing)
    End Sub
    Private Sub ToolStripButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click
        Dim res As Integer
        res = MessageBox.Show("确定退出系统?", "提示!", MessageBoxButtons.YesNo)
        ' The End statement stops the whole process at once, without closing forms one by one.
        If res = DialogResult.Yes Then
            End
        End If

    End Sub
    ''-----度量值
    Private Sub PropertyGrid2_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PropertyGrid2.DragDrop
        ' Fills the measure generator from text dragged onto the grid. Text containing
        ' "[Measures]." comes from an existing measure or member. Other text such as
        ' "[机构].[机构重要信息].[机构标记名称]" is taken as a source field.
        Try
            ''[Measures].[其他金额2]  来自度量值以及成员维度
            ''[机构].[机构重要信息].[机构标记名称]  来源字段
            Dim thisinput As String()
            ' Both conditions are evaluated. The measure branch is used only when a cube tree node
            ' is selected; otherwise even "[Measures]." text falls through to the field branch.
            If e.Data.GetData(DataFormats.Text).ToString.IndexOf("[Measures].") >= 0 And tvwcube1.SelectedNode Is Nothing = False Then
                ' Strips the prefix and every "]", so "[Measures].[其他金额2]" gives 其他金额2.
                my生成度量值.度量值名称 = (e.Data.GetData(DataFormats.Text)).ToString.Replace("[Measures].[", "").Replace("]", "")
                my生成度量值.英文名称 = tvwcube1.SelectedNode.Tag
                ' For a measure source, the aggregation options are locked read-only. The field
                ' branch below unlocks them again.
                Me.myReadOnlyPropertyGridProperties.SetPropertyReadOnly(my生成度量值, "汇总", True)

                Me.myReadOnlyPropertyGridProperties.SetPropertyReadOnly(my生成度量值, "期初期末余额", True)
                Me.myReadOnlyPropertyGridProperties.SetPropertyReadOnly(my生成度量值, "最大最小值", True)
                Me.myReadOnlyPropertyGridProperties.SetPropertyReadOnly(my生成度量值, "计数", True)
                Me.myReadOnlyPropertyGridProperties.SetPropertyReadOnly(my生成度量值, "唯一计数", True)

            Else
                ' Splitting "[项目明细].[期末余额]" on "." gives "[项目明细]" and "[期末余额]". The second part,
                ' brackets included, becomes the name. The name is set before the checks below, so
                ' it stays set even when they exit early.
                thisinput = ((e.Data.GetData(DataFormats.Text))).ToString.Split(".")
                my生成度量值.度量值名称 = thisinput(1)
                my生成度量值.英文名称 = thisinput(1)
                If Sourcelistview.SelectedItems.Count = 0 Then Exit Sub
                If Sourcelistview.SelectedItems.Count > 1 Then TipMsg("只允许选择一个字段！", Tips.禁止) : Exit Sub
                ' A drop is accepted only from a list whose first column header contains both 事实表
                ' and 字段; from any other list nothing further happens.
                If Sourcelistview.Columns(0).Text.IndexOf("事实表") < 0 Or Sourcelistview.Columns(0).Text.IndexOf("字段") < 0 Then Exit Sub
                ' The field id is read from sub-item 1 of the single selected row.
                fieldid = CInt(Sourcelistview.SelectedItems.Item(0).SubItems(1).Text)
                my生成度量值.来源字段 = thisinput(1)

                Me.myReadOnlyPropertyGridProperties.SetPropertyReadOnly(my生成度量值, "汇总", False)
                Me.myReadOnlyPropertyGridProperties.SetPropertyReadOnly(my生成度量值, "期初期末余额", False)
                Me.myReadOnlyPropertyGridProperties.SetPropertyReadOnly(my生成度量值, "最大最小值", False)
                Me.myReadOnlyPropertyGridProperties.SetPropertyReadOnly(my生成度量值, "计数", False)
                Me.myReadOnlyPropertyGridProperties.SetPropertyReadOnly(my生成度量值, "唯一计数", False)
            End If
            ' On both paths every aggregation flag is reset and the time basis is copied from
            ' ComboBox19, so each drop starts from a blank option set.
            my生成度量值.汇总 = False
            my生成度量值.期初期末余额 = False
            my生成度量值.最大最小值 = False
            my生成度量值.计数 = False
            my生成度量值.唯一计数 = False
            my生成度量值.同比环比 = False
            my生成度量值.本年累计 = False
            my生成度量值.时间基于 = ComboBox19.Text
            PropertyGrid2.Refresh()
        Catch ex As Exception
            PropertyGrid2.Refresh()
        End Try
    End Sub
    Private Sub PropertyGrid2_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PropertyGrid2.DragEnter
        e.Effect = e.AllowedEffect
    End Sub
    ''' <summary>
    ''' Keeps 计数 and 唯一计数 from both being on. If both are True, the first test clears 唯一计数, so 计数
    ''' wins.
    ''' </summary>
    Private Sub PropertyGrid2_PropertyValueChanged(ByVal s As Object, ByVal e As PropertyValueChangedEventArgs) Handles PropertyGrid2.PropertyValueChanged
        If my生成度量值.计数 = True Then
            my生成度量值.唯一计数 = False
        End If
        If my生成度量值.唯一计数 = True Then
            my生成度量值.计数 = False
        End If
        ComboBox19.Focus()
        ' An exact text match syncs ComboBox19 with the time-basis property the user picked in the
        ' grid.
        ComboBox19.SelectedIndex = ComboBox19.FindStringExact(my生成度量值.时间基于)
        PropertyGrid2.Refresh()
    End Sub


    ''----计算成员
    Private Sub PropertyGrid3_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PropertyGrid3.DragDrop
        ' Dropping onto the calculated-member grid requires exactly one field selected in a
        ' fact-table field list.
        If Sourcelistview Is Nothing OrElse Sourcelistview.SelectedItems.Count = 0 Then
            Exit Sub
        Else
            If Sourcelistview.SelectedItems.Count > 1 Then TipMsg("只允许选择一个字段！", Tips.禁止) : Exit Sub
        End If
        If Sourcelistview.Columns(0).Text.IndexOf("事实表") < 0 Or Sourcelistview.Columns(0).Text.IndexOf("字段") < 0 Then Exit Sub
        fieldid = CInt(Sourcelistview.SelectedItems.Item(0).SubItems(1).Text)
        ''[项目明细].[期末余额]
        Dim thisinput As String() = ((e.Data.GetData(DataFormats.Text))).ToString.Split(".")

        Panel_Formula.Visible = False

        txt_FormulaValue.Text += thisinput(0) + "." + thisinput(1)
        ' The text box, the property and FormulaValue are all set to the same text.
        ' SelectedGridItemChanged then sees no pending edit and does not save it a second time.
        my计算成员.公式 = Me.txt_FormulaValue.Text
        FormulaValue = Me.txt_FormulaValue.Text
        ''----更新数据库
        memberid = CInt(TextBox76.Text)
        strsql = String.Format("update t_cubecalcmember set fformula='{0}' where fid={1}", sqlcode(my计算成员.公式, Chr(3)), memberid)
        errcode = executeSQLbyTran1(strsql, conndw)
        If errcode <> "" Then
            TipMsg(errcode, Tips.错误)
            Exit Sub
        Else
            PropertyGrid3.Refresh()
        End If

    End Sub
    Private Sub PropertyGrid3_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PropertyGrid3.DragEnter
        e.Effect = e.AllowedEffect
    End Sub
    Private Sub PropertyGrid3_PropertyValueChanged(ByVal s As Object, ByVal e As PropertyValueChangedEventArgs) Handles PropertyGrid3.PropertyValueChanged
        ' Any edited property causes the whole calculated member to be written back.
        PropertyGrid3_Save()
    End Sub
    ''' <summary>
    ''' Writes each column of t_cubecalcmember in its own statement, in the order nonempty, name,
    ''' English name, description, formula, type, visibility. Each statement runs only if the
    ''' previous one returned no error. An empty member name stops the chain after fnonempty has
    ''' already been written.
    ''' </summary>
    Private Sub PropertyGrid3_Save()
        ''----更新数据库
        memberid = CInt(TextBox76.Text)
        strsql = String.Format("update t_cubecalcmember set fnonempty='{0}' where fid={1}", Replace(my计算成员.非空行为, "'", "''"), memberid)
        errcode = executeSQLbyTran1(strsql, conndw)
        If errcode <> "" Then
            TipMsg(errcode, Tips.错误)
        Else
            If my计算成员.成员名称 = "" Then
                TipMsg("成员名称不允许为空！", Tips.错误)

            Else

                strsql = String.Format("update t_cubecalcmember set fname='{0}' where fid={1}", Replace(my计算成员.成员名称, "'", "''"), memberid)
                errcode = executeSQLbyTran1(strsql, conndw)
                If errcode <> "" Then
                    TipMsg(errcode, Tips.错误)
                Else
                    strsql = String.Format("update t_cubecalcmember set fname_e='{0}' where fid={1}", Replace(my计算成员.英文名称, "'", "''"), memberid)
                    errcode = executeSQLbyTran1(strsql, conndw)
                    If errcode <> "" Then
                        TipMsg(errcode, Tips.错误)

                    Else
                        strsql = String.Format("update t_cubecalcmember set fdesc='{0}' where fid={1}", Replace(my计算成员.说明, "'", "''"), memberid)
                        errcode = executeSQLbyTran1(strsql, conndw)
                        If errcode <> "" Then
                            TipMsg(errcode, Tips.错误)
                            Exit Sub
                        Else
                            ' The formula text box is copied back into the property first, so an
                            ' edit still in the box is what gets stored.
                            Me.my计算成员.公式 = Me.txt_FormulaValue.Text
                            strsql = String.Format("update t_cubecalcmember set fformula='{0}' where fid={1}", sqlcode(my计算成员.公式, Chr(3)), memberid)
                            errcode = executeSQLbyTran1(strsql, conndw)
                            If errcode <> "" Then
                                TipMsg(errcode, Tips.错误)
                                Exit Sub
                            Else

                                ComboBox23.Focus()
                                ' Matching the type text in ComboBox23 makes its SelectedValue the
                                ' code stored in ftype.
                                ComboBox23.SelectedIndex = ComboBox23.FindStringExact(my计算成员.类型)
                                strsql = String.Format("update t_cubecalcmember set ftype='{0}' where fid={1}", ComboBox23.SelectedValue, memberid)
                                errcode = executeSQLbyTran1(strsql, conndw)
                                If errcode <> "" Then
                                    TipMsg(errcode, Tips.错误)
                                    Exit Sub
                                Else

                                    ' The Boolean is formatted into the SQL as the text True or
                                    ' False.
                                    strsql = String.Format("update t_cubecalcmember set fisvisible='{0}' where fid={1}", my计算成员.是否显示, memberid)
                                    errcode = executeSQLbyTran1(strsql, conndw)
                                    If errcode <> "" Then
                                        TipMsg(errcode, Tips.错误)
                                        Exit Sub
                                    Else
                                        ' After all columns are saved, the cube tree branch is
                                        ' reloaded and the member's node is found again by its id
                                        ' under the selected node.
                                        refreshtvwcube1(Me.tvwcube1.SelectedNode)
                                        tvwcube1.SelectedNode = searchnode(tvwcube1.SelectedNode, memberid.ToString, "")
                                        PropertyGrid3.Refresh()

                                    End If

                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    '-----度量值
    Private Sub PropertyGrid4_PropertyValueChanged(ByVal s As Object, ByVal e As PropertyValueChangedEventArgs) Handles PropertyGrid4.PropertyValueChanged
        ' Saves an existing measure column by column, in the order name, English name,
        ' description, aggregation function, default flag. Each update runs only if the one before
        ' it succeeded. An empty name stops before any update.
        If my度量值.度量值名称 = "" Then
            TipMsg("度量值名称不允许为空！", Tips.错误)
        Else

            strsql = String.Format("update t_cubemeasure set fname='{0}' where fid={1}", Replace(my度量值.度量值名称, "'", "''"), measureid)
            errcode = executeSQLbyTran1(strsql, conndw)
            If errcode <> "" Then
                TipMsg(errcode, Tips.错误)
            Else
                strsql = String.Format("update t_cubemeasure set fname_e='{0}' where fid={1}", Replace(my度量值.英文名称, "'", "''"), measureid)
                errcode = executeSQLbyTran1(strsql, conndw)
                If errcode <> "" Then
                    TipMsg(errcode, Tips.错误)

                Else
                    strsql = String.Format("update t_cubemeasure set fdesc='{0}' where fid={1}", Replace(my度量值.说明, "'", "''"), measureid)
                    errcode = executeSQLbyTran1(strsql, conndw)
                    If errcode <> "" Then
                        TipMsg(errcode, Tips.错误)
                    Else
                        ComboBox31.Focus()
                        ' FindString matches on a prefix, so the first aggregation entry that
                        ' starts with the type text is chosen, and its SelectedValue goes into
                        ' faggfunction.
                        ComboBox31.SelectedIndex = ComboBox31.FindString(my度量值.类型)
                        strsql = String.Format("update t_cubemeasure set faggfunction='{0}' where fid={1}", ComboBox31.SelectedValue, measureid)
                        errcode = executeSQLbyTran1(strsql, conndw)
                        If errcode <> "" Then
                            TipMsg(errcode, Tips.错误)
                        Else
                            ' The Boolean is written as the text True or False.
                            strsql = String.Format("update t_cubemeasure set fisdefault='{0}' where fid={1}", my度量值.是否默认, measureid)
                            errcode = executeSQLbyTran1(strsql, conndw)
                            If errcode <> "" Then
                                TipMsg(errcode, Tips.错误)
                            Else
                                ' Reloads the tree branch, then reselects the measure's node by
                                ' its id.
                                refreshtvwcube1(Me.tvwcube1.SelectedNode)
                                tvwcube1.SelectedNode = searchnode(tvwcube1.SelectedNode, measureid.ToString, "")
                                PropertyGrid4.Refresh()
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''-----OLAP数据库
    Private Sub PropertyGrid5_PropertyValueChanged(ByVal s As Object, ByVal e As PropertyValueChangedEventArgs) Handles PropertyGrid5.PropertyValueChanged
        Dim fname As String = Replace(myOLAP数据库属性.OLAP数据库名称, "'", "''")
        Dim fdesc As String = Replace(myOLAP数据库属性.说明, "'", "''")
        Dim fserver As String = Replace(myOLAP数据库属性.服务器名称, "'", "''")
        ComboBox29.Focus()
        ' FindString matches on a prefix. If no version item matches, SelectedValue is Nothing and
        ' an empty version is written.
        ComboBox29.SelectedIndex = ComboBox29.FindString(myOLAP数据库属性.版本)
        Dim fversion As String = ComboBox29.SelectedValue
        If olapid = 0 Then
            Me.strsql = "insert into t_olap(fname,fdesc,fserver,fversion,fprojid)  values('" + fname + "','" + fdesc + "','" + fserver + "','" + fversion + "'," & CStr(projid) & ")"
            errcode = executeSQLbyTran1(strsql, conndw)
            If errcode <> "" Then
                TipMsg(errcode, Tips.错误)
                Exit Sub
            Else
                ' The id is read back by name within the current project, and setidarray then
                ' records it against the OLAP design tab.
                strsql = "select fid from t_olap where fname='" + fname + "' and fprojid=" + CStr(projid)
                olapid = getsqlvalue(strsql, conndw, "integer")
                setidarray(Me.TabPageOLAP数据库设计.Text)
            End If

        Else
            Me.strsql = String.Format("update t_olap set fname='{0}',fdesc='{1}',fserver='{2}',fversion='{3}' where fid={4}", _
                                         fname, fdesc, fserver, fversion, olapid)
            errcode = executeSQLbyTran1(strsql, conndw)
            If errcode <> "" Then
                TipMsg(errcode, Tips.错误)
                Exit Sub
            End If
        End If


        PropertyGrid5.Refresh()
        ' Only the "OLAP数据库元数据" branch of the current solution is refreshed, so a new or renamed
        ' database appears in the menu tree.
        tvwcurnode = searchnode(tvwmenu.Nodes(0), projid.ToString, "解决方案：")
        tvwcurnode = searchnode(tvwcurnode, "OLAP数据库元数据", "")

        refreshtvwmenu(tvwcurnode)
    End Sub
    Private Sub PropertyGrid3_SelectedGridItemChanged(ByVal sender As Object, ByVal e As SelectedGridItemChangedEventArgs) Handles PropertyGrid3.SelectedGridItemChanged
        ' Choosing the 公式 row opens the formula panel and records its starting text in
        ' FormulaValue. Choosing any other row hides the panel and saves only if the box text
        ' differs both from that starting text and from the current property. For example, a
        ' formula "A" edited to "A+B" is copied into the property and PropertyGrid3_Save is
        ' called.
        If PropertyGrid3.SelectedGridItem.Label = "公式" Then
            Panel_Formula.Visible = True
            txt_FormulaValue.Text = my计算成员.公式
            FormulaValue = my计算成员.公式
        Else
            Panel_Formula.Visible = False
            If txt_FormulaValue.Text <> FormulaValue Then
                If my计算成员.公式.Equals(txt_FormulaValue.Text) Then
                Else
                    my计算成员.公式 = txt_FormulaValue.Text
                    PropertyGrid3_Save()
                End If
            End If
        End If
    End Sub

    Private Sub txt_FormulaValue_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txt_FormulaValue.DragDrop
        ' Text dropped into the formula box must have at least two dot-separated parts, otherwise
        ' it is ignored. Only the first two parts are appended, then the formula is stored at
        ' once.
        Dim thisinput As String() = ((e.Data.GetData(DataFormats.Text))).ToString.Split(".")
        If thisinput.Length < 2 Then Exit Sub
        txt_FormulaValue.Text += thisinput(0) + "." + thisinput(1)
        my计算成员.公式 = Me.txt_FormulaValue.Text
        ''----更新数据库
        memberid = CInt(TextBox76.Text)
        strsql = String.Format("update t_cubecalcmember set fformula='{0}' where fid={1}", sqlcode(my计算成员.公式, Chr(3)), memberid)
        errcode = executeSQLbyTran1(strsql, conndw)
        If errcode <> "" Then
            TipMsg(errcode, Tips.错误)
            Exit Sub
        Else
            PropertyGrid3.Refresh()
        End If
    End Sub

    Private Sub txt_FormulaValue_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txt_FormulaValue.DragEnter
        ' Accepts whatever effect the drag source offers, so the DragDrop handler above can
        ' receive the drop.
        e.Effect = e.AllowedEffect

    End Sub

End Class
