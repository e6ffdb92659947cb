' Drives the variable and data-source design pages of the main form and the drag-and-drop linking
' in the tvwmenu tree, all against the database reached through conndw. A connection or variable
' row is read into a property-grid object, and each edit to the variable grid is validated and
' written straight back. Form-level ids carry the context between handlers: connid, varid and
' themeconnid pick the record, and 0 means "new" on save or "all" on delete. Context menus are
' rebuilt every time they open. A tree drag starts in ItemDrag, which stores the node in dragitem.
' DragOver tracks the target, and DragDrop inserts the link rows and refreshes the tree.
Imports System
Imports System.Data
Imports ADODB
Partial Public Class frmmain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Id of the variable being edited in t_variables. 0 makes a save insert a new row and makes a
    ''' delete cover every variable of the project.
    ''' </summary>
    Dim varid As Integer
    ''' <summary>
    ''' Id of a t_themeconnstr row. 0 makes the DTS data-source delete cover all removable links of
    ''' the current theme.
    ''' </summary>
    Dim themeconnid As Integer
    ''' <summary>
    ''' Holds the dragged TreeNode under the Text format. It is set in ItemDrag and read back in
    ''' DragDrop instead of the drag event's own data.
    ''' </summary>
    Dim dragitem As DataObject
    Dim isdrag As Boolean
    '&&&&&&&&&&&&&设计TabPage-数据源设计&&&&&&&&&&&&&&'
    '*****+*****+*****+*****+*****+*****+*****+*****+****'  
    Private Sub setupconnstr()
        '---------获取OLAP数据库的连接串信息--------'
        Dim conn As ADODB.Connection = New ADODB.Connection
        ' The t_connstr row is chosen by connid. When no row matches, every field is blanked and
        ' the type falls back to the combo item whose value is 1.
        conn.Open(conndw)
        SelectTabPages(TabPage数据源设计)
        '当前数据库允许编辑才使工具可用
        If allowedit Then
            ' The toolbar follows allowedit, so a read-only database still shows the properties
            ' but offers no editing tools.
            ToolBar_DataSourceDesign.Enabled = True
        Else : ToolBar_DataSourceDesign.Enabled = False
        End If
        Dim rs As ADODB.Recordset
        strsql = "select a.fname,a.fdesc,a.fconnstr,a.ftype from t_connstr a where a.fid=" & connid
        rs = conn.Execute(strsql)
        If Not rs.EOF Then
            myOLAP数据源属性.数据源名称 = rs("fname").Value
            myOLAP数据源属性.说明 = rs("fdesc").Value
            myOLAP数据源属性.连接串 = rs("fconnstr").Value
            ' If no combo item matches ftype, 数据源类型 keeps whatever value it held before, and the
            ' combo is left on its last item.
            For i As Integer = 0 To ComboBox10.Items.Count - 1
                '循环设置combox的value，一定要等于数据库值，才能赋值成功，不然默认还是第一个值。
                ComboBox10.SelectedIndex = i
                If ComboBox10.SelectedValue = rs("ftype").Value Then
                    myOLAP数据源属性.数据源类型 = ComboBox10.Text
                    Exit For
                End If
            Next
        Else
            myOLAP数据源属性.数据源名称 = ""
            myOLAP数据源属性.说明 = ""
            myOLAP数据源属性.连接串 = ""
            ComboBox10.SelectedValue = 1 'int
            myOLAP数据源属性.数据源类型 = ComboBox10.Text
        End If
        ' The object is assigned only after all its fields are set, so the grid shows the loaded
        ' values when it first draws.
        PropertyGrid6.SelectedObject = myOLAP数据源属性
        rs.Close()
        conn.Close()
    End Sub
    '&&&&&&&&&&&&&设计TabPage-变量设计&&&&&&&&&&&&&&'
    '*****+*****+*****+*****+*****+*****+*****+*****+****'  
    Private Sub CMenu变量_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMenu变量.Opening
        ' Opening fires on every display, so the items are cleared and rebuilt each time. Without
        ' the clear, the three entries would pile up on each right-click.
        Me.CMenu变量.Items.Clear()
        ' 创建三菜单, 并制定Click事件发生时的处理   
        Dim mi_新增变量 As System.Windows.Forms.ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        mi_新增变量.Text = "新增变量"
        AddHandler mi_新增变量.Click, AddressOf menu新增变量_click
        '将这些菜单加到ContextMenu集合中.   
        Me.CMenu变量.Items.Add(mi_新增变量)
        '
        Dim mi_删除变量 As System.Windows.Forms.ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        mi_删除变量.Text = "删除变量"
        AddHandler mi_删除变量.Click, AddressOf menu删除变量_click
        Me.CMenu变量.Items.Add(mi_删除变量)
        Dim mi_刷新 As System.Windows.Forms.ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        mi_刷新.Text = "刷新"
        AddHandler mi_刷新.Click, AddressOf menu刷新_click
        Me.CMenu变量.Items.Add(mi_刷新)
    End Sub
    Private Sub menu新增变量_click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' varid 0 makes setupvar normally find no row and show a blank grid. The first valid edit
        ' in PropertyGrid15 then takes the insert path.
        varid = 0
        allowedit = True
        setupvar()
    End Sub
    Private Sub setupvar()
        Dim conn As ADODB.Connection = New ADODB.Connection
        conn.Open(conndw)
        SelectTabPages(TabPage变量设计)
        ' varid is concatenated as a number. After a new variable is saved, varid holds its fid,
        ' so reloading shows that row.
        strsql = "select a.fname,a.fdesc,a.fvalue,a.fdatatype from t_variables a where a.fid=" & varid
        Dim rs As ADODB.Recordset
        rs = conn.Execute(strsql)
        If Not rs.EOF Then
            my变量属性.变量名称 = rs("fname").Value
            my变量属性.说明 = rs("fdesc").Value
            my变量属性.默认值 = rs("fvalue").Value
            For i As Integer = 0 To ComboBox11.Items.Count - 1
                '循环设置combox的value，一定要等于数据库值，才能赋值成功，不然默认还是第一个值。
                ComboBox11.SelectedIndex = i
                If ComboBox11.SelectedValue = rs("fdatatype").Value Then
                    my变量属性.数据类型 = ComboBox11.Text
                    Exit For
                End If
            Next
        Else
            ' 数据类型 is not reset here, so a new variable starts with the type the grid object last
            ' held.
            my变量属性.变量名称 = ""
            my变量属性.说明 = ""
            my变量属性.默认值 = ""
        End If
        PropertyGrid15.SelectedObject = my变量属性
        rs.Close()
        conn.Close()
    End Sub
    Private Sub menu删除变量_click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim conn As ADODB.Connection = New ADODB.Connection
        Dim i As Integer
        Dim tip As String
        Dim rs As ADODB.Recordset = New ADODB.Recordset
        ' With varid 0 and, for example, projid 5, the select returns every variable of project 5,
        ' and the prompt warns that all of them will go.
        If varid = 0 Then
            strsql = "select * from t_variables where fprojid=" & projid
            tip = "它会删除当前解决方案的所有变量信息，继续吗？"
        Else
            strsql = "select * from t_variables where fprojid=" & projid & " and fid=" & varid
            tip = "它会删除当前变量信息，继续吗？"
        End If
        i = pub.TipMsg(tip, pub.Tips.询问1)
        ' Nothing is touched unless TipMsg returns 1 for the question.
        If i <> 1 Then Return

        conn.Open(conndw)
        rs = conn.Execute(strsql)
        If rs.EOF Then
            rs.Close()
            conn.Close()
            Exit Sub
        End If
        strsql = ""
        ' Each row is deleted in its own executeSQLbyTran1 call. A failure on one row shows its
        ' name and error, then moves on to the next row, and rows already deleted stay deleted.
        Do While Not rs.EOF
            strsql = " delete from t_variables where fid=" & rs("fid").Value
            errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
            If errcode <> "" Then
                pub.TipMsg("删除对象[" & rs("fname").Value & "]时发生错误：" & errcode, pub.Tips.错误)
            End If
            rs.MoveNext()
        Loop
        rs.Close()
        conn.Close()
        ' The tree is rebuilt from the selected node so the removed variables disappear from it.
        refreshtvwmenu(tvwmenu.SelectedNode)
    End Sub

    Private Sub TabPage变量设计_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage变量设计.Enter
        ' Passes the tab caption to getidarray. It is the counterpart of the setidarray call made
        ' after a new variable is inserted.
        getidarray(sender.Text)
    End Sub

    Private Sub TabPage变量设计_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage变量设计.ParentChanged
        ' The combo and the grid's data-type list are loaded only while isTabPage is True.
        ' Clearing it afterwards stops later parent changes from reloading them.
        If (Not isTabPage) Then Return
        initcombobox(7, ComboBox11)
        GlobalClass._变量设计_数据类型 = sqlexec.ProPertGridComboBoxValue(7, connectionString)
        isTabPage = False
    End Sub

    ''' <summary>
    ''' Runs after every single grid edit and saves at once. Any failed check returns before the
    ''' database is touched, and the invalid value stays in the grid.
    ''' </summary>
    Private Sub PropertyGrid15_PropertyValueChanged(ByVal s As System.Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles PropertyGrid15.PropertyValueChanged
        Dim vname, vdesc, vdefault, tip As String
        Dim datatype As Integer
        If my变量属性.变量名称 = "" Then
            pub.TipMsg("请输入名称！", pub.Tips.提示)
            Return
        End If
        If my变量属性.默认值 = "" Then
            pub.TipMsg("默认值不能为空！", pub.Tips.提示)
            Return
        End If
        vname = my变量属性.变量名称
        vdesc = my变量属性.说明
        vdefault = my变量属性.默认值
        ' FindString picks the first item whose text starts with the grid's type text. This keeps
        ' ComboBox11.SelectedValue, which is saved as fdatatype, in step with the grid.
        ComboBox11.SelectedIndex = ComboBox11.FindString(my变量属性.数据类型)
        ' The type checks match substrings without regard to case and are not exclusive. A type
        ' text of "bigint" with default "12a" fails the integer parse and shows the message.
        If ComboBox11.Text.ToLower.IndexOf("int") >= 0 Then
            Dim aa As Integer
            If (Not Integer.TryParse(vdefault, aa)) Then
                pub.TipMsg("必须是整数，如[1]！", pub.Tips.禁止)
                Return
            End If
        End If
        If ComboBox11.Text.ToLower.IndexOf("datetime") >= 0 Then
            Dim bb As Date
            ' Date.TryParse follows the current culture. A value such as 2009-09-08 passes, while
            ' free text does not.
            If (Not Date.TryParse(vdefault, bb)) Then
                pub.TipMsg("必须是日期，如[2009-09-08]！", pub.Tips.禁止)
                Return
            End If
        End If
        If ComboBox11.Text.ToLower.IndexOf("boolean") >= 0 Then
            Dim cc As Boolean
            ' Boolean.TryParse accepts only true or false in any letter case, so "1" or "yes" is
            ' rejected.
            If (Not Boolean.TryParse(vdefault, cc)) Then
                pub.TipMsg("必须是逻辑型，如[true]或者[false]！", pub.Tips.禁止)
                Return
            End If
        End If
        If ComboBox11.Text.ToLower.IndexOf("double") >= 0 Then
            Dim dd As Double
            If (Not Double.TryParse(vdefault, dd)) Then
                pub.TipMsg("必须是数值，如[123.12]！", pub.Tips.禁止)
                Return
            End If
        End If
        ''''''保存到数据库中
        datatype = ComboBox11.SelectedValue
        If varid = 0 Then
            ' Single quotes in the name, description and default are doubled so they stay inside
            ' the SQL string literals.
            strsql = "insert into t_variables(fname,fdesc,fdatatype,fvalue,fprojid) " & _
                        " values('" & Replace(vname, "'", "''") & "','" & Replace(vdesc, "'", "''") & "','" & datatype & "','" & Replace(vdefault, "'", "''") & "'," & projid & ")"
            errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
            If errcode <> "" Then
                pub.TipMsg(errcode, pub.Tips.错误)
                Return
            End If
            ' The new fid is read back by name and project and stored in varid. Later edits to the
            ' same grid then update this row instead of inserting another.
            strsql = "select fid from t_variables where fname='" & Replace(vname, "'", "''") & "' and fprojid=" & projid
            varid = sqlexec.getsqlvalue(strsql, conndw, "integer")
            setidarray(TabPage变量设计.Text)
        Else
            ' The update is keyed only on fid. fprojid is left as it was set at insert time.
            strsql = String.Format("update t_variables set fname='{0}',fdesc='{1}',fdatatype='{2}',fvalue='{3}' where fid={4}", Replace(vname, "'", "''"), Replace(vdesc, "'", "''"), datatype, Replace(vdefault, "'", "''"), varid)
            errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
            If errcode <> "" Then
                pub.TipMsg(errcode, pub.Tips.错误)
                Return
            End If
        End If
        PropertyGrid15.Refresh()
        refreshtvwmenu(tvwmenu.SelectedNode)
        ' After the rebuild, the node is found again by its id and its "变量：" caption and
        ' reselected, so the grid and the tree stay in step.
        tvwmenu.SelectedNode = searchnode(tvwmenu.SelectedNode, varid.ToString, "变量：" & vname)
    End Sub

    Private Sub tvwmenu_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvwmenu.DragDrop
        Try
            ' Drag coordinates arrive in screen space and must be converted to tree client space
            ' before GetNodeAt.
            Dim p As Point = tvwmenu.PointToClient(New Point(e.X, e.Y))
            Dim targetNode As TreeNode = tvwmenu.GetNodeAt(p)
            If targetNode Is Nothing Then
                Return
            End If
            Dim oldID As Integer
            ' connid is captured before getid(targetNode) runs. It is put back before the
            ' t_datasource insert, so that row uses the connection held when the drop began.
            oldID = connid
            getid(targetNode)
            Dim tipstr, itemname As String
            ' The node's Name holds the record id that the SQL below uses, and its Text prefix
            ' decides which kind of link is made.
            Dim dragNode As TreeNode = CType(dragitem.GetData(DataFormats.Text), TreeNode)
            If dragNode.Text.IndexOf("数据源视图：") >= 0 Then
                If targetNode.Text.IndexOf("数据源视图") >= 0 Then
                    ' A dropped view is skipped when t_olapdsv already links it to olapid.
                    ' Otherwise the parent t_datasource row is created if missing, before the
                    ' child row is added.
                    strsql = "select * from t_olapdsv where fdsvid=" & dragNode.Name & " and folapid=" & olapid
                    If sqlexec.hasrecord(strsql, conndw, 1) = 1 Then
                        pub.TipMsg(dragNode.Text & "已经包括在当前OLAP了！", pub.Tips.提示)
                        Return
                    End If
                    '先主表插入数据
                    connid = oldID
                    strsql = "select * from t_datasource where fconnid=" & connid & " and folapid=" & olapid
                    If sqlexec.hasrecord(strsql, conndw, 1) = 0 Then
                        strsql = "insert into t_datasource(fconnid,folapid) values(" & connid & "," & olapid & ")"
                        errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
                        If errcode <> "" Then
                            pub.TipMsg(errcode, pub.Tips.错误)
                            Return
                        End If
                    End If
                    ''再子表插入数据
                    strsql = "insert into t_olapdsv(fdsvid,folapid) values(" & dragNode.Name & "," & olapid & ")"
                    errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
                    If errcode <> "" Then
                        pub.TipMsg(errcode, pub.Tips.错误)
                        Return
                    End If
                    '可以放到同一个OLAP数据源下面
                    If targetNode.Text.IndexOf("数据源视图：") >= 0 Then
                        targetNode = targetNode.Parent
                    End If
                    targetNode = targetNode.Parent
                End If
            End If

            If dragNode.Text.IndexOf("数据源：") >= 0 Then
                ' Data sources can be dropped onto the DTS package group or onto one of its items.
                ' An existing t_themeconnstr link for themeid stops the insert.
                If targetNode.Text.IndexOf("Dts包数据源") >= 0 Then
                    strsql = "select * from t_themeconnstr where  fconnid=" & dragNode.Name & " and fthemeid=" & themeid
                    If sqlexec.hasrecord(strsql, conndw, 1) = 1 Then
                        pub.TipMsg(dragNode.Text & "已经包括在当前Dtsx包了！", pub.Tips.提示)
                        Return
                    End If
                    strsql = "insert into t_themeconnstr(fthemeid,fconnid) values(" & themeid & "," & dragNode.Name & ")"
                    errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
                    If errcode <> "" Then
                        pub.TipMsg(errcode, pub.Tips.错误)
                        Return
                    End If
                    If targetNode.Text.IndexOf("Dts包数据源：") >= 0 Then
                        targetNode = targetNode.Parent
                    End If
                End If
                ' The same duplicate check and insert are applied to t_datasource when the target
                ' is the OLAP data-source group or one of its items.
                If targetNode.Text.IndexOf("OLAP数据源") >= 0 Then
                    strsql = "select * from t_datasource where  fconnid=" & dragNode.Name & " and folapid=" & olapid
                    If sqlexec.hasrecord(strsql, conndw, 1) = 1 Then
                        pub.TipMsg(dragNode.Text & "已经包括在当前OLAP数据库中了！", pub.Tips.提示)
                        Return
                    End If
                    strsql = "insert into t_datasource(folapid,fconnid) values(" & olapid & "," & dragNode.Name & ")"
                    errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
                    If errcode <> "" Then
                        pub.TipMsg(errcode, pub.Tips.错误)
                        Return
                    End If
                    If targetNode.Text.IndexOf("OLAP数据源：") >= 0 Then
                        targetNode = targetNode.Parent
                    End If
                End If
            End If
            If dragNode.Text.IndexOf("变量：") >= 0 Then
                ' Variables may only land on DTS package variable nodes. Any other target returns
                ' without refreshing the tree.
                If targetNode.Text.IndexOf("Dts包变量") < 0 Then
                    Return
                End If
                strsql = "select * from t_themevars where  fvarid=" & dragNode.Name & " and fthemeid=" & themeid
                If sqlexec.hasrecord(strsql, conndw, 1) = 1 Then
                    pub.TipMsg(dragNode.Text & "已经包括在当前Dtsx包了！", pub.Tips.提示)
                    Return
                End If
                strsql = "insert into t_themevars(fthemeid,fvarid) values(" & themeid & "," & dragNode.Name & ")"
                errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
                If errcode <> "" Then
                    pub.TipMsg(errcode, pub.Tips.错误)
                    Return
                End If
                If targetNode.Text.IndexOf("Dts包变量：") >= 0 Then
                    targetNode = targetNode.Parent
                End If
            End If

            tipstr = ""
            ' Refreshes the group node reached above, so the newly linked item appears under it.
            refreshtvwmenu(targetNode)
        Catch ex As Exception
            ' Any exception during the drop, for example from a missing dragitem, is shown as a
            ' message instead of escaping the handler.
            pub.TipMsg(ex.Message.ToString, pub.Tips.提示)
        End Try
    End Sub

    Private Sub tvwmenu_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvwmenu.DragEnter
        ' Accepts whatever effect the source allows, so every drag over the tree is allowed.
        e.Effect = e.AllowedEffect
    End Sub

    Private Sub tvwmenu_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvwmenu.DragOver
        Dim p As Point = tvwmenu.PointToClient(New Point(e.X, e.Y))
        ' The node under the pointer is selected while dragging. After a drop, SelectedNode is
        ' therefore the last node hovered.
        tvwmenu.SelectedNode = tvwmenu.GetNodeAt(p)
    End Sub

    Private Sub tvwmenu_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles tvwmenu.ItemDrag
        isdrag = True
        Dim dragobj As TreeNode = CType(e.Item, TreeNode)
        ' A new DataObject is made on each drag, so DragDrop always sees the node of the current
        ' drag.
        dragitem = New DataObject
        If dragobj IsNot Nothing Then
            dragitem.SetData(DataFormats.Text, dragobj)
            Dim cmd As String = ""
            ' IndexOf = 0 means the caption starts with the prefix. For "Dts包变量：abc", cmd becomes
            ' "?abc?", and every other node drags an empty string.
            If dragobj.Text.ToString.IndexOf("Dts包变量：") = 0 Then
                cmd = dragobj.Text.ToString
                cmd = cmd.Replace("Dts包变量：", "?") & "?"
            End If
            ' The string cmd, not dragitem, is the payload handed to DoDragDrop. Drop targets that
            ' read e.Data receive that string.
            tvwmenu.DoDragDrop(cmd, DragDropEffects.Move)
        End If
    End Sub
    '***************************数据源节点右键菜单*****************************'
    Private Sub CMenu数据源1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMenu数据源1.Opening
        Me.CMenu数据源1.Items.Clear()
        ' 创建三菜单, 并制定Click事件发生时的处理   
        Dim mi_1 As System.Windows.Forms.ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        mi_1.Text = "新增数据源"
        AddHandler mi_1.Click, AddressOf menu新增数据源_click
        '将这些菜单加到ContextMenu集合中.   
        Me.CMenu数据源1.Items.Add(mi_1)
        '
        Dim mi_2 As System.Windows.Forms.ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        mi_2.Text = "删除数据源"
        AddHandler mi_2.Click, AddressOf menu删除数据源_click
        Me.CMenu数据源1.Items.Add(mi_2)

        Dim mi_3 As System.Windows.Forms.ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        mi_3.Text = "初始化时间表"
        AddHandler mi_3.Click, AddressOf menu时间表_click
        Me.CMenu数据源1.Items.Add(mi_3)
        ' 初始化时间表 is only enabled when a data source is selected, meaning connid is not 0.
        If connid = 0 Then
            mi_3.Enabled = False
        Else
            mi_3.Enabled = True
        End If

        Dim mi_4 As System.Windows.Forms.ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        mi_4.Text = "刷新"
        AddHandler mi_4.Click, AddressOf menu刷新_click
        Me.CMenu数据源1.Items.Add(mi_4)
    End Sub
    '***************************变量节点右键菜单*****************************'
    Private Sub CtMenu变量1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMenu变量1.Opening
        ' Rebuilt on each opening in the same way as CMenu变量. Adding and deleting share the
        ' project-level variable handlers.
        Me.CMenu变量1.Items.Clear()
        ' 创建三菜单, 并制定Click事件发生时的处理   
        Dim mi_新增变量 As System.Windows.Forms.ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        mi_新增变量.Text = "新增变量"
        AddHandler mi_新增变量.Click, AddressOf menu新增变量_click
        '将这些菜单加到ContextMenu集合中.   
        Me.CMenu变量1.Items.Add(mi_新增变量)
        '
        Dim mi_删除变量 As System.Windows.Forms.ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        mi_删除变量.Text = "删除变量"
        AddHandler mi_删除变量.Click, AddressOf menu删除变量_click
        Me.CMenu变量1.Items.Add(mi_删除变量)

        Dim mi_刷新 As System.Windows.Forms.ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        mi_刷新.Text = "刷新"
        AddHandler mi_刷新.Click, AddressOf menu刷新_click
        Me.CMenu变量1.Items.Add(mi_刷新)
    End Sub

    Private Sub CMenuDtx数据源_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMenuDtx数据源.Opening
        CMenuDtx数据源.Items.Clear()
        ' 创建三菜单, 并制定Click事件发生时的处理   
        Dim mi_1 As System.Windows.Forms.ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        mi_1.Text = "新增数据源"
        AddHandler mi_1.Click, AddressOf menu新增数据源_click
        '将这些菜单加到ContextMenu集合中.   
        Me.CMenuDtx数据源.Items.Add(mi_1)
        '
        Dim mi_2 As System.Windows.Forms.ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        mi_2.Text = "删除数据源"
        ' Deletion here unlinks data sources from the DTS package through menu删除dts数据源_click,
        ' instead of using the general delete handler.
        AddHandler mi_2.Click, AddressOf menu删除dts数据源_click
        CMenuDtx数据源.Items.Add(mi_2)

        Dim mi_4 As System.Windows.Forms.ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        mi_4.Text = "刷新"
        AddHandler mi_4.Click, AddressOf menu刷新_click
        Me.CMenuDtx数据源.Items.Add(mi_4)
    End Sub

    Private Sub menu删除dts数据源_click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim i As Integer
        Dim tip As String
        If themeconnid = 0 Then
            tip = "它会删除所有当前DTS的所有数据源信息，继续吗？"
            ' Deleting all links keeps the project's preset connection (fsource=2, ftype='1') and
            ' any connection used as a source or destination by a t_task of this theme.
            strsql = "delete from t_themeconnstr where fthemeid=" & themeid & " and fconnid not in (select fid from t_connstr where fsource=2 and ftype='1' and fprojid=" & projid & ")"
            strsql = strsql & " and fconnid not in (select distinct fsourceconnid from t_task where fthemeid=" & themeid & ")" _
                          & " and fconnid not in (select distinct fdestconnid from t_task where fthemeid=" & themeid & ")"
        Else
            tip = "它会删除当前DTS数据源信息，继续吗？"
            strsql = "select fid from t_connstr where fsource=2 and ftype='1' and fprojid=" & projid
            ' connid is compared against the preset connection's fid, which blocks removal of that
            ' link with a message.
            If connid = sqlexec.getsqlvalue(strsql, conndw, "integer") Then
                pub.TipMsg("不允许删除系统预设的数据源！", pub.Tips.禁止)
                Return
            End If
            ' A link whose connection is still a source or destination of a task in this theme is
            ' refused.
            strsql = "select * from t_themeconnstr where fid=" & themeconnid & " and (fconnid in (select distinct fsourceconnid from t_task where fthemeid=" & themeid _
                         & ") or fconnid in (select distinct fdestconnid from t_task where fthemeid=" & themeid & "))"
            If sqlexec.hasrecord(strsql, conndw, 1) = 1 Then
                pub.TipMsg("不允许删除正在使用的数据源！", pub.Tips.禁止)
                Return
            End If
            strsql = "delete from t_themeconnstr where fthemeid=" & themeid & " and fid=" & themeconnid
        End If
        ' The confirmation comes only after all refusal checks pass, and the delete runs only when
        ' TipMsg returns 1.
        i = pub.TipMsg(tip, pub.Tips.询问1)
        If i <> 1 Then Return
        errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
        If errcode <> "" Then
            pub.TipMsg(errcode, pub.Tips.错误)
            Return
        End If
        refreshtvwmenu(tvwmenu.SelectedNode)
    End Sub

    Private Sub CMenuDts变量_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMenuDts变量.Opening
        CMenuDts变量.Items.Clear()
        ' 创建三菜单, 并制定Click事件发生时的处理   
        Dim mi_新增变量 As System.Windows.Forms.ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        mi_新增变量.Text = "新增变量"
        AddHandler mi_新增变量.Click, AddressOf menu新增变量_click
        '将这些菜单加到ContextMenu集合中.   
        Me.CMenuDts变量.Items.Add(mi_新增变量)
        '
        Dim mi_删除变量 As System.Windows.Forms.ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        mi_删除变量.Text = "删除变量"
        ' Here the delete item goes to menu删除dts变量_click instead of the project-level variable
        ' delete.
        AddHandler mi_删除变量.Click, AddressOf menu删除dts变量_click
        CMenuDts变量.Items.Add(mi_删除变量)

        Dim mi_4 As System.Windows.Forms.ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        mi_4.Text = "刷新"
        AddHandler mi_4.Click, AddressOf menu刷新_click
        Me.CMenuDts变量.Items.Add(mi_4)
    End Sub
End Class
