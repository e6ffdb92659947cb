' These methods build Analysis Services metadata from relational metadata tables read through
' ADODB. They add relations to a data source view's schema, add attributes and hierarchies to a
' dimension, and build a cube's measure groups with their measures, dimension references and
' partitions. Methods that take a conndw connection string open and close their own connection,
' while CreateDimAttr and CreateDimHier use an open connection that the caller owns and leave it
' open. Failures are shown through AppHelper.TipMsg and not rethrown, so callers carry on with
' partly built objects; AddCompositeRelation1 is the exception and lets errors rise. Hierarchy
' levels refer to attributes by name, so CreateDimAttr must run for a dimension before
' CreateDimHier.
Imports System.Data.OleDb
Imports ADODB
Imports Microsoft.AnalysisServices
Partial Public Class ComClasstoOlap
    ''' <summary>
    ''' 添加复合关系
    ''' </summary>
    Public Sub AddCompositeRelation(ByVal dsv As Microsoft.AnalysisServices.DataSourceView, ByVal sourcetableid As Integer, ByVal desttableid As Integer, ByVal dsvid As Integer, ByVal conndw As String, ByVal rcount As Integer, ByVal j As Integer)
        ' Each query row gives one column pair of a multi-column relation between the two tables
        ' in view dsvid. rcount must equal the number of rows, because the arrays are sized from
        ' it. More rows run past the array end into the catch, and fewer rows leave Nothing
        ' entries in the arrays.
        Dim conn As New ConnectionClass
        Try
            Dim param As String
            conn.Open(conndw)
            param = "select b.fname as fsourcetable,c.fname as fsourcefield,b1.fname as fdesttable,c1.fname as fdestfield " _
            & " from t_dsvtablerelation a join t_tables b on a.fsourcetableid=b.fid join v_fieldcalc c on a.fsourcefieldid=c.fid and a.fsourcetype=c.ftype " _
            & " join t_tables b1 on a.fdesttableid=b1.fid join v_fieldcalc c1 on a.fdestfieldid=c1.fid and a.fdesttype=c1.ftype" _
            & " where a.fdsvid=" & dsvid _
            & " and a.fsourcetableid=" & sourcetableid _
            & " and a.fdesttableid=" & desttableid
            Dim r As ADODB.Recordset = conn.Execute(param)
            Dim i As Integer
            Dim ftablename, ffieldname As String
            Dim ffieldname_s(), ffieldname_d() As DataColumn
            i = 0
            Dim s_Table As String = Nothing, s_Field As String = Nothing, t_table As String = Nothing
            ' ReDim takes the upper bound, so rcount - 1 gives rcount slots; for example, rcount 2
            ' gives indexes 0 and 1.
            ReDim ffieldname_s(rcount - 1)
            ReDim ffieldname_d(rcount - 1)
            Do While Not r.EOF
                ftablename = r.Fields("fsourcetable").Value
                ffieldname = r.Fields("fsourcefield").Value
                ' Columns are found in the view's schema DataSet by the names the query returns,
                ' so those tables and columns must already be in the schema.
                ffieldname_s(i) = dsv.Schema.Tables(ftablename).Columns(ffieldname)
                ftablename = r.Fields("fdesttable").Value
                ffieldname = r.Fields("fdestfield").Value
                ffieldname_d(i) = dsv.Schema.Tables(ftablename).Columns(ffieldname)
                ' Only the first row supplies the relation name; t_table receives the destination
                ' field name, not a table name.
                If i = 0 Then
                    s_Table = r.Fields("fsourcetable").Value
                    s_Field = r.Fields("fsourcefield").Value
                    t_table = r.Fields("fdestfield").Value
                End If
                r.MoveNext()
                i = i + 1
            Loop
            ' The destination columns are passed as the parent side and the source columns as the
            ' child side, and True also creates the matching constraints. With s_Table "Orders",
            ' s_Field "CustID", first destination field "ID" and j = 3, the name is
            ' "FK_Orders_CustID_ID3"; j keeps names distinct when the same first pair recurs.
            dsv.Schema.Relations.Add("FK_" & s_Table & "_" & s_Field & "_" & t_table & j.ToString, ffieldname_d, ffieldname_s, True)
        Catch exp As Exception
            ' The error is shown and swallowed, so the caller continues without this relation.
            AppHelper.TipMsg(exp.ToString, AppHelper.Tips.提示)
        Finally
            ' The connection belongs to this method and is closed on both paths; the state check
            ' skips a connection that never opened.
            If conn.State <> ObjectStateEnum.adStateClosed Then conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' 添加复合关系
    ''' </summary>
    Public Sub AddCompositeRelation1(ByVal dsv As Microsoft.AnalysisServices.DataSourceView, ByVal fkTableName As String, ByVal pkTableName As String, ByVal columnName1 As String, ByVal columnName2 As String)
        ' Both tables must use the same two column names. The pkTableName columns form the parent
        ' side and the fkTableName columns the child side. For example, "Sales" with "Year" and
        ' "Month" is named "FK_Sales_Year_Month". There is no error handling here, so a missing
        ' table or column raises to the caller.
        Dim fkColumns(1) As DataColumn
        fkColumns(0) = dsv.Schema.Tables(fkTableName).Columns(columnName1)
        fkColumns(1) = dsv.Schema.Tables(fkTableName).Columns(columnName2)
        Dim pkColumns(1) As DataColumn
        pkColumns(0) = dsv.Schema.Tables(pkTableName).Columns(columnName1)
        pkColumns(1) = dsv.Schema.Tables(pkTableName).Columns(columnName2)
        dsv.Schema.Relations.Add("FK_" & fkTableName & "_" & columnName1 & "_" & columnName2, pkColumns, fkColumns, True)
    End Sub
    ''' <summary>
    ''' Adds one attribute per t_dimattr row of the dimension, then runs further queries for key,
    ''' name and rollup columns. If an error occurs, the remaining rows are skipped, but attributes
    ''' already added stay on dim1.
    ''' </summary>
    Public Sub CreateDimAttr(ByVal dim1 As Microsoft.AnalysisServices.Dimension, ByVal conn As ADODB.Connection, ByVal dimid As Integer, ByVal dimname As String, ByVal db As Database, ByVal ismultilanguage As Integer)
        Try
            Dim param As String
            param = "select a.fid as fdimattrid,a.fname,a.fname_e,a.fhiervisible,a.fnonleafvisible,a.forderby,a.forderbyattr,a.fusage,c.fname as fnameid,d.fname as ftablename,a.ftypeid from t_dimattr a join v_fieldcalc c on a.fnamefieldid=c.fid and a.fsourcetype=c.ftype join t_tables d on a.ftableid=d.fid where fdimid=" & dimid
            Dim r As ADODB.Recordset = conn.Execute(param)
            Dim r1 As ADODB.Recordset

            Dim ftablename As String
            Dim fdimattr As DimensionAttribute
            Dim trans As Translation
            Do While Not r.EOF
                ftablename = r.Fields("ftablename").Value
                fdimattr = dim1.Attributes.Add(r.Fields("fname").Value)
                ' A usage value other than parent, regular or key leaves the attribute's default
                ' usage.
                Select Case r.Fields("fusage").Value.ToString.ToLower
                    Case "parent"
                        fdimattr.Usage = AttributeUsage.Parent
                    Case "regular"
                        fdimattr.Usage = AttributeUsage.Regular
                    Case "key"
                        fdimattr.Usage = AttributeUsage.Key
                End Select

                ' The integer type id is assigned to the attribute type enumeration by its numeric
                ' value.
                fdimattr.Type = CInt(r.Fields("ftypeid").Value)
                Select Case r.Fields("forderby").Value.ToString.ToLower
                    Case "name"
                        fdimattr.OrderBy = OrderBy.Name
                    Case "key"
                        fdimattr.OrderBy = OrderBy.Key
                    ' Any order value other than name or key orders by another attribute, whose ID
                    ' is read from forderbyattr.
                    Case Else
                        fdimattr.OrderBy = OrderBy.AttributeKey
                        fdimattr.OrderByAttributeID = r.Fields("forderbyattr").Value
                End Select
                If r.Fields("fhiervisible").Value Then
                    fdimattr.AttributeHierarchyVisible = True
                Else
                    fdimattr.AttributeHierarchyVisible = False
                End If

                param = "select a.fid ,b.fname from t_dimattrkey a join v_fieldcalc b on a.ffieldid=b.fid and a.fsourcetype=b.ftype where a.fdimattrid=" & r.Fields("fdimattrid").Value
                r1 = conn.Execute(param)
                Do While Not r1.EOF
                    ' One key column is added per t_dimattrkey row, so several rows form a
                    ' composite key, all taken from the attribute's own table.
                    fdimattr.KeyColumns.Add(CreateDataItem(dim1.DataSourceView, ftablename, r1.Fields("fname").Value.ToString))
                    r1.MoveNext()
                Loop
                fdimattr.NameColumn = CreateDataItem(dim1.DataSourceView, ftablename, r.Fields("fnameid").Value.ToString)
                fdimattr.NameColumn.DataType = OleDbType.WChar
                If r.Fields("fusage").Value.ToString.ToLower = "parent" Then
                    ' A parent attribute's level names come from the dimension name plus "级别 *;";
                    ' for example, dimension "Org" gives "Org级别 *;".
                    fdimattr.NamingTemplate = dimname & "级别 *;"
                    ' A true fnonleafvisible keeps the data of non-leaf members visible, with
                    ' captions built from the "(* data)" template; otherwise that data is hidden.
                    If r.Fields("fnonleafvisible").Value Then
                        fdimattr.MembersWithData = MembersWithData.NonLeafDataVisible
                        fdimattr.MembersWithDataCaption = "(* data)"
                    Else
                        fdimattr.MembersWithData = MembersWithData.NonLeafDataHidden
                    End If

                End If
                param = "select a.ftype,a.fid ,b.fname from t_dimattrrollup a join v_fieldcalc b on a.ffieldid=b.fid and a.fsourcetype=b.ftype where a.fdimattrid=" & r.Fields("fdimattrid").Value
                r1 = conn.Execute(param)
                Do While Not r1.EOF
                    ' Rows of ftype 1 set the unary operator column, and all other rows set the
                    ' custom rollup column. If several rows set the same column, the last one read
                    ' wins.
                    If r1.Fields("ftype").Value = 1 Then
                        fdimattr.UnaryOperatorColumn = CreateDataItem(dim1.DataSourceView, ftablename, r1.Fields("fname").Value.ToString)
                    Else
                        fdimattr.CustomRollupColumn = CreateDataItem(dim1.DataSourceView, ftablename, r1.Fields("fname").Value.ToString)
                    End If
                    r1.MoveNext()
                Loop
                ' Translations use locale 1033 (US English) and are filled from fname_e. The
                ' naming template translation appends " level *;" to that name.
                If ismultilanguage = 1 Then
                    'add multilanguage 20140703
                    trans = fdimattr.Translations.Add(1033)
                    trans.Caption = r.Fields("fname_e").Value
                    trans = fdimattr.NamingTemplateTranslations.Add(1033)
                    trans.Caption = r.Fields("fname_e").Value & " level *;"
                    'end add
                End If

                r.MoveNext()
            Loop

        Catch exp As Exception
            AppHelper.TipMsg("CreateDimAttr发生错误：" + exp.ToString, AppHelper.Tips.提示)
        End Try

    End Sub

    ''' <summary>
    ''' 创建多维数据集维度层次
    ''' </summary>
    Public Sub CreateDimHier(ByVal dim1 As Microsoft.AnalysisServices.Dimension, ByVal conn As ADODB.Connection, ByVal dimid As Integer, ByVal ismultilanguage As Integer)
        ' Adds each t_dimhier row of the dimension as a hierarchy, with levels taken in forder
        ' order. A level's SourceAttributeID receives the attribute's name, so it only resolves
        ' while attribute IDs equal their names and the attributes already exist.
        Try
            Dim param As String
            param = "select * from t_dimhier where fdimid=" & dimid
            Dim r As ADODB.Recordset = conn.Execute(param)
            Dim r1 As ADODB.Recordset
            Dim hier As Hierarchy
            Dim trans As Translation
            Dim lev As Level
            Do While Not r.EOF
                hier = dim1.Hierarchies.Add(r.Fields("fname").Value)
                ' The All member is captioned "所有 " plus the hierarchy name, and the English
                ' translation is "All " plus fname_e.
                hier.AllMemberName = "所有 " & r.Fields("fname").Value
                'add multilanguage
                If ismultilanguage = 1 Then
                    trans = hier.Translations.Add(1033)
                    trans.Caption = r.Fields("fname_e").Value
                    trans = hier.AllMemberTranslations.Add(1033)
                    trans.Caption = "All " & r.Fields("fname_e").Value
                End If

                param = "select a.fname,a.fname_e,b.fname as fattrname from t_dimhierlevel a join t_dimattr b on a.fsourceattrid=b.fid where fhierid=" & r.Fields("fid").Value & " order by a.forder"
                r1 = conn.Execute(param)

                Do While Not r1.EOF
                    lev = hier.Levels.Add(r1.Fields("fname").Value)
                    lev.SourceAttributeID = r1.Fields("fattrname").Value
                    If ismultilanguage = 1 Then
                        trans = lev.Translations.Add(1033)
                        trans.Caption = r1.Fields("fname_e").Value
                    End If

                    r1.MoveNext()
                Loop
                r.MoveNext()

            Loop
        Catch exp As Exception
            ' An error skips the remaining hierarchies; hierarchies already added stay on dim1.
            AppHelper.TipMsg("CreateDimHier发生错误：" + exp.ToString, AppHelper.Tips.提示)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds every measure group listed for cubeid on a connection opened here, and takes the
    ''' database from the cube's parent. For each group it adds measures, direct references,
    ''' referenced dimensions and then partitions.
    ''' </summary>
    Public Sub CreateMeasureGroup(ByVal Cube1 As Cube, ByVal cubeid As Integer, ByVal conndw As String, ByVal ismultilanguage As Integer)
        Dim db As Database = Cube1.Parent
        Dim conn As New ADODB.ConnectionClass
        Try
            Dim mgname As String
            Dim meaGroup As MeasureGroup
            conn.Open(conndw)
            Dim sql As String
            sql = "select a.fid,a.fname,a.fname_e,a.ftableid,b.fname as ftablename from t_cubemeasuregroup a join t_tables b on a.ftableid=b.fid  where a.fcubeid=" & cubeid
            Dim r As ADODB.Recordset = conn.Execute(sql)
            Dim ftablename As String
            Dim mgid As Integer
            Do While Not r.EOF
                mgname = r.Fields("fname").Value
                ftablename = r.Fields("ftablename").Value
                mgid = r.Fields("fid").Value
                ' An existing group with the same name is dropped before it is added again, so
                ' rerunning replaces the group rather than failing on a duplicate name.
                meaGroup = Cube1.MeasureGroups.FindByName(mgname)
                If Not meaGroup Is Nothing Then
                    meaGroup.Drop()
                End If
                meaGroup = Cube1.MeasureGroups.Add(mgname)
                meaGroup.StorageMode = StorageMode.Molap
                meaGroup.ProcessingMode = ProcessingMode.LazyAggregations
                meaGroup.Type = MeasureGroupType.Regular
                If ismultilanguage = 1 Then
                    Dim trans As Translation
                    trans = meaGroup.Translations.Add(1033)
                    trans.Caption = r.Fields("fname_e").Value
                End If
                sql = "select a.*,b.fname as ffieldname,c.fname as ftablename from t_cubemeasure a join t_fields b on a.ffieldid=b.fid join t_tables c on a.ftableid=c.fid where a.fcubeid=" & cubeid & " and a.fmgid="
                sql = sql & r.Fields("fid").Value
                Dim rc As ADODB.Recordset = conn.Execute(sql)
                Dim rc_name, rc_nameE As String
                Dim i As Integer
                i = 0
                Do While Not rc.EOF
                    rc_name = rc.Fields("fname").Value
                    rc_nameE = rc.Fields("fname_e").Value
                    CreateMeasure(db, Cube1, meaGroup, rc_name, rc_nameE, rc_name, rc.Fields("ftablename").Value, rc.Fields("ffieldname").Value, rc.Fields("faggfunction").Value, ismultilanguage)
                    ' When several measures are flagged as default, the last one processed wins;
                    ' the bracketed name must match the measure's name.
                    If rc.Fields("fisdefault").Value Then
                        Cube1.DefaultMeasure = "[Measures].[" & rc_name & "]"
                    End If
                    i = i + 1
                    rc.MoveNext()
                Loop
                sql = "select fid from t_datasourceview where fname='" & Cube1.DataSourceView.ToString.Replace("'", "''") & "'"
                Dim dsvid As Integer
                dsvid = sqlexec.getsqlvalue(sql, conndw, "integer")

                sql = ""
                ' Both halves of the UNION select the same ftype 1 rows, and UNION removes
                ' duplicates, so each reference is read once. Each reference is passed with empty
                ' intermediate names and its own reference row id.
                sql = " select a.fid as fmgdimid,a.ftype,b.fname as fdimname,b1.fname as fdimattrname "
                sql = sql & " from t_cubemgreference a join t_dim b on a.fdimid=b.fid join t_dimattr b1 on a.fdimattrid=b1.fid"
                sql = sql & " where a.ftype=1 and a.fmgid = " & mgid
                sql = sql & " union "
                sql = sql & " select a.fid as fmgdimid,a.ftype,b.fname as fdimname,b1.fname as fdimattrname "
                sql = sql & " from t_cubemgreference a join t_dim b on a.fdimid=b.fid "
                sql = sql & " join t_dimattr b1 on a.fdimattrid=b1.fid "
                sql = sql & " where a.ftype=1 and a.fmgid = " & mgid
                rc = conn.Execute(sql)
                Do While Not rc.EOF
                    DefineMeasureGroupDimension(db, Cube1, meaGroup, rc.Fields("fdimname").Value, "", "", rc.Fields("fdimattrname").Value, rc.Fields("ftype").Value, rc.Fields("fmgdimid").Value, conn)
                    rc.MoveNext()
                Loop
                ' ftype 2 references also name an intermediate dimension and attribute. Because
                ' the joins are inner joins, rows with either one missing are skipped. These
                ' references are passed with id 0.
                sql = " select a.ftype,b.fname as fdimname,b1.fname as fdimattrname,c.fname as finterdimname,c1.fname as finterdimattrname "
                sql = sql & " from t_cubemgreference a join t_dim b on a.fdimid=b.fid join t_dimattr b1 on a.fdimattrid=b1.fid"
                sql = sql & " join t_dim c on a.finterdimid=c.fid join t_dimattr c1 on a.finterdimattrid=c1.fid"
                sql = sql & " where a.ftype=2 and a.fmgid = " & mgid
                rc = conn.Execute(sql)
                Do While Not rc.EOF
                    DefineMeasureGroupDimension(db, Cube1, meaGroup, rc.Fields("fdimname").Value, rc.Fields("finterdimname").Value, rc.Fields("finterdimattrname").Value, rc.Fields("fdimattrname").Value, rc.Fields("ftype").Value, 0, conn)
                    rc.MoveNext()
                Loop
                ' Partitions are built only after the measures and dimension references, and use
                ' the group's fact table name.
                CreateMeasureGroupPartitions(db, meaGroup, ftablename)
                r.MoveNext()
            Loop
        Catch exp As Exception
            ' One failing group skips all later groups; groups already built stay on the cube.
            AppHelper.TipMsg("CreateMeasureGroup发生错误：" + exp.ToString, AppHelper.Tips.提示)
        Finally
            If conn.State <> ObjectStateEnum.adStateClosed Then conn.Close()
        End Try
    End Sub


End Class
