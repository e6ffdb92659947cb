' fkpistd (基本指标设置): the form's layout and handlers. Its designer file only declares the controls,
' so InitializeComponent below creates each declared control (types and names as declared) and lays
' them out plainly; the captions follow the sibling forms (fkpi_select, fbudget_dimension,
' Fsyssetup) and the columns each box edits. The handlers are joined to the events the controls
' raise, after the models in the other forms:
' - TreeView2 (标准指标): select a KPI and load its t_kpistd row (fkpi_select.nodeselect2);
' - add_Renamed / modi / del / c_ok / c_cancel: add, edit, delete, save, cancel a t_kpistd row
'   (fbudget_dimension's button pattern; the statements take their values as parameters);
' - tformular.Click records the caret, plus/reduce/time/div/kh1/kh2 insert + - * / ( ) there, and a
'   click in TreeView3 (t_dimtable) inserts the clicked path as [a].[b]; fcheck evaluates the
'   formula with Mindexcal.decode / cal;
' - Command2 / Command3 open the SQL and MDX frames (Button1 / Button2 close them): a KPI whose
'   formula is 'sql' or 'mdx' (Mindexcal leaves those out) keeps its statement in t_uniquekpi under
'   the KPI name, as fUniqueKPI stores it (isSQL, Conn, SQLContent); cmdsqlconn asks the data link
'   dialog (fUniqueKPI.btnGetConn), rptsqltestcmd / Command5 test (as 008's frmrpt_SQL.btnTest:
'   SqlClient; MDX needs the OLAP engine), rptsqlsavecmd / Command6 save;
' - Command4 (退出) closes the form.
Imports System.Data.SqlClient
Imports System.Windows.Forms

Partial Public Class fkpistd

    ''' <summary>
    ''' Sets bounds, then text only when one is given, then adds to the parent; "" is passed to
    ''' blank a label, Nothing leaves the text as it is.
    ''' </summary>
    Private Sub Place(ByVal c As Control, ByVal parent As Control, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer, Optional ByVal text As String = Nothing)
        c.SetBounds(x, y, w, h)
        If text IsNot Nothing Then c.Text = text
        parent.Controls.Add(c)
    End Sub

    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        TreeView1 = New TreeView : TreeView2 = New TreeView : TreeView3 = New TreeView
        DataGridView1 = New DataGridView : DataGridView2 = New DataGridView
        BindingSource1 = New BindingSource(components)
        ToolTip1 = New ToolTip(components)
        C_acctname = New ComboBox : Tdestdataname = New TextBox : destserver = New TextBox : dusername = New TextBox : duserpass = New TextBox
        Label1 = New Label : Label2 = New Label : Label3 = New Label : Label4 = New Label : Label5 = New Label : Label6 = New Label
        Label7 = New Label : Label8 = New Label : Label9 = New Label : Label10 = New Label : Label12 = New Label : Label13 = New Label
        Label14 = New Label : Label15 = New Label : Label16 = New Label : Label17 = New Label : Label18 = New Label : Label19 = New Label
        Label20 = New Label : Label21 = New Label : Label22 = New Label : Label23 = New Label : Label24 = New Label : Label26 = New Label
        Label27 = New Label : Label28 = New Label : Label29 = New Label
        Label11 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(components)
        _Label11_0 = New Label : _Label11_1 = New Label
        Option1 = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(components)
        _Option1_0 = New RadioButton : _Option1_1 = New RadioButton : _Option1_2 = New RadioButton
        Option2 = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(components)
        _Option2_0 = New RadioButton : _Option2_1 = New RadioButton
        tnumber = New TextBox : tname = New TextBox : tdescription = New RichTextBox : tformular = New RichTextBox
        valuestd1 = New TextBox : valuestd2 = New TextBox : Tpower = New TextBox : Tdrillasp = New TextBox
        TindStdValue1 = New TextBox : TindStdValue2 = New TextBox : TindStdValue3 = New TextBox : TindStdValue4 = New TextBox : TindStdValue5 = New TextBox
        Cpercent = New CheckBox : Csindexformular = New CheckBox
        Command2 = New Button : Command3 = New Button : Command4 = New Button : Command5 = New Button : Command6 = New Button
        add_Renamed = New Button : modi = New Button : del = New Button : c_ok = New Button : c_cancel = New Button
        plus = New Button : reduce = New Button : time = New Button : div = New Button : kh1 = New Button : kh2 = New Button : fcheck = New Button
        Button1 = New Button : Button2 = New Button : cmdsqlconn = New Button : rptsqltestcmd = New Button : rptsqlsavecmd = New Button
        Frame1 = New GroupBox : Frame2 = New GroupBox : Frame3 = New GroupBox : rptsqlframe = New GroupBox : rptmdxframe = New GroupBox
        Txtsqlconn = New TextBox : rptsqlsqlstrtxt = New TextBox : Labsqlconn = New Label : rptsqlsqlstrlabel = New Label
        mdxtxtprovider = New TextBox : mdxtxtserver = New TextBox : mdxtxtolap = New TextBox : rptmdxtxt = New TextBox
        mdxlabel1 = New Label : mdxlabel2 = New Label : mdxlabel3 = New Label : mdxlabelserver = New Label : mdxlabelprovider = New Label : mdxlabelolap = New Label

        SuspendLayout()
        ' Warehouse login and account (the frame Load leaves enabled).
        Place(Frame2, Me, 8, 4, 984, 50, "数据仓库连接")
        Place(Label7, Frame2, 8, 20, 70, 18, "服务器名称：") : Place(destserver, Frame2, 80, 17, 110, 21)
        Place(Label6, Frame2, 196, 20, 50, 18, "用户名：") : Place(dusername, Frame2, 248, 17, 70, 21, "sa")
        Place(Label5, Frame2, 324, 20, 40, 18, "密码：") : Place(duserpass, Frame2, 366, 17, 80, 21)
        duserpass.PasswordChar = "*"c
        Place(Label9, Frame2, 454, 20, 64, 18, "帐套名称：") : Place(C_acctname, Frame2, 520, 17, 180, 21)
        Place(Label10, Frame2, 708, 20, 90, 18, "数据仓库名称：") : Place(Tdestdataname, Frame2, 800, 17, 176, 21)
        Tdestdataname.Enabled = False
        ' Trees.
        Place(TreeView1, Me, 8, 60, 220, 90)
        Place(Label13, Me, 8, 154, 220, 16, "标准指标：") : Place(TreeView2, Me, 8, 172, 220, 420)
        TreeView2.HideSelection = False
        Place(Label17, Me, 772, 60, 220, 16, "多维数据集_维度：") : Place(TreeView3, Me, 772, 78, 220, 514)
        ' KPI fields (t_kpistd).
        Place(Frame3, Me, 236, 56, 530, 330, "指标")
        Place(Label4, Frame3, 8, 22, 70, 18, "指标代码:") : Place(tnumber, Frame3, 80, 19, 150, 21)
        Place(Label1, Frame3, 240, 22, 70, 18, "指标名称:") : Place(tname, Frame3, 312, 19, 210, 21)
        Place(Label18, Frame3, 8, 48, 70, 18, "指标说明：") : Place(tdescription, Frame3, 80, 46, 442, 50)
        Place(_Label11_0, Frame3, 8, 104, 70, 18, "计算周期：")
        Place(_Option1_0, Frame3, 80, 101, 60, 20, "月") : Place(_Option1_1, Frame3, 142, 101, 60, 20, "年") : Place(_Option1_2, Frame3, 204, 101, 60, 20, "")
        _Option1_2.Visible = False
        Place(Cpercent, Frame3, 280, 101, 110, 20, "百分比(×100)") : Place(Csindexformular, Frame3, 392, 101, 130, 20, "指数=实际/平均")
        Place(Label14, Frame3, 8, 130, 70, 18, "权重：") : Place(Tpower, Frame3, 80, 127, 80, 21)
        Place(Label12, Frame3, 170, 130, 70, 18, "钻取页面：") : Place(Tdrillasp, Frame3, 242, 127, 280, 21)
        Place(_Label11_1, Frame3, 8, 158, 70, 18, "判断方向：")
        Place(_Option2_0, Frame3, 80, 155, 130, 20, "越大越好") : Place(_Option2_1, Frame3, 212, 155, 130, 20, "越小越好")
        Place(Label24, Frame3, 8, 184, 70, 18, "标准值1：") : Place(valuestd1, Frame3, 80, 181, 80, 21)
        Place(Label26, Frame3, 170, 184, 70, 18, "标准值2：") : Place(valuestd2, Frame3, 242, 181, 80, 21)
        Place(Label27, Frame3, 8, 212, 514, 18, "行业标准值：")
        Place(Label15, Frame3, 8, 236, 90, 18, "最低值") : Place(TindStdValue1, Frame3, 8, 256, 90, 21)
        Place(Label16, Frame3, 110, 236, 90, 18, "较低值") : Place(TindStdValue2, Frame3, 110, 256, 90, 21)
        Place(Label8, Frame3, 212, 236, 90, 18, "平均值") : Place(TindStdValue3, Frame3, 212, 256, 90, 21)
        Place(Label23, Frame3, 314, 236, 90, 18, "良好值") : Place(TindStdValue4, Frame3, 314, 256, 90, 21)
        Place(Label3, Frame3, 416, 236, 90, 18, "最优值") : Place(TindStdValue5, Frame3, 416, 256, 90, 21)
        Place(Label19, Frame3, 8, 290, 514, 18, "")
        ' Formula.
        Place(Frame1, Me, 236, 390, 530, 202, "计算公式")
        Place(Label2, Frame1, 8, 20, 514, 18, "计算公式:")
        Place(tformular, Frame1, 8, 40, 514, 110)
        Dim k As Integer = 0
        For Each b As Button In New Button() {plus, reduce, time, div, kh1, kh2}
            Place(b, Frame1, 8 + k * 42, 158, 38, 26, New String() {"+", "-", "*", "/", "(", ")"}(k))
            k = k + 1
        Next
        Place(fcheck, Frame1, 264, 158, 80, 26, "公式检查")
        Place(Command2, Frame1, 352, 158, 80, 26, "SQL") : Place(Command3, Frame1, 440, 158, 80, 26, "MDX")
        Place(Label20, Frame1, 8, 186, 514, 14, "")
        ' Buttons.
        k = 0
        For Each b As Button In New Button() {add_Renamed, modi, del, c_ok, c_cancel, Command4}
            Place(b, Me, 236 + k * 88, 600, 82, 28, New String() {"增加", "修改", "删除", "保存", "取消", "退出"}(k))
            k = k + 1
        Next
        Place(Label21, Me, 8, 604, 220, 18, "")
        ' SQL statement of a 'sql' KPI.
        Place(rptsqlframe, Me, 236, 56, 530, 536, "SQL")
        Place(Labsqlconn, rptsqlframe, 8, 22, 60, 18, "连接：") : Place(Txtsqlconn, rptsqlframe, 70, 19, 400, 21) : Place(cmdsqlconn, rptsqlframe, 476, 18, 46, 23, "...")
        Place(rptsqlsqlstrlabel, rptsqlframe, 8, 48, 60, 18, "SQL：") : Place(rptsqlsqlstrtxt, rptsqlframe, 70, 46, 452, 150)
        rptsqlsqlstrtxt.Multiline = True
        Place(Label22, rptsqlframe, 8, 202, 300, 18, "")
        Place(rptsqltestcmd, rptsqlframe, 270, 200, 80, 26, "测试") : Place(rptsqlsavecmd, rptsqlframe, 356, 200, 80, 26, "保存") : Place(Button1, rptsqlframe, 442, 200, 80, 26, "关闭")
        Place(Label28, rptsqlframe, 8, 230, 300, 16, "")
        Place(DataGridView1, rptsqlframe, 8, 250, 514, 278)
        rptsqlframe.Visible = False
        ' MDX statement of an 'mdx' KPI.
        Place(rptmdxframe, Me, 236, 56, 530, 536, "MDX")
        Place(mdxlabelserver, rptmdxframe, 8, 22, 60, 18, "服务器：") : Place(mdxtxtserver, rptmdxframe, 70, 19, 120, 21)
        Place(mdxlabelprovider, rptmdxframe, 196, 22, 60, 18, "提供者：") : Place(mdxtxtprovider, rptmdxframe, 258, 19, 90, 21, "MSOLAP.3")
        Place(mdxlabelolap, rptmdxframe, 354, 22, 60, 18, "数据库：") : Place(mdxtxtolap, rptmdxframe, 416, 19, 106, 21)
        Place(mdxlabel1, rptmdxframe, 8, 48, 60, 18, "MDX：") : Place(rptmdxtxt, rptmdxframe, 70, 46, 452, 150)
        rptmdxtxt.Multiline = True
        Place(mdxlabel2, rptmdxframe, 8, 202, 250, 18, "") : Place(mdxlabel3, rptmdxframe, 8, 230, 250, 16, "")
        Place(Command5, rptmdxframe, 270, 200, 80, 26, "测试") : Place(Command6, rptmdxframe, 356, 200, 80, 26, "保存") : Place(Button2, rptmdxframe, 442, 200, 80, 26, "关闭")
        Place(Label29, rptmdxframe, 260, 230, 262, 16, "")
        Place(DataGridView2, rptmdxframe, 8, 250, 514, 278)
        rptmdxframe.Visible = False
        rptsqlframe.BringToFront() : rptmdxframe.BringToFront()

        Label11.SetIndex(_Label11_0, CType(0, Short)) : Label11.SetIndex(_Label11_1, CType(1, Short))
        Option1.SetIndex(_Option1_0, CType(0, Short)) : Option1.SetIndex(_Option1_1, CType(1, Short)) : Option1.SetIndex(_Option1_2, CType(2, Short))
        Option2.SetIndex(_Option2_0, CType(0, Short)) : Option2.SetIndex(_Option2_1, CType(1, Short))
        ClientSize = New System.Drawing.Size(1000, 636)
        Name = "fkpistd"
        Text = "基本指标设置"
        ResumeLayout(False)
    End Sub

    ' ------------------------------------------------------------------ KPI list and fields

    Private Sub TreeView2_AfterCheck(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles TreeView2.AfterCheck
        ' Checking a box also selects that KPI and loads it, as a click does.
        TreeView2.SelectedNode = e.Node
        nodeselect2(e.Node)
    End Sub

    Private Sub TreeView2_NodeMouseClick(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs) Handles TreeView2.NodeMouseClick
        TreeView2.SelectedNode = e.Node
        nodeselect2(e.Node)
    End Sub

    ''' <summary>
    ''' Builds a parameterised ADO command: each value becomes an input adVarWChar of up to 4000
    ''' characters, bound to the ? marks by position, so values must come in the order of the marks.
    ''' Numbers are passed as text too.
    ''' </summary>
    Private Function NewCommand(ByVal conn As ADODB.Connection, ByVal sql As String, ByVal ParamArray values() As String) As ADODB.Command
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = conn
        cmd.CommandText = sql
        For Each v As String In values
            cmd.Parameters.Append(cmd.CreateParameter("p", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 4000, v))
        Next
        Return cmd
    End Function

    ''' <summary>Shows the t_kpistd row of the node (the root clears the fields).</summary>
    Public Sub nodeselect2(ByVal nnode As TreeNode)
        ' The node is remembered first, even the root, so modi, del and c_cancel act on what was
        ' last shown.
        curvw2 = nnode
        If nnode Is Nothing OrElse nnode.Name = "0 ID" Then
            clearfields()
            Exit Sub
        End If
        Dim conn As New ADODB.Connection
        Try
            conn.Open(connsource)
            ' The fid comes from getArrValue with the node name; the industry values are read
            ' through isnull so a null shows as an empty box.
            Dim rs As ADODB.Recordset = NewCommand(conn, "select fnumber,fname,fdescription,fformular,fcalperiod,fpercent,fpower,fsindexformular,fdrillasp,fstdvalue1,fstdvalue2,fmoreorless," &
                "isnull(findstdvalue1,'') as findstdvalue1,isnull(findstdvalue2,'') as findstdvalue2,isnull(findstdvalue3,'') as findstdvalue3,isnull(findstdvalue4,'') as findstdvalue4,isnull(findstdvalue5,'') as findstdvalue5 from t_kpistd where fid=?",
                getArrValue(v_menuid1, nnode.Name, total2)).Execute()
            If Not rs.EOF Then
                tnumber.Text = rs("fnumber").Value.ToString
                tname.Text = rs("fname").Value.ToString
                tdescription.Text = rs("fdescription").Value.ToString
                tformular.Text = rs("fformular").Value.ToString
                ' fcalperiod Y selects 年 (index 1), any other value 月 (index 0); below,
                ' fmoreorless 0 selects 越大越好 and anything else 越小越好.
                Option1(IIf(rs("fcalperiod").Value.ToString = "Y", 1, 0)).Checked = True
                ' The two flags count as set only when the value is 1.
                Cpercent.Checked = (Val(rs("fpercent").Value.ToString) = 1)
                Tpower.Text = rs("fpower").Value.ToString
                Csindexformular.Checked = (Val(rs("fsindexformular").Value.ToString) = 1)
                Tdrillasp.Text = rs("fdrillasp").Value.ToString
                valuestd1.Text = rs("fstdvalue1").Value.ToString
                valuestd2.Text = rs("fstdvalue2").Value.ToString
                Option2(IIf(rs("fmoreorless").Value.ToString = "0", 0, 1)).Checked = True
                TindStdValue1.Text = rs("findstdvalue1").Value.ToString
                TindStdValue2.Text = rs("findstdvalue2").Value.ToString
                TindStdValue3.Text = rs("findstdvalue3").Value.ToString
                TindStdValue4.Text = rs("findstdvalue4").Value.ToString
                TindStdValue5.Text = rs("findstdvalue5").Value.ToString
            End If
            conn.Close()
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
    End Sub

    ''' <summary>
    ''' Resets to the defaults of a new KPI: empty boxes, monthly, larger is better, both flags off.
    ''' </summary>
    Private Sub clearfields()
        For Each t As Control In New Control() {tnumber, tname, tdescription, tformular, Tpower, Tdrillasp, valuestd1, valuestd2, TindStdValue1, TindStdValue2, TindStdValue3, TindStdValue4, TindStdValue5}
            t.Text = ""
        Next
        Option1(0).Checked = True
        Option2(0).Checked = True
        Cpercent.Checked = False
        Csindexformular.Checked = False
    End Sub

    ''' <summary>Editing on (add / modify) or off (saved / cancelled), as fbudget_dimension switches its buttons.</summary>
    Private Sub setediting(ByVal editing As Boolean)
        ' Everything that edits a KPI, including the formula buttons, the SQL/MDX buttons and
        ' TreeView3, follows editing; the KPI list, account box and add/modify/delete take the
        ' opposite, so the node c_ok_Click uses cannot change mid-edit.
        For Each c As Control In New Control() {tnumber, tname, tdescription, tformular, Tpower, Tdrillasp, valuestd1, valuestd2, TindStdValue1, TindStdValue2, TindStdValue3, TindStdValue4, TindStdValue5,
                                                 Cpercent, Csindexformular, plus, reduce, time, div, kh1, kh2, fcheck, Command2, Command3, TreeView3, c_ok, c_cancel}
            c.Enabled = editing
        Next
        Option1(0).Enabled = editing
        Option1(1).Enabled = editing
        Option2(0).Enabled = editing
        Option2(1).Enabled = editing
        add_Renamed.Enabled = Not editing
        modi.Enabled = Not editing
        del.Enabled = Not editing
        TreeView2.Enabled = Not editing
        C_acctname.Enabled = Not editing
    End Sub

    Private Sub add_Renamed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles add_Renamed.Click
        clearfields()
        ' addflag "0" marks an insert; c_ok_Click treats every value but "2" as an insert.
        addflag = "0"
        setediting(True)
        tnumber.Focus()
    End Sub

    Private Sub modi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles modi.Click
        If curvw2 Is Nothing OrElse curvw2.Name = "0 ID" Then
            TipMsg("请选择一个指标后再进行操作！", Tips.提示)
            Exit Sub
        End If
        ' Editing keeps the fields nodeselect2 loaded.
        addflag = "2"
        setediting(True)
    End Sub

    Private Sub del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles del.Click
        If curvw2 Is Nothing OrElse curvw2.Name = "0 ID" Then
            TipMsg("请选择一个指标后再进行操作！", Tips.提示)
            Exit Sub
        End If
        If TipMsg("你确定要删除该指标吗？", Tips.询问1) <> DialogResult.OK Then Exit Sub
        Dim conn As New ADODB.Connection
        Try
            conn.Open(connsource)
            ' After the delete the tree is rebuilt and the root selected, which clears the fields.
            NewCommand(conn, "delete from t_kpistd where fid=?", getArrValue(v_menuid1, curvw2.Name, total2)).Execute()
            conn.Close()
            accountrefresh()
            TreeView2.SelectedNode = TreeView2.Nodes(0)
            nodeselect2(TreeView2.Nodes(0))
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
    End Sub

    Private Sub c_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ok.Click
        If Trim(tnumber.Text) = "" Or Trim(tname.Text) = "" Then
            TipMsg("请输入正确内容！", Tips.提示)
            Exit Sub
        End If
        ' An insert passes fid "0" to the duplicate check; an edit passes the selected node's fid
        ' so its own row is left out.
        Dim fid As String = IIf(addflag = "2", getArrValue(v_menuid1, If(curvw2 Is Nothing, "", curvw2.Name), total2), "0")
        ' Values in the order of cols. Numeric boxes go through Val, so "" becomes "0" and "12abc"
        ' becomes "12"; fcalperiod is Y or M, the flags 1 or 0, fmoreorless 0 or 1.
        Dim values() As String = {Trim(tnumber.Text), Trim(tname.Text), tdescription.Text, Trim(tformular.Text), IIf(Option1(1).Checked, "Y", "M"),
                                  IIf(Cpercent.Checked, "1", "0"), CStr(Val(Tpower.Text)), IIf(Csindexformular.Checked, "1", "0"), Trim(Tdrillasp.Text),
                                  CStr(Val(valuestd1.Text)), CStr(Val(valuestd2.Text)), IIf(Option2(0).Checked, "0", "1"),
                                  CStr(Val(TindStdValue1.Text)), CStr(Val(TindStdValue2.Text)), CStr(Val(TindStdValue3.Text)), CStr(Val(TindStdValue4.Text)), CStr(Val(TindStdValue5.Text))}
        Dim conn As New ADODB.Connection
        Try
            conn.Open(connsource)
            ' Code and name must both be unused by any other KPI.
            If Not NewCommand(conn, "select fid from t_kpistd where (fnumber=? or fname=?) and fid<>?", values(0), values(1), fid).Execute().EOF Then
                TipMsg("已经存在同代码或同名的指标！", Tips.提示)
                conn.Close()
                Exit Sub
            End If
            Dim cols As String = "fnumber,fname,fdescription,fformular,fcalperiod,fpercent,fpower,fsindexformular,fdrillasp,fstdvalue1,fstdvalue2,fmoreorless,findstdvalue1,findstdvalue2,findstdvalue3,findstdvalue4,findstdvalue5"
            If addflag = "2" Then
                ' Replace turns cols into "fnumber=?,fname=?,...,findstdvalue5=?" and fid goes
                ' last to match the where clause: 18 values for 18 marks.
                NewCommand(conn, "update t_kpistd set " & Replace(cols, ",", "=?,") & "=? where fid=?", values.Concat({fid}).ToArray()).Execute()
            Else
                ' 17 marks for the 17 columns, filled by values in the same order.
                NewCommand(conn, "insert into t_kpistd(" & cols & ") values(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)", values).Execute()
            End If
            conn.Close()
            ' Back to browse mode with a rebuilt tree; the saved KPI is not reselected.
            setediting(False)
            accountrefresh()
            TreeView2.ExpandAll()
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
    End Sub

    Private Sub c_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cancel.Click
        setediting(False)
        ' Reloads the fields of the remembered node, or clears them for the root.
        nodeselect2(curvw2)
    End Sub

    Private Sub Command4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command4.Click
        Me.Close()
    End Sub

    ' ------------------------------------------------------------------ formula

    Private Sub tformular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tformular.Click
        ' Keeps the caret, since clicking a formula button moves focus away from the box.
        vselstart = tformular.SelectionStart
    End Sub

    Private Sub insertformular(ByVal s As String)
        ' Clamps the position to the text, inserts, and moves the caret past the insert: in "a+b"
        ' at 1, "*" gives "a*+b" with the caret at 2.
        If vselstart > Len(tformular.Text) Or vselstart < 0 Then vselstart = Len(tformular.Text)
        tformular.Text = tformular.Text.Insert(vselstart, s)
        vselstart = vselstart + Len(s)
        tformular.SelectionStart = vselstart
    End Sub

    Private Sub operator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles plus.Click, reduce.Click, time.Click, div.Click, kh1.Click, kh2.Click
        ' Each operator button inserts its own caption.
        insertformular(CType(sender, Button).Text)
    End Sub

    Private Sub TreeView1_AfterCheck(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles TreeView1.AfterCheck
        TreeView1.SelectedNode = e.Node
    End Sub

    Private Sub TreeView1_NodeMouseClick(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        TreeView1.SelectedNode = e.Node
    End Sub

    Private Sub TreeView3_AfterCheck(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles TreeView3.AfterCheck
        TreeView3.SelectedNode = e.Node
    End Sub

    ''' <summary>Inserts the clicked cube/dimension path below the root, e.g. [cube].[dimension].</summary>
    Private Sub TreeView3_NodeMouseClick(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs) Handles TreeView3.NodeMouseClick
        TreeView3.SelectedNode = e.Node
        curvw3 = e.Node
        ' Clicking the root inserts nothing. The loop climbs to the root but leaves it out,
        ' building the path from the leaf up: cube Sales with dimension Time under the root gives
        ' [Sales].[Time].
        If e.Node.Parent Is Nothing Then Exit Sub
        Dim path As String = ""
        Dim n As TreeNode = e.Node
        Do While n.Parent IsNot Nothing
            path = "[" & n.Text & "]" & IIf(path = "", "", ".") & path
            n = n.Parent
        Loop
        insertformular(path)
    End Sub

    ''' <summary>Evaluates the formula as Mindexcal does (cube references need the OLAP engine).</summary>
    Private Sub fcheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fcheck.Click
        ' Spaces are removed first; an empty formula, sql or mdx is not checked.
        Dim f As Object = Replace(Trim(tformular.Text), " ", "")
        If f = "" Or LCase(f) = "sql" Or LCase(f) = "mdx" Then Exit Sub
        ' errcode is cleared so that a value found after decode belongs to this formula and marks
        ' it as failed.
        errcode = ""
        Dim v = decode(f)
        If errcode = "" Then
            TipMsg("公式正确：" & CStr(v), Tips.提示)
        Else
            TipMsg(errcode, Tips.错误)
        End If
    End Sub

    ' ------------------------------------------------------------------ SQL / MDX statements

    ''' <summary>The t_uniquekpi row of the KPI name, or Nothing.</summary>
    Private Function uniquekpi(ByVal conn As ADODB.Connection) As ADODB.Recordset
        ' Looks up by the trimmed name in the box, so a KPI renamed but not yet saved is looked up
        ' under the new name.
        Dim rs As ADODB.Recordset = NewCommand(conn, "select isSQL,Conn,SQLContent from t_uniquekpi where KPIName=?", Trim(tname.Text)).Execute()
        If rs.EOF Then Return Nothing
        Return rs
    End Function

    Private Sub Command2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command2.Click
        Dim conn As New ADODB.Connection
        Try
            conn.Open(connsource)
            Dim rs = uniquekpi(conn)
            ' Connection and SQL are loaded only when the stored row is of kind SQL; otherwise the
            ' boxes keep their earlier text. Showing one frame hides the other, since both cover
            ' the KPI fields.
            If rs IsNot Nothing AndAlso rs("isSQL").Value.ToString = "SQL" Then
                Txtsqlconn.Text = rs("Conn").Value.ToString
                rptsqlsqlstrtxt.Text = rs("SQLContent").Value.ToString
            End If
            conn.Close()
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
        rptmdxframe.Visible = False
        rptsqlframe.Visible = True
    End Sub

    Private Sub Command3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command3.Click
        Dim conn As New ADODB.Connection
        Try
            conn.Open(connsource)
            Dim rs = uniquekpi(conn)
            ' Only the statement text is reloaded; the server, provider and catalog boxes keep
            ' what they show.
            If rs IsNot Nothing AndAlso rs("isSQL").Value.ToString = "MDX" Then rptmdxtxt.Text = rs("SQLContent").Value.ToString
            conn.Close()
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
        rptsqlframe.Visible = False
        rptmdxframe.Visible = True
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        rptsqlframe.Visible = False
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        rptmdxframe.Visible = False
    End Sub

    Private Sub cmdsqlconn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdsqlconn.Click
        ' Opens the OLE DB data link dialog owned by this form; cancelling returns Nothing and
        ' leaves the box unchanged.
        Dim links As New MSDASC.DataLinks
        links.hWnd = Me.Handle.ToInt32
        Dim c As Object = links.PromptNew
        If c IsNot Nothing Then Txtsqlconn.Text = c.ConnectionString
    End Sub

    Private Sub rptsqltestcmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rptsqltestcmd.Click
        If rptsqlsqlstrtxt.Text.Trim = "" Then Exit Sub
        Dim sqlconnstr As String = Trim(Txtsqlconn.Text)
        ' SqlClient does not accept a Provider keyword, so the segment up to its semicolon is cut:
        ' "Provider=SQLOLEDB.1;Data Source=s;Initial Catalog=d" becomes "Data Source=s;Initial
        ' Catalog=d".
        If InStr(LCase(sqlconnstr), "provider") > 0 Then
            sqlconnstr = Microsoft.VisualBasic.Left(sqlconnstr, InStr(LCase(sqlconnstr), "provider") - 1) & Microsoft.VisualBasic.Right(sqlconnstr, Len(sqlconnstr) - InStr(InStr(LCase(sqlconnstr), "provider"), sqlconnstr, ";"))
        End If
        Try
            Dim table As New DataTable()
            table.Locale = System.Globalization.CultureInfo.InvariantCulture
            ' Fills a table and binds it through BindingSource1 to show the rows; any error, bad
            ' SQL included, comes back as a message.
            Using adapter As New SqlDataAdapter(rptsqlsqlstrtxt.Text, sqlconnstr)
                adapter.Fill(table)
            End Using
            BindingSource1.DataSource = table
            DataGridView1.DataSource = BindingSource1
        Catch ex As Exception
            TipMsg(ex.Message, Tips.错误)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps one t_uniquekpi row per KPI name by deleting any old one first. It writes "sql" or
    ''' "mdx" into the formula box only; t_kpistd gets it when the KPI itself is saved.
    ''' </summary>
    Private Sub savestatement(ByVal kind As String, ByVal connstr As String, ByVal content As String)
        If Trim(tname.Text) = "" Then
            TipMsg("请输入正确内容！", Tips.提示)
            Exit Sub
        End If
        Dim conn As New ADODB.Connection
        Try
            conn.Open(connsource)
            NewCommand(conn, "delete from t_uniquekpi where KPIName=?", Trim(tname.Text)).Execute()
            NewCommand(conn, "insert into t_uniquekpi(KPIName,isSQL,Conn,SQLContent) values(?,?,?,?)", Trim(tname.Text), kind, connstr, content).Execute()
            conn.Close()
            tformular.Text = LCase(kind)
            TipMsg("已保存", Tips.提示)
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
    End Sub

    Private Sub rptsqlsavecmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rptsqlsavecmd.Click
        savestatement("SQL", Trim(Txtsqlconn.Text), Trim(rptsqlsqlstrtxt.Text))
    End Sub

    Private Sub Command5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command5.Click
        If rptmdxtxt.Text.Trim = "" Then Exit Sub
        Try
            ' Opens the cube with server and catalog only; success shows only as the absence of an
            ' error, since the cell set is not displayed.
            Dim conn As New Microsoft.AnalysisServices.AdomdClient.AdomdConnection("Data Source=" & Trim(mdxtxtserver.Text) & ";Initial Catalog=" & Trim(mdxtxtolap.Text))
            conn.Open()
            Dim cs = New Microsoft.AnalysisServices.AdomdClient.AdomdCommand(rptmdxtxt.Text, conn).ExecuteCellSet()
            conn.Close()
        Catch ex As Exception
            TipMsg(ex.Message, Tips.错误)
        End Try
    End Sub

    Private Sub Command6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command6.Click
        ' Stored as "Data Source=<server>;Provider=<provider>; initial catalog=<catalog>".
        savestatement("MDX", "Data Source=" & Trim(mdxtxtserver.Text) & ";Provider=" & Trim(mdxtxtprovider.Text) & "; initial catalog=" & Trim(mdxtxtolap.Text), Trim(rptmdxtxt.Text))
    End Sub
End Class
