' Connects to a data warehouse and a report server entered on this form and then opens the report
' designer. Button1 builds an OLE DB-style warehouse connection string into the shared
' PowerbiRptModify.conndw and strips its provider part for SqlClient. test then probes the
' warehouse, so a bad connection raises SqlException before any designer opens. Only after that
' succeeds is the report server URL built and handed to reportdesign, shown modally or modelessly
' depending on reload.
Imports System.Web
Imports System.Text
Imports public_rpt

Public Class load

    Public constr As String
    Private isregisted As Boolean
    ''' <summary>
    ''' Set to True by a caller that reopens this dialog to reload a report; the designer is then
    ''' shown modelessly instead of as a modal dialog.
    ''' </summary>
    Public reload As Boolean = False

    Public Sub New()
        InitializeComponent()

    End Sub

Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'when using this dialog to reload report ,manually closing and reopen ,just show the report design dialog
        'and let reload== false , by default
        Try
            ' Quotes in the password are doubled inside a quoted value, so a password containing ;
            ' or " stays one value.
            PowerbiRptModify.conndw = "Data Source=" + Me.dwservername.Text + ";Initial Catalog=" + Me.tbdwname.Text + ";Provider=SQLOLEDB.1;User ID=sa;Password=""" + Me.tbpassword.Text.Replace("""", """""") + """;Persist Security Info=false;" '查询DW
            ' Removes the Provider=...; segment. Left keeps everything before "provider", and
            ' Right keeps everything after the first ; that follows it. So "Data Source=a;Initial
            ' Catalog=b;Provider=SQLOLEDB.1;User ID=sa;..." becomes "Data Source=a;Initial
            ' Catalog=b;User ID=sa;...". The line above always inserts Provider, so the search
            ' finds it.
            connectionString = Strings.Left(PowerbiRptModify.conndw, InStr(LCase(PowerbiRptModify.conndw), "provider") - 1) & Strings.Right(PowerbiRptModify.conndw, Len(PowerbiRptModify.conndw) - InStr(InStr(LCase(PowerbiRptModify.conndw), "provider"), PowerbiRptModify.conndw, ";"))
            dwname = Me.tbdwname.Text
            Call test(connectionString)

            If (Me.rpservername.Text).IndexOf("\") < 0 Then
                constr = "http://" & Me.rpservername.Text & ":" & Me.tbport.Text & "/ReportServer/"

            Else

                Dim strTmp As String = Me.rpservername.Text.Substring(0, Me.rpservername.Text.IndexOf("\"))
                Dim strInstance As String = Me.rpservername.Text.Substring(Me.rpservername.Text.IndexOf("\") + 1)
                constr = "http://" & strTmp & ":" & Me.tbport.Text & "/ReportServer_" + strInstance + "/"

            End If
            Dim newReportForm As New reportdesign(constr)

            ' Modal path: this form is hidden while the designer runs, and cancelling the designer
            ' closes both forms.
            If Not reload Then
                Me.Hide()
                Me.DialogResult = Windows.Forms.DialogResult.OK
                newReportForm.ShowDialog()
                If newReportForm.DialogResult = Windows.Forms.DialogResult.Cancel Then
                    newReportForm.Close()
                    Me.Close()
                End If
            Else


                ' Reload path: the designer is shown modelessly and the handler returns at once.
                Me.Hide()
                Me.DialogResult = Windows.Forms.DialogResult.OK
                newReportForm.Show()

            End If

        Catch ex As SqlClient.SqlException
            ' set the dialog result to Cancel so clicking the x isn't required
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                MessageBox.Show("The connection string <" & connectionString & _
                    "> failed to connect.  Modify it to connect to a Northwind database accessible to your system.", _
                    "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)


        End Try

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    ''' <summary>
    ''' Both server boxes default to the local machine.
    ''' </summary>
    Private Sub load_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        rpservername.Text = "127.0.0.1"

        dwservername.Text = "127.0.0.1"

    End Sub
    ''' <summary>
    ''' Works only as a connectivity probe: it opens the connection and queries multidatabase only
    ''' if that table exists. At most one row is read, and it is discarded. Failures surface as
    ''' SqlException to Button1_Click's handler.
    ''' </summary>
    Public Sub test(ByVal m_connectString As String)
        Dim mytable As New ArrayList
        Using m_SqlConnection As System.Data.SqlClient.SqlConnection = New System.Data.SqlClient.SqlConnection
        m_SqlConnection.ConnectionString = m_connectString
        If IsNothing(m_SqlConnection) = False Then
            If m_SqlConnection.State = ConnectionState.Closed Then
                m_SqlConnection.Open()

                Dim m_SqlCommand As SqlClient.SqlCommand = m_SqlConnection.CreateCommand
                m_SqlCommand.CommandText = "if  Exists(select * from dbo.syscolumns where id=OBJECT_ID(N'dbo.[multidatabase]') and OBJECTPROPERTY (id,'istable')=1) select destservername ,destusername ,destuserpass  ,asserver   from multidatabase"

                Dim m_dr As SqlClient.SqlDataReader
                m_dr = m_SqlCommand.ExecuteReader()

                If m_dr.Read() Then

                End If
                m_dr.Close()

            End If


        End If
        End Using
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Enter in the password box behaves like clicking Button1, which ignores its sender and e
    ''' arguments.
    ''' </summary>
    Private Sub tbpassword_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tbpassword.KeyDown
        If e.KeyCode = Keys.Enter Then
            Button1_Click(Nothing, Nothing)
        End If

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim mystr As Object
        Dim mystr1, mystr2 As String
        mystr1 = "我的报表1"
        mystr2 = HttpUtility.UrlEncode(mystr1, Encoding.UTF8)
        mystr = mystr2
    End Sub
End Class
