' 利润中心预算科目设置 (opened by the menu 预算分析设置 > 利润中心预算科目设置): the tree of budget subjects that fbudget_data
' offers as 预算科目1 (table t_Accountbudget, saved in budget with facctcls '1'), edited in the way of
' fbudget_dimension's tree editor: same columns, root fparentid '0', level and full name
' ("parent_name") from the parent, rollup code + - ~, and a subject that gets a sub-subject stops
' being a detail (ftype '0', no formula). The formula is kept as typed, in the [预算科目].&[id] form
' fbudget_data.decode shows by name. fbudget_account1 is the same editor on t_Accountbudget1.
Partial Friend Class fbudget_account
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Table the tree reads and writes. fbudget_account1 replaces it in its constructor after this
    ''' one has run, so it is used only from Load and the event handlers, not while the form is
    ''' built.
    ''' </summary>
    Protected accttable As String = "t_Accountbudget"
    ''' <summary>
    ''' facctcls value the delete check matches in budget, so budget rows that belong to the other
    ''' editor do not block a delete here.
    ''' </summary>
    Protected acctclsid As String = "1"
    Friend WithEvents C_acctname As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Friend WithEvents TreeView1 As New TreeView With {.HideSelection = False}
    Friend number As New TextBox
    Friend menuname As New TextBox
    Friend parent_Renamed As New TextBox With {.ReadOnly = True}
    Friend kmjj As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Friend Tformula As New TextBox
    Friend WithEvents Command1 As New Button
    Friend WithEvents Command2 As New Button
    Friend WithEvents modi As New Button
    Friend WithEvents del As New Button
    Friend WithEvents c_ok As New Button
    Friend WithEvents c_cancel As New Button
    Friend WithEvents Command4 As New Button
    ''' <summary>
    ''' Account sets from loadacctsets, index for index with the C_acctname items.
    ''' </summary>
    Dim sets As List(Of String())
    ''' <summary>Rows by node name: faccountid, fnumber, fparentid, fname, ffullname, flevel, fformula, frollup.</summary>
    Dim rows As New Dictionary(Of String, Object())
    ''' <summary>0 sibling, 1 child, 2 edit (as fbudget_dimension).</summary>
    Dim addflag As Integer

    ''' <summary>
    ''' Lays the form out and ends in browse mode; editing(False) runs while addflag is still 0.
    ''' </summary>
    Public Sub New()
        Me.Text = "利润中心预算科目设置"
        Me.ClientSize = New Size(560, 300)
        place(Me, New Label, 12, 15, 80, 20, "帐套名称：")
        place(Me, C_acctname, 100, 12, 250, 21)
        place(Me, TreeView1, 12, 45, 220, 240)
        Dim ctls() As Control = {number, menuname, parent_Renamed, kmjj, Tformula}
        Dim captions() As String = {"科目代码：", "科目名称：", "上级科目：", "汇总方式：", "公式："}
        For k As Integer = 0 To 4
            place(Me, New Label, 245, 48 + k * 28, 80, 20, captions(k))
            place(Me, ctls(k), 330, 45 + k * 28, 210, 21)
        Next
        ' Rollup codes; AfterSelect and startedit pick one by setting Text to the stored or
        ' default code.
        kmjj.Items.AddRange(New Object() {"+", "-", "~"})
        kmjj.SelectedIndex = 0
        place(Me, Command1, 245, 190, 70, 25, "同级增加")
        place(Me, Command2, 320, 190, 70, 25, "下级增加")
        place(Me, modi, 395, 190, 70, 25, "修改")
        place(Me, del, 470, 190, 70, 25, "删除")
        place(Me, c_ok, 245, 225, 70, 25, "确定")
        place(Me, c_cancel, 320, 225, 70, 25, "取消")
        place(Me, Command4, 470, 225, 70, 25, "退出")
        editing(False)
    End Sub

    Private Sub fbudget_account_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Choosing the first set raises SelectedIndexChanged, which loads the tree; with no sets
        ' the tree stays empty.
        sets = loadacctsets(C_acctname)
        If C_acctname.Items.Count > 0 Then C_acctname.SelectedIndex = 0
    End Sub

    Private Sub C_acctname_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles C_acctname.SelectedIndexChanged
        ' The set is switched before the tree is reread, so menurefresh0 loads the chosen set's
        ' subjects.
        useacctset(sets(C_acctname.SelectedIndex))
        menurefresh0()
    End Sub

    ''' <summary>
    ''' Rebuilds the tree and the rows cache together so each subject node has its row; the root "0
    ''' ID" stands for fparentid '0' and has no row. On an error the nodes loaded so far stay shown
    ''' and the root is selected.
    ''' </summary>
    Sub menurefresh0()
        TreeView1.Nodes.Clear()
        rows.Clear()
        Dim root = TreeView1.Nodes.Add("0 ID", "预算科目结构")
        Try
            menurefresh("0", root)
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
        TreeView1.ExpandAll()
        TreeView1.SelectedNode = root
    End Sub

    ''' <summary>
    ''' Depth first, one query per node: children of nodekey in fnumber order, each named
    ''' "&lt;faccountid&gt; ID" and recursed into at once, so a whole subtree is built before the
    ''' next sibling.
    ''' </summary>
    Sub menurefresh(ByVal nodekey As String, ByVal nnode As TreeNode)
        For Each r In runsql("select faccountid,fnumber,fparentid,fname,ffullname,flevel,fformula,frollup from " & accttable & " where fparentid=? order by fnumber", nodekey)
            Dim tnode = nnode.Nodes.Add(r(0) & " ID", r(3))
            rows(tnode.Name) = r
            menurefresh(r(0), tnode)
        Next
    End Sub

    ''' <summary>
    ''' Fills the fields from the cached row; the root gives blanks and "+". The parent shown is the
    ''' tree parent's text, so top-level subjects show 预算科目结构.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles TreeView1.AfterSelect
        Dim r As Object() = Nothing
        rows.TryGetValue(e.Node.Name, r)
        number.Text = If(r Is Nothing, "", r(1))
        menuname.Text = If(r Is Nothing, "", r(3))
        parent_Renamed.Text = If(e.Node.Parent Is Nothing, "", e.Node.Parent.Text)
        kmjj.Text = If(r Is Nothing, "+", r(7))
        Tformula.Text = If(r Is Nothing, "", r(6))
    End Sub

    ''' <summary>
    ''' The code box opens only when adding (addflag 0 or 1), since an edit keeps the id; startedit
    ''' sets addflag before calling this. While editing, the tree is locked so the node c_ok_Click
    ''' reads cannot change.
    ''' </summary>
    Sub editing(ByVal onoff As Boolean)
        number.Enabled = onoff And addflag <> 2
        For Each c As Control In {menuname, kmjj, Tformula, c_ok, c_cancel}
            c.Enabled = onoff
        Next
        For Each c As Control In {Command1, Command2, modi, del, TreeView1}
            c.Enabled = Not onoff
        Next
    End Sub

    ''' <summary>
    ''' Sibling (0) and edit (2) need a real subject; a child (1) may go under the root, giving a
    ''' top-level subject. An edit keeps the fields AfterSelect filled; an add blanks them and shows
    ''' the future parent: the node itself for a child, its parent for a sibling.
    ''' </summary>
    Sub startedit(ByVal flag As Integer)
        If TreeView1.SelectedNode Is Nothing Then Exit Sub
        If flag <> 1 And TreeView1.SelectedNode.Name = "0 ID" Then
            TipMsg("请选择一个科目后再进行操作！", Tips.提示)
            Exit Sub
        End If
        addflag = flag
        editing(True)
        If flag <> 2 Then
            number.Text = ""
            menuname.Text = ""
            Tformula.Text = ""
            kmjj.Text = "+"
            parent_Renamed.Text = IIf(flag = 1, TreeView1.SelectedNode.Text, If(TreeView1.SelectedNode.Parent Is Nothing, "", TreeView1.SelectedNode.Parent.Text))
        End If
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

    ''' <summary>
    ''' Calls AfterSelect directly to put back the selected node's stored values.
    ''' </summary>
    Private Sub c_cancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles c_cancel.Click
        editing(False)
        TreeView1_AfterSelect(TreeView1, New TreeViewEventArgs(TreeView1.SelectedNode))
    End Sub

    Private Sub c_ok_Click(ByVal sender As Object, ByVal e As EventArgs) Handles c_ok.Click
        Dim node As TreeNode = TreeView1.SelectedNode
        Dim id As String = Trim(number.Text), name As String = Trim(menuname.Text)
        Dim parentid As String, level As Integer = 1, fullname As String = name
        Try
            If id = "" Or name = "" Then
                TipMsg("请输入正确内容！", Tips.提示)
                Exit Sub
            End If
            ' An edit saves against the id of the selected row, not the box text.
            If addflag = 2 Then id = rows(node.Name)(0)
            ' Names are unique across the whole table; the row's own id is left out so an edit may
            ' keep its name.
            If runsql("select faccountid from " & accttable & " where fname=? and faccountid<>?", name, id).Count > 0 Then
                TipMsg("已经存在同名科目！", Tips.提示)
                Exit Sub
            End If
            ' Codes are checked only when adding; an edit cannot change them.
            If addflag <> 2 AndAlso runsql("select faccountid from " & accttable & " where faccountid=?", id).Count > 0 Then
                TipMsg("已经存在相同代码的科目！", Tips.提示)
                Exit Sub
            End If
            ' A child takes the selected node's id from its name ("12 ID" gives 12, the root "0
            ' ID" gives 0 and so a top-level subject); a sibling or an edit takes the row's
            ' fparentid.
            parentid = IIf(addflag = 1, Split(node.Name, " ")(0), If(rows.ContainsKey(node.Name), rows(node.Name)(2), "0"))
            ' Full name and level come from the parent row: parent 收入 at level 1 and name 主营 give
            ' 收入_主营 at level 2; a top-level subject keeps its plain name and level 1.
            If parentid <> "0" Then
                Dim p = runsql("select ffullname,flevel from " & accttable & " where faccountid=?", parentid)(0)
                fullname = p(0) & "_" & name
                level = CInt(p(1)) + 1
            End If
            ' An edit rewrites name, full name, formula and rollup only; code, parent and level
            ' stay as stored.
            If addflag = 2 Then
                ' Descendants are renamed by prefix: with old full name 收入_主营 and new 收入_营业, a
                ' child 收入_主营_A becomes 收入_营业_ plus what follows the 6-character prefix 收入_主营_,
                ' that is 收入_营业_A.
                Dim oldname As String = rows(node.Name)(4)
                runsql("update " & accttable & " set fname=?,ffullname=?,fformula=?,frollup=? where faccountid=?", name, fullname, Trim(Tformula.Text), kmjj.Text, id)
                '修改下一级科目的全称
                runsql("update " & accttable & " set ffullname=?+substring(ffullname,len(?)+1,4000) where left(ffullname,len(?))=?", fullname & "_", oldname & "_", oldname & "_", oldname & "_")
            Else
                ' A new subject uses its code as both faccountid and fnumber and starts as a
                ' detail (fdetail 1, fisclass 0).
                runsql("insert into " & accttable & " (fbr,faccountid,fnumber,fparentid,fname,ffullname,fdetail,flevel,ftype,fformula,fisclass,frollup) values('01',?,?,?,?,?,1,?,'0',?,0,?)",
                       id, id, parentid, name, fullname, level, Trim(Tformula.Text), kmjj.Text)
                '设置原科目为非明细
                If parentid <> "0" Then runsql("update " & accttable & " set fdetail=0,fisclass=1,ftype='0',fformula='' where faccountid=?", parentid)
            End If
            ' Leaves edit mode and reloads everything, which reselects the root.
            editing(False)
            menurefresh0()
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
    End Sub

    ''' <summary>
    ''' Only leaves can go, and only when budget holds no rows for the subject under this editor's
    ''' facctcls.
    ''' </summary>
    Private Sub del_Click(ByVal sender As Object, ByVal e As EventArgs) Handles del.Click
        Dim node As TreeNode = TreeView1.SelectedNode
        If node Is Nothing OrElse node.Name = "0 ID" Then Exit Sub
        If node.Nodes.Count > 0 Then
            TipMsg("该项目下有子项目，不允许直接删除！", Tips.提示)
            Exit Sub
        End If
        Try
            If runsql("select fid from budget where faccountid=? and facctcls=?", rows(node.Name)(0), acctclsid).Count > 0 Then
                TipMsg("<" & node.Text & ">已经有手工录入的预算值或实际发生值，如需要删除本科目，则请先在[预算数据录入]中将这些记录删除！", Tips.提示)
                Exit Sub
            End If
            If TipMsg("你确定要删除该科目吗？", Tips.询问1) <> DialogResult.OK Then Exit Sub
            runsql("delete from " & accttable & " where faccountid=?", rows(node.Name)(0))
            menurefresh0()
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
    End Sub

    Private Sub Command4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command4.Click
        Me.Close()
    End Sub
End Class
