' Statements of the report engine forms (frmProject,
' fmodimenu, frmReport): ADODB.Command with "?" markers bound by position, as frmrpt_format and
' frmrpt_right bind theirs.
Module Mreport

    ''' <summary>Runs sql on connstr with each ? bound to the next value (Integer as adInteger, the
    ''' rest as text); returns the rows of a select (DBNull as ""), or none.</summary>
    Public Function rptrows(ByVal connstr As String, ByVal sql As String, ByVal ParamArray values() As Object) As List(Of Object())
        Dim rows As New List(Of Object())
        Dim conn As New ADODB.Connection
        conn.Open(connstr)
        Try
            Dim cmd As New ADODB.Command
            cmd.ActiveConnection = conn
            cmd.CommandText = sql
            For Each v As Object In values
                If TypeOf v Is Integer Then
                    cmd.Parameters.Append(cmd.CreateParameter("p", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, , v))
                Else
                    cmd.Parameters.Append(cmd.CreateParameter("p", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 4000, CStr(v)))
                End If
            Next
            Dim rs As ADODB.Recordset = cmd.Execute()
            If rs IsNot Nothing AndAlso rs.State <> ADODB.ObjectStateEnum.adStateClosed Then
                Do While Not rs.EOF
                    Dim row(rs.Fields.Count - 1) As Object
                    For k As Integer = 0 To row.Length - 1
                        row(k) = If(IsDBNull(rs.Fields(k).Value), "", rs.Fields(k).Value)
                    Next
                    rows.Add(row)
                    rs.MoveNext()
                Loop
            End If
        Finally
            conn.Close()
        End Try
        Return rows
    End Function

    ''' <summary>Adds ctl to f at x, y with size w, h (and its text, for labels and buttons).</summary>
    Public Function place(Of T As Control)(ByVal f As Control, ByVal ctl As T, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer, Optional ByVal text As String = Nothing) As T
        ctl.SetBounds(x, y, w, h)
        If text IsNot Nothing Then ctl.Text = text
        f.Controls.Add(ctl)
        Return ctl
    End Function
End Module
