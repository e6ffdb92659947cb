' Adds a blank right entry to t_drillright for every dimension item that has none yet. Which
' tables and item-id columns to read comes from t_dimtable.
Imports ADODB
Module mrefreshdrillright

    '刷新钻取权限
    Public Sub refresh1()
        Dim cnn As New ADODB.Connection
        Dim rs As ADODB.Recordset
        Dim strSQL1 As Object
        Dim strSQL As Object
        Dim f1 As Object
        Dim strconn As Object
        Dim tbname As Object
        Dim fitemclassid As Object
        Try

            ' Built from the shared destination server, database and login values.
            strconn = "Provider=SQLOLEDB.1;Password=" & destuserpass & ";Persist Security Info=False;User ID=" & destusername & ";Initial Catalog=" & destdataname & ";Data Source=" & destservername
            cnn.Open(strconn)
            cnn.CommandTimeout = 0

            ' Rows with fparentid 2 and a non-null class id name the tables and item-id columns to
            ' copy.
            strSQL = "select * from t_dimtable where fparentid=2 and fitemclassid is not null  order by fitemclassid"
            rs = cnn.Execute(strSQL)
            If rs.EOF = False Then
                rs.MoveFirst()
                Do While rs.EOF = False
                    tbname = rs.Fields("ftablename").Value
                    f1 = rs.Fields("fitemid_desc").Value
                    fitemclassid = rs.Fields("fitemclassid").Value
                    ' Inserts one row per item id from that table not yet listed under this
                    ' fitemclassid. Existing rows and their rights are kept, so a rerun adds only
                    ' new items.
                    strSQL1 = "insert into t_drillright(fitemclassid,fitemid,fright) select '" & fitemclassid & "'," & f1 & ",'' from " & tbname & "  where " & f1 & " not in (select fitemid from t_drillright where fitemclassid=" & fitemclassid & ") "
                    cnn.Execute(strSQL1)
                    rs.MoveNext()
                Loop

            End If
        Catch err As Exception
            ' Each insert runs on its own with no transaction, so rows inserted before an error
            ' remain.
            TipMsg(err.Message.ToString)
        Finally
            If Not rs Is Nothing AndAlso rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
            If cnn.State = ObjectStateEnum.adStateOpen Then cnn.Close()
            rs = Nothing
            cnn = Nothing
        End Try
    End Sub
End Module
