''' <summary>
''' Collects SQL Server login details for a data warehouse, tests them and publishes them to
''' program-wide variables that the rest of the program reads. On load it fills the server from the
''' logon server, picks a fixed warehouse name from the erpbrand setting in appsetting.xml and locks
''' the user and database fields. Connecting builds an OLE DB string, tests it, stores the login
''' values, reads the stored SQL version and sets feature flags through readregist. Button1 is
''' enabled only while server and password are non-empty; it stores the same values without testing
''' and hands off to a main form.
''' </summary>
Public Class fmLogin

    Dim erpbrand As String
    ''' <summary>
    ''' Created once with this form, so every Button1 click reuses the same main form instance.
    ''' </summary>
    Dim myfrmmain As frmmain = New frmmain
    Private Sub fmLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '默认填充服务器名称和数据仓库名称
        txt_ServerName.Text = If(System.Environment.GetEnvironmentVariable("Logonserver"), "").TrimStart("\"c)
        erpbrand = readxml("appsetting.xml", "basesetting", "erpbrand") '2015.9.2  
        ' readxml reports a missing file through its return text, so a result containing "未能找到文件"
        ' (file not found) shows a tip and ends the program.
        If InStr(erpbrand, "未能找到文件") <> 0 Then TipMsg(erpbrand & "请与软件供应商联系！", Tips.提示) : End
        txt_DataBaseName.Enabled = False
        txt_UserName.Enabled = False
        txt_UserName.Text = "sa" '2015.9.22 更改为sa
        ' Any brand other than "kingdee", compared case-insensitively, falls through to the u8
        ' warehouse name.
        If erpbrand.ToLower = "kingdee" Then
            txt_DataBaseName.Text = "bramelin_kd_k3_dw"
        Else
            txt_DataBaseName.Text = "bramelin_u8_dw"
        End If

        Button1.Enabled = False
    End Sub

    Private Sub btn_Connection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Connection.Click
        Try
            conndw = "Data Source=" & txt_ServerName.Text & ";Initial Catalog=" & txt_DataBaseName.Text & ";Provider=SQLOLEDB.1;User ID=" & txt_UserName.Text & ";Password=" & sConnStrPassword(txt_PWD.Text) & ";Persist Security Info=false;"
            ' Cuts out the Provider segment, keeping the text before "provider" and everything
            ' after the next semicolon, so "Data Source=S;Initial
            ' Catalog=D;Provider=SQLOLEDB.1;User ID=sa;..." becomes "Data Source=S;Initial
            ' Catalog=D;User ID=sa;...".
            connectionString = Strings.Left(conndw, InStr(LCase(conndw), "provider") - 1) & Strings.Right(conndw, Len(conndw) - InStr(InStr(LCase(conndw), "provider"), conndw, ";"))
            Dim strsql As String = ""
            Dim msg As String
            msg = sqlexec.testconnection(conndw, 1)
            ' An empty message means the test passed; otherwise nothing is stored and the form
            ' stays open.
            If msg <> "" Then TipMsg(msg, Tips.错误) : Exit Sub '测试连接

            servername = txt_ServerName.Text
            DataBaseName = txt_DataBaseName.Text
            LoginUser = txt_UserName.Text
            LoginPWD = txt_PWD.Text
            ' The remaining steps still run before the dialog closes, and an exception from them
            ' is shown but leaves the OK result in place.
            Me.DialogResult = DialogResult.OK '2015.7.8 DialogResult.OK替代Me.Hide()以兼容单击连接按钮并退出的情况

            strsql = "select fvalue from t_system where fkey='sqlversion'" '2015.11.27
            sqlversion = sqlexec.getsqlvalue(strsql, conndw, "string")
            If sqlversion = "" Then sqlversion = "sql2005" '2015.11.26 '数据库版本是给生成转化JSON时判断使用，默认sql2005

            '核对是否安装资产管理、预测、销售分析、
            Call readregist(conndw)      '2015.1.22 

        Catch ex As Exception
            MessageBox.Show("信息:" & ex.Message & "", "错误!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    Private Sub btn_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Exit.Click
        End
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        System.Diagnostics.Process.Start("http://www.vendor.example") '2015.7.10

    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        LinkLabel1_LinkClicked(Nothing, Nothing)
    End Sub


    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            servername = txt_ServerName.Text
            DataBaseName = txt_DataBaseName.Text
            LoginUser = txt_UserName.Text
            LoginPWD = txt_PWD.Text
        Catch ex As Exception
            MessageBox.Show("信息:" & ex.Message & "", "错误!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' Skips the connection test that btn_Connection_Click performs.
        myfrmmain.ToolStripButton1_Click(Nothing, Nothing)
    End Sub


    Private Sub txt_PWD_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_PWD.TextChanged
        If txt_PWD.Text.Length > 0 And txt_ServerName.Text.Length > 0 Then
            Button1.Enabled = True
        Else
            Button1.Enabled = False
        End If
    End Sub

    Private Sub txt_ServerName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_ServerName.TextChanged

        If txt_PWD.Text.Length > 0 And txt_ServerName.Text.Length > 0 Then
            Button1.Enabled = True
        Else
            Button1.Enabled = False
        End If
    End Sub

    Private Sub txt_PWD_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_PWD.KeyDown
        ' Enter in the password box runs the same path as the Connect button.
        If e.KeyCode = Keys.Enter Then btn_Connection_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Creates a late-bound COM object and asks it once per two-letter code whether that code is
    ''' registered against the warehouse connection; each answer sets one Boolean flag.
    ''' </summary>
    Private Sub readregist(ByVal conndw As String)
        Dim y As Object = CreateObject("dllpowerbidev.ComClasstoOlap")
        If y.readregistcode("DV", conndw) Then
            isdv = True
        Else
            isdv = False
        End If

        If y.readregistcode("AD", conndw) Then
            isdvadv = True
        Else
            isdvadv = False
        End If


        If y.readregistcode("DT", conndw) Then
            isdtsx = True
        Else
            isdtsx = False
        End If
        If y.readregistcode("OL", conndw) Then
            isolap = True
        Else
            isolap = False
        End If

        If y.readregistcode("DE", conndw) Then
            isdesktop = True
        Else
            isdesktop = False
        End If
        If y.readregistcode("RS", conndw) Then
            isreports = True
        Else
            isreports = False
        End If

        If y.readregistcode("RT", conndw) Then
            isreport = True
        Else
            isreport = False
        End If

    End Sub
End Class
