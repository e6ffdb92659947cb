''' <summary>
''' Lets the user connect to a database server and pick an account, then opens the maintenance forms
''' for that account. The connection test reads every row of the multidatabase table into the
''' account list and into the parallel arrays below. Choosing an account copies that row's values
''' into shared variables and the read-only boxes, and enables the form buttons. So the test must
''' run before any selection. Closing this form also closes the other forms it opens.
''' </summary>
Public Class frmlogin
    ''' <summary>
    ''' Parallel arrays filled from 1, so slot 0 stays unused and combo item i lives in slot i+1;
    ''' slots run up to 1000.
    ''' </summary>
    Private v_db(1000) As String '数据库名
  Private v_olap(1000) As String
  Private v_olapserver(1000) As String '分析服务器名
  Private v_sourceservername(1000) As String '源数据库
  Private v_sourceusername(1000) As String
  Private v_sourceuserpass(1000) As String
  Private v_sourcedataname(1000) As String
  ''' <summary>
  ''' Closing the login form also closes these other forms.
  ''' </summary>
  Private Sub Me_FormClosing(ByVal send As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    frmProject.Close()
    frmrpt_format.Close()
    frmrpt_right.Close()
    frmrpt_MDX.Close()
    frmrpt_facttoplan.Close()
  End Sub

  Private Sub btnFormat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFormat.Click
    frmrpt_format.Show()
  End Sub

  Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
    Close()
  End Sub

  Private Sub btnRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRight.Click
    frmrpt_right.Show()
  End Sub
  Private Sub GroupBox2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)

  End Sub

  Private Sub btnReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProject.Click
    frmProject.Show()
  End Sub

  Private Sub btnReport_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReport.Click
    frmReport.Show()
  End Sub

  Private Sub btnConnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConnTest.Click


    ' The list is emptied but the arrays are not; each reload overwrites slots from 1 onward.
    cboAcctName.Items.Clear()
    cboAcctName.Text = ""
    ' Any error below jumps to L1, which shows the message and then resumes at the cleanup in L0.
    On Error GoTo L1
    Dim cf As New ADODB.Connection
    Dim sql As String
    Dim rs As ADODB.Recordset
    Dim cntacct As Integer


    destservername = txtDBServer.Text
    destusername = txtUserName.Text
    destuserpass = txtPassword.Text
    ' The server, user and password come from the text boxes, and the catalog comes from
    ' defaultdw.
    conndest = "Provider=SQLOLEDB.1;Password=" & destuserpass & ";Persist Security Info=False;User ID=" & destusername & ";Initial Catalog=" & defaultdw & ";Data Source=" & destservername
    cf.Open(conndest)
    sql = "select acctname,dwname,olapname,asserver,databasename,sourceservername,sourceusername,sourceuserpass from multidatabase "
    rs = cf.Execute(sql)
    If Not rs.EOF Then
      rs.MoveFirst()
      ' Starting at 1 puts row n in slot n, while the combo holds the same row at index n-1.
      cntacct = 1
      While Not rs.EOF
        cboAcctName.Items.Add(Trim(rs.Fields(0).Value.ToString))
        v_db(cntacct) = Trim(rs.Fields(1).Value.ToString)
        v_olap(cntacct) = Trim(rs.Fields(2).Value.ToString)
        v_olapserver(cntacct) = Trim(rs.Fields("asserver").Value.ToString)
        v_sourceservername(cntacct) = Trim(rs.Fields("sourceservername").Value.ToString)
        v_sourceusername(cntacct) = Trim(rs.Fields("sourceusername").Value.ToString)
        v_sourceuserpass(cntacct) = Trim(rs.Fields("sourceuserpass").Value.ToString)
        v_sourcedataname(cntacct) = Trim(rs.Fields("databasename").Value.ToString)
        rs.MoveNext()
        cntacct = cntacct + 1
      End While
    End If
L0:
    ' rs is still Nothing if the failure came before Execute, so it is checked first.
    If Not rs Is Nothing AndAlso rs.State <> ADODB.ObjectStateEnum.adStateClosed Then rs.Close()
    If cf.State <> ADODB.ObjectStateEnum.adStateClosed Then cf.Close()
    rs = Nothing
    cf = Nothing
    Exit Sub
L1:
    TipMsg(Err.Description, Tips.提示)
    ' Resume clears the error and runs the cleanup, so the connection is closed on failure as
    ' well.
    Resume L0
  End Sub

  ''' <summary>
  ''' The password box is locked and shows the stored password. The feature buttons stay off until
  ''' an account is chosen.
  ''' </summary>
  Private Sub frmlogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    txtDBServer.Enabled = True
    txtDBServer.Text = destservername
    txtUserName.Enabled = True : txtUserName.Text = "sa"
    txtPassword.Enabled = False : txtPassword.Text = destuserpass
    btnConnTest.Enabled = True
    cboAcctName.Enabled = True : cboAcctName.Items.Clear()
    cboDB.Enabled = False : cboDB.Text = ""
    cboOlap.Enabled = False : cboOlap.Text = ""
    cboOlapServer.Enabled = False : cboOlapServer.Text = ""

    btnProject.Enabled = False
    btnRight.Enabled = False
    btnFormat.Enabled = False
    btnReport.Enabled = False

  End Sub


  Private Sub cboAcctName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboAcctName.SelectedIndexChanged
    ' Index 0, the first account, reads slot 1, which holds the first row loaded.
    sourceservername = v_sourceservername(cboAcctName.SelectedIndex + 1)
    sourceusername = v_sourceusername(cboAcctName.SelectedIndex + 1)
    sourceuserpass = v_sourceuserpass(cboAcctName.SelectedIndex + 1)
    sourcedataname = v_sourcedataname(cboAcctName.SelectedIndex + 1)
    cboDB.Text = v_db(cboAcctName.SelectedIndex + 1)
    cboOlap.Text = v_olap(cboAcctName.SelectedIndex + 1)
    cboOlapServer.Text = v_olapserver(cboAcctName.SelectedIndex + 1)
    ' The buttons are turned on only when an account name is shown.
    If cboAcctName.Text <> "" Then
      btnProject.Enabled = True
      btnRight.Enabled = True
      btnFormat.Enabled = True
      btnReport.Enabled = True
    End If
  End Sub

End Class
