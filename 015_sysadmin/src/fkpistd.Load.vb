' Maintains standard indicators against a data warehouse chosen by account. On load, all editing
' controls are disabled and the first tree gets a single root node. Edits to the server or
' password text set a changed flag, so the account drop-down reloads the account list from the
' multidatabase table only when needed. Choosing an account builds a connection string for that
' account's database, rebuilds the dimension tree recursively and the indicator tree, and enables
' add, modify and delete. The methods share the connection strings conndest and connsource, the
' counters total2 and total3, and parallel arrays filled from slot 1.
Partial Public Class fkpistd
    Inherits System.Windows.Forms.Form

    Public WithEvents Command3 As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents rptsqlframe As System.Windows.Forms.GroupBox
    Public WithEvents Label28 As System.Windows.Forms.Label
    Public WithEvents rptsqltestcmd As System.Windows.Forms.Button
    Public WithEvents rptsqlsqlstrtxt As System.Windows.Forms.TextBox
    Public WithEvents rptsqlsavecmd As System.Windows.Forms.Button
    Public WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents cmdsqlconn As System.Windows.Forms.Button
    Public WithEvents Txtsqlconn As System.Windows.Forms.TextBox
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents rptsqlsqlstrlabel As System.Windows.Forms.Label
    Public WithEvents Labsqlconn As System.Windows.Forms.Label
    Public WithEvents rptmdxframe As System.Windows.Forms.GroupBox
    Public WithEvents mdxtxtprovider As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Set from the asserver column of the first account row by loaddatabase, then from the
    ''' selected account's row by the selection handler.
    ''' </summary>
    Public WithEvents mdxtxtserver As System.Windows.Forms.TextBox
    Public WithEvents mdxtxtolap As System.Windows.Forms.TextBox
    Public WithEvents Command6 As System.Windows.Forms.Button
    Public WithEvents Command5 As System.Windows.Forms.Button
    Public WithEvents rptmdxtxt As System.Windows.Forms.TextBox
    Public WithEvents mdxlabel1 As System.Windows.Forms.Label
    Public WithEvents mdxlabel2 As System.Windows.Forms.Label
    Public WithEvents mdxlabel3 As System.Windows.Forms.Label
    Public WithEvents mdxlabelserver As System.Windows.Forms.Label
    Public WithEvents mdxlabelprovider As System.Windows.Forms.Label
    Public WithEvents mdxlabelolap As System.Windows.Forms.Label
    Public WithEvents Label29 As System.Windows.Forms.Label
    Public WithEvents Button2 As System.Windows.Forms.Button

    ''' <summary>
    ''' Assigning the stored server and password to the text boxes raises their TextChanged handlers
    ''' when the text differs, so changed becomes True and the first drop-down triggers a load.
    ''' </summary>
    Private Sub fkpistd_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        destserver.Text = destservername
        duserpass.Text = destuserpass

        ' Every editing control starts disabled and stays that way until an account is chosen;
        ' only Frame2 is left enabled.
        add_Renamed.Enabled = False
        modi.Enabled = False
        del.Enabled = False
        c_cancel.Enabled = False
        c_ok.Enabled = False

        TreeView1.Enabled = False
        TreeView2.Enabled = False
        TreeView3.Enabled = False

        TindStdValue1.Enabled = False
        TindStdValue2.Enabled = False
        TindStdValue3.Enabled = False
        TindStdValue4.Enabled = False
        TindStdValue5.Enabled = False

        tname.Enabled = False
        tnumber.Enabled = False
        Tdrillasp.Enabled = False
        Option1(0).Enabled = False
        Option1(1).Enabled = False
        Cpercent.Enabled = False
        Csindexformular.Enabled = False
        plus.Enabled = False
        reduce.Enabled = False
        time.Enabled = False
        div.Enabled = False
        fcheck.Enabled = False
        kh1.Enabled = False
        kh2.Enabled = False
        Tpower.Enabled = False
        tformular.Enabled = False
        tdescription.Enabled = False

        Frame2.Enabled = True

        TreeView1.Nodes.Clear()
        ' Tree keys follow the pattern id plus " ID", so the root uses "0 ID".
        TreeView1.Nodes.Add("0 ID", "根目录")

    End Sub
    Private Sub destserver_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles destserver.TextChanged
        ' Flags the connection settings as stale so the next drop-down reloads the account list.
        changed = True

    End Sub
    Private Sub duserpass_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles duserpass.TextChanged
        changed = True
    End Sub
    Private Sub C_acctname_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles C_acctname.DropDown
        ' The list is rebuilt only when flagged. loaddatabase catches its own exceptions, so the
        ' flag is cleared even after a failed load.
        If changed = True Then
            Dim ret As String = loaddatabase()
            changed = False
        End If
    End Sub
    ''' <summary>
    ''' Clears the account combo and rebuilds conndest from the text boxes, always using defaultdw
    ''' as the catalog. It then reads every multidatabase row into the combo and into
    ''' v_Tdestdataname, v_Tolapname and v_asserver. Row n goes in slot n of each array, which
    ''' matches combo index n-1.
    ''' </summary>
    Public Function loaddatabase() As String

        Dim i As Integer, num As Integer
        Dim sqlstr As String

        Dim connold As New ADODB.Connection
        Dim valuetmp1 As ADODB.Recordset
        Try
            num = C_acctname.Items.Count
            ' Removes items from the last index down. For example, with num=3 it removes indices
            ' 2, 1 and 0, so no removal shifts an item that has yet to be removed.
            For i = 1 To num
                C_acctname.Items.Remove(C_acctname.Items.Item(num - i))
            Next i
            C_acctname.Text = ""

            destservername = destserver.Text
            destusername = dusername.Text
            destuserpass = duserpass.Text
            ' The credentials and server saved here are reused by the selection handler to build
            ' connsource.
            conndest = "Provider=SQLOLEDB.1;Password=" & destuserpass & ";Persist Security Info=False;User ID=" & destusername & ";Initial Catalog=" & defaultdw & ";Data Source=" & destservername

            connold.Open(conndest)
            sqlstr = "select acctname,databasename,sourceservername,sourceuserpass,dwname,period,olapname,asserver from multidatabase"
            valuetmp1 = connold.Execute(sqlstr)
            If valuetmp1.EOF = False Then
                valuetmp1.MoveFirst()
                ' The first row fills the text boxes before the user picks anything, but no
                ' selection event fires and connsource is not built yet.
                C_acctname.Text = Trim$(valuetmp1.Fields(0).Value.ToString)
                Tdestdataname.Text = Trim$(valuetmp1.Fields(4).Value.ToString)
                mdxtxtserver.Text = Trim$(valuetmp1.Fields("asserver").Value.ToString)
                mdxtxtolap.Text = Trim$(valuetmp1.Fields("olapname").Value.ToString)
                ' Slots start at 1 so that combo index k reads slot k+1. For example, the third
                ' row goes to slot 3 and sits at combo index 2.
                i = 1
                Do While valuetmp1.EOF = False
                    C_acctname.Items.Add(Trim$(valuetmp1.Fields(0).Value.ToString))
                    v_Tdestdataname(i) = Trim$(valuetmp1.Fields(4).Value.ToString)
                    v_Tolapname(i) = Trim$(valuetmp1.Fields("olapname").Value.ToString)
                    v_asserver(i) = Trim$(valuetmp1.Fields("asserver").Value.ToString)
                    valuetmp1.MoveNext()
                    i = i + 1
                Loop
            End If

        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        Finally
            ' The recordset is closed only if Execute returned one. The connection is closed only
            ' if Open succeeded.
            If valuetmp1 IsNot Nothing AndAlso valuetmp1.State <> ADODB.ObjectStateEnum.adStateClosed Then valuetmp1.Close()
            If connold.State <> ADODB.ObjectStateEnum.adStateClosed Then connold.Close()
            valuetmp1 = Nothing
            connold = Nothing
        End Try

    End Function
    Private Sub C_acctname_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_acctname.SelectedIndexChanged
        Try
            ' SelectedIndex+1 converts the zero-based combo index to the array slot that
            ' loaddatabase filled for that row.
            Tdestdataname.Text = v_Tdestdataname(C_acctname.SelectedIndex + 1)
            mdxtxtserver.Text = v_asserver(C_acctname.SelectedIndex + 1)
            mdxtxtolap.Text = v_Tolapname(C_acctname.SelectedIndex + 1)
            destdataname = Tdestdataname.Text
            ' connsource must be set before dimtablerefresh and accountrefresh run, because both
            ' open it. It reuses the login from loaddatabase and switches the catalog to the
            ' chosen account's database.
            connsource = "Provider=SQLOLEDB.1;Password=" & destuserpass & ";Persist Security Info=False;User ID=" & destusername & ";Initial Catalog=" & destdataname & ";Data Source=" & destservername

            TreeView3.Nodes.Clear()
            TreeView3.Nodes.Add("0 ID", "多维数据集_维度")

            ' With an account chosen, add, modify and delete become available, and of the trees
            ' only TreeView2 accepts input.
            add_Renamed.Enabled = True
            modi.Enabled = True
            del.Enabled = True
            c_cancel.Enabled = False
            c_ok.Enabled = False
            TreeView1.Enabled = False
            TreeView2.Enabled = True
            TreeView3.Enabled = False

            TindStdValue1.Enabled = False
            TindStdValue2.Enabled = False
            TindStdValue3.Enabled = False
            TindStdValue4.Enabled = False
            TindStdValue5.Enabled = False

            tname.Enabled = False
            tnumber.Enabled = False
            Tdrillasp.Enabled = False
            Option1(0).Enabled = False
            Option1(1).Enabled = False
            Cpercent.Enabled = False
            Csindexformular.Enabled = False
            plus.Enabled = False
            reduce.Enabled = False
            time.Enabled = False
            div.Enabled = False
            fcheck.Enabled = False
            kh1.Enabled = False
            kh2.Enabled = False
            Tpower.Enabled = False

            Frame2.Enabled = True

            ' total3 must be reset before the recursive fill, because dimtablerefresh increments
            ' it across every level.
            total3 = 0
            dimtablerefresh("0", TreeView3.Nodes(0))
            accountrefresh()
            ' Selects the root that accountrefresh has just recreated.
            TreeView2.SelectedNode = TreeView2.Nodes(0)
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds TreeView2 from t_kpistd ordered by fname, with one child under the root per row.
    ''' The fid value and node key of each row are recorded in v_menuid1 and v_name1 at slots 1, 2,
    ''' 3 and so on. Its own connection is opened and closed here.
    ''' </summary>
    Sub accountrefresh()
        Dim rst As New ADODB.Connection
        Dim valuetmp1 As ADODB.Recordset
        Dim nodex As System.Windows.Forms.TreeNode
        Try
            Dim sqlstr As String
            rst.Open(connsource)

            sqlstr = "select * from t_kpistd order by fname"
            valuetmp1 = rst.Execute(sqlstr)
            TreeView2.Nodes.Clear()
            TreeView2.Nodes.Add("0 ID", "标准指标")
            ' An empty table leaves only the root node. Exit Sub still runs the Finally block,
            ' which closes the recordset and connection.
            If valuetmp1.EOF = True Then
                Exit Sub
            End If

            valuetmp1.MoveFirst()
            ' Restarting at 0 means the first row is written to slot 1.
            total2 = 0
            Do While valuetmp1.EOF = False
                ' CLng normalises the id in the key. For example, an fid of "007" produces the key
                ' "7 ID".
                nodex = TreeView2.Nodes(0).Nodes.Add(CStr(CLng(valuetmp1.Fields("fid").Value.ToString)) & " ID", valuetmp1.Fields("fname").Value.ToString)
                total2 = total2 + 1
                ' When the counter passes the first-dimension bound, both arrays are grown
                ' together so they keep matching slots.
                If total2 > v_menuid1.GetUpperBound(0) Then
                    v_menuid1 = growRows(v_menuid1)
                    v_name1 = growRows(v_name1)
                End If
                ' Column 0 holds the database value and column 1 holds the tree key, so a selected
                ' node can be matched back to its row.
                v_menuid1(total2, 0) = valuetmp1.Fields("fid").Value.ToString
                v_name1(total2, 0) = valuetmp1.Fields("fname").Value.ToString
                v_menuid1(total2, 1) = nodex.Name
                v_name1(total2, 1) = nodex.Name
                valuetmp1.MoveNext()
            Loop
            valuetmp1.Close()
            rst.Close()

        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        Finally
            If valuetmp1 IsNot Nothing AndAlso valuetmp1.State <> ADODB.ObjectStateEnum.adStateClosed Then valuetmp1.Close()
            If rst.State <> ADODB.ObjectStateEnum.adStateClosed Then rst.Close()
            valuetmp1 = Nothing
            rst = Nothing
        End Try

    End Sub
    ''' <summary>
    ''' Fills node depth-first with t_dimtable rows whose fparentid equals nodekey, recursing on
    ''' each child's fid. For example, a call with "0" adds the top rows; a child with fid 5 then
    ''' triggers a query for fparentid=5. Each level opens its own connection, which stays open
    ''' while deeper levels run.
    ''' </summary>
    Sub dimtablerefresh(ByVal nodekey As String, ByVal node As System.Windows.Forms.TreeNode)
        Dim rst As New ADODB.Connection
        Dim valuetmp1 As ADODB.Recordset
        Dim nodex As System.Windows.Forms.TreeNode

        Try
            Dim sqlstr As String
            rst.Open(connsource)

            ' nodekey is a plain id, not a tree key like "0 ID". A non-numeric value makes CLng
            ' throw, and the Catch block reports it.
            sqlstr = "select * from t_dimtable where fparentid=" & CLng(nodekey)
            valuetmp1 = rst.Execute(sqlstr)

            ' A node with no children ends the recursion here. Finally still closes the
            ' connection.
            If valuetmp1.EOF = True Then
                Exit Sub
            End If

            valuetmp1.MoveFirst()

            Do While valuetmp1.EOF = False
                nodex = node.Nodes.Add(CStr(CLng(valuetmp1.Fields("fid").Value.ToString)) & " ID", valuetmp1.Fields("FDescription").Value.ToString)
                ' total3 keeps counting across all recursion levels, so slots are numbered in
                ' visit order across the whole tree.
                total3 = total3 + 1
                v_ftablename(total3, 0) = valuetmp1.Fields("ftablename").Value.ToString
                v_fdescription(total3, 0) = valuetmp1.Fields("FDescription").Value.ToString
                v_fitemid_desc(total3, 0) = valuetmp1.Fields("fitemid_desc").Value.ToString
                v_fnumber_desc(total3, 0) = valuetmp1.Fields("fnumber_desc").Value.ToString
                v_fname_desc(total3, 0) = valuetmp1.Fields("fname_desc").Value.ToString

                v_ftablename(total3, 1) = nodex.Name
                v_fdescription(total3, 1) = nodex.Name
                v_fitemid_desc(total3, 1) = nodex.Name
                v_fnumber_desc(total3, 1) = nodex.Name
                v_fname_desc(total3, 1) = nodex.Name
                ' Recursing before MoveNext fills each child's whole subtree before its next
                ' sibling is added.
                dimtablerefresh(valuetmp1.Fields("fid").Value.ToString, nodex)
                valuetmp1.MoveNext()
            Loop
            valuetmp1.Close()
            rst.Close()

        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        Finally
            If valuetmp1 IsNot Nothing AndAlso valuetmp1.State <> ADODB.ObjectStateEnum.adStateClosed Then valuetmp1.Close()
            If rst.State <> ADODB.ObjectStateEnum.adStateClosed Then rst.Close()
            valuetmp1 = Nothing
            rst = Nothing
        End Try
    End Sub

End Class
