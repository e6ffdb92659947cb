' Menu management (菜单管理), opened by 008's tree node 登录菜单 and 015's menu 菜单管理. It edits the
' `menu` table that fmodiuser shows as the rights tree
' (fmenuid, fmenuname, fparentid - 0 for a top item -, flevel, fposition, fright, fprojid). The tree
' lists the project's menu rows; a row is added under the chosen one (or at the top), renamed or
' moved, or deleted when it has no children. fright (the users' rights) is left to fmodiuser.
Public Class fmodimenu
    Inherits System.Windows.Forms.Form

    Friend WithEvents TreeView1 As New TreeView
    Friend txtid As New TextBox, txtname As New TextBox, txtparent As New TextBox, txtposition As New TextBox
    Friend WithEvents btnAdd As New Button, btnModi As New Button, btnDel As New Button, btnClose As New Button

    Public Sub New()
        Text = "菜单管理"
        ClientSize = New Size(520, 400)
        place(Me, TreeView1, 12, 12, 250, 376)
        TreeView1.HideSelection = False
        place(Me, New Label, 275, 15, 70, 20, "菜单编号")
        place(Me, txtid, 350, 12, 160, 21)
        place(Me, New Label, 275, 45, 70, 20, "菜单名称")
        place(Me, txtname, 350, 42, 160, 21)
        place(Me, New Label, 275, 75, 70, 20, "上级编号")
        place(Me, txtparent, 350, 72, 160, 21)
        place(Me, New Label, 275, 105, 70, 20, "位置")
        place(Me, txtposition, 350, 102, 160, 21)
        place(Me, btnAdd, 275, 140, 75, 25, "新增")
        place(Me, btnModi, 355, 140, 75, 25, "修改")
        place(Me, btnDel, 435, 140, 75, 25, "删除")
        place(Me, btnClose, 435, 363, 75, 25, "关闭")
    End Sub

    Private Sub fmodimenu_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        showtree()
    End Sub

    ''' <summary>The menu tree: node key "&lt;fmenuid&gt; ID" as fmodiuser's, children by fposition.</summary>
    Friend Sub showtree()
        TreeView1.Nodes.Clear()
        Dim rows = rptrows(conndw, "select fmenuid,fmenuname,fparentid,fposition from menu where fprojid=? order by fposition,fmenuid", projid)
        Dim add As Action(Of TreeNodeCollection, Integer) = Nothing
        add = Sub(nodes As TreeNodeCollection, parent As Integer)
                  For Each r In rows.Where(Function(x) CInt(x(2)) = parent)
                      Dim n = nodes.Add(CInt(r(0)) & " ID", Trim(CStr(r(1))))
                      n.Tag = r
                      add(n.Nodes, CInt(r(0)))
                  Next
              End Sub
        add(TreeView1.Nodes, 0)
        TreeView1.ExpandAll()
    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles TreeView1.AfterSelect
        Dim r() As Object = e.Node.Tag
        txtid.Text = CStr(r(0))
        txtname.Text = Trim(CStr(r(1)))
        txtparent.Text = CStr(r(2))
        txtposition.Text = CStr(r(3))
    End Sub

    ''' <summary>The parent's id and level from txtparent (0: a top item, level 1); False with a
    ''' message when the numbers are wrong.</summary>
    Private Function checkinput(ByRef level As Integer) As Boolean
        If Not IsNumeric(txtid.Text) Or Not IsNumeric(txtparent.Text) Or Trim(txtname.Text) = "" Then
            TipMsg("请输入菜单编号、名称和上级编号", Tips.提示)
            Return False
        End If
        level = 1
        If CInt(txtparent.Text) <> 0 Then
            Dim p = rptrows(conndw, "select flevel from menu where fmenuid=?", CInt(txtparent.Text))
            If p.Count = 0 Then
                TipMsg("上级菜单不存在", Tips.禁止)
                Return False
            End If
            level = CInt(p(0)(0)) + 1
        End If
        Return True
    End Function

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdd.Click
        Dim level As Integer
        If Not checkinput(level) Then Exit Sub
        If rptrows(conndw, "select fmenuid from menu where fmenuid=?", CInt(txtid.Text)).Count > 0 Then
            TipMsg("菜单编号已存在", Tips.禁止)
            Exit Sub
        End If
        rptrows(conndw, "insert into menu(fmenuid,fmenuname,fparentid,flevel,fposition,fright,fprojid) values(?,?,?,?,?,'',?)", CInt(txtid.Text), Trim(txtname.Text), CInt(txtparent.Text), level, CInt(Val(txtposition.Text)), projid)
        showtree()
    End Sub

    Private Sub btnModi_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnModi.Click
        Dim level As Integer
        If Not checkinput(level) Then Exit Sub
        rptrows(conndw, "update menu set fmenuname=?,fparentid=?,flevel=?,fposition=? where fmenuid=?", Trim(txtname.Text), CInt(txtparent.Text), level, CInt(Val(txtposition.Text)), CInt(txtid.Text))
        showtree()
    End Sub

    Private Sub btnDel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDel.Click
        If Not IsNumeric(txtid.Text) Then Exit Sub
        If rptrows(conndw, "select fmenuid from menu where fparentid=?", CInt(txtid.Text)).Count > 0 Then
            TipMsg("请先删除下级菜单", Tips.禁止)
            Exit Sub
        End If
        If TipMsg("确实要删除菜单 " & txtname.Text & " 吗？", Tips.询问1) <> DialogResult.OK Then Exit Sub
        rptrows(conndw, "delete from menu where fmenuid=?", CInt(txtid.Text))
        showtree()
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        Close()
    End Sub
End Class
