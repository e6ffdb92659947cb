' The first form of the registration program: product serial number, customer code, name and
' e-mail, which dwdataconn reads back when it mails the registration. Next asks the licence server
' for this product's registration code and reads it as 005_etldev does (dl2.getregcode1, then
' dl.decode(2, code) = modules//machine key//date), then opens dwdataconn.
Friend Class r_productno
    Inherits System.Windows.Forms.Form

    Public WithEvents tproduct_no As New TextBox With {.Name = "tproduct_no", .Location = New Point(120, 20), .Size = New Size(250, 21)}
    Public WithEvents unioncode As New TextBox With {.Name = "unioncode", .Location = New Point(120, 50), .Size = New Size(250, 21)}
    Public WithEvents cust_name As New TextBox With {.Name = "cust_name", .Location = New Point(120, 80), .Size = New Size(250, 21)}
    Public WithEvents email As New TextBox With {.Name = "email", .Location = New Point(120, 110), .Size = New Size(250, 21)}
    Public WithEvents nextbutton As New Button With {.Name = "nextbutton", .Text = "下一步", .Location = New Point(200, 150), .Size = New Size(81, 25)}
    Public WithEvents CancelButton_Renamed As New Button With {.Name = "CancelButton_Renamed", .Text = "退出", .Location = New Point(290, 150), .Size = New Size(81, 25)}

    Public Sub New()
        Name = "r_productno"
        Text = "POWER-BI企业决策分析系统用户注册"
        ClientSize = New Size(400, 190)
        StartPosition = FormStartPosition.CenterScreen
        Dim captions = {"产品序列号", "客户识别码", "客户名称", "电子邮件"}
        For i = 0 To 3
            Controls.Add(New Label With {.Text = captions(i), .Location = New Point(20, 23 + 30 * i), .AutoSize = True})
        Next
        Controls.AddRange({tproduct_no, unioncode, cust_name, email, nextbutton, CancelButton_Renamed})
    End Sub

    Private Sub nextbutton_Click(sender As Object, e As EventArgs) Handles nextbutton.Click
        productno = Trim(tproduct_no.Text)
        vcustname = Trim(cust_name.Text)
        vemail = Trim(email.Text)
        Dim code As String = dl2.getregcode1(productno)
        If InStr(code, "未找到该客户注册信息") <> 0 Or InStr(code, "发生错误") <> 0 Then
            TipMsg(code, Tips.提示)
            Exit Sub
        End If
        Dim arr = Split(dl.decode(2, code), "//")
        registcode_crypt = code
        userright = arr(0)
        macadd = arr(1)
        vremote = True
        Me.Hide()
        dwdataconn.Show()
    End Sub

    Private Sub CancelButton_Renamed_Click(sender As Object, e As EventArgs) Handles CancelButton_Renamed.Click
        Me.Close()
    End Sub
End Class
