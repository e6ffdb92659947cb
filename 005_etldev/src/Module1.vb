' Runs the data-warehouse ETL job end to end. Main reads the brand and connection settings and
' checks the registration record held in the destination database against COM helper objects. It
' then calls etl, which builds and runs a package for each flagged theme of each project. Progress
' text builds up in the shared field errcode1 and the latest failure in errcode, and writeetlerror
' turns both into a daily log file. Because writeetlerror ends the process, each call to it is the
' last step of the run, whether after a failed check or at the end of etl.
Imports System.IO
Module Module1

    Public dl As Object = CreateObject("pbcode.code")
    Public dl2 As Object = CreateObject("pbcode.websales")
    Public dl1 As Object = CreateObject("pbcode.reg")
    Public progress As Integer = 0
    Public progname As String = "ETL程序"
    Public erpbrand As String
    Public b_olapname As String '数据仓库OLAP中心数据库名
    Public b_destdataname As String '数据仓库数据库名
    Public servername As String
    Public dataname As String
    Public connstr1 As String
    Public connstr As String
    Public errcode As String
    Public fs
    Public a
    Public account As Boolean
    Public sale As Boolean
    Public inventory As Boolean
    Public purchase As Boolean
    Public hr As Boolean
    Public ar
    Public ap As Boolean
    Public ar1 As Boolean
    Public userreport As Boolean
    Public multidatabase As Boolean

    Public registcode
    Public installkeycode
    Public registkeycode
    Public keytxt
    Public destservername
    Public destusername
    Public destuserpass
    Public destdataname
    Public sourceservername
    Public sourceusername
    Public sourceuserpass
    Public sourcedataname
    Public sourceservername1
    Public sourceusername1
    Public sourceuserpass1
    Public sourcedataname1

    Public conndest
    Public connsource
    Public asserver
    Public iisserver
    Public olapname
    Public period
    Public isgroup
    Public sp
    Public accttype
    Public group
    Public brno
    Public brname
    Public erp
    Public errcode1
    ''' <summary>
    ''' Start of the project or package being timed; etl resets it at each step, while dwstime keeps
    ''' the start of the whole run.
    ''' </summary>
    Public stime As DateTime
    Public iisstime As DateTime
    Public dwstime As DateTime
    Public dwstime2 As DateTime
    Public dwstime1 As DateTime
    Public dwetime1 As DateTime
    Public dwetime2 As DateTime
    Public dwetime As DateTime
    Public iisetime As DateTime
    Public etime As DateTime
    ''' <summary>
    ''' Duration parts shared by etl and writeetlerror; each run of the breakdown overwrites them.
    ''' </summary>
    Public mdiff As Integer
    Public diff As Integer
    Public hdiff As Integer
    Public sdiff As Integer

    Public stocktoday
    Public accttoday
    Public curstep
    Public saveorchecked
    Public ischecked
    Public isrefresh
    Public ishr
    Public vouchcheck
    Public invoiced
    Public arinit As Boolean = False
    Public startdate_tran
    Public startdate_acct
    Public substock
    Public includeredout
    Public tracebatchno
    Public tracechange
    Public caloutcost
    Public fromlastout
    Public startid
    Public sqlversion
    Public currentdir
    Public erptype
    Public delcxo As Boolean
    Public dl3
    Public pkgconn
    Public vresult
    Public vpkgpath
    Public pkgvar
    Public vpkgname
    Public cnn As ADODB.Connection
    Public cnn1 As ADODB.Connection
    Public rst As ADODB.Recordset
    Public rst1 As ADODB.Recordset
    Public sql As String
    Public sql1 As String
    Public vcontact As String
    Public regcode As String
    Public vprodcode As String
    Public vcustname As String
    Public vemail As String

    Public citem_class
    Public ctable
    Public citem_name
    Public cacc_id
    Public curaccid
    Public acctperiod
    Public acctcount As Integer
    Public maxyear As Integer
    Public instdw As Boolean

    Public cubename As String
    Public pageload As Boolean
    Private strsql As String

    <STAThread>
    Public Sub Main()
        ' Taken first so the total time written by writeetlerror covers configuration and
        ' registration checks as well.
        dwstime = Now
        cnn = New ADODB.Connection
        Try
            Dim sql As String
            currentdir = CurDir()
            fs = CreateObject("scripting.FileSystemObject")
            ' readxml returns an exception message instead of a value on failure, so a missing
            ' file is spotted by searching the returned text for the localized not-found phrase.
            erpbrand = readxml(currentdir & "\appsetting.xml", "basesetting", "erpbrand")
            If InStr(erpbrand, "未能找到文件") <> 0 Then
                errcode = erpbrand & "请与软件供应商联系！"
                writeetlerror()
            End If
            ' The brand is compared in lower case, so any casing of the expected name selects the
            ' first pair of warehouse and cube names.
            If erpbrand.ToLower = "kingdee" Then
                b_destdataname = "bramelin_kd_k3_dw"
                b_olapname = "bramelin_kd_k3"
            Else
                b_destdataname = "bramelin_u8_dw"
                b_olapname = "bramelin_uf_u8"
            End If
            If Not fs.fileexists("c:\powerbi\datasource.txt") Then
                errcode = "未找到数据源配置文件c:\powerbi\datasource，请重新进行数据仓库服务器安装！"
                writeetlerror()
            End If
            ' Only the first line of the data source file is read; it must hold at least seven
            ' slash-separated fields, or the index lookups below throw and Main's Catch logs the
            ' exception.
            Dim ff = fs.openTextFile("c:\powerbi\datasource.txt")
            Dim datasourceinfo As String = ff.readline
            ff.Close()
            errcode = ""
            errcode1 = ""

            Dim arr
            arr = Split(datasourceinfo, "/", -1)
            sourceservername = arr(0)
            sourceusername = arr(1)
            sourceuserpass = arr(2)
            sourcedataname = arr(3)
            destservername = arr(4)
            destusername = arr(5)
            destuserpass = arr(6)
            ' The destination database name comes from the brand choice, not from the data source
            ' file.
            destdataname = b_destdataname
            asserver = "LOCALHOST"

            errcode1 &= "开始数据转换,开始时间:" & dwstime & vbCrLf

            conndest = "Provider=SQLOLEDB.1;Password=" & destuserpass & ";Persist Security Info=False;User ID=" & destusername & ";Initial Catalog=" & destdataname & ";Data Source=" & destservername


            cnn.Open(conndest)
            sql = "select registcode,productno,cust_name,cust_name,contact,email from userinfo "
            rst = cnn.Execute(sql)
            ' Only the first userinfo row is used; an empty table leaves registcode blank, which
            ' ends the run through writeetlerror.
            If Not rst.EOF Then
                registcode = rst.Fields(0).Value
                vprodcode = rst.Fields("productno").Value
                vcustname = rst.Fields("cust_name").Value
                vcontact = rst.Fields("contact").Value
                vemail = rst.Fields("email").Value
            Else
                registcode = ""
            End If
            rst.Close()
            cnn.Close()
            If registcode = "" Then
                errcode = "请检查是否正确注册，非正常退出！"
                Dim aaa = dl1.delregist()
                writeetlerror()
            End If
            regcode = dl2.getregcode1(vprodcode)
            ' A not-found reply clears userinfo and exits. A reply carrying error text keeps the
            ' stored code. Any other reply that differs from the stored code is passed to
            ' dl2.updatereg and adopted unless that call also reports an error.
            If InStr(regcode, "未找到该客户注册信息") <> 0 Then
                sql = "delete from userinfo "
                sqlexec.executeSQLbyTran1(sql, conndest)
                Dim aaa = dl1.delregist()
                errcode = "未找到该客户注册信息，异常退出！"
                writeetlerror()
            ElseIf InStr(regcode, "发生错误") <> 0 Then
            Else
                If regcode <> registcode Then
                    regcode = dl2.updatereg(regcode, conndest)
                    If InStr(regcode, "发生错误") = 0 Then
                        registcode = regcode
                    End If
                End If
            End If
            keytxt = registkeycode
            ' The decoded text is split on "//" into customer name, install key and a date string;
            ' fewer than three parts makes the indexing throw.
            registcode = dl.decode(2, registcode)
            arr = Split(registcode, "//", -1)
            Dim custname As String
            custname = arr(0)
            Dim installkeycode
            installkeycode = arr(1)
            Dim registdate = arr(2)
            ' Month, day and year come from characters 7-8, 9-10 and 5-6; for a date string
            ' "xxxx241231" this builds "12/31/2024" before CDate parses it.
            Dim regd As Object = CDate(Mid(registdate, 7, 2) & "/" & Mid(registdate, 9, 2) & "/20" & Mid(registdate, 5, 2))
            Dim curd As Object = Today
            ' The run stops only when the install key matches neither value returned by
            ' dl.GetMACAddress nor dl.GetMACAddress_old.
            If installkeycode <> dl.GetMACAddress() And installkeycode <> dl.GetMACAddress_old() Then
                errcode = "请检查是否更换了电脑硬件，异常退出！"
                Dim aaa = dl1.delregist()
                writeetlerror()
            End If
            Dim canupdate As Boolean
            If InStr(custname, "DT") <> 0 Then
                Dim days
                ' Takes the text from three characters after "DT" up to the next "-"; for
                ' "ABC-DT:90-X", DT starts at 5, the dash is at 10, so Mid(…, 8, 2) gives "90".
                days = Mid(custname, InStr(custname, "DT") + 3, InStr(InStr(custname, "DT"), custname, "-") - InStr(custname, "DT") - 3)
                days = CShort(days)
                ' A value of 1000 allows updates with no time limit; otherwise updates are allowed
                ' only while the day allowance exceeds the days elapsed since the registration
                ' date.
                If days = "1000" Then
                    canupdate = True
                ElseIf days - DateDiff(DateInterval.Day, CDate(regd), CDate(curd)) > 0 Then
                    canupdate = True
                Else
                    canupdate = False
                End If
            Else
                canupdate = False
            End If
            Dim resultstr
            resultstr = dl2.downloadfile(conndest, registdate)
            If Not canupdate Then
                Dim aaa = dl1.delregist()
                errcode = "没有注册数据转换模块，非正常退出！"
                writeetlerror()
            End If

            sql = "select fvalue from t_system where fkey='sqlversion'"
            sqlversion = sqlexec.getsqlvalue(sql, conndest, "string")
            ' A missing setting is treated as sql2008; other values leave dl3 unassigned.
            If sqlversion = "" Then
                sqlversion = "sql2008"
            End If
            If sqlversion = "sql2005" Or sqlversion = "sql2008" Then
                If sqlversion = "sql2005" Then
                    dl3 = CreateObject("Dllexecutedts.comclasstodts")
                End If
                If sqlversion = "sql2008" Then
                    dl3 = CreateObject("Dllexecutedts2008.comclasstodts")
                End If
            End If
            etl()

        Catch ex As Exception
            errcode = errcode & ex.Message.ToString
            writeetlerror()
        Finally
            cnn = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Runs projects in fid order and, within each project, themes with fisetl=1 in forder order,
    ''' creating one package per theme through a new COM object and logging start, end and elapsed
    ''' time for each.
    ''' </summary>
    Private Sub etl()
        Dim conn As New ADODB.Connection
        Dim path As String = "c:\powerbi\dtsx"
        ' Packages are written under this folder, so it is created on first use.
        If Not System.IO.Directory.Exists(path) Then
            System.IO.Directory.CreateDirectory(path)
        End If
        Dim rst As ADODB.Recordset
        Dim sql As String
        Try

            conndest = "Provider=SQLOLEDB.1;Password=" & destuserpass & ";Persist Security Info=False;User ID=" & destusername & ";Initial Catalog=" & destdataname & ";Data Source=" & destservername
            conn.Open(conndest)
            Dim rst1 As ADODB.Recordset
            sql = "select * from t_project order by fid"
            rst1 = conn.Execute(sql)
            While Not rst1.EOF
                stime = Now
                Dim projstime As DateTime = stime
                errcode1 = errcode1 & "解决方案：" & rst1.Fields("fname").Value & ",开始时间:" & stime & vbCrLf
                errcode = ""
                sql = "select * from t_theme where fisetl=1 and fprojid=" & rst1.Fields("fid").Value & " order by forder "
                rst = conn.Execute(sql)
                Dim fid As Integer
                Dim fproid As Integer
                Dim fnam As String
                Dim dl
                Dim fautogen As Boolean
                While Not rst.EOF
                    fid = rst.Fields("fid").Value
                    fnam = rst.Fields("fname").Value
                    fproid = rst.Fields("fprojid").Value
                    dl = CreateObject("dllpowerbidev.comclasstodtsx")
                    fautogen = rst.Fields("fautogen").Value
                    stime = Now
                    errcode1 = errcode1 & "执行dtsx包：" & fnam & ",开始时间:" & stime & vbCrLf
                    errcode = ""

                    errcode = dl.createdtsx(conndest, path, fnam, fproid, fautogen, True, "", True)
                    ' Only text reporting a package error counts as failure. Any other returned
                    ' text is discarded.
                    If errcode.IndexOf("发生错误") < 0 Then
                        errcode = ""
                    End If
                    errcode1 = errcode1 & "  错误信息:" & errcode & vbCrLf
                    etime = Now
                    diff = DateDiff(DateInterval.Second, stime, etime)
                    ' Splits seconds into hours, minutes and seconds; for example 3725 seconds
                    ' gives 1 hour, 2 minutes and 5 seconds.
                    hdiff = Int(diff / 3600)
                    mdiff = Int((diff - hdiff * 3600) / 60)
                    sdiff = diff - hdiff * 3600 - mdiff * 60
                    errcode1 = errcode1 & "执行dtsx包：" & fnam & ",结束时间:" & etime & ",用时" & hdiff & "小时" & mdiff & "分钟" & sdiff & "秒" & vbCrLf
                    If errcode <> "" Then
                        writeetlerror()
                        Exit While
                    End If
                    rst.MoveNext()
                End While
                etime = Now
                diff = DateDiff(DateInterval.Second, projstime, etime)
                hdiff = Int(diff / 3600)
                mdiff = Int((diff - hdiff * 3600) / 60)
                sdiff = diff - hdiff * 3600 - mdiff * 60
                errcode1 = errcode1 & "解决方案：" & rst1.Fields("fname").Value & ",结束时间:" & etime & ",用时" & hdiff & "小时" & mdiff & "分钟" & sdiff & "秒" & vbCrLf
                rst1.MoveNext()
            End While
            ' Reached only when every package finished without error text, so errcode is blank and
            ' the log is written as a success.
            writeetlerror()
        Catch ex As Exception
            errcode = errcode & ex.Message.ToString
            writeetlerror()
        Finally
            conn = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Writes the accumulated log with the total run time and then ends the process through End, so
    ''' every caller relies on it as the exit path.
    ''' </summary>
    Public Sub writeetlerror()
        Try
            diff = DateDiff(DateInterval.Second, dwstime, Now)
            hdiff = Int(diff / 3600)
            mdiff = Int((diff - hdiff * 3600) / 60)
            sdiff = diff - hdiff * 3600 - mdiff * 60

            fs = CreateObject("scripting.FileSystemObject")
            Dim etlpath As String = "c:\powerbi\etl_log"
            If Not fs.folderexists(etlpath) Then
                fs.createfolder(etlpath)
            End If
            ' The file name comes from today's date with slashes turned into dashes, and
            ' CreateTextFile is told to overwrite, so a second run on the same day replaces that
            ' day's log.
            a = fs.CreateTextFile(etlpath & "\log" & Replace(Today, "/", "-") & ".txt", True)
            ' A blank errcode selects the success header; any other text selects the error header
            ' and appends the last error message.
            If Trim(errcode) = "" Then
                errcode1 = "数据转换顺利完成！" & vbCrLf & errcode1 & vbCrLf & "更新结束,共用时" & hdiff & "小时" & mdiff & "分钟" & sdiff & "秒" & vbCrLf
            Else
                errcode1 = "数据转换发生错误！" & vbCrLf & errcode1 & vbCrLf & "最后错误信息:" & errcode & vbCrLf & "安装结束,共用时" & hdiff & "小时" & mdiff & "分钟" & sdiff & "秒" & vbCrLf
                ' Errors whose log text carries the abnormal-exit marker used for the
                ' missing-registration and unregistered-module exits are not sent through
                ' dl2.sendlog; all other errors are.
                If InStr(errcode1, "非正常退出！") = 0 Then
                    Dim content
                    content = "Etl_update发生错误！产品序列号：" & vprodcode & "客户名称：" & vcustname
                    Dim result As String = dl2.sendlog(vcustname, vemail, content, errcode1, vprodcode, "", "日志错误")
                    If InStr(result, "发生错误") <> 0 Then
                    End If
                End If
            End If
            a.Write(errcode1)
            a.Close()
        Catch ex As Exception
            ' A failure while writing the log is shown through pub.TipMsg, after which End still
            ' terminates the process.
            pub.TipMsg(ex.Message.ToString, pub.Tips.提示)
        End Try
        End
    End Sub
    ''' <summary>
    ''' Expects the first element to be strkey1 holding an element strkey2 and returns the text of
    ''' strkey2. Any read or format failure returns the exception message instead, which callers
    ''' must check for.
    ''' </summary>
    Public Function readxml(ByVal filename As String, ByVal strkey1 As String, ByVal strkey2 As String) As String
        Dim settings As New Xml.XmlReaderSettings()
        Dim strvalue As String = "kingdee"
        Try
            Using reader = Xml.XmlReader.Create(filename)
                reader.Read()
                reader.ReadStartElement(strkey1)
                reader.ReadStartElement(strkey2)
                strvalue = reader.ReadElementString
                reader.ReadEndElement()
                reader.ReadEndElement()
            End Using
        Catch ex As Exception
            strvalue = ex.Message.ToString
        End Try
        Return strvalue
    End Function

End Module
