' 钻取SQL设置 (opened by the menu 自定义分析设置 > 钻取SQL设置): the drill SQL statements of the chosen accounting
' set's warehouse, table t_drill as 008's designer keeps them (fname 钻取名称, fdesc 说明, fsql, ffield
' 列字段, forderby 排序字段); names are unique in t_drill.
Partial Friend Class fdrillsql
    Inherits System.Windows.Forms.Form

    Friend WithEvents C_acctname As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Friend WithEvents List1 As New ListBox
    Friend Tname As New TextBox
    Friend Tdesc As New TextBox
    Friend Tsql As New TextBox With {.Multiline = True, .ScrollBars = ScrollBars.Vertical}
    Friend Tfield As New TextBox
    Friend Torderby As New TextBox
    Friend WithEvents add_Renamed As New Button
    Friend WithEvents c_ok As New Button
    Friend WithEvents del As New Button
    Friend WithEvents Command4 As New Button
    Dim sets As List(Of String())
    ''' <summary>
    ''' fid of each listed statement, index for index with List1, which shows only names.
    ''' </summary>
    Dim fids As New List(Of String)
    ''' <summary>fid of the statement shown; "" while a new one is entered.</summary>
    Dim curfid As String = ""

    ''' <summary>
    ''' Lays out the list and the five fields t_drill keeps.
    ''' </summary>
    Public Sub New()
        Me.Text = "钻取SQL设置"
        Me.ClientSize = New Size(600, 330)
        place(Me, New Label, 12, 15, 80, 20, "帐套名称：")
        place(Me, C_acctname, 100, 12, 250, 21)
        place(Me, List1, 12, 45, 170, 240)
        place(Me, New Label, 195, 48, 80, 20, "钻取名称：")
        place(Me, Tname, 280, 45, 300, 21)
        place(Me, New Label, 195, 76, 80, 20, "说明：")
        place(Me, Tdesc, 280, 73, 300, 21)
        place(Me, New Label, 195, 104, 80, 20, "SQL：")
        place(Me, Tsql, 280, 101, 300, 120)
        place(Me, New Label, 195, 232, 80, 20, "列字段：")
        place(Me, Tfield, 280, 229, 300, 21)
        place(Me, New Label, 195, 260, 80, 20, "排序字段：")
        place(Me, Torderby, 280, 257, 300, 21)
        place(Me, add_Renamed, 195, 295, 80, 25, "新增")
        place(Me, c_ok, 285, 295, 80, 25, "保存")
        place(Me, del, 375, 295, 80, 25, "删除")
        place(Me, Command4, 465, 295, 80, 25, "退出")
    End Sub

    ''' <summary>
    ''' Picking the first set raises SelectedIndexChanged, which loads the list.
    ''' </summary>
    Private Sub fdrillsql_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        sets = loadacctsets(C_acctname)
        If C_acctname.Items.Count > 0 Then C_acctname.SelectedIndex = 0
    End Sub

    Private Sub C_acctname_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles C_acctname.SelectedIndexChanged
        useacctset(sets(C_acctname.SelectedIndex))
        drillrefresh()
    End Sub

    ''' <summary>
    ''' Reloads the list in fname order and clears the fields, so after any reload curfid is ""
    ''' until a row is picked.
    ''' </summary>
    Sub drillrefresh()
        List1.Items.Clear()
        fids.Clear()
        clearfields()
        Try
            For Each r In runsql("select fid,fname from t_drill order by fname")
                fids.Add(r(0))
                List1.Items.Add(r(1))
            Next
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
    End Sub

    ''' <summary>
    ''' Emptying curfid turns the next save into an insert.
    ''' </summary>
    Sub clearfields()
        curfid = ""
        For Each t As TextBox In {Tname, Tdesc, Tsql, Tfield, Torderby}
            t.Text = ""
        Next
    End Sub

    ''' <summary>
    ''' Index -1 comes from ClearSelected or a reload and is skipped; otherwise the row is reread by
    ''' fid, so the fields show stored values, not just the list text.
    ''' </summary>
    Private Sub List1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles List1.SelectedIndexChanged
        If List1.SelectedIndex < 0 Then Exit Sub
        Try
            Dim r = runsql("select fid,fname,fdesc,fsql,ffield,forderby from t_drill where fid=?", fids(List1.SelectedIndex))(0)
            curfid = r(0)
            Tname.Text = r(1)
            Tdesc.Text = r(2)
            Tsql.Text = r(3)
            Tfield.Text = r(4)
            Torderby.Text = r(5)
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
    End Sub

    ''' <summary>
    ''' ClearSelected raises SelectedIndexChanged with -1, which does nothing; clearfields then
    ''' starts a new statement.
    ''' </summary>
    Private Sub add_Renamed_Click(ByVal sender As Object, ByVal e As EventArgs) Handles add_Renamed.Click
        List1.ClearSelected()
        clearfields()
        Tname.Focus()
    End Sub

    Private Sub c_ok_Click(ByVal sender As Object, ByVal e As EventArgs) Handles c_ok.Click
        Try
            If Trim(Tname.Text) = "" Then
                TipMsg("请输入钻取名称！", Tips.提示)
                Exit Sub
            End If
            ' Names are unique; the current fid is left out so a save may keep its name, and a new
            ' statement passes "0" in its place. Only the name is trimmed; the SQL and other
            ' fields are stored as typed.
            If runsql("select fid from t_drill where fname=? and fid<>?", Trim(Tname.Text), IIf(curfid = "", "0", curfid)).Count > 0 Then
                TipMsg("已经存在同名钻取！", Tips.提示)
                Exit Sub
            End If
            If curfid = "" Then
                runsql("insert into t_drill(fname,fdesc,fsql,ffield,forderby) values(?,?,?,?,?)", Trim(Tname.Text), Tdesc.Text, Tsql.Text, Tfield.Text, Torderby.Text)
            Else
                runsql("update t_drill set fname=?,fdesc=?,fsql=?,ffield=?,forderby=? where fid=?", Trim(Tname.Text), Tdesc.Text, Tsql.Text, Tfield.Text, Torderby.Text, curfid)
            End If
            ' The name is kept before drillrefresh clears the box; selecting it again reloads the
            ' saved row and sets curfid, so a second save updates instead of inserting. As names
            ' are unique, IndexOf finds that row.
            Dim name As String = Trim(Tname.Text)
            drillrefresh()
            List1.SelectedIndex = List1.Items.IndexOf(name)
            TipMsg("成功保存！", Tips.提示)
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
    End Sub

    Private Sub del_Click(ByVal sender As Object, ByVal e As EventArgs) Handles del.Click
        ' Nothing to delete until a stored statement is shown; the reload clears the fields
        ' afterwards.
        If curfid = "" Then Exit Sub
        If TipMsg("你确定要删除该钻取吗？", Tips.询问1) <> DialogResult.OK Then Exit Sub
        Try
            runsql("delete from t_drill where fid=?", curfid)
            drillrefresh()
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
    End Sub

    Private Sub Command4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command4.Click
        Me.Close()
    End Sub
End Class
