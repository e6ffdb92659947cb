' Runs a configured list of customization steps against the destination SQL Server database, one
' step per row of t_customerize, and stops at the first step that reports an error. A step is
' either a COM component, created by ProgID and called late-bound (which is why Option Strict is
' off), or a .dtsx package passed to dl3.ExecutePackage. A package gets variables and connection
' strings built from the shared settings. Both routines read those settings (servers, logins,
' dates, flags) from variables declared outside this module. They append a start line, an error
' line and an end line with elapsed time to errcode1, and leave the last step's result in errcode.
' k3customerize1 runs the fprg column oldest fspdate first, and k3customerize2 runs the fprg1
' column newest first.
Option Strict Off
Option Explicit On
Module Mcustomerize
    ''' <summary>
    ''' Runs each step named in fprg in ascending fspdate order. A row whose fprg is NULL, empty or
    ''' only spaces is skipped and writes no log lines. The routine returns normally both when every
    ''' step succeeds and when one fails, so the outcome is found only in errcode and errcode1;
    ''' exceptions are shown through TipMsg rather than rethrown.
    ''' </summary>
    Public Sub k3customerize1()
        Dim mconnection As New ADODB.Connection
        Dim mstrconnection As Object
        Dim tmpprgname As Object
        Dim mrecordset As ADODB.Recordset
        Dim xz As Object
        Try
            ' The step list is read with the dest* login from the destination database, not from
            ' the source database.
            mstrconnection = "Provider=SQLOLEDB.1;Password=" & destuserpass & ";Persist Security Info=False;User ID=" & destusername & ";Initial Catalog=" & destdataname & ";Data Source=" & destservername
            mconnection.Open(mstrconnection)
            ' isnull turns a NULL program name into an empty string, so the Trim and the empty
            ' check below can skip it; only this first column is read.
            xz = "select isnull(fprg,'') from t_customerize   order by fspdate "
            mrecordset = mconnection.Execute(xz)
            ' An empty table never enters the loop and falls through to the normal close below.
            If mrecordset.EOF <> True Then
                mrecordset.MoveFirst()
                Do While mrecordset.EOF <> True
                    tmpprgname = Trim(mrecordset.Fields(0).Value)
                    If tmpprgname <> "" Then
                        ' stime is taken before the step starts, so the elapsed time measured
                        ' below covers the whole component call or package run.
                        stime = Now()
                        errcode1 = errcode1 & "  开始个性化程序包:" & tmpprgname & ",开始时间:" & stime & vbNewLine

                        ' errcode is cleared for each step so that the stop check below judges
                        ' only this step; the component calls append to it, which from empty gives
                        ' just their own return text.
                        errcode = ""
                        ' Only the exact spellings ".dtsx" and ".DTSX", found anywhere in the
                        ' name, send a row to the package branch; any other spelling goes to the
                        ' Select Case instead.
                        If InStr(tmpprgname, ".dtsx") = 0 And InStr(tmpprgname, ".DTSX") = 0 Then
                            ' A name that matches no case runs nothing and leaves errcode empty,
                            ' so start and end lines are still logged and the loop moves on to the
                            ' next row.
                            Select Case tmpprgname
                                Case "sptz1"

                                    Dim dsptz1 As Object

                                    ' A new component instance is created for each row, and its
                                    ' same-named method returns text that is appended to errcode;
                                    ' any non-blank return stops the loop once the step is logged.
                                    dsptz1 = CreateObject("dllsptz1.Dsptz1") ' 创建组件的实例
                                    ' The sptz steps receive 20 shared settings by position;
                                    ' because the call is late-bound, the component's parameter
                                    ' order is checked only at run time.
                                    errcode = errcode & dsptz1.Dsptz1(brno, iisserver, asserver, olapname, saveorchecked, stocktoday, accttoday, vouchcheck, invoiced, arinit, startdate_tran, startdate_acct, sourceusername, sourcedataname, sourceservername, sourceuserpass, destservername, destdataname, destusername, destuserpass)


                                Case "sptz2"

                                    Dim dsptz2 As Object

                                    dsptz2 = CreateObject("dllsptz2.Dsptz2") ' 创建组件的实例
                                    errcode = errcode & dsptz2.Dsptz2(brno, iisserver, asserver, olapname, saveorchecked, stocktoday, accttoday, vouchcheck, invoiced, arinit, startdate_tran, startdate_acct, sourceusername, sourcedataname, sourceservername, sourceuserpass, destservername, destdataname, destusername, destuserpass)

                                Case "sptz3"

                                    Dim dsptz3 As Object

                                    dsptz3 = CreateObject("dllsptz3.Dsptz3") ' 创建组件的实例
                                    errcode = errcode & dsptz3.Dsptz3(brno, iisserver, asserver, olapname, saveorchecked, stocktoday, accttoday, vouchcheck, invoiced, arinit, startdate_tran, startdate_acct, sourceusername, sourcedataname, sourceservername, sourceuserpass, destservername, destdataname, destusername, destuserpass)

                                Case "sptz4"

                                    Dim dsptz4 As Object

                                    dsptz4 = CreateObject("dllsptz4.Dsptz4") ' 创建组件的实例
                                    errcode = errcode & dsptz4.Dsptz4(brno, iisserver, asserver, olapname, saveorchecked, stocktoday, accttoday, vouchcheck, invoiced, arinit, startdate_tran, startdate_acct, sourceusername, sourcedataname, sourceservername, sourceuserpass, destservername, destdataname, destusername, destuserpass)

                                Case "spxt1"

                                    Dim dspxt1 As Object

                                    dspxt1 = CreateObject("dllspxt1.Dspxt1") ' 创建组件的实例
                                    ' The spxt1, sp11 and sp21 steps take the same 20 values
                                    ' followed by includeredout, tracebatchno, substock and
                                    ' tracechange.
                                    errcode = errcode & dspxt1.Dspxt1(brno, iisserver, asserver, olapname, saveorchecked, stocktoday, accttoday, vouchcheck, invoiced, arinit, startdate_tran, startdate_acct, sourceusername, sourcedataname, sourceservername, sourceuserpass, destservername, destdataname, destusername, destuserpass, includeredout, tracebatchno, substock, tracechange)

                                Case "sp11"

                                    Dim dsp11 As Object

                                    dsp11 = CreateObject("dllsp11.Dsp11") ' 创建组件的实例
                                    errcode = errcode & dsp11.Dsp11(brno, iisserver, asserver, olapname, saveorchecked, stocktoday, accttoday, vouchcheck, invoiced, arinit, startdate_tran, startdate_acct, sourceusername, sourcedataname, sourceservername, sourceuserpass, destservername, destdataname, destusername, destuserpass, includeredout, tracebatchno, substock, tracechange)

                                Case "sp21"

                                    Dim dsp21 As Object

                                    dsp21 = CreateObject("dllsp21.Dsp21") ' 创建组件的实例
                                    errcode = errcode & dsp21.Dsp21(brno, iisserver, asserver, olapname, saveorchecked, stocktoday, accttoday, vouchcheck, invoiced, arinit, startdate_tran, startdate_acct, sourceusername, sourcedataname, sourceservername, sourceuserpass, destservername, destdataname, destusername, destuserpass, includeredout, tracebatchno, substock, tracechange)
                            End Select
                        Else
                            ' Packages run only when sqlversion is exactly "sql2005" or "sql2008";
                            ' any other value records a fixed message in errcode, which stops the
                            ' loop.
                            If sqlversion = "sql2005" Or sqlversion = "sql2008" Then
                                vpkgname = tmpprgname
                                ' The package file is found by the name stored in the table,
                                ' inside a dtsx folder under currentdir, so that stored name must
                                ' include the extension and match the file.
                                vpkgpath = currentdir & "\dtsx\" & vpkgname
                                ' pkgvar is a "|"-separated list of name::value pairs, for example
                                ' "v_destolapname::<olapname>|v_brno::<brno>|…", with seven
                                ' entries in all.
                                pkgvar = "v_destolapname::" & olapname
                                pkgvar = pkgvar & "|v_brno::" & brno
                                pkgvar = pkgvar & "|v_startdate_acct1::" & startdate_acct
                                pkgvar = pkgvar & "|v_startdate_tran1::" & startdate_tran
                                pkgvar = pkgvar & "|v_accttoday::" & accttoday
                                pkgvar = pkgvar & "|v_isgroup::" & isgroup
                                pkgvar = pkgvar & "|v_vouchcheck::" & vouchcheck

                                ' pkgconn uses the same "|" and "::" layout, pairing a connection
                                ' name with a full connection string for the OLAP, source and
                                ' destination connections.
                                pkgconn = "olap connection::Data Source=" & asserver & ";PROVIDER=MSOLAP.3;Impersonation Level=Impersonate"
                                pkgconn = pkgconn & "|source connection::Data Source=" & sourceservername & ";User ID=" & sourceusername & ";Password=" & sourceuserpass & ";Initial Catalog=" & sourcedataname & ";Provider=SQLOLEDB.1;Persist Security Info=True;Auto Translate=False"
                                pkgconn = pkgconn & "|dest connection::Data Source=" & destservername & ";User ID=" & destusername & ";Password=" & destuserpass & ";Initial Catalog=" & destdataname & ";Provider=SQLOLEDB.1;Persist Security Info=True;Auto Translate=False"
                                ' The second argument is always the literal "1"; a result of
                                ' exactly "0" counts as success, and any other text becomes the
                                ' step's error.
                                vresult = dl3.ExecutePackage(vpkgpath, "1", pkgvar, pkgconn)
                                If vresult <> "0" Then
                                    errcode = vresult
                                End If
                            Else
                                errcode = "sql2000环境下不允许执行dtsx包！"
                            End If
                        End If

                        ' The error line is written for every step and is left blank after the
                        ' label when the step succeeded.
                        errcode1 = errcode1 & "    错误信息:" & errcode & vbNewLine
                        etime = Now()
                        ' Elapsed seconds are split into hours, minutes and seconds. For 3725
                        ' seconds, hdiff = Int(3725/3600) = 1, mdiff = Int(125/60) = 2 and sdiff =
                        ' 3725 - 3600 - 120 = 5.
                        diff = DateDiff(DateInterval.Second, stime, etime)
                        hdiff = Int(diff / (60 * 60))
                        mdiff = Int((diff - hdiff * (60 * 60)) / 60)
                        sdiff = diff - hdiff * (60 * 60) - mdiff * 60

                        ' The end line repeats the program name before the label as well as after
                        ' it.
                        errcode1 = errcode1 & tmpprgname & "  结束个性化程序包:" & tmpprgname & ",时间:" & etime & ",用时" & hdiff & "小时" & mdiff & "分钟" & sdiff & "秒" & vbNewLine
                        ' The first step with a non-blank error ends the whole run: later rows are
                        ' not executed, and earlier steps stay in effect. Both objects are closed
                        ' here because Exit Sub skips the closing code below, although Finally
                        ' still runs.
                        If Trim(errcode) <> "" Then
                            mrecordset.Close()
                            mconnection.Close()
                            Exit Sub
                        End If
                    End If
                    ' Blank rows also reach this advance, so they cannot stall the loop.
                    mrecordset.MoveNext()
                Loop
            End If


            mrecordset.Close()
            mconnection.Close()
        Catch Ex As Exception
            ' An exception closes what is still open and shows a message. Steps already run are not undone, and the end
            ' line for the failing step is not added to errcode1.
            If Not mrecordset Is Nothing AndAlso (mrecordset.State And ADODB.ObjectStateEnum.adStateOpen) <> 0 Then mrecordset.Close()
            ' mconnection always exists because it is created with New, so only its open state is
            ' tested; State is a bit mask, hence the And with adStateOpen.
            If (mconnection.State And ADODB.ObjectStateEnum.adStateOpen) <> 0 Then mconnection.Close()
            ' Because the exception is not rethrown, the caller carries on as if the routine had
            ' returned normally.
            TipMsg(Ex.Message.ToString, Tips.提示)
        Finally
            ' This runs after normal completion, early exit and exceptions alike, releasing the
            ' references to the ADO objects.
            mrecordset = Nothing
            mconnection = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Mirrors k3customerize1 but reads fprg1 and runs the steps newest fspdate first. In the
    ''' Select Case below, sp12 and sp22 appear where the ascending routine has spxt1, sp11 and
    ''' sp21.
    ''' </summary>
    Public Sub k3customerize2()
        Dim mconnection As New ADODB.Connection
        Dim mstrconnection As Object
        Dim tmpprgname As Object
        Dim mrecordset As ADODB.Recordset
        Dim xz As Object
        Try
            mstrconnection = "Provider=SQLOLEDB.1;Password=" & destuserpass & ";Persist Security Info=False;User ID=" & destusername & ";Initial Catalog=" & destdataname & ";Data Source=" & destservername
            mconnection.Open(mstrconnection)
            ' DESC gives the reverse order; rows with equal fspdate have no defined order relative
            ' to each other in either routine.
            xz = "select isnull(fprg1,'') from t_customerize order by fspdate DESC"
            mrecordset = mconnection.Execute(xz)
            If mrecordset.EOF <> True Then
                mrecordset.MoveFirst()
                Do While mrecordset.EOF <> True
                    tmpprgname = Trim(mrecordset.Fields(0).Value)
                    If tmpprgname <> "" Then
                        stime = Now()
                        errcode1 = errcode1 & "  开始个性化程序包:" & tmpprgname & ",开始时间:" & stime & vbNewLine

                        errcode = ""
                        ' The extension test works exactly as in k3customerize1, so ".Dtsx" or
                        ' other mixed spellings also fall to the Select Case here.
                        If InStr(tmpprgname, ".dtsx") = 0 And InStr(tmpprgname, ".DTSX") = 0 Then
                            ' spxt1 has no case in this routine, so a row naming it logs start and
                            ' end lines with no error and runs nothing.
                            Select Case tmpprgname
                                Case "sptz1"


                                    Dim dsptz1 As Object

                                    dsptz1 = CreateObject("dllsptz1.Dsptz1") ' 创建组件的实例
                                    errcode = errcode & dsptz1.Dsptz1(brno, iisserver, asserver, olapname, saveorchecked, stocktoday, accttoday, vouchcheck, invoiced, arinit, startdate_tran, startdate_acct, sourceusername, sourcedataname, sourceservername, sourceuserpass, destservername, destdataname, destusername, destuserpass)

                                Case "sptz2"

                                    Dim dsptz2 As Object

                                    dsptz2 = CreateObject("dllsptz2.Dsptz2") ' 创建组件的实例
                                    errcode = errcode & dsptz2.Dsptz2(brno, iisserver, asserver, olapname, saveorchecked, stocktoday, accttoday, vouchcheck, invoiced, arinit, startdate_tran, startdate_acct, sourceusername, sourcedataname, sourceservername, sourceuserpass, destservername, destdataname, destusername, destuserpass)

                                Case "sptz3"

                                    Dim dsptz3 As Object

                                    dsptz3 = CreateObject("dllsptz3.Dsptz3") ' 创建组件的实例
                                    errcode = errcode & dsptz3.Dsptz3(brno, iisserver, asserver, olapname, saveorchecked, stocktoday, accttoday, vouchcheck, invoiced, arinit, startdate_tran, startdate_acct, sourceusername, sourcedataname, sourceservername, sourceuserpass, destservername, destdataname, destusername, destuserpass)

                                Case "sptz4"

                                    Dim dsptz4 As Object

                                    dsptz4 = CreateObject("dllsptz4.Dsptz4") ' 创建组件的实例
                                    errcode = errcode & dsptz4.Dsptz4(brno, iisserver, asserver, olapname, saveorchecked, stocktoday, accttoday, vouchcheck, invoiced, arinit, startdate_tran, startdate_acct, sourceusername, sourcedataname, sourceservername, sourceuserpass, destservername, destdataname, destusername, destuserpass)

                                Case "sp12"

                                    Dim dsp12 As Object

                                    dsp12 = CreateObject("dllsp12.Dsp12") ' 创建组件的实例
                                    ' sp12 and sp22 get the four extra trailing flags, matching
                                    ' the longer argument list used for sp11 and sp21.
                                    errcode = errcode & dsp12.Dsp12(brno, iisserver, asserver, olapname, saveorchecked, stocktoday, accttoday, vouchcheck, invoiced, arinit, startdate_tran, startdate_acct, sourceusername, sourcedataname, sourceservername, sourceuserpass, destservername, destdataname, destusername, destuserpass, includeredout, tracebatchno, substock, tracechange)

                                Case "sp22"

                                    Dim dsp22 As Object

                                    dsp22 = CreateObject("dllsp22.Dsp22") ' 创建组件的实例
                                    errcode = errcode & dsp22.Dsp22(brno, iisserver, asserver, olapname, saveorchecked, stocktoday, accttoday, vouchcheck, invoiced, arinit, startdate_tran, startdate_acct, sourceusername, sourcedataname, sourceservername, sourceuserpass, destservername, destdataname, destusername, destuserpass, includeredout, tracebatchno, substock, tracechange)
                            End Select
                        Else
                            ' The package branch is a copy of the one in k3customerize1, so any
                            ' change to package variables or connection strings has to be made in
                            ' both routines.
                            If sqlversion = "sql2005" Or sqlversion = "sql2008" Then
                                vpkgname = tmpprgname
                                vpkgpath = currentdir & "\dtsx\" & vpkgname
                                pkgvar = "v_destolapname::" & olapname
                                pkgvar = pkgvar & "|v_brno::" & brno
                                pkgvar = pkgvar & "|v_startdate_acct1::" & startdate_acct
                                pkgvar = pkgvar & "|v_startdate_tran1::" & startdate_tran
                                pkgvar = pkgvar & "|v_accttoday::" & accttoday
                                pkgvar = pkgvar & "|v_isgroup::" & isgroup
                                pkgvar = pkgvar & "|v_vouchcheck::" & vouchcheck

                                pkgconn = "olap connection::Data Source=" & asserver & ";PROVIDER=MSOLAP.3;Impersonation Level=Impersonate"
                                pkgconn = pkgconn & "|source connection::Data Source=" & sourceservername & ";User ID=" & sourceusername & ";Password=" & sourceuserpass & ";Initial Catalog=" & sourcedataname & ";Provider=SQLOLEDB.1;Persist Security Info=True;Auto Translate=False"
                                pkgconn = pkgconn & "|dest connection::Data Source=" & destservername & ";User ID=" & destusername & ";Password=" & destuserpass & ";Initial Catalog=" & destdataname & ";Provider=SQLOLEDB.1;Persist Security Info=True;Auto Translate=False"
                                ' As in the ascending run, only "0" means success, and any other
                                ' result becomes the error that ends the loop.
                                vresult = dl3.ExecutePackage(vpkgpath, "1", pkgvar, pkgconn)
                                If vresult <> "0" Then
                                    errcode = vresult
                                End If
                            Else
                                errcode = "sql2000环境下不允许执行dtsx包！"
                            End If
                        End If

                        errcode1 = errcode1 & "    错误信息:" & errcode & vbNewLine
                        etime = Now()
                        diff = DateDiff(DateInterval.Second, stime, etime)
                        ' For a step of 59 seconds the result is 0 hours, 0 minutes and 59
                        ' seconds; 3600 seconds gives 1, 0 and 0.
                        hdiff = Int(diff / (60 * 60))
                        mdiff = Int((diff - hdiff * (60 * 60)) / 60)
                        sdiff = diff - hdiff * (60 * 60) - mdiff * 60

                        errcode1 = errcode1 & tmpprgname & "  结束个性化程序包:" & tmpprgname & ",时间:" & etime & ",用时" & hdiff & "小时" & mdiff & "分钟" & sdiff & "秒" & vbNewLine
                        ' The stop rule is the same as in the ascending run: a non-blank error
                        ' after Trim closes both objects and leaves the remaining fprg1 rows
                        ' unrun.
                        If Trim(errcode) <> "" Then
                            mrecordset.Close()
                            mconnection.Close()
                            Exit Sub
                        End If
                    End If
                    mrecordset.MoveNext()
                Loop
            End If


            mrecordset.Close()
            mconnection.Close()
        Catch Ex As Exception
            ' mrecordset is still Nothing if opening the connection or running the query failed,
            ' hence the check before its State is read.
            If Not mrecordset Is Nothing AndAlso (mrecordset.State And ADODB.ObjectStateEnum.adStateOpen) <> 0 Then mrecordset.Close()
            If (mconnection.State And ADODB.ObjectStateEnum.adStateOpen) <> 0 Then mconnection.Close()
            ' The message is shown to the user, and whatever errcode1 holds up to the failing
            ' step's start line is kept.
            TipMsg(Ex.Message.ToString, Tips.提示)
        Finally
            ' Releasing the references here covers every exit path, including the early Exit Sub
            ' after a failed step.
            mrecordset = Nothing
            mconnection = Nothing
        End Try
    End Sub
End Module
