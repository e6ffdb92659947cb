''' <summary>
''' Windows form for entering and reviewing budget amounts by dimension and subject, stored in the
''' budget table of the chosen account database. Choosing an account in C_acctname, whose list
''' loaddatabase reads from multidatabase, sets connsource. It then fills TreeView2 with dimensions
''' and TreeView1 with subjects, recording each node's database ids in the parallel v_ arrays
''' counted by total2 and total1. Checked nodes drive the grid: Command3 queries existing rows
''' filtered by the checked ids and an optional date, while Command2 builds one zero-amount row per
''' checked dimension and subject pair. Amounts are typed through the floating Text6 box, and c_ok
''' or del rewrite budget rows and rebuild the plbalance rows tagged '123' in one batch. Command1
''' refreshes the budget cube through a COM component or a package run by dl3, depending on erpbrand
''' and sqlversion.
''' </summary>
Public Class fbudget_data
    ''' <summary>
    ''' Accumulator shared with getcheckedvalue: callers clear it, let the recursion append quoted
    ''' ids, then copy it out before the next walk.
    ''' </summary>
    Dim idstring As String
    Dim v_username(1000) As String
    ''' <summary>
    ''' Filled from index 1 by loaddatabase, so combo item k maps to slot k+1 here and in v_olapname
    ''' and v_asserver; slot 0 stays empty.
    ''' </summary>
    Dim v_Tdestdataname(1000) As String
    Dim v_olapname(1000) As String
    Dim v_asserver(1000) As String
    Dim v_parent1(1000) As String
    Dim v_number1(1000) As String
    Dim v_name1(1000) As String
    ''' <summary>
    ''' Set when the server or password text changes; C_acctname_DropDown reloads the account list
    ''' only while it is True.
    ''' </summary>
    Dim changed As Boolean
    Dim keytxt As String
    Dim maxmenuid As String
    ''' <summary>
    ''' Holds "1" after Command3 loads existing rows and "0" after Command2 builds new ones.
    ''' </summary>
    Dim addflag As String
    ''' <summary>
    ''' Last node touched in TreeView1 (curtvw) and TreeView2 (curtvw1), written by nodeselect,
    ''' nodeselect1 and nodeselect11.
    ''' </summary>
    Dim curtvw As System.Windows.Forms.TreeNode
    Dim curtvw1 As System.Windows.Forms.TreeNode
    ''' <summary>
    ''' Subject table chosen by menurefresh0 and spliced into the subject queries and into decode.
    ''' dimensionrefresh also sets it to t_budgetdimension, but the account switch runs menurefresh0
    ''' afterwards, which overwrites it.
    ''' </summary>
    Dim accttable As String
    Dim accttable1 As String
    ''' <summary>
    ''' "1", "2" or "3", matching the three subject tables; saved to budget.facctcls and used to
    ''' choose the folditemid filter.
    ''' </summary>
    Dim acctclsid As String
    ''' <summary>
    ''' "budget" or "actual", the only values assigned in this class; it is concatenated into SQL
    ''' without quote doubling.
    ''' </summary>
    Dim categoryid As String
    ''' <summary>
    ''' Count of filled rows in v_menuid1. It is incremented before each write, so the first
    ''' dimension is at index 1.
    ''' </summary>
    Dim total2 As Integer
    ''' <summary>
    ''' Dimension lookup: column 0 holds the faccountid and column 1 the TreeView2 node Name.
    ''' getArrValue receives this array with a node Name and total2. More than 1000 dimensions
    ''' exceed the bound and end dimensionrefresh in its Catch.
    ''' </summary>
    Dim v_menuid1(1000, 2) As String
    Dim total1 As Integer
    ''' <summary>
    ''' Subject arrays are filled in step by menurefresh at the same index total1. Column 0 holds
    ''' one field of the record and column 1 the TreeView1 node Name, so each array can be searched
    ''' by node Name.
    ''' </summary>
    Dim v_level(1000, 2) As String
    Dim v_number(1000, 2) As String
    Dim v_parent(1000, 2) As String
    ''' <summary>
    ''' For t_Accountbudget2, column 0 holds fgroupid rather than faccountid. This value is written
    ''' to budget.faccountid and used as the subject filter in Command3.
    ''' </summary>
    Dim v_menuid(1000, 2) As String
    ''' <summary>
    ''' Always the record's own faccountid; it becomes budget.faccountid1, which separates rows that
    ''' share a group id.
    ''' </summary>
    Dim v_faccountid1(1000, 2) As String
    Dim v_type(1000, 2) As String
    Dim v_formula(1000, 2) As String
    Dim v_rollup(1000, 2) As String
    Dim v_isclass(1000, 2) As String
    Dim inodeCommand3Flag1 As Integer
    Dim inodeCommand3Flag2 As Integer
    ''' <summary>
    ''' Resets the grid to only its header row with eight columns. Columns 3, 5 and 7 get a width of
    ''' 1 twip, so the dimension id, subject id and second subject id travel with each row without
    ''' showing. Column 0 carries the "X" mark and column 6 the editable amount.
    ''' </summary>
    Private Sub title()
        With MSHFlexGrid1
            .Visible = True
            .Cols = 8
            .Rows = 1
            .CellAlignment = 1
            .ColWidth(0) = 450
            .ColWidth(1) = 1000
            .ColWidth(2) = 1700
            .ColWidth(3) = 1
            .ColWidth(4) = 1700
            .ColWidth(5) = 1
            .ColWidth(6) = 1000
            .ColWidth(7) = 1
            .TextMatrix(0, 0) = "选择"
            .TextMatrix(0, 1) = "日期"
            .TextMatrix(0, 2) = "维度名称"
            .TextMatrix(0, 3) = "维度ID"
            .TextMatrix(0, 4) = "科目名称"
            .TextMatrix(0, 5) = "科目ID"
            .TextMatrix(0, 6) = "预算金额"
            .TextMatrix(0, 7) = "科目ID1"
        End With
    End Sub

    ''' <summary>
    ''' Prefills the connection boxes from the shared globals and starts in budget mode with subject
    ''' class 1 and saving disabled. The grid header is drawn and the amount editor stays hidden
    ''' until a column-6 cell is entered.
    ''' </summary>
    Private Sub fbudget_data_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' If this assignment changes the box's text, TextChanged sets changed, so the first
        ' drop-down of C_acctname loads the account list.
        destserver.Text = destservername
        duserpass.Text = destuserpass
        categoryid = "budget"
        c_ok.Enabled = False
        _Option2_0.Checked = True
        Call title()
        Text6.Visible = False
    End Sub

    Private Sub destserver_TextChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles destserver.TextChanged
        changed = True
    End Sub

    Private Sub duserpass_TextChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles duserpass.TextChanged
        changed = True
    End Sub

    ''' <summary>
    ''' Depth-first load of the dimension tree. Each child of nodekey in t_budgetdimension, in
    ''' fnumber order, becomes a node and is recorded in v_menuid1 before its own children load.
    ''' Each recursion level opens its own connection, so a tree d levels deep holds d connections
    ''' open at the deepest point. Callers reset total2 first.
    ''' </summary>
    Sub dimensionrefresh(ByVal nodekey As String, ByVal node As System.Windows.Forms.TreeNode)
        Dim subnode As System.Windows.Forms.TreeNode
        Dim n1key As String
        Dim cnn1 As New ADODB.Connection
        Dim rst1 As ADODB.Recordset
        Dim mysql1 As String
        Try
            cnn1.Open(connsource)
            accttable = "t_budgetdimension"
            ' Top-level dimensions are those whose fparentid is "0", the key passed for the root.
            mysql1 = "select * from t_budgetdimension where fparentid='" & Replace(nodekey, "'", "''") & "' order by fnumber"
            rst1 = cnn1.Execute(mysql1)
            ' A node without children ends here; Finally still closes the connection.
            If rst1.EOF = True Then Exit Sub
            rst1.MoveFirst()
            Do While rst1.EOF <> True
                ' Nodes.Add takes key then text, so the node Name is the id plus " ID", the same
                ' form as the root's "0 ID".
                subnode = node.Nodes.Add(rst1.Fields("faccountid").Value.ToString & " ID", rst1.Fields("fname").Value.ToString)
                total2 = total2 + 1
                v_menuid1(total2, 0) = rst1.Fields("faccountid").Value.ToString
                v_menuid1(total2, 1) = subnode.Name
                ' Recursing before MoveNext keeps this record set open while the subtree loads.
                dimensionrefresh(rst1.Fields("faccountid").Value.ToString, subnode) '调用本过程
                rst1.MoveNext()
            Loop
            rst1.Close()
            cnn1.Close()
        Catch ex As Exception
            ' Errors are only shown; the tree keeps the nodes added before the failure.
            TipMsg(ex.Message.ToString, Tips.提示)
            Exit Sub
        Finally
            If cnn1.State <> ADODB.ObjectStateEnum.adStateClosed Then cnn1.Close()
            cnn1 = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds TreeView1 from scratch for the selected subject class. The three options map to
    ''' acctclsid 1/2/3 and to tables t_Accountbudget, t_Accountbudget1 and t_Accountbudget2. total1
    ''' is zeroed and the recursive load starts at parent id "0".
    ''' </summary>
    Sub menurefresh0()
        TreeView1.Nodes.Clear()
        TreeView1.Nodes.Add("0 ID", "预算科目结构")
        If _Option2_0.Checked = True Then
            acctclsid = "1"
            accttable = "t_Accountbudget"
        Else
            If _Option2_1.Checked = True Then
                acctclsid = "2"
                accttable = "t_Accountbudget1"
            Else
                acctclsid = "3"
                accttable = "t_Accountbudget2"
            End If
        End If
        total1 = 0
        Call menurefresh("0", TreeView1.Nodes(0))
    End Sub

    ''' <summary>
    ''' Same depth-first walk as dimensionrefresh, but over accttable. It stores nine fields per
    ''' node into the parallel subject arrays at index total1, each paired with the node Name.
    ''' </summary>
    Sub menurefresh(ByVal nodekey As String, ByVal node As System.Windows.Forms.TreeNode)
        Dim subnode As System.Windows.Forms.TreeNode
        Dim n1key As String
        Dim cnn1 As New ADODB.Connection
        Dim rst1 As ADODB.Recordset
        Dim mysql1 As String
        Try
            cnn1.Open(connsource)
            ' acctclsid is a String compared with the number 3, so VB converts it numerically; "3"
            ' takes the Else branch.
            If acctclsid <> 3 Then
                mysql1 = "select * from " & accttable & " where fparentid='" & Replace(nodekey, "'", "''") & "' order by fnumber"
            Else
                ' Class-3 subjects belong to one dimension: folditemid must equal the id of the
                ' node selected in TreeView2. For this reason the account switch fills TreeView2
                ' and selects its root before menurefresh0, and nodeselect11 reloads this tree on
                ' each click in class 3.
                mysql1 = "select * from " & accttable & " where fparentid='" & Replace(nodekey, "'", "''") & "' and folditemid='" & Replace(getArrValue(v_menuid1, TreeView2.SelectedNode.Name, total2), "'", "''") & "' order by fnumber"
            End If
            rst1 = cnn1.Execute(mysql1)
            If rst1.EOF = True Then Exit Sub
            rst1.MoveFirst()
            Do While rst1.EOF <> True
                subnode = node.Nodes.Add(rst1.Fields("faccountid").Value.ToString & " ID", rst1.Fields("fname").Value.ToString)
                ' Incremented before writing, so the first subject lands at index 1; more than
                ' 1000 subjects exceed the array bound and end in the Catch.
                total1 = total1 + 1
                v_level(total1, 0) = rst1.Fields("flevel").Value.ToString
                v_number(total1, 0) = rst1.Fields("fnumber").Value.ToString
                v_parent(total1, 0) = rst1.Fields("fparentid").Value.ToString
                ' For the third table the stored key is fgroupid, so several subjects can share
                ' one v_menuid value; only v_faccountid1 tells them apart.
                If accttable = "t_Accountbudget2" Then
                    v_menuid(total1, 0) = rst1.Fields("fgroupid").Value.ToString
                Else
                    v_menuid(total1, 0) = rst1.Fields("faccountid").Value.ToString
                End If
                v_faccountid1(total1, 0) = rst1.Fields("faccountid").Value.ToString
                v_type(total1, 0) = rst1.Fields("ftype").Value.ToString
                ' decode runs one query against accttable per numeric bracketed token in the
                ' formula.
                v_formula(total1, 0) = decode(rst1.Fields("fformula").Value.ToString)
                v_rollup(total1, 0) = rst1.Fields("frollup").Value.ToString
                v_isclass(total1, 0) = rst1.Fields("fisclass").Value.ToString
                ' Column 1 of every subject array gets the same node Name, so any of them can be
                ' looked up by node.
                v_level(total1, 1) = subnode.Name
                v_number(total1, 1) = subnode.Name
                v_parent(total1, 1) = subnode.Name
                v_menuid(total1, 1) = subnode.Name
                v_faccountid1(total1, 1) = subnode.Name
                v_type(total1, 1) = subnode.Name
                v_formula(total1, 1) = subnode.Name
                v_rollup(total1, 1) = subnode.Name
                v_isclass(total1, 1) = subnode.Name
                menurefresh(rst1.Fields("faccountid").Value.ToString, subnode) '调用本过程
                rst1.MoveNext()
            Loop
            rst1.Close()
            cnn1.Close()
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
            Exit Sub
        Finally
            If cnn1.State <> ADODB.ObjectStateEnum.adStateClosed Then cnn1.Close()
            cnn1 = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Removes the "[预算科目].&amp;" prefix and replaces each bracketed token whose first character is
    ''' a digit 0–9 with the fname of the subject that has that id. Replace acts on every bracketed
    ''' occurrence of the id in the formula. Tokens whose lookup returns empty stay as ids, and empty text
    ''' is returned as is.
    ''' </summary>
    Function decode(ByVal text As String) As String
        Dim i As Integer
        Dim mysql As String
        Dim keyvalue As String
        Dim singlechar As String
        Dim nodevalue As String
        Dim Lastchar As String
        Try
            If text <> "" Then
                text = Replace(text, "[预算科目].&", "")
                ' i is the search start. Each pass moves it just past the next "[", so the scan
                ' always advances even when a replacement changes the text length.
                i = 1
                Do While InStr(i, text, "[") > 0
                    i = InStr(i, text, "[") + 1
                    ' singlechar holds the whole token between the brackets. For "[101]+[abc]" the
                    ' first pass gives i = 2 and Mid(text, 2, 5 - 2) = "101".
                    singlechar = Mid(text, i, InStr(i, text, "]") - i)
                    ' Only tokens whose first character has code 48–57 are looked up; "abc" starts
                    ' with code 97 and is left alone.
                    If Asc(singlechar) >= 48 And Asc(singlechar) <= 57 Then
                        mysql = "select fname from " & accttable & " where faccountid='" & Replace(singlechar, "'", "''") & "'"
                        nodevalue = getsqlvalue(mysql, connsource, "string")
                        If nodevalue <> "" Then
                            text = Replace(text, "[" & singlechar & "]", "[" & nodevalue & "]")
                        End If
                    End If
                Loop
            End If
            decode = text
        Catch ex As Exception
            ' On an exception the message is shown and decode returns without having been
            ' assigned.
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
    End Function

    ''' <summary>
    ''' Marks a TreeView2 node as current without reloading subjects; nodeselect11 is the variant
    ''' that also reloads class-3 subjects.
    ''' </summary>
    Sub nodeselect1(ByVal node As System.Windows.Forms.TreeNode)
        TreeView2.SelectedNode = node
        curtvw1 = node
    End Sub
    ''' <summary>
    ''' Lazy reload: the account list is read again only when the server or password has changed
    ''' since the last load.
    ''' </summary>
    Private Sub C_acctname_DropDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles C_acctname.DropDown
        If changed = True Then
            Call loaddatabase()
            changed = False
        End If
    End Sub
    Sub loaddatabase()
        Dim cnn As New ADODB.Connection
        Dim rst As ADODB.Recordset
        Dim soursql As String
        Dim i, total As Integer
        Try
            total = C_acctname.Items.Count
            ' Removes items from the last index down to 0, so the indexes of items not yet removed
            ' do not shift.
            For i = 1 To total
                C_acctname.Items.Remove(C_acctname.Items.Item(total - i))
            Next
            C_acctname.Text = ""
            ' Copies the box values into the shared globals that later build connsource and the
            ' package connection in Command1.
            destservername = destserver.Text
            destusername = dusername.Text
            destuserpass = duserpass.Text
            ' Connects to the catalog named by defaultdw, where multidatabase holds one row per
            ' account.
            conndest = "Provider=SQLOLEDB.1;Password=" & destuserpass & ";Persist Security Info=False;User ID=" & destusername & ";Initial Catalog=" & defaultdw & ";Data Source=" & destservername
            cnn.Open(conndest)
            soursql = "select acctname,databasename,sourceservername,sourceuserpass,dwname,period,olapname,asserver from multidatabase"
            rst = cnn.Execute(soursql)
            If rst.EOF <> True Then
                rst.MoveFirst()

                ' The first account becomes the shown text, and its dwname (field 4) the shown
                ' database name.
                C_acctname.Text = Trim(rst.Fields(0).Value.ToString)
                Tdestdataname.Text = Trim(rst.Fields(4).Value.ToString)
                ' i starts at 1, so the account with SelectedIndex k-1 is stored in slot k, the
                ' offset C_acctname_SelectedIndexChanged and Command1 add back.
                i = 1
                Do While rst.EOF <> True
                    C_acctname.Items.Add(Trim(rst.Fields(0).Value.ToString))
                    v_Tdestdataname(i) = Trim(rst.Fields(4).Value.ToString)
                    v_olapname(i) = Trim(rst.Fields("olapname").Value.ToString)
                    v_asserver(i) = Trim(rst.Fields("asserver").Value.ToString)
                    rst.MoveNext()
                    i = i + 1
                Loop
            End If
            rst.Close()
            cnn.Close()
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
            Exit Sub
        Finally
            If cnn.State <> ADODB.ObjectStateEnum.adStateClosed Then cnn.Close()
            cnn = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Switching account points connsource at that account's database, then rebuilds both trees.
    ''' Dimensions load first with the root selected, because loading class-3 subjects reads
    ''' TreeView2.SelectedNode. Enabling Frame1 here lets the subject-class options rebuild
    ''' TreeView1.
    ''' </summary>
    Private Sub C_acctname_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles C_acctname.SelectedIndexChanged
        Tdestdataname.Text = v_Tdestdataname(C_acctname.SelectedIndex + 1)
        destdataname = Tdestdataname.Text
        ' Same server and credentials as the warehouse connection, but with the account's own
        ' database as the catalog.
        connsource = "Provider=SQLOLEDB.1;Password=" & destuserpass & ";Persist Security Info=False;User ID=" & destusername & ";Initial Catalog=" & destdataname & ";Data Source=" & destservername

        TreeView2.Nodes.Clear()
        TreeView2.Nodes.Add("0 ID", "预算维度结构")
        TreeView2.SelectedNode = TreeView2.Nodes(0)
        ' Reset so v_menuid1 is refilled from index 1 for the new account.
        total2 = 0
        dimensionrefresh("0", TreeView2.Nodes(0))
        Call menurefresh0()
        Call nodeselect1(TreeView2.Nodes(0))
        Command2.Enabled = True
        Command3.Enabled = True
        del.Enabled = True
        c_ok.Enabled = True
        Frame1.Enabled = True
    End Sub
    ''' <summary>
    ''' Only two options exist, so anything other than option 0 means "actual".
    ''' </summary>
    Private Sub _Option3_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option3_1.CheckedChanged, _Option3_0.CheckedChanged
        If _Option3_0.Checked = True Then
            categoryid = "budget"
        Else
            categoryid = "actual"
        End If
    End Sub


    ''' <summary>
    ''' Reads existing budget rows into the grid. Checked dimension ids and checked subject ids
    ''' become IN lists; an empty list drops that filter and an empty date drops the date filter.
    ''' The third subject table joins on both group id and faccountid1, which gives eight statement
    ''' variants. Rows always match the current acctclsid and categoryid.
    ''' </summary>
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        Dim i As Integer
        Dim subnode As System.Windows.Forms.TreeNode
        Dim cnn1 As New ADODB.Connection
        Dim rst1 As ADODB.Recordset
        Dim mysql1 As String
        Dim dimensionstring As String
        Dim subjectstring As String
        Dim fdatetext As String
        Try
            cnn1.Open(connsource)
            Text6.Visible = False
            ' idstring is cleared before each walk because getcheckedvalue only appends. Subject
            ' ids come from v_menuid, so for the third table they are group ids.
            idstring = ""
            Call getcheckedvalue(TreeView2.Nodes(0), v_menuid1, total2)
            dimensionstring = idstring
            idstring = ""
            Call getcheckedvalue(TreeView1.Nodes(0), v_menuid, total1)
            subjectstring = idstring
            ' Keeps only the header row, so results replace the previous view.
            MSHFlexGrid1.Rows = 1
            ' Quotes are doubled for the literal, but the raw fdate.Text still decides whether a
            ' date filter applies.
            fdatetext = Replace(fdate.Text, "'", "''")
            If dimensionstring = "" Then
                If subjectstring = "" Then
                    If accttable <> "t_Accountbudget2" Then
                        If fdate.Text <> "" Then
                            ' The select's column order matches grid columns 1–7: date in style
                            ' 111 (yyyy/mm/dd), dimension name, dimension id, subject name,
                            ' subject id, amount, faccountid1.
                            mysql1 = "select convert(varchar,a.fdate,111) as fdate ,c.fname ,a.fdeptid,b.fname ,a.faccountid,a.fbudgetamount,a.faccountid1 " _
                            & " from budget a join " & accttable & " b on a.faccountid=b.faccountid join t_budgetdimension c on a.fdeptid=c.faccountid where a.fdate='" & fdatetext _
                            & "' and a.facctcls='" & acctclsid & "' and category_id='" & categoryid & "'  order by a.fdeptid"
                        Else
                            mysql1 = "select convert(varchar,a.fdate,111) as fdate ,c.fname ,a.fdeptid,b.fname ,a.faccountid,a.fbudgetamount,a.faccountid1 " _
                            & " from budget a join " & accttable & " b on a.faccountid=b.faccountid join t_budgetdimension c on a.fdeptid=c.faccountid where  a.facctcls='" & acctclsid & "' and category_id='" & categoryid & "'  order by a.fdeptid"
                        End If
                    Else
                        If fdate.Text <> "" Then
                            ' Here a.faccountid holds the group id and a.faccountid1 the subject's
                            ' own faccountid, mirroring how menurefresh filled v_menuid and
                            ' v_faccountid1.
                            mysql1 = "select convert(varchar,a.fdate,111) as fdate ,c.fname ,a.fdeptid,b.fname ,a.faccountid,a.fbudgetamount,a.faccountid1 " _
                            & " from budget a join " & accttable & " b on a.faccountid=b.fgroupid and a.faccountid1=b.faccountid join t_budgetdimension c on a.fdeptid=c.faccountid where a.fdate='" & fdatetext _
                            & "' and a.facctcls='" & acctclsid & "' and category_id='" & categoryid & "'  order by a.fdeptid"
                        Else
                            mysql1 = "select convert(varchar,a.fdate,111) as fdate ,c.fname ,a.fdeptid,b.fname ,a.faccountid,a.fbudgetamount,a.faccountid1 " _
                            & " from budget a join " & accttable & " b on a.faccountid=b.fgroupid and a.faccountid1=b.faccountid join t_budgetdimension c on a.fdeptid=c.faccountid where  a.facctcls='" & acctclsid & "' and category_id='" & categoryid & "'  order by a.fdeptid"
                        End If
                    End If
                Else
                    If accttable <> "t_Accountbudget2" Then
                        If fdate.Text <> "" Then
                            mysql1 = "select convert(varchar,a.fdate,111) as fdate ,c.fname ,a.fdeptid,b.fname ,a.faccountid,a.fbudgetamount,a.faccountid1 " _
                            & " from budget a join " & accttable & " b on a.faccountid=b.faccountid join t_budgetdimension c on a.fdeptid=c.faccountid where a.faccountid in (" & subjectstring & ") and a.fdate='" & fdatetext _
                            & "' and a.facctcls='" & acctclsid & "' and category_id='" & categoryid & "' order by a.fdeptid"
                        Else
                            mysql1 = "select convert(varchar,a.fdate,111) as fdate ,c.fname ,a.fdeptid,b.fname ,a.faccountid,a.fbudgetamount,a.faccountid1 " _
                            & " from budget a join " & accttable & " b on a.faccountid=b.faccountid join t_budgetdimension c on a.fdeptid=c.faccountid where a.faccountid in (" & subjectstring & ") and a.facctcls='" & acctclsid & "' and category_id='" & categoryid & "'  order by a.fdeptid"
                        End If
                    Else
                        If fdate.Text <> "" Then
                            mysql1 = "select convert(varchar,a.fdate,111) as fdate ,c.fname ,a.fdeptid,b.fname ,a.faccountid,a.fbudgetamount,a.faccountid1 " _
                            & " from budget a join " & accttable & " b on a.faccountid=b.fgroupid and a.faccountid1=b.faccountid join t_budgetdimension c on a.fdeptid=c.faccountid where a.faccountid in (" & subjectstring & ") and a.fdate='" & fdatetext _
                            & "' and a.facctcls='" & acctclsid & "' and category_id='" & categoryid & "' order by a.fdeptid"
                        Else
                            mysql1 = "select convert(varchar,a.fdate,111) as fdate ,c.fname ,a.fdeptid,b.fname ,a.faccountid,a.fbudgetamount,a.faccountid1 " _
                            & " from budget a join " & accttable & " b on a.faccountid=b.fgroupid and a.faccountid1=b.faccountid join t_budgetdimension c on a.fdeptid=c.faccountid where a.faccountid in (" & subjectstring & ") and a.facctcls='" & acctclsid & "' and category_id='" & categoryid & "'  order by a.fdeptid"
                        End If
                    End If

                End If
            Else
                If subjectstring = "" Then
                    If accttable <> "t_Accountbudget2" Then
                        If fdate.Text <> "" Then
                            mysql1 = "select convert(varchar,a.fdate,111) as fdate ,c.fname ,a.fdeptid,b.fname ,a.faccountid,a.fbudgetamount,a.faccountid1 " _
                            & " from budget a join " & accttable & " b on a.faccountid=b.faccountid join t_budgetdimension c on a.fdeptid=c.faccountid where a.fdeptid in (" & dimensionstring & ") and a.fdate='" & fdatetext _
                            & "' and a.facctcls='" & acctclsid & "' and category_id='" & categoryid & "' order by a.fdeptid"
                        Else
                            mysql1 = "select convert(varchar,a.fdate,111) as fdate ,c.fname ,a.fdeptid,b.fname ,a.faccountid,a.fbudgetamount,a.faccountid1 " _
                            & " from budget a join " & accttable & " b on a.faccountid=b.faccountid join t_budgetdimension c on a.fdeptid=c.faccountid where a.fdeptid in (" & dimensionstring & ") and a.facctcls='" & acctclsid & "' and category_id='" & categoryid & "'  order by a.fdeptid"
                        End If
                    Else
                        If fdate.Text <> "" Then
                            mysql1 = "select convert(varchar,a.fdate,111) as fdate ,c.fname ,a.fdeptid,b.fname ,a.faccountid,a.fbudgetamount,a.faccountid1 " _
                            & " from budget a join " & accttable & " b on a.faccountid=b.fgroupid and a.faccountid1=b.faccountid join t_budgetdimension c on a.fdeptid=c.faccountid where a.fdeptid in (" & dimensionstring & ") and a.fdate='" & fdatetext _
                            & "' and a.facctcls='" & acctclsid & "' and category_id='" & categoryid & "' order by a.fdeptid"
                        Else
                            mysql1 = "select convert(varchar,a.fdate,111) as fdate ,c.fname ,a.fdeptid,b.fname ,a.faccountid,a.fbudgetamount,a.faccountid1 " _
                            & " from budget a join " & accttable & " b on a.faccountid=b.fgroupid and a.faccountid1=b.faccountid join t_budgetdimension c on a.fdeptid=c.faccountid where a.fdeptid in (" & dimensionstring & ") and a.facctcls='" & acctclsid & "' and category_id='" & categoryid & "'  order by a.fdeptid"
                        End If
                    End If
                Else
                    If accttable <> "t_Accountbudget2" Then
                        If fdate.Text <> "" Then
                            mysql1 = "select convert(varchar,a.fdate,111) as fdate ,c.fname ,a.fdeptid,b.fname ,a.faccountid,a.fbudgetamount,a.faccountid1 " _
                            & " from budget a join " & accttable & " b on a.faccountid=b.faccountid join t_budgetdimension c on a.fdeptid=c.faccountid where a.fdeptid in (" & dimensionstring & ") and a.faccountid in (" & subjectstring & ") and a.fdate='" & fdatetext _
                            & "' and a.facctcls='" & acctclsid & "' and category_id='" & categoryid & "' order by a.fdeptid"
                        Else
                            mysql1 = "select convert(varchar,a.fdate,111) as fdate ,c.fname ,a.fdeptid,b.fname ,a.faccountid,a.fbudgetamount,a.faccountid1 " _
                            & " from budget a join " & accttable & " b on a.faccountid=b.faccountid join t_budgetdimension c on a.fdeptid=c.faccountid where a.fdeptid in (" & dimensionstring & ") and a.faccountid in (" & subjectstring & ") and a.facctcls='" & acctclsid & "' and category_id='" & categoryid & "'  order by a.fdeptid"
                        End If
                    Else
                        If fdate.Text <> "" Then
                            mysql1 = "select convert(varchar,a.fdate,111) as fdate ,c.fname ,a.fdeptid,b.fname ,a.faccountid,a.fbudgetamount,a.faccountid1 " _
                            & " from budget a join " & accttable & " b on a.faccountid=b.fgroupid and a.faccountid1=b.faccountid join t_budgetdimension c on a.fdeptid=c.faccountid where a.fdeptid in (" & dimensionstring & ") and a.faccountid in (" & subjectstring & ") and a.fdate='" & fdatetext _
                            & "' and a.facctcls='" & acctclsid & "' and category_id='" & categoryid & "' order by a.fdeptid"
                        Else
                            mysql1 = "select convert(varchar,a.fdate,111) as fdate ,c.fname ,a.fdeptid,b.fname ,a.faccountid,a.fbudgetamount,a.faccountid1 " _
                            & " from budget a join " & accttable & " b on a.faccountid=b.fgroupid and a.faccountid1=b.faccountid join t_budgetdimension c on a.fdeptid=c.faccountid where a.fdeptid in (" & dimensionstring & ") and a.faccountid in (" & subjectstring & ") and a.facctcls='" & acctclsid & "' and category_id='" & categoryid & "'  order by a.fdeptid"
                        End If
                    End If
                End If
            End If
            rst1 = cnn1.Execute(mysql1)
            If rst1.EOF = False Then
                rst1.MoveFirst()
                With MSHFlexGrid1
                    Do While rst1.EOF <> True
                        ' The grid grows one row per record, and column 0 starts unmarked.
                        .Rows = .Rows + 1
                        .CellAlignment = 1
                        .TextMatrix(.Rows - 1, 0) = ""
                        .TextMatrix(.Rows - 1, 1) = rst1.Fields(0).Value.ToString
                        .TextMatrix(.Rows - 1, 2) = rst1.Fields(1).Value.ToString
                        .TextMatrix(.Rows - 1, 3) = rst1.Fields(2).Value.ToString
                        .TextMatrix(.Rows - 1, 4) = rst1.Fields(3).Value.ToString
                        .TextMatrix(.Rows - 1, 5) = rst1.Fields(4).Value.ToString
                        .TextMatrix(.Rows - 1, 6) = rst1.Fields(5).Value.ToString
                        .TextMatrix(.Rows - 1, 7) = rst1.Fields(6).Value.ToString
                        rst1.MoveNext()
                    Loop
                    .Refresh()
                    ' Puts the cursor on the first data row, column 0, ready for marking.
                    .Col = 0
                    .Row = 1
                    .Focus()
                    rst1.Close()
                End With
            End If
            addflag = "1"
            c_ok.Enabled = True
            TreeView1.Enabled = True
            TreeView2.Enabled = True
            fdate.Enabled = True
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
            Exit Sub
        Finally
            If cnn1.State <> ADODB.ObjectStateEnum.adStateClosed Then cnn1.Close()
            cnn1 = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Walks every descendant of jnode, without testing jnode itself. Each checked node's id, found
    ''' through getArrValue by node Name, is appended to idstring as a quoted comma list. Checked
    ''' nodes with ids 101 and 205 give "'101','205'". Children of unchecked nodes are still
    ''' visited.
    ''' </summary>
    Sub getcheckedvalue(ByVal jnode As System.Windows.Forms.TreeNode, ByVal varray As System.Array, ByVal ftotal As Integer)
        Try
            Dim n As System.Windows.Forms.TreeNode 'node的实例名 
            For Each n In jnode.Nodes
                If n.Checked = True Then
                    If idstring = "" Then
                        idstring = "'" & Replace(getArrValue(varray, n.Name, ftotal), "'", "''") & "'"
                    Else
                        idstring = idstring & ",'" & Replace(getArrValue(varray, n.Name, ftotal), "'", "''") & "'"
                    End If
                End If
                getcheckedvalue(n, varray, ftotal)
            Next
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
    End Sub

    ''' <summary>
    ''' For one checked dimension inode, adds a grid row for every checked subject anywhere below
    ''' jnode. Each row gets the current date text, amount "0", and hidden ids from v_menuid1,
    ''' v_menuid and v_faccountid1.
    ''' </summary>
    Sub jnodeCommand2(ByVal inode As System.Windows.Forms.TreeNode, ByVal jnode As System.Windows.Forms.TreeNode)
        For Each n As System.Windows.Forms.TreeNode In jnode.Nodes
            If n.Checked = True Then
                MSHFlexGrid1.Rows = MSHFlexGrid1.Rows + 1
                MSHFlexGrid1.CellAlignment = 1
                MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Rows - 1, 0) = ""
                MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Rows - 1, 1) = fdate.Text
                MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Rows - 1, 2) = inode.Text
                MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Rows - 1, 3) = getArrValue(v_menuid1, inode.Name, total2)
                MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Rows - 1, 4) = n.Text
                MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Rows - 1, 5) = getArrValue(v_menuid, n.Name, total1)
                MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Rows - 1, 6) = "0"
                MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Rows - 1, 7) = getArrValue(v_faccountid1, n.Name, total1)
            End If
            jnodeCommand2(inode, n)
        Next
    End Sub

    ''' <summary>
    ''' Visits every node below inode; for each checked dimension it scans the whole subject tree
    ''' from its root. The grid therefore gets the cross product: 2 checked dimensions and 3 checked
    ''' subjects give 6 rows.
    ''' </summary>
    Sub inodeCommand2(ByVal inode As System.Windows.Forms.TreeNode)
        For Each n As System.Windows.Forms.TreeNode In inode.Nodes
            If n.Checked = True Then
                jnodeCommand2(n, TreeView1.Nodes(0))

            End If
            inodeCommand2(n)
        Next
    End Sub

    ''' <summary>
    ''' Builds new zero-amount rows for entry instead of reading the database. A date is required
    ''' because it is copied into every row and becomes budget.fdate when saved.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        If fdate.Text = "" Then
            TipMsg("日期不能为空！", Tips.提示)
            fdate.Focus()
            Exit Sub
        Else
            With MSHFlexGrid1
                .Rows = 1
                inodeCommand2(TreeView2.Nodes(0))
                .Refresh()
                .Focus()
            End With
            addflag = "0"

            c_ok.Enabled = True
            TreeView1.Enabled = True
            TreeView2.Enabled = True
            fdate.Enabled = True
        End If

    End Sub


    Sub nodeselect(ByVal node As System.Windows.Forms.TreeNode)
        curtvw = node
    End Sub

    ''' <summary>
    ''' Handles all three subject-class options and can fire for the option losing its check as well
    ''' as the one gaining it, so the tree may be rebuilt more than once per switch. The Frame1
    ''' check keeps it idle until an account has been chosen.
    ''' </summary>
    Private Sub _Option2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option2_2.CheckedChanged, _Option2_1.CheckedChanged, _Option2_0.CheckedChanged
        If Frame1.Enabled = True Then
            Call menurefresh0()
            TreeView1.SelectedNode = TreeView1.Nodes(0)
            ' The grid is cleared because its rows belong to the previous class.
            MSHFlexGrid1.Rows = 1

            nodeselect(TreeView1.Nodes(0))
        End If
    End Sub

    ''' <summary>
    ''' Saves every grid row, not only marked ones. Each row's key (subject id, dimension id, date,
    ''' category, faccountid1) is deleted first, then each row is inserted. Then all plbalance rows
    ''' tagged fcurrencyid '123' are rebuilt from the whole budget table, with everything sent to
    ''' executeSQLbyTran as one string.
    ''' </summary>
    Private Sub c_ok_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles c_ok.Click
        Dim i As Integer
        Dim banknumber As String
        Dim mysql As String
        Dim rst As ADODB.Recordset
        Dim sqlstring As String = ""
        Try
            Text6.Visible = False
            With MSHFlexGrid1
                For i = 1 To .Rows - 1
                    ' All deletes come before any insert, so a saved row replaces an existing row
                    ' with the same key instead of adding beside it.
                    sqlstring = sqlstring & " delete from budget where faccountid='" & Replace(.TextMatrix(i, 5), "'", "''") _
                                                                       & "' and fdeptid='" & Replace(.TextMatrix(i, 3), "'", "''") _
                                                                       & "' and fdate='" & Replace(.TextMatrix(i, 1), "'", "''") _
                                                                       & "' and category_id='" & categoryid _
                                                                       & "' and faccountid1='" & Replace(.TextMatrix(i, 7), "'", "''") & "'"
                Next
            End With
            With MSHFlexGrid1
                For i = 1 To .Rows - 1
                    sqlstring = sqlstring & " insert into budget(category_id,facctcls,fdimcls,fdate,faccountid,fdeptid,fbudgetamount,faccountid1)"
                    ' fdimcls is always '99'; facctcls takes the current acctclsid.
                    sqlstring = sqlstring & " values('" & categoryid _
                                                        & "','" & acctclsid _
                                                        & "','99" _
                                                        & "','" & Replace(.TextMatrix(i, 1), "'", "''") _
                                                        & "','" & Replace(.TextMatrix(i, 5), "'", "''") _
                                                        & "','" & Replace(.TextMatrix(i, 3), "'", "''") _
                                                        & "'," & IIf(.TextMatrix(i, 6) = "", 0, Trim(Str(Val(.TextMatrix(i, 6))))).ToString _
                                                        & ",'" & Replace(.TextMatrix(i, 7), "'", "''") & "')"
                Next
            End With
            ' plbalance rows with currency id '123' are a derived copy of budget, dropped and
            ' regenerated on every save so they match budget after the batch.
            sqlstring = sqlstring & " delete from plbalance where fcurrencyid='123'"
            ' The two erpbrand branches differ only in target columns. One stores fdeptid minus
            ' 1000000 as fdetailid (1000005 gives 5); the other keeps fdeptid and fills four item
            ' columns with '****'.
            If erpbrand.ToLower = "kingdee" Then
                sqlstring = sqlstring & " insert into plbalance(fbr,fdate,faccountid,fdetailid,frealvalue,category_id,fcurrencyid) select '01',fdate,faccountid,fdeptid-1000000,fbudgetamount,category_id,'123' from budget"
            Else
                sqlstring = sqlstring & " insert into plbalance(fbr,fdate,faccountid,fitem_id,fsup_id,fcus_id,fperson_id,fdept_id,frealvalue,category_id,fcurrencyid)"
                sqlstring = sqlstring & " select '01',fdate,faccountid,'****','****','****','****',fdeptid,fbudgetamount,category_id,'123' from budget"
            End If
            Call executeSQLbyTran(sqlstring, connsource)
            ' Reached only if executeSQLbyTran returns without throwing.
            TipMsg("成功保存！", Tips.提示)
            Command2.Enabled = True
            TreeView1.Enabled = True
            TreeView2.Enabled = True
            fdate.Enabled = True
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the budget cube for the selected account. The combo index plus one picks its
    ''' analysis server and cube name from the arrays loaddatabase filled. Depending on erpbrand and
    ''' sqlversion, it either calls a late-bound COM component with the shared globals and appends
    ''' the returned text to errcode, or runs refreshbudget.dtsx through dl3.ExecutePackage, where
    ''' "0" means success.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Dim dllobject As Object '预算刷新dll文件定义
        Dim dl3object As Object
        destservername = destserver.Text
        destusername = dusername.Text
        destuserpass = duserpass.Text
        destdataname = Tdestdataname.Text
        errcode = ""
        '刷新预算
        asserver = v_asserver(C_acctname.SelectedIndex + 1)
        olapname = v_olapname(C_acctname.SelectedIndex + 1)
        Try
            If erpbrand.ToLower = "kingdee" Then
                If sqlversion = "sql2000" Then
                    ' CreateObject binds by ProgID at run time, so the argument order must match
                    ' the component's method exactly.
                    dllobject = CreateObject("dllk3budgetrefresh.Dk3budgetrefresh")
                    errcode = errcode & dllobject.Dk3budgetrefresh(brno, _
                                                                        iisserver, _
                                                                        asserver, _
                                                                        olapname, _
                                                                        saveorchecked, _
                                                                        stocktoday, _
                                                                        accttoday, _
                                                                        vouchcheck, _
                                                                        invoiced, _
                                                                        arinit, _
                                                                        startdate_tran, _
                                                                        startdate_acct, _
                                                                        sourceusername, _
                                                                        sourcedataname, _
                                                                        sourceservername, _
                                                                        sourceuserpass, _
                                                                        destservername, _
                                                                        destdataname, _
                                                                        destusername, _
                                                                        destuserpass)
                Else
                    vpkgname = "refreshbudget.dtsx"
                    vpkgpath = currentdir & "\dtsx\" & vpkgname
                    ' Package arguments are "name::value" pairs, and the two connections are
                    ' joined with "|".
                    pkgvar = "v_destolapname::" & olapname
                    pkgconn = "olap connection::Data Source=" & asserver & ";PROVIDER=MSOLAP.3;Impersonation Level=Impersonate"
                    pkgconn = pkgconn & "|dest connection::Data Source=" & destservername & ";User ID=" & destusername & ";Password=" & destuserpass & ";Initial Catalog=" & destdataname & ";Provider=SQLOLEDB.1;Persist Security Info=True;Auto Translate=False"
                    vresult = dl3.ExecutePackage(vpkgpath, vpkgname, pkgvar, pkgconn)
                    If vresult <> "0" Then
                        errcode = vresult
                    End If
                End If
            Else
                If sqlversion = "sql2000" Then
                    dl3object = CreateObject("dllu8budgetrefresh.Du8budgetrefresh")
                    errcode = errcode & dl3object.fu8budgetrefresh(ctable, citem_name, citem_class, curaccid, acctperiod, brno, _
                                                                        iisserver, _
                                                                        asserver, _
                                                                        olapname, _
                                                                        saveorchecked, _
                                                                        stocktoday, _
                                                                        accttoday, _
                                                                        vouchcheck, _
                                                                        invoiced, _
                                                                        arinit, _
                                                                        startdate_tran, _
                                                                        startdate_acct, _
                                                                        sourceusername, _
                                                                        sourcedataname, _
                                                                        sourceservername, _
                                                                        sourceuserpass, _
                                                                        destservername, _
                                                                        destdataname, _
                                                                        destusername, _
                                                                        destuserpass)
                Else
                    vpkgpath = currentdir & "\dtsx\refreshbudget.dtsx"
                    pkgvar = "v_destolapname::" & olapname
                    pkgconn = "olap connection::Data Source=" & asserver & ";PROVIDER=MSOLAP.3;Impersonation Level=Impersonate"
                    pkgconn = pkgconn & "|dest connection::Data Source=" & destservername & ";User ID=" & destusername & ";Password=" & destuserpass & ";Initial Catalog=" & destdataname & ";Provider=SQLOLEDB.1;Persist Security Info=True;Auto Translate=False"
                    vresult = dl3.ExecutePackage(vpkgpath, "1", pkgvar, pkgconn)
                    If vresult <> "0" Then
                        errcode = vresult
                    End If
                End If
            End If

            ' An empty errcode is the only success signal on all four paths.
            If errcode = "" Then
                TipMsg("预算数据刷新成功！", Tips.提示)
            Else
                TipMsg("发生错误" & Chr(13) & errcode, Tips.提示)
            End If
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Deletes only rows marked "X" in column 0, after the confirmation returns 1. The plbalance
    ''' copy is rebuilt as in c_ok, then Command3_Click re-runs the query so the grid shows what
    ''' remains.
    ''' </summary>
    Private Sub del_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles del.Click
        Dim i As Integer
        Dim ok As Integer
        Dim mysql As String
        Dim sqlstring As String = ""
        Try
            ok = TipMsg("你确定要删除所选择的记录吗？", Tips.询问1)
            If ok = 1 Then
                With MSHFlexGrid1
                    For i = 1 To .Rows - 1
                        If .TextMatrix(i, 0) = "X" Then
                            sqlstring = sqlstring & " delete from budget where faccountid='" & Replace(.TextMatrix(i, 5), "'", "''") _
                                                                       & "' and fdeptid='" & Replace(.TextMatrix(i, 3), "'", "''") _
                                                                       & "' and fdate='" & Replace(.TextMatrix(i, 1), "'", "''") _
                                                                       & "' and category_id='" & categoryid _
                                                                       & "' and faccountid1='" & Replace(.TextMatrix(i, 7), "'", "''") & "'"
                        End If
                    Next
                End With
                sqlstring = sqlstring & " delete from plbalance where fcurrencyid='123'"
                If erpbrand.ToLower = "kingdee" Then
                    sqlstring = sqlstring & " insert into plbalance(fbr,fdate,faccountid,fdetailid,frealvalue,category_id,fcurrencyid) select '01',fdate,faccountid,fdeptid-1000000,fbudgetamount,category_id,'123' from budget"
                Else
                    sqlstring = sqlstring & " insert into plbalance(fbr,fdate,faccountid,fitem_id,fsup_id,fcus_id,fperson_id,fdept_id,frealvalue,category_id,fcurrencyid)"
                    sqlstring = sqlstring & " select '01',fdate,faccountid,'****','****','****','****',fdeptid,fbudgetamount,category_id,'123' from budget"
                End If
                Call executeSQLbyTran(sqlstring, connsource)
                ' The re-query uses the current check marks and date, not the rows that were on
                ' screen.
                Call Command3_Click(eventSender, eventArgs)
                TipMsg("成功删除！", Tips.提示)
            End If
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
            Exit Sub
        End Try
    End Sub


    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        ' Hides rather than closes, so the form's fields keep their values if it is shown again.
        Me.Hide()
    End Sub
    ''' <summary>
    ''' A double-click toggles the "X" mark. On the header row the loop inverts every data row, the
    ''' following toggle then writes into the header cell, and the last assignment restores the
    ''' header caption.
    ''' </summary>
    Private Sub MSHFlexGrid1_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.DblClick
        Dim i As Integer
        With MSHFlexGrid1
            If .Row = 0 Then
                For i = 1 To .Rows - 1
                    If .TextMatrix(i, 0) = "" Then
                        .TextMatrix(i, 0) = "X"
                    Else
                        .TextMatrix(i, 0) = ""
                    End If
                Next
            End If

            If .TextMatrix(.Row, 0) = "" Then
                .TextMatrix(.Row, 0) = "X"
            Else
                .TextMatrix(.Row, 0) = ""
            End If

            .TextMatrix(0, 0) = "选择"
        End With
    End Sub

    ''' <summary>
    ''' Entering an amount cell (column 6, not the header) floats Text6 over it. Widths of columns
    ''' 0–5 are summed in twips and divided by 15 for pixels: 450+1000+1700+1+1700+1 = 4852 twips,
    ''' about 323 px right of the grid's left edge.
    ''' </summary>
    Private Sub MSHFlexGrid1_EnterCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.EnterCell
        Dim X As Integer
        Dim i As Integer
        If (MSHFlexGrid1.Col = 6) And (MSHFlexGrid1.Row > 0) Then
            X = 0
            For i = 0 To 5
                X = X + MSHFlexGrid1.ColWidth(i)
            Next i
            Text6.Left = MSHFlexGrid1.Left + (X / 15) + 1
            Text6.Height = MSHFlexGrid1.CellHeight / 15
            ' Top treats every row above as tall as the current one and the grid as unscrolled:
            ' row 3 with 240-twip rows sits 48 px below the grid top. Scroll hides the box, since
            ' scrolling would leave it misplaced.
            Text6.Top = MSHFlexGrid1.Top + MSHFlexGrid1.Row * MSHFlexGrid1.RowHeight(MSHFlexGrid1.Row) / 15
            If MSHFlexGrid1.CellWidth > 0 Then
                Text6.Width = (MSHFlexGrid1.ColWidth(MSHFlexGrid1.Col)) / 15
            End If
            Text6.Visible = True
            Text6.Enabled = True
            Text6.Text = MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, MSHFlexGrid1.Col)
            Text6.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Enter in column 0 toggles the mark. Marking jumps to the amount cell of the same row;
    ''' unmarking moves to column 0 of the next row, if there is one.
    ''' </summary>
    Private Sub MSHFlexGrid1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent

        With MSHFlexGrid1
            If (.Col = 0) And (eventArgs.keyAscii = 13) Then
                If .TextMatrix(.Row, .Col) = "" Then
                    .TextMatrix(.Row, .Col) = "X"
                    .Col = 6
                    .Row = .Row
                Else
                    .TextMatrix(.Row, .Col) = ""
                    If .Rows > .Row + 1 Then
                        MSHFlexGrid1.Row = MSHFlexGrid1.Row + 1
                        MSHFlexGrid1.Col = 0
                        MSHFlexGrid1.Focus()
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Checking a dimension selects it but does not reload class-3 subjects; only a mouse click,
    ''' through nodeselect11, does.
    ''' </summary>
    Private Sub TreeView2_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView2.AfterCheck
        TreeView2.SelectedNode = e.Node
        nodeselect1(e.Node)
    End Sub
    Public Sub nodeselect11(ByVal node As System.Windows.Forms.TreeNode)
        TreeView2.SelectedNode = node
        curtvw1 = node
        ' Class-3 subjects are filtered by the selected dimension, so the subject tree is rebuilt
        ' for the clicked node.
        If acctclsid = "3" Then menurefresh0()

    End Sub
    Private Sub TreeView2_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView2.NodeMouseClick
        TreeView2.SelectedNode = e.Node
        nodeselect11(e.Node)
    End Sub
    Private Sub TreeView1_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterCheck
        nodeselect(e.Node)
    End Sub
    Private Sub TreeView1_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        Me.TreeView1.SelectedNode = e.Node
        Call nodeselect(e.Node)
    End Sub
    ''' <summary>
    ''' The overlay is positioned from the unscrolled row layout, so it is hidden whenever the grid
    ''' scrolls.
    ''' </summary>
    Private Sub MSHFlexGrid1_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSHFlexGrid1.Scroll
        Text6.Visible = False
    End Sub
    ''' <summary>
    ''' Selects all the text, so typing replaces the shown amount.
    ''' </summary>
    Private Sub Text6_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.GotFocus
        With Text6
            .SelectionStart = 0
            .SelectionLength = Len(Text6.Text)
        End With
    End Sub

    ''' <summary>
    ''' Enter writes the text into the current grid cell as typed, since the amount is normalized
    ''' only at save. It then moves to the next row's amount through entertext, or to the save
    ''' button after the last row.
    ''' </summary>
    Private Sub Text6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text6.KeyPress
        If eventArgs.KeyChar = Chr(13) Then
            Text6.Visible = False
            With MSHFlexGrid1
                .TextMatrix(MSHFlexGrid1.Row, MSHFlexGrid1.Col) = Text6.Text
                If MSHFlexGrid1.Rows > MSHFlexGrid1.Row + 1 Then

                    MSHFlexGrid1.Row = MSHFlexGrid1.Row + 1
                    MSHFlexGrid1.Col = 0
                    MSHFlexGrid1.Focus()
                    Call entertext()
                Else
                    c_ok.Focus()

                End If
            End With
        End If
    End Sub
    ''' <summary>
    ''' Same placement as EnterCell, but sets column 6 itself and does not re-enable Text6; called
    ''' after Enter in Text6 moves to a new row.
    ''' </summary>
    Sub entertext()

        Dim X As Integer
        Dim i As Integer
        MSHFlexGrid1.Col = 6

        X = 0
        For i = 0 To 5
            X = X + MSHFlexGrid1.ColWidth(i)
        Next i
        Text6.Left = MSHFlexGrid1.Left + (X / 15) + 1
        Text6.Height = MSHFlexGrid1.CellHeight / 15
        Text6.Top = MSHFlexGrid1.Top + MSHFlexGrid1.Row * MSHFlexGrid1.RowHeight(MSHFlexGrid1.Row) / 15
        If MSHFlexGrid1.CellWidth > 0 Then
            Text6.Width = (MSHFlexGrid1.ColWidth(MSHFlexGrid1.Col)) / 15
        End If
        Text6.Visible = True
        Text6.Text = MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, MSHFlexGrid1.Col)
        Text6.Focus()
    End Sub
End Class
