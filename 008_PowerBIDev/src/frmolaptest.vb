''' <summary>
''' Lists the drill definitions of the current OLAP entry in a combo box when the form loads. A
''' toolbar click then builds a URL to an ASP test page on the host typed in the text box and shows
''' it in the embedded browser. The URL carries the cube, the OLAP server, the version, the chosen
''' drill name and the cube's connection string.
''' </summary>
Public Class Frmolaptest

    Private Sub Form4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sql As String = "select a.fid,a.fname from t_drill a join t_olap b on a.folapid=b.fid where b.fname='" & Replace(olapname, "'", "''") & "'"
        frmmain.initcombobox1(sql, "fname", "fid", ComboBox1.ComboBox)
        If ComboBox1.Items.Count <> 0 Then ComboBox1.SelectedIndex = 0
        ' A value such as "\\HOST" becomes "HOST"; an unset variable gives an empty box.
        TextBox1.Text = If(Environment.GetEnvironmentVariable("Logonserver"), "").TrimStart("\"c)
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Dim sql, connstr, olapserver, fullurl As String
        sql = "select fconnstr from t_cube a join t_datasourceview b on a.fdsvid=b.fid join t_connstr c on b.fconnid=c.fid where a.fid=" & cubeid1
        connstr = sqlexec.getsqlvalue(sql, conndw, "string")
        sql = "select fserver from t_olap  where fid=" & olapid
        olapserver = sqlexec.getsqlvalue(sql, conndw, "string")
        ' An empty fserver falls back to the shared servername.
        If olapserver = "" Then olapserver = servername
        Dim u As Uri
        fullurl = "http://" & TextBox1.Text & "/powerbi/powerbi_default/dev/olaptest.asp?isreport=true&olapname=" & EncodeQueryValue(olapname) & "&cubeid=" & EncodeQueryValue(cubeid) & "&cubename=" & EncodeQueryValue(cubename) & _
                     "&server=" & EncodeQueryValue(olapserver) & "&olapversion=" & EncodeQueryValue(olapversion) & "&drillsqlname=" & EncodeQueryValue(ComboBox1.Text) & "&conndrill=" & EncodeQueryValue(connstr)
        ' An empty or invalid host in TextBox1 makes this constructor throw.
        u = New Uri(fullurl)
        WebBrowser1.Url = u
    End Sub

    Private Function EncodeQueryValue(ByVal value As Object) As String
        ' Nothing converts to "", so missing values become empty parameters, and "a&b" becomes
        ' "a%26b".
        Return Uri.EscapeDataString(Convert.ToString(value))
    End Function
End Class
