' Handles the form's work on ETL themes, DTSX packages and shared data sources. Property-grid
' edits and toolbar clicks turn the current property objects into INSERT or UPDATE statements
' against conndw, then reload the tree view and reselect the touched node. The fields themeid and
' connid carry the current record between handlers: zero means a new record. After an insert, the
' new id is read back and stored with setidarray under the tab caption, and the tabs' Enter events
' restore it with getidarray. Package reading and generation are handed to a late-bound COM object
' chosen by sqlversion.
Partial Public Class frmmain
    Inherits System.Windows.Forms.Form

#Region " 当数据源改变时，更新连接串及相关属性 "

    ''' <summary>
    ''' Saves the theme after any property in the grid changes. ComboBox9 serves as a lookup: it is
    ''' positioned on the item whose text starts with 主题类型, so that its SelectedValue gives the type
    ''' code that is written to ftype.
    ''' </summary>
    Private Sub PropertyGrid16_PropertyValueChanged(ByVal s As Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles PropertyGrid16.PropertyValueChanged

        Dim dtsxname, dtsxdesc, connstr As String

        dtsxname = my数据转换主题属性.主题名称
        dtsxdesc = my数据转换主题属性.说明
        ComboBox9.SelectedIndex = ComboBox9.FindString(my数据转换主题属性.主题类型)
        Dim stype As Integer = CType(ComboBox9.SelectedValue, Integer)

        ' A themeid of zero means the theme is not stored yet, so a row is inserted; otherwise the
        ' row with that fid is updated in place.
        If themeid = 0 Then
            ' Single quotes in the name and description are doubled so they stay inside the SQL
            ' literals. The two Boolean properties are written as their string form inside quotes.
            strsql = "insert into t_theme(fname,fdesc,ftype,fprojid,fisetl,fautogen) " & _
            " values('" & Replace(dtsxname, "'", "''") & "','" & Replace(dtsxdesc, "'", "''") & "','" & ComboBox9.SelectedValue & "'," & projid & _
             ",'" & my数据转换主题属性.是否在ETL中执行 & "','" & my数据转换主题属性.是否自动生成系统预设任务 & "')"
            errcode = executeSQLbyTran1(strsql, conndw)
            ' executeSQLbyTran1 reports failure as a non-empty message. The handler shows it and
            ' stops, which skips the id lookup, the linking and the tree refresh.
            If errcode <> "" Then
                Call TipMsg(errcode, Tips.错误)
                Exit Sub
            End If
            ' The new fid is found by name within the project, so this relies on the name
            ' identifying a single theme per project.
            strsql = "select fid from t_theme where fname='" & Replace(dtsxname, "'", "''") & "' and fprojid=" & projid
            themeid = getsqlvalue(strsql, conndw, "integer")
            ' Stores the new themeid under this tab's caption, so that entering the tab later
            ' restores it through getidarray.
            Call setidarray(TabPage数据转换主题设计.Text) '设置themeid '

            ' Links the new theme to every connection of the project that has fsource 2 and ftype
            ' '1', one row per match. This is done only on insert, never on update.
            strsql = "insert into t_themeconnstr(fthemeid,fconnid)"
            strsql &= " select " & themeid & ",fid from t_connstr where fsource=2 and ftype='1' and fprojid=" & projid
            errcode = executeSQLbyTran1(strsql, conndw)
            If errcode <> "" Then
                TipMsg(errcode, Tips.错误)
                Exit Sub
            End If
        Else
            strsql = String.Format("update t_theme set fname='{0}',fdesc='{1}',ftype='{2}',fisetl='{3}',fautogen='{4}' where fid={5}", _
           Replace(dtsxname, "'", "''"), Replace(dtsxdesc, "'", "''"), ComboBox9.SelectedValue, my数据转换主题属性.是否在ETL中执行, my数据转换主题属性.是否自动生成系统预设任务, themeid)
            errcode = executeSQLbyTran1(strsql, conndw)
            If errcode <> "" Then
                TipMsg(errcode, Tips.错误)
                Exit Sub
            End If
        End If

        ' Walks from the root to the project node and then to its 数据转换元数据 child, and reloads that
        ' branch. It then reselects the theme by id and current name, so a renamed theme stays
        ' selected.
        tvwcurnode = CType(searchnode(tvwmenu.Nodes(0), projid.ToString, "解决方案："), TreeNode)
        tvwcurnode = CType(searchnode(tvwcurnode, "数据转换元数据", ""), TreeNode)
        Call refreshtvwmenu(tvwcurnode)
        tvwmenu.SelectedNode = CType(searchnode(tvwcurnode, themeid.ToString, dtsxname), TreeNode)
        PropertyGrid16.Refresh()

    End Sub
#End Region

#Region " 读取Dtsx文件 "
    ''' <summary>
    ''' Restores themeid from the value stored under this tab's caption.
    ''' </summary>
    Private Sub TabPage读取Dtsx文件_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage读取Dtsx文件.Enter
        Call getidarray(sender.Text) '设置themeid '
    End Sub
    ''' <summary>
    ''' Runs only while isTabPage is set and clears the flag at the end, so later parent changes do
    ''' nothing until the flag is set again. ComboBox8 and the grid's type list are both filled from
    ''' list 6, which keeps the grid text and the combo items aligned.
    ''' </summary>
    Private Sub TabPage读取Dtsx文件_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage读取Dtsx文件.ParentChanged
        If Not isTabPage Then Exit Sub
        my读取文件信息.文件名称 = ""
        Call initcombobox(6, ComboBox8)
        GlobalClass._读取DTSX文件_主题类型 = sqlexec.ProPertGridComboBoxValue(6, connectionString)
        isTabPage = False
    End Sub
    ''' <summary>
    ''' Setting Parent to Nothing removes the tab page from its tab control.
    ''' </summary>
    Private Sub Button21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TabPage读取Dtsx文件.Parent = Nothing

    End Sub
    Private Sub ToolBar_ReadDTSXobj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBar_ReadDTSXobj.Click

        ' When isdtsx is false, importing is refused once the project holds at least maxthemecount
        ' themes. For example, a count of 3 meets the limit of 3, so the prompt is shown and
        ' nothing is read.
        If Not isdtsx Then

            Dim maxthemecount As Int16
            maxthemecount = 3
            strsql = "select count(*) from t_theme where fprojid=" & projid
            If getsqlvalue(strsql, conndw, "integer") >= maxthemecount Then
                TipMsg("请购买软件后使用！", Tips.提示)
                Exit Sub
            End If
        End If

        If my读取文件信息.文件名称 = "" Then
            TipMsg("请选择文件！", Tips.提示)
            Exit Sub
        End If

        Dim sourcefile As String
        sourcefile = my读取文件信息.文件名称

        ' The ProgID depends on sqlversion: exactly "sql2005" selects one library and any other
        ' value selects the other. dtsx2meta and createdtsx are resolved late, at run time.
        Dim dll2meta As Object
        If sqlversion = "sql2005" Then
            dll2meta = CreateObject("dllpowerbidev.comclasstodtsx")
        Else
            dll2meta = CreateObject("dllpowerbidev2008.comclasstodtsx")
        End If
        ' Maps the chosen type text to its code through ComboBox8, in the same way the theme grid
        ' uses ComboBox9.
        ComboBox8.SelectedIndex = ComboBox8.FindString(my读取文件信息.主题类型)
        Dim stype As String = CType(ComboBox8.SelectedValue, String)
        Me.Cursor = Cursors.WaitCursor

        ' The password argument is passed only when the user chose to enter one; otherwise the
        ' four-argument call is made.
        If my读取文件信息.是否输入DTS文件密码 Then
            errcode = dll2meta.dtsx2meta(sourcefile, stype, conndw, projid, my读取文件信息.DTS文件密码2)
        Else
            errcode = dll2meta.dtsx2meta(sourcefile, stype, conndw, projid)
        End If

        Me.Cursor = Cursors.Default
        If errcode <> "" Then
            TipMsg(errcode, Tips.错误)
            Exit Sub
        End If

        ' The imported theme is taken to be the row with the highest fid in the project, so this
        ' assumes the import has just added the newest theme.
        strsql = "select max(fid) from t_theme where fprojid=" & projid
        themeid = getsqlvalue(strsql, conndw, "integer")
        Call setidarray(TabPage读取Dtsx文件.Text) '设置themeid '

        ' Links the imported theme to the project's fsource 2, ftype '1' connections, the same way
        ' a newly saved theme is linked.
        strsql = "insert into t_themeconnstr(fthemeid,fconnid)"
        strsql &= " select " & themeid & ",fid from t_connstr where fsource=2 and ftype='1' and fprojid=" & projid
        errcode = executeSQLbyTran1(strsql, conndw)
        If errcode <> "" Then
            TipMsg(errcode, Tips.错误)
            Exit Sub
        End If

        ' When a node whose text contains Dts包： is selected, its parent is used instead, so the
        ' reload happens on the level that lists the packages.
        If tvwmenu.SelectedNode.Text.IndexOf("Dts包：") >= 0 Then
            tvwmenu.SelectedNode = tvwmenu.SelectedNode.Parent
        End If
        Call refreshtvwmenu(tvwmenu.SelectedNode)
        PropertyGrid18.Refresh()

    End Sub
#End Region

#Region " 生成主题包对象 "

    ''' <summary>
    ''' Password passed as the last argument to createdtsx.
    ''' </summary>
    Private pwd As String
    Private Sub ToolBar_GenerationObj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolBar_GenerationObj.Click
        If my生成文件信息.生成路径 = "" Then
            TipMsg("请选择路径！", Tips.提示)
            Exit Sub
        End If
        Dim dtsxname As String = my生成文件信息.主题名称
        Dim dirname As String = my生成文件信息.生成路径

        ' fautogen is read as a string and converted to Boolean on assignment, so the stored text
        ' must be convertible. The theme save writes it as a Boolean's string form, for example
        ' 'True', which becomes True.
        strsql = "select fautogen from t_theme where fid=" & themeid
        Dim ftype As Boolean = getsqlvalue(strsql, conndw, "string")

        Dim dll2meta As Object
        If sqlversion = "sql2005" Then
            dll2meta = CreateObject("dllpowerbidev.comclasstodtsx")
        Else
            dll2meta = CreateObject("dllpowerbidev2008.comclasstodtsx")
        End If
        Me.Cursor = Cursors.WaitCursor
        ' Generates the package for the current project into 生成路径 under the name 主题名称; the sixth
        ' argument is fixed at False.
        errcode = dll2meta.createdtsx(conndw, dirname, dtsxname, projid, ftype, False, pwd)
        Me.Cursor = Cursors.Default
        If errcode <> "" Then
            TipMsg(errcode, Tips.错误)
            Exit Sub
        Else
        End If
    End Sub
#End Region

#Region " 生成主题包对象 "
    Private Sub Button23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TabPage生成Dtsx文件.Parent = Nothing

    End Sub


    ''' <summary>
    ''' Opens the OLE DB data link dialog, owned by this form through its window handle, and returns
    ''' the connection string it produces. With non-blank input the dialog edits that string, and
    ''' cancelling returns the input unchanged. With blank input, PromptNew builds a new connection.
    ''' </summary>
    Private Function BuildAdoConnection(ByVal ConnectionString As String) As String
        On Error GoTo HandleErr

        Dim cn As ADODB.Connection
        Dim vCount As MSDASC.DataLinks
        Dim H As System.IntPtr
        Dim SelectedConn As String

        If Trim(ConnectionString) <> "" Then
            cn = New ADODB.Connection
            cn.ConnectionString = ConnectionString
            vCount = New MSDASC.DataLinksClass
            With vCount
                H = Me.Handle()
                .hWnd = H.ToInt32()
                If .PromptEdit(cn) Then
                    SelectedConn = cn.ConnectionString
                Else
                    SelectedConn = ConnectionString
                End If
            End With
            vCount = Nothing
            cn = Nothing
        Else
            vCount = New MSDASC.DataLinksClass
            With vCount
                H = Me.Handle()
                .hWnd = H.ToInt32()
                cn = .PromptNew
                SelectedConn = cn.ConnectionString
            End With
            vCount = Nothing
            cn = Nothing
        End If
' Both the normal path and the error path end here. Errors are ignored while the references are
' released, then default error handling is restored before returning.
exit_sub:
        On Error Resume Next
        If cn Is Nothing Then
        Else
            cn = Nothing
        End If
        If vCount Is Nothing Then
        Else
            vCount = Nothing
        End If
        On Error GoTo 0
        Return SelectedConn
' Error 0 resumes at the next line, and -2147217805 clears the connection string and retries the
' failing line. Error 91 leaves with whatever SelectedConn holds. Any other error shows its number
' and description before leaving.
HandleErr:
        Select Case Err.Number
            Case 0
                Resume Next
            Case -2147217805
                cn.ConnectionString = ""
                Resume
            Case 91
                Resume exit_sub
            Case Else
        End Select
        Call TipMsg("发生错误:   " & Err.Number & vbCrLf & vbCrLf & Err.Description, Tips.提示)
        Resume exit_sub

    End Function
    ''' <summary>
    ''' Set by menu新增数据源_click. It decides whether ToolBar_DataSourceDesign is enabled when the data
    ''' source tab is set up.
    ''' </summary>
    Private allowedit As Boolean
#End Region

#Region " 定义多维数据源设计器数据源对象 "
    ''' <summary>
    ''' Keeps 数据源类型 in line with the connection string. The type code comes from case-sensitive
    ''' substring tests in which later matches override earlier ones; for example, a string
    ''' containing only MSOLAP.3 gives 2.
    ''' </summary>
    Private Sub PropertyGrid6_PropertyValueChanged(ByVal s As Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles PropertyGrid6.PropertyValueChanged
        If e.ChangedItem.Label = "数据源类型" Then
            If myOLAP数据源属性.连接串 <> "" Then
                Dim stype As Short = 1
                If myOLAP数据源属性.连接串.IndexOf("MSOLAP.3") >= 0 Then stype = 2
                If myOLAP数据源属性.连接串.IndexOf("MSOLAP.4") >= 0 Then stype = 3
                If myOLAP数据源属性.连接串.IndexOf("OLEDB") >= 0 Then stype = 1
                ' Selects each index in turn until the selected item's value equals the derived
                ' code, so ComboBox10 ends on the matching item.
                For i As Integer = 0 To ComboBox10.Items.Count - 1
                    ComboBox10.SelectedIndex = i
                    If ComboBox10.SelectedValue = stype Then
                        If myOLAP数据源属性.数据源类型 <> ComboBox10.Text Then
                            ' TipMsg returns the dialog result. If the user does not confirm with
                            ' OK, the grid value is reset to the type implied by the connection
                            ' string; otherwise ComboBox10 is moved to the type the user picked.
                            If TipMsg("修改后的数据源类型可能与实际不符，继续吗？", Tips.询问1) <> DialogResult.OK Then
                                myOLAP数据源属性.数据源类型 = ComboBox10.Text
                            Else
                                ComboBox10.SelectedIndex = ComboBox10.FindString(myOLAP数据源属性.数据源类型)
                            End If
                        End If
                        Exit For
                    End If
                Next
            End If
        End If
        If e.ChangedItem.Label = "连接串" Then
            If myOLAP数据源属性.连接串 <> "" Then
                ' The default here is 0 so that an unrecognised string can be detected. After the
                ' warning it falls back to 1, and the type is set without asking.
                Dim stype As Short = 0
                If myOLAP数据源属性.连接串.IndexOf("MSOLAP.3") >= 0 Then stype = 2
                If myOLAP数据源属性.连接串.IndexOf("MSOLAP.4") >= 0 Then stype = 3
                If myOLAP数据源属性.连接串.IndexOf("OLEDB") >= 0 Then stype = 1
                If stype = 0 Then
                    TipMsg("请确认选择的是OLEDB或Analysis Service数据源连接！", Tips.警告)
                    stype = 1
                End If
                For i As Integer = 0 To ComboBox10.Items.Count - 1
                    ComboBox10.SelectedIndex = i
                    If ComboBox10.SelectedValue = stype Then
                        myOLAP数据源属性.数据源类型 = ComboBox10.Text
                        Exit For
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Requires a name and a connection string. A connid of zero inserts the row with fsource 1,
    ''' reads its fid back by name within the project and stores it for this tab; otherwise the row
    ''' is updated and fsource is left as it was.
    ''' </summary>
    Private Sub ToolBarDataSourceDesign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBar_DataSourceDesign.Click

        If myOLAP数据源属性.数据源名称 = "" Then
            TipMsg("请输入名称！", Tips.提示)
            Exit Sub
        End If
        If myOLAP数据源属性.连接串 = "" Then
            TipMsg("数据源连接串不能为空！", Tips.提示)
            Exit Sub
        End If
        Dim connname As String = myOLAP数据源属性.数据源名称
        Dim conndesc As String = myOLAP数据源属性.说明
        ' ftype is the code of ComboBox10's current item, which the grid handler keeps matched to
        ' 数据源类型.
        Dim ftype As Integer = CType(ComboBox10.SelectedValue, Integer)
        If connid = 0 Then
            strsql = "insert into t_connstr(fname,fdesc,ftype,fconnstr,fprojid,fsource) " & _
            " values('" & Replace(connname, "'", "''") & "','" & Replace(conndesc, "'", "''") & "','" & ftype & "','" & _
            Replace(myOLAP数据源属性.连接串, "'", "''") & "'," & projid & ",1)"
            errcode = executeSQLbyTran1(strsql, conndw)
            If errcode <> "" Then
                TipMsg(errcode, Tips.错误)
                Exit Sub
            End If

            strsql = "select fid from t_connstr where fname='" & Replace(connname, "'", "''") & "' and fprojid=" & projid
            connid = getsqlvalue(strsql, conndw, "integer")
            Call setidarray(TabPage数据源设计.Text) '设置connid '
        Else
            strsql = String.Format("update t_connstr set fname='{0}',fdesc='{1}',ftype='{2}',fconnstr='{3}' where fid={4}", _
            Replace(connname, "'", "''"), Replace(conndesc, "'", "''"), ftype, Replace(myOLAP数据源属性.连接串, "'", "''"), connid)
            errcode = executeSQLbyTran1(strsql, conndw)
            If errcode <> "" Then
                TipMsg(errcode, Tips.错误)
                Exit Sub
            End If
        End If
        PropertyGrid6.Refresh()

        ' Reloads the project branch before going down to 共享元数据 and then 共享数据源, where the saved
        ' connection is selected by id and name.
        tvwcurnode = CType(searchnode(tvwmenu.Nodes(0), projid.ToString, "解决方案："), TreeNode)
        Call refreshtvwmenu(tvwcurnode)
        tvwcurnode = CType(searchnode(tvwcurnode, "共享元数据", ""), TreeNode)
        tvwcurnode = CType(searchnode(tvwcurnode, "共享数据源", ""), TreeNode)
        tvwmenu.SelectedNode = CType(searchnode(tvwcurnode, connid.ToString, connname), TreeNode)
        TipMsg("成功保存数据源信息！", Tips.提示)

    End Sub
    Private Sub TabPage数据源设计_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage数据源设计.Enter
        Call getidarray(sender.Text) '设置themeid '
    End Sub
    ''' <summary>
    ''' Runs once per setting of isTabPage. Saving is enabled only when allowedit is set, and both
    ''' the combo and the grid's type list come from list 8.
    ''' </summary>
    Private Sub TabPage数据源设计_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage数据源设计.ParentChanged
        If Not isTabPage Then Exit Sub
        If allowedit Then
            ToolBar_DataSourceDesign.Enabled = True
        Else
            ToolBar_DataSourceDesign.Enabled = False
        End If

        Call initcombobox(8, ComboBox10)
        GlobalClass._OLAP数据源设计_数据源类型 = sqlexec.ProPertGridComboBoxValue(8, connectionString)
        isTabPage = False
    End Sub

    ''' <summary>
    ''' Rebuilds the items each time the menu opens, so the enabled state of 初始化时间表 follows connid
    ''' at that moment: it is disabled while connid is 0.
    ''' </summary>
    Private Sub CMenu数据源_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMenu数据源.Opening
        Me.CMenu数据源.Items.Clear()
        Dim m_menu新增数据源 As New ToolStripMenuItem
        m_menu新增数据源.Text = "新增数据源"
        AddHandler m_menu新增数据源.Click, AddressOf menu新增数据源_click
        Me.CMenu数据源.Items.Add(m_menu新增数据源)
        Dim m_menu删除数据源 As New ToolStripMenuItem
        m_menu删除数据源.Text = "删除数据源"
        AddHandler m_menu删除数据源.Click, AddressOf menu删除数据源_click
        Me.CMenu数据源.Items.Add(m_menu删除数据源)
        Dim m_menu时间表 As New ToolStripMenuItem
        m_menu时间表.Text = "初始化时间表"
        AddHandler m_menu时间表.Click, AddressOf menu时间表_click
        Me.CMenu数据源.Items.Add(m_menu时间表)
        If connid = 0 Then
            m_menu时间表.Enabled = False
        Else
            m_menu时间表.Enabled = True
        End If
        Dim m_menu刷新 As New ToolStripMenuItem
        m_menu刷新.Text = "刷新"
        AddHandler m_menu刷新.Click, AddressOf menu刷新_click
        Me.CMenu数据源.Items.Add(m_menu刷新)
    End Sub

    ''' <summary>
    ''' Starting with connid 0 makes the next save an insert, and allowedit enables the save button
    ''' the next time the tab is set up.
    ''' </summary>
    Private Sub menu新增数据源_click(ByVal sender As Object, ByVal e As System.EventArgs)

        allowedit = True
        connid = 0
        setupconnstr()

    End Sub
    ''' <summary>
    ''' Deletes data sources whose fsource is not 2, with NULL counted as 0. It deletes all of them
    ''' in the project when connid is 0, otherwise only the current one, and only after the user
    ''' confirms with OK.
    ''' </summary>
    Private Sub menu删除数据源_click(ByVal sender As Object, ByVal e As System.EventArgs)
        '清空所有对象
        Dim cmd As New ADODB.Connection
        Dim tmpcount As Integer
        Dim descstr As String
        Dim rec As New ADODB.Recordset

        cmd.Open(conndw)
        Try
        If connid = 0 Then
            strsql = "select * from t_connstr where isnull(fsource,0)<>2 and fprojid=" & projid
            descstr = "它会删除当前解决方案的所有数据源信息，继续吗？"
        Else
            strsql = "select * from t_connstr where isnull(fsource,0)<>2 and  fprojid=" & projid & " and fid=" & connid
            descstr = "它会删除当前数据源信息，继续吗？"
        End If
        tmpcount = TipMsg(descstr, Tips.询问1)
        If tmpcount <> DialogResult.OK Then Exit Sub
        rec = cmd.Execute(strsql)
        If rec.EOF Then Exit Sub
        strsql = ""
        While Not rec.EOF

            ' Each row is deleted by its own executeSQLbyTran1 call. A failure stops the loop at
            ' that row and reports its fname, while the rows before it were sent in separate
            ' calls.
            strsql = " delete from t_connstr where fid=" & rec.Fields("fid").Value
            errcode = executeSQLbyTran1(strsql, conndw)
            If errcode <> "" Then
                Call TipMsg("删除对象[" & rec.Fields("fname").Value & "]时发生错误：" & errcode, Tips.错误)
                Exit Sub
            End If
            rec.MoveNext()
        End While
        tvwcurnode = CType(searchnode(tvwmenu.Nodes(0), projid.ToString, "解决方案："), TreeNode)
        Call refreshtvwmenu(tvwcurnode)
        tvwcurnode = CType(searchnode(tvwcurnode, "共享元数据", ""), TreeNode)
        tvwcurnode = CType(searchnode(tvwcurnode, "共享数据源", ""), TreeNode)
        Finally
            ' Runs on every exit, including the early Exit Sub paths, and closes the recordset and
            ' the connection only if they are open.
            If rec IsNot Nothing AndAlso rec.State = ADODB.ObjectStateEnum.adStateOpen Then rec.Close()
            If cmd.State = ADODB.ObjectStateEnum.adStateOpen Then cmd.Close()
        End Try
    End Sub

#End Region

End Class
