Imports System.Globalization
Imports System.Data.SqlClient
Partial Public Class fUniqueKPI

    Private sql As String
    Private conn As ADODB.Connection
    Private rst As ADODB.Recordset
    Private vKPIName As String = ""
    Private visSQL As String = ""
    Private vConn As String = ""
    Private vSQLContent As String = ""
    Private adoconn As ADODB.Connection
    Private rptOlap As String
    Private rptOlapServer As String
    Private rptProvider As String
    Private rptConnStr As String
    Private i As Integer
    Private cur As String = ""
    Dim v_username(1000) As String
    Dim v_Tdestdataname(1000) As String
    Dim v_Tolapname(1000) As String
    Dim v_asserver(1000) As String
    Dim changed As Boolean

    Public Sub New()
        InitializeComponent()
        ' The test handler is attached here instead of with a Handles clause. Adding Handles
        ' btnTest.Click as well would run it twice.
        AddHandler btnTest.Click, AddressOf btnTest_Click
    End Sub

    ''' <summary>
    ''' Everything stays disabled until an account set is chosen in C_acctname.
    ''' </summary>
    Private Sub fUniqueKPI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        destserver.Text = destservername
        duserpass.Text = destuserpass
        btnAddKPI.Enabled = False
        btnDelKPI.Enabled = False
        btnSave.Enabled = False
        btnTest.Enabled = False
        cboKPIName.Enabled = False
        txtKPIName.Enabled = False

        GroupBoxSQL.Enabled = False
        groupboxMDX.Enabled = False

    End Sub

    Private Sub destserver_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles destserver.TextChanged
        changed = True

    End Sub

    Private Sub duserpass_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles duserpass.TextChanged
        changed = True
    End Sub

    Private Sub C_acctname_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles C_acctname.SelectedIndexChanged

        ' The v_ arrays are filled from index 1 by loaddatabase, while combo indexes start at 0,
        ' hence the +1.
        Tdestdataname.Text = v_Tdestdataname(C_acctname.SelectedIndex + 1)
        txtMDXServer.Text = v_asserver(C_acctname.SelectedIndex + 1)
        txtOLAP.Text = v_Tolapname(C_acctname.SelectedIndex + 1)

        btnAddKPI.Enabled = True
        btnTest.Enabled = True
        cboKPIName.Enabled = True
        cboKPIName.Items.Clear()
        cboKPIName.Text = ""

        ' An account with no warehouse name leaves the KPI list empty.
        If Tdestdataname.Text = "" Then
            connsource = ""
            Exit Sub
        End If

        destdataname = Tdestdataname.Text
        ' connsource is built per selected account and is used by the lookup, save and delete
        ' handlers. It is cleared when dwname is empty.
        connsource = "Provider=SQLOLEDB.1;Password=" & destuserpass & ";Persist Security Info=False;User ID=" & destusername & ";Initial Catalog=" & destdataname & ";Data Source=" & destservername

        On Error GoTo Err_Renamed
        conn = New ADODB.Connection
        conn.Open(connsource)
        sql = "select KPIName from t_uniqueKPI "
        rst = conn.Execute(sql)
        If rst.EOF Then
            btnAddKPI.Enabled = True
            conn.Close()
            Exit Sub
        Else
            rst.MoveFirst()

            While Not rst.EOF
                cboKPIName.Items.Add(Trim(rst.Fields("KPIName").Value.ToString))
                rst.MoveNext()
            End While
        End If
        conn.Close()
        Exit Sub
Err_Renamed:
        TipMsg(Err.Description, Tips.提示)
        If Not conn Is Nothing AndAlso conn.State <> ADODB.ObjectStateEnum.adStateClosed Then conn.Close()
    End Sub

    Private Sub C_acctname_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles C_acctname.DropDown

        ' The account list is reloaded only when the server or password text changed since the
        ' last load. The Load handler sets both boxes, so the first drop-down always loads.
        If changed Then
            loaddatabase()
            changed = False
        End If

    End Sub

    Private Sub C_acctname_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C_acctname.KeyDown

        If changed Then
            loaddatabase()
            changed = False
        End If

    End Sub
    Sub loaddatabase()
        Dim cnt As Integer
        Dim j As Integer
        Dim sql As String
        Dim rst As ADODB.Recordset

        Dim i As Integer

        Dim destConn As ADODB.Connection

        cnt = C_acctname.Items.Count
        ' Items are removed from the last index down (cnt-1 to 0), so the remaining indexes stay
        ' valid while removing.
        For j = 1 To cnt
            C_acctname.Items.Remove(C_acctname.Items(cnt - j))
        Next

        C_acctname.Text = ""

        On Error GoTo err_Renamed
        destConn = New ADODB.Connection

        destservername = destserver.Text
        destusername = dusername.Text
        destuserpass = duserpass.Text
        ' The account list is read from defaultdw. Each account's own warehouse (dwname) is
        ' connected to only when it is selected.
        conndest = "Provider=SQLOLEDB.1;Password=" & destuserpass & ";Persist Security Info=False;User ID=" & destusername & ";Initial Catalog=" & defaultdw & ";Data Source=" & destservername

        destConn.Open(conndest)

        sql = "select acctname,databasename,sourceservername,sourceuserpass,dwname,period,olapname,asserver from multidatabase"

        rst = destConn.Execute(sql)
        If Not rst.EOF Then
            rst.MoveFirst()
            i = 1
            While Not rst.EOF
                C_acctname.Items.Add(Trim(rst.Fields("acctname").Value.ToString))
                ' The arrays hold indexes 0 to 1000. A 1001st row raises an error, which the
                ' handler reports. Its name is already in the combo but its array entries are not
                ' set.
                v_Tdestdataname(i) = Trim(rst.Fields("dwname").Value.ToString)
                v_Tolapname(i) = Trim(rst.Fields("olapname").Value.ToString)
                v_asserver(i) = Trim(rst.Fields("asserver").Value.ToString)
                rst.MoveNext()
                i = i + 1
            End While
        End If
Exit_Renamed:
        rst = Nothing
        If Not destConn Is Nothing AndAlso destConn.State <> ADODB.ObjectStateEnum.adStateClosed Then destConn.Close()
        destConn = Nothing

        Exit Sub
err_Renamed:
        TipMsg(Err.Description, Tips.提示)
        ' After an error the recordset and connection references are still cleared.
        Resume Exit_Renamed
    End Sub

    Private Sub cboKPIName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboKPIName.TextChanged
        If cboKPIName.Text = "" Then

            btnAddKPI.Enabled = True
            btnDelKPI.Enabled = False
            txtKPIName.Enabled = True
        Else
            btnAddKPI.Enabled = True
            btnDelKPI.Enabled = True
            txtKPIName.Enabled = False
            ' With no account connection there is nothing to look the name up in, so the editors
            ' keep whatever they show.
            If connsource = "" Then Exit Sub
            vKPIName = Trim(cboKPIName.Text)
            txtKPIName.Text = vKPIName

            conn = New ADODB.Connection
            conn.Open(connsource)

            sql = "select isSQL,Conn,SQLContent from t_uniquekpi where KPIName ='" & Replace(vKPIName, "'", "''") & "' "


            rst = conn.Execute(sql)

            ' When no row matches, visSQL, vConn and vSQLContent keep their previous values, and
            ' the branches below use them.
            If Not rst.EOF Then

                visSQL = Trim(rst.Fields("isSQL").Value.ToString)
                vConn = Trim(rst.Fields("Conn").Value.ToString)
                vSQLContent = Trim(rst.Fields("SQLContent").Value.ToString)

            End If
            conn.Close()

            ' Only the values "SQL" and "MDX" are recognised. Any other value leaves both radio
            ' buttons and editors unchanged.
            If visSQL = "SQL" Then

                rdoSQL.Checked = True
                rdoMDX.Checked = False
                txtConn.Text = vConn
                txtSQL.Text = vSQLContent
            End If

            If visSQL = "MDX" Then
                rdoSQL.Checked = False
                rdoMDX.Checked = True

                ' The saved MDX is split back into its parts by the exact separators btnSave_Click
                ' writes, so both methods must change together. For "SELECT a ON ROWS, b ON
                ' COLUMNS  FROM c", "SELECT " is at 1 and " ON ROWS, " at 9, so the rows text
                ' starts at 8 with length 9-1-1-6 = 1, giving "a".
                txtMDXRows.Text = Mid(vSQLContent, InStr(vSQLContent, "SELECT ") + 7, InStr(vSQLContent, " ON ROWS, ") - 1 - InStr(vSQLContent, "SELECT ") - 6)
                ' This starts one character early: with " ON ROWS, " at 9 and " ON COLUMNS " at
                ' 20, the columns text is Mid(s, 18, 2) = " b". The leading space is removed again
                ' by the Trim on save.
                txtMDXColumns.Text = Mid(vSQLContent, InStr(vSQLContent, " ON ROWS, ") + 9, InStr(vSQLContent, " ON COLUMNS ") - InStr(vSQLContent, " ON ROWS, ") - 9)

                ' btnSave_Click writes " WHERE " only when the WHERE box is non-empty, so its
                ' absence means everything after " FROM " is the cube part.
                If InStr(vSQLContent, " WHERE ") > 0 Then
                    txtMDXFrom.Text = Mid(vSQLContent, InStr(vSQLContent, " FROM ") + 6, InStr(vSQLContent, " WHERE ") - InStr(vSQLContent, " FROM ") - 6)

                    ' This takes every character after " WHERE " (7 characters). For a length of
                    ' 40 with " WHERE " at 30, Right takes 40-30-6 = 4 characters.
                    txtMDXWhere.Text = Microsoft.VisualBasic.Right(vSQLContent, Len(vSQLContent) - InStr(vSQLContent, " WHERE ") - 6)
                Else
                    txtMDXFrom.Text = Mid(vSQLContent, InStr(vSQLContent, " FROM ") + 6)
                    txtMDXWhere.Text = ""
                End If
            End If


        End If

    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click

        Dim Ans As Integer

        If rdoSQL.Checked = True Then
            vKPIName = Trim(txtKPIName.Text)
            visSQL = "SQL"
            vConn = Trim(txtConn.Text)
            ' Line breaks are removed so the connection string is stored on one line.
            vConn = Replace(vConn, Chr(13), "")
            vConn = Replace(vConn, Chr(10), "")
            ' The value is placed inside a single-quoted SQL literal, so each quote is doubled
            ' here.
            vConn = Replace(vConn, "'", "''")
            vSQLContent = Trim(txtSQL.Text)

            vSQLContent = Replace(vSQLContent, Chr(13), "")
            vSQLContent = Replace(vSQLContent, Chr(10), " ")
            vSQLContent = Replace(vSQLContent, "'", "''")
        End If

        If rdoMDX.Checked = True Then
            vKPIName = Trim(txtKPIName.Text)
            visSQL = "MDX"
            ' Server and catalog come from the selected account's asserver and olapname.
            vConn = "Data Source=" & Trim(txtMDXServer.Text) & ";Provider=" & Trim(txtMDXProvider.Text) & "; initial catalog=" & Trim(txtOLAP.Text)

            ' The clause order and the separators " ON ROWS, ", " ON COLUMNS ", " FROM " and "
            ' WHERE " are what cboKPIName_TextChanged searches for when the entry is loaded again.
            vSQLContent = ""
            vSQLContent = vSQLContent & " SELECT "
            vSQLContent = vSQLContent & Trim(txtMDXRows.Text) & " ON ROWS, "
            vSQLContent = vSQLContent & Trim(txtMDXColumns.Text) & " ON COLUMNS "
            vSQLContent = vSQLContent & " FROM " & Trim(txtMDXFrom.Text)
            If Trim(txtMDXWhere.Text) <> "" Then
                vSQLContent = vSQLContent & " WHERE " & Trim(txtMDXWhere.Text)
            End If


            vSQLContent = Replace(vSQLContent, Chr(13), "")
            vSQLContent = Replace(vSQLContent, Chr(10), " ")
            ' Quotes are doubled after the whole MDX text is built, so quotes typed in any of the
            ' four boxes are covered.
            vSQLContent = Replace(vSQLContent, "'", "''")

        End If

        conn = New ADODB.Connection
        conn.Open(connsource)

        sql = "select * from t_uniquekpi where KPIName ='" & Replace(vKPIName, "'", "''") & "' "
        rst = conn.Execute(sql)

        If Not rst.EOF Then


            ' A disabled txtKPIName means an existing entry was picked from the list, so it is
            ' overwritten silently. An enabled one means a name was typed, so a clash asks first.
            If txtKPIName.Enabled Then

                Ans = TipMsg("有重名的指标，是否覆盖？", Tips.询问1)
                ' Answering No leaves the existing row untouched and nothing is written.
                If Ans = DialogResult.No Then
                    conn.Close()
                    Exit Sub
                End If
                sql = "update t_uniquekpi  set isSQL='" & visSQL & "',Conn='" & vConn & "',SQLContent='" & vSQLContent & "' where KPIName='" & Replace(vKPIName, "'", "''") & "' "
            Else

                sql = "update t_uniquekpi  set isSQL='" & visSQL & "',Conn='" & vConn & "',SQLContent='" & vSQLContent & "' where KPIName='" & Replace(vKPIName, "'", "''") & "'"
            End If

        Else
            ' This runs only when no row has this KPIName.
            sql = "insert into t_uniquekpi(KPIName ,isSQL,Conn,SQLContent) values('" & Replace(vKPIName, "'", "''") & "','" & visSQL & "','" & vConn & "','" & vSQLContent & "')"
        End If
        rst = conn.Execute(sql)

        TipMsg("已保存", Tips.提示)
        cboKPIName.Items.Clear()
        sql = "select KPIName from t_uniquekpi "
        rst = conn.Execute(sql)

        If rst.EOF Then

        Else
            rst.MoveFirst()

            While Not rst.EOF
                cboKPIName.Items.Add(Trim(rst.Fields("KPIName").Value.ToString))
                rst.MoveNext()
            End While
        End If
        conn.Close()
        ' Clearing the text raises TextChanged when it was not already empty, which re-enables
        ' txtKPIName and disables delete.
        cboKPIName.Text = ""

    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnDelKPI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelKPI.Click

        vKPIName = cboKPIName.Text
        conn = New ADODB.Connection
        conn.Open(connsource)

        sql = "delete t_uniquekpi where  KPIName='" & Replace(vKPIName, "'", "''") & "'"
        conn.Execute(sql)

        TipMsg("已删除", Tips.提示)
        cboKPIName.Items.Clear()
        sql = "select KPIName from t_uniquekpi "
        rst = conn.Execute(sql)

        If rst.EOF Then

        Else
            rst.MoveFirst()

            While Not rst.EOF
                cboKPIName.Items.Add(Trim(rst.Fields("KPIName").Value.ToString))
                rst.MoveNext()
            End While
        End If
        conn.Close()
        ' The list is rebuilt from the table and the selection is cleared, which returns the form
        ' to new-entry mode.
        cboKPIName.Text = ""
    End Sub

    Private Sub btnAddKPI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddKPI.Click

        txtKPIName.Enabled = True
        rdoSQL.Enabled = True
        rdoSQL.Checked = True

        rdoMDX.Enabled = True
        rdoMDX.Checked = False


    End Sub


    Private Sub rdoSQL_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoSQL.CheckedChanged

        If rdoSQL.Checked Then
            GroupBoxSQL.Enabled = True
            GroupBoxSQL.Visible = True
            labTestTime.Text = "输入SQL测试用时间(####-##-##)："
            labTestTimeStart.Text = "起始："
            labTestTimeEnd.Text = "结束："
            txtTestTimeStart.Text = ""
            txtTestTimeEnd.Text = ""
        Else

            GroupBoxSQL.Enabled = False
            GroupBoxSQL.Visible = False
        End If

    End Sub

    Private Sub rdoMDX_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoMDX.CheckedChanged

        If rdoMDX.Checked Then
            groupboxMDX.Enabled = True
            groupboxMDX.Visible = True
            labTestTime.Text = "输入MDX测试用时间及机构条件："
            labTestTimeStart.Text = "时间："
            labTestTimeEnd.Text = "机构："
            txtTestTimeStart.Text = ""
            txtTestTimeEnd.Text = ""
        Else
            groupboxMDX.Enabled = False
            groupboxMDX.Visible = False
            Exit Sub
        End If

        rptOlapServer = Trim(txtMDXServer.Text)
        rptOlap = Trim(txtOLAP.Text)
        rptProvider = Trim(txtMDXProvider.Text)

        Dim DB As String

        DB = cboCube.Text

        On Error GoTo ConnectToOlap_err
        ' The cube catalog is not in this string. It is applied through DefaultDatabase after
        ' Open.
        rptConnStr = "Provider=" & rptProvider & ";Data Source=" & rptOlapServer & ";Client Cache Size=25;Auto Synch Period=10000"

        'open connection
        If molap_cnActiveConnection Is Nothing Then
            'create a connection object
            molap_cnActiveConnection = New ADODB.Connection

        ElseIf molap_cnActiveConnection.State <> 0 Then
            'state=0 means closed, everything else means open
            'here we'll close the connection so we can open it again with the new info
            molap_cnActiveConnection.Close()
        End If
        ' The shared connection is reopened each time MDX is chosen, so a changed server or
        ' provider takes effect.
        molap_cnActiveConnection.Open(rptConnStr)
        molap_cnActiveConnection.DefaultDatabase = rptOlap

        'open catalog
        molap_ctActiveCatalog = New ADOMD.Catalog
        molap_ctActiveCatalog.ActiveConnection = molap_cnActiveConnection
        cboCube.Items.Clear()

        With molap_ctActiveCatalog.CubeDefs
            For i = 0 To .Count - 1
                cboCube.Items.Add(.Item(i).Name)
                ' If the previously shown cube name is still present it is reselected. Setting
                ' SelectedIndex raises cboCube_SelectedIndexChanged.
                If .Item(i).Name = DB Then
                    cboCube.SelectedIndex = i
                End If
            Next
        End With

        'clear off metadata
        If cboCube.SelectedIndex < 0 Then
            tvwCube.Nodes.Clear()
            ' The placeholder node has no Tag, so double-clicking it does nothing.
            tvwCube.Nodes.Add("key", "<No Cube Selected>", 0)
            tvwCube.Enabled = False
        End If

        Exit Sub

ConnectToOlap_err:
        ' Err.Clear leaves no pending error after the message.
        TipMsg("ConnectToOlapError:" & vbCr & "Err.Source" & Err.Source & vbCr & "Err.Description" & Err.Description, Tips.提示)
        Err.Clear()
    End Sub

    Private Sub btnGetConn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGetConn.Click
        Dim DBConnectionString As String

        adoconn = New ADODB.Connection

        ' An empty string is always passed, so the dialog always starts blank; a cancel keeps
        ' txtConn.
        DBConnectionString = BuildAdoConnection("")
        If DBConnectionString <> "" Then txtConn.Text = DBConnectionString

    End Sub

    ''' <summary>
    ''' An empty argument opens the new-connection dialog, and a non-empty one edits that string.
    ''' </summary>
    Private Function BuildAdoConnection(ByVal ConnectionString As String) As String
        On Error GoTo err_Renamed


        Dim objConn As ADODB.Connection
        Dim objDataLinks As MSDASC.DataLinks

        If Trim(ConnectionString) <> "" Then

            ' create an ADO connection object with a known connection string
            objConn = New ADODB.Connection
            objConn.ConnectionString = ConnectionString


            objDataLinks = New MSDASC.DataLinks
            ' Handing over the form's window handle makes the data link dialog owned by this form.
            objDataLinks.hWnd = Me.Handle.ToInt32

            ' call PromptEdit, passing our established connection object 
            ' as an argument. If the user clicks Cancel, this function 
            ' will return False; otherwise, the connection string 
            ' will be updated with any changes she 
            ' might have made inside the Dialog.
            If objDataLinks.PromptEdit(objConn) Then
                BuildAdoConnection = objConn.ConnectionString
            Else
                ' No changes were made; simply return the original 
                ' connection string.
                BuildAdoConnection = ConnectionString
            End If

            ' Release the datalinks object and the connection object.
            objDataLinks = Nothing
            objConn = Nothing

        Else

            objDataLinks = New MSDASC.DataLinks
            objDataLinks.hWnd = Me.Handle.ToInt32

            ' If the dialog is cancelled objConn is Nothing, and reading its ConnectionString
            ' raises error 91. The handler then leaves, so the function returns an empty string.
            objConn = objDataLinks.PromptNew

            BuildAdoConnection = objConn.ConnectionString

            ' Release the datalinks object and the connection object.
            objDataLinks = Nothing
            objConn = Nothing

        End If
Exit_Renamed:
        ' we need to clean up so that user can open a dialog next time
        ' around. If we do not reset these to nothing, we find
        ' that the DLL remembers what the values were previously.

        On Error Resume Next
        If Not objConn Is Nothing Then
            objConn = Nothing
        End If
        If Not objDataLinks Is Nothing Then
            objDataLinks = Nothing
        End If
        On Error GoTo 0
        Exit Function
err_Renamed:
        Select Case Err.Number
            ' Error number 0 is not a real error, so execution continues after the statement that
            ' jumped here.
            Case 0
                Resume Next
            ' For this error the connection string is cleared and Resume retries the statement
            ' that failed.
            Case -2147217805
                objConn.ConnectionString = ""
                Resume
            Case 91
                Resume Exit_Renamed
            Case Else
                TipMsg("Error:   " & Err.Number & (vbCrLf & vbCrLf) & Err.Description, Tips.提示)
                Resume Exit_Renamed
        End Select
    End Function
    ''' <summary>
    ''' Only ArgumentException is caught. Other failures from Fill propagate to the caller.
    ''' </summary>
    Private Function GetData(ByVal sqlCommand As String, ByVal reportconnstr As String) As System.Data.DataTable

        Try
            Dim SQLConn As New SqlConnection(reportconnstr)

            Dim sqlComm As New SqlCommand(sqlCommand, SQLConn)
            Dim sqlDa As New SqlDataAdapter()
            sqlDa.SelectCommand = sqlComm
            Dim dtData As New DataTable()
            dtData.Locale = CultureInfo.InvariantCulture
            sqlDa.Fill(dtData)
            ' Save becomes available only after a query has filled a table without error.
            btnSave.Enabled = True

            Return dtData

        Catch aex As ArgumentException

            btnSave.Enabled = False
            TipMsg(aex.Message, Tips.提示)
            ' An empty table is returned instead of Nothing, so callers can bind it directly.
            Return New DataTable
        End Try

    End Function

    Private Sub cboCube_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCube.SelectedIndexChanged
        Dim nod As TreeNode

        'If the selected index changes, we need to repopulate the tree
        On Error GoTo Load_err
        If cboCube.Text = vbNullString Then
            ' ClearMetadata also empties the cube list, not only the tree.
            ClearMetadata()
        Else

            'First clear off the TreeView and all associated collections
            tvwCube.Nodes.Clear()

            'Retrieve a reference to the selected cube
            With molap_ctActiveCatalog.CubeDefs.Item(cboCube.Text)

                tvwCube.Enabled = True

                'Add a root node for the cube
                nod = tvwCube.Nodes.Add(.Name)

                'OLAP Services/PTS uses unique names like [Store].[All Stores].[...] 
                'MDX likes unique names like [Store].[All Stores] with no trailing dots
                'It's a pain trying to figure out which class has what name, as well
                With nod
                    .ImageIndex = imgIcons.icoCube
                    .SelectedImageIndex = imgIcons.icoCube
                    .Tag = sGetLegalName(nod.Text)
                    'Place a dummy child below this node, so that it'll expand
                    AddDummyChild(nod)
                    .Expand()

                End With

            End With
        End If
        txtSelectedTag.Text = Trim(cboCube.Text)
        Exit Sub
Load_err:
        TipMsg("Unable to retrieve metadata for the cube " & cboCube.Text, Tips.提示)
    End Sub

    Public Sub ClearMetadata()

        cboCube.Items.Clear()
        tvwCube.Nodes.Clear()
        tvwCube.Nodes.Add("key", "<No Cube Selected>", 0)
        tvwCube.Enabled = False


    End Sub

    Private Sub AddDummyChild(ByVal node As TreeNode)

        Dim nodChild As TreeNode
        nodChild = node.Nodes.Add(vbNullString)
        nodChild.Expand()

    End Sub

    Private Sub tvwCube_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles tvwCube.BeforeExpand

        'Expanding a node on the treeview

        'First check to see if we haven't already gathered the group

        On Error GoTo expand_err
        If Not fChildrenPopulated(e.Node) Then
            PopulateNode(e.Node)
        End If
        Exit Sub

expand_err:
        TipMsg("Unable to expand node." & e.Node.Text, Tips.提示)

    End Sub

    Private Sub PopulateNode(ByVal node As TreeNode)

        Dim oDimension As ADOMD.Dimension
        Dim oHierarchy As ADOMD.Hierarchy
        Dim oLevel As ADOMD.Level
        Dim oMember As ADOMD.Member
        Dim nodChild As TreeNode
        Dim obj As Object
        Dim oCube As ADOMD.CubeDef
        Dim oHier As ADOMD.Hierarchy
        Dim oDim As ADOMD.Dimension
        Dim iiconBase As imgIcons
        Dim icolevelicon As imgIcons
        Dim i As Long

        On Error GoTo PopulateErr

        'Remove the dummy child that was previously added
        With tvwCube.Nodes
            ' This relies on the placeholder being the only child at index 0 when the node is
            ' first expanded.
            .Remove(node.Nodes.Item(0))

            ' The node's ADOMD object decides which kind of children are listed: dimensions,
            ' hierarchies, levels or members.
            obj = oGetAssociatedObject(node)

            If TypeOf obj Is ADOMD.CubeDef Then

                oCube = obj
                For Each oDimension In oCube.Dimensions
                    'Add the child node
                    nodChild = node.Nodes.Add(oDimension.Name)
                    'OLAP Services/PTS uses unique names like [Store].[All Stores].[...] 
                    'MDX likes unique names like [Store].[All Stores] with no trailing dots
                    'It's a pain trying to figure out which class has what name, as well
                    With nodChild
                        .ImageIndex = imgIcons.icoDimension
                        .SelectedImageIndex = imgIcons.icoDimension
                        .Tag = oDimension.UniqueName
                        'Place a dummy child below this node, so that it'll get expandable
                        AddDummyChild(nodChild)
                    End With
                Next

            ElseIf TypeOf obj Is ADOMD.Dimension Then

                oDim = obj
                For Each oHier In oDim.Hierarchies
                    'Add the child node
                    nodChild = node.Nodes.Add(oHier.Name)
                    'OLAP Services/PTS uses unique names like [Store].[All Stores].[...] 
                    'MDX likes unique names like [Store].[All Stores] with no trailing dots
                    'It's a pain trying to figure out which class has what name, as well
                    With nodChild
                        .ImageIndex = imgIcons.icoHierarchy
                        .SelectedImageIndex = imgIcons.icoHierarchy
                        .Tag = oHier.UniqueName
                        'Place a dummy child below this node, so that it'll get expandable
                        AddDummyChild(nodChild)
                    End With
                Next

            ElseIf TypeOf obj Is ADOMD.Hierarchy Then

                iiconBase = imgIcons.icoLevel1

                oHierarchy = obj
                For Each oLevel In oHierarchy.Levels

                    ' A LEVEL_TYPE of 1 is treated as the All level, and icons of the levels after
                    ' it are offset from icoLevelAll instead of icoLevel1.
                    If CInt(oLevel.Properties("LEVEL_TYPE").Value) = 1 Then
                        icolevelicon = imgIcons.icoLevelAll
                        iiconBase = imgIcons.icoLevelAll

                    Else
                        If oLevel.Name = "MeasuresLevel" Then
                            icolevelicon = imgIcons.icoLevel1
                        Else
                            ' The icon is the base plus LEVEL_NUMBER, capped at icoLevel16. With
                            ' an All level, LEVEL_NUMBER 2 gives icoLevelAll + 2.
                            icolevelicon = CType(CInt(iiconBase) + CInt(oLevel.Properties("LEVEL_NUMBER").Value), imgIcons)
                            If icolevelicon > imgIcons.icoLevel16 Then
                                icolevelicon = imgIcons.icoLevel16
                            End If
                        End If

                    End If

                    'Add the child node
                    nodChild = node.Nodes.Add(oLevel.Name)
                    'OLAP Services/PTS uses unique names like [Store].[All Stores].[...] 
                    'MDX likes unique names like [Store].[All Stores] with no trailing dots
                    'It's a pain trying to figure out which class has what name, as well
                    With nodChild
                        .ImageIndex = icolevelicon
                        .SelectedImageIndex = icolevelicon
                        .Tag = oLevel.UniqueName
                        'Place a dummy child below this node, so that it'll get expandable
                        AddDummyChild(nodChild)
                    End With
                Next


            ElseIf TypeOf obj Is ADOMD.Level Then

                oLevel = obj
                'Measures
                If oLevel.Name = "MeasuresLevel" Then
                    icolevelicon = imgIcons.icoMeasure
                Else
                    'Must be a member
                    icolevelicon = imgIcons.icoMember
                End If

                'Count the members so that no more than 3000
                'are added to the treeview
                i = 0

                For Each oMember In oLevel.Members
                    i = i + 1
                    ' At most 3000 members are shown. Reaching the 3001st adds a marker node
                    ' instead and stops.
                    If i > 3000 Then
                        nodChild = node.Nodes.Add("(More members exist than can be displayed)")
                        Exit For
                    End If

                    'Add the child node
                    nodChild = node.Nodes.Add(oMember.Name)
                    'OLAP Services/PTS uses unique names like [Store].[All Stores].[...] 
                    'MDX likes unique names like [Store].[All Stores] with no trailing dots
                    'It's a pain trying to figure out which class has what name, as well
                    With nodChild
                        .ImageIndex = icolevelicon
                        .SelectedImageIndex = icolevelicon
                        .Tag = oMember.UniqueName
                        'Place a dummy child below this node, so that it'll get expandable
                        If oMember.ChildCount > 0 Then AddDummyChild(nodChild)
                    End With
                Next


            ElseIf TypeOf obj Is ADOMD.Member Then

                'members have other members


                For Each oMember In CType(obj, ADOMD.Member).Children
                    'Add the child node
                    nodChild = node.Nodes.Add(oMember.Name)
                    'OLAP Services/PTS uses unique names like [Store].[All Stores].[...] 
                    'MDX likes unique names like [Store].[All Stores] with no trailing dots
                    'It's a pain trying to figure out which class has what name, as well
                    With nodChild
                        .ImageIndex = imgIcons.icoMember
                        .SelectedImageIndex = imgIcons.icoMember
                        .Tag = oMember.UniqueName
                        'Place a dummy child below this node, so that it'll get expandable
                        If oMember.ChildCount > 0 Then AddDummyChild(nodChild)
                    End With
                Next

            Else

                'What could it be?
                Debug.Assert(False)

            End If

        End With

        Exit Sub

PopulateErr:
        ' The error is shown as a child node instead of a message, and the placeholder may already
        ' be gone.
        nodChild = node.Nodes.Add("error:" & Err.Description)

    End Sub

    Private Sub txt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMDXWhere.GotFocus, txtMDXFrom.GotFocus, txtMDXColumns.GotFocus, txtMDXRows.GotFocus

        Dim txt As TextBox

        txt = CType(sender, TextBox)
        ' The designer sets each MDX text box's Tag to its own name, and the comparison ignores
        ' case. cur records which clause box had focus last.
        Select Case LCase(CStr(txt.Tag))
            Case LCase("txtMDXRows")
                cur = "txtMDXRows"
            Case LCase("txtMDXColumns")
                cur = "txtMDXColumns"
            Case LCase("txtMDXFrom")
                cur = "txtMDXFrom"
            Case LCase("txtMDXWhere")
                cur = "txtMDXWhere"
        End Select


    End Sub

    Private Sub tvwCube_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvwCube.NodeMouseClick

    End Sub

    Private Sub tvwCube_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvwCube.NodeMouseDoubleClick

        'Double clicking on a node puts its unique name
        'into the tag textbox
        Dim strTrimmedNodeTag As String

        ' Placeholder, marker and "<No Cube Selected>" nodes carry no Tag.
        If e.Node.Tag Is Nothing Then Exit Sub
        strTrimmedNodeTag = Trim(e.Node.Tag.ToString)

        'Put it in the tag textbox so the user can copy it easily
        'since we can't put it on the clipboard by default
        txtSelectedTag.Text = strTrimmedNodeTag
    End Sub

    Private Sub cboKPIName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboKPIName.SelectedIndexChanged

    End Sub
End Class
