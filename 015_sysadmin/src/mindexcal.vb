''' <summary>
''' Evaluates KPI formula strings and rates the results against stored standards, writing both to
''' t_kpivalue for a range of monthly or yearly periods. indexrefresh loops over branches, periods
''' and KPI definitions, computes each value through decode, cal and getvalue, and replaces the
''' matching t_kpivalue row; when more than one branch was processed it repeats the work for a
''' combined branch "99". It then calls indexlight for the same range, which adds a colour light, an
''' index score, a weighted score and a graded verdict to each row. The module-level fields carry
''' the current period, branch and KPI from those loops into getvalue, so they must be set before
''' any formula is evaluated. Errors are appended to errcode instead of being raised.
''' </summary>
Module Mindexcal
    ''' <summary>
    ''' Shared state set by the period and branch loops. fdate holds the period's start date.
    ''' fdate_tran holds the matching d_time.the_date value, or the date itself when no row matches.
    ''' getvalue reads fbr, fdate, fdate_tran, period and yearormonth to build cube slices, and
    ''' reads kpiname for error text.
    ''' </summary>
    Private fdate_tran, fbr, fdate, period, kpiname, yearormonth
    ''' <summary>
    ''' Rates every t_kpivalue row whose fdate matches each period in the range, whatever its
    ''' branch. For "M" the range is the first day of each month; for any other value it is 31
    ''' December of each year. Both bounds are inclusive, and an end before the start does nothing.
    ''' </summary>
    Public Sub indexlight(ByVal startyear, ByVal startperiod, ByVal endyear, ByVal endperiod, ByVal yearormonth1)
        Dim Conn_dest As New ADODB.Connection
        Dim Destconstr As String
        Destconstr = "Provider=SQLOLEDB.1;Password=" & destuserpass & ";Persist Security Info=False;User ID=" & destusername & ";Initial Catalog=" & destdataname & ";Data Source=" & destservername
        Dim rc As ADODB.Recordset
        Dim sql1 As String
        Dim st_date, ed_date As Date
        Dim per As String
        Dim sindex, fcolor As String
        Dim sstdvalue1, sstdvalue2, findstdvalue1, findstdvalue2, findstdvalue3, findstdvalue4, findstdvalue5 As Double
        Dim sindexjudge As String
        Dim value1, sstd, sindex11 As Double
        Dim fid As String
        Dim fpower As String
        Dim fjudge, sformular As String
        Try
            yearormonth = yearormonth1
            Conn_dest.Open(Destconstr)
            ' A CommandTimeout of 0 makes ADO wait without limit, so long update batches are not
            ' cut off.
            Conn_dest.CommandTimeout = 0
            Dim per1 As String
            If yearormonth = "M" Then
                ' For example, startyear 2023 and startperiod 3 give "2023-3-01", which is 1 March
                ' 2023.
                st_date = CDate(startyear & "-" & startperiod & "-" & "01")
                ed_date = CDate(endyear & "-" & endperiod & "-" & "01")
                per1 = "M"
            Else
                st_date = CDate(startyear & "-12-31")
                ed_date = CDate(endyear & "-12-31")
                per1 = "Y"
            End If
            Do While ed_date >= st_date
                'get by period 
                fdate = st_date
                ' Maps the accounting date to the key stored in t_kpivalue.fdate. When d_time has
                ' no row, the date's own string is used as the key.
                sql1 = "select the_date from d_time where acct_date='" & st_date & "'"
                rc = Conn_dest.Execute(sql1)
                If rc.EOF = False Then
                    fdate_tran = rc.Fields(0).Value.ToString
                Else
                    fdate_tran = st_date.ToString
                End If
                ' Joins each stored value to its KPI definition by fkpiid. The thresholds are read
                ' from the value row, which indexrefresh copied from t_kpistd when it inserted the
                ' row.
                sql1 = "select a.fid,a.fvalue,b.fcalperiod,a.fstdvalue1,a.fstdvalue2,a.findstdvalue1,a.findstdvalue2,a.findstdvalue3,a.findstdvalue4,a.findstdvalue5,a.fpower,b.fmoreorless,b.fsindexformular from t_kpivalue a join t_kpistd b on a.fkpiid=b.fid where fdate ='" & fdate_tran & "'"

                rc = Conn_dest.Execute(sql1)
                If rc.EOF = False Then
                    rc.MoveFirst()
                    Do While rc.EOF = False
                        per = rc.Fields("fcalperiod").Value.ToString
                        ' KPIs calculated yearly are skipped in a monthly run. The empty Then
                        ' branch leaves them untouched.
                        If per = "Y" And per1 = "M" Then
                        Else
                            fid = rc.Fields("fid").Value
                            ' CDbl on a database null throws. The Catch then records the message,
                            ' and all remaining rows and periods are abandoned.
                            value1 = CDbl(rc.Fields("fvalue").Value)
                            sstdvalue1 = CDbl(rc.Fields("fstdvalue1").Value)
                            sstdvalue2 = CDbl(rc.Fields("fstdvalue2").Value)
                            findstdvalue1 = CDbl(rc.Fields("findstdvalue1").Value)
                            findstdvalue2 = CDbl(rc.Fields("findstdvalue2").Value)
                            findstdvalue3 = CDbl(rc.Fields("findstdvalue3").Value)
                            findstdvalue4 = CDbl(rc.Fields("findstdvalue4").Value)
                            findstdvalue5 = CDbl(rc.Fields("findstdvalue5").Value)
                            fpower = CDbl(rc.Fields("fpower").Value)
                            fcolor = CDbl(rc.Fields("fmoreorless").Value)
                            sformular = rc.Fields("fsindexformular").Value.ToString
                            ' With fmoreorless 0, a value below fstdvalue1 is red, a value from
                            ' fstdvalue1 up to fstdvalue2 is yellow, and anything higher is green.
                            ' For example, thresholds 60 and 80 with a value of 70 give yellow.
                            If fcolor = "0" Then  '<

                                If CDbl(value1) < CDbl(sstdvalue1) Then
                                    sindex = "red"
                                ElseIf CDbl(value1) >= CDbl(sstdvalue1) And CDbl(value1) < CDbl(sstdvalue2) Then
                                    sindex = "yellow"
                                Else
                                    sindex = "green"
                                End If

                            Else    '>
                                ' The reversed scale: above fstdvalue1 is red, and within
                                ' (fstdvalue2, fstdvalue1] is yellow. For example, thresholds 10
                                ' and 5 with a value of 7 give yellow.
                                If value1 > sstdvalue1 Then
                                    sindex = "red"
                                ElseIf CDbl(value1) <= CDbl(sstdvalue1) And CDbl(value1) > CDbl(sstdvalue2) Then
                                    sindex = "yellow"
                                Else
                                    sindex = "green"
                                End If
                            End If
                            '计算指数
                            If findstdvalue3 <> 0 Then
                                ' Formula 1 scores the value as a percentage of findstdvalue3. Any
                                ' other formula scores 100 minus the percentage deviation from it.
                                ' With a mean of 100, a value of 110 scores 110 under formula 1
                                ' and 90 otherwise. A zero mean yields 0 rather than dividing by
                                ' zero.
                                If sformular = 1 Then
                                    sindex11 = CDbl(value1) / CDbl(findstdvalue3) * 100
                                Else
                                    sindex11 = (CDbl(findstdvalue3) - Math.Abs(CDbl(value1) - CDbl(findstdvalue3))) / CDbl(findstdvalue3) * 100
                                End If
                            Else
                                sindex11 = 0
                            End If
                            '判断所处档位
                            If findstdvalue1 < findstdvalue5 Then   '值越大越好
                                ' Five thresholds split the value into six bands, with strict
                                ' comparisons, so a value equal to a threshold falls into the
                                ' lower band. For thresholds 10, 20, 30, 40 and 50, a value of 35
                                ' gets the third message.
                                If value1 > findstdvalue5 Then
                                    sindexjudge = "实际值大于行业最优值，表现优异！"
                                ElseIf value1 > findstdvalue4 Then
                                    sindexjudge = "实际值大于行业良好值，表现良好！"
                                ElseIf value1 > findstdvalue3 Then
                                    sindexjudge = "实际值大于行业平均值，表现尚可！"
                                ElseIf value1 > findstdvalue2 Then
                                    sindexjudge = "实际值低于行业平均值，表现较差！"
                                ElseIf value1 > findstdvalue1 Then
                                    sindexjudge = "实际值低于行业较低值，表现很差！"
                                Else
                                    sindexjudge = "实际值低于行业最低值，表现非常差！"
                                End If
                            Else
                                ' Reached whenever findstdvalue1 is not below findstdvalue5,
                                ' equality included. Here the bands are read from the small end
                                ' downward.
                                If value1 < findstdvalue5 Then
                                    sindexjudge = "实际值小于行业最优值，表现优异！"
                                ElseIf value1 < findstdvalue4 Then
                                    sindexjudge = "实际值小于行业良好值，表现良好！"
                                ElseIf value1 < findstdvalue3 Then
                                    sindexjudge = "实际值小于行业平均值，表现尚可！"
                                ElseIf value1 < findstdvalue2 Then
                                    sindexjudge = "实际值高于行业平均值，表现较差！"
                                ElseIf value1 < findstdvalue1 Then
                                    sindexjudge = "实际值高于行业较低值，表现很差！"
                                Else
                                    sindexjudge = "实际值高于行业最低值，表现非常差！"
                                End If
                            End If
                            ' The weight fpower scales the index. For example, an index of 90 with
                            ' a weight of 0.2 stores 18 in fkpi.
                            sstd = sindex11 * fpower

                            ' Rewrites the light, index, weighted score, verdict and the
                            ' thresholds just read, keyed by the row's fid and the period key.
                            sql1 = "update t_kpivalue set flight='" & sindex & "',fsindex=" & sindex11 & ",fkpi=" & sstd & ",findstdvalue1=" & findstdvalue1 & ",findstdvalue2=" & findstdvalue2 & ",findstdvalue3=" & findstdvalue3 & ",findstdvalue4=" & findstdvalue4 & ",findstdvalue5=" & findstdvalue5 & ",fjudge='" & sindexjudge & "'  where fid=" & fid & " and fdate='" & fdate_tran & "'"
                            Conn_dest.Execute(sql1)
                        End If
                        rc.MoveNext()
                    Loop
                End If
                ' Steps one year or one month. The loop ends once st_date passes ed_date.
                If per1 = "Y" Then
                    st_date = DateAdd(DateInterval.Year, 1, st_date)
                Else
                    st_date = DateAdd(DateInterval.Month, 1, st_date)
                End If

            Loop
            Conn_dest.Close()
        Catch ex As Exception
            ' Any failure ends the whole run, and the message is accumulated in errcode.
            errcode += ex.Message.ToString
        Finally
            rc = Nothing
            Conn_dest = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds t_kpivalue rows for the range, then calls indexlight. The parameters are ByRef, and
    ''' decode rewrites its ByRef argument, so the formula text held in ss is modified by
    ''' evaluation.
    ''' </summary>
    Public Sub indexrefresh(ByRef startyear, ByRef startperiod, ByRef endyear, ByRef endperiod, ByRef yearormonth1)
        Dim ss As String = ""
        Dim Conn_dest As New ADODB.Connection
        Dim Destconstr As String
        Destconstr = "Provider=SQLOLEDB.1;Password=" & destuserpass & ";Persist Security Info=False;User ID=" & destusername & ";Initial Catalog=" & destdataname & ";Data Source=" & destservername
        Dim rc As ADODB.Recordset
        Dim rc1 As ADODB.Recordset
        Dim sql1 As String
        Dim st_date, ed_date
        Dim fperiod, fjstemp, i
        Try
            yearormonth = yearormonth1
            Conn_dest.Open(Destconstr)
            Conn_dest.CommandTimeout = 0
            ' Only branches with a databasename are processed. i counts them so the combined total
            ' is built only when more than one exists.
            sql1 = "select fbr from t_branch where databasename is not null"
            rc = Conn_dest.Execute(sql1)
            rc.MoveFirst()
            i = 0
            Do While rc.EOF = False
                fbr = rc.Fields(0).Value
                ' The period bounds are rebuilt for each branch because st_date was advanced past
                ' ed_date by the previous branch's loop.
                If yearormonth = "M" Then
                    st_date = CDate(startyear & "-" & startperiod & "-" & "01")
                    ed_date = CDate(endyear & "-" & endperiod & "-" & "01")
                    fperiod = "M"
                Else
                    st_date = CDate(startyear & "-12-31")
                    ed_date = CDate(endyear & "-12-31")
                    fperiod = "Y"
                End If
                Do While ed_date >= st_date
                    'get by period 
                    fdate = st_date
                    sql1 = "select the_date from d_time where acct_date='" & st_date & "'"
                    rc1 = Conn_dest.Execute(sql1)
                    If rc1.EOF = False Then
                        fdate_tran = rc1.Fields(0).Value
                    Else
                        fdate_tran = st_date
                    End If
                    sql1 = "select * from t_kpistd where fformular<>'sql' and fformular<>'mdx'  order by fnumber"  '此时辰称不再执行此功能，将路由到新的计算公式
                    rc1 = Conn_dest.Execute(sql1)
                    If rc1.EOF = False Then
                        rc1.MoveFirst()

                        Do While rc1.EOF = False
                            ' The fcalperiod value is held in fjstemp for this test, and fjstemp
                            ' is then reused for the computed value.
                            fjstemp = rc1.Fields("fcalperiod").Value
                            If fjstemp = "Y" And fperiod = "M" Then

                            Else
                                ss = rc1.Fields("fformular").Value
                                period = rc1.Fields("fcalperiod").Value
                                kpiname = rc1.Fields("fname").Value
                                ' A blank formula stores 0. Otherwise the result is rounded to 4
                                ' decimals.
                                If Trim(ss) <> "" Then
                                    fjstemp = Math.Round(decode(ss), 4)
                                Else
                                    fjstemp = 0
                                End If
                                ' When fpercent is 1, the value is stored as a percentage. For
                                ' example, 0.1234 becomes 12.34.
                                If rc1.Fields("fpercent").Value = 1 Then
                                    fjstemp = fjstemp * 100
                                End If
                                ' Deleting before inserting keeps one row per branch, date and
                                ' KPI, so the same range can be recomputed.
                                sql1 = "delete from t_kpivalue where fbr='" & fbr & "' and fdate='" & fdate_tran & "' and fkpiid='" & rc1.Fields("fid").Value & "'"
                                Conn_dest.Execute(sql1)
                                sql1 = "insert into t_kpivalue(fkpiid,fbr,fdate,fvalue,fstdvalue1,fstdvalue2,findstdvalue1,findstdvalue2,findstdvalue3,findstdvalue4,findstdvalue5,fpower)"
                                ' The INSERT...SELECT copies the thresholds and weight from the
                                ' KPI's own t_kpistd row next to the computed value, which is
                                ' where indexlight later reads them.
                                sql1 = sql1 & " select '" & rc1.Fields("fid").Value & "','" & fbr & "','" & fdate_tran & "'," & fjstemp & ",fstdvalue1,fstdvalue2,findstdvalue1,findstdvalue2,findstdvalue3,findstdvalue4,findstdvalue5,fpower from t_kpistd where fid='" & rc1.Fields("fid").Value & "'"
                                Conn_dest.Execute(sql1)
                            End If

                            rc1.MoveNext()
                        Loop
                    Else
                        ' With no usable KPI definitions the sub returns at once and indexlight is
                        ' not run. The Finally block still closes the connection.
                        errcode = errcode & "指标库中没有任何可用的指标!"
                        Exit Sub
                    End If
                    If fperiod = "Y" Then
                        st_date = DateAdd(DateInterval.Year, 1, st_date)
                    Else
                        st_date = DateAdd(DateInterval.Month, 1, st_date)
                    End If
                Loop

                rc.MoveNext()
                i = i + 1
            Loop
            If i > 1 Then
                ' Branch "99" makes getvalue leave out the branch slice, so cube lookups return
                ' totals across branches. Unlike the per-branch loop, this pass has no check that
                ' skips yearly KPIs in a monthly run.
                fbr = "99"
                If yearormonth = "M" Then
                    st_date = CDate(startyear & "-" & startperiod & "-" & "01")
                    ed_date = CDate(endyear & "-" & endperiod & "-" & "01")
                    fperiod = "M"
                Else
                    st_date = CDate(startyear & "-12-31")
                    ed_date = CDate(endyear & "-12-31")
                    fperiod = "Y"
                End If
                Do While ed_date >= st_date
                    'get by period 
                    fdate = st_date
                    sql1 = "select the_date from d_time where acct_date='" & st_date & "'"
                    rc1 = Conn_dest.Execute(sql1)
                    If rc1.EOF = False Then
                        fdate_tran = rc1.Fields(0).Value
                    Else
                        fdate_tran = st_date
                    End If
                    sql1 = "select * from t_kpistd where fformular<>'sql' and fformular<>'mdx'  order by fnumber"  '此时辰称不再执行此功能，将路由到新的计算公式
                    rc1 = Conn_dest.Execute(sql1)
                    If rc1.EOF = False Then
                        rc1.MoveFirst()
                        Do While rc1.EOF = False
                            ss = rc1.Fields("fformular").Value
                            period = rc1.Fields("fcalperiod").Value
                            kpiname = rc1.Fields("fname").Value
                            If Trim(ss) <> "" Then
                                fjstemp = decode(ss)
                                fjstemp = Math.Round(decode(ss), 4)
                            Else
                                fjstemp = 0
                            End If
                            If rc1.Fields("fpercent").Value = 1 Then
                                fjstemp = fjstemp * 100
                            End If
                            sql1 = "delete from t_kpivalue where fbr='" & fbr & "' and fdate='" & fdate_tran & "' and fkpiid='" & rc1.Fields("fid").Value & "'"
                            Conn_dest.Execute(sql1)
                            sql1 = "insert into t_kpivalue(fkpiid,fbr,fdate,fvalue,fstdvalue1,fstdvalue2,findstdvalue1,findstdvalue2,findstdvalue3,findstdvalue4,findstdvalue5,fpower)"
                            sql1 = sql1 & " select '" & rc1.Fields("fid").Value & "','" & fbr & "','" & fdate_tran & "'," & fjstemp & ",fstdvalue1,fstdvalue2,findstdvalue1,findstdvalue2,findstdvalue3,findstdvalue4,findstdvalue5,fpower from t_kpistd where fid='" & rc1.Fields("fid").Value & "'"
                            Conn_dest.Execute(sql1)

                            rc1.MoveNext()
                        Loop
                    Else
                        errcode = errcode & "指标库中没有任何可用的指标!"
                        Exit Sub
                    End If
                    If fperiod = "Y" Then
                        st_date = DateAdd(DateInterval.Year, 1, st_date)
                    Else
                        st_date = DateAdd(DateInterval.Month, 1, st_date)
                    End If
                Loop
            End If
            ' Runs only after every branch and period has been written, so indexlight sees the
            ' fresh values.
            indexlight(startyear, startperiod, endyear, endperiod, yearormonth1)
            Exit Sub
        Catch ex As Exception
            errcode = errcode & ss & "计算过程中发生错误：" & ex.Message.ToString
        Finally
            rc1 = Nothing
            ' Closes the connection only if it is open, since a failure may occur before Open
            ' succeeds.
            If Conn_dest IsNot Nothing AndAlso Conn_dest.State = ADODB.ObjectStateEnum.adStateOpen Then Conn_dest.Close()
            Conn_dest = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Removes parentheses by recursion. Text after a "(" is evaluated up to the first ")", and
    ''' that result is spliced back in front of the rest. For example, "2*(3+4)" keeps "2*",
    ''' decode("3+4)") returns "7", and the spliced "2*7" goes to cal, giving 14. The formula
    ''' argument is rewritten in place.
    ''' </summary>
    Public Function decode(ByRef formular)
        Dim en1, en2
        Dim temp1, temp2
        Try
            en1 = InStr(formular, "(")
            Do While en1 > 0
                ' A leading "(" is stripped and the remainder is evaluated recursively. That call
                ' consumes one closing parenthesis and returns the rest of the text.
                If Left(formular, 1) = "(" Then
                    formular = Right(formular, Len(formular) - 1)
                    formular = decode(formular)
                End If
                en1 = InStr(formular, "(")
                If en1 > 0 Then
                    temp1 = Mid(formular, 1, en1 - 1)
                    formular = Right(formular, Len(formular) - en1 + 1)
                Else
                    ' Once no "(" is left, the saved prefix is rejoined. If no ")" remains either,
                    ' the whole expression is reduced to a number.
                    formular = temp1 & formular
                    en2 = InStr(formular, ")")
                    If en2 = 0 Then
                        formular = cal(formular)
                    End If
                End If
            Loop
            ' Resolves one pending ")" for the caller's open parenthesis: the part before it is
            ' computed and the text after it is appended unchanged.
            en2 = InStr(formular, ")")
            If en2 > 0 Then
                temp1 = Mid(formular, 1, en2 - 1)
                temp1 = cal(temp1)
                temp2 = temp1 & Mid(formular, en2 + 1, Len(formular) - en2)
            Else
                temp2 = cal(formular)
            End If
        Catch ex As Exception
            errcode = errcode & formular & "解析公式中发生错误：" & ex.Message.ToString
        End Try
        ' If an exception occurred before temp2 was set, the returned value is empty.
        Return temp2
    End Function
    ''' <summary>
    ''' Evaluates a bracket-free expression by splitting it at the lowest-precedence operator and
    ''' recursing on both sides. It tries "+" first, then "-", then "*", then the last "/", and
    ''' otherwise treats the text as a cube reference or a number.
    ''' </summary>
    Public Function cal(ByRef formular)
        Dim formular1, formular2
        Dim en1, en2, en3, en4, en5, en6
        Dim temp11, temp21
        Try
            formular1 = formular
            en6 = 0
            ' The search for "+" starts after the last "E+", so exponent signs such as in 1.5E+07
            ' are not read as addition. en6 is the number of characters skipped, and it shifts the
            ' found position back into the full string.
            Do While InStr(formular1, "E+") > 0
                en5 = InStr(formular1, "E+")
                en6 = en6 + en5 + 1
                formular1 = Right(formular1, Len(formular1) - en5 - 1)
            Loop
            en1 = InStr(formular1, "+")
            If en1 > 0 Then en1 = en1 + en6
            formular1 = formular
            en6 = 0
            Do While InStr(formular1, "E-") > 0
                en5 = InStr(formular1, "E-")
                en6 = en6 + en5 + 1
                formular1 = Right(formular1, Len(formular1) - en5 - 1)
            Loop
            ' Starting at position 2 lets a leading "-" act as the sign of the first number. The
            ' same E- skipping is applied here as for "+".
            en2 = InStr(2, formular1, "-", CompareMethod.Text)
            If en2 > 0 Then en2 = en2 + en6
            en3 = InStr(formular, "/")
            en4 = InStr(formular, "*")
            ' A minus directly after the first "/" or "*" is a sign, not subtraction. For example,
            ' "6*-2" is split at "*".
            If en2 = en3 + 1 Or en2 = en4 + 1 Then en2 = 0  '避免精度错误造成对解析很大的影响
            If en1 > 0 Then
                formular1 = Mid(formular, 1, en1 - 1)
                formular2 = Mid(formular, en1 + 1, Len(formular) - en1 + 1)
                cal = cal(formular1) + cal(formular2)
            ElseIf en2 > 0 Then
                formular1 = Mid(formular, 1, en2 - 1)
                formular2 = Mid(formular, en2 + 1, Len(formular) - en2 + 1)
                ' Swaps "+" and "-" on the right side so that a chain stays left to right. For
                ' example, "10-3-2" becomes 10 - cal("3+2") = 5.
                formular2 = Replace(formular2, "+", "++")
                formular2 = Replace(formular2, "-", "+")
                formular2 = Replace(formular2, "++", "-")
                cal = cal(formular1) - cal(formular2)
            ElseIf en4 > 0 Then
                formular1 = Mid(formular, 1, en4 - 1)
                formular2 = Mid(formular, en4 + 1, Len(formular) - en4 + 1)
                ' Each product is rounded to 6 decimals.
                cal = Math.Round(cal(formular1) * cal(formular2), 6)
            ElseIf en3 > 0 Then
                ' Splitting at the last "/" keeps division left-associative. For example, "12/3/2"
                ' becomes cal("12/3")/2 = 2.
                en3 = InStrRev(formular, "/")
                formular1 = Mid(formular, 1, en3 - 1)
                formular2 = Mid(formular, en3 + 1, Len(formular) - en3 + 1)
                temp11 = cal(formular1)
                temp21 = cal(formular2)
                If temp21 <> 0 Then
                    cal = Math.Round(temp11 / temp21, 6)
                Else
                    ' A zero divisor yields 0 instead of raising an error.
                    cal = 0
                End If
            ElseIf InStr(formular, "[") > 0 Then
                cal = getvalue(formular)
            Else
                ' Plain numbers are parsed as Single, so precision is limited to about 7
                ' significant digits.
                cal = CSng(formular)
            End If
        Catch ex As Exception
            errcode = errcode & formular & "计算过程中发生错误：" & ex.Message.ToString
        End Try
    End Function
    ''' <summary>
    ''' Resolves one bracketed reference to a number. The special days token gives 365 for yearly
    ''' KPIs and 30 for monthly ones. Other references are split into cube, position and two member
    ''' parts and looked up through getcubevalue with a time and branch slice.
    ''' </summary>
    Public Function getvalue(ByRef formular)
        Dim cubename11
        Dim position, members1, members2
        Dim sdate, newperiod
        Try
            If InStr(formular, "[") > 0 Then
                If formular = "[计算期天数]" Then
                    If period = "Y" Then
                        getvalue = 365
                    ElseIf period = "M" Then
                        getvalue = 30
                    End If
                Else
                    Dim sfterformular
                    ' For example, "[A].[B].[C].[D]" splits into "[A", "[B", "[C" and "[D]". The
                    ' "]" removed by the split is restored on the first three parts, while the
                    ' last part keeps its own.
                    sfterformular = Split(formular, "].", -1, CompareMethod.Binary)
                    cubename = sfterformular(0) & "]"
                    position = sfterformular(1) & "]"
                    members1 = sfterformular(2) & "]"
                    members2 = sfterformular(3)
                    ' InStr against a comma-joined list acts as a membership test. Cubes in this
                    ' list are sliced by accounting period from fdate, with the month zero-padded,
                    ' such as "[2023].[03]".
                    If InStr("[杜邦财务分析],[负债权益科目分析],[科目余额分析],[企业绩效分析],[损益表科目分析],[损益类科目分析],[现金流量表分析],[应收余额分析],[预算分析1],[预算分析2],[预算分析3],[资产负债表分析],[资产类科目分析],[应收账龄分析],[仓库分析],[仓库周转分析],[产品入库分析],[成本对象分析],[固定资产分析]", cubename) > 0 Then
                        If yearormonth = "M" Then
                            If Month(fdate) < 10 Then
                                cubename11 = "[会计期间].[所有 会计期间].[" & Year(fdate) & "].[0" & Month(fdate) & "]"
                            Else
                                cubename11 = "[会计期间].[所有 会计期间].[" & Year(fdate) & "].[" & Month(fdate) & "]"
                            End If
                        Else
                            cubename11 = "[会计期间].[所有 会计期间].[" & Year(fdate) & "]"
                        End If
                    ElseIf InStr("[应收账龄分析],[库龄分析],[应付账龄分析]", cubename) > 0 Then    '加账龄分析，按照天，按旧规则
                        cubename11 = ""
                    Else
                        If yearormonth = "M" Then
                            ' Other cubes are sliced by calendar time. In monthly mode newperiod
                            ' is the month's last day, so a fdate_tran of 1 March 2023 becomes 31
                            ' March 2023, giving "[2023].[03]".
                            newperiod = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Month, 1, fdate_tran))
                            If Month(fdate_tran) < 10 Then
                                cubename11 = "[时间].[所有 时间].[" & Year(newperiod) & "].[0" & Month(newperiod) & "]"
                            Else
                                cubename11 = "[时间].[所有 时间].[" & Year(newperiod) & "].[" & Month(newperiod) & "]"
                            End If

                        Else
                            cubename11 = "[时间].[所有 时间].[" & Year(fdate_tran) & "]"
                        End If
                        
                    End If
                    ' For a real branch, the branch member is added to the slice as a tuple. For
                    ' "99" the slice is left without it, so results cover all branches.
                    If fbr <> "99" Then
                        sdate = "[机构].&[" & fbr & "]"
                        If cubename11 <> "" Then
                            cubename11 = "(" & cubename11 & "," & sdate & ")"
                        Else
                            cubename11 = "(" & sdate & ")"
                        End If
                        
                    End If
                    getvalue = CDec(getcubevalue(cubename, members1, members2, position, cubename11))
                End If
            Else
                getvalue = CDec(formular)
            End If
        Catch ex As Exception
            ' A failed lookup is logged with the KPI name and counts as 0, so the surrounding
            ' formula still produces a number.
            errcode = errcode & "<" & kpiname & ">计算过程中发生错误：" & ex.Message.ToString & vbCr
            getvalue = 0
        End Try
    End Function

End Module
