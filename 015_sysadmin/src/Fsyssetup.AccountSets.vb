' Keeps, for the branch picked in C_brname, an ordered chain of cross-year account sets in the
' acct_period table, plus one system flag in t_system. Picking a branch runs loadacct_period,
' which fills the Cdataname combo and the 1-based arrays vsourcedataname, vstartdate and venddate,
' and leaves acctcount one past the last filled slot. Command11 appends a set and Command12
' removes the last one, and each then rewrites all of the branch's rows. Both rely on the arrays
' and acctcount matching the table, so a branch must be loaded first. The shared connsource string
' is rebuilt from the destination text boxes before each write.
Imports System.Data.OleDb
Imports ADODB
Imports System.Data.SqlClient
Imports Microsoft.Win32

Partial Public Class Fsyssetup
    Inherits System.Windows.Forms.Form
    Public WithEvents duserpass As System.Windows.Forms.TextBox
    Public WithEvents dusername As System.Windows.Forms.TextBox
    Public WithEvents destserver As System.Windows.Forms.TextBox
    Public WithEvents Tdestdataname As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Stores "1" when Option7(0) is checked and "0" when Option7(1) is, using whatever connsource
    ''' was last built.
    ''' </summary>
    Private Sub Command14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command14.Click
        Try
            Dim V_yes As String
            Dim strsql As String
            If Option7(0).Checked = True Then
                V_yes = "1"
            End If
            If Option7(1).Checked = True Then
                V_yes = "0"
            End If
            strsql = "update t_system set fvalue='" & V_yes & "' where fkey='apduedays'"
            executeSQLbyTran(strsql, connsource)
            TipMsg("设置成功！", Tips.提示)
        Catch er As Exception
            TipMsg(er.Message.ToString, Tips.提示)
        End Try
    End Sub
    Private Sub C_brname_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_brname.SelectedIndexChanged
        loadacct_period()
    End Sub
    Public Sub loadacct_period()
        Dim conn As ADODB.Connection = New ADODB.ConnectionClass
        Dim i, l As Integer
        Dim rs As ADODB.Recordset
        Try
            Dim SQLstr As String
            ' Removes items from the end toward the front: with l = 3 it removes indexes 2, 1,
            ' then 0.
            l = Me.Cdataname.Items.Count
            For i = 1 To l
                Me.Cdataname.Items.Remove(Me.Cdataname.Items(l - i))
            Next
            Me.Cdataname.Text = ""
            sourceusername = Me.dusername.Text
            sourceuserpass = Me.duserpass.Text
            sourcedataname = Me.Tdestdataname.Text
            sourceservername = Me.destserver.Text
            ' This connection string is also kept in the shared connsource, so later writes such
            ' as Command14 go to this same destination database.
            connsource = "Provider=SQLOLEDB.1;Password=" & sourceuserpass & ";Persist Security Info=False;User ID=" & sourceusername & ";Initial Catalog=" & sourcedataname & ";Data Source=" & sourceservername
            conn.Open(connsource)
            ' v_brno is read at SelectedIndex + 1 because its slots start at 1, and quotes in the
            ' branch code are doubled for the SQL literal.
            SQLstr = "select databasename,fstartdate,fenddate from acct_period where acctname = '" & Replace(v_brno(Me.C_brname.SelectedIndex + 1), "'", "''") & "'"
            rs = conn.Execute(SQLstr)
            If Not rs.EOF Then
                rs.MoveFirst()
                ' The first row also fills the text boxes, so the earliest set returned is shown
                ' at once.
                Me.Cdataname.Text = Trim(rs.Fields(0).Value.ToString)
                Me.Tstartdate.Text = Trim(rs.Fields(1).Value.ToString)
                Me.Tenddate.Text = Trim(rs.Fields(2).Value.ToString)
                ' Slots start at 1, so combo index n maps to slot n + 1, which
                ' Cdataname_SelectedIndexChanged relies on.
                i = 1
                Do While Not rs.EOF
                    Me.Cdataname.Items.Add(Trim(rs.Fields(0).Value.ToString))
                    vsourcedataname(i) = Trim(rs.Fields(0).Value.ToString)
                    vstartdate(i) = Trim(rs.Fields(1).Value.ToString)
                    venddate(i) = Trim(rs.Fields(2).Value.ToString)
                    rs.MoveNext()
                    i = i + 1
                Loop
                ' With three rows, i ends at 4, so acctcount points at the next free slot. An
                ' empty result gives 1, and the first set added goes into slot 1.
                acctcount = i
            Else
                acctcount = 1
            End If
        Catch er As Exception
            TipMsg(er.Message.ToString, Tips.提示)
        Finally
            If Not rs Is Nothing AndAlso rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
            If conn.State = ObjectStateEnum.adStateOpen Then conn.Close()
            rs = Nothing
            conn = Nothing
        End Try
    End Sub
    Private Sub Cdataname_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cdataname.SelectedIndexChanged
        Me.Tstartdate.Text = vstartdate(Me.Cdataname.SelectedIndex + 1)
        Me.Tenddate.Text = venddate(Me.Cdataname.SelectedIndex + 1)
    End Sub

    Private Sub Command11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command11.Click
        Try
            If Me.Tstartdate.Text = "" Then
                TipMsg("请正确输入账套起始时间！", Tips.提示)
                Me.Tstartdate.Focus()
                Return
            End If
            ' The credentials and server come from the branch's stored arrays, but the database
            ' name is the text typed into Cdataname, so connok checks the name being added.
            sourceusername = vsourceusername(Me.C_brname.SelectedIndex + 1)
            sourceuserpass = vsourceuserpass(Me.C_brname.SelectedIndex + 1)
            sourcedataname = Me.Cdataname.Text
            sourceservername = vsourceservername(Me.C_brname.SelectedIndex + 1)
            connsource = "Provider=SQLOLEDB.1;Password=" & sourceuserpass & ";Persist Security Info=False;User ID=" & sourceusername & ";Initial Catalog=" & sourcedataname & ";Data Source=" & sourceservername
            If connok(connsource) = False Then
                TipMsg("请正确输入帐套数据库实体名称！", Tips.提示)
                Me.Cdataname.Focus()
                Return
            End If
            ' The new set's start date goes into the free slot at acctcount.
            vstartdate(acctcount) = CDate(Tstartdate.Text)
            If acctcount > 1 Then
                ' A new start must be strictly later than the previous one. For example, if the
                ' previous set starts on 2020-01-01 and the new one on 2021-01-01, the previous
                ' set's end becomes 2020-12-31.
                If CDate(vstartdate(acctcount)) <= CDate(vstartdate(acctcount - 1)) Then
                    TipMsg("请按时间顺序从小到大进行跨年账套设置！", Tips.提示)
                    Return
                Else
                    venddate(acctcount - 1) = DateAdd(DateInterval.Day, -1, CDate(vstartdate(acctcount)))
                End If
            Else
                ' When there is no earlier set, slot 0 is cleared. The insert loop starts at 1, so
                ' slot 0 is never written.
                venddate(acctcount - 1) = ""
            End If
            ' The newest set is always left open-ended with an end date of 2049-12-31.
            venddate(acctcount) = CDate("2049-12-31")
            Me.Cdataname.Items.Add(Me.Cdataname.Text)
            vsourcedataname(acctcount) = Me.Cdataname.Text
            ' After the source check, connsource is pointed back at the destination database,
            ' because the writes below must go there.
            sourceusername = Me.dusername.Text
            sourceuserpass = Me.duserpass.Text
            sourcedataname = Me.Tdestdataname.Text
            sourceservername = Me.destserver.Text
            connsource = "Provider=SQLOLEDB.1;Password=" & sourceuserpass & ";Persist Security Info=False;User ID=" & sourceusername & ";Initial Catalog=" & sourcedataname & ";Data Source=" & sourceservername
            Dim strsql As String
            ' This clears only this branch's rows in acct_period. Slots 1
            ' through acctcount are then written back in order, with j as the first column.
            strsql = "delete from acct_period where acctname = '" & Replace(v_brno(Me.C_brname.SelectedIndex + 1), "'", "''") & "'"
            executeSQLbyTran(strsql, connsource)
            Dim j As Integer
            For j = 1 To CInt(acctcount)
                strsql = "insert into acct_period values('" & j & "','" & Replace(v_brno(Me.C_brname.SelectedIndex + 1), "'", "''") & "','" & Replace(vsourcedataname(j), "'", "''") & "','" & Replace(vstartdate(j), "'", "''") & "','" & Replace(venddate(j), "'", "''") & "')"
                executeSQLbyTran(strsql, connsource)
            Next
            ' acctcount moves forward so it stays one past the last filled slot.
            acctcount = acctcount + 1
        Catch er As Exception
            TipMsg(er.Message.ToString, Tips.提示)
        End Try
    End Sub

    Private Sub Command12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command12.Click
        Try
            ' acctcount = 2 means the branch holds only one set, and combo index 0 is always the
            ' first set.
            If acctcount = 2 Or Me.Cdataname.SelectedIndex = 0 Then
                TipMsg("不能删除第一个账套信息！", Tips.提示)
                Return
            End If
            ' Combo index acctcount - 2 is the last set; any other index is a middle set.
            If Me.Cdataname.SelectedIndex <> acctcount - 2 Then
                TipMsg("不能删除中间账套信息，请从最后的账套信息开始删除！", Tips.提示)
                Return
            End If
            Me.Cdataname.Items.Remove(Me.Cdataname.Items(Me.Cdataname.SelectedIndex))
            ' Slot acctcount - 2 is the set just before the removed one. Because it becomes the
            ' last set, its end date is reopened.
            venddate(acctcount - 2) = "2049-12-31"
            ' The text boxes go back to the first set, because the set that was shown no longer
            ' exists.
            Me.Cdataname.Text = vsourcedataname(1)
            Me.Tstartdate.Text = vstartdate(1)
            Me.Tenddate.Text = venddate(1)
            sourceusername = Me.dusername.Text
            sourceuserpass = Me.duserpass.Text
            sourcedataname = Me.Tdestdataname.Text
            sourceservername = Me.destserver.Text
            connsource = "Provider=SQLOLEDB.1;Password=" & sourceuserpass & ";Persist Security Info=False;User ID=" & sourceusername & ";Initial Catalog=" & sourcedataname & ";Data Source=" & sourceservername
            Dim strsql As String
            strsql = "delete from acct_period where acctname = '" & Replace(v_brno(Me.C_brname.SelectedIndex + 1), "'", "''") & "'"
            executeSQLbyTran(strsql, connsource)
            ' After this step, acctcount - 1 is the new last slot. The removed set's array values
            ' remain but are not rewritten, so its row does not return to the table.
            acctcount = CInt(acctcount) - 1
            Dim j As Integer
            For j = 1 To acctcount - 1
                strsql = "insert into acct_period values('" & j & "','" & Replace(v_brno(Me.C_brname.SelectedIndex + 1), "'", "''") & "','" & Replace(vsourcedataname(j), "'", "''") & "','" & Replace(vstartdate(j), "'", "''") & "','" & Replace(venddate(j), "'", "''") & "')"
                executeSQLbyTran(strsql, connsource)
            Next
        Catch er As Exception
            TipMsg(er.Message.ToString, Tips.提示)
        End Try

    End Sub

End Class
