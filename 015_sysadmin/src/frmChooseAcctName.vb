''' <summary>
''' Lets the user connect to a destination SQL Server, load every row of the multidatabase table,
''' and choose an account name from that list. Each row's warehouse, OLAP and source-database
''' settings are cached in parallel arrays. Picking an entry copies that row's source connection
''' values into shared variables and shows its warehouse and OLAP fields. The four buttons that open
''' other forms are enabled only after a successful query, and closing this form closes those forms
''' too.
''' </summary>
Public Class frmChooseAcctName

    ''' <summary>
    ''' These are parallel arrays with one slot per multidatabase row, filled from index 1 and never
    ''' at index 0, so combo index n maps to array slot n+1.
    ''' </summary>
    Dim v_acctnamedw() As String
    Dim v_olap() As String
    Dim v_olapserver() As String
    '2008年1月10日修改增加数据源变量
    Dim v_sourceservername() As String
    Dim v_sourceusername() As String
    Dim v_sourceuserpass() As String
    Dim v_sourcedataname() As String
    ''' <summary>
    ''' Closes the four forms this one can open, so none of them stay open after it.
    ''' </summary>
    Private Sub frmChooseAcctName_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        frmProject.Close()
        frmrpt_right.Close()
        frmrpt_format.Close()
        frmReport.Close()
    End Sub

    ''' <summary>
    ''' Server and password come from the shared dest variables and the user name is fixed to "sa".
    ''' The four form buttons stay disabled until a connection succeeds.
    ''' </summary>
    Private Sub frmChooseAcctName_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtAcctNameServer.Enabled = True
        txtAcctNameServer.Text = destservername
        txtAcctNameUsername.Enabled = True
        txtAcctNameUsername.Text = "sa"
        txtAcctNamePassword.Enabled = False
        txtAcctNamePassword.Text = destuserpass
        btnAcctNameConn.Enabled = True
        cboAcctName.Enabled = True
        cboAcctName.Items.Clear()
        txtAcctNameDw.Enabled = False
        txtAcctNameDw.Text = ""
        txtOlap.Enabled = False
        txtOlap.Text = ""
        txtOlapServer.Enabled = False
        txtOlapServer.Text = ""
        btnFrmProject.Enabled = False
        btnFrmRpt_right.Enabled = False
        btnFrmRpt_format.Enabled = False
        btnFrmReport.Enabled = False
    End Sub

    Private Sub btnFrmProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFrmProject.Click
        frmProject.Show()
    End Sub

    Private Sub btnFrmRpt_right_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFrmRpt_right.Click
        frmrpt_right.Show()
    End Sub

    Private Sub btnFrmRpt_format_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFrmRpt_format.Click
        frmrpt_format.Show()
    End Sub

    Private Sub btnFrmReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFrmReport.Click
        frmReport.Show()

    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub btnAcctNameConn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAcctNameConn.Click
        Dim rs As ADODB.Recordset
        Dim conn As New ADODB.Connection
        Dim sqlstr As String
        Dim i As Integer
        ' The list is cleared before connecting, so a failed attempt leaves it empty instead of
        ' showing the previous rows.
        cboAcctName.Items.Clear()
        cboAcctName.Text = ""
        On Error GoTo ErrProc
        ' The typed values are written to the shared dest variables and conndest before the open,
        ' so they are kept even if the open fails.
        destservername = txtAcctNameServer.Text
        destusername = txtAcctNameUsername.Text
        destuserpass = txtAcctNamePassword.Text
        conndest = "Provider=SQLOLEDB.1;Password=" & destuserpass & ";Persist Security Info=False;User ID=" & destusername & ";Initial Catalog=" & defaultdw & ";Data Source=" & _
                  destservername
        conn.Open(conndest)
        '多维数据库名
        '2008年1月9日修改增加查询数据源具体信息
        sqlstr = "select acctname,dwname,olapname,asserver,databasename,sourceservername,sourceusername,sourceuserpass from multidatabase "
        rs = conn.Execute(sqlstr)
        ' The first row's values fill the text fields directly as a default before the loop builds
        ' the list.
        If Not rs.EOF Then
            rs.MoveFirst()
            cboAcctName.Text = Trim(rs.Fields(0).Value.ToString)
            txtAcctNameDw.Text = Trim(rs.Fields(1).Value.ToString)
            txtOlap.Text = Trim(rs.Fields(2).Value.ToString)
            txtOlapServer.Text = Trim(rs.Fields("asserver").Value.ToString)
            ' The index starts at 1 to match the +1 mapping used on selection. For example, three
            ' rows give arrays whose slots 1 to 3 are filled.
            i = 1
            While Not (rs.EOF)
                cboAcctName.Items.Add(Trim(rs.Fields(0)))
                '资源数据库建立数组
                ReDim Preserve v_acctnamedw(i)
                ReDim Preserve v_olap(i)
                ReDim Preserve v_olapserver(i)
                ReDim Preserve v_sourceservername(i)
                ReDim Preserve v_sourceusername(i)
                ReDim Preserve v_sourceuserpass(i)
                ReDim Preserve v_sourcedataname(i)
                v_acctnamedw(i) = Trim(rs.Fields(1).Value.ToString)
                v_olap(i) = Trim(rs.Fields(2).Value.ToString)
                v_olapserver(i) = Trim(rs.Fields("asserver").Value.ToString)
                '2008年1月9日增加
                v_sourceservername(i) = Trim(rs.Fields("sourceservername").Value.ToString)
                v_sourceusername(i) = Trim(rs.Fields("sourceusername").Value.ToString)
                v_sourceuserpass(i) = Trim(rs.Fields("sourceuserpass").Value.ToString)
                v_sourcedataname(i) = Trim(rs.Fields("databasename").Value.ToString)
                rs.MoveNext()
                i = i + 1
            End While
        End If
        ' This is reached only when both the open and the query succeed, including when the table
        ' has no rows.
        btnFrmProject.Enabled = True
        btnFrmRpt_right.Enabled = True
        btnFrmRpt_format.Enabled = True
        btnFrmReport.Enabled = True
' Cleanup shared by the success and error paths. rs is still Nothing if the open failed before
' Execute ran.
EndLine:
        If Not rs Is Nothing Then
            If rs.State <> ADODB.ObjectStateEnum.adStateClosed Then rs.Close()
        End If
        If conn.State <> ADODB.ObjectStateEnum.adStateClosed Then conn.Close()
        rs = Nothing
        conn = Nothing
        Exit Sub

' Shows the error text and disables the form buttons, then resumes at EndLine so the connection is
' still closed.
ErrProc:
        TipMsg(Err.Description, Tips.提示)
        btnFrmProject.Enabled = False
        btnFrmRpt_right.Enabled = False
        btnFrmRpt_format.Enabled = False
        btnFrmReport.Enabled = False
        Resume EndLine
    End Sub

    ''' <summary>
    ''' Selecting the third entry (index 2) reads slot 3 of every array, setting the shared source
    ''' variables and the displayed warehouse and OLAP fields.
    ''' </summary>
    Private Sub cboAcctName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAcctName.SelectedIndexChanged
        '源数据库设置
        sourceservername = v_sourceservername(cboAcctName.SelectedIndex + 1)
        sourceusername = v_sourceusername(cboAcctName.SelectedIndex + 1)
        sourceuserpass = v_sourceuserpass(cboAcctName.SelectedIndex + 1)
        sourcedataname = v_sourcedataname(cboAcctName.SelectedIndex + 1)
        '资源数据库
        txtAcctNameDw.Text = v_acctnamedw(cboAcctName.SelectedIndex + 1)
        txtOlap.Text = v_olap(cboAcctName.SelectedIndex + 1)
        txtOlapServer.Text = v_olapserver(cboAcctName.SelectedIndex + 1)
    End Sub
End Class
