''' <summary>
''' A form for reading and changing a branch's period value on a destination SQL Server. The user
''' picks an account, and loaddatabase fills that list from the multidatabase table in
''' M_admin.defaultdw. Choosing an account calls loaddatabase1, which opens that account's database
''' and loads t_branch rows into C_brname and the parallel arrays below. Choosing a branch shows its
''' stored values, the radio buttons edit the period, and b_del writes it back with an UPDATE. State
''' is shared through M_admin and through arrays whose index is the combo's SelectedIndex + 1.
''' </summary>
Public Class fperiod
    ''' <summary>
    ''' Parallel arrays filled from index 1, so combo item n lives at index n + 1 and slot 0 is not
    ''' filled by the loaders; up to 1000 rows fit (indices 1 to 1000).
    ''' </summary>
    Dim v_databasename(1000) As String
    Dim v_Tservername(1000) As String
    Dim v_Tpassword(1000) As String
    Dim v_Tdestdataname(1000) As String
    Dim v_period(1000) As String
    Dim dd As String
    ''' <summary>
    ''' Set when the server or password text changes, so the next dropdown or key press in
    ''' C_acctname reloads accounts once instead of on every open.
    ''' </summary>
    Dim changed As Boolean


    ''' <summary>
    ''' Assigning these texts raises their TextChanged handlers when the text differs, which sets
    ''' changed, so the first open of the account list loads it; saving stays disabled until a
    ''' destination database name is shown.
    ''' </summary>
    Private Sub fperiod_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        destserver.Text = M_admin.destservername
        duserpass.Text = M_admin.destuserpass
        b_del.Enabled = False

    End Sub

    ''' <summary>
    ''' Reloads accounts only if the connection fields changed since the last load, then clears the
    ''' flag so repeated opens reuse the list.
    ''' </summary>
    Private Sub C_acctname_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles C_acctname.DropDown
        If changed Then
            dd = loaddatabase()
            changed = False
        End If

    End Sub

    Private Sub C_acctname_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C_acctname.KeyDown
        If changed Then
            dd = loaddatabase()
            changed = False
        End If


    End Sub

    ''' <summary>
    ''' Stores the selected account's database name before calling loaddatabase1, which uses
    ''' Tdestdataname.Text as its catalog, so this order is required; setting that text also enables
    ''' b_del.
    ''' </summary>
    Private Sub C_acctname_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_acctname.SelectedIndexChanged
        Tdestdataname.Text = v_Tdestdataname(C_acctname.SelectedIndex + 1)
        dd = loaddatabase1()

    End Sub


    ''' <summary>
    ''' Copies the chosen branch's stored values out of the parallel arrays, offset by one because
    ''' they start at index 1.
    ''' </summary>
    Private Sub C_brname_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_brname.SelectedIndexChanged
        Tdataname.Text = v_databasename(C_brname.SelectedIndex + 1)
        Tservername.Text = v_Tservername(C_brname.SelectedIndex + 1)
        Tpassword.Text = v_Tpassword(C_brname.SelectedIndex + 1)
        M_admin.period = v_period(C_brname.SelectedIndex + 1)

        ' Maps the stored period to a radio button: 0 to 3 map to options 0 to 3, 6 to option 4,
        ' 12 to option 5, -1 to option 6 and -2 to option 7. Other values change nothing. Val of
        ' non-numeric text gives 0, so it selects option 0. Checking a button raises
        ' option_checkedchanged, which writes the value back into v_period.
        Select Case Val(M_admin.period)
            Case 0
                Option1(0).Checked = True
            Case 1
                Option1(1).Checked = True
            Case 2
                Option1(2).Checked = True
            Case 3
                Option1(3).Checked = True
            Case 6
                Option1(4).Checked = True
            Case 12
                Option1(5).Checked = True
            Case -1
                Option1(6).Checked = True
            Case -2
                Option1(7).Checked = True
        End Select
    End Sub

    ''' <summary>
    ''' Copies every field into M_admin, builds the destination connection string and stores the
    ''' current period for the branch identified by its name plus its source database name.
    ''' </summary>
    Private Sub b_del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_del.Click
        Dim sql As String
        Try

            M_admin.sourceusername = Tusername.Text
            M_admin.sourceuserpass = Tpassword.Text
            M_admin.sourcedataname = Tdataname.Text
            M_admin.sourceservername = Tservername.Text
            M_admin.destservername = destserver.Text
            M_admin.destusername = dusername.Text
            M_admin.destuserpass = duserpass.Text

            M_admin.acctname = C_acctname.Text
            M_admin.destdataname = Tdestdataname.Text

            M_admin.conndest = "Provider=SQLOLEDB.1;" & "Password=" & M_admin.destuserpass & "" & ";Persist Security Info=False;" & "User ID=" & M_admin.destusername & "" & ";Initial Catalog=" & M_admin.destdataname & "" & ";Data Source=" & M_admin.destservername & ""
            ' Single quotes in the two text values are doubled to keep the literals intact; the
            ' period is inserted unquoted as M_admin.period holds it.
            sql = "update t_branch set period=" & M_admin.period & " where fname='" & Replace(C_brname.Text, "'", "''") & "' and databasename='" & Replace(M_admin.sourcedataname, "'", "''") & "'"
            executeSQLbyTran(sql, M_admin.conndest)
            TipMsg("设置成功！", Tips.提示)


        Catch ex As Exception
            ' On failure only a message is shown; the M_admin fields assigned above keep their new
            ' values.
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try


    End Sub

    Private Sub CancelButton_Renamed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton_Renamed.Click

        Me.Close()
        sysadminmain.Show()
    End Sub


    ''' <summary>
    ''' A new server invalidates both the account list and the current selection, so saving is
    ''' disabled until a database name is set again.
    ''' </summary>
    Private Sub destserver_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles destserver.TextChanged
        changed = True
        b_del.Enabled = False
    End Sub

    Private Sub duserpass_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles duserpass.TextChanged
        changed = True
    End Sub

    ''' <summary>
    ''' Any change to the destination database name, including one made by the loaders, enables
    ''' saving.
    ''' </summary>
    Private Sub Tdestdataname_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tdestdataname.TextChanged
        b_del.Enabled = True
    End Sub

    ''' <summary>
    ''' Rebuilds the account list from multidatabase in the M_admin.defaultdw database on the
    ''' destination server, using the destination login; the first row becomes the visible account
    ''' and each row's dwname is stored at its item index + 1.
    ''' </summary>
    Public Function loaddatabase() As String
        Dim strSQL As String
        Dim RST As ADODB.Recordset
        Dim CNN As New ADODB.Connection

        Try
            Dim I, iJ As Integer
            iJ = C_acctname.Items.Count
            For I = 1 To iJ
                C_acctname.Items.Remove(C_acctname.Items(iJ - I))
                v_databasename(I) = ""
            Next
            C_acctname.Text = ""
            Tdataname.Text = ""
            ' The source fields in M_admin are overwritten with the destination login, since the
            ' account list lives on the destination server.
            M_admin.sourceusername = dusername.Text
            M_admin.sourceuserpass = duserpass.Text
            M_admin.sourcedataname = M_admin.defaultdw
            M_admin.sourceservername = destserver.Text
            M_admin.connsource = "Provider=SQLOLEDB.1;" & "Password=" & M_admin.sourceuserpass & "" & ";Persist Security Info=False;" & "User ID=" & M_admin.sourceusername & "" & ";Initial Catalog=" & M_admin.defaultdw & "" & ";Data Source=" & M_admin.sourceservername & ""
            CNN.Open(M_admin.connsource)

            strSQL = "select acctname,databasename,sourceservername,sourceuserpass,dwname,period from multidatabase "
            RST = CNN.Execute(strSQL)
            If Not RST.EOF Then
                RST.MoveFirst()
                C_acctname.Text = Trim(RST.Fields(0).Value.ToString)
                Tdestdataname.Text = Trim(RST.Fields(4).Value.ToString)
                I = 1
                While Not RST.EOF
                    C_acctname.Items.Add(Trim(RST.Fields(0).Value.ToString))
                    v_Tdestdataname(I) = Trim(RST.Fields(4).Value.ToString)
                    RST.MoveNext()
                    I = I + 1
                End While
            End If
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        Finally
            ' Runs on success and on failure alike; RST stays Nothing when Open throws, which the
            ' first check allows for.
            If Not RST Is Nothing AndAlso RST.State <> ADODB.ObjectStateEnum.adStateClosed Then RST.Close()
            If CNN.State <> ADODB.ObjectStateEnum.adStateClosed Then CNN.Close()
            RST = Nothing
            CNN = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Rebuilds the branch list from t_branch rows with a non-null databasename in the account's
    ''' database. The first row is shown at once and every row is stored in the arrays at item index
    ''' + 1.
    ''' </summary>
    Public Function loaddatabase1() As String
        Dim strSQL As String
        Dim RST As ADODB.Recordset
        Dim CNN As New ADODB.Connection

        Try
            Dim I, iJ As Integer
            iJ = C_brname.Items.Count
            For I = 1 To iJ
                C_brname.Items.Remove(C_brname.Items(iJ - I))
            Next
            C_brname.Text = ""
            M_admin.sourceusername = dusername.Text
            M_admin.sourceuserpass = duserpass.Text
            M_admin.sourcedataname = Tdestdataname.Text
            M_admin.sourceservername = destserver.Text
            M_admin.connsource = "Provider=SQLOLEDB.1;" & "Password=" & M_admin.sourceuserpass & "" & ";Persist Security Info=False;" & "User ID=" & M_admin.sourceusername & "" & ";Initial Catalog=" & M_admin.sourcedataname & "" & ";Data Source=" & M_admin.sourceservername & ""

            CNN.Open(M_admin.connsource)

            strSQL = "select fbr,fname,databasename,sourceservername,sourceuserpass,period from t_branch where databasename is not null"
            RST = CNN.Execute(strSQL)
            If Not RST.EOF Then
                RST.MoveFirst()
                C_brname.Text = Trim(RST.Fields(1).Value.ToString)

                Tdataname.Text = Trim(RST.Fields(2).Value.ToString)
                Tservername.Text = Trim(RST.Fields(3).Value.ToString)
                Tpassword.Text = Trim(RST.Fields(4).Value.ToString)
                M_admin.period = Trim(RST.Fields(5).Value.ToString)

                ' Same period-to-button mapping as the branch selection handler, applied to the
                ' first row.
                Select Case Val(M_admin.period)
                    Case 0
                        Option1(0).Checked = True
                    Case 1
                        Option1(1).Checked = True
                    Case 2
                        Option1(2).Checked = True
                    Case 3
                        Option1(3).Checked = True
                    Case 6
                        Option1(4).Checked = True
                    Case 12
                        Option1(5).Checked = True
                    Case -1
                        Option1(6).Checked = True
                    Case -2
                        Option1(7).Checked = True
                End Select

                ' Arrays are overwritten from index 1 only as far as the new row count, so slots
                ' past it keep values from an earlier load.
                I = 1
                While Not RST.EOF
                    C_brname.Items.Add(Trim(RST.Fields(1).Value.ToString))
                    v_databasename(I) = Trim(RST.Fields(2).Value.ToString)
                    v_Tservername(I) = Trim(RST.Fields(3).Value.ToString)
                    v_Tpassword(I) = Trim(RST.Fields(4).Value.ToString)
                    v_period(I) = Trim(RST.Fields(5).Value.ToString)
                    RST.MoveNext()
                    I = I + 1
                End While
            End If
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)

        Finally
            If Not RST Is Nothing AndAlso RST.State <> ADODB.ObjectStateEnum.adStateClosed Then RST.Close()
            If CNN.State <> ADODB.ObjectStateEnum.adStateClosed Then CNN.Close()
            RST = Nothing
            CNN = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Shared by all eight buttons. It tests them in order and the first checked one wins; if none
    ''' of 0 to 6 is checked the value is -2. With no branch selected SelectedIndex is -1, so the
    ''' value goes into slot 0, which the loaders do not fill.
    ''' </summary>
    Private Sub option_checkedchanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Option1_0.CheckedChanged, _Option1_1.CheckedChanged, _Option1_2.CheckedChanged, _Option1_3.CheckedChanged, _Option1_4.CheckedChanged, _Option1_5.CheckedChanged, _Option1_6.CheckedChanged, _Option1_7.CheckedChanged
        If Option1(0).Checked = True Then
            M_admin.period = 0
            v_period(C_brname.SelectedIndex + 1) = 0
        ElseIf Option1(1).Checked = True Then
            M_admin.period = 1
            v_period(C_brname.SelectedIndex + 1) = 1
        ElseIf Option1(2).Checked = True Then
            M_admin.period = 2
            v_period(C_brname.SelectedIndex + 1) = 2
        ElseIf Option1(3).Checked = True Then
            M_admin.period = 3
            v_period(C_brname.SelectedIndex + 1) = 3
        ElseIf Option1(4).Checked = True Then
            M_admin.period = 6
            v_period(C_brname.SelectedIndex + 1) = 6
        ElseIf Option1(5).Checked = True Then
            M_admin.period = 12
            v_period(C_brname.SelectedIndex + 1) = 12
        ElseIf Option1(6).Checked = True Then
            M_admin.period = -1
            v_period(C_brname.SelectedIndex + 1) = -1
        Else
            M_admin.period = -2
            v_period(C_brname.SelectedIndex + 1) = -2
        End If


    End Sub

End Class
