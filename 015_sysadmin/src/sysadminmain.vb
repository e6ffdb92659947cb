''' <summary>
''' Main administration menu form: on load it reads settings from the data-warehouse database,
''' decodes a registration string and turns menu items on or off from it, and each menu click opens
''' a separate form. Load opens one ADODB connection, reads the SQL version and the registration
''' row, then splits the decoded registration into a code list, a name and a date. The code list and
''' date decide which menus stay enabled. It also sets the COM object held in dl3 and the visibility
''' of the item-class menu. Closing the form or choosing cancel ends the whole application.
''' </summary>
Friend Class sysadminmain
	Inherits System.Windows.Forms.Form

	Private Sub sysadminmain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

		Dim i As Integer
		Dim j As String
		Dim arr() As String
		Dim kb, rwm, kbname, jssj As String
		Dim jsts, tian As Date
		Dim conn_dw As New ADODB.Connection
		Dim rs As New ADODB.Recordset
		Dim dll2 As Object
		dll2 = CreateObject("pbcode.code")
		' The string built here is stored in conndest, but the connection is opened from
		' M_admin.conndest.
		conndest = "Provider=SQLOLEDB.1;Password=" & M_admin.destuserpass & ";Persist Security Info=False;User ID=" & M_admin.destusername & ";Initial Catalog=" & M_admin.defaultdw & ";Data Source=" & M_admin.destservername
		conn_dw.Open(M_admin.conndest)
		Dim strsql As String

		strsql = "select fvalue from t_system where fkey='sqlversion'"
		rs = conn_dw.Execute(strsql)
		' When t_system has no sqlversion row, the value defaults to sql2000. With that default or
		' any other unmatched value, dl3 is left unchanged.
		If rs.EOF = False Then
			sqlversion = rs.Fields(0).Value.ToString
		Else
			sqlversion = "sql2000"
		End If
		If sqlversion = "sql2005" Then
			dl3 = CreateObject("Dllexecutedts.comclasstodts")
		ElseIf sqlversion = "sql2008" Then
			dl3 = CreateObject("Dllexecutedts2008.comclasstodts")
		End If
		strsql = "select registcode from userinfo "
		rs = conn_dw.Execute(strsql)
		' Without a registration row the handler closes and returns here. No menu state is
		' changed, and mitemcls visibility is not set.
		If rs.EOF = False Then
			rwm = rs.Fields(0).Value.ToString
		Else
			rs.Close()
			conn_dw.Close()
			Exit Sub
		End If
		rs.Close()
		j = registkeycode

        rwm = dll2.decode(2, rwm)
        ' The decoded text must hold at least three "//"-separated parts, or arr(1) and arr(2)
        ' raise an index error.
        arr = Split(rwm, "//")
		kb = arr(0)
		kbname = arr(1)
		jssj = arr(2)

		' Characters 5-6 of the date part give the year, 7-8 and 9-10 the other two fields, with
		' CDate parsing under the current culture. For example, "xxxx240315" becomes "03/15/2024".
		jsts = CDate(Mid(jssj, 7, 2) & "/" & Mid(jssj, 9, 2) & "/20" & Mid(jssj, 5, 2))
		tian = CDate(Today)

		'************判断License 是否可用***********
		If InStr(kb, "SA") <> 0 Or InStr(kb, "PU") <> 0 Or InStr(kb, "IN") <> 0 Or InStr(kb, "AC") <> 0 Or InStr(kb, "HR") <> 0 Or InStr(kb, "AR") <> 0 Then
			If InStr(kb, "BG") <> 0 Then

				' The day count is the text between three characters after the code and the next
				' "-". If "BG" starts at 5 and the next "-" is at 10, Mid reads 2 characters from
				' position 8. A missing "-" makes the length negative and raises an error. The
				' value must fit a Short.
				i = Mid(kb, InStr(kb, "BG") + 3, InStr(InStr(kb, "BG"), kb, "-") - InStr(kb, "BG") - 3)
				i = CShort(i)
				' The menu stays enabled only while the allowed days exceed the days elapsed since
				' the date. With 30 allowed, 29 elapsed gives 1 (enabled), and 30 elapsed gives 0
				' (disabled).
				If (i - DateDiff("d", jsts, tian)) > 0 Then
					m_budget.Enabled = True
				Else
					m_budget.Enabled = False
				End If
            Else
                    m_budget.Enabled = False

			End If
            ' This only disables the group menu when the code is absent; it never enables it.
            If InStr(kb, "GP") = 0 Then
                mgroup.Enabled = False
            End If
            If InStr(kb, "MC") <> 0 Then

                ' Parsed the same way as the budget code, but the result drives the mcxo menu.
                i = Mid(kb, InStr(kb, "MC") + 3, InStr(InStr(kb, "MC"), kb, "-") - InStr(kb, "MC") - 3)
                i = CShort(i)
                If (i - DateDiff("d", jsts, tian)) > 0 Then
                    mcxo.Enabled = True
                Else
                    mcxo.Enabled = False
                End If
            Else
                    mcxo.Enabled = False

            End If
            If InStr(kb, "RT") <> 0 Then

                ' Same parsing and day check, here controlling the report menu.
                i = Mid(kb, InStr(kb, "RT") + 3, InStr(InStr(kb, "RT"), kb, "-") - InStr(kb, "RT") - 3)
                i = CShort(i)
                If (i - DateDiff("d", jsts, tian)) > 0 Then
                    report.Enabled = True
				Else
                    report.Enabled = False

                End If

			Else
                    report.Enabled = False

			End If

		End If
		
		' Lowercasing makes the brand match case-insensitive. That one value hides the item-class
		' menu, and every other value shows it.
		If erpbrand.ToLower = "ufida" Then
			mitemcls.Visible = False
        Else
            mitemcls.Visible = True

        End If


		conn_dw.Close()

	End Sub

	Private Sub sysadminmain_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		' Because End follows, closing this form terminates the whole process, not just this
		' window.
		Me.Hide()
        End

    End Sub

    ''' <summary>
    ''' Each handler from here on opens its own form with a non-modal Show and passes nothing to it.
    ''' </summary>
    Private Sub mformat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mFormat.Click
        frmrpt_format.Show()
    End Sub

    Private Sub mProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mProject.Click
        frmProject.Show()
    End Sub


    Private Sub mrpt_Right_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mrpt_Right.Click
        frmrpt_right.Show()
    End Sub

    Private Sub mReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mReport.Click
        frmReport.Show()
    End Sub

    ''' <summary>
    ''' This handler has no Handles clause, so it runs only if it is wired up elsewhere.
    ''' </summary>
    Private Sub mPowerbiReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        frmlogin.Show()
    End Sub
    Private Sub mUniqueKPI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mUniqueKPI.Click
        fUniqueKPI.Show()
    End Sub
    Private Sub mdwrefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mdwrefresh.Click
        fperiod.Show()
    End Sub

    Private Sub molaprefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles molaprefresh.Click
        folap_refresh.Show()
    End Sub

    Private Sub mprodcls_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mprodcls.Click
        fproductcls.Show()
    End Sub

    Private Sub mcustcls_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mcustcls.Click
        fcustomercls.Show()
    End Sub

    Private Sub macctcls_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles macctcls.Click
        faccount.Show()
    End Sub

    Private Sub mitemcls_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mitemcls.Click
        fitemcls.Show()
    End Sub

    Private Sub mrole_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mrole.Click
        F_role.Show()
    End Sub

    Private Sub mframe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mframe.Click
        F_cxoframe.Show()
    End Sub

    Private Sub budget_dimension_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles budget_dimension.Click
        fbudget_dimension.Show()
    End Sub

    Private Sub modiuser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles modiuser.Click
        fmodiuser.Show()
    End Sub

    Private Sub m_modimenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_modimenu.Click
        fmodimenu.Show()
    End Sub

    Private Sub mdrillright_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mdrillright.Click
        fdrillright.Show()
    End Sub

    Private Sub msyssetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles msyssetup.Click
        Fsyssetup.Show()
    End Sub

    Private Sub mtablesetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mtablesetup.Click
        frmtablesetup.Show()
    End Sub

    ''' <summary>
    ''' Cancel works like closing the form: it hides the window, then End stops the application.
    ''' </summary>
    Private Sub mcancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mcancel.Click
        Me.Hide()
        End
    End Sub

    Private Sub mhrpa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mhrpa.Click
        fpaitemsetup.Show()
    End Sub

    Private Sub mindexstd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mindexstd.Click
        fkpistd.Show()
    End Sub

    Private Sub mkpirefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mkpirefresh.Click
        Findexrefresh.Show()
    End Sub

    Private Sub mgroupacct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mgroupacct.Click
        fgroupacct.Show()
    End Sub

    Private Sub mbranch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mbranch.Click
        fbranch.Show()
    End Sub

    Private Sub budget_account_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles budget_account.Click
        fbudget_account.Show()
    End Sub

    Private Sub budget_account1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles budget_account1.Click
        fbudget_account1.Show()
    End Sub


    Private Sub budget_data_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles budget_data.Click
        fbudget_data.Show()
    End Sub

    Private Sub mindexclass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mindexclass.Click
        fkpiclass.Show()
    End Sub

    Private Sub mindexsetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mindexsetup.Click
        fkpiclssetup.Show()
    End Sub

    Private Sub drillsql_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles drillsql.Click
        fdrillsql.Show()
    End Sub
End Class
