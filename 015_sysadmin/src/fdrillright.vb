' 钻取权限设置 (opened by the menu 系统 > 钻取权限设置): the drill rights of the chosen set's warehouse,
' t_drillright(fitemclassid, fitemid, fright), one row per item of each drill dimension (t_dimtable
' rows under fid 2 with an fitemclassid; items from its ftablename). 刷新 runs
' mrefreshdrillright.refresh1, which adds the items not yet listed; the tree shows them per
' dimension, checked where the user chosen holds the right. fright lists users the way menu.fright
' does for menu rights (fmodiuser: ";u1;u2;").
Partial Friend Class fdrillright
    Inherits System.Windows.Forms.Form

    Friend WithEvents C_acctname As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Friend WithEvents s_username As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Friend WithEvents TreeView1 As New TreeView With {.CheckBoxes = True}
    Friend WithEvents Command1 As New Button
    Friend WithEvents Command2 As New Button
    Friend WithEvents Command4 As New Button
    Dim sets As List(Of String())
    Dim checking As Boolean

    Public Sub New()
        Me.Text = "钻取权限设置"
        Me.ClientSize = New Size(420, 420)
        place(Me, New Label, 12, 15, 80, 20, "帐套名称：")
        place(Me, C_acctname, 100, 12, 300, 21)
        place(Me, New Label, 12, 43, 80, 20, "用户名：")
        place(Me, s_username, 100, 40, 300, 21)
        place(Me, TreeView1, 12, 70, 388, 300)
        place(Me, Command1, 100, 382, 80, 25, "刷新")
        place(Me, Command2, 190, 382, 80, 25, "保存")
        place(Me, Command4, 280, 382, 80, 25, "退出")
    End Sub

    Private Sub fdrillright_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        sets = loadacctsets(C_acctname)
        If C_acctname.Items.Count > 0 Then C_acctname.SelectedIndex = 0
    End Sub

    Private Sub C_acctname_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles C_acctname.SelectedIndexChanged
        useacctset(sets(C_acctname.SelectedIndex))
        s_username.Items.Clear()
        Try
            For Each r In runsql("select username from t_user order by username")
                s_username.Items.Add(r(0))
            Next
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
        If s_username.Items.Count > 0 Then s_username.SelectedIndex = 0 Else rightrefresh()
    End Sub

    Private Sub s_username_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles s_username.SelectedIndexChanged
        rightrefresh()
    End Sub

    ''' <summary>Dimensions ("&lt;fitemclassid&gt; ID") with their items ("&lt;fitemid&gt; ID").</summary>
    Sub rightrefresh()
        Dim user As String = ";" & s_username.Text & ";"
        checking = True
        TreeView1.Nodes.Clear()
        Dim root = TreeView1.Nodes.Add("0 ID", "钻取维度")
        Try
            For Each c In runsql("select fitemclassid,FDescription,ftablename,fitemid_desc,fname_desc from t_dimtable where fparentid=2 and fitemclassid is not null order by fitemclassid")
                Dim cnode = root.Nodes.Add(c(0) & " ID", c(1))
                Dim fname As String = IIf(c(4) = "", "a.fitemid", "b." & c(4))
                For Each r In runsql("select a.fitemid," & fname & ",a.fright from t_drillright a left join " & c(2) & " b on a.fitemid=b." & c(3) & " where a.fitemclassid=? order by a.fitemid", c(0))
                    Dim inode = cnode.Nodes.Add(r(0) & " ID", r(1))
                    inode.Checked = s_username.Text <> "" AndAlso InStr(r(2), user) > 0
                Next
            Next
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
        TreeView1.ExpandAll()
        checking = False
    End Sub

    ''' <summary>A dimension checked or cleared takes all its items with it.</summary>
    Private Sub TreeView1_AfterCheck(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles TreeView1.AfterCheck
        If checking Then Exit Sub
        checking = True
        For Each n As TreeNode In e.Node.Nodes
            n.Checked = e.Node.Checked
            For Each m As TreeNode In n.Nodes
                m.Checked = e.Node.Checked
            Next
        Next
        checking = False
    End Sub

    ''' <summary>刷新: lists the items of the drill dimensions that t_drillright lacks.</summary>
    Private Sub Command1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command1.Click
        mrefreshdrillright.refresh1()
        rightrefresh()
    End Sub

    ''' <summary>保存: the user is added to or taken out of fright of every item as checked.</summary>
    Private Sub Command2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command2.Click
        If s_username.Text = "" Then
            TipMsg("请选择用户！", Tips.提示)
            Exit Sub
        End If
        Try
            For Each cnode As TreeNode In TreeView1.Nodes(0).Nodes
                Dim classid As String = Split(cnode.Name, " ")(0)
                For Each inode As TreeNode In cnode.Nodes
                    Dim itemid As String = Split(inode.Name, " ")(0)
                    Dim fd As String = Replace(runsql("select fright from t_drillright where fitemclassid=? and fitemid=?", classid, itemid)(0)(0), ";" & s_username.Text & ";", ";")
                    If fd = ";" OrElse fd Is Nothing Then fd = ""
                    If inode.Checked Then fd = IIf(fd = "", ";", fd) & s_username.Text & ";"
                    runsql("update t_drillright set fright=? where fitemclassid=? and fitemid=?", fd, classid, itemid)
                Next
            Next
            TipMsg("成功保存！", Tips.提示)
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
    End Sub

    Private Sub Command4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command4.Click
        Me.Close()
    End Sub
End Class
