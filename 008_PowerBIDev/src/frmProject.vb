' The report scheme designer (方案设置), opened by 008's tree node 报告方案设计 and 015's menu and
' account pickers. It edits the report tables (reportproject, reportitem, reportsql, reportmdx,
' reportlg) and opens the item dialogs. cboProject lists the schemes of the
' project, tvwItem the chosen scheme's reportitem tree (node key = node_key: KEY1, KEY1_1, KEY1_1_2 ...,
' as frmrpt_itemimport builds it); a clicked node's key goes to tvwItemNodeMouseClickName, which
' frmrpt_SQL / frmrpt_MDX save under. Those dialogs and frmrpt_itemexport read the scheme from the
' default instance (frmProject.cboProject), so the shown instance is made the default one.
Public Class frmProject
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Serves both as the scheme picker and as the box where a new scheme name is typed. curproid
    ''' looks up its trimmed text.
    ''' </summary>
    Friend WithEvents cboProject As New ComboBox
    Friend WithEvents tvwItem As New TreeView
    Friend txtTitle As New TextBox, txtItemName As New TextBox, txtCube As New TextBox, txtMeasures As New TextBox
    Friend WithEvents btnNewProject As New Button, btnDelProject As New Button
    Friend WithEvents btnAddItem As New Button, btnModiItem As New Button, btnDelItem As New Button
    Friend WithEvents btnSQL As New Button, btnDelSQL As New Button, btnMDX As New Button, btnDelMDX As New Button
    Friend WithEvents btnCondition As New Button, btnUserPara As New Button, btnLink As New Button
    Friend WithEvents btnImport As New Button, btnExport As New Button, btnClose As New Button

    Public Sub New()
        Text = "方案设置"
        ClientSize = New Size(640, 470)
        place(Me, New Label, 12, 15, 40, 20, "方案")
        place(Me, cboProject, 55, 12, 200, 21)
        place(Me, New Label, 265, 15, 40, 20, "标题")
        place(Me, txtTitle, 305, 12, 150, 21)
        place(Me, btnNewProject, 465, 10, 80, 25, "新增方案")
        place(Me, btnDelProject, 550, 10, 80, 25, "删除方案")
        place(Me, tvwItem, 12, 45, 300, 410)
        tvwItem.HideSelection = False
        place(Me, New Label, 325, 48, 70, 20, "项目名称")
        place(Me, txtItemName, 400, 45, 230, 21)
        place(Me, New Label, 325, 78, 70, 20, "多维数据集")
        place(Me, txtCube, 400, 75, 230, 21)
        place(Me, New Label, 325, 108, 70, 20, "度量值")
        place(Me, txtMeasures, 400, 105, 230, 21)
        place(Me, btnAddItem, 325, 140, 95, 25, "新增子项")
        place(Me, btnModiItem, 430, 140, 95, 25, "修改")
        place(Me, btnDelItem, 535, 140, 95, 25, "删除")
        place(Me, btnSQL, 325, 185, 150, 25, "自定义SQL")
        place(Me, btnDelSQL, 480, 185, 150, 25, "删除SQL")
        place(Me, btnMDX, 325, 215, 150, 25, "自定义MDX")
        place(Me, btnDelMDX, 480, 215, 150, 25, "删除MDX")
        place(Me, btnCondition, 325, 260, 150, 25, "度量值大小条件")
        place(Me, btnUserPara, 480, 260, 150, 25, "自定义参数")
        place(Me, btnLink, 325, 290, 150, 25, "链接页面设置")
        place(Me, btnImport, 325, 335, 150, 25, "方案导入")
        place(Me, btnExport, 480, 335, 150, 25, "方案导出")
        place(Me, btnClose, 535, 430, 95, 25, "关闭")
    End Sub

    Private Sub frmProject_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Makes this instance the default frmProject, so the item dialogs that read
        ' frmProject.cboProject see the scheme chosen here.
        My.Forms.m_frmProject = Me
        ' As frmrpt_right: the item dialogs work on reportconnstr.
        reportconnstr = conndw
        ' An empty name selects the first scheme.
        loadprojects("")
    End Sub

    ''' <summary>The scheme id of the chosen name (0 when none).</summary>
    Private Function curproid() As Integer
        ' Queries the database on every call, since a scheme's id is not cached. A missing name
        ' gives 0, which the buttons treat as "no scheme".
        Dim r = rptrows(reportconnstr, "select pro_id from reportproject where pro_name=? and fprojid=?", Trim(cboProject.Text), projid)
        Return If(r.Count = 0, 0, CInt(r(0)(0)))
    End Function

    ''' <summary>Lists the schemes (无方案 when there is none) and shows name's tree, or the first.</summary>
    Friend Sub loadprojects(ByVal name As String)
        ' Items.Clear resets SelectedIndex to -1, so setting it again below always fires
        ' SelectedIndexChanged, which loads the title and the tree.
        cboProject.Items.Clear()
        For Each r In rptrows(reportconnstr, "select pro_name from reportproject where fprojid=? order by pro_id", projid)
            cboProject.Items.Add(Trim(CStr(r(0))))
        Next
        ' A placeholder item with nothing selected, so no tree is loaded.
        If cboProject.Items.Count = 0 Then
            cboProject.Items.Add("无方案")
            cboProject.Text = ""
            tvwItem.Nodes.Clear()
            Exit Sub
        End If
        Dim i = cboProject.Items.IndexOf(name)
        ' A name that is not in the list falls back to the first scheme.
        cboProject.SelectedIndex = If(i < 0, 0, i)
    End Sub

    Private Sub cboProject_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboProject.SelectedIndexChanged
        Dim r = rptrows(reportconnstr, "select rpt_title from reportproject where pro_name=? and fprojid=?", Trim(cboProject.Text), projid)
        txtTitle.Text = If(r.Count = 0, "", Trim(CStr(r(0)(0))))
        loadtree()
    End Sub

    ''' <summary>tvwItem from reportitem: a node's parent is the key up to its last "_", children in
    ''' the order of their last number (KEY1_2 before KEY1_10).</summary>
    Private Sub loadtree()
        tvwItem.Nodes.Clear()
        Dim rows = rptrows(reportconnstr, "select node_key,item_name from reportitem where pro_id=?", curproid())
        ' Spaces are removed from the stored key before any comparison or use as a node name.
        Dim keyof = Function(r As Object()) Replace(CStr(r(0)), " ", "")
        ' Takes the number after the last "_". For example, KEY1_10 gives 10 and KEY1_2 gives 2,
        ' so siblings sort numerically rather than as text.
        Dim order = Function(k As String) CInt(Val(Mid(k, InStrRev(k, "_") + 1)))
        Dim add As Action(Of TreeNodeCollection, String) = Nothing
        add = Sub(nodes As TreeNodeCollection, parent As String)
                  ' A row's parent key is its key up to the last "_". For example, KEY1_1_2 goes
                  ' under KEY1_1. Keys without "_" are left out here, and KEY1 is added below as
                  ' the root.
                  For Each r In rows.Where(Function(x) InStrRev(keyof(x), "_") > 0 AndAlso Strings.Left(keyof(x), InStrRev(keyof(x), "_") - 1) = parent).OrderBy(Function(x) order(keyof(x)))
                      add(nodes.Add(keyof(r), Trim(CStr(r(1)))).Nodes, keyof(r))
                  Next
              End Sub
        ' Only the KEY1 row starts the tree, so an item whose parent key has no row is not shown.
        For Each r In rows.Where(Function(x) keyof(x) = "KEY1")
            add(tvwItem.Nodes.Add("KEY1", Trim(CStr(r(1)))).Nodes, "KEY1")
        Next
        tvwItem.ExpandAll()
    End Sub

    Private Sub tvwItem_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles tvwItem.AfterSelect
        ' Nodes.Add(key, text) stored the key as the node's Name. That Name is kept for frmrpt_SQL
        ' and frmrpt_MDX to save under, and btnSQL reads it too.
        tvwItemNodeMouseClickName = e.Node.Name
        Dim r = rptrows(reportconnstr, "select item_name,rpt_cube,rpt_measures from reportitem where pro_id=? and node_key=?", curproid(), e.Node.Name)
        ' With no matching row, the text boxes keep their previous contents.
        If r.Count = 0 Then Exit Sub
        txtItemName.Text = Trim(CStr(r(0)(0)))
        txtCube.Text = Trim(CStr(r(0)(1)))
        txtMeasures.Text = Trim(CStr(r(0)(2)))
    End Sub

    ''' <summary>The chosen item's key, or "" with a message.</summary>
    Private Function curkey() As String
        If tvwItem.SelectedNode Is Nothing Then
            TipMsg("请选择项目", Tips.提示)
            Return ""
        End If
        Return tvwItem.SelectedNode.Name
    End Function

    Private Sub btnNewProject_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNewProject.Click
        Dim name = Trim(cboProject.Text)
        If name = "" Or name = "无方案" Then
            TipMsg("请输入方案名称", Tips.提示)
            Exit Sub
        End If
        ' Names must be unique within the project, since curproid finds schemes by name.
        If curproid() <> 0 Then
            TipMsg("方案已存在", Tips.禁止)
            Exit Sub
        End If
        rptrows(reportconnstr, "insert into reportproject(pro_name,rpt_title,fprojid) values(?,?,?)", name, Trim(txtTitle.Text), projid)
        ' the scheme's root item, named after the title
        rptrows(reportconnstr, "insert into reportitem(item_name,node_key,pro_id) values(?,'KEY1',?)", If(Trim(txtTitle.Text) = "", name, Trim(txtTitle.Text)), curproid())
        loadprojects(name)
    End Sub

    Private Sub btnDelProject_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDelProject.Click
        Dim id = curproid()
        If id = 0 Then Exit Sub
        If TipMsg("确实要删除方案 " & cboProject.Text & " 吗？", Tips.询问1) <> DialogResult.OK Then Exit Sub
        ' Removes every row keyed by pro_id, with reportproject last.
        For Each t In {"reportitem", "reportsql", "reportmdx", "reportlg", "reportproject"}
            rptrows(reportconnstr, "delete from " & t & " where pro_id=?", id)
        Next
        loadprojects("")
    End Sub

    Private Sub btnAddItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddItem.Click
        Dim parent = curkey()
        If parent = "" Then Exit Sub
        If Trim(txtItemName.Text) = "" Then
            TipMsg("请输入项目名称", Tips.提示)
            Exit Sub
        End If
        ' The new key is the parent's key plus the highest last number among its children, plus
        ' one. For example, children KEY1_1 and KEY1_3 give KEY1_4, and no children gives KEY1_1.
        Dim n As Integer = 0
        For Each c As TreeNode In tvwItem.SelectedNode.Nodes
            n = Math.Max(n, CInt(Val(Mid(c.Name, InStrRev(c.Name, "_") + 1))))
        Next
        Dim key = parent & "_" & (n + 1)
        ' The new item takes the current cube and measures from the text boxes.
        rptrows(reportconnstr, "insert into reportitem(item_name,node_key,pro_id,rpt_cube,rpt_measures) values(?,?,?,?,?)", Trim(txtItemName.Text), key, curproid(), Trim(txtCube.Text), Trim(txtMeasures.Text))
        loadtree()
        ' After the reload, Find searches every level by Name to select the new node again.
        tvwItem.SelectedNode = tvwItem.Nodes.Find(key, True)(0)
    End Sub

    Private Sub btnModiItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnModiItem.Click
        Dim key = curkey()
        If key = "" Then Exit Sub
        ' The key is not changed, so only the node's text is updated instead of reloading the
        ' tree.
        rptrows(reportconnstr, "update reportitem set item_name=?,rpt_cube=?,rpt_measures=? where pro_id=? and node_key=?", Trim(txtItemName.Text), Trim(txtCube.Text), Trim(txtMeasures.Text), curproid(), key)
        tvwItem.SelectedNode.Text = Trim(txtItemName.Text)
    End Sub

    ''' <summary>Deletes the item with its subtree and their SQL, MDX and text rows (the root stays:
    ''' it goes with the scheme).</summary>
    Private Sub btnDelItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDelItem.Click
        Dim key = curkey()
        ' The root KEY1 cannot be deleted here; it is removed only with its scheme.
        If key = "" Or key = "KEY1" Then Exit Sub
        If TipMsg("确实要删除项目 " & tvwItem.SelectedNode.Text & " 吗？", Tips.询问1) <> DialogResult.OK Then Exit Sub
        Dim id = curproid()
        Dim del As Action(Of TreeNode) = Nothing
        del = Sub(n As TreeNode)
                  ' Sends one batch of four deletes per node, with the values bound in order as id
                  ' and key four times. The recursion follows the children shown in the tree.
                  rptrows(reportconnstr, "delete from reportitem where pro_id=? and node_key=? delete from reportsql where pro_id=? and sqlkey=? delete from reportmdx where pro_id=? and mdxkey=? delete from reportlg where pro_id=? and lgkey=?", id, n.Name, id, n.Name, id, n.Name, id, n.Name)
                  For Each c As TreeNode In n.Nodes
                      del(c)
                  Next
              End Sub
        del(tvwItem.SelectedNode)
        loadtree()
    End Sub

    ''' <summary>frmrpt_SQL for the chosen item, showing its saved SQL (or the warehouse connection
    ''' for a new one); it saves reportsql and sets issql.</summary>
    Private Sub btnSQL_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSQL.Click
        If curkey() = "" Then Exit Sub
        ' This key is the same as curkey, because selecting a node fires AfterSelect, which sets
        ' tvwItemNodeMouseClickName.
        Dim r = rptrows(reportconnstr, "select sqltitle,sqlstr,connstr from reportsql where pro_id=? and sqlkey=?", curproid(), tvwItemNodeMouseClickName)
        Using f As New frmrpt_SQL
            If r.Count = 0 Then
                f.txtTitle.Text = tvwItem.SelectedNode.Text
                ' A new SQL item starts with the warehouse connection.
                f.txtConn.Text = conndw
            Else
                f.txtTitle.Text = CStr(r(0)(0))
                f.txtSQL.Text = CStr(r(0)(1))
                f.txtConn.Text = CStr(r(0)(2))
            End If
            f.ShowDialog(Me)
        End Using
    End Sub

    Private Sub btnDelSQL_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDelSQL.Click
        Dim key = curkey()
        If key = "" Then Exit Sub
        ' Deletes the saved SQL and clears the item's issql flag in one batch.
        rptrows(reportconnstr, "delete from reportsql where pro_id=? and sqlkey=? update reportitem set issql=0 where pro_id=? and node_key=?", curproid(), key, curproid(), key)
    End Sub

    ''' <summary>frmrpt_MDX for the chosen item: the OLAP server of its OLAP database (t_olap, else
    ''' the login server), provider MSOLAP.3 and its cube; it saves reportmdx and sets ismdx.</summary>
    Private Sub btnMDX_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnMDX.Click
        Dim key = curkey()
        If key = "" Then Exit Sub
        ' The OLAP server comes from t_olap through the item's folapid. Without one, the login
        ' server is used.
        Dim s = rptrows(reportconnstr, "select o.fserver from reportitem i join t_olap o on o.fid=i.folapid where i.pro_id=? and i.node_key=?", curproid(), key)
        Dim r = rptrows(reportconnstr, "select mdxtitle,mdxtxt from reportmdx where pro_id=? and mdxkey=?", curproid(), key)
        ' The cube passed in is the one in the text box, which may differ from the saved value if
        ' it has not been saved yet.
        Using f As New frmrpt_MDX(If(s.Count = 0, servername, Trim(CStr(s(0)(0)))), "MSOLAP.3", Trim(txtCube.Text))
            f.txtTableTitle.Text = If(r.Count = 0, tvwItem.SelectedNode.Text, CStr(r(0)(0)))
            If r.Count > 0 Then f.txtMDX.Text = CStr(r(0)(1))
            f.ShowDialog(Me)
        End Using
    End Sub

    Private Sub btnDelMDX_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDelMDX.Click
        Dim key = curkey()
        If key = "" Then Exit Sub
        rptrows(reportconnstr, "delete from reportmdx where pro_id=? and mdxkey=? update reportitem set ismdx=0 where pro_id=? and node_key=?", curproid(), key, curproid(), key)
    End Sub

    ''' <summary>frmCondition over the item's measures (left side and measure right side).</summary>
    Private Sub btnCondition_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCondition.Click
        Dim key = curkey()
        If key = "" Then Exit Sub
        Dim r = rptrows(reportconnstr, "select item_id,rpt_measures from reportitem where pro_id=? and node_key=?", curproid(), key)
        If r.Count = 0 Then Exit Sub
        ' rpt_measures is passed as both the left side and the right side.
        Using f As New frmCondition(CInt(r(0)(0)), Trim(CStr(r(0)(1))), Trim(CStr(r(0)(1))))
            f.ShowDialog(Me)
        End Using
    End Sub

    Private Sub btnUserPara_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnUserPara.Click
        Using f As New frmUserPara
            f.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>frmrpt_link; the page it returns ("/folder/page.asp") becomes the item's itemlink.</summary>
    Private Sub btnLink_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLink.Click
        Dim key = curkey()
        If key = "" Then Exit Sub
        Using f As New frmrpt_link
            f.ShowDialog(Me)
            ' Only a value beginning with "/" is saved; any other result leaves itemlink as it
            ' was.
            If f.StrLink.StartsWith("/") Then
                rptrows(reportconnstr, "update reportitem set itemlink=? where pro_id=? and node_key=?", f.StrLink, curproid(), key)
            End If
        End Using
    End Sub

    Private Sub btnImport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnImport.Click
        Using f As New frmrpt_itemimport(Me)
            f.ShowDialog(Me)
            ' If the import set vproname, that scheme is selected; when it is Nothing, the scheme
            ' that was current stays selected.
            loadprojects(If(f.vproname, cboProject.Text))
        End Using
    End Sub

    Private Sub btnExport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExport.Click
        ' Export needs a scheme that exists in the database.
        If curproid() = 0 Then Exit Sub
        Using f As New frmrpt_itemexport
            f.ShowDialog(Me)
        End Using
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        Close()
    End Sub
End Class
