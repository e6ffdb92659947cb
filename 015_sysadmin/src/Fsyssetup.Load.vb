' Fsyssetup's Load and the handlers of its login boxes, account list, Text6, csubstock and exit
' button. Load joins Text12.Leave and Check1.CheckedChanged to their handlers, prefills the
' warehouse login (as the other forms of 015 do), fills the account list and its arrays from
' multidatabase (as fkpistd.loaddatabase), and for the account shown loads the settings the tabs
' edit: the t_system keys the buttons write, the inventory-age bands of t_inv_age (Text1-13, as
' Command8 writes them) and the branch list of t_branch (C_brname with v_brno and the source login
' arrays that loadacct_period and Command11 read).
Partial Public Class Fsyssetup

    Private Sub Fsyssetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddHandler Text12.Leave, AddressOf Text12_Leave
        AddHandler Check1.CheckedChanged, AddressOf Check1_CheckedChanged
        destserver.Text = destservername
        duserpass.Text = destuserpass
        loaddatabase()
    End Sub

    Private Sub destserver_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles destserver.TextChanged, duserpass.TextChanged
        changed = True
    End Sub

    Private Sub C_acctname_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles C_acctname.DropDown
        If changed Then loaddatabase()
    End Sub

    ''' <summary>The accounts of multidatabase (defaultdw); arrays from index 1 like the other forms.</summary>
    Public Sub loaddatabase()
        Dim conn As New ADODB.Connection
        Dim rs As ADODB.Recordset
        Dim i As Integer
        Try
            changed = False
            C_acctname.Items.Clear()
            C_acctname.Text = ""
            destservername = destserver.Text
            destusername = dusername.Text
            destuserpass = duserpass.Text
            conndest = "Provider=SQLOLEDB.1;Password=" & destuserpass & ";Persist Security Info=False;User ID=" & destusername & ";Initial Catalog=" & defaultdw & ";Data Source=" & destservername
            conn.Open(conndest)
            rs = conn.Execute("select acctname,dwname,olapname,asserver from multidatabase")
            i = 1
            Do While Not rs.EOF
                C_acctname.Items.Add(Trim(rs.Fields(0).Value.ToString))
                v_Tdestdataname(i) = Trim(rs.Fields(1).Value.ToString)
                v_olapname(i) = Trim(rs.Fields(2).Value.ToString)
                v_asserver(i) = Trim(rs.Fields(3).Value.ToString)
                rs.MoveNext()
                i = i + 1
            Loop
            conn.Close()
            If C_acctname.Items.Count > 0 Then C_acctname.SelectedIndex = 0
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
    End Sub

    Private Sub C_acctname_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_acctname.SelectedIndexChanged
        Tdestdataname.Text = v_Tdestdataname(C_acctname.SelectedIndex + 1)
        loadsettings()
    End Sub

    ''' <summary>The chosen account's settings; connsource points at its warehouse for the buttons.</summary>
    Public Sub loadsettings()
        Dim conn As New ADODB.Connection
        Dim rs As ADODB.Recordset
        Dim i As Integer
        Try
            connsource = "Provider=SQLOLEDB.1;Password=" & duserpass.Text & ";Persist Security Info=False;User ID=" & dusername.Text & ";Initial Catalog=" & Tdestdataname.Text & ";Data Source=" & destserver.Text
            conn.Open(connsource)
            rs = conn.Execute("select fkey,fvalue from t_system")
            Do While Not rs.EOF
                Dim v As String = Trim(rs.Fields(1).Value.ToString)
                Select Case LCase(Trim(rs.Fields(0).Value.ToString))
                    Case "substock" : csubstock.Checked = (v = "1")
                    Case "tracechange" : ctracechange.Checked = (v = "1")
                    Case "tracebatchno" : ctracebatchno.Checked = (v = "1")
                    Case "includeredout" : cincluderedout.Checked = (v = "1")
                    Case "apduedays" : Option7(IIf(v = "1", 0, 1)).Checked = True
                    Case "avgbal" : Option8(IIf(v = "day", 1, 0)).Checked = True
                    Case "acctrule" : Option9(IIf(v = "1", 0, 1)).Checked = True
                End Select
                rs.MoveNext()
            Loop
            ctracechange.Enabled = csubstock.Checked
            Dim bands() As TextBox = {Text1, Text2, Text3, Text4, Text5, Text6, Text7, Text8, Text9, Text10, Text11, Text12}
            rs = conn.Execute("select fid,start,[end],step from t_inv_age where fid between 11 and 15 order by fid")
            Do While Not rs.EOF
                i = (CInt(rs.Fields(0).Value) - 11) * 3
                If i < 12 Then
                    bands(i).Text = rs.Fields(1).Value.ToString
                    bands(i + 1).Text = rs.Fields(2).Value.ToString
                    bands(i + 2).Text = rs.Fields(3).Value.ToString
                Else
                    Text13.Text = rs.Fields(1).Value.ToString
                End If
                rs.MoveNext()
            Loop
            C_brname.Items.Clear()
            C_brname.Text = ""
            rs = conn.Execute("select fbr,fname,sourceservername,sourceusername,sourceuserpass from t_branch where databasename is not null")
            i = 1
            Do While Not rs.EOF
                C_brname.Items.Add(Trim(rs.Fields(1).Value.ToString))
                v_brno(i) = Trim(rs.Fields(0).Value.ToString)
                vsourceservername(i) = Trim(rs.Fields(2).Value.ToString)
                vsourceusername(i) = Trim(rs.Fields(3).Value.ToString)
                vsourceuserpass(i) = Trim(rs.Fields(4).Value.ToString)
                rs.MoveNext()
                i = i + 1
            Loop
            conn.Close()
            SSTab1.Enabled = True
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
    End Sub

    Private Sub Text6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Leave
        onchange1()
    End Sub

    ''' <summary>Only the step boxes are editable: each band starts where the one before ends and
    ''' ends at its start plus its step; the last band starts at the end of band 14.</summary>
    Sub onchange1()
        Text2.Text = CStr(Val(Text1.Text) + Val(Text3.Text))
        Text4.Text = Text2.Text
        Text5.Text = CStr(Val(Text4.Text) + Val(Text6.Text))
        Text7.Text = Text5.Text
        Text8.Text = CStr(Val(Text7.Text) + Val(Text9.Text))
        Text10.Text = Text8.Text
        Text11.Text = CStr(Val(Text10.Text) + Val(Text12.Text))
        Text13.Text = Text11.Text
    End Sub

    ''' <summary>Transfers between warehouses only count when the age is computed per warehouse.</summary>
    Private Sub csubstock_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles csubstock.CheckedChanged
        ctracechange.Enabled = csubstock.Checked
    End Sub

    Private Sub Command4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command4.Click
        Me.Close()
    End Sub
End Class
