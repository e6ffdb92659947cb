' Drives the task-settings part of the main form. inittasktype reconfigures the property grid,
' combo boxes, group boxes and toolbars to match the task type in ComboBox13. It also reads the
' task's linked variables through ADODB queries keyed by the shared taskid field. The context-menu
' handlers rebuild their items each time they open. Delete and move compose SQL against t_task and
' t_taskvar, run it through sqlexec.executeSQLbyTran1 on conndw, and then call refreshtvwmenu.
' Changes to ComboBox14 route to initsqlsource unless iscomboinit is set, and the remaining
' handlers fill ListView15 and highlight ListBox2 during drag-over.
Imports ADODB
Partial Public Class frmmain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Id of the task being edited. A value of 0 makes the delete handler remove every task of
    ''' themeid, and menu新增任务_click sets 0 before calling setupsqltask. The t_taskvar lookups use it
    ''' as their key, and the move handlers use it to reselect the moved node.
    ''' </summary>
    Private taskid As Integer

#Region "信息表设置-任务属性初始化"
    ''' <summary>
    ''' The four If blocks are independent, so a type text matching none of them leaves the panels
    ''' unchanged; only 来源地址 is hidden and the grid is rebound. Each block loads ComboBox14 with
    ''' code 10, 12 or 11, picks a default index and copies its text into my任务属性.SQL来源 before
    ''' showing or hiding properties and panels.
    ''' </summary>
    Private Sub inittasktype()
        Dim oconnection As New ADODB.Connection
        Dim oRs As New ADODB.Recordset
        Dim lll As Point
        Dim lll1 As Point
        oconnection.Open(conndw)
        ' 来源地址 is hidden for every type here; initsqlsource shows it again only for SQL任务 with the
        ' 文件 source.
        myReadOnlyPropertyGridProperties.SetPropertyVisibility(my任务属性, "来源地址", False)
        If ComboBox13.Text = "SQL任务" Then
            initcombobox(10, ComboBox14)
            ' GlobalClass._SQL任务设计_SQL来源 is filled from the same code 10 that was just used to
            ' fill ComboBox14.
            GlobalClass._SQL任务设计_SQL来源 = sqlexec.ProPertGridComboBoxValue(10, connectionString)
            ComboBox14.SelectedIndex = 0
            my任务属性.SQL来源 = ComboBox14.Text
            ComboBox14.Enabled = True
            myReadOnlyPropertyGridProperties.SetPropertyReadOnly(my任务属性, "SQL来源", False)
            ' Lists connections linked to the current theme, excluding types 2, 3, 4 and 6. The
            ' same query fills both ComboBox15 and GlobalClass._SQL任务设计_数据源, so the two hold the
            ' same entries.
            strsql = "select b.fid,b.fname from t_themeconnstr a join t_connstr b on a.fconnid=b.fid where b.ftype not in (2,3,4,6) and a.fthemeid=" & themeid
            initcombobox1(strsql, "fname", "fid", ComboBox15)
            GlobalClass._SQL任务设计_数据源 = sqlexec.ProPertGridComboBoxValue2(strsql, connectionString)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my任务属性, "数据源", True)
            GroupBox8.Visible = True
            GroupBox8.Text = "SQL脚本"
            RichTextBox1.Visible = True
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my任务属性, "数据流任务之后", True)
            GroupBox5.Visible = False
            GroupBox6.Visible = False
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my任务属性, "目的", False)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my任务属性, "目的表", False)
            ListView15.Visible = False
            GroupBox15.Visible = False
            ToolBar_SQLTest.Visible = True
            ToolBar_CreateScript.Visible = True
            ' Drops any result grid left over from a previously shown task.
            DataGridView5.DataSource = Nothing
        End If
        If ComboBox13.Text = "脚本任务" Then
            initcombobox(10, ComboBox14)
            ComboBox14.SelectedIndex = 0
            my任务属性.SQL来源 = ComboBox14.Text
            myReadOnlyPropertyGridProperties.SetPropertyReadOnly(my任务属性, "SQL来源", True)
            '由于ssis中脚本任务只能写活格vba代码，所以adbcsql决定只读，并且恒为10
            ComboBox14.Enabled = False
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my任务属性, "数据源", False)

            GroupBox8.Visible = True
            GroupBox8.Text = "脚本代码"
            RichTextBox1.Visible = True
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my任务属性, "数据流任务之后", True)
            GroupBox5.Visible = True
            GroupBox5.Text = "读入变量"
            ' Checks are cleared first so marks from a previously loaded task do not carry over.
            ' Each variable linked to taskid with freadonly=1 then gets its item checked.
            clearcheckedlist(CheckedListBox1)
            strsql = "select b.fname from t_taskvar a join t_variables b on a.fvarid=b.fid where a.ftaskid=" & taskid & " and freadonly=1"
            oRs = oconnection.Execute(strsql)
            Do While oRs.EOF = False
                ' FindString returns -1 when no item starts with the name, so such variables are
                ' skipped. Otherwise the first item beginning with that text is checked.
                If CheckedListBox1.FindString(oRs.Fields("fname").Value) >= 0 Then
                    CheckedListBox1.SetItemChecked(CheckedListBox1.FindString(oRs.Fields("fname").Value), True)
                End If
                oRs.MoveNext()
            Loop
            GroupBox6.Visible = True
            clearcheckedlist(CheckedListBox2)
            ' Same pattern for rows with freadonly=0, which are marked in CheckedListBox2 under
            ' GroupBox6.
            strsql = "select b.fname from t_taskvar a join t_variables b on a.fvarid=b.fid where a.ftaskid=" & taskid & " and freadonly=0"
            oRs = oconnection.Execute(strsql)
            Do While oRs.EOF = False
                If CheckedListBox2.FindString(oRs.Fields("fname").Value) >= 0 Then
                    CheckedListBox2.SetItemChecked(CheckedListBox2.FindString(oRs.Fields("fname").Value), True)
                End If
                oRs.MoveNext()
            Loop
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my任务属性, "目的", False)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my任务属性, "目的表", False)
            ListView15.Visible = False
            GroupBox15.Visible = False
            ToolBar_SQLTest.Visible = False
        End If
        If ComboBox13.Text = "OLAP任务" Then
            initcombobox(12, ComboBox14)  '12是ole连接
            ' OLAP defaults to index 1 rather than 0 of the list loaded for code 12.
            ComboBox14.SelectedIndex = 1
            my任务属性.SQL来源 = ComboBox14.Text
            ComboBox14.Enabled = True
            myReadOnlyPropertyGridProperties.SetPropertyReadOnly(my任务属性, "SQL来源", False)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my任务属性, "数据源", True)
            ' Only connection types 2 and 3 are offered for OLAP, which are among the types
            ' excluded for SQL and data-flow tasks.
            strsql = "select b.fid,b.fname from t_themeconnstr a join t_connstr b on a.fconnid=b.fid where b.ftype in (2,3) and a.fthemeid=" & themeid
            initcombobox1(strsql, "fname", "fid", ComboBox15)
            GlobalClass._SQL任务设计_数据源 = sqlexec.ProPertGridComboBoxValue2(strsql, connectionString)
            GroupBox8.Visible = True
            RichTextBox1.Visible = True
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my任务属性, "数据流任务之后", True)
            GroupBox6.Visible = False
            GroupBox5.Visible = True
            GroupBox5.Text = "来源变量"
            clearcheckedlist(CheckedListBox1)
            ' There is no freadonly filter here, so every variable linked to the task is checked.
            ' The one-item rule in CheckedListBox1_SelectedIndexChanged applies only to user
            ' selections, so loading can leave several items checked.
            strsql = "select b.fname from t_taskvar a join t_variables b on a.fvarid=b.fid where a.ftaskid=" & taskid
            oRs = oconnection.Execute(strsql)
            Do While oRs.EOF = False
                If CheckedListBox1.FindString(oRs.Fields("fname").Value) >= 0 Then
                    CheckedListBox1.SetItemChecked(CheckedListBox1.FindString(oRs.Fields("fname").Value), True)
                End If
                oRs.MoveNext()
            Loop
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my任务属性, "目的", False)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my任务属性, "目的表", False)
            ListView15.Visible = False
            GroupBox15.Visible = False
            ToolBar_SQLTest.Visible = False
            ToolBar_CreateScript.Visible = False
        End If
        ' Data-flow tasks get both a source and a target. ComboBox15 gets the same source list as
        ' SQL tasks, and ComboBox16 gets only type-1 connections. 目的, 目的表, ListView15 and
        ' GroupBox15 are shown instead of the variable panels.
        If ComboBox13.Text = "数据流任务" Then
            Me.initcombobox(11, ComboBox14)    '11是ado连接
            GlobalClass._SQL任务设计_SQL来源 = sqlexec.ProPertGridComboBoxValue(11, connectionString)
            ComboBox14.SelectedIndex = 0
            my任务属性.SQL来源 = ComboBox14.Text
            ComboBox14.Enabled = True
            myReadOnlyPropertyGridProperties.SetPropertyReadOnly(my任务属性, "SQL来源", False)
            strsql = "select b.fid,b.fname from t_themeconnstr a join t_connstr b on a.fconnid=b.fid where b.ftype not in (2,3,4,6) and a.fthemeid=" & themeid
            initcombobox1(strsql, "fname", "fid", ComboBox15)
            GlobalClass._SQL任务设计_数据源 = sqlexec.ProPertGridComboBoxValue2(strsql, connectionString)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my任务属性, "数据源", True)
            strsql = "select b.fid,b.fname from t_themeconnstr a join t_connstr b on a.fconnid=b.fid where b.ftype =1 and a.fthemeid=" & themeid
            initcombobox1(strsql, "fname", "fid", ComboBox16)
            GlobalClass._SQL任务设计_目的 = sqlexec.ProPertGridComboBoxValue2(strsql, connectionString)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my任务属性, "目的", True)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my任务属性, "目的表", True)
            ListView15.Visible = True
            GroupBox8.Visible = True
            GroupBox8.Text = "SQL脚本"
            RichTextBox1.Visible = True
            ' 数据流任务之后 is hidden only for this type; the other three types show it.
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my任务属性, "数据流任务之后", False)
            GroupBox5.Visible = False
            GroupBox6.Visible = False
            GroupBox15.Visible = True
            ToolBar_SQLTest.Visible = True
            ToolBar_CreateScript.Visible = True
            DataGridView5.DataSource = Nothing
        End If
        ' Assigning SelectedObject after all the visibility and read-only changes makes the grid
        ' display the new settings.
        PropertyGrid26.SelectedObject = my任务属性
        oconnection.Close()
    End Sub
    ''' <summary>
    ''' Acts only when GroupBox5 is labelled 来源变量, a label set by inittasktype for OLAP and by
    ''' initsqlsource for data-flow tasks whose source is not 直接输入. Empty text means no item is
    ''' selected.
    ''' </summary>
    Private Sub CheckedListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckedListBox1.SelectedIndexChanged
        If CheckedListBox1.Text = "" Then
            Exit Sub
        End If
        '如果读入checklistbox中选中了某个变量，那么则自动判定是否为字符类型
        If GroupBox5.Text = "来源变量" Then
            Dim str机构, str机构1 As String
            str机构 = CheckedListBox1.Text
            ' Looks up the type name of the selected variable in t_type class 7 within projid.
            ' Apostrophes are doubled so the name stays inside the SQL literal.
            strsql = "select b.fname from t_variables a join t_type b on a.fdatatype=b.fitemid where b.fclassid=7 and a.fname='" & str机构.Replace("'", "''") & "' and a.fprojid=" & projid
            str机构1 = sqlexec.getsqlvalue(strsql, conndw, "string")
            ' Any type name other than string, compared case-insensitively, is refused with a
            ' message and the item is unchecked. For example, a variable typed Int32 is unchecked
            ' immediately.
            If str机构1.ToString.ToLower <> "string" Then
                pub.TipMsg("来源变量必须是字符类型！", pub.Tips.禁止)
                CheckedListBox1.SetItemChecked(CheckedListBox1.SelectedIndex, False)
                Exit Sub
            End If
            '设置了checklistbox只能选中一个来源变量
            Dim jj0, j0 As Int16
            ' The index is found by text prefix. If that item is checked, every other item is
            ' unchecked, so at most one stays checked. For example, with A checked, checking C
            ' leaves only C checked.
            j0 = CheckedListBox1.FindString(CheckedListBox1.Text)
            If CheckedListBox1.GetItemChecked(j0) = True Then
                For jj0 = 0 To CheckedListBox1.Items.Count - 1
                    If jj0 <> j0 Then
                        If CheckedListBox1.GetItemChecked(jj0) = True Then
                            CheckedListBox1.SetItemChecked(jj0, False)
                        End If
                    Else
                        CheckedListBox1.SetItemChecked(jj0, True)
                    End If
                Next
            End If
        End If
    End Sub
#End Region
#Region "任务节点快捷菜单"
#Region "任务主节点右键菜单"
    ''' <summary>
    ''' Items are cleared and rebuilt on every opening, so each menu shows fresh items with a single
    ''' handler attached to each.
    ''' </summary>
    Private Sub CMenu任务_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMenu任务.Opening
        CMenu任务.Items.Clear()
        Dim c11 As New ToolStripMenuItem
        c11.Text = "新增任务"
        AddHandler c11.Click, AddressOf menu新增任务_click
        CMenu任务.Items.Add(c11)
        Dim c12 As New ToolStripMenuItem
        c12.Text = "删除所有任务"
        AddHandler c12.Click, AddressOf menu删除任务_click
        CMenu任务.Items.Add(c12)
        Dim c13 As New ToolStripMenuItem
        c13.Text = "刷新"
        AddHandler c13.Click, AddressOf menu刷新_click
        CMenu任务.Items.Add(c13)
    End Sub
    Private Sub menu新增任务_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' With taskid reset to 0, setupsqltask runs with no current task id.
        taskid = 0
        Call setupsqltask()
    End Sub
    ''' <summary>
    ''' The scope depends on taskid: 0 removes every task of themeid, and any other value removes
    ''' only that task. In both cases the t_taskvar rows are deleted before the t_task rows, and the
    ''' two statements are joined with ChrW(2) into one executeSQLbyTran1 call.
    ''' </summary>
    Private Sub menu删除任务_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim flag0 As Integer
        Dim str0 As String
        If taskid = 0 Then
            str0 = "它会删除当前数据转换主题的所有任务信息，继续吗？"
            strsql = "delete from t_taskvar where ftaskid in (select fid from t_task where fthemeid=" & themeid & ")"
            strsql = strsql & ChrW(2)
            strsql = strsql & " delete from t_task where fthemeid=" & themeid
        Else
            str0 = "它会删除当前任务信息，继续吗？"
            strsql = "delete from t_taskvar where ftaskid=" & taskid
            strsql = strsql & ChrW(2)
            strsql = strsql & " delete from t_task where fthemeid=" & themeid & " and fid=" & taskid
        End If
        flag0 = pub.TipMsg(str0, pub.Tips.询问1)
        ' Nothing is deleted unless the prompt returns 1.
        If flag0 <> 1 Then Exit Sub
        errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
        ' A non-empty errcode is shown to the user; the tree is refreshed only when it is empty.
        If errcode <> "" Then
            pub.TipMsg(errcode, pub.Tips.错误)
        Else
            refreshtvwmenu(tvwmenu.SelectedNode)
        End If
    End Sub
#End Region
#Region "任务子节点右键菜单"
    Private Sub CMenu任务1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMenu任务1.Opening
        CMenu任务1.Items.Clear()
        Dim c111 As New ToolStripMenuItem
        c111.Text = "新增任务"
        AddHandler c111.Click, AddressOf menu新增任务_click
        CMenu任务1.Items.Add(c111)
        Dim c112 As New ToolStripMenuItem
        c112.Text = "删除任务"
        AddHandler c112.Click, AddressOf menu删除任务_click
        CMenu任务1.Items.Add(c112)
        ' Move items are added only when the node text lacks 数据流任务, so data-flow nodes cannot be
        ' moved from this menu.
        If tvwmenu.SelectedNode.Text.ToString.IndexOf("数据流任务") < 0 Then
            Dim c113 As New ToolStripMenuItem
            c113.Text = "上移任务"
            AddHandler c113.Click, AddressOf menu上移对象_click
            CMenu任务1.Items.Add(c113)
            Dim c114 As New ToolStripMenuItem
            c114.Text = "下移任务"
            AddHandler c114.Click, AddressOf menu下移对象_click
            CMenu任务1.Items.Add(c114)
        End If
        Dim c115 As New ToolStripMenuItem
        c115.Text = "刷新"
        AddHandler c115.Click, AddressOf menu刷新_click
        CMenu任务1.Items.Add(c115)
    End Sub
#Region "上移对象"
    ''' <summary>
    ''' Moves the selected task above its previous sibling by rewriting forder in t_task. taskid and
    ''' orderid describe the moving task. Sibling nodes carry a task id in Name and an order in Tag.
    ''' </summary>
    Private Sub menu上移对象_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim d2 As System.Windows.Forms.TreeNode
        d2 = tvwmenu.SelectedNode.PrevNode
        ' The first node cannot move up; a hint is shown and nothing changes.
        If d2 Is Nothing Then
            pub.TipMsg("已经到最顶端！", pub.Tips.提示)
            Exit Sub
        End If
        Dim str0 As String
        ' Int16 holds ids and orders up to 32767; larger values raise an overflow on assignment.
        Dim flag1, flag2, flag3, flag0 As Int16
        str0 = tvwmenu.SelectedNode.Text
        flag1 = taskid
        flag2 = orderid
        '由于主题下有常规任务信息、数据流任务信息两大块，所以要分别处理
        If d2.Text.IndexOf("数据流任务：") >= 0 Then
            '涉及3种情况：1：到数据流任务之上的常规任务信息（则要先找到数据流任务对应的排序号）。
            '2：到数据流任务之上的常规任务信息（则要先找到数据流任务对应的排序号）。
            '3：在数据流任务之内任务先上移（但是数据流任务前面没有常规任务）
            strsql = "select fid from t_task where fthemeid=" & themeid & " and  fisafterdataflow=0 order by forder desc"
            ' When the previous sibling is a data-flow node, the target is the task with
            ' fisafterdataflow=0 and the highest forder. A result of 0 is treated as none found,
            ' and the first ftype=4 task is used instead.
            flag3 = sqlexec.getsqlvalue(strsql, conndw, "integer")
            If flag3 = 0 Then
                strsql = "select fid from t_task where fthemeid=" & themeid & " and  ftype=4 order by forder "
                flag3 = sqlexec.getsqlvalue(strsql, conndw, "integer")
            End If
            ' The target node is found under the parent by its id. Its Tag plus 1 becomes the
            ' moving task's forder, and fisafterdataflow is cleared. For example, a target Tag of
            ' 5 gives forder 6.
            d2 = searchnode(tvwmenu.SelectedNode.Parent, flag3.ToString, "")
            flag3 = d2.Name
            flag0 = d2.Tag
            strsql = " update t_task set forder=" & flag0 + 1 & ",fisafterdataflow=0 where fid=" & flag1
        Else
            '这里上移任务，因为前面没有数据流任务了，所以下面没法用节点的fisafterdataflow属性来判断任务是应答在数据流任务前面，
            flag3 = d2.Name
            flag0 = d2.Tag
            ' Equal orders cannot be swapped, so every other task of the theme with forder at or
            ' above orderid is shifted up by one. For example, if both are at 3, the moving task
            ' keeps 3 and the previous task becomes 4.
            If flag0 = flag2 Then
                strsql = "update t_task set forder=forder+1 where forder>=" & flag2 & " and fid<>" & flag1 & " and fthemeid=" & themeid
            Else
                ' Otherwise the two tasks swap forder. For example, a moving task at 4 and a
                ' previous task at 3 end at 3 and 4.
                strsql = " update t_task set forder=" & flag0 & " where fid=" & flag1
                strsql = strsql & ChrW(2)
                strsql = strsql & " update t_task set forder=" & flag2 & " where fid=" & flag3
            End If
        End If
        ' A failure is reported, but the tree is refreshed either way. The moved task is then
        ' reselected by taskid and its saved text str0.
        errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
        If errcode <> "" Then
            pub.TipMsg(errcode, pub.Tips.错误)
        End If
        refreshtvwmenu(tvwmenu.SelectedNode)
        tvwmenu.SelectedNode = searchnode(tvwmenu.SelectedNode, taskid.ToString, str0)
    End Sub

#End Region
#Region "下移对象"
    ''' <summary>
    ''' Mirror of menu上移对象_click using NextNode. Crossing a data-flow node targets the first task
    ''' with fisafterdataflow=1, or failing that the last ftype=4 task. The moving task is placed at
    ''' the target's order minus 1 with fisafterdataflow set.
    ''' </summary>
    Private Sub menu下移对象_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim d2 As System.Windows.Forms.TreeNode
        d2 = tvwmenu.SelectedNode.NextNode
        If d2 Is Nothing Then
            pub.TipMsg("已经到最底端！", pub.Tips.提示)
            Exit Sub
        End If
        Dim str0 As String
        Dim flag0, flag1, flag2, flag3 As Int16
        str0 = tvwmenu.SelectedNode.Text
        flag1 = taskid
        flag2 = orderid
        If d2.Text.IndexOf("数据流任务：") >= 0 Then
            strsql = "select fid from t_task where fthemeid=" & themeid & " and  fisafterdataflow=1 order by forder"
            flag3 = sqlexec.getsqlvalue(strsql, conndw, "integer")
            If flag3 = 0 Then
                strsql = "select fid from t_task where fthemeid=" & themeid & " and  ftype=4 order by forder desc"
                flag3 = sqlexec.getsqlvalue(strsql, conndw, "integer")
            End If
            d2 = searchnode(tvwmenu.SelectedNode.Parent, flag3.ToString, "")
            flag3 = d2.Name
            flag0 = d2.Tag
            strsql = " update t_task set forder=" & flag0 - 1 & ",fisafterdataflow=1 where fid=" & flag1
        Else
            flag3 = d2.Name
            flag0 = d2.Tag
            ' When orders are equal, every task except the next one is shifted up by one. For
            ' example, if both are at 3, the next task keeps 3 and the moving task becomes 4.
            If flag0 = flag2 Then
                strsql = "update t_task set forder=forder+1 where forder>=" & flag2 & " and fid<>" & flag3 & " and fthemeid=" & themeid
            Else
                strsql = " update t_task set forder=" & flag0 & " where fid=" & flag1
                strsql = strsql & ChrW(2)
                strsql = strsql & " update t_task set forder=" & flag2 & " where fid=" & flag3
            End If
        End If
        errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
        If errcode <> "" Then
            pub.TipMsg(errcode, pub.Tips.错误)
        End If
        refreshtvwmenu(tvwmenu.SelectedNode)
        tvwmenu.SelectedNode = searchnode(tvwmenu.SelectedNode, taskid.ToString, str0)
    End Sub
#End Region
#End Region
#End Region
#Region "多变量关系设置"
    Private Sub ComboBox14_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox14.SelectedIndexChanged
        ' Skipped while iscomboinit is set, so fills of ComboBox14 under that flag do not reach
        ' initsqlsource.
        If iscomboinit = True Then Exit Sub
        initsqlsource()
    End Sub
    ''' <summary>
    ''' Adjusts the panels for the pair of task type and SQL source. Any pair not handled here keeps
    ''' what inittasktype set, except that 来源地址 is hidden again.
    ''' </summary>
    Private Sub initsqlsource()
        '初始化该任务类型对应的各个SQL来源类型下对应的属性
        '注意！ 设置visible属性决非加入属性，而是隐藏属性，因此，在选择对应类型时，不能设置隐藏，而应消除隐藏
        '参见ComboBox13_SelectedIndexChanged事件的做法
        '一、基础数据准备
        Dim oconnection As New ADODB.Connection
        Dim oRs As New ADODB.Recordset
        Dim lll As Point
        Dim lll1 As Point
        oconnection.Open(conndw)
        myReadOnlyPropertyGridProperties.SetPropertyVisibility(my任务属性, "来源地址", False)
        If ComboBox13.Text = "OLAP任务" Then
            ' An empty OLAP source defaults to the first item. Changing SelectedIndex can raise
            ' ComboBox14_SelectedIndexChanged, which re-enters this method.
            If ComboBox14.Text = "" Then
                ComboBox14.SelectedIndex = 0
                my任务属性.SQL来源 = ComboBox14.Text
            End If
            If ComboBox14.Text = "变量" Then
                GroupBox5.Visible = True
                GroupBox8.Visible = False
            End If
            If ComboBox14.Text = "直接输入" Then
                GroupBox5.Visible = False
                GroupBox8.Visible = True
            End If
        End If
        If ComboBox13.Text = "SQL任务" Then
            If ComboBox14.Text = "文件" Then
                myReadOnlyPropertyGridProperties.SetPropertyVisibility(my任务属性, "来源地址", True)
            End If
        End If
        If ComboBox13.Text = "数据流任务" Then
            If ComboBox14.Text = "直接输入" Then
                GroupBox8.Visible = True
                GroupBox8.Text = "SQL脚本"
                RichTextBox1.Visible = True
                GroupBox5.Visible = False
            Else
                GroupBox8.Visible = False
                RichTextBox1.Visible = False
                GroupBox5.Visible = True
                GroupBox5.Text = "来源变量"
                clearcheckedlist(CheckedListBox1)
                '读取该任务作为数据流任务的脚本中是否包含变量，如果包含则设置为checked状态为true
                Dim mydbname As String = RichTextBox1.Text.ToString.Trim
                ' The variable name is the text after the last colon in RichTextBox1. For example,
                ' "src:myvar" checks the first item starting with myvar. Text with no colon uses
                ' the whole trimmed text, and a trailing colon checks nothing.
                Dim aa() As String = mydbname.Split(":"c)
                Dim z As Int16
                If aa(aa.Length - 1) <> "" Then
                    z = CheckedListBox1.FindString(aa(aa.Length - 1))
                    If z <> -1 Then
                        CheckedListBox1.SetItemChecked(z, True)
                    End If
                End If
            End If
        End If
        oconnection.Close()
    End Sub
    ''' <summary>
    ''' Unchecks every item by index without removing any; on an empty list the loop runs from 0 to
    ''' -1 and does nothing.
    ''' </summary>
    Private Sub clearcheckedlist(ByVal checkedlistbox1 As CheckedListBox)
        '将控件清空
        Dim k, j1, j2 As Int16
        j1 = 0
        j2 = checkedlistbox1.Items.Count - 1
        For k = j1 To j2
            checkedlistbox1.SetItemChecked(k, False)
        Next
    End Sub
#End Region
#Region "具体字段设置"
    Private Sub ComboBox17_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox17.SelectedIndexChanged
        If iscomboinit Then Exit Sub
        ' showname chooses between listing names with descriptions and descriptions with names.
        ' Both queries alias fname as fid, so the list keys stay field names.
        If showname Then
            strsql = "select fname as fid,fname,fdesc from t_fields where ftableid=" & ComboBox17.SelectedValue & " order by fname"
        Else
            strsql = "select fname as fid,fdesc as fname,fname as fdesc from t_fields where ftableid=" & ComboBox17.SelectedValue & " order by fdesc"
        End If
        Call method.initlistview(strsql, "目的表字段", ListView15)
    End Sub
    ''' <summary>
    ''' Replaces the list contents with the fname column of every row returned by sql and enables
    ''' multi-select and dropping. BeginUpdate and EndUpdate suppress repainting while the items are
    ''' added.
    ''' </summary>
    Private Sub initlistbox(ByVal sql As String, ByVal mylistbox As ListBox)
        '初始化列表框
        Dim oconnection As New ADODB.Connection
        oconnection.Open(conndw)
        Dim oRs As ADODB.Recordset
        oRs = oconnection.Execute(sql)
        mylistbox.Items.Clear()
        mylistbox.SelectionMode = SelectionMode.MultiExtended
        mylistbox.AllowDrop = True
        mylistbox.BeginUpdate()
        Do While oRs.EOF = False
            mylistbox.Items.Add(oRs.Fields("fname").Value)
            oRs.MoveNext()
        Loop
        mylistbox.EndUpdate()
        oRs.Close()
        oconnection.Close()
        oconnection = Nothing
    End Sub

    Private Sub ListBox2_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListBox2.DragDrop
    End Sub
    Private Sub ListBox2_DragLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox2.DragLeave
        Dim mymListBox As ListBox
        mymListBox = CType(sender, ListBox)
        ' Clears the highlight set during DragOver once the drag leaves the list.
        mymListBox.SelectedIndex = -1
    End Sub
    Private Sub ListBox2_DragOver(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListBox2.DragOver
        ' Only drags with m_DragSource set get an effect and a highlight.
        If m_DragSource Is Nothing Then
            Return
        End If

        ' Don't highlight invalid items when we drag over them...
        e.Effect = DragDropEffects.Move

        Dim mymListBox As ListBox
        mymListBox = CType(sender, ListBox)

        ' Get the index of the item the mouse is below.
        ' The mouse provides screen coordinates while DragOver uses client
        ' coordinates, so we must do a conversion.
        Dim clientPoint As Point = mymListBox.PointToClient(New Point(e.X, e.Y))
        ' IndexFromPoint returns -1 when the pointer is not over an item, and assigning -1 clears
        ' the highlight.
        Dim index As Int32 = mymListBox.IndexFromPoint(clientPoint.X, clientPoint.Y)
        ' Highlight the item that is below the mouse pointer.
        mymListBox.SelectedIndex = index
    End Sub
#End Region
End Class
