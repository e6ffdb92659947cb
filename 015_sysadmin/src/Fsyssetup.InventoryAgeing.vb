' Refreshes an inventory-ageing analysis model when a button on this settings form is clicked. The
' handler copies the destination connection fields, the selected account's analysis server and
' model name, and four option checkboxes into M_admin. It then picks a refresh route by ERP brand
' and SQL version: late-bound COM components created by ProgID, or a .dtsx package run through
' M_admin.dl3.ExecutePackage. Each route reads its arguments back from M_admin, and any text it
' returns is collected in M_admin.errcode. For the non-Kingdee brand three calls run in a fixed
' order: Fu8end_back, then the refresh, then Fu8end.
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Win32
Imports adodb
Partial Public Class Fsyssetup
    Inherits System.Windows.Forms.Form

#Region "三、数据库脚本"
    ''' <summary>
    ''' Works only through M_admin, with no return value. The values stored in the first block must
    ''' be set before the branch below, because every COM call and package string reads them from
    ''' M_admin rather than from the controls.
    ''' </summary>
    Private Sub Command9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Click
        Try


            ' These overwrite whatever destination settings M_admin already held, so the refresh
            ' always targets the server, login and database currently typed on the form.
            M_admin.destservername = destserver.Text
            M_admin.destusername = dusername.Text
            M_admin.destuserpass = duserpass.Text
            M_admin.destdataname = Tdestdataname.Text

            ' Resetting errcode here matters because later steps append their text to it. A
            ' leftover message from an earlier click would otherwise turn a clean run into a
            ' reported error.
            M_admin.errcode = ""

            ' The combo index is shifted by one, so the arrays are read from element 1 upward. For
            ' example, SelectedIndex 0 reads v_asserver(1), and with nothing selected (-1) both
            ' arrays are read at element 0.
            M_admin.asserver = v_asserver(C_acctname.SelectedIndex + 1)
            M_admin.olapname = v_olapname(C_acctname.SelectedIndex + 1)

            ' Each checkbox becomes the string "1" or "0", not a Boolean, because the values are
            ' passed on as text arguments to the COM refresh methods.
            If cincluderedout.Checked = True Then
                M_admin.includeredout = "1"
            Else
                M_admin.includeredout = "0"
            End If

            If ctracebatchno.Checked = True Then
                M_admin.tracebatchno = "1"
            Else
                M_admin.tracebatchno = "0"
            End If

            If csubstock.Checked = True Then
                M_admin.substock = "1"
            Else
                M_admin.substock = "0"
            End If

            If ctracechange.Checked = True Then
                M_admin.tracechange = "1"
            Else
                M_admin.tracechange = "0"
            End If


            ' The brand comparison is case-insensitive, so "Kingdee" and "KINGDEE" both take this
            ' branch. Any other value, including an empty string, falls through to the second
            ' route.
            If M_admin.erpbrand.ToLower = "kingdee" Then
                If M_admin.sqlversion = "sql2000" Then
                    Dim dfr As Object
                    ' The component is created late-bound by ProgID, so the method name and
                    ' argument count are only checked at run time. If the component is not
                    ' registered, CreateObject throws and the Catch block reports the message.
                    dfr = CreateObject("dllk3invagerefresh.Dk3invagerefresh")
                    ' The method's return value is appended to errcode. An empty return leaves
                    ' errcode empty and so counts as success in the final check.
                    M_admin.errcode = M_admin.errcode & dfr.Dk3invagerefresh(M_admin.brno, M_admin.iisserver, _
                                                               M_admin.asserver, _
                                                               M_admin.olapname, _
                                                               M_admin.saveorchecked, _
                                                               M_admin.stocktoday, _
                                                               M_admin.accttoday, _
                                                               M_admin.vouchcheck, _
                                                               M_admin.invoiced, _
                                                               M_admin.arinit, _
                                                               M_admin.startdate_tran, _
                                                               M_admin.startdate_acct, _
                                                               M_admin.sourceusername, _
                                                               M_admin.sourcedataname, _
                                                               M_admin.sourceservername, _
                                                               M_admin.sourceuserpass, _
                                                               M_admin.destservername, _
                                                               M_admin.destdataname, _
                                                               M_admin.destusername, _
                                                               M_admin.destuserpass, _
                                                               M_admin.includeredout, _
                                                               M_admin.tracebatchno, _
                                                               M_admin.substock, _
                                                               M_admin.tracechange)

                Else
                    ' This route needs no COM refresh component. It builds the package path under
                    ' the application's dtsx folder and passes the package name as the second
                    ' ExecutePackage argument.
                    M_admin.vpkgname = "refreshinvage.dtsx"
                    M_admin.vpkgpath = M_admin.currentdir & "\dtsx\" & M_admin.vpkgname
                    ' Package values use a "name::value" form. For example, an olapname of Sales
                    ' gives "v_destolapname::Sales".
                    M_admin.pkgvar = "v_destolapname::" & M_admin.olapname
                    ' Connection overrides use the same "name::value" form, and the next line
                    ' joins the two entries with "|". One entry targets the analysis server over
                    ' MSOLAP.3 and the other targets the destination SQL database with the form's
                    ' login.
                    M_admin.pkgconn = "olap connection::Data Source=" & M_admin.asserver & ";PROVIDER=MSOLAP.3;Impersonation Level=Impersonate"
                    M_admin.pkgconn = M_admin.pkgconn & "|dest connection::Data Source=" & M_admin.destservername & ";User ID=" & M_admin.destusername & ";Password=" & M_admin.destuserpass & ";Initial Catalog=" & M_admin.destdataname & ";Provider=SQLOLEDB.1;Persist Security Info=True;Auto Translate=False"
                    Dim dl3 As Object
                    dl3 = M_admin.dl3
                    M_admin.vresult = dl3.ExecutePackage(M_admin.vpkgpath, M_admin.vpkgname, M_admin.pkgvar, M_admin.pkgconn)

                    ' A result of "0" means success. Anything else is stored as the error text.
                    ' Assigning rather than appending gives the same outcome here, because errcode
                    ' was reset at the start of the click.
                    If Not M_admin.vresult = "0" Then
                        M_admin.errcode = M_admin.vresult
                    End If
                End If
            Else

                Dim dfr As Object
                dfr = CreateObject("dllu8end_back.Du8end_back")
                ' Fu8end_back always runs first on this route, before the refresh. Its returned
                ' text starts the error string that the next two steps extend.
                M_admin.errcode = M_admin.errcode & dfr.Fu8end_back(M_admin.ctable, _
                                                         M_admin.citem_name, _
                                                         M_admin.citem_class, _
                                                         M_admin.curaccid, _
                                                         M_admin.acctperiod, _
                                                         M_admin.brno, _
                                                         M_admin.iisserver, _
                                                         M_admin.asserver, _
                                                         M_admin.olapname, _
                                                         M_admin.saveorchecked, _
                                                         M_admin.stocktoday, _
                                                         M_admin.accttoday, _
                                                         M_admin.vouchcheck, _
                                                         M_admin.invoiced, _
                                                         M_admin.arinit, _
                                                         M_admin.startdate_tran, _
                                                         M_admin.startdate_acct, _
                                                         M_admin.sourceusername, _
                                                         M_admin.sourcedataname, _
                                                         M_admin.sourceservername, _
                                                         M_admin.sourceuserpass, _
                                                         M_admin.destservername, _
                                                         M_admin.destdataname, _
                                                         M_admin.destusername, _
                                                         M_admin.destuserpass)
                ' This choice mirrors the Kingdee route: sql2000 uses a COM component, and any
                ' other version runs the same refreshinvage.dtsx package.
                If M_admin.sqlversion = "sql2000" Then
                    Dim dinv As Object
                    dinv = CreateObject("dllu8invagerefresh.Du8invagerefresh")
                    ' The argument list matches the Fu8end_back call plus the four option flags
                    ' set from the checkboxes. Appending keeps any earlier text, so several
                    ' failures show together in one message.
                    M_admin.errcode = M_admin.errcode & "" & dinv.fu8invagerefresh(M_admin.ctable, _
                                                         M_admin.citem_name, _
                                                         M_admin.citem_class, _
                                                         M_admin.curaccid, _
                                                         M_admin.acctperiod, _
                                                         M_admin.brno, _
                                                         M_admin.iisserver, _
                                                         M_admin.asserver, _
                                                         M_admin.olapname, _
                                                         M_admin.saveorchecked, _
                                                         M_admin.stocktoday, _
                                                         M_admin.accttoday, _
                                                         M_admin.vouchcheck, _
                                                         M_admin.invoiced, _
                                                         M_admin.arinit, _
                                                         M_admin.startdate_tran, _
                                                         M_admin.startdate_acct, _
                                                         M_admin.sourceusername, _
                                                         M_admin.sourcedataname, _
                                                         M_admin.sourceservername, _
                                                         M_admin.sourceuserpass, _
                                                         M_admin.destservername, _
                                                         M_admin.destdataname, _
                                                         M_admin.destusername, _
                                                         M_admin.destuserpass, _
                                                         M_admin.includeredout, _
                                                         M_admin.tracebatchno, _
                                                         M_admin.substock, _
                                                         M_admin.tracechange)
                Else
                    ' Unlike the Kingdee route, vpkgname is not updated here, and the literal "1"
                    ' is passed as the second ExecutePackage argument instead.
                    M_admin.vpkgpath = M_admin.currentdir & "\dtsx\" & "refreshinvage.dtsx"
                    M_admin.pkgvar = "v_destolapname::" & M_admin.olapname
                    M_admin.pkgconn = "olap connection::Data Source=" & M_admin.asserver & ";PROVIDER=MSOLAP.3;Impersonation Level=Impersonate"
                    M_admin.pkgconn = M_admin.pkgconn & "|dest connection::Data Source=" & M_admin.destservername & ";User ID=" & M_admin.destusername & ";Password=" & M_admin.destuserpass & ";Initial Catalog=" & M_admin.destdataname & ";Provider=SQLOLEDB.1;Persist Security Info=True;Auto Translate=False"
                    M_admin.vresult = M_admin.dl3.ExecutePackage(M_admin.vpkgpath, "1", M_admin.pkgvar, M_admin.pkgconn)
                    ' This assignment appends to errcode so earlier error text is kept.
                    If Not M_admin.vresult = "0" Then
                        M_admin.errcode = M_admin.errcode & M_admin.vresult
                    End If
                End If


                ' Fu8end runs after the refresh whether or not the earlier steps returned error
                ' text. Its own output is appended last.
                Dim u8end As Object
                u8end = CreateObject("dllu8end.Du8end")
                M_admin.errcode = M_admin.errcode & "" & u8end.Fu8end(M_admin.ctable, _
                                                         M_admin.citem_name, _
                                                         M_admin.citem_class, _
                                                         M_admin.curaccid, _
                                                         M_admin.acctperiod, _
                                                         M_admin.brno, _
                                                         M_admin.iisserver, _
                                                         M_admin.asserver, _
                                                         M_admin.olapname, _
                                                         M_admin.saveorchecked, _
                                                         M_admin.stocktoday, _
                                                         M_admin.accttoday, _
                                                         M_admin.vouchcheck, _
                                                         M_admin.invoiced, _
                                                         M_admin.arinit, _
                                                         M_admin.startdate_tran, _
                                                         M_admin.startdate_acct, _
                                                         M_admin.sourceusername, _
                                                         M_admin.sourcedataname, _
                                                         M_admin.sourceservername, _
                                                         M_admin.sourceuserpass, _
                                                         M_admin.destservername, _
                                                         M_admin.destdataname, _
                                                         M_admin.destusername, _
                                                         M_admin.destuserpass)
            End If

            ' Success is judged only by errcode being empty. Any text at all from any step, even
            ' whitespace, shows the error message instead.
            If M_admin.errcode = "" Then
                TipMsg("库龄分析模型刷新成功！", Tips.提示)
            Else
                ' Chr(13) puts the collected error text on the line after the heading in the tip
                ' message.
                TipMsg("发生错误" & Chr(13) & M_admin.errcode, Tips.提示)
            End If
        Catch ex As Exception
            ' Any exception, such as a failed CreateObject, an index outside the v_asserver or
            ' v_olapname arrays, or a late-bound call that fails, ends the whole sequence at that
            ' point. Later steps do not run, and only the exception text is shown.
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try

    End Sub

#End Region

End Class
