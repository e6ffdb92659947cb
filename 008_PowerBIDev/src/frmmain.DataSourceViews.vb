' Manages data source views and the cube designer on the main form. It deletes and creates views
' in the metadata database, builds the table-relation menu, fills field lists for a chosen table,
' and loads a cube's design tab and tree. Handlers pass work through shared form fields such as
' conndw, strsql, errcode, olapid, dsvid, cubeid, tableid and showname, not through parameters, so
' each one reads whatever the tree, tab or list selection last set. Writes are built as strings of
' statements joined with Chr(2) and sent in one call to sqlexec.executeSQLbyTran1. A non-empty
' return from that call is shown as an error. setupcube fills the cube tab, cubedsvreadonly then
' locks the source view if the cube already has content, and refreshtvwcube1 rebuilds the cube
' tree.
Imports System.Data.SqlClient
Imports System
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.Drawing
Imports System.ComponentModel

Imports Microsoft.AnalysisServices.AdomdClient
Imports Algorithm
Imports ADODB
Imports System.DBNull
Imports System.Data.OleDb



Partial Public Class frmmain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 删除数据源视图，包括左边的树结构和数据库中删除相关字段；
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub menu删除数据源视图_click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The connection and recordset are created before the Try, so the Finally block closes
        ' them on every exit inside it. That includes the early Exit Sub after a declined prompt
        ' or an empty result.
        Dim conn As New ADODB.Connection
        Dim msg As String
        Dim rs1 As New ADODB.Recordset
        conn.Open(conndw)
        Dim V As Integer
        Try
        ' A non-zero olapid means the selection sits under an OLAP database. In that case only
        ' link rows in t_olapdsv are removed and the views themselves remain. Otherwise whole
        ' relational views and their dependent rows are deleted.
        If olapid <> 0 Then

            ' olapdsvid of zero means the OLAP node itself is selected, so every link of that OLAP
            ' is collected; otherwise only the single selected link.
            If olapdsvid = 0 Then
                strsql = "select fid from t_olapdsv where folapid=" & olapid
                msg = "它会删除当前OLAP的所有数据源视图信息，继续吗？"
            Else
                strsql = "select fid from t_olapdsv where fid=" & olapdsvid
                msg = "它会删除当前数据源视图信息，继续吗？"
            End If

            ' The prompt must return 1 to continue; any other answer leaves the database
            ' untouched.
            V = pub.TipMsg(msg, pub.Tips.询问1)
            If V <> 1 Then Exit Sub
            rs1 = conn.Execute(strsql)
            ' No matching ids means there is nothing to delete, so the method leaves before the
            ' select text left in strsql could be executed.
            If rs1.EOF Then Exit Sub
            strsql = ""
            ' Each id contributes one delete followed by Chr(2) and a line break. The whole string
            ' is executed once after both branches.
            Do Until rs1.EOF
                strsql = strsql & " delete from t_olapdsv where fid=" & rs1.Fields("fid").Value
                strsql = strsql & Chr(2)
                strsql = strsql & vbCrLf
                rs1.MoveNext()
            Loop

        Else '如果是关系数据库，删除所有的数据源视图
            ' dsvid of zero means the connection node is selected, so every view of connid is
            ' removed; otherwise only the selected view.
            If dsvid = 0 Then
                strsql = "select fid from t_datasourceview where fconnid=" & connid
                msg = "它会删除当前OLAP的所有数据源视图信息，继续吗？"
            Else
                strsql = "select fid from t_datasourceview where fid=" & dsvid
                msg = "它会删除当前数据源视图信息，继续吗？"
            End If


            V = pub.TipMsg(msg, pub.Tips.询问1)
            If V <> 1 Then Exit Sub
            rs1 = conn.Execute(strsql)
            If rs1.EOF Then Exit Sub
            strsql = ""
            ' Children are deleted before parents: relations, then calculated columns found
            ' through their view table, then view tables, OLAP links, and finally the view row.
            ' For ids 5 and 7 the string holds ten deletes, five per view in that order.
            Do Until rs1.EOF
                strsql = strsql & " delete from t_dsvtablerelation  where fdsvid= " & rs1.Fields("fid").Value
                strsql = strsql & Chr(2)
                strsql = strsql & " delete t_dsvtablecalc from t_dsvtablecalc a join t_dsvtable b on a.fdsvtableid=b.fid where b.fdsvid= " & rs1.Fields("fid").Value
                strsql = strsql & Chr(2)
                strsql = strsql & " delete from t_dsvtable where  fdsvid= " & rs1.Fields("fid").Value
                strsql = strsql & Chr(2)
                strsql = strsql & " delete from t_olapdsv where fdsvid=" & rs1.Fields("fid").Value
                strsql = strsql & Chr(2)
                strsql = strsql & " delete from t_datasourceview where fid=" & rs1.Fields("fid").Value
                strsql = strsql & Chr(2)
                strsql = strsql & vbCrLf
                rs1.MoveNext()
            Loop

        End If

        ' All collected deletes run in one call. An empty errcode means success, and then the
        ' parent of the selected tree node is reloaded so the removed views disappear from the
        ' tree.
        errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
        If errcode <> "" Then
            pub.TipMsg(errcode, pub.Tips.错误)
            Exit Sub
        Else
            Call refreshtvwmenu(tvwmenu.SelectedNode.Parent)
        End If
        Finally
            ' rs1 stays open after the early exit on EOF and after the loops reach EOF. It was
            ' never opened if the user declined, so it is closed only when its state is not
            ' closed.
            If rs1.State <> ADODB.ObjectStateEnum.adStateClosed Then rs1.Close()
            conn.Close()
        End Try
    End Sub


    ''' <summary>
    ''' 新增数据源视图核心步骤。包括左边的新增节点，写入数据库相关信息；
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub menu新增数据源视图_click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim connid1 As Integer
        ' With no connection selected, the project's connection whose fsource is 2 is looked up
        ' and becomes the owner of the new view.
        If connid = 0 Then
            strsql = "select fid from t_connstr where fsource=2 and fprojid=" & projid

            connid1 = sqlexec.getsqlvalue(strsql, conndw, "integer")

        Else '如果是关系数据库
            connid1 = connid
        End If

        Dim dsvname As String
        ' sqlexec.uniname receives the base name and a select over views of the same connection.
        ' Its result is used as both name and description of the new row.
        dsvname = sqlexec.uniname("新数据源视图", "select * from t_datasourceview where fconnid=" & connid1, conndw)

        strsql = "insert into t_datasourceview(fname,fdesc,fconnid)  values('" & dsvname & "','" & dsvname & "'," & connid1 & ")"

        errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
        If errcode <> "" Then
            pub.TipMsg(errcode, pub.Tips.错误)
            Exit Sub
        End If
        ' The new id is read back by name and connection, which depends on the name produced above
        ' not already existing for that connection.
        strsql = "select fid from t_datasourceview where fname='" & dsvname & "' and fconnid=" & connid1
        dsvid = sqlexec.getsqlvalue(strsql, conndw, "integer")
        ' The tree is reloaded from the project node and then walked through the 共享元数据 and 共享数据源
        ' folders. The new view's node is selected before setupdsv opens it for design.
        tvwcurnode = searchnode(tvwmenu.Nodes(0), projid.ToString, "解决方案：")
        refreshtvwmenu(tvwcurnode)
        tvwcurnode = searchnode(tvwcurnode, "共享元数据", "")
        tvwcurnode = searchnode(tvwcurnode, "共享数据源", "")
        tvwmenu.SelectedNode = searchnode(tvwcurnode, dsvid.ToString, dsvname)
        Call setupdsv()

    End Sub


    Private Sub TabPage数据源视图设计_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage数据源视图设计.Enter
        Call getidarray(sender.Text)
    End Sub
    Private Sub TabPage数据源视图设计_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage数据源视图设计.ParentChanged
        ' isTabPage works as a one-shot flag. The combo box and the property-grid list are filled
        ' only while it is set, and it is cleared at the end so later parent changes do nothing.
        If Not isTabPage Then Exit Sub

        ' Lists the connections behind the current OLAP's data sources. The same query fills
        ' ComboBox30 and the list used by the property grid, so both offer identical choices.
        strsql = "select b.fid,b.fname from t_datasource a join t_connstr b on a.fconnid=b.fid where a.folapid=" & olapid
        initcombobox1(strsql, "fname", "fid", ComboBox30)
        GlobalClass._数据源视图设计_来源视图 = sqlexec.ProPertGridComboBoxValue2(strsql, connectionString)
        my数据源视图信息.来源视图 = ComboBox30.Text

        isTabPage = False

    End Sub


    Private Sub TextBox40_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox39_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        ' Taking whatever effect the drag source allows lets any drag be dropped on the text box.
        e.Effect = e.AllowedEffect
    End Sub


    Private Sub TextBox39_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged

    End Sub

    Private Sub CMenu表关联_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMenu表关联.Opening
        ' Items are rebuilt on every opening; clearing first keeps entries and their Click
        ' handlers from accumulating.
        CMenu表关联.Items.Clear()
        Dim T1_mmi1 As New ToolStripMenuItem
        T1_mmi1.Text = "新增连接"
        AddHandler T1_mmi1.Click, AddressOf menu新增连接_click
        CMenu表关联.Items.Add(T1_mmi1)
        Dim T1_mmi2 As New ToolStripMenuItem
        T1_mmi2.Text = "删除连接"
        AddHandler T1_mmi2.Click, AddressOf menu删除连接_click
        CMenu表关联.Items.Add(T1_mmi2)
        Dim T1_mmi3 As New ToolStripMenuItem
        T1_mmi3.Text = "编辑连接"
        AddHandler T1_mmi3.Click, AddressOf menu编辑连接_click
        CMenu表关联.Items.Add(T1_mmi3)
    End Sub

    Private Sub menu删除连接_click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The relation is identified by the source and destination table ids chosen earlier
        ' together with the current view. After deletion the panel is wiped and the relation text
        ' cleared, not redrawn.
        strsql = "delete from t_dsvtablerelation where fsourcetableid=" & sourcetableid & " and fdesttableid=" & desttableid & " and fdsvid=" & dsvid
        errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
        If errcode <> "" Then
            pub.TipMsg(errcode, pub.Tips.错误)
            Exit Sub
        Else
            Dim g1 As Graphics
            ' Graphics from CreateGraphics paints straight onto the panel and is disposed at once;
            ' clearing to white erases the relation line currently shown.
            g1 = Panel3.CreateGraphics
            g1.Clear(Color.White)
            g1.Dispose()

            '操纵richtextbox;
            RichTextBox4.Text = ""

        End If

    End Sub

    Private Sub menu编辑连接_click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' dsvid1 and relationtype are set before Form5 is shown; this handler uses 2, while
        ' menu新增连接_click uses 1.
        dsvid1 = dsvid
        relationtype = 2 '关系类型

        Dim f As New Form5
        f.ShowDialog(Me)
        '确实需要刷新一下panel3;
        strsql = "select * from t_dsvtablerelation  where fsourcetableid=" & sourcetableid & " and fdesttableid=" & desttableid & " and fdsvid=" & dsvid

        ' After the dialog closes, the relation is queried again. If it exists, drawline redraws
        ' it; otherwise the panel and text are cleared.
        If sqlexec.hasrecord(strsql, conndw, 1) = 1 Then
            Call drawline(100, g)

        Else
            Dim g1 As Graphics
            g1 = Panel3.CreateGraphics
            g1.Clear(Color.White)
            g1.Dispose()
            '操纵richtextbox;
            RichTextBox4.Text = ""


        End If

    End Sub
    Private Sub menu新增连接_click(ByVal sender As Object, ByVal e As System.EventArgs)
        dsvid1 = dsvid
        relationtype = 1 '关系类型


        Dim f As New Form5
        f.ShowDialog(Me)

        ' Same check as when editing: a saved relation is drawn, and a missing one leaves the
        ' panel blank.
        strsql = "select * from t_dsvtablerelation  where fsourcetableid=" & sourcetableid & " and fdesttableid=" & desttableid & " and fdsvid=" & dsvid

        If sqlexec.hasrecord(strsql, conndw, 1) = 1 Then
            Call drawline(100, g)
        Else
            Dim g1 As Graphics
            g1 = Panel3.CreateGraphics
            g1.Clear(Color.White)
            g1.Dispose()

            '操纵richtextbox;
            RichTextBox4.Text = ""

        End If
    End Sub


    ''' <summary>
    ''' 任务：数据源表选择时，刷新右边的数据源字段；
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ListView9_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView9.SelectedIndexChanged
        If ListView9.SelectedItems.Count = 0 Then Exit Sub

        ' The second column of the selected item holds the table id and the first holds the
        ' displayed table name; both are kept in shared fields.
        tableid = ListView9.SelectedItems(0).SubItems(1).Text
        tablename = ListView9.SelectedItems(0).Text

        ' showname swaps fname and fdesc through aliases, so ListView1 always shows the preferred
        ' label first, sorted by it within each ftype. Fields with fdsvid=0 belong to every view,
        ' and those of the view chosen in ComboBox22 are added.
        If showname = True Then
            strsql = "select fid,fname,fdesc,ftype from v_fieldcalc where ftableid=" & tableid
            strsql = strsql & " and (fdsvid=0 or fdsvid=" & ComboBox22.SelectedValue

            strsql = strsql & ") order by ftype,fname"

        Else
            strsql = "select fid,fdesc as fname,fname as fdesc,ftype from v_fieldcalc where ftableid=" & tableid
            strsql = strsql & " and (fdsvid=0 or fdsvid=" & ComboBox22.SelectedValue
            strsql = strsql & ") order by ftype,fdesc"

        End If

        Call method.initlistview(strsql, "来源表[" & tablename & "]字段", ListView1)

    End Sub


    Private Sub ListView8_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView8.SelectedIndexChanged
        If ListView8.SelectedItems.Count = 0 Then Exit Sub

        ' Same field query as for ListView9. It writes into the same ListView1 and the same shared
        ' tableid and tablename.
        tableid = ListView8.SelectedItems(0).SubItems(1).Text
        tablename = ListView8.SelectedItems(0).Text
        If showname = True Then
            strsql = "select fid,fname,fdesc,ftype from v_fieldcalc where ftableid=" & tableid
            strsql = strsql & " and (fdsvid=0 or fdsvid=" & ComboBox22.SelectedValue

            strsql = strsql & ") order by ftype,fname"

        Else
            strsql = "select fid,fdesc as fname,fname as fdesc,ftype from v_fieldcalc where ftableid=" & tableid
            strsql = strsql & " and (fdsvid=0 or fdsvid=" & ComboBox22.SelectedValue
            strsql = strsql & ") order by ftype,fdesc"
        End If
        Call method.initlistview(strsql, "来源表[" & tablename & "]字段", ListView1)

    End Sub

    Private Sub TabPage多维数据集设计_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage多维数据集设计.Enter
        Call getidarray(sender.Text)

    End Sub

    Private Sub TabPage多维数据集设计_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage多维数据集设计.ParentChanged
        If Not isTabPage Then Exit Sub

        isTabPage = False

    End Sub

    Private Sub setupcube()


        ' The cube tab is selected first, and then every list, tree and grid is reset before the
        ' cube row is read. If there is no row, the designer stays empty with its lists disabled.
        Call SelectTabPages(TabPage多维数据集设计)
        Dim conn As New ADODB.Connection
        conn.Open(conndw)
        ToolBar_CUBEGeneration.Visible = False

        '多维数据集设计里 显示的内容隔离；  


        myCUBE基本信息.CUBE名称 = ""
        myCUBE基本信息.CUBE说明 = ""
        myCUBE基本信息.英文名称 = ""

        Panel_Formula.Visible = False
        '先初始化视图选择；

        strsql = "select b.fid,b.fname from t_olapdsv a join t_datasourceview b on a.fdsvid=b.fid where a.folapid=" & olapid
        initcombobox1(strsql, "fname", "fid", ComboBox20)
        GlobalClass._多维数据集设计_来源视图 = sqlexec.ProPertGridComboBoxValue2(strsql, connectionString)

        '初始化listview；
        ListView10.Items.Clear()
        ListView11.Items.Clear()

        ListView12.Items.Clear()
        ListView13.Items.Clear()

        tvwcube1.Nodes.Clear()

        tvwcube1.Enabled = True

        ListView9.Items.Clear()
        ListView10.Enabled = True
        ListView11.Enabled = True
        ListView12.Enabled = True
        ListView13.Enabled = True
        ListView14.Enabled = False

        ' If no t_cube row matches cubeid, control goes to the else branch that disables the lists
        ' and the tree.
        strsql = "select * from t_cube where fid=" & cubeid
        Dim rs1 As New ADODB.Recordset
        rs1 = conn.Execute(strsql)

        Dim swmg As Integer

        If Not rs1.EOF Then
            myCUBE基本信息.CUBE名称 = rs1.Fields("fname").Value
            myCUBE基本信息.英文名称 = rs1.Fields("fname_e").Value
            myCUBE基本信息.CUBE说明 = rs1.Fields("fdesc").Value
            cubename = rs1.Fields("fname").Value
            dsvid = rs1.Fields("fdsvid").Value

            ' The combo box is stepped through item by item until its value equals the cube's
            ' dsvid, leaving that item selected. If none match, the last item stays selected and
            ' 来源视图 is not set here.
            For swmg = 0 To ComboBox20.Items.Count - 1
                ComboBox20.SelectedIndex = swmg
                If ComboBox20.SelectedValue = dsvid Then
                    myCUBE基本信息.来源视图 = ComboBox20.Text
                    Exit For
                End If
            Next

            If showname = True Then
                strsql = "select distinct b.fid,b.fname,b.fdesc,b.fclass from t_cubemeasuregroup a join t_tables b on a.ftableid=b.fid where a.fcubeid=" & cubeid & " order by b.fname"
            Else
                strsql = "select distinct b.fid,b.fdesc as fname,b.fname as fdesc,b.fclass from t_cubemeasuregroup a join t_tables b on a.ftableid=b.fid where a.fcubeid=" & cubeid & " order by b.fdesc"
            End If

            Call method.initlistview(strsql, "CUBE事实表", ListView11)
            tableid = sqlexec.getsqlvalue(strsql, conndw, "integer")
            facttableid = tableid  '用来添加维度属性；
            strsql = "select distinct b.fname from t_cubemeasuregroup a join t_tables b on a.ftableid=b.fid where a.fcubeid=" & cubeid & " order by b.fname"
            tablename = sqlexec.getsqlvalue(strsql, conndw, "string")


            If showname = True Then
                strsql = "select fid,fname,fdesc,ftype from v_fieldcalc where ftableid=" & tableid
                strsql = strsql & " and (fdsvid=0 or fdsvid=" & dsvid

                strsql = strsql & ") order by ftype,fname"

            Else
                strsql = "select fid,fdesc as fname,fname as fdesc,ftype from v_fieldcalc where ftableid=" & tableid
                strsql = strsql & " and (fdsvid=0 or fdsvid=" & dsvid

                strsql = strsql & ") order by ftype,fdesc"
            End If

            Call method.initlistview(strsql, "事实表[" & tablename & "]字段", ListView14)

            strsql = "select b.fid,b.fname,b.fdesc from t_cubedim a join t_dim b on a.fdimid=b.fid where a.fcubeid=" & cubeid & " order by b.fname"

            Call method.initlistview(strsql, "CUBE维度", ListView13)
            '设置时间基于；
            strsql = "select '['+b.fname+'].['+c.fname+']' as fname,c.fid from t_cubedim a join t_dim b on a.fdimid=b.fid "
            strsql = strsql & " join t_dimhier c on c.fdimid=b.fid where b.fdimtype='time' and a.fcubeid=" & cubeid & "  order by c.fid"

            initcombobox1(strsql, "fname", "fid", ComboBox19)
            GlobalClass._多维数据集设计_时间基于 = sqlexec.ProPertGridComboBoxValue2(strsql, connectionString)

            ' With no time hierarchy the year-to-date option is switched off; otherwise the first
            ' hierarchy becomes the default basis.
            If ComboBox19.Items.Count = 0 Then
                my生成度量值.本年累计 = False
            Else
                '如果有的话才设置默认值；
                ComboBox19.SelectedIndex = 0
                myCUBE基本信息.来源视图 = ComboBox20.Text

                my生成度量值.本年累计 = True
                my生成度量值.时间基于 = ComboBox19.Text
            End If


            '刷新tvwcube1;
            Call refreshtvwcube1(Nothing)
        Else '如果没有数据源视图；
            ListView10.Enabled = False
            ListView11.Enabled = False
            ListView12.Enabled = False
            ListView13.Enabled = False
            tvwcube1.Enabled = False
        End If

        rs1.Close()
        conn.Close()

        '如果使用了，将视图设置为只读；
        Call cubedsvreadonly(cubeid)


        PropertyGrid1.SelectedObject = myCUBE基本信息

        PropertyGrid2.SelectedObject = my生成度量值
        PropertyGrid3.SelectedObject = my计算成员
        PropertyGrid4.SelectedObject = my度量值


        '将计算成员和度量值设置为禁用；
        PropertyGrid3.Enabled = False
        PropertyGrid4.Enabled = False
        '设置内容；刷新；

        PropertyGrid1.Refresh()
        PropertyGrid2.Refresh()
        PropertyGrid3.Refresh()
        PropertyGrid4.Refresh()
        ' setidarray receives the same tab caption that getidarray gets when this tab is entered.
        Call setidarray(TabPage多维数据集设计.Text)


        ' The generation toolbar is shown only while the second page of TabControl3 is active.
        If TabControl3.SelectedIndex = 1 Then
            ToolBar_CUBEGeneration.Visible = True
        Else
            ToolBar_CUBEGeneration.Visible = False
        End If

    End Sub


    Private Sub cubedsvreadonly(ByVal cubeid As Integer)


        ' The union tells whether the cube has any measure group or dimension. If it does, the
        ' source view property is made read-only so the view cannot be changed under existing
        ' objects.
        strsql = "select fcubeid from t_cubemeasuregroup where fcubeid=" & cubeid
        strsql = strsql & " union "
        strsql = strsql & " select fcubeid from t_cubedim where fcubeid=" & cubeid

        If sqlexec.hasrecord(strsql, conndw, 1) = "1" Then
            myReadOnlyPropertyGridProperties.SetPropertyReadOnly(myCUBE基本信息, "来源视图", True)
        Else
            myReadOnlyPropertyGridProperties.SetPropertyReadOnly(myCUBE基本信息, "来源视图", False)

        End If


    End Sub

    Private Sub ComboBox20_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox20.SelectedIndexChanged
        ' Nothing is reloaded while iscomboinit is set.
        If iscomboinit = True Then Exit Sub
        If showname = True Then
            ' Choosing a view fills three lists: that view's tables, all dimensions of the OLAP,
            ' and the tables used by attributes of the current dimension (dimid). Selecting the
            ' first table then raises ListView9_SelectedIndexChanged, which fills the field list.
            strsql = "select b.fid,b.fname,b.fdesc,b.fclass from t_dsvtable a join t_tables b on a.ftableid=b.fid where a.fdsvid=" & ComboBox20.SelectedValue & " order by b.fname"
        Else
            strsql = "select b.fid,b.fdesc as fname,b.fname as fdesc,b.fclass from t_dsvtable a join t_tables b on a.ftableid=b.fid where a.fdsvid=" & ComboBox20.SelectedValue & " order by b.fdesc"
        End If

        Call method.initlistview(strsql, "数据源视图表", ListView10)
        strsql = "select fid,fname,fdesc from t_dim where folapid=" & olapid & " order by fname"

        Call method.initlistview(strsql, "数据源视图维度", ListView12)

        If showname = True Then
            strsql = "select distinct b.fid,b.fname,b.fdesc,b.fclass from t_dimattr a join t_tables b on a.ftableid=b.fid where a.fdimid=" & dimid & " order by b.fname"

        Else
            strsql = "select distinct b.fid,b.fdesc as fname,b.fname as fdesc,b.fclass from t_dimattr a join t_tables b on a.ftableid=b.fid where a.fdimid=" & dimid & " order by b.fdesc"

        End If

        Call method.initlistview(strsql, "维度相关表", ListView9)

        If ListView9.Items.Count > 0 Then
            ListView9.Items(0).Selected = True

        End If


    End Sub

    ''' <summary>
    ''' 添加子节点，只能清空已有的节点，否则只能手动刷新；
    ''' </summary>
    ''' <param name="node"></param>
    ''' <remarks></remarks>
    Private Sub refreshtvwcube1(ByVal node As TreeNode)
        Dim node1 As TreeNode
        ' The node's caption decides what is reloaded. The CUBE node rebuilds its measure groups
        ' and the calculated member folder. A measure or a calculated member reloads its parent,
        ' and a group or the folder reloads itself.
        If node Is Nothing Then
            tvwcube1.Nodes.Clear()
            tvwcube1.ImageList = ImageList1
            '加入CUBE节点和计算成员节点
            rootnode = tvwcube1.Nodes.Add(cubeid, "CUBE：" & cubename)

            rootnode.ImageKey = "cube.ico"
            rootnode.ContextMenuStrip = CMenucube1
            Call tvwcube1_insertmg(conndw, rootnode, cubeid)
            ''添加计算成员
            node1 = rootnode.Nodes.Add("计算成员", "计算成员")
            node1.ImageKey = "calc.ico"
            node1.ContextMenuStrip = CMenu计算成员
            Call tvwcube1_insertcalc(conndw, node1, cubeid)

            rootnode.Expand()

        Else
            If node.Text.IndexOf("CUBE：") >= 0 Then '度量值组，和CUBE;基本信息' 
                node.Nodes.Clear()
                Call tvwcube1_insertmg(conndw, node, cubeid)

                ''添加计算成员
                node1 = node.Nodes.Add("计算成员", "计算成员")
                node1.ImageKey = "calc.ico"
                node1.ContextMenuStrip = CMenu计算成员
                Call tvwcube1_insertcalc(conndw, node1, cubeid)

                node.Expand()
            End If

            ' A measure reloads its group with mgid. Because node now points at the parent, the
            ' later checks in this method test the group's caption instead.
            If node.Text.IndexOf("度量值：") >= 0 Then
                node = node.Parent '只选择父节点；如果直接刷新父节点，显示的节点相应的也会打开；
                ' Mono selects another node when the selected one is cleared, and getid_cube would
                ' then reset mgid and measureid; nothing is selected while the group reloads.
                tvwcube1.SelectedNode = Nothing
                node.Nodes.Clear()
                node.ContextMenuStrip = CMenu度量值
                node.Expand()
                tvwcube1_insertmeasure(conndw, node, mgid)
            End If

            If node.Text.IndexOf("度量值组") >= 0 Then
                node.Nodes.Clear()
                node.ContextMenuStrip = CMenu度量值
                node.Expand()
                tvwcube1_insertmeasure(conndw, node, mgid)
            End If

            ' A calculated member reloads its parent folder through tvwcube1_insertcalc using
            ' cubeid, and node then refers to that folder for the remaining check.
            If node.Text.IndexOf("计算成员：") >= 0 Then
                node = node.Parent '选择父节点
                node.Nodes.Clear()
                node.ContextMenuStrip = CMenu计算成员
                node.Expand()
                tvwcube1_insertcalc(conndw, node, cubeid)
            End If

            If node.Text = "计算成员" Then
                node.Nodes.Clear()
                node.ContextMenuStrip = CMenu计算成员
                node.Expand()
                tvwcube1_insertcalc(conndw, node, cubeid)
            End If
        End If
    End Sub

End Class
