''' <summary>
''' Form that walks through finishing a registration. Loading the form disables both action buttons.
''' OKButton tests the database login and enables either nextbutton or Command1, depending on
''' whether a SQL Server Agent job named etl_update exists. nextbutton checks the machine, copies
''' the etl_update program and dtsx packages from the current directory into c:\powerbi, and writes
''' the customer's registration row. It then handles the optional MC right and reports the result
''' remotely and by mail. The code shares module-level state such as connstr1, macadd, userright and
''' the customer fields.
''' </summary>
Friend Class dwdataconn
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hiding the form before End ends the whole application, not just this form, so cancelling
    ''' aborts the registration.
    ''' </summary>
    Private Sub CancelButton_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelButton_Renamed.Click
        Me.Hide()
        End
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        schedule.Show()
    End Sub

    Private Sub dwdataconn_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Both buttons stay off until OKButton confirms a working connection, so registration
        ' can't run before connstr1 is set.
        nextbutton.Enabled = False
        Command1.Enabled = False
        destserver.Text = UCase(dl1.getdomainname)
    End Sub

    Private Sub nextbutton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles nextbutton.Click
        Try
            ' The registration is tied to the stored macadd, which may match either the current or
            ' the older address lookup. Matching neither means the software moved to another
            ' machine, so the handler stops.
            If macadd <> dl.GetMACAddress() And macadd <> dl.GetMACAddress_old() Then
                TipMsg("发现已经更换了电脑，如确实需要在另外一台电脑上安装本系统，请重新申请注册码！", Tips.提示)
                Exit Sub
            End If
            fs = CreateObject("scripting.FileSystemObject")

            If Not fs.fileexists("c:\powerbi\datasource.txt") Then
                TipMsg("未找到数据源配置文件，请重新进行数据仓库服务器安装！注册未成功！", Tips.提示)
                Exit Sub
            End If

            Dim srcdir
            srcdir = "c:\powerbi"
            Dim curpath
            curpath = CurDir()

            Dim etl_update
            etl_update = curpath & "\binn\etl_update.exe"
            If Not fs.fileexists(etl_update) Then
                TipMsg("未找到安装盘上的文件：" & etl_update & "！它可能导致系统无法正常运行！", Tips.提示)
            Else

                If Not fs.folderexists(srcdir) Then fs.createfolder(srcdir)

                etl_update = curpath & "\binn\etl_update.exe"
                Dim etl_updatepath As String = curpath & "\binn"
                Dim defdate
                defdate = "1900-01-01"
                Dim fileetlupdate
                ' defdate keeps the 1900-01-01 sentinel when no copy exists in srcdir yet. In that
                ' case the condition below always copies.
                If fs.fileexists(srcdir & "\etl_update.exe") Then
                    SetAttr(srcdir & "\etl_update.exe", FileAttribute.Normal)
                    fileetlupdate = fs.GetFile(srcdir & "\etl_update.exe")
                    defdate = fileetlupdate.datelastmodified()
                End If
                fileetlupdate = fs.GetFile(etl_update)
                Dim fuetlupdate As Object = fileetlupdate.datelastmodified()
                ' The installer's binn folder is copied only when its etl_update.exe is newer than
                ' the installed one, or when nothing is installed yet.
                If fuetlupdate > defdate Or defdate = "1900-01-01" Then
                    fs.copyfolder(etl_updatepath, srcdir)
                End If
            End If

            If Not fs.folderexists(curpath & "\dtsx") Then
                TipMsg("未找到安装盘上的目录：" & curpath & "\dtsx！它可能导致系统无法正常运行！", Tips.提示)
            Else
                If fs.folderexists(srcdir & "\dtsx") Then
                    Dim srcfolder As Object
                    srcfolder = fs.getfolder(srcdir & "\dtsx")
                    Dim f1 As Object
                    f1 = srcfolder.Files()
                    ' Read-only attributes are cleared on the folder and on each of its top-level
                    ' files so that Delete can remove them. The replacement folder is then copied
                    ' in fresh.
                    SetAttr(srcdir & "\dtsx", FileAttribute.Normal)

                    For Each eachfile As Object In f1
                        SetAttr(srcfolder.Path & "\" & eachfile.name, FileAttribute.Normal)
                    Next
                    srcfolder.Delete()
                End If
                fs.copyfolder(curpath & "\dtsx", srcdir & "\dtsx")
            End If
            Dim j
            j = 1


            Dim conn As New ADODB.Connection

            conn.Open(connstr1)

            Dim sql
            sql = "delete from userinfo"
            ' The delete and insert run as one batch, so userinfo keeps a single registration row.
            ' SqlText doubles quotes so names such as O'Brien don't break the literal.
            sql = sql & " insert into userinfo values('" & SqlText(vcustname) & "','" & SqlText(vaddress) & "','" & SqlText(vcontact) & "','" & SqlText(vtel) & "','" & SqlText(vfax) & "','" & SqlText(vemail) & "','" & SqlText(productno) & "','" & SqlText(registcode_crypt) & "','')"

            executeSQLbyTran(sql, connstr1)
            If InStr(userright, "MC") <> 0 Then
                ' The number is read from the third character after "MC" up to the next "-". For
                ' example, "MC:1000-X" gives Mid(s, 4, 8-1-3) = "1000".
                j = Mid(userright, InStr(userright, "MC") + 3, InStr(InStr(userright, "MC"), userright, "-") - InStr(userright, "MC") - 3)
                j = CShort(j)
                If j = "1000" Then
                    Dim euc
                    euc = dl1.setxmlfile(connstr1)
                    If euc <> 0 Then
                        TipMsg("注册管理驾驶舱时发生错误，请确认已在本机上安装IIS服务器！", Tips.提示)
                    End If
                    ' Any earlier mainid row is deleted first, so t_system holds one mainid entry.
                    sql = "delete from t_system where fkey='mainid'"
                    sql = sql & " insert into t_system(fkey,fvalue,fdescription) values('mainid','" & dl1.getcpuidxml() & "','mainid') "
                    executeSQLbyTran(sql, connstr1)
                End If

            End If


            Dim retval
            If vremote Then
                retval = dl2.regsuccess(vcustid)
                If InStr(retval, "发生错误") <> 0 Then
                End If
            End If
            Dim sendcontent
            Dim sendreceiver
            Dim attachfilename
            sendcontent = "已成功注册！产品序列号：" & r_productno.tproduct_no.Text & "，客户识别码：" & r_productno.unioncode.Text
            sendreceiver = ""
            attachfilename = ""
            retval = dl2.sendmail(r_productno.cust_name.Text, r_productno.email.Text, sendcontent, sendreceiver, attachfilename)

            If InStr(retval, "发生错误") <> 0 Then
            Else
            End If
            TipMsg("注册成功！", Tips.提示)

        Catch exp As Exception
            TipMsg("发生错误：" & exp.Message.ToString & "! 注册未成功！请与软件供应商联系！", Tips.提示)
        End Try
    End Sub


    Private Sub OKButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OKButton.Click
        Dim conn As New ADODB.Connection

        Try
            Dim v_destservername As Object
            Dim v_destuser As Object
            Dim v_destuserpass As Object
            Dim sql

            v_destservername = destserver.Text
            v_destuser = dusername.Text
            v_destuserpass = duserpass.Text

            ' This is a SQL-login connection string built from the form fields and b_destdataname.
            ' nextbutton reuses connstr1 later.
            connstr1 = "Provider=SQLOLEDB.1;Password=" & v_destuserpass & ";Persist Security Info=False;User ID=" & v_destuser & ";Initial Catalog=" & b_destdataname & ";Data Source=" & v_destservername

            If connok(connstr1) = True Then
                conn.Open(connstr1)

                sql = "use msdb"
                conn.Execute(sql)

                ' A row here means the etl_update job is already scheduled, so registration can
                ' continue. With no row, only Command1 is enabled, which opens the schedule form.
                sql = "  SELECT job_id  From msdb.dbo.sysjobs  WHERE (name = N'etl_update')  "
                Dim rs1 As ADODB.Recordset

                rs1 = conn.Execute(sql)
                If rs1.EOF = False Then
                    nextbutton.Enabled = True
                    Command1.Enabled = False
                Else
                    nextbutton.Enabled = False
                    Command1.Enabled = True
                End If
                rs1.Close()
            Else
                Command1.Enabled = False
                nextbutton.Enabled = False
            End If

        Catch e As Exception
            TipMsg("发生错误：" & e.Message.ToString, Tips.提示)
        Finally
            ' The connection is closed only if it actually opened, because connok can fail or the
            ' query can throw first.
            If (conn.State And ADODB.ObjectStateEnum.adStateOpen) <> 0 Then conn.Close()
            conn = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Nothing and DBNull become an empty string. Any other value is converted to text with each
    ''' single quote doubled for a SQL literal.
    ''' </summary>
    Private Function SqlText(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return CStr(value).Replace("'", "''")
    End Function
End Class
