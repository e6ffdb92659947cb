' Helpers shared by the menu forms folap_refresh, Findexrefresh, fdrillright, fdrillsql, fbranch,
' fbudget_account/fbudget_account1 and F_cxoframe: the accounting-set picker every form of 015
' repeats (multidatabase in defaultdw; on select, connsource = the set's warehouse, as
' fbudget_dimension.loaddatabase/C_acctname_SelectedIndexChanged), statements with "?" parameters
' through ADODB.Command (as fkpi_select), and the plain layout the forms are built with.
Module Mmenuforms

    ''' <summary>Fills combo with the sets of multidatabase; item k is sets(k) = acctname, dwname,
    ''' olapname, asserver.</summary>
    Public Function loadacctsets(ByVal combo As ComboBox) As List(Of String())
        Dim sets As New List(Of String())
        Dim conn As New ADODB.Connection, rs As ADODB.Recordset
        combo.Items.Clear()
        combo.Text = ""
        Try
            conndest = "Provider=SQLOLEDB.1;Password=" & destuserpass & ";Persist Security Info=False;User ID=" & destusername & ";Initial Catalog=" & defaultdw & ";Data Source=" & destservername
            conn.Open(conndest)
            rs = conn.Execute("select acctname,dwname,olapname,asserver from multidatabase")
            Do While Not rs.EOF
                sets.Add(New String() {Trim(rs.Fields(0).Value.ToString), Trim(rs.Fields(1).Value.ToString), Trim(rs.Fields(2).Value.ToString), Trim(rs.Fields(3).Value.ToString)})
                combo.Items.Add(sets(sets.Count - 1)(0))
                rs.MoveNext()
            Loop
            conn.Close()
        Catch ex As Exception
            TipMsg(ex.Message.ToString, Tips.提示)
        End Try
        Return sets
    End Function

    ''' <summary>Points destdataname, olapname, asserver and connsource at the chosen set.</summary>
    Public Sub useacctset(ByVal s() As String)
        destdataname = s(1)
        olapname = s(2)
        asserver = s(3)
        connsource = "Provider=SQLOLEDB.1;Password=" & destuserpass & ";Persist Security Info=False;User ID=" & destusername & ";Initial Catalog=" & destdataname & ";Data Source=" & destservername
    End Sub

    ''' <summary>Runs sql on connsource with each "?" bound to the next value as text (008's
    ''' rptrows); returns the rows of a select (read in full, each value as text) or an empty list.</summary>
    Public Function runsql(ByVal sql As String, ByVal ParamArray values() As Object) As List(Of Object())
        Return PowerBIDev.rptrows(connsource, sql, values.Select(Function(v) CObj(CStr(v))).ToArray()) _
            .Select(Function(row) row.Select(Function(v) CObj(v.ToString)).ToArray()).ToList()
    End Function

    ''' <summary>Adds ctl to the form at x, y with size w, h (text for labels and buttons), as 008's place.</summary>
    Public Function place(Of T As Control)(ByVal f As Form, ByVal ctl As T, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer, Optional ByVal text As String = Nothing) As T
        Return PowerBIDev.place(f, ctl, x, y, w, h, text)
    End Function
End Module
