Imports System.Xml
Imports Microsoft.AnalysisServices

Partial Public Class ComClasstoOlap

    ''' <summary>
    ''' Builds, for one measure, the insert statements for six calculated members of cube cubeid:
    ''' previous period, its difference and its ratio, then previous year, its difference and its
    ''' ratio. dtimetype is pasted into the formulas as it stands, so it must be a valid MDX time
    ''' reference.
    ''' </summary>
    Function createcomparemember(ByVal dtimetype As String, ByVal fmeasurename As String, ByVal fmeasurename_e As String, _
                                  ByVal cubeid As Integer, ByVal fallownonempty As Integer) As String
        'create 环比,同比
        Dim formula, name, fname_e, fdesc, temp As String
        Dim ftype As Integer
        ' Doubling single quotes lets names and formulas sit inside SQL string literals. cubeid
        ' and ftype are concatenated unquoted as numbers.
        Dim sqlText As Func(Of String, String) = Function(s As String) Replace(s, "'", "''")
        '添加环比
        temp = ""
        fdesc = ""
        ' Every row gets ftype 1, and ftype is never changed below.
        ftype = 1
        name = "上期" & fmeasurename
        fname_e = "preperiod " & fmeasurename_e
        fdesc = ""
        ' With dtimetype [时间].[月] and measure 销售额, this gives
        ' ([时间].[月].prevmember,[Measures].[销售额]). That member is stored under the name 上期销售额.
        formula = "(" & dtimetype & ".prevmember,[Measures].[" & fmeasurename & "])"
        temp = temp & " insert into t_cubecalcmember (fcubeid,fname,fname_e,fdesc,ftype,fformula,fisvisible,fnonempty)"
        ' The values line up with the column list by position. The fdesc column gets the member
        ' name a second time, and the fnonempty column gets the fdesc variable, which is empty
        ' here.
        temp = temp & " values(" & cubeid & ",'" & sqlText(name) & "','" & sqlText(fname_e) & "','" & sqlText(name) & "'," & ftype & ",'" & sqlText(formula) & "',1,'" & sqlText(fdesc) & "')"
        temp = temp & vbCrLf

        name = fmeasurename & "环比差值"
        fname_e = fmeasurename_e & " preperiod diff"
        fdesc = ""
        ' The difference refers to the first member by its generated name, 上期 plus the measure.
        ' The name built above and this formula must change together.
        formula = "[Measures].[" & fmeasurename & "]-[Measures].[上期" & fmeasurename & "]"
        temp = temp & " insert into t_cubecalcmember (fcubeid,fname,fname_e,fdesc,ftype,fformula,fisvisible,fnonempty)"
        temp = temp & " values(" & cubeid & ",'" & sqlText(name) & "','" & sqlText(fname_e) & "','" & sqlText(name) & "'," & ftype & ",'" & sqlText(formula) & "',1,'" & sqlText(fdesc) & "')"
        temp = temp & vbCrLf

        name = fmeasurename & "环比"
        fname_e = fmeasurename_e & " preperiod ratio"
        ' The ratio is divided by the current value, not the previous one. For example, current
        ' 120 and previous 100 gives 20/120, about 0.167.
        formula = "([Measures].[" & fmeasurename & "]-[Measures].[上期" & fmeasurename & "])/[Measures].[" & fmeasurename & "]"

        ' Only the two ratio rows can carry the bracketed measure name in their fnonempty value,
        ' and only when fallownonempty is 1. Any other value leaves the empty string.
        If fallownonempty = 1 Then
            fdesc = "[" & fmeasurename & "]"
        End If
        temp = temp & " insert into t_cubecalcmember (fcubeid,fname,fname_e,fdesc,ftype,fformula,fisvisible,fnonempty)"
        temp = temp & " values(" & cubeid & ",'" & sqlText(name) & "','" & sqlText(fname_e) & "','" & sqlText(name) & "'," & ftype & ",'" & sqlText(formula) & "',1,'" & sqlText(fdesc) & "')"
        temp = temp & vbCrLf

        '添加同比
        name = "上年" & fmeasurename
        fname_e = "preyear " & fmeasurename_e
        ' This reset stops the bracketed name set for the previous-period ratio from carrying over
        ' into the previous-year rows.
        fdesc = ""
        ' This takes the same position one [年]-level member back in the hierarchy that dtimetype
        ' names.
        formula = "(ParallelPeriod(" & dtimetype & ".[年],1),[Measures].[" & fmeasurename & "])"
        temp = temp & " insert into t_cubecalcmember (fcubeid,fname,fname_e,fdesc,ftype,fformula,fisvisible,fnonempty)"
        temp = temp & " values(" & cubeid & ",'" & sqlText(name) & "','" & sqlText(fname_e) & "','" & sqlText(name) & "'," & ftype & ",'" & sqlText(formula) & "',1,'" & sqlText(fdesc) & "')"
        temp = temp & vbCrLf

        name = fmeasurename & "同比差值"
        fname_e = fmeasurename_e & " preyear diff"
        fdesc = ""
        ' As with the period difference, this depends on the name 上年 plus the measure, built
        ' above.
        formula = "[Measures].[" & fmeasurename & "]-[Measures].[上年" & fmeasurename & "]"
        temp = temp & " insert into t_cubecalcmember (fcubeid,fname,fname_e,fdesc,ftype,fformula,fisvisible,fnonempty)"
        temp = temp & " values(" & cubeid & ",'" & sqlText(name) & "','" & sqlText(fname_e) & "','" & sqlText(name) & "'," & ftype & ",'" & sqlText(formula) & "',1,'" & sqlText(fdesc) & "')"
        temp = temp & vbCrLf

        name = fmeasurename & "同比"
        fname_e = fmeasurename_e & " preyear ratio"
        formula = "([Measures].[" & fmeasurename & "]-[Measures].[上年" & fmeasurename & "])/[Measures].[" & fmeasurename & "]"
        If fallownonempty = 1 Then
            fdesc = "[" & fmeasurename & "]"
        End If

        temp = temp & " insert into t_cubecalcmember (fcubeid,fname,fname_e,fdesc,ftype,fformula,fisvisible,fnonempty)"
        temp = temp & " values(" & cubeid & ",'" & sqlText(name) & "','" & sqlText(fname_e) & "','" & sqlText(name) & "'," & ftype & ",'" & sqlText(formula) & "',1,'" & sqlText(fdesc) & "')"
        temp = temp & vbCrLf
        ' Returns six CRLF-separated insert statements and runs none of them.
        Return temp
    End Function

    Sub olap2xmla(ByVal servername As String, ByVal olapname As String, ByVal filepath As String)
        '将一个olap数据库保存为xmla文件
        Dim ol_srv As Microsoft.AnalysisServices.Server
        ' FindByName below picks the database on this server whose name matches olapname.
        ol_srv = ServerConnect(servername)
        Dim ol_dbs As Microsoft.AnalysisServices.DatabaseCollection
        ol_dbs = ol_srv.Databases
        Dim ol_db As Microsoft.AnalysisServices.Database
        ol_db = ol_srv.Databases.FindByName(olapname)

        Dim xmlwrite As XmlTextWriter
        ' filepath is joined directly to the name, so it must end with a path separator. olapname
        ' must name an existing database.
        xmlwrite = New XmlTextWriter(filepath & ol_db.Name & ".xmla", System.Text.Encoding.UTF8)
        Try
            ' Indenting by two spaces only makes the XMLA script readable. It does not change the
            ' script's content.
            xmlwrite.Formatting = System.Xml.Formatting.Indented
            xmlwrite.Indentation = 2
            ' Writes a Create command for the whole database, with the server as its parent, into
            ' the file.
            Scripter.WriteCreate(xmlwrite, ol_srv, ol_db, True, True)
        Finally
            ' Closing in Finally flushes and releases the file even when scripting throws.
            xmlwrite.Close() '注意一定要关闭
        End Try


    End Sub


    ''' <summary>
    ''' Connects to servername and collects each database's name as a string, in the order the
    ''' server's collection yields them.
    ''' </summary>
    Function getolapdatabase(ByVal servername As String) As ArrayList
        '暂 未测试,取一个服务器下的所有数据库名称的列表
        Try
            Dim databaselist = New ArrayList
            Dim ol_srv As Server
            ol_srv = ServerConnect(servername)
            For Each l_db As Microsoft.AnalysisServices.Database In ol_srv.Databases
                databaselist.Add(l_db.Name)
            Next
            getolapdatabase = databaselist
        Catch ex As Exception
            ' On failure this shows the message and returns Nothing, so callers must check for
            ' Nothing.
            AppHelper.TipMsg(ex.Message, AppHelper.Tips.提示)
            getolapdatabase = Nothing
        End Try

    End Function


End Class
