' Handles the cube-design pages of the main form. Selecting a node in tvwcube1 sets the shared
' cube, measure-group, fact-table, measure and calculated-member ids. The other handlers use those
' ids to load, create, update or delete rows in t_cubemeasure and t_cubecalcmember through conndw.
' Measure and member details are read into the objects shown in PropertyGrid4 and PropertyGrid3,
' and the Validating handlers of the two combo boxes write the chosen aggregation or type straight
' back to the database. Measure generation hands the ids and the options in my生成度量值 to a COM class
' chosen by sqlversion, and dragging a measure or member node carries a "[Measures].[name]"
' string.
Partial Public Class frmmain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Source field id checked before measures are generated; if it is 0 while my生成度量值.来源字段 names a
    ''' field, generation stops with an error.
    ''' </summary>
    Dim fieldid As Integer
    ''' <summary>
    ''' Text that tvwcube1_ItemDrag hands to DoDragDrop; it stays empty for nodes that are neither
    ''' measures nor calculated members.
    ''' </summary>
    Dim settext As String

    ''' <summary>
    ''' Checks the options in my生成度量值, asks field2measure to build the measures and calculation
    ''' cells for the current cubeid, mgid and facttableid, then clears the options and reloads the
    ''' tree.
    ''' </summary>
    Private Sub ToolBar_CUBEGeneration_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolBar_CUBEGeneration.Click
        Dim myComClasstoOlap As Object
        ' Any sqlversion other than "sql2005" selects the 2008 library; both are bound late
        ' through Object and called with the same field2measure signature.
        If sqlversion = "sql2005" Then
            myComClasstoOlap = CreateObject("dllpowerbidev.ComClasstoOlap")
        Else
            myComClasstoOlap = CreateObject("dllpowerbidev2008.ComClasstoOlap")
        End If

        ' statcount encodes the count option as 0 (none), 1 (count) or 2 (distinct count); if both
        ' flags are set, the later check wins and 2 is passed.
        Dim statcount As Int16 = 0
        If my生成度量值.计数 Then
            statcount = 1
        End If
        If my生成度量值.唯一计数 Then
            statcount = 2
        End If
        If my生成度量值.来源字段 <> "" Then
            If fieldid = 0 Then
                TipMsg("异常错误，请重新拖动字段！", Tips.错误)
                Exit Sub
            End If
        End If
        ' At least one option must be chosen; the two count flags take part through statcount.
        If my生成度量值.期初期末余额 = False And my生成度量值.汇总 = False And statcount = 0 And my生成度量值.最大最小值 = False And my生成度量值.本年累计 = False And my生成度量值.同比环比 = False Then
            TipMsg("必须选择任意项！", Tips.错误)
            Exit Sub
        End If
        ' Opening/closing balance, year-to-date and period comparison all depend on a time
        ' hierarchy, so 时间基于 must be set for any of them.
        If (my生成度量值.期初期末余额 Or my生成度量值.本年累计 Or my生成度量值.同比环比) And my生成度量值.时间基于 = "" Then
            TipMsg("必须选择时间基于！", Tips.错误)
            Exit Sub
        End If

        ' field2measure returns an empty string on success and error text otherwise.
        errcode = myComClasstoOlap.field2measure(cubeid, mgid, facttableid, fieldid, my生成度量值.度量值名称, my生成度量值.英文名称, my生成度量值.期初期末余额, my生成度量值.汇总, statcount, my生成度量值.最大最小值, my生成度量值.本年累计, my生成度量值.同比环比, my生成度量值.时间基于, conndw)
        If errcode <> "" Then
            TipMsg(errcode, Tips.错误)
            Exit Sub
        End If
        TipMsg("成功生成度量值与计算单元！", Tips.提示)

        ' Resets the options for the next run; 时间基于 goes back to the current ComboBox19 text
        ' instead of blank, so the chosen time hierarchy is kept.
        my生成度量值.度量值名称 = ""
        my生成度量值.英文名称 = ""
        my生成度量值.本年累计 = False
        my生成度量值.汇总 = False
        my生成度量值.计数 = False
        my生成度量值.来源字段 = ""
        my生成度量值.期初期末余额 = False
        my生成度量值.时间基于 = ComboBox19.Text
        my生成度量值.同比环比 = False
        my生成度量值.唯一计数 = False
        my生成度量值.最大最小值 = False
        PropertyGrid2.Refresh()
        refreshtvwcube1(Nothing)
    End Sub
    Private Sub ListView14_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView14.SelectedIndexChanged

        ' Re-attaching TabPage2 to TabControl3 brings the generation page back.
        TabPage2.Parent = TabControl3
        ' Lists every hierarchy of the cube's time-type dimensions as "[dimension].[hierarchy]"
        ' with its id, ordered by hierarchy id; e.g. dimension Date with hierarchy YM gives
        ' "[Date].[YM]". These fill ComboBox19, the source of 时间基于.
        strsql = "select '['+b.fname+'].['+c.fname+']' as fname,c.fid from t_cubedim a join t_dim b on a.fdimid=b.fid "
        strsql = strsql & " join t_dimhier c on c.fdimid=b.fid where b.fdimtype='time' and a.fcubeid=" & cubeid & "  order by c.fid"

        initcombobox1(strsql, "fname", "fid", ComboBox19)
        ' A cube without a time dimension leaves the combo empty and nothing is preselected.
        If ComboBox19.Items.Count = 0 Then
            Exit Sub
        End If
        ComboBox19.SelectedIndex = 0



    End Sub
    ''' <summary>
    ''' Every selection recomputes all shared ids from the selected node and its ancestors.
    ''' </summary>
    Private Sub tvwcube1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvwcube1.AfterSelect
        Dim node1 As TreeNode
        If tvwcube1.SelectedNode Is Nothing Then Exit Sub
        node1 = tvwcube1.SelectedNode
        getid_cube(node1)
    End Sub
    ''' <summary>
    ''' Shows the measure page and loads the row measureid into my度量值 for PropertyGrid4; the fields
    ''' are cleared first, so a missing row leaves an empty grid.
    ''' </summary>
    Private Sub setupmeasure()
        Dim conn As ADODB.Connection
        Dim rs As ADODB.Recordset
        Dim icount As Integer
        TabPage4.Parent = TabControl3
        TabControl3.SelectedTab = TabPage4
        conn = New ADODB.Connection
        conn.Open(conndw)
        my度量值.度量值名称 = ""
        my度量值.英文名称 = ""
        my度量值.说明 = ""

        initcombobox(19, ComboBox31) '初始化聚合函数下拉列表框
        ' The grid's 类型 drop-down is filled from list 19 as well, before the grid is enabled
        ' below.
        GlobalClass._多维数据集设计_类型 = ProPertGridComboBoxValue(19, connectionString)

        '初始化完成再绑定组件和属性，否则报：类型无指定的转换……..的错误
        PropertyGrid4.Enabled = True
        ' The join with v_fieldcalc supplies the source field's name, which is then shown
        ' read-only.
        strsql = "select a.*,b.fname as ffieldname from t_cubemeasure a join v_fieldcalc b on a.ffieldid=b.fid  where a.fid=" & measureid
        rs = conn.Execute(strsql)
        If Not rs.EOF Then
            my度量值.度量值名称 = rs.Fields("fname").Value
            my度量值.英文名称 = rs.Fields("fname_e").Value
            my度量值.说明 = rs.Fields("fdesc").Value
            my度量值.来源字段 = rs.Fields("ffieldname").Value
            myReadOnlyPropertyGridProperties.SetPropertyReadOnly(my度量值, "来源字段", True)
            measureid = rs.Fields("fid").Value
            ' Finds the aggregation by stepping SelectedIndex through every item and comparing
            ' SelectedValue with faggfunction case-insensitively; the match's display text goes
            ' into 类型. If nothing matches, ComboBox31 ends on its last item and 类型 keeps its
            ' earlier value.
            For icount = 0 To ComboBox31.Items.Count - 1
                ComboBox31.SelectedIndex = icount
                If ComboBox31.SelectedValue.ToString.ToLower = rs.Fields("faggfunction").Value.ToString.ToLower Then
                    my度量值.类型 = ComboBox31.Text
                    Exit For
                End If
            Next
            my度量值.是否默认 = rs.Fields("fisdefault").Value
            PropertyGrid4.Refresh()

        End If
        rs.Close()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Same pattern for calculated members: shows TabPage3, clears my计算成员 and the formula box, then
    ''' loads row memberid from t_cubecalcmember into PropertyGrid3.
    ''' </summary>
    Private Sub setupmember()
        Dim conn As ADODB.Connection
        Dim rs As ADODB.Recordset
        Dim icount As Integer
        TabPage3.Parent = TabControl3
        TabControl3.SelectedTab = TabPage3

        conn = New ADODB.Connection
        conn.Open(conndw)
        my计算成员.成员名称 = ""
        my计算成员.英文名称 = ""
        my计算成员.说明 = ""
        txt_FormulaValue.Text = ""   '清空计算成员的公式信息
        FormulaValue = ""
        initcombobox(18, Me.ComboBox23) '初始化计算成员类型（主窗体）序号为18

        GlobalClass._多维数据集设计_计算成员类型 = ProPertGridComboBoxValue(18, connectionString)

        my计算成员.是否显示 = False
        my计算成员.公式 = ""
        strsql = "select fid,fname from t_cubemeasure where fcubeid=" & cubeid & " order by fname"
        '初始化完成再绑定组件和属性，否则报：类型无指定的转换……..的错误
        PropertyGrid3.Enabled = True
        strsql = "select * from t_cubecalcmember where fid=" & memberid
        rs = conn.Execute(strsql)
        If Not rs.EOF Then
            my计算成员.成员名称 = rs.Fields("fname").Value
            my计算成员.英文名称 = rs.Fields("fname_e").Value
            my计算成员.说明 = rs.Fields("fdesc").Value
            ' The stored formula is passed through sqldecode1 with Chr(3) and trimmed before it is
            ' shown.
            my计算成员.公式 = sqldecode1(CStr(rs.Fields("fformula").Value), Chr(3)).Trim
            txt_FormulaValue.Text = my计算成员.公式 ' PropertyGrid3_Save takes the formula from this box
            memberid = rs.Fields("fid").Value
            ' TextBox76 holds the member id that ComboBox23_Validating reads back with CInt.
            TextBox76.Text = memberid
            For icount = 0 To ComboBox23.Items.Count - 1
                ComboBox23.SelectedIndex = icount
                ' The type is matched by direct comparison of SelectedValue with ftype, unlike the
                ' case-insensitive measure lookup.
                If ComboBox23.SelectedValue = rs.Fields("ftype").Value Then
                    my计算成员.类型 = ComboBox23.Text
                    Exit For
                End If
            Next
            my计算成员.是否显示 = rs.Fields("fisvisible").Value
            ' An fnonempty that is blank or only spaces becomes "".
            If rs.Fields("fnonempty").Value.ToString.Trim <> "" Then
                my计算成员.非空行为 = rs.Fields("fnonempty").Value
            Else
                my计算成员.非空行为 = ""
            End If
            PropertyGrid3.Refresh()
        Else

        End If
        rs.Close()
        conn.Close()

    End Sub

    ''' <summary>
    ''' Accepts whatever drop effect the drag source allows.
    ''' </summary>
    Private Sub RichTextBox5_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        e.Effect = e.AllowedEffect
    End Sub

    Private Sub RichTextBox5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub



    ''' <summary>
    ''' The node itself is stored in dragitem under the Text format, but DoDragDrop carries settext.
    ''' For example, node "度量值：Amount" gives "[Measures].[Amount]". Replace removes every occurrence
    ''' of the prefix, not only the leading one.
    ''' </summary>
    Private Sub tvwcube1_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles tvwcube1.ItemDrag
        ' isdrag marks a drag in progress; tvwcube1_MouseUp clears it.
        isdrag = True
        Dim node1 As TreeNode
        node1 = e.Item
        dragitem = New DataObject()

        If node1 IsNot Nothing Then
            dragitem.SetData(DataFormats.Text, node1)
            settext = ""
            If node1.Text.ToString.IndexOf("度量值：") = 0 Then
                settext = "[Measures].[" & node1.Text.ToString.Replace("度量值：", "") & "]"
            End If
            If node1.Text.ToString.IndexOf("计算成员：") = 0 Then
                settext = "[Measures].[" & node1.Text.ToString.Replace("计算成员：", "") & "]"
            End If
            tvwcube1.DoDragDrop(settext, DragDropEffects.Move)

        End If
    End Sub

    Private Sub tvwcube1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvwcube1.MouseUp
        isdrag = False

    End Sub

    Private Sub TextBox63_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub TextBox62_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub ComboBox23_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Writes the chosen member type to the row whose id is in TextBox76, doubling any quotes in
    ''' the value; on failure Cancel keeps focus in the combo.
    ''' </summary>
    Private Sub ComboBox23_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
        memberid = CInt(TextBox76.Text)
        strsql = String.Format("update t_cubecalcmember set ftype='{0}' where fid={1}", Replace(CStr(ComboBox23.SelectedValue), "'", "''"), memberid)

        errcode = executeSQLbyTran1(strsql, conndw)
        If errcode <> "" Then
            TipMsg(errcode, Tips.错误)
            e.Cancel = True
        Else
        End If
    End Sub

    Private Sub CheckBox8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub CheckedListBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox67_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox66_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub ComboBox31_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Same as the member-type update, but for the measure's aggregation function, keyed by
    ''' measureid.
    ''' </summary>
    Private Sub ComboBox31_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
        strsql = String.Format("update t_cubemeasure set faggfunction='{0}' where fid={1}", Replace(CStr(ComboBox31.SelectedValue), "'", "''"), measureid)
        errcode = executeSQLbyTran1(strsql, conndw)
        If errcode <> "" Then
            TipMsg(errcode, Tips.错误)
            e.Cancel = True
        Else
        End If


    End Sub

    Private Sub CheckBox9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Accepts whatever drop effect the drag source allows.
    ''' </summary>
    Private Sub TextBox59_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        e.Effect = e.AllowedEffect
    End Sub

    Private Sub TextBox59_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Walks from the node up to the root, using each ancestor's text prefix to decide which id its
    ''' Name supplies; a measure-group node also gives the fact table id through Tag, and the
    ''' level-0 node is the cube. The ids are zeroed first so values from an earlier selection don't
    ''' survive; facttableid is not reset, though. Example: a measure under a group under a cube
    ''' sets measureid, mgid, facttableid and cubeid, and memberid stays 0.
    ''' </summary>
    Private Sub getid_cube(ByVal node1 As TreeNode)
        Dim nodestr As String
        cubeid = 0
        mgid = 0
        measureid = 0
        memberid = 0
        Do While Not node1 Is Nothing
            nodestr = node1.Text
            If nodestr.IndexOf("度量值：") = 0 Then
                measureid = CInt(node1.Name)
            End If
            If nodestr.IndexOf("计算成员：") = 0 Then
                memberid = CInt(node1.Name)
            End If
            If nodestr.IndexOf("度量值组：") = 0 Then
                mgid = CInt(node1.Name)
                facttableid = CInt(node1.Tag)
            End If
            If node1.Level = 0 Then
                cubeid = node1.Name
            End If
            node1 = node1.Parent
        Loop
    End Sub
    ''' <summary>
    ''' The menu is cleared and rebuilt on every opening, so the items and their handlers are never
    ''' duplicated.
    ''' </summary>
    Private Sub CMenu计算成员_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMenu计算成员.Opening
        CMenu计算成员.Items.Clear()
        Dim menuitem1 As New ToolStripMenuItem
        menuitem1.Text = "新增计算成员"
        AddHandler menuitem1.Click, AddressOf menu新增计算成员_click
        CMenu计算成员.Items.Add(menuitem1)


        Dim menuitem3 As New ToolStripMenuItem
        menuitem3.Text = "删除计算成员"
        AddHandler menuitem3.Click, AddressOf menu删除计算成员_click
        CMenu计算成员.Items.Add(menuitem3)

        Dim menuitem2 As New ToolStripMenuItem
        menuitem2.Text = "刷新"
        AddHandler menuitem2.Click, AddressOf menu刷新tvwcube1_click
        CMenu计算成员.Items.Add(menuitem2)

    End Sub
    Private Sub menu刷新tvwcube1_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If tvwcube1.SelectedNode Is Nothing Then Exit Sub
        refreshtvwcube1(tvwcube1.SelectedNode)
    End Sub
    ''' <summary>
    ''' Inserts a placeholder member for the current cube with type 1, visible and an empty formula,
    ''' then selects it and loads it into the grid.
    ''' </summary>
    Private Sub menu新增计算成员_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        strsql = " insert into t_cubecalcmember (fcubeid,fname,fname_e,fdesc,ftype,fformula,fisvisible,fnonempty)"
        strsql = strsql & " values(" & cubeid & ",'新计算成员','新计算成员','新计算成员',1,'',1,'')"
        errcode = executeSQLbyTran1(strsql, conndw)
        If errcode <> "" Then
            TipMsg(errcode, Tips.错误)
            Exit Sub
        Else
            txt_FormulaValue.Text = ""   '清空计算成员的公式信息
            FormulaValue = ""
            ' The new row is found again by its placeholder name; when several members still
            ' carry that name, the latest one is taken.
            strsql = "select max(fid) from t_cubecalcmember where fname='新计算成员' and fcubeid=" & cubeid
            memberid = getsqlvalue(strsql, conndw, "integer")
            refreshtvwcube1(tvwcube1.SelectedNode)
            ' When the "计算成员" folder is selected, the new member is searched under it; otherwise a
            ' member node is selected and its parent is searched.
            If tvwcube1.SelectedNode.Text = "计算成员" Then
                tvwcube1.SelectedNode = searchnode(tvwcube1.SelectedNode, memberid.ToString, "")
            Else
                tvwcube1.SelectedNode = searchnode(tvwcube1.SelectedNode.Parent, memberid.ToString, "")
            End If
            setupmember()

        End If
    End Sub
    ''' <summary>
    ''' With memberid 0 (no member node on the selected path), every calculated member of the cube
    ''' is deleted after confirmation; otherwise only the selected one.
    ''' </summary>
    Private Sub menu删除计算成员_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim conn As New ADODB.Connection
        Dim rs As New ADODB.Recordset
        Dim ans As Integer
        Dim msg As String
        If memberid = 0 Then
            strsql = "select * from t_cubecalcmember where fcubeid=" & cubeid
            msg = "它会删除当前CUBE的所有计算成员信息，继续吗？"
        Else
            strsql = "select * from t_cubecalcmember where fid=" & memberid
            msg = "它会删除当前计算成员信息，继续吗？"
        End If
        ans = TipMsg(msg, Tips.询问1)
        ' Only an answer of 1 goes ahead.
        If ans <> 1 Then
            Exit Sub
        Else
            conn.Open(conndw)
            rs = conn.Execute(strsql)
            If rs.EOF Then
                rs.Close()
                conn.Close()
                Exit Sub
            Else

                strsql = ""
                ' Each row is deleted in its own executeSQLbyTran1 call. A failure is reported
                ' with the member's name, and the loop goes on with the rest, so some rows can be
                ' deleted while others remain.
                Do While Not rs.EOF
                    strsql = " delete from t_cubecalcmember where fid=" & rs.Fields("fid").Value
                    errcode = executeSQLbyTran1(strsql, conndw)
                    If errcode <> "" Then
                        TipMsg("删除对象[" & rs.Fields("fname").Value & "]时发生错误：" & errcode, Tips.错误)
                    End If
                    rs.MoveNext()
                Loop
                rs.Close()
                conn.Close()
                refreshtvwcube1(tvwcube1.SelectedNode)

            End If
        End If
    End Sub
    ''' <summary>
    ''' Rebuilt on every opening like the member menu; the refresh item shares the same handler.
    ''' </summary>
    Private Sub CMenu度量值_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMenu度量值.Opening
        CMenu度量值.Items.Clear()

        Dim menuitem2 As New ToolStripMenuItem
        menuitem2.Text = "删除度量值"
        AddHandler menuitem2.Click, AddressOf menu删除度量值_click
        CMenu度量值.Items.Add(menuitem2)

        Dim menuitem2_1 As New ToolStripMenuItem
        menuitem2_1.Text = "删除度量值组"
        AddHandler menuitem2_1.Click, AddressOf menu删除度量值组_click
        CMenu度量值.Items.Add(menuitem2_1)

        Dim menuitem1 As New ToolStripMenuItem
        menuitem1.Text = "刷新"
        AddHandler menuitem1.Click, AddressOf menu刷新tvwcube1_click
        CMenu度量值.Items.Add(menuitem1)
    End Sub

End Class
