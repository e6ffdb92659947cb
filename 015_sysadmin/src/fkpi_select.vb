' Lets the user pick a standard KPI from the t_kpistd table and send its number and name to a
' field pair on F_cxoframe. On load, accountrefresh fills TreeView2 with one child node per row.
' It also records each row's fid and fname beside the node key in two parallel arrays, and total
' counts the rows stored. Clicking or checking a node calls nodeselect2, which maps the node key
' back to an fid through those arrays and shows that KPI's details.
Option Strict Off
Option Explicit On
Public Class fkpi_select
    Inherits System.Windows.Forms.Form
	
	Private v_menuid As String
	Private v_dimid As String
	Private v_idstd As String
    ''' <summary>
    ''' VB array bounds are inclusive, so each array starts with rows 0 to 1000 and is enlarged
    ''' when the table holds more rows.
    ''' </summary>
    Private v_menuid1(1000, 2) As String
    Private v_name1(1000, 2) As String
    Dim node As TreeNode
    ''' <summary>
    ''' Number of rows filled in both arrays by the last accountrefresh, passed to getArrValue along
    ''' with v_menuid1.
    ''' </summary>
    Dim total As Integer
	
    Private Sub fkpi_select_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        accountrefresh()
    End Sub
    Public Sub accountrefresh()
        Dim sqlstr As String
        Dim conn As New ADODB.Connection
        Dim rs2 As ADODB.Recordset
        Dim node2 As TreeNode
        conn.Open(connsource)
        sqlstr = "select * from t_kpistd order by fname"
        rs2 = conn.Execute(sqlstr)

        TreeView2.Nodes.Clear()
        node = TreeView2.Nodes.Add("0 ID", "标准指标")
        ' An empty table leaves only the root node and returns before total is reset.
        If rs2.EOF Then rs2.Close() : conn.Close() : Exit Sub
        rs2.MoveFirst()
        total = 0
        Do Until rs2.EOF
            ' total is the next free row, so once it passes the upper bound both arrays are grown
            ' together to keep their rows matching.
            If total > v_menuid1.GetUpperBound(0) Then
                v_menuid1 = growRows(v_menuid1)
                v_name1 = growRows(v_name1)
            End If
            ' The key is the numeric fid plus " ID", so fid 42 gives "42 ID", the same form as the
            ' root's "0 ID"; CLng fails on a non-numeric fid.
            node2 = node.Nodes.Add(CLng(rs2("fid").Value) & " ID", rs2("fname").Value.ToString)
            v_menuid1(total, 0) = rs2("fid").Value.ToString
            v_name1(total, 0) = rs2("fname").Value.ToString
            ' Column 1 of both arrays holds the node key, linking each tree node to column 0 of
            ' the same row.
            v_menuid1(total, 1) = node2.Name
            v_name1(total, 1) = node2.Name
            total = total + 1
            rs2.MoveNext()
        Loop
        rs2.Close()
        conn.Close()
        TreeView2.ExpandAll()
    End Sub
    Private Sub TreeView2_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView2.AfterCheck
        TreeView2.SelectedNode = e.Node
        ' Selecting the node first keeps the highlight in step with the details shown.
        Call nodeselect2(e.Node)
    End Sub

    Private Sub TreeView2_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView2.NodeMouseClick
        TreeView2.SelectedNode = e.Node
        Call nodeselect2(e.Node)
    End Sub
    Public Sub nodeselect2(ByVal nnode As TreeNode)
        Dim sqlstr As String
        Dim conn As New ADODB.Connection
        Dim cmd As New ADODB.Command
        Dim rs2 As ADODB.Recordset
        conn.Open(connsource)
        sqlstr = "select fnumber,fname,fdescription,fformular," + _
        "isnull(findstdvalue1,'') as findstdvalue1 ," + _
        "isnull(findstdvalue2,'') as findstdvalue2 ," + _
        "isnull(findstdvalue3,'') as findstdvalue3 ," + _
        "isnull(findstdvalue4,'') as findstdvalue4 ," + _
        "isnull(findstdvalue5,'') as findstdvalue5," + _
        "fpower,fsindexformular,fdrillasp,fpercent,fcalperiod " + _
        " from  t_kpistd  " + _
        " where fid=?"
        cmd.ActiveConnection = conn
        cmd.CommandText = sqlstr
        ' The fid found from the node key is sent as a bound text parameter of up to 255
        ' characters, not pasted into the SQL.
        cmd.Parameters.Append(cmd.CreateParameter("fid", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, getArrValue(v_menuid1, nnode.Name, total)))
        rs2 = cmd.Execute()
        ' When no row matches, the text boxes keep their previous values.
        If Not rs2.EOF Then
            Me.tnumber.Text = rs2("fnumber").Value.ToString
            Me.tname.Text = rs2("fname").Value.ToString
            Me.tdescription.Text = rs2("fdescription").Value.ToString
            Me.tformular.Text = rs2("fformular").Value.ToString
        End If
        rs2.Close()
        conn.Close()
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Hide()
        ' dest names the target pair. Any value other than light1 to light4 copies nothing, though
        ' the form is still hidden.
        Select Case dest
            Case "light1"
                F_cxoframe.Tlight1.Text = Me.tnumber.Text
                F_cxoframe.desclight1.Text = Me.tname.Text
            Case "light2"
                F_cxoframe.Tlight2.Text = Me.tnumber.Text
                F_cxoframe.desclight2.Text = Me.tname.Text
            Case "light3"
                F_cxoframe.Tlight3.Text = Me.tnumber.Text
                F_cxoframe.desclight3.Text = Me.tname.Text
            Case "light4"
                F_cxoframe.Tlight4.Text = Me.tnumber.Text
                F_cxoframe.desclight4.Text = Me.tname.Text
        End Select


    End Sub

    Private Sub CancelButton_Renamed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton_Renamed.Click
        ' Hiding rather than closing keeps the form and its loaded tree for the next use.
        Me.Hide()
    End Sub

End Class
