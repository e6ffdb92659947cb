' Event handlers on the system setup form save account-rule and average-balance choices to the
' t_system table and pass the account-rule change to an external component. Command16 writes the
' acctrule flag and copies destination connection fields and checkbox flags into shared values. It
' then late-binds a COM object chosen by erpbrand and appends the text it returns to
' M_admin.errcode. Whether errcode is empty decides which message is shown. Command15 writes only
' the avgbal key, and the Leave handlers all call onchange1.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Windows.Forms
Partial Public Class Fsyssetup
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The SelectedIndex of this combo picks the matching entries from v_asserver and v_olapname.
    ''' </summary>
    Public WithEvents C_acctname As System.Windows.Forms.ComboBox
    Public WithEvents Check1 As System.Windows.Forms.CheckBox
	
    Private Sub Command16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command16.Click
        Dim v_fvalue As String
        Dim v_sql As String
        Dim myobj As Object
        Dim myobj1 As Object
        Try
            ' Option9(0) stores "1" and Option9(1) stores "0". The value is quoted into the update
            ' of the acctrule row and run on connsource through executeSQLbyTran.
            If Option9(0).Checked = True Then
                v_fvalue = "1"
            End If
            If Option9(1).Checked = True Then
                v_fvalue = "0"
            End If
            v_sql = "update t_system set fvalue='" & v_fvalue & "' where fkey='acctrule'"
            mpublic1.executeSQLbyTran(v_sql, connsource)

            destservername = destserver.Text
            destusername = dusername.Text
            destuserpass = duserpass.Text
            M_admin.destdataname = Tdestdataname.Text
            ' errcode is cleared first because the component call appends to it, and an empty
            ' result afterwards counts as success.
            M_admin.errcode = ""
            ' The arrays are read one above the combo index, so the first item (index 0) reads
            ' element 1.
            M_admin.asserver = v_asserver(C_acctname.SelectedIndex + 1)

            M_admin.olapname = v_olapname(C_acctname.SelectedIndex + 1)

            ' Each checkbox becomes the string "1" or "0" before the component call.
            If cincluderedout.Checked = True Then
                M_admin.includeredout = "1"
            Else
                M_admin.includeredout = "0"
            End If
            If ctracebatchno.Checked = True Then
                tracebatchno = "1"
            Else
                tracebatchno = "0"
            End If
            If csubstock.Checked = True Then
                substock = "1"
            Else
                substock = "0"
            End If
            If ctracechange.Checked = True Then
                tracechange = "1"
            Else
                tracechange = "0"
            End If

            ' ToLower makes the comparison case-insensitive. Any other erpbrand value takes the
            ' second component, which takes five extra leading arguments from M_admin.
            If erpbrand.ToLower = "kingdee" Then
                ' CreateObject binds by ProgID, and the method is resolved at run time, which
                ' relies on Option Strict Off.
                myobj = CreateObject("dllk3update_acctrule.Dk3update_acctrule")
                M_admin.errcode = M_admin.errcode & myobj.Dk3update_acctrule(M_admin.brno, M_admin.iisserver, M_admin.asserver, M_admin.olapname, M_admin.saveorchecked, M_admin.stocktoday, M_admin.accttoday, M_admin.vouchcheck, M_admin.invoiced, M_admin.arinit, M_admin.startdate_tran, M_admin.startdate_acct, M_admin.sourceusername, M_admin.sourcedataname, M_admin.sourceservername, M_admin.sourceuserpass, M_admin.destservername, M_admin.destdataname, M_admin.destusername, M_admin.destuserpass, M_admin.isgroup)
            Else
                myobj1 = CreateObject("dllu8update_acctrule.Du8update_acctrule")
                M_admin.errcode = M_admin.errcode & myobj1.Fu8update_acctrule(M_admin.ctable, M_admin.citem_name, M_admin.citem_class, M_admin.curaccid, M_admin.acctperiod, M_admin.brno, M_admin.iisserver, M_admin.asserver, M_admin.olapname, M_admin.saveorchecked, M_admin.stocktoday, M_admin.accttoday, M_admin.vouchcheck, M_admin.invoiced, M_admin.arinit, M_admin.startdate_tran, M_admin.startdate_acct, M_admin.sourceusername, M_admin.sourcedataname, M_admin.sourceservername, M_admin.sourceuserpass, M_admin.destservername, M_admin.destdataname, M_admin.destusername, M_admin.destuserpass, M_admin.isgroup)
            End If
            If M_admin.errcode = "" Then
                TipMsg("会计准则设置成功，同时刷新了会计科目分类与绩效指标公式！", mpublic1.Tips.提示)
            Else
                TipMsg("发生错误" & Chr(13) & M_admin.errcode, mpublic1.Tips.提示)
            End If

        Catch ex As Exception
            ' Exceptions from the update, object creation or component call all end here. A
            ' failure after the update leaves the acctrule row already changed.
            TipMsg(ex.Message.ToString, mpublic1.Tips.提示)
        End Try

    End Sub

    Private Sub Command15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command15.Click
        Dim v_fvalue, v_sql As String
        Try
            ' Option8(0) stores "period" and Option8(1) stores "day" under the avgbal key. No
            ' other setting is touched.
            If Option8(0).Checked = True Then
                v_fvalue = "period"
            End If
            If Option8(1).Checked = True Then
                v_fvalue = "day"
            End If
            v_sql = "update t_system set fvalue='" & v_fvalue & "' where fkey='avgbal'"
            mpublic1.executeSQLbyTran(v_sql, connsource)
            TipMsg("设置成功！", mpublic1.Tips.提示)
        Catch ex As Exception
            TipMsg(ex.Message.ToString, mpublic1.Tips.提示)
        End Try
    End Sub

	''' <summary>
	''' The two Option2 buttons are usable only while Check1 is checked.
	''' </summary>
	Private Sub Check1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		If Check1.Checked = True Then
			Option2(0).Enabled = True
			Option2(1).Enabled = True
		Else
			Option2(0).Enabled = False
			Option2(1).Enabled = False
		End If
	End Sub

    ''' <summary>
    ''' Leaving Text3, Text9 or Text12 runs the same onchange1 routine.
    ''' </summary>
    Private Sub Text3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Leave
        onchange1()
    End Sub

    Private Sub Text9_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.Leave
        onchange1()
    End Sub

    Private Sub Text12_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        onchange1()
    End Sub

End Class
