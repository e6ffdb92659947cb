' frmmain members of the ETL package (theme) and task jobs: the SQL任务设计 page (its value maps,
' setupsqltask and the save, working with inittasktype and initsqlsource) and the removal of a
' package's variables. They use the t_task / t_taskvar columns that 003's createdtsx and dtsx2meta
' read and write.
Partial Public Class frmmain

    ' t_task.ftype of each task type (createdtsx: 1 SQL, 2 script, 3 OLAP, 4 data flow)
    Private Shared ReadOnly tasktypes() As String = {"SQL任务", "脚本任务", "OLAP任务", "数据流任务"}

    Private Sub TabPageSQL任务设计_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPageSQL任务设计.Enter
        getidarray(sender.Text)
    End Sub

    ''' <summary>The task types, the package's variable lists and its destination sources, once per opening.</summary>
    Private Sub TabPageSQL任务设计_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPageSQL任务设计.ParentChanged
        If Not isTabPage Then Exit Sub
        initlistcombo(ComboBox13, New Object() {1, 2, 3, 4}, tasktypes)
        GlobalClass._SQL任务设计_任务类型 = tasktypes
        inittaskvars()
        isTabPage = False
    End Sub

    ''' <summary>
    ''' CheckedListBox1/2 list the package's variables (those createdtsx puts in the package) and
    ''' ComboBox16 its SQL Server sources (the data-flow destinations).
    ''' </summary>
    Private Sub inittaskvars()
        Dim vars As DataTable = paramtable("select b.fname from t_themevars a join t_variables b on a.fvarid=b.fid where a.fthemeid=@p1 order by b.fname", themeid)
        For Each list As CheckedListBox In New CheckedListBox() {CheckedListBox1, CheckedListBox2}
            list.Items.Clear()
            For Each r As DataRow In vars.Rows
                list.Items.Add(r("fname").ToString)
            Next
        Next
        Dim dests As DataTable = paramtable("select b.fid,b.fname from t_themeconnstr a join t_connstr b on a.fconnid=b.fid where b.ftype=1 and a.fthemeid=@p1", themeid)
        bindcombo(ComboBox16, dests)
        GlobalClass._SQL任务设计_目的 = dests.Rows.Cast(Of DataRow).Select(Function(r) r("fname").ToString).ToArray
    End Sub

    Private Sub ComboBox13_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox13.SelectedIndexChanged
        If iscomboinit Then Exit Sub
        inittasktype()
        ' the rows inittasktype shows or hides (Mono's grid redraws the same object only on Refresh)
        PropertyGrid26.Refresh()
    End Sub

    ''' <summary>
    ''' Opens SQL任务设计 for taskid (0 = a new task of themeid): the t_task row in my任务属性 and
    ''' RichTextBox1, its type, source, connections and destination in ComboBox13-17, and its
    ''' t_taskvar rows as checks in CheckedListBox1/2 (through inittasktype).
    ''' </summary>
    Private Sub setupsqltask()
        SelectTabPages(TabPageSQL任务设计)
        ' the page may be open already, for another package
        inittaskvars()
        Dim tb As DataTable = paramtable("select * from t_task where fid=@p1", taskid)
        my任务属性.数据源 = ""
        my任务属性.目的 = ""
        my任务属性.目的表 = ""
        my任务属性.来源地址 = ""
        If tb.Rows.Count = 0 Then
            my任务属性.任务名称 = ""
            my任务属性.说明 = ""
            my任务属性.数据流任务之后 = False
            RichTextBox1.Text = ""
            my任务属性.任务类型 = combotext(ComboBox13, 1)
            inittasktype()
        Else
            Dim row As DataRow = tb.Rows(0)
            my任务属性.任务名称 = row("fname").ToString
            my任务属性.说明 = row("fdesc").ToString
            my任务属性.数据流任务之后 = CBool(row("fisafterdataflow"))
            RichTextBox1.Text = pub.sqldecode1(row("fsql").ToString, ChrW(3))
            my任务属性.任务类型 = combotext(ComboBox13, row("ftype"))
            inittasktype()
            If combotext(ComboBox14, row("fsqlsource")) <> "" Then my任务属性.SQL来源 = ComboBox14.Text
            my任务属性.数据源 = combotext(ComboBox15, row("fsourceconnid"))
            If CInt(row("ftype")) = 4 Then
                my任务属性.目的 = combotext(ComboBox16, row("fdestconnid"))
                If ComboBox16.SelectedIndex >= 0 Then ComboBox16_SelectedIndexChanged(ComboBox16, EventArgs.Empty)
                my任务属性.目的表 = combotext(ComboBox17, row("fdesttableid"))
                If ComboBox17.SelectedIndex >= 0 Then ComboBox17_SelectedIndexChanged(ComboBox17, EventArgs.Empty)
            End If
            initsqlsource()
            If my任务属性.任务类型 = "SQL任务" And my任务属性.SQL来源 = "文件" Then my任务属性.来源地址 = RichTextBox1.Text
        End If
        PropertyGrid26.SelectedObject = my任务属性
        PropertyGrid26.Refresh()
    End Sub

    ''' <summary>
    ''' Saves the task: its t_task row (type, source kind, connections, destination table, script
    ''' with its line breaks as ChrW(3) as createdtsx decodes them; a data flow reading a variable
    ''' keeps the variable's name) and, where the variable lists are shown, its t_taskvar rows
    ''' (read / source variables, and a script task's write variables with freadonly 0).
    ''' </summary>
    Private Sub ToolBar_SQLTaskSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolBar_SQLTaskSave.Click
        If my任务属性.任务名称 = "" Then
            TipMsg("请输入名称！", Tips.提示)
            Exit Sub
        End If
        If ComboBox13.SelectedIndex < 0 Then
            TipMsg("请选择任务类型！", Tips.提示)
            Exit Sub
        End If
        Dim ftype As Integer = CInt(ComboBox13.SelectedValue)
        Dim fsqlsource As Integer = CInt(Val(ComboBox14.SelectedValue & ""))
        Dim fsourceconnid As Integer = CInt(Val(ComboBox15.SelectedValue & ""))
        Dim fdestconnid, fdesttableid As Integer
        Dim fisafterdataflow As Boolean = my任务属性.数据流任务之后 And ftype <> 4
        Dim fsql As String = Replace(RichTextBox1.Text, vbLf, ChrW(3))
        If ftype = 4 Then
            fdestconnid = CInt(Val(ComboBox16.SelectedValue & ""))
            fdesttableid = CInt(Val(ComboBox17.SelectedValue & ""))
            If ComboBox14.Text <> "直接输入" Then fsql = If(CheckedListBox1.CheckedItems.Count > 0, CheckedListBox1.CheckedItems(0).ToString, "")
        End If
        Dim withvars As Boolean = GroupBox5.Visible Or GroupBox6.Visible
        Dim readvars As New List(Of String)
        For Each o As Object In CheckedListBox1.CheckedItems
            readvars.Add(o.ToString)
        Next
        Dim writevars As New List(Of String)
        If ftype = 2 Then
            For Each o As Object In CheckedListBox2.CheckedItems
                writevars.Add(o.ToString)
            Next
        End If
        Dim id As Integer = taskid
        errcode = paramtrans(Sub(run)
                                 If id = 0 Then
                                     run("insert into t_task(fname,fdesc,ftype,fsqlsource,fsql,fsourceconnid,fdestconnid,fdesttableid,fisafterdataflow,fthemeid,forder) select @p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10,isnull(max(forder),0)+1 from t_task where fthemeid=@p10", New Object() {my任务属性.任务名称, my任务属性.说明, ftype, fsqlsource, fsql, fsourceconnid, fdestconnid, fdesttableid, fisafterdataflow, themeid})
                                     id = CInt(run("select max(fid) from t_task where fthemeid=@p1", New Object() {themeid}))
                                 Else
                                     run("update t_task set fname=@p1,fdesc=@p2,ftype=@p3,fsqlsource=@p4,fsql=@p5,fsourceconnid=@p6,fdestconnid=@p7,fdesttableid=@p8,fisafterdataflow=@p9 where fid=@p10", New Object() {my任务属性.任务名称, my任务属性.说明, ftype, fsqlsource, fsql, fsourceconnid, fdestconnid, fdesttableid, fisafterdataflow, id})
                                 End If
                                 If withvars Then
                                     run("delete from t_taskvar where ftaskid=@p1", New Object() {id})
                                     Dim sql As String = "insert into t_taskvar(ftaskid,fvarid,forder,freadonly) select @p1,fid,@p2,@p3 from t_variables where fname=@p4 and fprojid=@p5"
                                     For i As Integer = 0 To readvars.Count - 1
                                         run(sql, New Object() {id, i, ftype = 2, readvars(i), projid})
                                     Next
                                     For i As Integer = 0 To writevars.Count - 1
                                         run(sql, New Object() {id, readvars.Count + i, False, writevars(i), projid})
                                     Next
                                 End If
                             End Sub)
        If errcode <> "" Then
            TipMsg(errcode, Tips.错误)
            Exit Sub
        End If
        taskid = id
        setidarray(TabPageSQL任务设计.Text)
        ' the package's task list is reloaded when a task or the task folder is selected
        If Not tvwmenu.SelectedNode Is Nothing AndAlso tvwmenu.SelectedNode.Text.IndexOf("任务") >= 0 Then
            Dim folder As TreeNode = tvwmenu.SelectedNode
            If folder.Text.IndexOf("任务：") >= 0 Then folder = folder.Parent
            refreshtvwmenu(folder)
            tvwmenu.SelectedNode = searchnode(folder, taskid.ToString, my任务属性.任务名称)
        End If
        TipMsg("保存成功！", Tips.提示)
    End Sub

    ''' <summary>Unlinks a variable from the package (all of them when none is selected), as menu删除dts数据源_click does for data sources; variables its tasks use stay.</summary>
    Private Sub menu删除dts变量_click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim tip As String
        Dim inuse As String = "select a.fvarid from t_taskvar a join t_task b on a.ftaskid=b.fid where b.fthemeid=@p1"
        If themevarid = 0 Then
            tip = "它会删除所有当前DTS的所有变量信息，继续吗？"
        Else
            If paramtable("select fid from t_themevars where fid=@p2 and fvarid in (" & inuse & ")", themeid, themevarid).Rows.Count > 0 Then
                pub.TipMsg("不允许删除正在使用的变量！", pub.Tips.禁止)
                Return
            End If
            tip = "它会删除当前DTS变量信息，继续吗？"
        End If
        If pub.TipMsg(tip, pub.Tips.询问1) <> DialogResult.OK Then Return
        errcode = paramtrans(Sub(run)
                                 If themevarid = 0 Then
                                     run("delete from t_themevars where fthemeid=@p1 and fvarid not in (" & inuse & ")", New Object() {themeid})
                                 Else
                                     run("delete from t_themevars where fthemeid=@p1 and fid=@p2", New Object() {themeid, themevarid})
                                 End If
                             End Sub)
        If errcode <> "" Then
            pub.TipMsg(errcode, pub.Tips.错误)
            Return
        End If
        refreshtvwmenu(tvwmenu.SelectedNode)
    End Sub

End Class
