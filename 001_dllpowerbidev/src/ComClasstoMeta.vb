Imports Microsoft.SqlServer.ManagedDTS
Imports Microsoft.SqlServer.Dts
Imports Microsoft.SqlServer.Dts.Design
Imports Microsoft.SqlServer.Dts.Runtime
Imports Microsoft.SqlServer.Dts.Pipeline.Wrapper
Imports Microsoft.SqlServer.Dts.Pipeline
Imports System.Runtime.InteropServices
''' <summary>
''' The three GUID strings in this attribute are the same values as ClassId, InterfaceId and
''' EventsId below. The attribute is what gives the class its COM registration, so any change has to
''' be made in both places together.
''' </summary>
<Global.Microsoft.VisualBasic.ComClass("9AF11114-AEDD-4c43-AB88-5A6AC7D50046", "B7614AA1-7DFC-4609-A13E-D0C6425A1308", "4D7131A2-C39B-4a71-BF86-18E2F62A024F")> _
Public Class ComClasstoMeta

#Region "COM GUIDs"
    ' These  GUIDs provide the COM identity for this class 
    ' and its COM interfaces. If you change them, existing 
    ' clients will no longer be able to access the class.
    Public Const ClassId As String = "9AF11114-AEDD-4c43-AB88-5A6AC7D50046"
    Public Const InterfaceId As String = "B7614AA1-7DFC-4609-A13E-D0C6425A1308"
    Public Const EventsId As String = "4D7131A2-C39B-4a71-BF86-18E2F62A024F"
#End Region

    ''' <summary>
    ''' Holds the outcome of the most recent step in whichever method is running. It is an empty
    ''' string after a successful execute call and error text otherwise, and it briefly holds the
    ''' raw result of sqlexec.hasrecord. Methods return it directly and each one overwrites it
    ''' before reading it, so it carries nothing a caller can rely on between calls.
    ''' </summary>
    Dim errcode As String = ""
    ''' <summary>
    ''' Registers the objects of one source connection in the warehouse catalogue. The source
    ''' connection string and type come from t_connstr row connsourceid, in the database behind
    ''' conndw. MySQL and Oracle sources go to their own variants, and every other source is read as
    ''' SQL Server. Matching tables and views land in t_tables, their columns in t_fields, and view
    ''' text in t_tables.fscript. tablename is a LIKE pattern, empty meaning all. Returns "" on
    ''' success, otherwise the error or not-found text.
    ''' </summary>
    Function createmeta(ByVal connsourceid As Integer, ByVal conndw As String, ByVal projid As Integer, Optional ByVal tablename As String = "") As String
        ' conn works on the warehouse, and registrations are read back through it. conn1 works on
        ' the source and is used only to run sp_helptext for view definitions. Neither is opened
        ' until the dispatch below has ruled out MySQL and Oracle, so those variants open their
        ' own connections.
        Dim conn As New ADODB.Connection
        Dim conn1 As New ADODB.Connection
        Try
            Dim sql As String
            Dim connstr As String
            sql = "select fconnstr from t_connstr where fid=" & connsourceid
            connstr = sqlexec.getsqlvalue(sql, conndw, "string")
            sql = "select ftype from t_connstr where fid=" & connsourceid
            ' MySQL wins when the stored connection string contains "MySQL" with that exact
            ' casing, or when t_connstr.ftype for this source is 5. The Oracle test runs only
            ' afterwards, so a string naming both products, or an Oracle string with ftype 5, is
            ' handled as MySQL. Either variant's "" or error text is passed back unchanged.
            If connstr.IndexOf("MySQL") >= 0 Or sqlexec.getsqlvalue(sql, conndw, "integer") = 5 Then
                Me.errcode = createmetamysql(connsourceid, conndw, projid, tablename)
                Return Me.errcode
            End If
            If connstr.IndexOf("Oracle") >= 0 Then
                Me.errcode = createmetaoracle(connsourceid, conndw, projid, tablename)
                Return Me.errcode
            End If
            conn.Open(conndw)
            conn1.Open(connstr)
            ' An empty name becomes "%", which LIKE matches against every name, so the same
            ' queries serve both a single table and the whole source. Apostrophes are doubled
            ' wherever the pattern is embedded, so O'Hare is sent as 'O''Hare'.
            If tablename = "" Then tablename = "%"
            ' Checks the source for user tables (U) and views (V) whose owner uid is 1 and whose
            ' name matches the pattern. The 1 passed to hasrecord is the same argument that the
            ' MySQL and Oracle variants fill with the source's ftype.
            sql = "select top 1 * from  sysobjects where type in (N'U',N'V') and [name] like '" & tablename.Replace("'", "''") & "' and uid=1"
            Me.errcode = sqlexec.hasrecord(sql, connstr, 1)
            ' A hasrecord result containing the error marker is returned as it is; this is the
            ' same text this class's catch blocks put into their messages. The marker test must
            ' stay ahead of the comparison with 0 below. There VB converts the string to a number,
            ' and error text could not be converted.
            If Me.errcode.IndexOf("发生错误") >= 0 Then
                Return Me.errcode
            End If
            ' A result of 0 means nothing on the source matches. The message quotes the pattern
            ' after the empty-to-% substitution, so an empty request reports [%].
            If Me.errcode = 0 Then
                Me.errcode = "在源数据库中找不到相关表[" & tablename & "]!"
                Return Me.errcode
            End If
            sql = ""
            ' Builds one row per source object, with ten columns laid out in t_tables insert
            ' order. They are: name, description (the name again), type placeholder, fisolap 0,
            ' fperiod 1, period-type placeholder, fdatetype 1, project id, connection id and
            ' fclass. For example, a view v_sales under project 3 and connection 7 yields
            ' (v_sales, v_sales, '', 0, 1, '', 1, 3, 7, 2); tables get fclass 1.
            sql = sql & " SELECT name as ftablename,name as fdesc,'' as ftype,0 as fisolap,1 as fperiod,'' as fperiodtype,1 as fdatetype,"
            sql = sql & projid & ","
            sql = sql & connsourceid & ",case when type='U' then 1 else 2 end as fclass FROM sysobjects WHERE "
            sql = sql & " type in (N'U',N'V') and [name] like '" & tablename.Replace("'", "''") & "'  and uid=1"
            Dim dt As DataTable = pub.GetTable(connstr, sql, 1)
            For i As Integer = 0 To dt.Rows.Count - 1
                ' Each row becomes its own "if not exists ... insert" batch, keyed on fconnid and
                ' fname. An object already registered for this connection keeps its existing row,
                ' description and project untouched. The two placeholder columns are replaced by
                ' fixed literals from code, and all other values are sent as quoted strings for
                ' the server to convert.
                sql = " if not exists(select fname from t_tables where fconnid=" & connsourceid & " and fname='" & dt.Rows(i).Item(0).ToString & "')"
                sql = sql & String.Format("insert into t_tables(fname,fdesc,ftype,fisolap,fperiod,fperiodtype,fdatetype,fprojid,fconnid,fclass) values('{0}','{1}','{2}','{3}','{4}','{5}','{6}','{7}','{8}','{9}')", dt.Rows(i).Item(0).ToString, dt.Rows(i).Item(1).ToString, "其他表", dt.Rows(i).Item(3).ToString, dt.Rows(i).Item(4).ToString, "月", dt.Rows(i).Item(6).ToString, dt.Rows(i).Item(7).ToString, dt.Rows(i).Item(8).ToString, dt.Rows(i).Item(9).ToString)
                ' Each row is sent in its own call, and the first non-empty result ends the
                ' method. Rows from earlier calls are therefore not undone by a later failure.
                Me.errcode = sqlexec.executeSQLbyTran1(sql, conndw)
                If Me.errcode <> "" Then
                    Return Me.errcode
                End If
            Next
            ' Gives every row of this project whose forder is null or 0 an order equal to its own
            ' fid, so a new row with fid 42 gets forder 42. Rows that already have an order keep
            ' it, so manual reordering survives repeated imports.
            sql = " update t_tables set forder=fid where fprojid=" & projid & " and isnull(forder,0)=0"
            Me.errcode = sqlexec.executeSQLbyTran1(sql, conndw)
            If Me.errcode <> "" Then
                Return Me.errcode
            End If

            ' Reads back the registrations for this connection with the same pattern. This can
            ' include rows from earlier imports whose source object has since gone, and the
            ' existence check inside the loop skips those.
            sql = "select fid,fname,ftype,fclass from t_tables  where fconnid=" & connsourceid & " and fname like '" & tablename.Replace("'", "''") & "'"
            Dim rs As ADODB.Recordset = conn.Execute(sql)
            While Not rs.EOF
                ' Unlike the pattern check above, this matches the registered name exactly, with
                ' no wildcard expansion.
                sql = "select * from  sysobjects where type in (N'U',N'V') and [name] = '" & rs("fname").Value & "'  and uid=1"
                If sqlexec.hasrecord(sql, connstr, 1) = 1 Then
                    ' The column query yields nine columns in a fixed order, which the
                    ' String.Format calls below index by position. They are: table id (a constant
                    ' from the registration), column name, description (the name again), type
                    ' name, length, scale, identity flag, seed and increment. Reordering this
                    ' select requires renumbering every Item index in the loop.
                    sql = " select " & rs("fid").Value & ",a.name as ffieldname,a.name as fdesc,b.name as fdatatype,"
                    ' The CASE picks syscolumns.prec for some xtype codes and syscolumns.length
                    ' for the rest. The codes listed with a.length give the same value as the ELSE
                    ' branch, so only the codes listed with a.prec change the result.
                    sql = sql & " Case a.xtype"
                    sql = sql & " when 231 then a.prec"
                    sql = sql & " when 56 then a.length"
                    sql = sql & " when 60 then a.prec"
                    sql = sql & " when 106 then a.prec"
                    sql = sql & " when 104 then a.length"
                    sql = sql & " when 61 then a.length"
                    sql = sql & " when 167 then a.prec"
                    sql = sql & " when 108 then a.prec"
                    sql = sql & " when 239 then a.prec"
                    sql = sql & " else a.length"
                    sql = sql & " end as flength,"
                    sql = sql & " a.scale as fscale, "
                    ' COLUMNPROPERTY returns NULL when the name does not resolve, and isnull turns
                    ' that into 0. Seed and increment are looked up only when the identity flag is
                    ' 1 and are 0 for every other column. An identity column declared
                    ' IDENTITY(100,5) yields 1, 100, 5, and a plain int column yields 0, 0, 0.
                    sql = sql & " isnull(COLUMNPROPERTY(OBJECT_ID('" & rs("fname").Value & "'),a.name,'IsIdentity'),0) as fisidentity, "
                    sql = sql & " case when isnull(COLUMNPROPERTY(OBJECT_ID('" & rs("fname").Value & "'),a.name,'IsIdentity'),0)=1 then isnull(IDENT_SEED('" & rs("fname").Value & "'),0) else 0 end as fseedvalue,"
                    sql = sql & " case when isnull(COLUMNPROPERTY(OBJECT_ID('" & rs("fname").Value & "'),a.name,'IsIdentity'),0)=1 then isnull(IDENT_INCR('" & rs("fname").Value & "'),0) else 0 end as fincrevalue  "
                    ' Joining on xtype while requiring b.xtype = b.xusertype keeps only the
                    ' systypes row of the base type. Each column therefore appears once, and an
                    ' alias-typed column reports its underlying base type name.
                    sql = sql & " from dbo.syscolumns a join systypes b on a.xtype=b.xtype "
                    sql = sql & " where id = object_id(N'[dbo].[" & rs("fname").Value & "]')  and b.xtype=b.xusertype "
                    dt = pub.GetTable(connstr, sql, 1)
                    ' sql is cleared here and then collects the update or insert statements for
                    ' every column of this one table. They are sent together as a single batch
                    ' after the loop.
                    sql = ""
                    For i As Integer = 0 To dt.Rows.Count - 1
                        ' A field is identified by table id and name. An existing row is updated
                        ' in place, which also overwrites fdesc with the column name, and a
                        ' missing one is inserted. Rows in t_fields for columns no longer on the
                        ' source are left alone by this loop.
                        Dim sql1 As String = "select * from t_fields where ftableid= " & dt.Rows(i).Item(0).ToString & " and fname='" & dt.Rows(i).Item(1).ToString & "'"
                        If sqlexec.hasrecord(sql1, conndw, 1) = 1 Then
                            ' Format placeholders 0 to 6 take Items 2 to 8 (description through
                            ' increment), while 7 and 8 take Items 0 and 1 for the WHERE clause.
                            ' The item order produced by the column query above must therefore be
                            ' kept.
                            sql = sql & String.Format(" update t_fields set fdesc='{0}',fdatatype='{1}',flength='{2}',fscale='{3}',fisidentity='{4}',fseedvalue='{5}',fincrevalue='{6}' where ftableid='{7}' and fname='{8}' ", dt.Rows(i).Item(2).ToString, dt.Rows(i).Item(3).ToString, dt.Rows(i).Item(4).ToString, dt.Rows(i).Item(5).ToString, dt.Rows(i).Item(6).ToString, dt.Rows(i).Item(7).ToString, dt.Rows(i).Item(8).ToString, dt.Rows(i).Item(0).ToString, dt.Rows(i).Item(1).ToString)
                            sql = sql + ""
                            ' Matches and sets the same name. Under a case-insensitive collation
                            ' the WHERE also catches a stored name that differs only in case, so
                            ' this rewrites the stored spelling to the source's, turning CustID
                            ' into custid. Otherwise it changes nothing.
                            sql = sql & " update t_fields set fname='" & dt.Rows(i).Item(1).ToString & "' where ftableid=" & dt.Rows(i).Item(0).ToString & " and  fname='" & dt.Rows(i).Item(1).ToString & "'"
                            sql = sql + ""
                        Else
                            sql = sql & String.Format(" insert into t_fields(ftableid,fname,fdesc,fdatatype,flength,fscale,fisidentity,fseedvalue,fincrevalue) values('{0}','{1}','{2}','{3}','{4}','{5}','{6}','{7}','{8}')", dt.Rows(i).Item(0).ToString, dt.Rows(i).Item(1).ToString, dt.Rows(i).Item(2).ToString, dt.Rows(i).Item(3).ToString, dt.Rows(i).Item(4).ToString, dt.Rows(i).Item(5).ToString, dt.Rows(i).Item(6).ToString, dt.Rows(i).Item(7).ToString, dt.Rows(i).Item(8).ToString)
                            sql = sql + ""
                        End If
                    Next
                    Me.errcode = sqlexec.executeSQLbyTran1(sql, conndw)
                    If Me.errcode <> "" Then
                        Return Me.errcode
                    End If
                    ' For views (fclass 2), sp_helptext on the source returns the definition split
                    ' over rows, which are concatenated in order into the full CREATE VIEW text.
                    ' pub.sqlcode prepares the text for the quoted literal. createtable and the
                    ' createinit methods turn it back with pub.sqldecode before running or
                    ' printing it.
                    If rs("fclass").Value = 2 Then
                        sql = "sp_helptext " & rs("fname").Value
                        Dim rs2 As ADODB.Recordset = conn1.Execute(sql)
                        Dim script As String = ""
                        While Not rs2.EOF
                            script = script & rs2(0).Value
                            rs2.MoveNext()
                        End While
                        sql = "update t_tables set fscript='" & pub.sqlcode(script) & "' where fid=" & rs("fid").Value & ""
                        Me.errcode = sqlexec.executeSQLbyTran1(sql, conndw)
                        If Me.errcode <> "" Then
                            Return Me.errcode
                        End If
                    End If
                End If
                rs.MoveNext()
            End While
            Return ""
        Catch ex As Exception
            ' Any exception ends the method with a message carrying the error marker and the full
            ' exception text. Callers test the returned string rather than catching anything.
            Me.errcode = "createmeta发生错误：" & ex.ToString
            Return Me.errcode
        End Try


    End Function

    ''' <summary>
    ''' Oracle counterpart of createmeta, with the same three phases: check and register the tables
    ''' and views of the connecting user's schema, refresh their fields, then store view text. The
    ''' t_connstr ftype read here selects the driver for every source query, while queries against
    ''' the warehouse still pass 1. Names are compared in upper case because the Oracle dictionary
    ''' stores unquoted names that way, so the pattern sales_% is searched as SALES_%.
    ''' </summary>
    Function createmetaoracle(ByVal connsourceid As Integer, ByVal conndw As String, ByVal projid As Integer, Optional ByVal tablename As String = "") As String
        Dim conn As New ADODB.Connection
        Try
            Dim sql As String
            Dim connstr As String
            sql = "select fconnstr from t_connstr where fid=" & connsourceid
            connstr = sqlexec.getsqlvalue(sql, conndw, "string")
            sql = "select ftype from t_connstr where fid=" & connsourceid
            Dim ftype As Integer = sqlexec.getsqlvalue(sql, conndw, "integer")
            conn.Open(conndw)
            If tablename = "" Then tablename = "%"
            ' The union of user_tables and user_views answers whether any table or view matches.
            ' The result goes through the same error-marker and zero checks as in createmeta.
            sql = "select table_name from user_tables where table_name like '" & tablename.Replace("'", "''").ToUpper & "' "
            sql = sql & " union "
            sql = sql & " select view_name from user_views where view_name like '" & tablename.Replace("'", "''").ToUpper & "' "
            Me.errcode = sqlexec.hasrecord(sql, connstr, ftype)
            If Me.errcode.IndexOf("发生错误") >= 0 Then
                Return Me.errcode
            End If
            If Me.errcode = 0 Then
                Me.errcode = "在源数据库中找不到相关表[" & tablename & "]!"
                Return Me.errcode
            End If
            sql = ""
            ' Builds the same ten-column layout as createmeta, with fclass fixed to 1 in the
            ' user_tables half and 2 in the user_views half. The type and period-type literals are
            ' already filled in here, though the insert below still takes them from code.
            sql = sql & " SELECT table_name as ftablename,table_name as fdesc,N'其他表' as ftype,0 as fisolap,1 as fperiod,N'月' as fperiodtype,1 as fdatetype,"
            sql = sql & projid & ","
            sql = sql & connsourceid & ", 1 as fclass FROM user_tables where table_name like '" & tablename.Replace("'", "''").ToUpper & "'"
            sql = sql & " union " & vbCrLf
            sql = sql & " SELECT view_name as ftablename,view_name as fdesc,N'其他表' as ftype,0 as fisolap,1 as fperiod,N'月' as fperiodtype,1 as fdatetype,"
            sql = sql & projid & ","
            sql = sql & connsourceid & ", 2 as fclass FROM user_views where view_name like '" & tablename.Replace("'", "''").ToUpper & "'"
            Dim dt As DataTable = pub.GetTable(connstr, sql, ftype)
            For i As Integer = 0 To dt.Rows.Count - 1
                sql = " if not exists(select fname from t_tables where fconnid=" & connsourceid & " and fname='" & dt.Rows(i).Item(0).ToString & "')"
                sql = sql & String.Format("insert into t_tables(fname,fdesc,ftype,fisolap,fperiod,fperiodtype,fdatetype,fprojid,fconnid,fclass) values('{0}','{1}','{2}','{3}','{4}','{5}','{6}','{7}','{8}','{9}')", dt.Rows(i).Item(0).ToString, dt.Rows(i).Item(1).ToString, "其他表", dt.Rows(i).Item(3).ToString, dt.Rows(i).Item(4).ToString, "月", dt.Rows(i).Item(6).ToString, dt.Rows(i).Item(7).ToString, dt.Rows(i).Item(8).ToString, dt.Rows(i).Item(9).ToString)
                Me.errcode = sqlexec.executeSQLbyTran1(sql, conndw)
                If Me.errcode <> "" Then
                    Return Me.errcode
                End If
            Next
            sql = " update t_tables set forder=fid where fprojid=" & projid & " and isnull(forder,0)=0"
            Me.errcode = sqlexec.executeSQLbyTran1(sql, conndw)
            If Me.errcode <> "" Then
                Return Me.errcode
            End If

            ' Gathers every type name from the warehouse's systypes into a quoted, comma-separated
            ' list, such as 'int','varchar' once the trailing comma is trimmed.
            sql = "select [name] from systypes"
            Dim rs1 As ADODB.Recordset = conn.Execute(sql)
            Dim allignores As String = ""
            While Not rs1.EOF
                allignores = allignores & "'" & rs1(0).Value.ToString & "',"
                rs1.MoveNext()
            End While
            allignores = allignores.Trim(",")
            sql = "select fid,fname,ftype,fclass from t_tables  where fconnid=" & connsourceid & " and fname like '" & tablename.Replace("'", "''") & "'"
            Dim rs As ADODB.Recordset = conn.Execute(sql)
            While Not rs.EOF
                ' Confirms that the registered name is still a table or view of the schema,
                ' comparing in upper case as above.
                sql = "select table_name from user_tables where table_name like '" & rs("fname").Value.ToString.ToUpper & "' "
                sql = sql & " union "
                sql = sql & " select view_name from user_views where view_name like '" & rs("fname").Value.ToString.ToUpper & "' "
                If sqlexec.hasrecord(sql, connstr, ftype) = 1 Then
                    ' Six columns come back: table id, name, description, data_type, length and
                    ' scale. The length is data_precision when Oracle has one and data_length
                    ' otherwise. NUMBER(10,2) gives 10 with scale 2, and VARCHAR2(50), whose
                    ' precision is NULL, gives 50.
                    sql = "select  " & rs("fid").Value & ",column_name as ffieldname,column_name as fdesc,data_type,"
                    sql = sql & " case when data_precision is not null then data_precision else data_length end as flength,data_scale as fscale from USER_TAB_COLUMNS where table_name=upper('" & rs("fname").Value & "')"
                    dt = pub.GetTable(connstr, sql, ftype)
                    sql = ""
                    For i As Integer = 0 To dt.Rows.Count - 1
                        Dim sql1 As String = "select * from t_fields where ftableid= " & dt.Rows(i).Item(0).ToString & " and fname='" & dt.Rows(i).Item(1).ToString & "'"
                        If sqlexec.hasrecord(sql1, conndw, 1) = 1 Then
                            ' Identity, seed and increment are written as literal 0 in both the
                            ' update and the insert, since the Oracle column query carries no such
                            ' information. Items 0 and 1 again supply the WHERE keys.
                            sql = sql & String.Format(" update t_fields set fdesc='{0}',fdatatype='{1}',flength='{2}',fscale='{3}',fisidentity='{4}',fseedvalue='{5}',fincrevalue='{6}' where ftableid='{7}' and fname='{8}' ", dt.Rows(i).Item(2).ToString, dt.Rows(i).Item(3).ToString, dt.Rows(i).Item(4).ToString, dt.Rows(i).Item(5).ToString, 0, 0, 0, dt.Rows(i).Item(0).ToString, dt.Rows(i).Item(1).ToString)
                            sql = sql + ""
                            sql = sql & " update t_fields set fname='" & dt.Rows(i).Item(1).ToString & "' where ftableid=" & dt.Rows(i).Item(0).ToString & " and  fname='" & dt.Rows(i).Item(1).ToString & "'"
                        Else
                            sql = sql & String.Format(" insert into t_fields(ftableid,fname,fdesc,fdatatype,flength,fscale,fisidentity,fseedvalue,fincrevalue) values('{0}','{1}','{2}','{3}','{4}','{5}','{6}','{7}','{8}')", dt.Rows(i).Item(0).ToString, dt.Rows(i).Item(1).ToString, dt.Rows(i).Item(2).ToString, dt.Rows(i).Item(3).ToString, dt.Rows(i).Item(4).ToString, dt.Rows(i).Item(5).ToString, 0, 0, 0)
                            sql = sql + ""
                        End If
                    Next
                    Me.errcode = sqlexec.executeSQLbyTran1(sql, conndw)
                    If Me.errcode <> "" Then
                        Return Me.errcode
                    End If
                    If rs("fclass").Value = 2 Then
                        ' The view text from user_views holds only the query, so a CREATE OR
                        ' REPLACE VIEW header is prefixed to make the stored script runnable on
                        ' its own. createtableoracle executes it without dropping the view first.
                        ' Rows(0) is read directly, relying on the existence check above.
                        sql = "select text from user_views where view_name=upper('" & rs("fname").Value & "')"
                        Dim dt1 As DataTable = pub.GetTable(connstr, sql, ftype)
                        Dim script As String = "CREATE OR REPLACE VIEW " & rs("fname").Value & " AS " & vbCrLf
                        script = script & dt1.Rows(0).Item(0).ToString
                        sql = "update t_tables set fscript='" & pub.sqlcode(script) & "' where fid=" & rs("fid").Value & ""
                        Me.errcode = sqlexec.executeSQLbyTran1(sql, conndw)
                        If Me.errcode <> "" Then
                            Return Me.errcode
                        End If
                    End If
                End If
                rs.MoveNext()
            End While
            ' On success a notice is shown through pub.TipMsg and "" is returned. The SQL Server
            ' path in createmeta shows no such notice, so its callers see one only for MySQL and
            ' Oracle sources.
            pub.TipMsg("成功读取数据库元数据！", pub.Tips.提示)
            Return ""
        Catch ex As Exception
            Me.errcode = "createmetamysql发生错误：" & ex.ToString
            Return Me.errcode
        End Try
    End Function

    ''' <summary>
    ''' MySQL counterpart of createmeta, reading information_schema for the database named in the
    ''' source connection string. It follows the same sequence (register objects, refresh fields,
    ''' store view text) and the same error conventions. Unlike the Oracle variant, names keep their
    ''' case.
    ''' </summary>
    Function createmetamysql(ByVal connsourceid As Integer, ByVal conndw As String, ByVal projid As Integer, Optional ByVal tablename As String = "") As String
        Dim conn As New ADODB.Connection
        Try
            Dim sql As String
            Dim connstr As String
            sql = "select fconnstr from t_connstr where fid=" & connsourceid
            connstr = sqlexec.getsqlvalue(sql, conndw, "string")
            sql = "select ftype from t_connstr where fid=" & connsourceid
            Dim ftype As Integer = sqlexec.getsqlvalue(sql, conndw, "integer")
            conn.Open(conndw)
            If tablename = "" Then tablename = "%"
            ' The database name is the text between "Database=" and the next semicolon, found with
            ' case-sensitive IndexOf; i1 + 9 skips the nine characters of "Database=". For
            ' "Server=h;Database=sales;Uid=u;" the Substring starts just after the equals sign and
            ' takes 5 characters, giving sales. The key must appear with exactly that casing and
            ' be followed by a semicolon.
            Dim i1 As Integer = connstr.IndexOf("Database=")
            Dim databasename As String = connstr.Substring(i1 + 9, connstr.IndexOf(";", i1) - i1 - 9)
            ' table_schema restricts the search to that one database, because information_schema
            ' on MySQL lists every database the login can see.
            sql = "select * from information_schema.tables where table_type in ('BASE TABLE','VIEW') and table_schema='" & databasename & "' and table_name like '" & tablename.Replace("'", "''") & "'"
            Me.errcode = sqlexec.hasrecord(sql, connstr, ftype)
            If Me.errcode.IndexOf("发生错误") >= 0 Then
                Return Me.errcode
            End If
            If Me.errcode = 0 Then
                Me.errcode = "在源数据库中找不到相关表[" & tablename & "]!"
                Return Me.errcode
            End If
            sql = ""
            sql = sql & " SELECT table_name as ftablename,table_name as fdesc,N'其他表' as ftype,0 as fisolap,1 as fperiod,N'月' as fperiodtype,1 as fdatetype,"
            sql = sql & projid & ","
            ' fclass is 1 for BASE TABLE and 2 for VIEW, matching the codes the SQL Server and
            ' Oracle paths use.
            sql = sql & connsourceid & ", case when table_type='BASE TABLE' then 1 else 2 end as fclass FROM information_schema.tables where table_type in ('BASE TABLE','VIEW') "
            sql = sql & " and table_schema='" & databasename & "' and table_name like '" & tablename.Replace("'", "''") & "'"
            Dim dt As DataTable = pub.GetTable(connstr, sql, ftype)
            For i As Integer = 0 To dt.Rows.Count - 1
                sql = " if not exists(select fname from t_tables where fconnid=" & connsourceid & " and fname='" & dt.Rows(i).Item(0).ToString & "')"
                sql = sql & String.Format("insert into t_tables(fname,fdesc,ftype,fisolap,fperiod,fperiodtype,fdatetype,fprojid,fconnid,fclass) values('{0}','{1}','{2}','{3}','{4}','{5}','{6}','{7}','{8}','{9}')", dt.Rows(i).Item(0).ToString, dt.Rows(i).Item(1).ToString, "其他表", dt.Rows(i).Item(3).ToString, dt.Rows(i).Item(4).ToString, "月", dt.Rows(i).Item(6).ToString, dt.Rows(i).Item(7).ToString, dt.Rows(i).Item(8).ToString, dt.Rows(i).Item(9).ToString)
                Me.errcode = sqlexec.executeSQLbyTran1(sql, conndw)
                If Me.errcode <> "" Then
                    Return Me.errcode
                End If
            Next
            sql = " update t_tables set forder=fid where fprojid=" & projid & " and isnull(forder,0)=0"
            Me.errcode = sqlexec.executeSQLbyTran1(sql, conndw)
            If Me.errcode <> "" Then
                Return Me.errcode
            End If
            sql = "select [name] from systypes"
            Dim rs1 As ADODB.Recordset = conn.Execute(sql)
            Dim allignores As String = ""
            While Not rs1.EOF
                allignores = allignores & "'" & rs1(0).Value.ToString & "',"
                rs1.MoveNext()
            End While
            allignores = allignores.Trim(",")
            sql = "select fid,fname,ftype,fclass from t_tables  where fconnid=" & connsourceid & " and fname like '" & tablename.Replace("'", "''") & "'"
            Dim rs As ADODB.Recordset = conn.Execute(sql)
            While Not rs.EOF
                sql = "select * from information_schema.tables where table_type in ('BASE TABLE','VIEW')  and table_schema='" & databasename & "' and table_name = '" & rs("fname").Value & "'"
                If sqlexec.hasrecord(sql, connstr, ftype) = 1 Then
                    ' Nine columns come back in the same order as the SQL Server query, so the
                    ' shared String.Format layouts below apply unchanged. The length is
                    ' character_octet_length for character columns and numeric_precision
                    ' otherwise: decimal(12,2) gives 12 with scale 2, and int gives 10. For
                    ' character columns the value is a byte count, which depends on the column's
                    ' character set.
                    sql = "select  " & rs("fid").Value & ",column_name as ffieldname,column_name as fdesc,data_type,"
                    sql = sql & " case when character_octet_length is null then numeric_precision else character_octet_length  end as flength,"
                    ' Columns whose extra text contains auto_increment get identity flag 1, with
                    ' seed and increment both set to 1 whatever the table's actual auto-increment
                    ' counter. All other columns get 0, 0, 0.
                    sql = sql & " numeric_scale as fscale,case when INSTR(extra,'auto_increment')>0 then 1 else 0 end as fisidentity,"
                    sql = sql & " case when INSTR(extra,'auto_increment')>0 then 1 else 0 end as fseedvalue,"
                    sql = sql & " case when INSTR(extra,'auto_increment')>0 then 1 else 0 end as fincrevalue"
                    sql = sql & " from information_schema.columns where table_name='" & rs("fname").Value & "' and table_schema='" & databasename & "'"
                    dt = pub.GetTable(connstr, sql, ftype)
                    sql = ""
                    sql = sql + ""
                    For i As Integer = 0 To dt.Rows.Count - 1
                        Dim sql1 As String = "select * from t_fields where ftableid= " & dt.Rows(i).Item(0).ToString & " and fname='" & dt.Rows(i).Item(1).ToString & "'"
                        If sqlexec.hasrecord(sql1, conndw, 1) = 1 Then
                            sql = sql & String.Format(" update t_fields set fdesc='{0}',fdatatype='{1}',flength='{2}',fscale='{3}',fisidentity='{4}',fseedvalue='{5}',fincrevalue='{6}' where ftableid='{7}' and fname='{8}' ", dt.Rows(i).Item(2).ToString, dt.Rows(i).Item(3).ToString, dt.Rows(i).Item(4).ToString, dt.Rows(i).Item(5).ToString, dt.Rows(i).Item(6).ToString, dt.Rows(i).Item(7).ToString, dt.Rows(i).Item(8).ToString, dt.Rows(i).Item(0).ToString, dt.Rows(i).Item(1).ToString)
                            sql = sql + ""
                        Else
                            ' Only newly inserted fields pass the type name through topupper, so
                            ' varchar is stored as Varchar. The update path above stores the name
                            ' as information_schema returns it, so the stored casing depends on
                            ' whether the field already existed.
                            sql = sql & String.Format(" insert into t_fields(ftableid,fname,fdesc,fdatatype,flength,fscale,fisidentity,fseedvalue,fincrevalue) values('{0}','{1}','{2}','{3}','{4}','{5}','{6}','{7}','{8}')", dt.Rows(i).Item(0).ToString, dt.Rows(i).Item(1).ToString, dt.Rows(i).Item(2).ToString, topupper(dt.Rows(i).Item(3).ToString), dt.Rows(i).Item(4).ToString, dt.Rows(i).Item(5).ToString, dt.Rows(i).Item(6).ToString, dt.Rows(i).Item(7).ToString, dt.Rows(i).Item(8).ToString)
                            sql = sql + ""
                        End If
                    Next
                    Me.errcode = sqlexec.executeSQLbyTran1(sql, conndw)
                    If Me.errcode <> "" Then
                        Return Me.errcode
                    End If
                    If rs("fclass").Value = 2 Then
                        ' information_schema.views gives only the view body. The "create VIEW name
                        ' AS" header is added so that createtablemysql, which issues drop view if
                        ' exists first, can run the script as is.
                        sql = "select view_definition from information_schema.views where table_name='" & rs("fname").Value & "' and table_schema='" & databasename & "'"
                        Dim dt1 As DataTable = pub.GetTable(connstr, sql, ftype)
                        Dim script As String = "create VIEW " & rs("fname").Value & " AS " & vbCrLf
                        script = script & dt1.Rows(0).Item(0).ToString
                        sql = "update t_tables set fscript='" & pub.sqlcode(script) & "' where fid=" & rs("fid").Value & ""
                        Me.errcode = sqlexec.executeSQLbyTran1(sql, conndw)
                        If Me.errcode <> "" Then
                            Return Me.errcode
                        End If
                    End If
                End If
                rs.MoveNext()
            End While
            pub.TipMsg("成功读取数据库元数据！", pub.Tips.提示)
            Return ""
        Catch ex As Exception
            Me.errcode = "createmetamysql发生错误：" & ex.ToString
            Return Me.errcode
        End Try


    End Function

    ''' <summary>
    ''' Capitalises the first character and lower-cases the rest, so DECIMAL and decimal both become
    ''' Decimal. Nothing returns "". A non-null argument needs at least one character, since
    ''' Substring(0, 1) requires it.
    ''' </summary>
    Private Function topupper(ByVal str As String) As String
        If str Is Nothing Then Return ""
        str = str.Substring(0, 1).ToUpper & str.Substring(1, str.Length - 1).ToLower
        Return str
    End Function
    ''' <summary>
    ''' Registers the tables and views of the database that conndw itself connects to into t_tables
    ''' and t_fields of database destdb, addressed as destdb..table. No t_connstr row or second
    ''' connection is involved, and fconnid is left unset. Fields are rebuilt by delete-and-insert
    ''' rather than updated, and identity data is filled by two set-based updates at the end. An
    ''' empty tablename covers every object; otherwise it is used as a LIKE pattern.
    ''' </summary>
    Function createmeta1(ByVal conndw As String, ByVal destdb As String, ByVal projid As Integer, Optional ByVal tablename As String = "") As String
        Dim conn As New ADODB.Connection
        Try
            Dim sql As String
            conn.Open(conndw)
            If tablename = "" Then
                ' Only an error result stops this branch. An empty database is not reported; the
                ' insert below simply adds nothing.
                sql = "select * from  sys.objects where type='U'"
                Me.errcode = sqlexec.hasrecord(sql, conndw, 1)
                If Me.errcode.IndexOf("发生错误") >= 0 Then
                    Return Me.errcode
                End If

                ' One batch inserts every table and view whose name is not yet registered under
                ' this project, then gives the new rows forder = fid exactly as createmeta does.
                ' Registration here is keyed by fprojid, where createmeta keys by fconnid. The
                ' leading tab has no effect on the SQL.
                sql = vbTab & "insert into " & destdb & "..t_tables(fname,fdesc,ftype,fisolap,fperiod,fperiodtype,fdatetype,fprojid,fclass)"
                sql = sql & " SELECT name as ftablename,name as fdesc,'其他表' as ftype,0 as fisolap,1 as fperiod,'月' as fperiodtype,1 as fdatetype," & projid & ",case when type='U' then 1 else 2 end as fclass FROM sys.objects WHERE  type in (N'U',N'V') "
                sql = sql & " and [name] not in (select fname from " & destdb & "..t_tables where fprojid=" & projid & ")"
                sql = sql & " update " & destdb & "..t_tables set forder=fid where fprojid=" & projid & " and isnull(forder,0)=0"
                Me.errcode = sqlexec.executeSQLbyTran1(sql, conndw)
                If Me.errcode <> "" Then
                    Return Me.errcode
                End If
                ' The join on sys.objects limits the loop to this project's registrations whose
                ' object still exists in the current database.
                sql = "select a.fid,a.fname,a.ftype,a.fclass from " & destdb & "..t_tables a join sys.objects b on a.fname=b.[name] where a.fprojid=" & projid
                Dim rs As ADODB.Recordset = conn.Execute(sql)
                While Not rs.EOF
                    ' Deleting the table's fields before re-inserting them discards any
                    ' descriptions edited in t_fields and gives the fields new ids. fisidentity,
                    ' fseedvalue and fincrevalue are not part of this insert; they are set by the
                    ' updates after the loop.
                    sql = "delete from " & destdb & "..t_fields where ftableid =" & rs("fid").Value
                    sql = sql & " insert into " & destdb & "..t_fields(ftableid,fname,fdesc,fdatatype,flength,fscale)"
                    sql = sql & " select " & rs("fid").Value & ",a.name as ffieldname,a.name as fdesc,b.name as fdatatype,"
                    sql = sql & " Case a.xtype"
                    sql = sql & " when 231 then a.prec"
                    sql = sql & " when 56 then a.length"
                    sql = sql & " when 60 then a.prec"
                    sql = sql & " when 106 then a.prec"
                    sql = sql & " when 104 then a.length"
                    sql = sql & " when 61 then a.length"
                    sql = sql & " when 167 then a.prec"
                    sql = sql & " when 108 then a.prec"
                    sql = sql & " when 239 then a.prec"
                    sql = sql & " else a.length"
                    sql = sql & " end as flength,"
                    ' Joining on xusertype keeps an alias type's own name, so a column of a
                    ' user-defined type reports that type rather than its base type. createmeta's
                    ' xtype join behaves differently.
                    sql = sql & " a.scale as fscale from dbo.syscolumns a join systypes b on a.xusertype=b.xusertype "
                    sql = sql & " where id = object_id(N'[dbo].[" & rs("fname").Value & "]')  "
                    Me.errcode = sqlexec.executeSQLbyTran1(sql, conndw)
                    If Me.errcode <> "" Then
                        Return Me.errcode
                    End If
                    If rs("fclass").Value = 2 Then
                        sql = "sp_helptext " & rs("fname").Value
                        ' sp_helptext runs on the warehouse connection because the views live in
                        ' the same database being catalogued.
                        Dim rs2 As ADODB.Recordset = conn.Execute(sql)
                        Dim script As String = ""
                        While Not rs2.EOF
                            script = script & rs2(0).Value
                            rs2.MoveNext()
                        End While
                        sql = "update " & destdb & "..t_tables set fscript='" & pub.sqlcode(script) & "' where fid=" & rs("fid").Value & ""
                        Me.errcode = sqlexec.executeSQLbyTran1(sql, conndw)
                        If Me.errcode <> "" Then
                            Return Me.errcode
                        End If
                    End If
                    rs.MoveNext()
                End While
                sql = ""
                ' Two updates run in one batch, and their order matters. The first sets the
                ' identity flag of every field in destdb's catalogue from COLUMNPROPERTY,
                ' resolving table names in the current database. The second fills seed and
                ' increment only where that flag is now 1. In this branch neither is limited to
                ' the project, so all registered tables are refreshed.
                sql = sql & " update " & destdb & "..t_fields set fisidentity=isnull(COLUMNPROPERTY(OBJECT_ID(a.fname),b.fname,'IsIdentity'),0)"
                sql = sql & " from " & destdb & "..t_tables a join " & destdb & "..t_fields b on a.fid=b.ftableid"
                sql = sql & " update " & destdb & "..t_fields set fseedvalue=IDENT_SEED(a.fname),"
                sql = sql & " fincrevalue = IDENT_INCR(a.fname)"
                sql = sql & " from " & destdb & "..t_tables a join " & destdb & "..t_fields b on a.fid=b.ftableid"
                sql = sql & "  where(b.fisidentity = 1)"
                Me.errcode = sqlexec.executeSQLbyTran1(sql, conndw)
                If Me.errcode <> "" Then
                    Return Me.errcode
                End If
            Else
                ' With a name, the check covers tables and views. Unlike the empty-name branch, it
                ' reports a not-found message when nothing matches.
                sql = "select * from  sys.objects where type in ('U','V') and [name] like '" & tablename & "'"
                Me.errcode = sqlexec.hasrecord(sql, conndw, 1)
                If Me.errcode.IndexOf("发生错误") >= 0 Then
                    Return Me.errcode
                End If
                If Me.errcode = 0 Then
                    Me.errcode = "在源数据库中找不到相关表[" & tablename & "]!"
                    Return Me.errcode
                End If
                ' This batch does three things for names matching the pattern. It removes the
                ' fields of every matching registration, in any project, and registers matching
                ' objects whose names are not yet anywhere in t_tables. It then sets forder = fid
                ' for all matching rows, overwriting any order they already had.
                sql = "delete from " & destdb & "..t_fields where ftableid in (select fid from " & destdb & "..t_tables where fname like '" & tablename & "')"
                sql = sql & " insert into " & destdb & "..t_tables(fname,fdesc,ftype,fisolap,fperiod,fperiodtype,fdatetype,fprojid,fclass)"
                sql = sql & " SELECT name as ftablename,name as fdesc,'其他表' as ftype,0 as fisolap,1 as fperiod,'月' as fperiodtype,1 as fdatetype," & projid & ",case when type='U' then 1 else 2 end as fclass FROM sys.objects "
                sql = sql & " WHERE  type in (N'U',N'V') and [name] like '" & tablename & "' and [name] not in (select fname from  " & destdb & "..t_tables where fname like '" & tablename & "')"
                sql = sql & " update " & destdb & "..t_tables set forder=fid where fname like '" & tablename & "'"
                Me.errcode = sqlexec.executeSQLbyTran1(sql, conndw)
                If Me.errcode <> "" Then
                    Return Me.errcode
                End If
                ' Every matching registration gets its fields re-inserted. No per-table delete is
                ' needed because the batch above already removed them.
                sql = "select fid,fname,ftype,fclass from " & destdb & "..t_tables where fname like '" & tablename & "'"
                Dim rs As ADODB.Recordset = conn.Execute(sql)
                While Not rs.EOF
                    sql = vbTab & vbTab & "insert into " & destdb & "..t_fields(ftableid,fname,fdesc,fdatatype,flength,fscale)"
                    sql = sql & " select " & rs("fid").Value & ",a.name as ffieldname,a.name as fdesc,b.name as fdatatype,"
                    sql = sql & " Case a.xtype"
                    sql = sql & " when 231 then a.prec"
                    sql = sql & " when 56 then a.length"
                    sql = sql & " when 60 then a.prec"
                    sql = sql & " when 106 then a.prec"
                    sql = sql & " when 104 then a.length"
                    sql = sql & " when 61 then a.length"
                    sql = sql & " when 167 then a.prec"
                    sql = sql & " when 108 then a.prec"
                    sql = sql & " when 239 then a.prec"
                    sql = sql & " else a.length"
                    sql = sql & " end as flength,"
                    sql = sql & " a.scale as fscale from dbo.syscolumns a join systypes b on a.xusertype=b.xusertype "
                    sql = sql & " where id = object_id(N'[dbo].[" & rs("fname").Value & "]')  "
                    Me.errcode = sqlexec.executeSQLbyTran1(sql, conndw)
                    If Me.errcode <> "" Then
                        Return Me.errcode
                    End If
                    If rs("fclass").Value = 2 Then
                        sql = "sp_helptext " & rs("fname").Value
                        Dim rs2 As ADODB.Recordset = conn.Execute(sql)
                        Dim script As String = ""
                        While Not rs2.EOF
                            script = script & rs2(0).Value
                            rs2.MoveNext()
                        End While
                        sql = "update " & destdb & "..t_tables set fscript='" & pub.sqlcode(script) & "' where fid=" & rs("fid").Value & ""
                        Me.errcode = sqlexec.executeSQLbyTran1(sql, conndw)
                        If Me.errcode <> "" Then
                            Return Me.errcode
                        End If
                    End If
                    rs.MoveNext()
                End While
                sql = ""
                ' Same identity refresh as the empty-name branch, restricted to tables whose names
                ' match the pattern.
                sql = sql & " update " & destdb & "..t_fields set fisidentity=isnull(COLUMNPROPERTY(OBJECT_ID(a.fname),b.fname,'IsIdentity'),0)"
                sql = sql & " from " & destdb & "..t_tables a join " & destdb & "..t_fields b on a.fid=b.ftableid where a.fname like '" & tablename & "'"
                sql = sql & " update " & destdb & "..t_fields set fseedvalue=IDENT_SEED(a.fname),"
                sql = sql & " fincrevalue = IDENT_INCR(a.fname)"
                sql = sql & " from " & destdb & "..t_tables a join " & destdb & "..t_fields b on a.fid=b.ftableid"
                sql = sql & "  where(b.fisidentity = 1) and a.fname like '" & tablename & "'"
                Me.errcode = sqlexec.executeSQLbyTran1(sql, conndw)
                If Me.errcode <> "" Then
                    Return Me.errcode
                End If
            End If
            pub.TipMsg("成功读取数据库元数据！", pub.Tips.提示)
            Return ""
        Catch ex As Exception
            Me.errcode = "createmeta发生错误：" & ex.ToString
            Return Me.errcode
        End Try
    End Function

    ''' <summary>
    ''' Builds or updates, in the MySQL database named by conndest, the tables and views registered
    ''' in the warehouse for connection connid. Registrations are read in fclass order, so all
    ''' tables (1) come before views (2) and view definitions can refer to tables already created.
    ''' An existing table is aligned with t_fields by modifying, adding and dropping columns, and a
    ''' missing one is created. A view is dropped if present and recreated from its stored script.
    ''' Returns "" or the first error or notice text.
    ''' </summary>
    Function createtablemysql(ByVal conndw As String, ByVal conndest As String, ByVal connid As Integer, Optional ByVal tablename As String = "") As String
        Dim sql As String = ""
        Dim sql1 As String = ""
        Dim conn As New ADODB.Connection
        Dim rs As ADODB.Recordset
        Dim rs1 As ADODB.Recordset
        Dim IsCreateTable As Boolean
        Try
            conn.Open(conndw)
            Dim sourcetype As Integer
            sql = "select ftype from t_connstr where fid=" & connid
            ' The ftype stored for this connection is passed as the driver type to every call that
            ' touches conndest.
            sourcetype = sqlexec.getsqlvalue(sql, conndw, "integer")
            If tablename = "" Then
                ' Names are lower-cased when read, so every generated identifier is lower case
                ' regardless of how it was registered.
                sql = "select fid,lower(fname) as fname,fclass,isnull(fscript,'') as fscript from t_tables where fconnid=" & connid & " order by fclass,fname "
            Else
                sql = "select fid,lower(fname) as fname,fclass,isnull(fscript,'') as fscript from t_tables  where fname='" & tablename & "' and fconnid=" & connid & " order by fclass,fname "
            End If
            rs = conn.Execute(sql)
            ' No registration means nothing to build, and the notice text is returned as the
            ' result instead of "".
            If rs.EOF Then
                Return "没有需要生成的表！"
            End If
            Dim i1 As Integer = conndest.IndexOf("Database=")
            ' Same "Database=" parsing as in createmetamysql, applied here to the target
            ' connection string.
            Dim databasename As String = conndest.Substring(i1 + 9, conndest.IndexOf(";", i1) - i1 - 9)
            Dim j As Integer = 0
            While Not rs.EOF
                If rs("fclass").Value = 1 Then
                    Dim tableid As Integer = rs("fid").Value
                    tablename = rs("fname").Value
                    sql = "select * from information_schema.tables where table_type='BASE TABLE' and table_schema='" & databasename & "' and table_name = '" & tablename & "'"
                    If sqlexec.hasrecord(sql, conndest, sourcetype) = 1 Then
                        IsCreateTable = False
                        ' Lists the target table's existing columns as a quoted, comma-separated
                        ' string such as 'id','name'. This list splits the registered fields into
                        ' those to modify and those to add.
                        sql = "select column_name as fname from information_schema.columns where table_name='" & tablename & "' and table_schema='" & databasename & "'"
                        Dim dt As DataTable = pub.GetTable(conndest, sql, sourcetype)
                        Dim ignores As String = ""
                        For i As Integer = 0 To dt.Rows.Count - 1
                            ignores = ignores & "'" & dt.Rows(i).Item(0).ToString & "',"
                        Next
                        ignores = ignores.Trim(",")
                        ' Registered fields that already exist on the target are altered with one
                        ' statement per column, in fid order, so each column's result is checked
                        ' as it runs.
                        sql = vbTab & "select lower(fname) as fname,fdatatype,flength,fscale,fisidentity,fseedvalue,fincrevalue from t_fields where ftableid=" & tableid
                        sql = sql & " and fname in (" & ignores & ") order by fid"
                        rs1 = conn.Execute(sql)
                        sql1 = "ALTER TABLE " & tablename & vbCrLf & " modify column "
                        While Not rs1.EOF
                            sql = sql1 & " " & rs1("fname").Value & " " & rs1("fdatatype").Value & " "
                            ' Each column definition is name, type and a size suffix.
                            ' Auto-increment columns get NOT NULL AUTO_INCREMENT and no size. Any
                            ' type containing char gets (length), or (max) when the stored length
                            ' is -1, and decimal and numeric get (length,scale). Other types get
                            ' nothing. For example, varchar with length 50 produces "modify column
                            ' name varchar (50) ", and decimal with 12 and 2 produces "decimal
                            ' (12,2) ".
                            If CType(rs1("fisidentity").Value, Boolean) = True Then
                                sql = sql & " NOT NULL  AUTO_INCREMENT "
                            Else
                                If rs1("fdatatype").Value.ToString.ToLower.IndexOf("char") >= 0 Then
                                    If rs1("flength").Value.ToString = "-1" Then
                                        sql = sql & "(max) "
                                    Else
                                        sql = sql & "(" & rs1("flength").Value.ToString & ") "
                                    End If
                                Else
                                    If rs1("fdatatype").Value.ToString.ToLower.IndexOf("decimal") >= 0 Or rs1("fdatatype").Value.ToString.ToLower.IndexOf("numeric") >= 0 Then
                                        sql = sql & "(" & rs1("flength").Value.ToString & "," & rs1("fscale").Value.ToString & ") "
                                    End If

                                End If
                            End If

                            Me.errcode = sqlexec.executeSQLbyTranmysql(sql, conndest, sourcetype)
                            If Me.errcode <> "" Then
                                Return Me.errcode
                            End If
                            rs1.MoveNext()
                        End While
                        ' Fields not yet on the target are gathered into one ALTER TABLE ... add
                        ' statement. Each definition ends in " ,", and the last comma is removed
                        ' by Trim(","), so "add  a int  , b varchar (20)  ," becomes "add  a int
                        ' , b varchar (20)  ".
                        sql = vbTab & "select lower(fname) as fname,fdatatype,flength,fscale,fisidentity,fseedvalue,fincrevalue from t_fields where ftableid=" & tableid
                        sql = sql & " and fname not in (" & ignores & ") order by fid"
                        rs1 = conn.Execute(sql)
                        Dim icount As Integer = 0
                        sql1 = "ALTER TABLE " & tablename & vbCrLf & " add "
                        sql = ""
                        While Not rs1.EOF
                            sql = sql & " " & rs1("fname").Value & " " & rs1("fdatatype").Value & " "
                            If CType(rs1("fisidentity").Value, Boolean) = True Then
                                ' Here and in CREATE TABLE below, auto-increment columns are also
                                ' declared KEY, since MySQL accepts AUTO_INCREMENT only on an
                                ' indexed column.
                                sql = sql & " NOT NULL KEY  AUTO_INCREMENT "
                            Else
                                If rs1("fdatatype").Value.ToString.ToLower.IndexOf("char") >= 0 Then
                                    If rs1("flength").Value.ToString = "-1" Then
                                        sql = sql & "(max) "
                                    Else
                                        sql = sql & "(" & rs1("flength").Value.ToString & ") "
                                    End If
                                Else
                                    If rs1("fdatatype").Value.ToString.ToLower.IndexOf("decimal") >= 0 Or rs1("fdatatype").Value.ToString.ToLower.IndexOf("numeric") >= 0 Then
                                        sql = sql & "(" & rs1("flength").Value.ToString & "," & rs1("fscale").Value.ToString & ") "
                                    End If

                                End If
                            End If
                            sql = sql & " ,"
                            icount = icount + 1
                            rs1.MoveNext()
                        End While
                        ' The ALTER is sent only when at least one field was collected, which
                        ' avoids an add clause with no columns.
                        If icount > 0 Then
                            sql = sql1 & sql
                            sql = sql.Trim(",")
                            Me.errcode = sqlexec.executeSQLbyTranmysql(sql, conndest, sourcetype)
                            If Me.errcode <> "" Then
                                Return Me.errcode
                            End If
                        End If
                        'end 添加字段
                        sql = "select fname from t_fields where ftableid=" & tableid
                        ' Rebuilds the list from all registered field names, then asks the target
                        ' for columns outside it. Each such column is dropped with its own
                        ' statement, so target columns that are not registered lose their data.
                        rs1 = conn.Execute(sql)
                        ignores = ""
                        While Not rs1.EOF
                            ignores = ignores & "'" & rs1("fname").Value & "',"
                            rs1.MoveNext()
                        End While
                        ignores = ignores.Trim(",")
                        sql = "select column_name as fname from information_schema.columns where table_name='" & tablename & "' and table_schema='" & databasename & "'"
                        sql = sql & " and column_name not in (" & ignores & ")"
                        Dim dt1 As DataTable = pub.GetTable(conndest, sql, sourcetype)
                        sql1 = "ALTER TABLE " & tablename & vbCrLf & " drop column "
                        For i As Integer = 0 To dt1.Rows.Count - 1
                            sql = sql1 & " " & dt1.Rows(i).Item(0).ToString & "  "
                            Me.errcode = sqlexec.executeSQLbyTranmysql(sql, conndest, sourcetype)
                            If Me.errcode <> "" Then
                                Return Me.errcode
                            End If
                        Next
                    Else
                        IsCreateTable = True
                        ' A missing table is created with all registered fields in fid order. The
                        ' comma is written only when another field follows, so two fields give
                        ' "CREATE TABLE t ( a int  , b varchar (20) ) " with line breaks between
                        ' the parts.
                        sql = "CREATE TABLE " & tablename & " ( " & vbCrLf
                        Dim sqlfields As String = vbTab & "select lower(fname)  as fname,fdatatype,flength,fscale,fisidentity,fseedvalue,fincrevalue from t_fields where ftableid=" & tableid & " order by fid"
                        rs1 = conn.Execute(sqlfields)
                        Dim i As Integer = 0
                        While Not rs1.EOF
                            sql = sql & " " & rs1("fname").Value & " " & rs1("fdatatype").Value & " "
                            If CType(rs1("fisidentity").Value, Boolean) = True Then
                                sql = sql & " NOT NULL KEY  AUTO_INCREMENT "
                            Else
                                If rs1("fdatatype").Value.ToString.ToLower.IndexOf("char") >= 0 Then
                                    If rs1("flength").Value.ToString = "-1" Then
                                        sql = sql & "(max) "
                                    Else
                                        sql = sql & "(" & rs1("flength").Value.ToString & ") "
                                    End If
                                Else
                                    If rs1("fdatatype").Value.ToString.ToLower.IndexOf("decimal") >= 0 Or rs1("fdatatype").Value.ToString.ToLower.IndexOf("numeric") >= 0 Then
                                        sql = sql & "(" & rs1("flength").Value.ToString & "," & rs1("fscale").Value.ToString & ") "
                                    End If

                                End If
                            End If

                            rs1.MoveNext()
                            If rs1.EOF = True Then
                                sql = sql & vbCrLf
                            Else
                                sql = sql & " ," & vbCrLf
                            End If
                            i = i + 1
                        End While
                        ' A registered table without fields shows a notice and returns "" at once,
                        ' so registrations after it in this run are not processed.
                        If i = 0 Then
                            pub.TipMsg("表[" & tablename & "]没有任何列数据需要生成！", pub.Tips.提示)
                            Return ""
                        End If
                        sql = sql & " ) "
                        Me.errcode = sqlexec.executeSQLbyTranmysql(sql, conndest, sourcetype)
                        If Me.errcode <> "" Then
                            Return Me.errcode
                        End If
                    End If
                Else
                    ' A view is sent as "drop view if exists" plus the decoded stored script in
                    ' one call, separated by a go line. The stored script carries its own create
                    ' header from createmetamysql.
                    sql = "drop view if exists " & rs("fname").Value
                    sql = sql + vbCrLf + "go" + vbCrLf
                    sql = sql & pub.sqldecode(rs("fscript").Value)
                    Me.errcode = sqlexec.executeSQLbyTranmysql(sql, conndest, sourcetype)
                    If Me.errcode <> "" Then
                        Return Me.errcode
                    End If
                End If
                j = j + 1
                rs.MoveNext()
            End While
            If j = 0 Then
                pub.TipMsg("没有找到表[" & tablename & "]的元数据！", pub.Tips.错误)
                Return ""
            End If
            pub.TipMsg("成功生成表！", pub.Tips.提示)
            Return ""
        Catch ex As Exception
            Me.errcode = "createtable发生错误：" & ex.ToString
            Return Me.errcode
        End Try
    End Function

    ''' <summary>
    ''' Oracle counterpart of createtablemysql, with the same table-before-view order and the same
    ''' modify, add, drop and create steps. Names keep their registered case in the generated SQL
    ''' and are upper-cased only for dictionary lookups. Identity fields become plain NOT NULL, and
    ''' the size suffix applies to types containing char and to number or numeric types.
    ''' </summary>
    Function createtableoracle(ByVal conndw As String, ByVal conndest As String, ByVal connid As Integer, Optional ByVal tablename As String = "") As String
        Dim sql As String = ""
        Dim sql1 As String = ""
        Dim conn As New ADODB.Connection
        Dim rs As ADODB.Recordset
        Dim rs1 As ADODB.Recordset
        Dim IsCreateTable As Boolean
        Try
            conn.Open(conndw)
            Dim sourcetype As Integer
            sql = "select ftype from t_connstr where fid=" & connid
            sourcetype = sqlexec.getsqlvalue(sql, conndw, "integer")
            If tablename = "" Then
                sql = "select fid,fname as fname,fclass,isnull(fscript,'') as fscript from t_tables where fconnid=" & connid & " order by fclass,fname "
            Else
                sql = "select fid,fname as fname,fclass,isnull(fscript,'') as fscript from t_tables  where fname='" & tablename & "' and fconnid=" & connid & " order by fclass,fname "
            End If
            rs = conn.Execute(sql)
            If rs.EOF Then
                Return "没有需要生成的表！"
            End If
            Dim j As Integer = 0
            While Not rs.EOF
                If rs("fclass").Value = 1 Then
                    Dim tableid As Integer = rs("fid").Value
                    tablename = rs("fname").Value
                    ' The dictionary is queried with the upper-cased name because user_tables
                    ' holds unquoted names in upper case.
                    sql = "select * from user_tables where table_name = '" & tablename.ToUpper & "'"
                    If sqlexec.hasrecord(sql, conndest, sourcetype) = 1 Then
                        IsCreateTable = False
                        sql = "select column_name as fname from user_tab_columns where table_name='" & tablename.ToUpper & "'"
                        Dim dt As DataTable = pub.GetTable(conndest, sql, sourcetype)
                        Dim ignores As String = ""
                        For i As Integer = 0 To dt.Rows.Count - 1
                            ignores = ignores & "'" & dt.Rows(i).Item(0).ToString & "',"
                        Next
                        ignores = ignores.Trim(",")
                        sql = vbTab & "select fname as fname,fdatatype,flength,fscale,fisidentity,fseedvalue,fincrevalue from t_fields where ftableid=" & tableid
                        sql = sql & " and fname in (" & ignores & ") order by fid"
                        rs1 = conn.Execute(sql)
                        ' Oracle's ALTER TABLE ... modify takes the column definition directly,
                        ' unlike MySQL's modify column.
                        sql1 = "ALTER TABLE " & tablename & vbCrLf & " modify  "
                        While Not rs1.EOF
                            sql = sql1 & " " & rs1("fname").Value & " " & rs1("fdatatype").Value & " "
                            If CType(rs1("fisidentity").Value, Boolean) = True Then
                                sql = sql & " NOT NULL  "
                            Else
                                If rs1("fdatatype").Value.ToString.ToLower.IndexOf("char") >= 0 Then
                                    If rs1("flength").Value.ToString = "-1" Then
                                        sql = sql & "(max) "
                                    Else
                                        sql = sql & "(" & rs1("flength").Value.ToString & ") "
                                    End If
                                Else
                                    ' NUMBER fields get (precision,scale) from the stored length
                                    ' and scale, so 10 and 2 give "NUMBER (10,2) ".
                                    If rs1("fdatatype").Value.ToString.ToLower.IndexOf("number") >= 0 Or rs1("fdatatype").Value.ToString.ToLower.IndexOf("numeric") >= 0 Then
                                        sql = sql & "(" & rs1("flength").Value.ToString & "," & rs1("fscale").Value.ToString & ") "
                                    End If

                                End If
                            End If
                            Me.errcode = sqlexec.executeSQLbyTranmysql(sql, conndest, sourcetype)
                            If Me.errcode <> "" Then
                                Return Me.errcode
                            End If
                            rs1.MoveNext()
                        End While
                        sql = vbTab & "select fname as fname,fdatatype,flength,fscale,fisidentity,fseedvalue,fincrevalue from t_fields where ftableid=" & tableid
                        sql = sql & " and fname not in (" & ignores & ") order by fid"
                        rs1 = conn.Execute(sql)
                        Dim icount As Integer = 0
                        sql1 = "ALTER TABLE " & tablename & vbCrLf & " add "
                        sql = ""
                        While Not rs1.EOF
                            sql = sql & " " & rs1("fname").Value & " " & rs1("fdatatype").Value & " "
                            If CType(rs1("fisidentity").Value, Boolean) = True Then
                                sql = sql & " NOT NULL "
                            Else
                                If rs1("fdatatype").Value.ToString.ToLower.IndexOf("char") >= 0 Then
                                    If rs1("flength").Value.ToString = "-1" Then
                                        sql = sql & "(max) "
                                    Else
                                        sql = sql & "(" & rs1("flength").Value.ToString & ") "
                                    End If
                                Else
                                    If rs1("fdatatype").Value.ToString.ToLower.IndexOf("number") >= 0 Or rs1("fdatatype").Value.ToString.ToLower.IndexOf("numeric") >= 0 Then
                                        sql = sql & "(" & rs1("flength").Value.ToString & "," & rs1("fscale").Value.ToString & ") "
                                    End If

                                End If
                            End If
                            sql = sql & " ,"
                            icount = icount + 1
                            rs1.MoveNext()
                        End While
                        If icount > 0 Then
                            sql = sql1 & sql
                            sql = sql.Trim(",")
                            Me.errcode = sqlexec.executeSQLbyTranmysql(sql, conndest, sourcetype)
                            If Me.errcode <> "" Then
                                Return Me.errcode
                            End If
                        End If
                        'end 添加字段
                        sql = "select fname from t_fields where ftableid=" & tableid
                        rs1 = conn.Execute(sql)
                        ignores = ""
                        While Not rs1.EOF
                            ignores = ignores & "'" & rs1("fname").Value & "',"
                            rs1.MoveNext()
                        End While
                        ignores = ignores.Trim(",")
                        sql = "select column_name as fname from user_tab_columns where table_name='" & tablename.ToUpper & "'"
                        ' Registered names are upper-cased to match the dictionary's column names
                        ' before deciding which target columns to drop.
                        sql = sql & " and column_name not in (" & ignores.ToUpper & ")"
                        Dim dt1 As DataTable = pub.GetTable(conndest, sql, sourcetype)
                        sql1 = "ALTER TABLE " & tablename & vbCrLf & " drop column "
                        For i As Integer = 0 To dt1.Rows.Count - 1
                            sql = sql1 & " " & dt1.Rows(i).Item(0).ToString & "  "
                            Me.errcode = sqlexec.executeSQLbyTranmysql(sql, conndest, sourcetype)
                            If Me.errcode <> "" Then
                                Return Me.errcode
                            End If
                        Next
                    Else
                        IsCreateTable = True
                        sql = "CREATE TABLE " & tablename & " ( " & vbCrLf
                        Dim sqlfields As String = vbTab & "select fname as fname,fdatatype,flength,fscale,fisidentity,fseedvalue,fincrevalue from t_fields where ftableid=" & tableid & " order by fid"
                        rs1 = conn.Execute(sqlfields)
                        Dim i As Integer = 0
                        While Not rs1.EOF
                            sql = sql & " " & rs1("fname").Value & " " & rs1("fdatatype").Value & " "
                            If CType(rs1("fisidentity").Value, Boolean) = True Then
                                sql = sql & " NOT NULL  "
                            Else
                                If rs1("fdatatype").Value.ToString.ToLower.IndexOf("char") >= 0 Then
                                    If rs1("flength").Value.ToString = "-1" Then
                                        sql = sql & "(max) "
                                    Else
                                        sql = sql & "(" & rs1("flength").Value.ToString & ") "
                                    End If
                                Else
                                    If rs1("fdatatype").Value.ToString.ToLower.IndexOf("number") >= 0 Or rs1("fdatatype").Value.ToString.ToLower.IndexOf("numeric") >= 0 Then
                                        sql = sql & "(" & rs1("flength").Value.ToString & "," & rs1("fscale").Value.ToString & ") "
                                    End If

                                End If
                            End If

                            rs1.MoveNext()
                            If rs1.EOF = True Then
                                sql = sql & vbCrLf
                            Else
                                sql = sql & " ," & vbCrLf
                            End If
                            i = i + 1
                        End While
                        If i = 0 Then
                            pub.TipMsg("表[" & tablename & "]没有任何列数据需要生成！", pub.Tips.提示)
                            Return ""
                        End If
                        sql = sql & " ) "
                        Me.errcode = sqlexec.executeSQLbyTranmysql(sql, conndest, sourcetype)
                        If Me.errcode <> "" Then
                            Return Me.errcode
                        End If
                    End If
                Else
                    ' The stored script is run alone, with no drop beforehand, because
                    ' createmetaoracle stored it with a CREATE OR REPLACE header.
                    sql = ""
                    sql = sql & pub.sqldecode(rs("fscript").Value)
                    Me.errcode = sqlexec.executeSQLbyTranmysql(sql, conndest, sourcetype)
                    If Me.errcode <> "" Then
                        Return Me.errcode
                    End If
                End If
                j = j + 1
                rs.MoveNext()
            End While
            If j = 0 Then
                pub.TipMsg("没有找到表[" & tablename & "]的元数据！", pub.Tips.错误)
                Return ""
            End If
            pub.TipMsg("成功生成表！", pub.Tips.提示)
            Return ""
        Catch ex As Exception
            Me.errcode = "createtable发生错误：" & ex.ToString
            Return Me.errcode
        End Try
    End Function

    ''' <summary>
    ''' SQL Server counterpart of createtablemysql, working in the dbo schema of the database behind
    ''' conndest. conn reads registrations from the warehouse and conn1 reads the target's
    ''' syscolumns, so existing column names are carried across connections as a literal list.
    ''' Existing columns are altered one by one, missing columns are added together, unregistered
    ''' columns are dropped, and missing tables are created. Views are dropped and recreated from
    ''' their scripts.
    ''' </summary>
    Function createtable(ByVal conndw As String, ByVal conndest As String, ByVal connid As Integer, Optional ByVal tablename As String = "") As String
        Dim sql As String = ""
        Dim sql1 As String = ""
        Dim conn As New ADODB.Connection
        Dim conn1 As New ADODB.Connection
        Dim rs As ADODB.Recordset
        Dim rs1 As ADODB.Recordset
        Dim IsCreateTable As Boolean
        Try
            conn.Open(conndw)
            conn1.Open(conndest)
            If tablename = "" Then
                sql = "select fid,lower(fname) as fname,fclass,isnull(fscript,'') as fscript from t_tables where fconnid=" & connid & " order by fclass,fname "
            Else
                sql = "select fid,lower(fname) as fname,fclass,isnull(fscript,'') as fscript from t_tables  where fname='" & tablename & "' and fconnid=" & connid & " order by fclass,fname "
            End If
            rs = conn.Execute(sql)
            If rs.EOF Then
                Return "没有需要生成的表！"
            End If
            Dim j As Integer = 0
            While Not rs.EOF
                If rs("fclass").Value = 1 Then
                    Dim tableid As Integer = rs("fid").Value
                    tablename = rs("fname").Value
                    ' Looks for a user table of that name in dbo on the target. hasrecord is given
                    ' 1 for every query in this method.
                    sql = "SELECT * FROM sysobjects WHERE id = OBJECT_ID(N'[dbo].[" & tablename & "]') AND type in (N'U') "
                    If sqlexec.hasrecord(sql, conndest, 1) = 1 Then
                        IsCreateTable = False
                        sql = "select [name] as fname from dbo.syscolumns where id = object_id(N'[dbo].[" & tablename & "]')"
                        rs1 = conn1.Execute(sql)
                        Dim ignores As String = ""
                        While Not rs1.EOF
                            ignores = ignores & "'" & rs1("fname").Value & "',"
                            rs1.MoveNext()
                        End While
                        ignores = ignores.Trim(",")
                        sql = vbTab & "select lower(fname) as fname,fdatatype,flength,fscale,fisidentity,fseedvalue,fincrevalue from t_fields where ftableid=" & tableid
                        sql = sql & " and fname in (" & ignores & ") order by fid"
                        rs1 = conn.Execute(sql)
                        ' Column definitions are bracketed, as in "[price] [decimal] (12,2) ". The
                        ' size suffix follows the same rules as the MySQL variant.
                        sql1 = "ALTER TABLE [dbo].[" & tablename & "]" & vbCrLf & " alter column "
                        While Not rs1.EOF
                            sql = sql1 & " [" & rs1("fname").Value & "] [" & rs1("fdatatype").Value & "] "
                            If rs1("fisidentity").Value Then
                                ' ALTER COLUMN takes no IDENTITY: the column keeps the one it has.
                                sql = sql & " NOT NULL "
                            Else
                                If rs1("fdatatype").Value.ToString.ToLower.IndexOf("char") >= 0 Then
                                    If rs1("flength").Value.ToString = "-1" Then
                                        sql = sql & "(max) "
                                    Else
                                        sql = sql & "(" & rs1("flength").Value.ToString & ") "
                                    End If
                                Else
                                    If rs1("fdatatype").Value.ToString.ToLower.IndexOf("decimal") >= 0 Or rs1("fdatatype").Value.ToString.ToLower.IndexOf("numeric") >= 0 Then
                                        sql = sql & "(" & rs1("flength").Value.ToString & "," & rs1("fscale").Value.ToString & ") "
                                    End If

                                End If
                            End If
                            Me.errcode = sqlexec.executeSQLbyTran1(sql, conndest)
                            If Me.errcode <> "" Then
                                Return Me.errcode
                            End If
                            rs1.MoveNext()
                        End While
                        sql = vbTab & "select lower(fname) as fname,fdatatype,flength,fscale,fisidentity,fseedvalue,fincrevalue from t_fields where ftableid=" & tableid
                        sql = sql & " and fname not in (" & ignores & ") order by fid"
                        rs1 = conn.Execute(sql)
                        Dim icount As Integer = 0
                        sql1 = "ALTER TABLE [dbo].[" & tablename & "]" & vbCrLf & " add "
                        sql = ""
                        While Not rs1.EOF
                            sql = sql & " [" & rs1("fname").Value & "] [" & rs1("fdatatype").Value & "] "
                            If rs1("fisidentity").Value Then
                                ' New identity columns get IDENTITY(seed,increment) from the
                                ' registration and no size suffix, so seed 1 and increment 1
                                ' produce "IDENTITY(1,1) NOT NULL".
                                sql = sql & " IDENTITY(" & rs1("fseedvalue").Value.ToString & "," & rs1("fincrevalue").Value.ToString & ") NOT NULL "
                            Else
                                If rs1("fdatatype").Value.ToString.ToLower.IndexOf("char") >= 0 Then
                                    If rs1("flength").Value.ToString = "-1" Then
                                        sql = sql & "(max) "
                                    Else
                                        sql = sql & "(" & rs1("flength").Value.ToString & ") "
                                    End If
                                Else
                                    If rs1("fdatatype").Value.ToString.ToLower.IndexOf("decimal") >= 0 Or rs1("fdatatype").Value.ToString.ToLower.IndexOf("numeric") >= 0 Then
                                        sql = sql & "(" & rs1("flength").Value.ToString & "," & rs1("fscale").Value.ToString & ") "
                                    End If

                                End If
                            End If
                            sql = sql & " ,"
                            icount = icount + 1
                            rs1.MoveNext()
                        End While
                        If icount > 0 Then
                            sql = sql1 & sql
                            sql = sql.Trim(",")
                            Me.errcode = sqlexec.executeSQLbyTran1(sql, conndest)
                            If Me.errcode <> "" Then
                                Return Me.errcode
                            End If
                        End If
                        'end 添加字段
                        sql = "select fname from t_fields where ftableid=" & tableid
                        rs1 = conn.Execute(sql)
                        ignores = ""
                        While Not rs1.EOF
                            ignores = ignores & "'" & rs1("fname").Value & "',"
                            rs1.MoveNext()
                        End While
                        ignores = ignores.Trim(",")
                        sql = "select [name] as fname from dbo.syscolumns where id = object_id(N'[dbo].[" & tablename & "]') "
                        sql = sql & " and [name] not in (" & ignores & ")"
                        rs1 = conn1.Execute(sql)
                        sql1 = "ALTER TABLE [dbo].[" & tablename & "]" & vbCrLf & " drop column "
                        While Not rs1.EOF
                            ' Each target column missing from t_fields is dropped with its own
                            ' statement, in the order syscolumns returns them.
                            sql = sql1 & " [" & rs1("fname").Value & "]  "
                            Me.errcode = sqlexec.executeSQLbyTran1(sql, conndest)
                            If Me.errcode <> "" Then
                                Return Me.errcode
                            End If
                            rs1.MoveNext()
                        End While
                    Else
                        IsCreateTable = True
                        ' Every column definition, including the last, is followed by " ," and a
                        ' line break before the closing ") ON [PRIMARY]" is added. The MySQL and
                        ' Oracle variants write the comma only between fields.
                        sql = "CREATE TABLE [dbo].[" & tablename & "] ( " & vbCrLf
                        Dim sqlfields As String = vbTab & "select lower(fname)  as fname,fdatatype,flength,fscale,fisidentity,fseedvalue,fincrevalue from t_fields where ftableid=" & tableid & " order by fid"
                        rs1 = conn.Execute(sqlfields)
                        Dim i As Integer = 0
                        While Not rs1.EOF
                            sql = sql & " [" & rs1("fname").Value & "] [" & rs1("fdatatype").Value & "] "
                            If rs1("fisidentity").Value Then
                                sql = sql & " IDENTITY(" & rs1("fseedvalue").Value.ToString & "," & rs1("fincrevalue").Value.ToString & ") NOT NULL "
                            Else
                                If rs1("fdatatype").Value.ToString.ToLower.IndexOf("char") >= 0 Then
                                    If rs1("flength").Value.ToString = "-1" Then
                                        sql = sql & "(max) "
                                    Else
                                        sql = sql & "(" & rs1("flength").Value.ToString & ") "
                                    End If
                                Else
                                    If rs1("fdatatype").Value.ToString.ToLower.IndexOf("decimal") >= 0 Or rs1("fdatatype").Value.ToString.ToLower.IndexOf("numeric") >= 0 Then
                                        sql = sql & "(" & rs1("flength").Value.ToString & "," & rs1("fscale").Value.ToString & ") "
                                    End If

                                End If
                            End If

                            sql = sql & " ," & vbCrLf
                            i = i + 1
                            rs1.MoveNext()
                        End While
                        If i = 0 Then
                            pub.TipMsg("表[" & tablename & "]没有任何列数据需要生成！", pub.Tips.提示)
                            Return ""
                        End If
                        sql = sql & " ) ON [PRIMARY]"
                        Me.errcode = sqlexec.executeSQLbyTran1(sql, conndest)
                        If Me.errcode <> "" Then
                            Return Me.errcode
                        End If
                    End If
                Else
                    ' The existing object is dropped only if OBJECTPROPERTY confirms it is a view.
                    ' The decoded script is then appended after a go line and sent in the same
                    ' call.
                    sql = "IF  EXISTS (SELECT * FROM dbo.sysobjects WHERE id = OBJECT_ID(N'[dbo].[" & rs("fname").Value & "]') AND OBJECTPROPERTY(id, N'IsView') = 1)"
                    sql = sql & " DROP VIEW [dbo].[" & rs("fname").Value & "] "
                    sql = sql + vbCrLf + "go" + vbCrLf
                    sql = sql & pub.sqldecode(rs("fscript").Value)
                    Me.errcode = sqlexec.executeSQLbyTran1(sql, conndest)
                    If Me.errcode <> "" Then
                        Return Me.errcode
                    End If
                End If
                j = j + 1
                rs.MoveNext()
            End While
            If j = 0 Then
                pub.TipMsg("没有找到表[" & tablename & "]的元数据！", pub.Tips.错误)
                Return ""
            End If
            pub.TipMsg("成功生成表！", pub.Tips.提示)
            Return ""
        Catch ex As Exception
            Me.errcode = "createtable发生错误：" & ex.ToString
            Return Me.errcode
        End Try
    End Function

    ''' <summary>
    ''' Brings one table in the warehouse database itself in line with its t_fields registration, or
    ''' creates it. The registration is found by name alone, with no connection filter, and both the
    ''' catalogue and the table are reached through conndw. No return value is ever assigned, so the
    ''' caller receives Nothing on success and after errors shown through pub.TipMsg. Only a failed
    ''' ALTER COLUMN returns text.
    ''' </summary>
    Function createtablebyname(ByVal conndw As String, ByVal tablename As String) As String
        Dim sql As String = ""
        Dim sql1 As String = ""
        Dim conn As New ADODB.Connection
        Dim rs As ADODB.Recordset
        Dim IsCreateTable As Boolean
        Dim tableid As Integer
        Try
            conn.Open(conndw)
            sql = "select fid from t_tables where fname='" & tablename.Replace("'", "''") & "'"
            ' getsqlvalue with "integer" gives the table id, and every t_fields query below
            ' filters by it.
            tableid = sqlexec.getsqlvalue(sql, conndw, "integer")
            sql = "SELECT * FROM sys.objects WHERE object_id = OBJECT_ID(N'[dbo].[" & tablename & "]') AND type in (N'U')"
            If sqlexec.hasrecord(sql, conndw, 1) = 1 Then
                IsCreateTable = False
                sql = vbTab & "select fname,fdatatype,flength,fscale,fisidentity,fseedvalue,fincrevalue from t_fields where ftableid=" & tableid
                ' Catalogue and table share one database, so the existing column names come from a
                ' syscolumns subquery rather than a list copied across connections as in
                ' createtable.
                sql = sql & " and fname in (select [name] from dbo.syscolumns where id = object_id(N'[dbo].[" & tablename & "]'))"
                rs = conn.Execute(sql)
                sql1 = "ALTER TABLE [dbo].[" & tablename & "]" & vbCrLf & " alter column "
                While Not rs.EOF
                    sql = sql1 & " [" & rs("fname").Value & "] [" & rs("fdatatype").Value & "] "
                    If rs("fisidentity").Value = 1 Then
                        ' ALTER COLUMN takes no IDENTITY: the column keeps the one it has.
                        sql = sql & " NOT NULL "
                    Else
                        ' Types containing char always get (length) here, with no mapping of -1 to
                        ' (max).
                        If rs("fdatatype").Value.ToString.ToLower.IndexOf("char") >= 0 Then
                            sql = sql & "(" & rs("flength").Value.ToString & ") "
                        Else
                            If rs("fdatatype").Value.ToString.ToLower.IndexOf("decimal") >= 0 Or rs("fdatatype").Value.ToString.ToLower.IndexOf("numeric") >= 0 Then
                                sql = sql & "(" & rs("flength").Value.ToString & "," & rs("fscale").Value.ToString & ") "
                            End If

                        End If
                    End If
                    Me.errcode = sqlexec.executeSQLbyTran1(sql, conndw)
                    If Me.errcode <> "" Then
                        Return Me.errcode
                    End If
                    rs.MoveNext()
                End While
                sql = vbTab & "select fname,fdatatype,flength,fscale,fisidentity,fseedvalue,fincrevalue from t_fields where ftableid=" & tableid
                sql = sql & " and fname not in (select [name] from dbo.syscolumns where id = object_id(N'[dbo].[" & tablename & "]'))"
                rs = conn.Execute(sql)
                Dim icount As Integer = 0
                sql1 = "ALTER TABLE [dbo].[" & tablename & "]" & vbCrLf & " add "
                sql = ""
                While Not rs.EOF
                    sql = sql & " [" & rs("fname").Value & "] [" & rs("fdatatype").Value & "] "
                    If rs("fisidentity").Value = 1 Then
                        sql = sql & " IDENTITY(" & rs("fseedvalue").Value.ToString & "," & rs("fincrevalue").Value.ToString & ") NOT NULL "
                    Else
                        If rs("fdatatype").Value.ToString.ToLower.IndexOf("char") >= 0 Then
                            sql = sql & "(" & rs("flength").Value.ToString & ") "
                        Else
                            If rs("fdatatype").Value.ToString.ToLower.IndexOf("decimal") >= 0 Or rs("fdatatype").Value.ToString.ToLower.IndexOf("numeric") >= 0 Then
                                sql = sql & "(" & rs("flength").Value.ToString & "," & rs("fscale").Value.ToString & ") "
                            End If

                        End If
                    End If
                    sql = sql & " ,"
                    icount = icount + 1
                    rs.MoveNext()
                End While
                If icount > 0 Then
                    sql = sql1 & sql
                    sql = sql.Trim(",")
                    ' executeSQLbyTran is used for the add, drop and create statements and its
                    ' result is not inspected, so these steps carry on regardless of their
                    ' outcome.
                    sqlexec.executeSQLbyTran(sql, conndw)
                End If
                'end 添加字段
                sql = "select [name] as fname from dbo.syscolumns where id = object_id(N'[dbo].[" & tablename & "]') "
                sql = sql & " and [name] not in (select fname from t_fields where ftableid=" & tableid & ")"

                ' Columns on the table that have no t_fields row for this id are dropped one at a
                ' time.
                rs = conn.Execute(sql)
                sql1 = "ALTER TABLE [dbo].[" & tablename & "]" & vbCrLf & " drop column "
                While Not rs.EOF
                    sql = sql1 & " [" & rs("fname").Value & "]  "
                    sqlexec.executeSQLbyTran(sql, conndw)
                    rs.MoveNext()
                End While
            Else
                IsCreateTable = True
                sql = "CREATE TABLE [dbo].[" & tablename & "] ( " & vbCrLf
                ' There is no ORDER BY here, so columns are created in whatever order t_fields
                ' returns them.
                Dim sqlfields As String = vbTab & "select fname,fdatatype,flength,fscale,fisidentity,fseedvalue,fincrevalue from t_fields where ftableid=" & tableid
                rs = conn.Execute(sqlfields)
                Dim i As Integer = 0
                While Not rs.EOF
                    sql = sql & " [" & rs("fname").Value & "] [" & rs("fdatatype").Value & "] "
                    If rs("fisidentity").Value = 1 Then
                        sql = sql & " IDENTITY(" & rs("fseedvalue").Value.ToString & "," & rs("fincrevalue").Value.ToString & ") NOT NULL "
                    Else
                        If rs("fdatatype").Value.ToString.ToLower.IndexOf("char") >= 0 Then
                            sql = sql & "(" & rs("flength").Value.ToString & ") "
                        Else
                            If rs("fdatatype").Value.ToString.ToLower.IndexOf("decimal") >= 0 Or rs("fdatatype").Value.ToString.ToLower.IndexOf("numeric") >= 0 Then
                                sql = sql & "(" & rs("flength").Value.ToString & "," & rs("fscale").Value.ToString & ") "
                            End If

                        End If
                    End If

                    sql = sql & " ," & vbCrLf
                    i = i + 1
                    rs.MoveNext()
                End While
                If i = 0 Then
                    pub.TipMsg("表[" & tablename & "]没有任何列数据需要生成！", pub.Tips.提示)
                    ' Exit Function leaves the return value as Nothing, as on every other exit of
                    ' this method except the ALTER COLUMN failure.
                    Exit Function
                End If
                sql = sql & " ) ON [PRIMARY]"
                sqlexec.executeSQLbyTran(sql, conndw)
            End If
        Catch ex As Exception
            pub.TipMsg("createtablebyname发生错误：" & ex.ToString, pub.Tips.提示)
        End Try
    End Function

    ''' <summary>
    ''' Produces, without executing anything, a text script of INSERT statements that reproduce the
    ''' current rows of a registered MySQL table. The column list comes from t_fields in fid order,
    ''' and the rows are read from the source named in t_connstr. Each row becomes one "insert into
    ''' t(cols) values(...);" line. Any exception returns only its message.
    ''' </summary>
    Function createinsertmysql(ByVal conndw As String, ByVal connid As Integer, ByVal tablename As String) As String
        Dim sql As String = ""
        Dim fnames As String
        Dim script As String
        Dim conn As New ADODB.Connection
        Try
            Dim tableid As Integer
            sql = "select fid from t_tables where fname='" & tablename.Replace("'", "''") & "' and fconnid=" & connid
            tableid = sqlexec.getsqlvalue(sql, conndw, "integer")
            sql = "select fconnstr from t_connstr where fid=" & connid
            Dim connstr As String = sqlexec.getsqlvalue(sql, conndw, "string")
            sql = "select * from t_fields where ftableid=" & tableid & " order by fid"
            script = "insert into " & tablename & "( "
            fnames = ""
            conn.Open(conndw)
            Dim rs As ADODB.Recordset = conn.Execute(sql)
            Dim id As String = ""
            While Not rs.EOF
                ' The identity field is left out of the column list so the target generates its
                ' values, and its name becomes the ORDER BY key. If several fields are flagged,
                ' the last in fid order wins.
                If CType(rs("fisidentity").Value, Boolean) = True Then
                    id = rs("fname").Value
                    rs.MoveNext()
                Else
                    fnames = fnames & rs("fname").Value & ","
                    rs.MoveNext()
                End If
            End While
            ' The warehouse connection can be closed here because everything after this point
            ' reads the source through pub.GetTable.
            conn.Close()
            fnames = fnames.Trim(",")
            script = script & fnames & " )"
            script = script & vbCrLf
            script = script & " values("
            ' With an identity field the rows are ordered by it, so the script replays them in key
            ' order. Without one, the source's own order is used.
            If id <> "" Then
                sql = "select " & fnames & " from " & tablename & " order by " & id
            Else
                sql = "select " & fnames & " from " & tablename & ""
            End If
            ' The driver type is fixed at 5 rather than read from t_connstr; 5 is the ftype value
            ' that createmeta also treats as MySQL.
            Dim dt As DataTable = pub.GetTable(connstr, sql, 5)
            Dim s0 As String
            ' Above 100 rows the user is asked to confirm. Any answer other than 1 returns "", an
            ' empty script.
            If dt.Rows.Count > 100 Then
                s0 = "共" & dt.Rows.Count.ToString & "行，可能会很慢，继续吗？"
                Dim result As Integer = pub.TipMsg(s0, pub.Tips.询问1)
                If Not result = 1 Then
                    Return ""
                End If
            End If
            Dim dt1 As String = ""
            For i As Integer = 0 To dt.Rows.Count - 1
                fnames = ""
                For j As Int16 = 0 To dt.Columns.Count - 1
                    ' Every value, numeric or not, is written as a trimmed quoted string with
                    ' apostrophes doubled, and a database null becomes ''. For example, row (3,
                    ' O'Neil) gives values('3','O''Neil'). The Int16 counter limits the loop to
                    ' 32767 columns.
                    fnames = fnames & "'" & dt.Rows(i).Item(j).ToString.Trim.Replace("'", "''") & "',"
                Next
                fnames = fnames.Trim(",")
                fnames = script & fnames & " );"
                dt1 = dt1 & fnames & vbCrLf
            Next
            Return dt1
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Oracle counterpart of createinsertmysql with the same row-to-INSERT layout. Rows are read
    ''' with driver type 1, and the table name is used unchanged in the lookup and in the generated
    ''' statements.
    ''' </summary>
    Function createinsertoracle(ByVal conndw As String, ByVal connid As Integer, ByVal tablename As String) As String
        Dim sql As String = ""
        Dim fnames As String
        Dim script As String
        Dim conn As New ADODB.Connection
        Try
            Dim tableid As Integer
            sql = "select fid from t_tables where fname='" & tablename & "' and fconnid=" & connid
            tableid = sqlexec.getsqlvalue(sql, conndw, "integer")
            sql = "select fconnstr from t_connstr where fid=" & connid
            Dim connstr As String = sqlexec.getsqlvalue(sql, conndw, "string")
            sql = "select * from t_fields where ftableid=" & tableid & " order by fid"
            script = "insert into " & tablename & "( "
            fnames = ""
            conn.Open(conndw)
            Dim rs As ADODB.Recordset = conn.Execute(sql)
            Dim id As String = ""
            While Not rs.EOF
                If CType(rs("fisidentity").Value, Boolean) = True Then
                    id = rs("fname").Value
                    rs.MoveNext()
                Else
                    fnames = fnames & rs("fname").Value & ","
                    rs.MoveNext()
                End If
            End While
            conn.Close()
            fnames = fnames.Trim(",")
            script = script & fnames & " )"
            script = script & vbCrLf
            script = script & " values("
            If id <> "" Then
                sql = "select " & fnames & " from " & tablename & " order by " & id
            Else
                sql = "select " & fnames & " from " & tablename & ""
            End If
            Dim dt As DataTable = pub.GetTable(connstr, sql, 1)
            Dim dt11 As String = ""
            Dim s0 As String
            If dt.Rows.Count > 100 Then
                s0 = "共" & dt.Rows.Count.ToString & "行，可能会很慢，继续吗？"
                Dim result As Integer = pub.TipMsg(s0, pub.Tips.询问1)
                If Not result = 1 Then
                    Return ""
                End If
            End If
            For i As Integer = 0 To dt.Rows.Count - 1
                fnames = ""
                For j As Int16 = 0 To dt.Columns.Count - 1
                    fnames = fnames & "'" & dt.Rows(i).Item(j).ToString.Trim.Replace("'", "''") & "',"
                Next
                fnames = fnames.Trim(",")
                fnames = script & fnames & " );"
                dt11 = dt11 & fnames & vbCrLf
            Next
            Return dt11
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' SQL Server counterpart of createinsertmysql, reading rows with driver type 1. Identifiers
    ''' are bracket-quoted, and each generated statement ends with ")" and no semicolon.
    ''' </summary>
    Public Function createinsertsql(ByVal conndw As String, ByVal connid As Integer, ByVal tablename As String) As String
        Dim sql As String = ""
        Dim fnames As String
        Dim script As String
        Dim conn As New ADODB.Connection
        Try
            Dim tableid As Integer
            ' A closing bracket inside the name is doubled so the quoted identifier stays intact,
            ' turning a]b into [a]]b]. Column names are bracketed without this doubling.
            Dim quotedname As String = "[" & tablename.Replace("]", "]]") & "]"
            sql = "select fid from t_tables where fname='" & tablename.Replace("'", "''") & "' and fconnid=" & connid
            tableid = sqlexec.getsqlvalue(sql, conndw, "integer")
            sql = "select fconnstr from t_connstr where fid=" & connid
            Dim connstr As String = sqlexec.getsqlvalue(sql, conndw, "string")
            sql = "select * from t_fields where ftableid=" & tableid & " order by fid"
            script = "insert into " & quotedname & "( "
            fnames = ""
            conn.Open(conndw)
            Dim rs As ADODB.Recordset = conn.Execute(sql)
            Dim id As String = ""
            While Not rs.EOF
                If CType(rs("fisidentity").Value, Boolean) = True Then
                    id = rs("fname").Value
                    rs.MoveNext()
                Else
                    fnames = fnames & "[" & rs("fname").Value & "],"
                    rs.MoveNext()
                End If
            End While
            conn.Close()
            fnames = fnames.Trim(",")
            script = script & fnames & " )"
            script = script & vbCrLf
            script = script & " values("
            If id <> "" Then
                sql = "select " & fnames & " from " & quotedname & " order by " & id
            Else
                sql = "select " & fnames & " from " & quotedname
            End If
            Dim dt As DataTable = pub.GetTable(connstr, sql, 1)
            Dim dt11 As String = ""
            Dim s0 As String
            If dt.Rows.Count > 100 Then
                s0 = "共" & dt.Rows.Count.ToString & "行，可能会很慢，继续吗？"
                Dim result As Integer = pub.TipMsg(s0, pub.Tips.询问1)
                If Not result = 1 Then
                    Return ""
                End If
            End If
            For i As Integer = 0 To dt.Rows.Count - 1
                fnames = ""
                For j As Int16 = 0 To dt.Columns.Count - 1
                    fnames = fnames & "'" & dt.Rows(i).Item(j).ToString.Trim.Replace("'", "''") & "',"
                Next
                fnames = fnames.Trim(",")
                fnames = script & fnames & " )"
                dt11 = dt11 & fnames & vbCrLf
            Next
            Return dt11
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function
    ''' <summary>
    ''' Returns, without executing, a MySQL DDL script for the registrations of connection connid.
    ''' Each table gets a comment line with its description, drop table if exists and CREATE TABLE.
    ''' Each view gets drop view if exists and its decoded script. Tables come before views because
    ''' of the fclass ordering, and every block ends with ";" and a line break.
    ''' </summary>
    Function createinitmysql(ByVal conndw As String, ByVal connid As Integer, Optional ByVal tablename As String = "") As String
        Dim script As String = ""
        Dim sql1 As String = ""
        Dim conn As New ADODB.Connection
        Dim rs As ADODB.Recordset
        Dim rs1 As ADODB.Recordset
        Dim IsCreateTable As Boolean
        Try
            conn.Open(conndw)
            Dim zscript As String = ""
            Dim sql As String
            If tablename = "" Then
                sql = "select fid,lower(fname) as fname,fclass,isnull(fscript,'') as fscript,fdesc from t_tables where fconnid=" & connid & " order by fclass,fname "
            Else
                sql = "select fid,lower(fname) as fname,fclass,isnull(fscript,'') as fscript,fdesc from t_tables  where fname='" & tablename & "' and fconnid=" & connid & " order by fclass,fname "
            End If
            rs = conn.Execute(sql)
            If rs.EOF Then
                Return "没有需要生成的表！"
            End If
            Dim j As Integer = 0
            While Not rs.EOF
                If rs("fclass").Value = 1 Then
                    Dim tableid As Integer = rs("fid").Value
                    tablename = rs("fname").Value
                    script = "-- 新建表" & rs("fdesc").Value & vbCrLf
                    script = script & "drop table if exists " & tablename & " ;" & vbCrLf
                    script = script & "CREATE TABLE " & tablename & " ( " & vbCrLf

                    sql = vbTab & "select lower(fname)  as fname,fdatatype,flength,fscale,fisidentity,fseedvalue,fincrevalue,fdesc from t_fields where ftableid=" & tableid & " order by fid"
                    rs1 = conn.Execute(sql)
                    Dim i As Integer = 0
                    While Not rs1.EOF
                        ' A column comment line "-- description" is emitted only when the
                        ' description differs from the name ignoring case, so fields whose
                        ' description is still the imported name get none.
                        If CType(rs1("fdesc").Value.ToString.ToLower, String) <> CType(rs1("fname").Value.ToString.ToLower, String) Then
                            script = script & "-- " & rs1("fdesc").Value & vbCrLf
                        End If
                        ' Definitions follow createtablemysql's rules. Auto-increment columns are
                        ' declared NOT NULL KEY AUTO_INCREMENT, and the comma is written only
                        ' between fields.
                        script = script & rs1("fname").Value & " " & rs1("fdatatype").Value & " "
                        If CType(rs1("fisidentity").Value, Boolean) = True Then
                            script = script & " NOT NULL KEY  AUTO_INCREMENT "
                        Else
                            If rs1("fdatatype").Value.ToString.ToLower.IndexOf("char") >= 0 Then
                                If rs1("flength").Value.ToString = "-1" Then
                                    script = script & "(max) "
                                Else
                                    script = script & "(" & rs1("flength").Value.ToString & ") "
                                End If
                            Else
                                If rs1("fdatatype").Value.ToString.ToLower.IndexOf("decimal") >= 0 Or rs1("fdatatype").Value.ToString.ToLower.IndexOf("numeric") >= 0 Then
                                    script = script & "(" & rs1("flength").Value.ToString & "," & rs1("fscale").Value.ToString & ") "
                                End If

                            End If
                        End If

                        rs1.MoveNext()
                        If rs1.EOF = True Then
                            script = script & vbCrLf
                        Else
                            script = script & " ," & vbCrLf
                        End If
                    End While
                    script = script & " ) " & vbCrLf
                Else
                    ' A view block drops any existing view of that name, then appends the stored
                    ' script, which begins with the "create VIEW" header written by
                    ' createmetamysql.
                    script = "-- 新建视图" & rs("fdesc").Value & vbCrLf
                    script = script & "drop view if exists " & rs("fname").Value & " ;" & vbCrLf
                    script = script & pub.sqldecode(rs("fscript").Value)
                End If
                rs.MoveNext()
                ' The block's terminating semicolon is added here, after the closing parenthesis
                ' or the view script, giving "... ) ;" across a line break for a table.
                zscript = zscript & script & ";" & vbCrLf
            End While
            Return zscript
        Catch ex As Exception
            Me.errcode = "createinitmysql发生错误：" & ex.ToString
            Return Me.errcode
        End Try
    End Function

    ''' <summary>
    ''' Oracle counterpart of createinitmysql, producing the same per-registration script with three
    ''' differences. There are no drop statements before tables or views, identity fields are plain
    ''' NOT NULL, and the size suffix goes on number or numeric types. A view's stored CREATE OR
    ''' REPLACE header lets its block run against an existing view.
    ''' </summary>
    Function createinitoracle(ByVal conndw As String, ByVal connid As Integer, Optional ByVal tablename As String = "") As String
        Dim script As String = ""
        Dim sql1 As String = ""
        Dim conn As New ADODB.Connection
        Dim rs As ADODB.Recordset
        Dim rs1 As ADODB.Recordset
        Dim IsCreateTable As Boolean
        Try
            conn.Open(conndw)
            Dim zscript As String = ""
            Dim sql As String
            If tablename = "" Then
                sql = "select fid,lower(fname) as fname,fclass,isnull(fscript,'') as fscript,fdesc from t_tables where fconnid=" & connid & " order by fclass,fname "
            Else
                sql = "select fid,lower(fname) as fname,fclass,isnull(fscript,'') as fscript,fdesc from t_tables  where fname='" & tablename & "' and fconnid=" & connid & " order by fclass,fname "
            End If
            rs = conn.Execute(sql)
            If rs.EOF Then
                Return "没有需要生成的表！"
            End If
            Dim j As Integer = 0
            While Not rs.EOF
                If rs("fclass").Value = 1 Then
                    Dim tableid As Integer = rs("fid").Value
                    tablename = rs("fname").Value
                    script = "--新建表" & rs("fdesc").Value & vbCrLf
                    script = script & "CREATE TABLE " & tablename & " ( " & vbCrLf

                    sql = vbTab & "select fname  as fname,fdatatype,flength,fscale,fisidentity,fseedvalue,fincrevalue,fdesc from t_fields where ftableid=" & tableid & " order by fid"
                    rs1 = conn.Execute(sql)
                    Dim i As Integer = 0
                    While Not rs1.EOF
                        If CType(rs1("fdesc").Value.ToString.ToLower, String) <> CType(rs1("fname").Value.ToString.ToLower, String) Then
                            script = script & "--" & rs1("fdesc").Value & vbCrLf
                        End If
                        script = script & rs1("fname").Value & " " & rs1("fdatatype").Value & " "
                        If CType(rs1("fisidentity").Value, Boolean) = True Then
                            script = script & " NOT NULL  "
                        Else
                            If rs1("fdatatype").Value.ToString.ToLower.IndexOf("char") >= 0 Then
                                If rs1("flength").Value.ToString = "-1" Then
                                    script = script & "(max) "
                                Else
                                    script = script & "(" & rs1("flength").Value.ToString & ") "
                                End If
                            Else
                                If rs1("fdatatype").Value.ToString.ToLower.IndexOf("number") >= 0 Or rs1("fdatatype").Value.ToString.ToLower.IndexOf("numeric") >= 0 Then
                                    script = script & "(" & rs1("flength").Value.ToString & "," & rs1("fscale").Value.ToString & ") "
                                End If

                            End If
                        End If

                        rs1.MoveNext()
                        If rs1.EOF = True Then
                            script = script & vbCrLf
                        Else
                            script = script & " ," & vbCrLf
                        End If
                    End While
                    script = script & " ) " & vbCrLf
                Else
                    script = "--新建视图" & rs("fdesc").Value & vbCrLf
                    script = script & pub.sqldecode(rs("fscript").Value)
                End If
                rs.MoveNext()
                zscript = zscript & script & ";" & vbCrLf
            End While
            Return zscript
        Catch ex As Exception
            Me.errcode = "createinitmysql发生错误：" & ex.ToString
            Return Me.errcode
        End Try
    End Function
    ''' <summary>
    ''' SQL Server counterpart of createinitmysql. Each block starts with GO, drops an existing
    ''' table or view in dbo, and uses another GO so the CREATE runs in its own batch before
    ''' creating the object. Blocks are separated by line breaks rather than semicolons.
    ''' </summary>
    Function createinitsql(ByVal conndw As String, ByVal connid As Integer, Optional ByVal tablename As String = "") As String
        Dim script As String = ""
        Dim sql1 As String = ""
        Dim conn As New ADODB.Connection
        Dim rs As ADODB.Recordset
        Dim rs1 As ADODB.Recordset
        Dim IsCreateTable As Boolean
        Try
            conn.Open(conndw)
            Dim zscript As String = ""
            Dim sql As String
            If tablename = "" Then
                sql = "select fid,lower(fname) as fname,fclass,isnull(fscript,'') as fscript,fdesc from t_tables where fconnid=" & connid & " order by fclass,fname "
            Else
                sql = "select fid,lower(fname) as fname,fclass,isnull(fscript,'') as fscript,fdesc from t_tables  where fname='" & tablename & "' and fconnid=" & connid & " order by fclass,fname "
            End If
            rs = conn.Execute(sql)
            If rs.EOF Then
                Return "没有需要生成的表！"
            End If
            Dim j As Integer = 0
            While Not rs.EOF
                If rs("fclass").Value = 1 Then
                    Dim tableid As Integer = rs("fid").Value
                    tablename = rs("fname").Value
                    script = "--新建表" & rs("fdesc").Value & vbCrLf
                    script = script & "GO" & vbCrLf

                    ' The drop is guarded by a sysobjects lookup, so the script also runs on a
                    ' database where the table does not exist yet.
                    script = script & "if exists (SELECT * FROM sysobjects WHERE id = OBJECT_ID(N'[dbo].[" & tablename & "]') AND type in (N'U') )" & vbCrLf
                    script = script & "drop table [dbo].[" & tablename & "]" & vbCrLf
                    script = script & "GO" & vbCrLf

                    script = script & "CREATE TABLE [dbo].[" & tablename & "] ( " & vbCrLf

                    sql = vbTab & "select lower(fname)  as fname,fdatatype,flength,fscale,fisidentity,fseedvalue,fincrevalue,fdesc from t_fields where ftableid=" & tableid & " order by fid"
                    rs1 = conn.Execute(sql)
                    Dim i As Integer = 0
                    While Not rs1.EOF
                        If CType(rs1("fdesc").Value.ToString.ToLower, String) <> CType(rs1("fname").Value.ToString.ToLower, String) Then
                            script = script & "--" & rs1("fdesc").Value & vbCrLf
                        End If
                        ' Column definitions match createtable's, including
                        ' IDENTITY(seed,increment) for identity fields and the " ," written after
                        ' every column.
                        script = script & " [" & rs1("fname").Value & "] [" & rs1("fdatatype").Value & "] "
                        If rs1("fisidentity").Value Then
                            script = script & " IDENTITY(" & rs1("fseedvalue").Value.ToString & "," & rs1("fincrevalue").Value.ToString & ") NOT NULL "
                        Else
                            If rs1("fdatatype").Value.ToString.ToLower.IndexOf("char") >= 0 Then
                                If rs1("flength").Value.ToString = "-1" Then
                                    script = script & "(max) "
                                Else
                                    script = script & "(" & rs1("flength").Value.ToString & ") "
                                End If
                            Else
                                If rs1("fdatatype").Value.ToString.ToLower.IndexOf("decimal") >= 0 Or rs1("fdatatype").Value.ToString.ToLower.IndexOf("numeric") >= 0 Then
                                    script = script & "(" & rs1("flength").Value.ToString & "," & rs1("fscale").Value.ToString & ") "
                                End If

                            End If
                        End If

                        script = script & " ," & vbCrLf
                        rs1.MoveNext()
                    End While
                    ' ON [PRIMARY] places the table on the PRIMARY filegroup, the same clause
                    ' createtable uses.
                    script = script & " ) ON [PRIMARY]" & vbCrLf
                Else
                    script = "--新建视图" & rs("fdesc").Value & vbCrLf
                    script = script & "GO" & vbCrLf
                    ' The view is dropped only when OBJECTPROPERTY confirms the object is a view.
                    ' The following GO lets the decoded CREATE VIEW script start its own batch.
                    script = script & "IF  EXISTS (SELECT * FROM dbo.sysobjects WHERE id = OBJECT_ID(N'[dbo].[" & rs("fname").Value & "]') AND OBJECTPROPERTY(id, N'IsView') = 1)" & vbCrLf
                    script = script & " DROP VIEW [dbo].[" & rs("fname").Value & "] " & vbCrLf
                    script = script & "GO" & vbCrLf
                    script = script & pub.sqldecode(rs("fscript").Value)
                End If
                rs.MoveNext()
                zscript = zscript & script & vbCrLf
            End While
            Return zscript
        Catch ex As Exception
            Me.errcode = "createinitsql发生错误：" & ex.ToString
            Return Me.errcode
        End Try
    End Function
End Class
