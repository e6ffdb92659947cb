' Lets an operator grant and revoke a user's access to report projects in the reportproject table,
' limited to the current projid. Users from t_user fill a tree, and clicking one puts its name in
' txtSelUser and splits the projects into listRight (granted) and listAll (not granted). The split
' comes from the rpt_right column, a semicolon-delimited list of user names such as ";alice;bob;".
' The add, remove and save buttons move list items and rewrite rpt_right through ExecuteSql, and
' reportconnstr must be set from conndw, as Load and the account selector do, before any query
' runs.
Imports ADODB
Imports System.Data.OleDb
Imports System.DirectoryServices

Public Class frmrpt_right
    ''' <summary>
    ''' Form-level loop counter shared by the add and save loops.
    ''' </summary>
    Dim i As Integer
    Dim v_username(1000) As String
    Dim changed As Boolean
    Dim curvw2 As TreeNode
    Dim v_Tdestdataname(1000) As String

    ''' <summary>
    ''' Binds each value, in order, to the next positional ? placeholder as a Unicode string
    ''' parameter of up to 4000 characters, so callers must pass values in placeholder order (for
    ''' the updates, rpt_right first, then pro_name); callers running an UPDATE ignore the returned
    ''' recordset.
    ''' </summary>
    Private Function ExecuteSql(ByVal connection As Connection, ByVal strSQL As String, ByVal ParamArray values() As String) As Recordset
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = connection
        cmd.CommandText = strSQL
        For Each value As String In values
            cmd.Parameters.Append(cmd.CreateParameter("", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 4000, value))
        Next
        Return cmd.Execute()
    End Function

    ''' <summary>
    ''' Rebuilds the tree as one root with a child per t_user row sorted by username; the child key
    ''' is userid plus " ID" and the text is the trimmed username, which is the token later stored
    ''' in rpt_right.
    ''' </summary>
    Private Sub accountrefresh()
        Dim rs As ADODB.Recordset
        Dim NewNode As TreeNode
        Dim parentNode As TreeNode
        Dim strSQL As String
        Dim connection As Connection
        connection = New ADODB.Connection
        connection.Open(reportconnstr)

        strSQL = "select * from t_user order by username"
        rs = connection.Execute(strSQL)

        TreeView1.Nodes.Clear()
        ' The click handler recognises this root by its text and ignores clicks on it.
        parentNode = TreeView1.Nodes.Add("0 ID", "用户清单")
        If rs.EOF Then
            rs.Close()
            connection.Close()
        Else
            rs.MoveFirst()
            Do Until rs.EOF
                NewNode = parentNode.Nodes.Add(CLng(rs.Fields("userid").Value) & " ID", Trim(rs.Fields("username").Value.ToString))
                rs.MoveNext()
            Loop
            rs.Close()
            connection.Close()
        End If
        TreeView1.ExpandAll()

    End Sub

    ''' <summary>
    ''' Fills listAll with every project name under the current projid; listRight is left untouched.
    ''' </summary>
    Private Sub refreshlist_all()
        Dim connection As New Connection
        Dim rs As Recordset
        Dim strSQL As String

        connection.Open(reportconnstr)

        strSQL = "select pro_name,rpt_title,pro_id from reportproject where fprojid=" & projid
        rs = connection.Execute(strSQL)

        listAll.Items.Clear()

        If Not rs.EOF Then
            rs.MoveFirst()
            Do Until rs.EOF
                listAll.Items.Add(Trim(rs.Fields("pro_name").Value.ToString))
                rs.MoveNext()
            Loop
        End If

        rs.Close()
        connection.Close()
    End Sub

    Private Sub frmrpt_right_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        txtSelUser.Text = ""
        reportconnstr = conndw

        '将所有数据构造成类似windows 窗口的折叠格式
        Call accountrefresh()
        ' Selecting the root leaves txtSelUser empty, so the rights buttons refuse to act until a
        ' user node is clicked.
        TreeView1.SelectedNode = TreeView1.Nodes(0)
        curvw2 = TreeView1.Nodes(0)

        Call refreshlist_all()
    End Sub

    Private Sub btnAddRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddRight.Click
        If txtSelUser.Text = "" Then
            TipMsg("请选择一个用户！", Tips.禁止)
            Exit Sub
        End If
        Dim index As Integer
        Dim total As Integer
        index = listAll.SelectedIndex
        ' total is the last index before removal, which equals the item count after removal.
        total = listAll.Items.Count - 1
        If index = -1 Then
            TipMsg("未选择一项", Tips.提示)
        Else
            listRight.Items.Add(listAll.Items(index))
            listAll.Items.Remove(listAll.Items(index))
            ' Keeps a selection for repeated clicks: with 5 items, removing index 2 selects index
            ' 2 (the old fourth item), while removing index 4 finds 4 not below total 4 and wraps
            ' to 0; if the list is now empty nothing is selected.
            If total > 0 Then
                If index < total Then
                    listAll.SelectedIndex = index
                Else
                    index = 0
                    listAll.SelectedIndex = index
                End If
            End If

            Dim sqlprojrole As String
            Dim rs2 As New Recordset
            Dim connection As New Connection
            Dim strSQL As String
            Dim proright1 As String

            connection.Open(reportconnstr)

            If listRight.Items.Count = 0 Then
                Exit Sub
            End If

            ' Every project in listRight is re-checked, not just the one just moved; projects
            ' whose rpt_right already holds the user are left unchanged.
            For i = 0 To listRight.Items.Count - 1
                proright1 = ""
                sqlprojrole = "select rpt_right from reportproject where pro_name=? and fprojid=" & projid
                If rs2.State = ObjectStateEnum.adStateOpen Then rs2.Close()
                rs2 = ExecuteSql(connection, sqlprojrole, listRight.Items(i).ToString)
                proright1 = Trim(rs2.Fields("rpt_right").Value.ToString)

                ' An empty list starts as the user wrapped in separators, e.g. ";bob;".
                If IsDBNull(proright1) = True Or proright1 = "" Then
                    proright1 = ";" & txtSelUser.Text & ";"
                    strSQL = "update reportproject set rpt_right=? where pro_name=? and fprojid=" & projid
                    ExecuteSql(connection, strSQL, proright1, listRight.Items(i).ToString)
                Else
                    ' Appending only the name and a trailing semicolon relies on the stored list
                    ' already ending in ";", e.g. ";alice;" becomes ";alice;bob;".
                    If InStr(proright1, ";" & txtSelUser.Text & ";") = 0 Then
                        proright1 = proright1 & txtSelUser.Text & ";"
                        strSQL = "update reportproject set rpt_right=? where pro_name=? and fprojid=" & projid
                        ExecuteSql(connection, strSQL, proright1, listRight.Items(i).ToString)
                    End If
                End If
            Next

            rs2.Close()
            connection.Close()

            Exit Sub
        End If
    End Sub

    Private Sub btnDelRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelRight.Click
        Dim connection As New Connection
        Dim rs As Recordset
        Dim strSQL As String
        Dim proright As String

        If txtSelUser.Text = "" Then
            TipMsg("请选择一个用户", Tips.提示)
            Exit Sub
        End If

        If listRight.SelectedIndex = -1 Then
            TipMsg("未选择一项", Tips.提示)
            Exit Sub
        End If

        connection.Open(reportconnstr)

        ' The item is copied back before the update, and removed from listRight only afterwards,
        ' because SelectedIndex is still needed to read the project name for the query and the
        ' update.
        listAll.Items.Add(listRight.Items(listRight.SelectedIndex))

        strSQL = "select rpt_right from reportproject where pro_name=? and fprojid=" & projid
        rs = ExecuteSql(connection, strSQL, listRight.Items(listRight.SelectedIndex).ToString)

        proright = Trim(rs.Fields("rpt_right").Value.ToString)

        ' Replacing ";bob;" with ";" removes one user and keeps the separators, e.g.
        ' ";alice;bob;carol;" becomes ";alice;carol;"; removing the only user leaves ";", which
        ' the add logic then extends to ";bob;".
        proright = Replace(proright, ";" & txtSelUser.Text & ";", ";")
        proright = Replace(proright, ";;", ";")

        strSQL = "update reportproject set rpt_right=? where pro_name=? and fprojid=" & projid
        ExecuteSql(connection, strSQL, proright, listRight.Items(listRight.SelectedIndex).ToString)

        listRight.Items.Remove(listRight.Items(listRight.SelectedIndex))

        rs.Close()
        connection.Close()

    End Sub

    ''' <summary>
    ''' Writes the same grant as the add button for every project in listRight, then reports
    ''' success.
    ''' </summary>
    Private Sub btnSave_Click() Handles btnSave.Click
        Dim sqlprojrole As String
        Dim connection As Connection
        Dim rs As Recordset
        rs = New ADODB.Recordset
        connection = New ADODB.Connection
        Dim strSQL As String
        Dim proright1 As String

        If txtSelUser.Text = "" Then
            TipMsg("请选择一个用户！", Tips.禁止)
            Exit Sub
        End If

        If listRight.Items.Count = 0 Then
            Exit Sub
        End If

        connection.Open(reportconnstr)

        For i = 0 To listRight.Items.Count - 1
            proright1 = ""
            ' Matches on pro_name alone, so every reportproject row with that name is read and
            ' updated whatever its fprojid.
            sqlprojrole = "select rpt_right from reportproject where pro_name=?"
            If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
            rs = ExecuteSql(connection, sqlprojrole, listRight.Items(i).ToString)
            proright1 = Trim(rs.Fields("rpt_right").Value.ToString)

            If IsDBNull(proright1) = True Or proright1 = "" Then
                proright1 = ";" & txtSelUser.Text & ";"
                strSQL = "update reportproject set rpt_right=? where pro_name=?"
                ExecuteSql(connection, strSQL, proright1, listRight.Items(i).ToString)
            Else
                If InStr(proright1, ";" & txtSelUser.Text & ";") = 0 Then
                    proright1 = proright1 & txtSelUser.Text & ";"
                    strSQL = "update reportproject set rpt_right=? where pro_name=?"
                    ExecuteSql(connection, strSQL, proright1, listRight.Items(i).ToString)
                End If
            End If
        Next

        rs.Close()
        connection.Close()

        TipMsg("保存成功", Tips.提示)
        Exit Sub

    End Sub

    ''' <summary>
    ''' Despite its name, runs on a node mouse click; it reloads both lists from the database for
    ''' the clicked user and discards any unsaved moves between them.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        Dim strSQL As String
        Dim rs As Recordset
        Dim connection As Connection
        Dim proright1 As String

        If e.Node.Text = "用户清单" Then
            Exit Sub
        Else
            txtSelUser.Text = e.Node.Text
            connection = New ADODB.Connection
            connection.Open(reportconnstr)

            strSQL = "select pro_name,rpt_right from reportproject where fprojid=" & projid
            rs = connection.Execute(strSQL)

            listAll.Items.Clear()
            listRight.Items.Clear()
            If Not rs.EOF Then
                rs.MoveFirst()
                Do Until rs.EOF
                    proright1 = Trim(rs.Fields("rpt_right").Value.ToString)
                    ' Searching with both delimiters keeps partial names from matching: "al" is
                    ' not found in ";alice;bob;", while "bob" is.
                    If InStr(proright1, ";" & e.Node.Text & ";") <> 0 Then
                        listRight.Items.Add(Trim(rs.Fields("pro_name").Value.ToString))
                    Else
                        listAll.Items.Add(Trim(rs.Fields("pro_name").Value.ToString))
                    End If
                    rs.MoveNext()
                Loop
            End If

            rs.Close()
            connection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Changing the account selection resets the connection string and rebuilds the tree and
    ''' project list exactly as Load does.
    ''' </summary>
    Private Sub C_acctname_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_acctname.SelectedIndexChanged
        reportconnstr = conndw

        accountrefresh()
        TreeView1.SelectedNode = TreeView1.Nodes(0)
        curvw2 = TreeView1.Nodes(0)

        Call refreshlist_all()
    End Sub

    Private Sub ToolStripMenuItem关闭_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem关闭.Click
        Me.Close()
    End Sub

End Class
