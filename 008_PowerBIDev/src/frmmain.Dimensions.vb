' Drives the dimension part of the main form. The toolbar commands pass server, database and
' connection settings to a late-bound COM class chosen by sqlversion: one reads an OLAP database
' into the metadata tables, the other creates an OLAP database. A context menu on the dimension
' tree offers the wizard, a blank designer, delete and refresh; the wizard and delete write to
' t_dim and its child tables, then refresh the tree. setupdim fills the design tab for the global
' dimid, where 0 means a new dimension, and picking a hierarchy in ComboBox24 loads its levels.
' Shared variables such as strsql and errcode are overwritten by each handler.
Imports System.Data
Imports System.Windows.Forms
Partial Public Class frmmain
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Target attribute for the sort-basis update in ComboBox25_LostFocus.
    ''' </summary>
    Private dimattrid As Integer
    ''' <summary>
    ''' Set from the fid of the hierarchy last loaded by ComboBox24_SelectedIndexChanged.
    ''' </summary>
    Private dimhierid As Integer
    ''' <summary>
    ''' ftableid of the dimension's attribute whose fusage is 'Key', read in setupdim.
    ''' </summary>
    Private dimtableid As Integer

    Private Sub ToolBar_ReadOLAPobj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBar_ReadOLAPobj.Click
        '读取olap-meta数据

        Dim VersionObj As Object
        ' When isolap is false, reading is refused once the project already has ReadTimes (2) or
        ' more t_olap rows. For example, a count of 2 shows the purchase prompt and returns before
        ' any COM object is created.
        If Not isolap Then
            Dim ReadTimes As Int16 = 2
            strsql = "select count(*) from t_olap where fprojid=" & projid
            If sqlexec.getsqlvalue(strsql, conndw, "integer") >= ReadTimes Then
                pub.TipMsg("请购买软件后使用！", pub.Tips.提示)
                Exit Sub
            End If
        End If

        ' Only the exact text "sql2005" picks the first ProgID; any other sqlversion value picks
        ' the 2008 class.
        If sqlversion = "sql2005" Then
            VersionObj = CreateObject("dllpowerbidev.ComClasstoOlap")
        Else
            VersionObj = CreateObject("dllpowerbidev2008.ComClasstoOlap")
        End If
        Cursor = Cursors.WaitCursor
        ' The call is late-bound. A non-empty return string is treated as an error message, and
        ' the tree is refreshed afterwards either way.
        errcode = VersionObj.olap2metadata(myOLAP数据库信息.OLAP服务器, myOLAP数据库信息.OLAP数据库名称, conndw, projid, myOLAP数据库信息.是否读取角色)
        Cursor = Cursors.Default

        If errcode <> "" Then
            pub.TipMsg(errcode, pub.Tips.错误)
        End If
        ' Finds the project's solution node first, then its metadata child, so only that branch is
        ' reloaded.
        tvwcurnode = searchnode(tvwmenu.Nodes(0), projid.ToString, "解决方案：")
        tvwcurnode = searchnode(tvwcurnode, "OLAP数据库元数据", "")
        refreshtvwmenu(tvwcurnode)

    End Sub
    Private Sub ToolBar_GenerationOLAPobj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBar_GenerationOLAPobj.Click
        '生成OLAP数据库
        Dim VersionObj As Object
        If sqlversion = "sql2005" Then
            VersionObj = CreateObject("dllpowerbidev.ComClasstoOlap")
        Else
            VersionObj = CreateObject("dllpowerbidev2008.ComClasstoOlap")
        End If
        Cursor = Cursors.WaitCursor
        ' Uses the same late-bound selection and error-string convention as the read command, but
        ' takes its settings from my生成OLAP信息 and also passes pwd.
        errcode = VersionObj.createolap(my生成OLAP信息.OLAP服务器名称, my生成OLAP信息.来源数据库名称, my生成OLAP信息.目的数据库名称, conndw, projid, pwd)
        Cursor = Cursors.Default
        If errcode <> "" Then
            pub.TipMsg(errcode, pub.Tips.错误)
        End If

    End Sub

    Private Sub CMenu维度_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMenu维度.Opening
        ' The menu is rebuilt on every opening, so clearing first keeps items and handlers from
        ' piling up across openings.
        Me.CMenu维度.Items.Clear()

        Dim CMenuitem As New ToolStripMenuItem

        CMenuitem.Text = "新增维度"

        Me.CMenu维度.Items.Add(CMenuitem)

        Dim menugo As New ToolStripMenuItem()

        menugo.Text = "新增维度向导"
        ' "新增维度" is only a parent item; the wizard and the blank designer hang beneath it as
        ' drop-down entries.
        AddHandler menugo.Click, AddressOf Me.menu维度向导_click
        CMenuitem.DropDownItems.Add(menugo)

        menugo = New ToolStripMenuItem()
        menugo.Text = "新增维度"

        AddHandler menugo.Click, AddressOf Me.menu新增维度_click
        CMenuitem.DropDownItems.Add(menugo)


        menugo = New ToolStripMenuItem()
        menugo.Text = "删除维度"

        AddHandler menugo.Click, AddressOf Me.menu删除维度_click
        Me.CMenu维度.Items.Add(menugo)


        menugo = New ToolStripMenuItem()
        menugo.Text = "刷新"

        AddHandler menugo.Click, AddressOf Me.menu刷新_click
        Me.CMenu维度.Items.Add(menugo)


    End Sub
    Private Sub menu维度向导_click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim createdimobj As New createdim1
        Dim createtimedimobj As New createtimedim1
        ' stepto is shared with the wizard dialogs, which change it. Starting at "next" makes the
        ' loop open the time-dimension step after the first dialog closes.
        stepto = "next"
        createdimobj.ShowDialog()
        ' Each pass creates a fresh dialog instance for the chosen step. The loop ends only when
        ' stepto becomes "end" or "cancel".
        Do While stepto <> "end"
            If stepto = "next" Then
                createtimedimobj = New createtimedim1()
                createtimedimobj.ShowDialog()
            End If
            If stepto = "pre" Then
                createdimobj = New createdim1()
                createdimobj.ShowDialog()
            End If
            If stepto = "cancel" Then
                Exit Do
            End If
        Loop

        If stepto = "end" Then
            ' Nothing is written until the wizard reaches "end"; autosql, built up during the
            ' wizard, is then executed in one call.
            errcode = sqlexec.executeSQLbyTran1(autosql, conndw)
            If errcode <> "" Then
                pub.TipMsg(errcode, pub.Tips.错误)
                Return
            End If
            ' If a single dimension node is selected, the selection moves up to its parent so the
            ' refresh reloads the whole dimension list.
            If tvwmenu.SelectedNode.Text.IndexOf("维度：") >= 0 Then
                tvwmenu.SelectedNode = tvwmenu.SelectedNode.Parent
            End If
            refreshtvwmenu(tvwmenu.SelectedNode)
            pub.TipMsg("成功生成维度！", pub.Tips.提示)
        End If
    End Sub
    Private Sub menu删除维度_click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim cmd As New ADODB.Connection
        Dim answer As Integer
        Dim msg As String
        Dim mycmd As New ADODB.Recordset
        ' A dimid of 0 widens the delete to every dimension of the current olapid; otherwise only
        ' that one row is selected.
        If dimid = 0 Then
            strsql = "select fid,fname from t_dim where folapid=" & olapid
            msg = "它会删除当前OLAP的所有维度信息，继续吗？"
        Else
            strsql = "select fid,fname from t_dim where fid=" & dimid
            msg = "它会删除当前维度信息，继续吗？"
        End If

        answer = pub.TipMsg(msg, pub.Tips.询问1)
        ' Any answer other than 1 cancels before a connection is opened.
        If answer <> 1 Then
            Exit Sub
        End If
        cmd.Open(conndw)
        Try
        mycmd = cmd.Execute(strsql)
        ' An Exit Sub inside the Try still runs the Finally block, so the recordset and connection
        ' are closed.
        If mycmd.EOF Then Exit Sub

        strsql = ""
        Do While (Not mycmd.EOF)
            ' Statements are ordered child-first, separated by Chr(2): attribute keys and rollups,
            ' then hierarchy levels, then attributes and hierarchies, and t_dim last, so no row is
            ' removed while rows joined to it remain.
            strsql = strsql & " delete t_dimattrkey from t_dimattrkey a join t_dimattr b on a.fdimattrid=b.fid join t_dim c on b.fdimid=c.fid where c.fid=" & mycmd.Fields("fid").Value & Chr(2)
            strsql = strsql & " delete t_dimattrrollup from t_dimattrrollup a join t_dimattr b on a.fdimattrid=b.fid join t_dim c on b.fdimid=c.fid where c.fid=" & mycmd.Fields("fid").Value & Chr(2)
            strsql = strsql & " delete t_dimhierlevel from t_dimhierlevel a join t_dimhier b on a.fhierid=b.fid join t_dim c on b.fdimid=c.fid where c.fid=" & mycmd.Fields("fid").Value & Chr(2)
            strsql = strsql & " delete t_dimattr from t_dimattr b join t_dim c on b.fdimid=c.fid where c.fid=" & mycmd.Fields("fid").Value & Chr(2)
            strsql = strsql & " delete t_dimhier from t_dimhier b join t_dim c on b.fdimid=c.fid where c.fid=" & mycmd.Fields("fid").Value & Chr(2)
            strsql = strsql & " delete t_dim from t_dim c where c.fid=" & mycmd.Fields("fid").Value & Chr(2)
            strsql = strsql & vbCrLf
            ' Each dimension is executed separately. On an error, the failing dimension's name is
            ' reported and later dimensions are skipped, while earlier dimensions have already
            ' been executed.
            errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
            If errcode <> "" Then
                pub.TipMsg("删除对象[" & mycmd.Fields("fname").Value & "]时发生错误：" & errcode, pub.Tips.错误)
                Exit Sub
            End If
            mycmd.MoveNext()
        Loop

        If tvwmenu.SelectedNode.Text.IndexOf("维度：") >= 0 Then
            tvwmenu.SelectedNode = tvwmenu.SelectedNode.Parent
        End If
        refreshtvwmenu(tvwmenu.SelectedNode)
        Finally
            If mycmd.State <> ADODB.ObjectStateEnum.adStateClosed Then mycmd.Close()
            cmd.Close()
        End Try
    End Sub

    Private Sub TabPage维度设计_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage维度设计.Enter

        ' Restores the id values that setupdim stored with setidarray under the same tab text.
        getidarray(sender.Text)

    End Sub
    Private Sub TabPage维度设计_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage维度设计.ParentChanged
        ' isTabPage is cleared at the end, so the four combo lists and their property-grid
        ' counterparts load only once per time the flag is raised elsewhere.
        If Not isTabPage Then Exit Sub
        ' Codes 13 to 16 are used in matching pairs: each fills a combo box here and the
        ' GlobalClass list assigned from the same code below.
        initcombobox(13, ComboBox21)
        initcombobox(14, ComboBox28)
        initcombobox(15, ComboBox27)
        initcombobox(16, ComboBox25)

        GlobalClass._维度设计_维度类型 = sqlexec.ProPertGridComboBoxValue(13, connectionString)
        GlobalClass._维度设计_用途 = sqlexec.ProPertGridComboBoxValue(14, connectionString)
        GlobalClass._维度设计_对应类型 = sqlexec.ProPertGridComboBoxValue(15, connectionString)
        GlobalClass._维度设计_排序依据 = sqlexec.ProPertGridComboBoxValue(16, connectionString)
        isTabPage = False
    End Sub

    Private Sub menu新增维度_click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' With dimid 0 the t_dim lookup in setupdim finds no row, so the designer opens in its
        ' new-dimension branch.
        dimid = 0
        setupdim()
    End Sub
    Private Sub setupdim()
        Dim conn As New ADODB.Connection
        conn.Open(conndw)

        SelectTabPages(Me.TabPage维度设计)
        my维度基本信息.维度名称 = ""
        my维度基本信息.维度英文名称 = ""
        my维度基本信息.维度说明 = ""

        ' Source views are limited to those linked to the current OLAP through t_olapdsv. The same
        ' query feeds both ComboBox22 and the property grid's drop-down list.
        strsql = "select b.fid,b.fname from t_olapdsv a join t_datasourceview b on a.fdsvid=b.fid where a.folapid=" & olapid
        initcombobox1(strsql, "fname", "fid", Me.ComboBox22)

        GlobalClass._维度设计_来源视图 = sqlexec.ProPertGridComboBoxValue2(strsql, connectionString)

        Me.ListView1.Items.Clear()
        Me.ListView2.Items.Clear()
        Me.ListView3.Items.Clear()
        Me.ListView8.Items.Clear()
        Me.ListView9.Items.Clear()
        Me.ListView1.Enabled = True
        Me.ListView2.Enabled = True
        Me.ListView3.Enabled = True
        strsql = "select * from t_dim where fid=" & dimid
        Dim myrs As ADODB.Recordset = conn.Execute(strsql)
        If Not myrs.EOF Then
            my维度基本信息.维度名称 = myrs("fname").Value
            my维度基本信息.维度英文名称 = myrs("fname_e").Value
            my维度基本信息.维度说明 = myrs("fdesc").Value

            ' The stored code is matched by stepping SelectedIndex through each item, which leaves
            ' the combo on the matched item. For example, with three items and a match at index 1,
            ' indexes 0 and 1 are tried and the loop stops. With no match the combo stays on the
            ' last item and 维度类型 is left unchanged.
            For i As Integer = 0 To Me.ComboBox21.Items.Count - 1
                Me.ComboBox21.SelectedIndex = i
                If Me.ComboBox21.SelectedValue = myrs("fdimtype").Value Then
                    my维度基本信息.维度类型 = Me.ComboBox21.Text
                    Exit For
                End If
            Next

            dsvid = myrs("fdsvid").Value
            For i As Integer = 0 To Me.ComboBox22.Items.Count - 1
                Me.ComboBox22.SelectedIndex = i
                If Me.ComboBox22.SelectedValue = dsvid Then
                    my维度基本信息.来源视图 = Me.ComboBox22.Text
                    Exit For
                End If
            Next

            strsql = "select fid,fname,fdesc from t_dimattr where fdimid=" & dimid & " order by fname"
            ' method.initlistview is used here, not this form's initlistview below.
            method.initlistview(strsql, "维度属性", Me.ListView2)


            strsql = "select ftableid from t_dimattr where fdimid=" & dimid & " and fusage='Key'"
            dimtableid = sqlexec.getsqlvalue(strsql, conndw, "integer")

            strsql = "select fid,fname from t_dimhier where fdimid=" & dimid
            initcombobox1(strsql, "fname", "fid", Me.ComboBox24)
            ' Selecting index 0 raises ComboBox24_SelectedIndexChanged, which loads the first
            ' hierarchy and its levels unless iscomboinit is set.
            If Me.ComboBox24.Items.Count > 0 Then
                Me.ComboBox24.SelectedIndex = 0
            End If
            ' An existing dimension's source view is locked, while a new dimension (the Else
            ' branch) leaves it editable.
            myReadOnlyPropertyGridProperties.SetPropertyReadOnly(my维度基本信息, "来源视图", True)

        Else
            ' A new dimension has no attributes or hierarchies yet, so the lists are disabled
            ' until it is saved.
            Me.ListView1.Enabled = False
            Me.ListView2.Enabled = False
            Me.ListView3.Enabled = False
            strsql = "select fid,fname from t_dimhier where fdimid=" & dimid
            initcombobox1(strsql, "fname", "fid", Me.ComboBox24)
            myReadOnlyPropertyGridProperties.SetPropertyReadOnly(my维度基本信息, "来源视图", False)
        End If
        myrs.Close()
        conn.Close()


        Me.PropertyGrid9.SelectedObject = my维度基本信息
        Me.PropertyGrid10.SelectedObject = my维度属性信息
        Me.PropertyGrid11.SelectedObject = my层次结构信息
        Me.PropertyGrid12.SelectedObject = my层次结构级别信息
        Me.PropertyGrid12.Enabled = False
        ' Setting Parent attaches the tab page to TabControl4 so it can be selected and shown.
        Me.TabPage7.Parent = Me.TabControl4
        Me.TabControl4.SelectedTab = Me.TabPage7

        ' Pairs with getidarray in the tab's Enter handler.
        setidarray(Me.TabPage维度设计.Text)

    End Sub


    Private Sub ComboBox24_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox24.SelectedIndexChanged
        ' Skipped while iscomboinit is set, so filling the combo does not trigger loads.
        If iscomboinit Then Exit Sub

        strsql = "select * from t_dimhier where fid=" & Me.ComboBox24.SelectedValue
        Dim cmd As New ADODB.Connection
        cmd.Open(conndw)
        Dim myrecordset As ADODB.Recordset = cmd.Execute(strsql)
        ' If no t_dimhier row matches, the tab and the hierarchy properties keep their previous
        ' values, but the level list below is still reloaded.
        If Not myrecordset.EOF Then
            Me.TabPage9.Parent = Me.TabControl4
            Me.TabControl4.SelectedTab = Me.TabPage9
            dimhierid = myrecordset.Fields("fid").Value
            my层次结构信息.层次名称 = myrecordset.Fields("fname").Value
            my层次结构信息.英文名称 = myrecordset.Fields("fname_e").Value
            my层次结构信息.说明 = myrecordset.Fields("fdesc").Value
        End If
        myrecordset.Close()
        cmd.Close()
        Me.PropertyGrid11.Refresh()


        ' Levels are listed in forder order, under a column headed with the hierarchy's name.
        strsql = "select fid,fname,fdesc from t_dimhierlevel where fhierid=" & Me.ComboBox24.SelectedValue & " order by forder"
        method.initlistview(strsql, Me.ComboBox24.Text, Me.ListView3)

    End Sub
    Private Sub ComboBox25_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox25.LostFocus
        ' Single quotes in the value are doubled before it is embedded. For example, O'Key is
        ' written as 'O''Key'.
        strsql = String.Format("update t_dimattr set forderby='{0}' where fid={1}", Replace(Convert.ToString(Me.ComboBox25.SelectedValue), "'", "''"), dimattrid)
        errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
        If errcode <> "" Then
            pub.TipMsg(errcode, pub.Tips.错误)
        Else

        End If
    End Sub
    Private Sub ComboBox25_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox25.SelectedIndexChanged
        ' ComboBox26 is enabled only when the text is exactly "其他属性".
        If Me.ComboBox25.Text = "其他属性" Then
            Me.ComboBox26.Enabled = True
        Else
            Me.ComboBox26.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' Builds a one-column detail list from a query. The item text is fname, and other columns are
    ''' handled by name in query order. For example, "select fid,fname,fdesc" yields fname as the
    ''' text, fid as a subitem and fdesc as the tooltip. Subitems beyond the single header are
    ''' stored but not shown as columns.
    ''' </summary>
    Private Sub initlistview(ByVal sql As String, ByVal headertext As String, ByVal mylistbox As ListView)
        mylistbox.Items.Clear()
        Dim mytable As System.Data.DataTable
        ' BeginUpdate and EndUpdate hold off repainting while columns and rows are rebuilt.
        mylistbox.BeginUpdate()
        mylistbox.AllowDrop = True
        mylistbox.StateImageList = Me.ImageList1
        mylistbox.View = System.Windows.Forms.View.Details
        mylistbox.GridLines = True
        mylistbox.FullRowSelect = True
        mylistbox.ShowItemToolTips = True
        mylistbox.Columns.Clear()
        Dim mycolumn As New ColumnHeader

        mycolumn.Text = headertext
        mycolumn.Width = 120
        mylistbox.Columns.Add(mycolumn)


        mytable = pub.GetTable(conndw, sql, 1)
        For i As Integer = 0 To mytable.Rows.Count - 1
            Dim myitem As ListViewItem = mylistbox.Items.Add(mytable.Rows(i)("fname").ToString.Trim)

            For j As Integer = 0 To mytable.Columns.Count - 1
                Select Case mytable.Columns(j).ColumnName
                    Case "fname"


                    Case "fdesc"
                        myitem.ToolTipText = mytable.Rows(i)("fdesc").ToString.Trim
                    Case "fid"
                        myitem.SubItems.Add(mytable.Rows(i)("fid").ToString.Trim)
                    Case "ftype"
                        myitem.SubItems.Add(mytable.Rows(i)("ftype").ToString.Trim)
                        ' ftype 2 marks a sort column with state image 1; fclass 1 gives image 2
                        ' and any other fclass gives image 3.
                        If mytable.Rows(i)("ftype") = 2 Then '用于排序
                            myitem.StateImageIndex = 1
                        End If
                    Case "fclass"
                        If mytable.Rows(i)("fclass") = 1 Then
                            myitem.StateImageIndex = 2
                        Else
                            myitem.StateImageIndex = 3
                        End If
                    ' Any other column is appended as a subitem, so subitem order follows the
                    ' query's column order.
                    Case Else
                        myitem.SubItems.Add(mytable.Rows(i)(j).ToString.Trim)
                End Select
            Next
        Next
        mylistbox.EndUpdate()

    End Sub

End Class
