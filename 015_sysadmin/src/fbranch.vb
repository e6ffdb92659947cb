' 机构区域设置 (opened by the menu 集团版设置 > 机构区域设置): the tree of branches and regions of the chosen set's
' warehouse, table t_branch as 008 starts it (head office fbr '01', fparent 0, fnumber, ffullname,
' ffullnumber) and as fperiod, Fsyssetup and Mindexcal read it (fbr, fname, databasename with the
' source login). Add, edit and delete follow fbudget_dimension's tree editor: full names join the
' parent's with "_", and a node with children is not deleted.
Partial Friend Class fbranch
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The picker's item k is the set at sets(k), because loadacctsets adds each item in the same
    ''' order as it fills the list, so SelectedIndex can index sets directly.
    ''' </summary>
    Friend WithEvents C_acctname As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Friend WithEvents TreeView1 As New TreeView With {.HideSelection = False}
    Friend Tnumber As New TextBox
    Friend Tname As New TextBox
    Friend Tdatabase As New TextBox
    Friend Tserver As New TextBox
    Friend Tuser As New TextBox
    Friend Tpassword As New TextBox With {.UseSystemPasswordChar = True}
    Friend WithEvents Command1 As New Button
    Friend WithEvents Command2 As New Button
    Friend WithEvents modi As New Button
    Friend WithEvents del As New Button
    Friend WithEvents c_ok As New Button
    Friend WithEvents c_cancel As New Button
    Friend WithEvents Command4 As New Button
    Dim sets As List(Of String())
    ''' <summary>Rows of t_branch by node name: fid, fbr, fname, fparent, databasename,
    ''' sourceservername, sourceusername, sourceuserpass, fnumber, ffullname, ffullnumber.</summary>
    Dim rows As New Dictionary(Of String, Object())
    ''' <summary>0 sibling, 1 child, 2 edit (as fbudget_dimension).</summary>
    Dim addflag As Integer

    ''' <summary>
    ''' The layout ends with editing(False), so the form opens in browse mode: the six boxes and
    ''' OK/Cancel are disabled, and the tree and the add, edit and delete buttons are active.
    ''' </summary>
    Public Sub New()
        Me.Text = "机构区域设置"
        Me.ClientSize = New Size(560, 330)
        place(Me, New Label, 12, 15, 80, 20, "帐套名称：")
        place(Me, C_acctname, 100, 12, 250, 21)
        place(Me, TreeView1, 12, 45, 220, 270)
        Dim boxes() As TextBox = {Tnumber, Tname, Tdatabase, Tserver, Tuser, Tpassword}
        Dim captions() As String = {"机构编码：", "机构名称：", "源数据库：", "源服务器：", "用户名：", "密码："}
        ' Each label and box pair sits on a 28-pixel row, so k=0 lands at y 45 and k=5 at y 185,
        ' above the button row at 220.
        For k As Integer = 0 To 5
            place(Me, New Label, 245, 48 + k * 28, 80, 20, captions(k))
            place(Me, boxes(k), 330, 45 + k * 28, 210, 21)
        Next
        place(Me, Command1, 245, 220, 70, 25, "同级增加")
        place(Me, Command2, 320, 220, 70, 25, "下级增加")
        place(Me, modi, 395, 220, 70, 25, "修改")
        place(Me, del, 470, 220, 70, 25, "删除")
        place(Me, c_ok, 245, 255, 70, 25, "确定")
        place(Me, c_cancel, 320, 255, 70, 25, "取消")
        place(Me, Command4, 470, 255, 70, 25, "退出")
        editing(False)
    End Sub

    Private Sub fbranch_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        sets = loadacctsets(C_acctname)
        ' Setting SelectedIndex raises C_acctname_SelectedIndexChanged, which loads the tree. With
        ' no sets nothing is selected and the tree stays empty.
        If C_acctname.Items.Count > 0 Then C_acctname.SelectedIndex = 0
    End Sub

    Private Sub C_acctname_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles C_acctname.SelectedIndexChanged
        ' useacctset has to run before branchrefresh0, because every runsql query goes to
        ' connsource, which it points at the chosen warehouse.
        useacctset(sets(C_acctname.SelectedIndex))
        branchrefresh0()
    End Sub

    ''' <summary>
    ''' The tree and the rows cache are rebuilt together. The root "0 ID" gets no entry in rows, so
    ''' any lookup of the root finds nothing.
    ''' </summary>
    Sub branchrefresh0()
        TreeView1.Nodes.Clear()
        rows.Clear()
        Dim root = TreeView1.Nodes.Add("0 ID", "机构区域")
        Try
            branchrefresh("0", root)
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
        TreeView1.ExpandAll()
        TreeView1.SelectedNode = root
    End Sub

    ''' <summary>
    ''' The tree is built depth first, with one query per node. Each row whose fparent equals
    ''' parentid becomes a child named "&lt;fid&gt; ID", is cached under that name, and then gets
    ''' its own children. For example, root "0" loads fid 1 (fparent 0) as "1 ID", which then loads
    ''' the rows with fparent 1.
    ''' </summary>
    Sub branchrefresh(ByVal parentid As String, ByVal nnode As TreeNode)
        For Each r In runsql("select fid,fbr,fname,fparent,databasename,sourceservername,sourceusername,sourceuserpass,fnumber,ffullname,ffullnumber from t_branch where fparent=? order by fnumber", parentid)
            Dim tnode = nnode.Nodes.Add(r(0) & " ID", r(2))
            rows(tnode.Name) = r
            branchrefresh(r(0), tnode)
        Next
    End Sub

    ''' <summary>
    ''' Selecting the root, which has no cached row, clears all six boxes.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles TreeView1.AfterSelect
        Dim r As Object() = Nothing
        rows.TryGetValue(e.Node.Name, r)
        Tnumber.Text = If(r Is Nothing, "", r(8))
        Tname.Text = If(r Is Nothing, "", r(2))
        Tdatabase.Text = If(r Is Nothing, "", r(4))
        Tserver.Text = If(r Is Nothing, "", r(5))
        Tuser.Text = If(r Is Nothing, "", r(6))
        Tpassword.Text = If(r Is Nothing, "", r(7))
    End Sub

    Sub editing(ByVal onoff As Boolean)
        For Each t As TextBox In {Tnumber, Tname, Tdatabase, Tserver, Tuser, Tpassword}
            t.Enabled = onoff
        Next
        c_ok.Enabled = onoff
        c_cancel.Enabled = onoff
        Command1.Enabled = Not onoff
        Command2.Enabled = Not onoff
        modi.Enabled = Not onoff
        del.Enabled = Not onoff
        TreeView1.Enabled = Not onoff
    End Sub

    ''' <summary>
    ''' The flag means 0 sibling, 1 child, 2 edit. At the root only a child add is allowed, since a
    ''' sibling or an edit needs the selected node's row. Edit keeps the shown values; the two adds
    ''' clear them.
    ''' </summary>
    Sub startedit(ByVal flag As Integer)
        If TreeView1.SelectedNode Is Nothing Then Exit Sub
        If flag <> 1 And TreeView1.SelectedNode.Name = "0 ID" Then
            TipMsg("请选择一个机构后再进行操作！", Tips.提示)
            Exit Sub
        End If
        addflag = flag
        editing(True)
        If flag <> 2 Then
            For Each t As TextBox In {Tnumber, Tname, Tdatabase, Tserver, Tuser, Tpassword}
                t.Text = ""
            Next
        End If
        Tnumber.Focus()
    End Sub

    Private Sub Command1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command1.Click
        startedit(0)
    End Sub

    Private Sub Command2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command2.Click
        startedit(1)
    End Sub

    Private Sub modi_Click(ByVal sender As Object, ByVal e As EventArgs) Handles modi.Click
        startedit(2)
    End Sub

    Private Sub c_cancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles c_cancel.Click
        editing(False)
        ' Re-running the select handler refills the boxes from the cached row, which throws away
        ' whatever was typed.
        TreeView1_AfterSelect(TreeView1, New TreeViewEventArgs(TreeView1.SelectedNode))
    End Sub

    Private Sub c_ok_Click(ByVal sender As Object, ByVal e As EventArgs) Handles c_ok.Click
        Dim node As TreeNode = TreeView1.SelectedNode
        ' For adds fid stays "0"; for edits it becomes the node's own fid, so the code check below
        ' does not match the row being edited.
        Dim parentid As String, fid As String = "0", fullname As String, fullnumber As String
        Try
            If Trim(Tnumber.Text) = "" Or Trim(Tname.Text) = "" Then
                TipMsg("请输入正确内容！", Tips.提示)
                Exit Sub
            End If
            If addflag = 2 Then fid = rows(node.Name)(0)
            ' fbr has to be unique across t_branch. An edit that keeps its own code passes because
            ' its own fid is excluded.
            If runsql("select fid from t_branch where fbr=? and fid<>?", Trim(Tnumber.Text), fid).Count > 0 Then
                TipMsg("已经存在相同编码的机构！", Tips.提示)
                Exit Sub
            End If
            ' For a child the parent is the selected node, taken from its name, so "12 ID" gives
            ' "12". For a sibling or an edit it is the selected row's fparent.
            If addflag = 1 Then
                parentid = Split(node.Name, " ")(0)
            Else
                parentid = rows(node.Name)(3)
            End If
            fullname = Trim(Tname.Text)
            fullnumber = Trim(Tnumber.Text)
            ' Top-level branches keep their bare name and number. Otherwise the parent's values
            ' are prefixed, so a parent "华东" with the name "上海" gives "华东_上海".
            If parentid <> "0" Then
                Dim p = runsql("select ffullname,ffullnumber from t_branch where fid=?", parentid)(0)
                fullname = p(0) & "_" & fullname
                fullnumber = p(1) & "_" & fullnumber
            End If
            If addflag = 2 Then
                Dim old = rows(node.Name)
                ' Tnumber is written to both fbr and fnumber. The password is stored as typed,
                ' without trimming.
                runsql("update t_branch set fbr=?,fnumber=?,fname=?,ffullname=?,ffullnumber=?,databasename=?,sourceservername=?,sourceusername=?,sourceuserpass=? where fid=?",
                       Trim(Tnumber.Text), Trim(Tnumber.Text), Trim(Tname.Text), fullname, fullnumber, Trim(Tdatabase.Text), Trim(Tserver.Text), Trim(Tuser.Text), Tpassword.Text, fid)
                ' The branches below keep the new full name and number as their prefix.
                runsql("update t_branch set ffullname=?+substring(ffullname,len(?)+1,4000) where left(ffullname,len(?))=?", fullname & "_", old(9) & "_", old(9) & "_", old(9) & "_")
                ' Worked example: renaming "01_02" to "01_05" makes a row "01_02_03" match the
                ' 6-character prefix "01_02_", and it becomes "01_05_" plus substring from
                ' position 7, which is "01_05_03".
                runsql("update t_branch set ffullnumber=?+substring(ffullnumber,len(?)+1,4000) where left(ffullnumber,len(?))=?", fullnumber & "_", old(10) & "_", old(10) & "_", old(10) & "_")
            Else
                ' fid is left out of the column list, so the table supplies it. The row also
                ' records the picker's account name as acctname.
                runsql("insert into t_branch(fbr,fname,fparent,acctname,databasename,sourceservername,sourceusername,sourceuserpass,fnumber,ffullname,ffullnumber) values(?,?,?,?,?,?,?,?,?,?,?)",
                       Trim(Tnumber.Text), Trim(Tname.Text), parentid, C_acctname.Text, Trim(Tdatabase.Text), Trim(Tserver.Text), Trim(Tuser.Text), Tpassword.Text, Trim(Tnumber.Text), fullname, fullnumber)
            End If
            editing(False)
            ' Reloading shows the new or changed node and refreshes the cached rows, including any
            ' full names the cascade rewrote.
            branchrefresh0()
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
    End Sub

    Private Sub del_Click(ByVal sender As Object, ByVal e As EventArgs) Handles del.Click
        Dim node As TreeNode = TreeView1.SelectedNode
        ' The root has no row to delete, and nodes with children are refused, so this form only
        ' ever deletes leaves.
        If node Is Nothing OrElse node.Name = "0 ID" Then Exit Sub
        If node.Nodes.Count > 0 Then
            TipMsg("该机构下有下级机构，不允许直接删除！", Tips.提示)
            Exit Sub
        End If
        ' The delete goes ahead only when the question dialog returns OK.
        If TipMsg("你确定要删除该机构吗？", Tips.询问1) <> DialogResult.OK Then Exit Sub
        Try
            runsql("delete from t_branch where fid=?", rows(node.Name)(0))
            branchrefresh0()
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
    End Sub

    Private Sub Command4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command4.Click
        Me.Close()
    End Sub
End Class
