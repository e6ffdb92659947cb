' 多维数据库刷新 (opened by the menu 数据仓库管理 > 多维数据库刷新): for the chosen accounting set, processes its OLAP
' database (multidatabase.olapname on asserver) through the OLAP component of 003, as 008's
' "处理OLAP数据库" menu does (updatedb returns "" or the error).
Partial Friend Class folap_refresh
    Inherits System.Windows.Forms.Form

    Friend WithEvents C_acctname As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Friend Tolapname As New TextBox With {.ReadOnly = True}
    Friend Tasserver As New TextBox With {.ReadOnly = True}
    Friend WithEvents Command1 As New Button
    Friend WithEvents Command4 As New Button
    ''' <summary>
    ''' Account-set rows from loadacctsets, looked up by the combo's SelectedIndex, so their order
    ''' must match the combo's items.
    ''' </summary>
    Dim sets As List(Of String())

    Public Sub New()
        Me.Text = "多维数据库刷新"
        Me.ClientSize = New Size(380, 150)
        place(Me, New Label, 12, 15, 90, 20, "帐套名称：")
        place(Me, C_acctname, 110, 12, 250, 21)
        place(Me, New Label, 12, 45, 90, 20, "多维数据库：")
        place(Me, Tolapname, 110, 42, 250, 21)
        place(Me, New Label, 12, 75, 90, 20, "OLAP服务器：")
        place(Me, Tasserver, 110, 72, 250, 21)
        place(Me, Command1, 110, 108, 80, 25, "刷新")
        place(Me, Command4, 200, 108, 80, 25, "退出")
    End Sub

    Private Sub folap_refresh_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        sets = loadacctsets(C_acctname)
        ' Moving from -1 to 0 raises SelectedIndexChanged, which fills both read-only boxes; with
        ' no account sets they stay empty and Command1 stops at the selection check.
        If C_acctname.Items.Count > 0 Then C_acctname.SelectedIndex = 0
    End Sub

    Private Sub C_acctname_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles C_acctname.SelectedIndexChanged
        ' The boxes take olapname and asserver as they stand after useacctset, so that call has to
        ' come first.
        useacctset(sets(C_acctname.SelectedIndex))
        Tolapname.Text = olapname
        Tasserver.Text = asserver
    End Sub

    Private Sub Command1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command1.Click
        Dim myobject As Object
        If C_acctname.SelectedIndex < 0 Then
            TipMsg("请选择帐套！", Tips.提示)
            Exit Sub
        End If
        Try
            ' Any sqlversion other than "sql2005" picks the 2008 component; if CreateObject fails,
            ' the Catch below shows the message.
            If sqlversion = "sql2005" Then
                myobject = CreateObject("dllpowerbidev.ComClasstoOlap")
            Else
                myobject = CreateObject("dllpowerbidev2008.ComClasstoOlap")
            End If
            Me.Cursor = Cursors.WaitCursor
            ' Late-bound call on the names the boxes display; an empty return means success, and
            ' any other string is the error text.
            errcode = myobject.updatedb(Tolapname.Text, Tasserver.Text)
            Me.Cursor = Cursors.Default
            If errcode <> "" Then
                TipMsg(errcode, Tips.错误)
            Else
                TipMsg("成功处理！", Tips.提示)
            End If
        Catch ex As Exception
            ' An exception from updatedb skips the reset after the call, so the cursor is restored
            ' here too.
            Me.Cursor = Cursors.Default
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
    End Sub

    Private Sub Command4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command4.Click
        Me.Close()
    End Sub
End Class
