' Handles a group of main-form events for data source views, tasks and roles. Selected columns can
' be dragged out of ListView16 as "table.column as alias," text, and text dropped on the condition
' box is appended to it. Task properties in PropertyGrid26 are kept in step with the matching
' combo boxes, and edited text boxes write back into shared property objects when they lose focus.
' Context menus are rebuilt each time they open, with handlers attached to fresh items. Handlers
' share form-level state, mainly showname, dsvid, strsql and Sourcelistview; showname sets the
' column/alias order for drags and the name/description mapping when view tables are reloaded.
Imports Microsoft.AnalysisServices.AdomdClient


Partial Public Class frmmain
    Inherits System.Windows.Forms.Form

    '定义全局全程变量

#Region "DW元数据对象属性"
#End Region

    ''' <summary>
    ''' Context menu for the view-table list; CMenu数据源视图表_Opening clears and refills its items.
    ''' </summary>
    Friend WithEvents CMenu数据源视图表 As System.Windows.Forms.ContextMenuStrip
    ''' <summary>
    ''' Context menu for shared data source nodes; its Opening handler rebuilds all items on every
    ''' opening.
    ''' </summary>
    Friend WithEvents CMenu共享数据源 As System.Windows.Forms.ContextMenuStrip


    ''' <summary>
    ''' icoLevel1 through icoLevel16 run consecutively from 4 to 19, so level n maps to the value 3
    ''' + n, e.g. level 5 gives 8.
    ''' </summary>
    Public Enum imgIcons As Integer
        icoCube = 0
        icoDimension = 1
        icoHierarchy = 2
        icoLevelAll = 3
        icoLevel1 = 4
        icoLevel2 = 5
        icoLevel3 = 6
        icoLevel4 = 7
        icoLevel5 = 8
        icoLevel6 = 9
        icoLevel7 = 10
        icoLevel8 = 11
        icoLevel9 = 12
        icoLevel10 = 13
        icoLevel11 = 14
        icoLevel12 = 15
        icoLevel13 = 16
        icoLevel14 = 17
        icoLevel15 = 18
        icoLevel16 = 19
        icoMember = 20
        icoMeasure = 21
        icoFolderClosed = 22
        icoFolderOpened = 23
        icoExample = 24
        icoHierarchyCube = 25
        icoMember1 = 26
    End Enum


    ''' <summary>
    ''' Starts a drag of the selected columns. A right-button press or an empty selection returns
    ''' before any drag begins.
    ''' </summary>
    Private Sub ListView16_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView16.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Right Then

            Exit Sub

        End If

        If ListView16.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        ' Sourcelistview names the drag source only while the drag runs, and it is reset to
        ' Nothing right after DoDragDrop.
        Sourcelistview = ListView16   '当执行拖动时在content视图中记录拖动的集合

        Dim strtmp As String = ""

        ' Each column becomes "table.column as alias," and keeps a trailing comma. For example,
        ' two columns give "t.a as A,t.b as B,". showname decides whether SubItems(0) or
        ' SubItems(2) is the column and which is the alias.
        For Each lvi As ListViewItem In Sourcelistview.SelectedItems
            If showname Then
                strtmp = strtmp + "" + tablename + "." + lvi.SubItems(0).Text + " as " + lvi.SubItems(2).Text + ","
            Else
                strtmp = strtmp + "" + tablename + "." + lvi.SubItems(2).Text + " as " + lvi.SubItems(0).Text + ","
            End If
        Next

        ' DoDragDrop does not return until the drop completes or is cancelled, so the drop target
        ' still sees Sourcelistview set.
        ListView16.DoDragDrop(strtmp, DragDropEffects.Move)
        Sourcelistview = Nothing

    End Sub

    ''' <summary>
    ''' Each branch matches the label of the grid item just edited and selects the first combo entry
    ''' whose text begins with the new value. If FindString finds nothing it returns -1, which
    ''' clears the combo selection.
    ''' </summary>
    Private Sub PropertyGrid26_PropertyValueChanged(ByVal s As Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles PropertyGrid26.PropertyValueChanged
        If PropertyGrid26.SelectedGridItem.Label = "数据源" Then
            ComboBox15.SelectedIndex = ComboBox15.FindString(my任务属性.数据源)
        End If
        If PropertyGrid26.SelectedGridItem.Label = "目的表" Then
            ComboBox17.SelectedIndex = ComboBox17.FindString(my任务属性.目的表)
        End If
        If PropertyGrid26.SelectedGridItem.Label = "任务类型" Then
            ComboBox13.SelectedIndex = ComboBox13.FindString(my任务属性.任务类型)
        End If
        If PropertyGrid26.SelectedGridItem.Label = "SQL来源" Then
            ComboBox14.SelectedIndex = ComboBox14.FindString(my任务属性.SQL来源)
        End If
        If PropertyGrid26.SelectedGridItem.Label = "目的" Then
            ComboBox16.SelectedIndex = ComboBox16.FindString(my任务属性.目的)
        End If

        ' 来源地址 is shown only for an SQL任务 whose SQL来源 is 文件. For example, 任务类型 SQL任务 with source
        ' 数据库 hides it.
        If my任务属性.任务类型 = "SQL任务" And my任务属性.SQL来源 = "文件" Then

            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my任务属性, "来源地址", True)

        Else
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my任务属性, "来源地址", False)  '设置属性不可见 (另一种方法是将其注释掉）

        End If

        '再次将刷新的属性赋给propertygrid对象
        PropertyGrid26.SelectedObject = my任务属性

    End Sub


    ''' <summary>
    ''' Opens Form8 modally, then blanks both column lists, their first headers, the table ids and
    ''' RichTextBox4 so nothing stale remains after the dialog.
    ''' </summary>
    Private Sub ToolStripButton34_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton34.Click
        Dim innerFrmObj As System.Windows.Forms.Form

        innerFrmObj = New Form8()

        innerFrmObj.ShowDialog(Me)
        innerFrmObj.Dispose()

        ListView6.Items.Clear()
        If ListView6.Columns.Count > 0 Then
            ListView6.Columns(0).Text = ""
        End If

        ListView7.Items.Clear()
        If ListView7.Columns.Count > 0 Then
            ListView7.Columns(0).Text = ""
        End If

        sourcetableid = 0
        desttableid = 0
        RichTextBox4.Text = ""

    End Sub

    Private Sub ToolStripButton35_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton35.Click
        ' Sets the shared dsvid from the fdsvid of the cube selected in ComboBox33 before the
        ' dialog opens.
        strsql = "select fdsvid from t_cube where fid=" & ComboBox33.SelectedValue

        dsvid = getsqlvalue(strsql, conndw, "integer")   '格式转换很重要，否则老出错

        Dim innerFrmObj As System.Windows.Forms.Form

        innerFrmObj = New Form8()

        innerFrmObj.ShowDialog(Me)
        innerFrmObj.Dispose()

    End Sub

    Private Sub txt_ConditionsValue_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txt_ConditionsValue.DragEnter
        ' Accepts whatever effect the source allows, so the Move offered by the ListView16 drag is
        ' taken.
        e.Effect = e.AllowedEffect
    End Sub

    Private Sub txt_ConditionsValue_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txt_ConditionsValue.DragDrop
        Dim itemdrop As String
        itemdrop = e.Data.GetData(DataFormats.Text).ToString

        Dim msgs() As String
        Dim spChars As Char() = New Char(0) {}
        spChars(0) = CType(".", Char)
        ' Keeps only the text before the first dot. Dropping "orders.amount as Amount," appends
        ' "orders", and text without a dot is appended whole.
        msgs = itemdrop.Split(spChars)

        ' Empty text before the dot, including an empty drop, leaves the box and the formula
        ' unchanged.
        If msgs(0).ToString.Length > 0 Then
            txt_ConditionsValue.Text += msgs(0)
            '重新赋值
            my命名计算信息.公式 = txt_ConditionsValue.Text
            ' The grid is refreshed so it shows the formula just copied into my命名计算信息.
            PropertyGrid8.Refresh()
        End If
    End Sub

    Private Sub PropertyGrid26_SelectedGridItemChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.SelectedGridItemChangedEventArgs) Handles PropertyGrid26.SelectedGridItemChanged
        ' A source other than 文件 clears the path. Otherwise a non-empty path is copied to
        ' RichTextBox1, and & "" turns Nothing into an empty string for the test.
        If my任务属性.SQL来源 <> "文件" Then
            my任务属性.来源地址 = ""
        Else
            If my任务属性.来源地址 & "" <> "" Then
                RichTextBox1.Text = my任务属性.来源地址
            End If
        End If
    End Sub

    Private Sub ToolStripButton36_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton36.Click
        menu新增Dtsx包_click(Nothing, Nothing)
    End Sub

    Private Sub ListView16_SelectedIndexChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView16.SelectedIndexChanged

    End Sub


    ''' <summary>
    ''' Changing the display mode rebuilds the tree from the 解决方案 node and reselects the node for
    ''' projid.
    ''' </summary>
    Private Sub ToolStripComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
        If ToolStripComboBox1.Text = "显示名称" Then
            showname = True
        Else
            showname = False
        End If

        If tvwmenu.Nodes.Count > 0 Then
            ' Requires a node keyed 解决方案 whenever the tree has any nodes, because Find(...)(0)
            ' takes the first match.
            Call refreshtvwmenu(tvwmenu.Nodes.Find("解决方案", True)(0))

            tvwmenu.SelectedNode = searchnode(tvwmenu.Nodes.Find("解决方案", True)(0), projid.ToString, "")  '定位到最后的编辑处
        End If

    End Sub

    ''' <summary>
    ''' The text boxes here copy their text into the matching property object only when they lose
    ''' focus, not on each keystroke.
    ''' </summary>
    Private Sub txt_Script_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Script.LostFocus
        my表属性.视图脚本 = txt_Script.Text
    End Sub

    Private Sub txt_ConditionsValue_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_ConditionsValue.LostFocus
        my命名计算信息.公式 = txt_ConditionsValue.Text
    End Sub

    Private Sub txt_FormulaValue_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FormulaValue.LostFocus
        my计算成员.公式 = txt_FormulaValue.Text
    End Sub

    ''' <summary>
    ''' Joins the checked items with commas and drops the trailing comma. Checking a and b gives
    ''' "a,b", and checking nothing leaves "".
    ''' </summary>
    Private Sub CheckedListBox4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckedListBox4.LostFocus
        Dim clbtmp As String

        my角色授权信息.NT用户 = ""

        For Each clbtmp In CheckedListBox4.CheckedItems
            my角色授权信息.NT用户 += clbtmp + ","
        Next

        If my角色授权信息.NT用户 <> "" Then
            my角色授权信息.NT用户 = my角色授权信息.NT用户.Substring(0, my角色授权信息.NT用户.Length - 1)
        End If
    End Sub

    ''' <summary>
    ''' Items are cleared first, so with no selected view table the menu opens empty.
    ''' </summary>
    Private Sub CMenu数据源视图表_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
        CMenu数据源视图表.Items.Clear()

        If ListView4.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        Dim tmp As New ToolStripMenuItem
        tmp.Text = "删除视图表"
        AddHandler tmp.Click, AddressOf menu删除视图表_click
        CMenu数据源视图表.Items.Add(tmp)


    End Sub
    ''' <summary>
    ''' Deletes the selected table from the current view: it finds the t_dsvtable row, asks for
    ''' confirmation, deletes dependent rows, then reloads ListView4.
    ''' </summary>
    Private Sub menu删除视图表_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim msg As String
        Dim ret As Integer

        ' SubItems(1) of the first selected item serves as the table id here and in the relation
        ' delete below.
        strsql = "select fid from t_dsvtable where fdsvid=" & dsvid & " and ftableid=" & ListView4.SelectedItems(0).SubItems(1).Text

        Dim tmpid As Integer

        tmpid = getsqlvalue(strsql, conndw, "integer")
        msg = "它会从当前视图中删除所选表及相关关联信息，继续吗？"

        ' Only a return value of 1 from TipMsg goes on to delete.
        ret = TipMsg(msg, Tips.询问1)

        If ret <> 1 Then
            Exit Sub
        End If

        ' Three deletes are joined with Chr(2) separators: calculated columns, then relations
        ' where the table is source or destination, then the view-table row itself. Dependent rows
        ' go before the row they refer to.
        strsql = ""
        strsql += " delete from t_dsvtablecalc where fdsvtableid=" & tmpid
        strsql += Chr(2)
        strsql += " delete from t_dsvtablerelation where fdsvid=" & dsvid & " and (fsourcetableid=" & ListView4.SelectedItems(0).SubItems(1).Text & " or fdesttableid=" & ListView4.SelectedItems(0).SubItems(1).Text & " )"
        strsql += Chr(2)
        strsql += " delete from t_dsvtable where fid=" & tmpid

        errcode = executeSQLbyTran1(strsql, conndw)

        ' A non-empty errcode is shown, and the list is not reloaded.
        If errcode <> "" Then
            TipMsg(errcode, Tips.错误)
            Exit Sub
        End If

        ' Both queries return the displayed text in the fname column and sort by it; when showname
        ' is False, fdesc and fname swap aliases.
        If showname Then

            strsql = "select b.fid,b.fname,b.fdesc,b.fclass from t_dsvtable a join t_tables b on a.ftableid=b.fid where a.fdsvid=" & dsvid & " order by b.fname"
        Else
            strsql = "select b.fid,b.fdesc as fname,b.fname as fdesc,b.fclass from t_dsvtable a join t_tables b on a.ftableid=b.fid where a.fdsvid=" & dsvid & " order by b.fdesc"
        End If

        initlistview(strsql, "数据源视图表", ListView4)

    End Sub

    Private Sub ListView4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView4.SelectedIndexChanged

    End Sub

    Private Sub ListView5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView5.SelectedIndexChanged

    End Sub


    Private Sub ToolStripButton37_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        menu查询构建器_click(Nothing, Nothing)
    End Sub
    Private Sub tvwmenu_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvwmenu.AfterSelect


    End Sub

    ''' <summary>
    ''' Each SetUp method opens one dialog modally and disposes it after it closes.
    ''' </summary>
    Private Sub SetUpreport()
        Dim innerFrmObj As frmProject

        innerFrmObj = New frmProject()

        innerFrmObj.ShowDialog(Me)
        innerFrmObj.Dispose()

    End Sub

    Private Sub SetUpreportformat()
        Dim innerFrmObj As frmrpt_format

        innerFrmObj = New frmrpt_format()

        innerFrmObj.ShowDialog(Me)
        innerFrmObj.Dispose()

    End Sub

    Private Sub SetUpreportright()
        Dim innerFrmObj As frmrpt_right

        innerFrmObj = New frmrpt_right()

        innerFrmObj.ShowDialog(Me)
        innerFrmObj.Dispose()

    End Sub

    Private Sub SetUpreportgen()
        Dim innerFrmObj As frmReport

        innerFrmObj = New frmReport()

        innerFrmObj.ShowDialog(Me)
        innerFrmObj.Dispose()

    End Sub


    Private Sub SetUpuser()
        Dim innerFrmObj As fmodiuser

        innerFrmObj = New fmodiuser()

        innerFrmObj.ShowDialog(Me)
        innerFrmObj.Dispose()

    End Sub

    Private Sub SetUpmenu()

        Dim innerFrmObj As fmodimenu

        innerFrmObj = New fmodimenu()

        innerFrmObj.ShowDialog(Me)
        innerFrmObj.Dispose()

    End Sub


    '定义结点的右键菜单
    Private Sub CMenu共享数据源_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMenu共享数据源.Opening
        ' Items are cleared before being re-added, so repeated openings don't pile up duplicate
        ' entries or handlers.
        CMenu共享数据源.Items.Clear()

        Dim tmp As New ToolStripMenuItem
        tmp.Text = "新增数据源"
        AddHandler tmp.Click, AddressOf menu新增数据源_click
        CMenu共享数据源.Items.Add(tmp)


        Dim tmp1 As New ToolStripMenuItem
        tmp1.Text = "删除数据源"
        AddHandler tmp1.Click, AddressOf menu删除数据源_click
        CMenu共享数据源.Items.Add(tmp1)

        Dim tmp6 As New ToolStripMenuItem
        tmp6.Text = "初始化时间表"
        AddHandler tmp6.Click, AddressOf menu时间表_click
        CMenu共享数据源.Items.Add(tmp6)

        ' 初始化时间表 is enabled only when connid is nonzero.
        If connid = 0 Then
            tmp6.Enabled = False
        Else
            tmp6.Enabled = True
        End If


        Dim tmp2 As New ToolStripMenuItem
        tmp2.Text = "新增数据源视图"
        AddHandler tmp2.Click, AddressOf menu新增数据源视图_click
        CMenu共享数据源.Items.Add(tmp2)

        Dim tmp3 As New ToolStripMenuItem
        tmp3.Text = "删除数据源视图"
        AddHandler tmp3.Click, AddressOf menu删除数据源视图_click
        CMenu共享数据源.Items.Add(tmp3)

        Dim tmp4 As New ToolStripMenuItem
        tmp4.Text = "查询构建器"
        AddHandler tmp4.Click, AddressOf menu查询构建器_click
        CMenu共享数据源.Items.Add(tmp4)

        Dim tmp5 As New ToolStripMenuItem
        tmp5.Text = "刷新"
        AddHandler tmp5.Click, AddressOf menu刷新_click
        CMenu共享数据源.Items.Add(tmp5)


    End Sub


End Class
