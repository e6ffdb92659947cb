' Turns cube definitions held in relational tables into Analysis Services objects. These are
' measures, measure-group dimensions, MOLAP partitions and the cube's MDX calculation script, with
' English captions added as translations for locale 1033. field2measure writes t_cubemeasure rows
' for each aggregate variant of a field. Through createytdmember and createcomparemember it also
' writes calculated-member rows into t_cubecalcmember. mdxscript2calculate later reads the ftype=1
' and ftype=2 rows of t_cubecalcmember back and turns them into CREATE MEMBER and CREATE CELL
' CALCULATION statements. Errors are reported through AppHelper.TipMsg or a returned string rather
' than thrown.
Imports System.Windows.Forms

Partial Public Class ComClasstoOlap

#Region "  mdxscript  "

    ''' <summary>
    ''' Builds one MDX script text for the cube and puts it into the cube's first MdxScript.
    ''' Calculated members (ftype 1) come first, then cell calculations (ftype 2). The objects are
    ''' only changed in memory; nothing here sends them to the server.
    ''' </summary>
    Sub mdxscript2calculate(ByVal cube1 As Microsoft.AnalysisServices.Cube, ByVal conn As ADODB.Connection, ByVal cubeid As Integer, ByVal ismultilanguage As Integer)
        Dim sql As String
        Dim rs As ADODB.Recordset
        Dim mdxsql As String
        Dim cmd As Microsoft.AnalysisServices.Command
        Dim mdxScript As Microsoft.AnalysisServices.MdxScript
        Dim CalculationProperty As Microsoft.AnalysisServices.CalculationProperty
        Dim trans1 As Microsoft.AnalysisServices.Translation
        Try
            '先生成createmember语句
            mdxsql = "select * from t_cubecalcmember where ftype=1 and fcubeid=" & cubeid
            rs = conn.Execute(mdxsql)
            ' The generated script always starts with the CALCULATE statement. Every CREATE
            ' statement is appended after it, so the leaf-cell aggregation stays in place when
            ' members are added.
            sql = "/*" & vbCrLf _
                 & "CALCULATE 命令控制该多维数据集中叶单元的聚合。" & vbCrLf _
                 & "如果删除或修改该CALCULATE 命令，会影响该多维数据集内的数据。" & vbCrLf _
                 & "只有手动指定如何聚合该多维数据集时才编辑该命令。" & vbCrLf _
                 & "*/" & vbCrLf _
                 & "CALCULATE; " & vbCrLf
            ' Each row yields one statement: CREATE MEMBER CURRENTCUBE.[MEASURES].[fname] AS
            ' formula, then optional properties, ending in a semicolon after VISIBLE. Row order is
            ' the order returned by the query.
            While Not rs.EOF
                sql += " CREATE MEMBER CURRENTCUBE.[MEASURES].[" & rs.Fields("fname").Value & "]" & vbCrLf _
                     & "AS "
                ' The stored formula is passed through AppHelper.sqldecode1 with ChrW(3) before
                ' use and trimmed. A comma follows because at least the VISIBLE property always
                ' comes after it.
                sql += AppHelper.sqldecode1(rs.Fields("fformula").Value, ChrW(3)).ToString.Trim & "," & vbCrLf
                '非空
                If rs.Fields("fnonempty").Value.ToString.Trim <> "" Then
                    sql += "NON_EMPTY_BEHAVIOR = { " & rs.Fields("fnonempty").Value.ToString & " }," & vbCrLf
                End If
                ' A blank fnonempty leaves out NON_EMPTY_BEHAVIOR entirely. VISIBLE is always
                ' written and closes the statement, so the property list never ends on a dangling
                ' comma.
                If rs.Fields("fisvisible").Value Then
                    sql += "VISIBLE = 1  ;" & vbCrLf
                Else
                    sql += "VISIBLE = 0  ;" & vbCrLf
                End If
                rs.MoveNext()
            End While
            rs.Close()
            '再生成mdx脚本
            mdxsql = "select * from t_cubecalcmember where ftype=2 and fcubeid=" & cubeid
            rs = conn.Execute(mdxsql)
            While Not rs.EOF
                ' Cell calculations are copied without decoding. The fformula text must already
                ' hold everything after FOR, such as the subcube and its AS clause.
                sql += " CREATE CELL CALCULATION CURRENTCUBE.[" _
                    & rs.Fields("fname").Value & "] FOR "

                sql += rs.Fields("fformula").Value.ToString & ";" & vbCrLf
                rs.MoveNext()
            End While
            rs.Close()
            cmd = New Microsoft.AnalysisServices.Command()
            ' An existing first script is reused rather than a new one being added, so repeated
            ' calls keep a single script on the cube.
            If cube1.MdxScripts.Count > 0 Then
                mdxScript = cube1.MdxScripts(0)
            Else
                mdxScript = cube1.MdxScripts.Add()
            End If
            cmd.Text = sql
            ' All generated statements go in as this one command, so any earlier command in the
            ' script is discarded.
            mdxScript.Commands.Clear() '清除所有，确保添加定制的命令
            mdxScript.Commands.Add(cmd)
            If ismultilanguage = 1 Then
                ' This reads the calculated members (ftype 1) of the cube, and each gets a
                ' [MEASURES] calculation property with the caption from fname_e.
                mdxsql = "select fname,fname_e from t_cubecalcmember where ftype=1 and fcubeid=" & cubeid
                rs = conn.Execute(mdxsql)
                ' Translations attach to the first script in the collection. That is the script
                ' that holds the commands above.
                mdxScript = cube1.MdxScripts(0)
                While Not rs.EOF
                    CalculationProperty = New Microsoft.AnalysisServices.CalculationProperty()
                    CalculationProperty.CalculationReference = "[MEASURES].[" & rs.Fields("fname").Value & "]"
                    CalculationProperty.Translations.Clear() '清除所有，重新添加
                    ' Locale 1033 is US English. Each calculated member gets exactly one
                    ' translation, whose caption is the fname_e value of the same row.
                    trans1 = CalculationProperty.Translations.Add(1033)
                    trans1.Caption = rs.Fields("fname_e").Value
                    mdxScript.CalculationProperties.Add(CalculationProperty)
                    rs.MoveNext()
                End While

            End If

        Catch ex As Exception
            AppHelper.TipMsg("mdxscript2calculate发生错误：" & ex.Message.ToString, AppHelper.Tips.错误)
        Finally
            ' This also closes the recordset left open by the translation loop, which has no Close
            ' of its own.
            If rs IsNot Nothing AndAlso rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
        End Try

        Exit Sub
    End Sub

#End Region

#Region "定义度量值等相关函数--------------------------------"

    ''' <summary>
    ''' Adds one measure to the measure group and binds it to tablename.fieldname through the data
    ''' source view. If the table or column is missing from the view, CreateDataItem returns Nothing
    ''' and the measure is left without a source. Duplicate names or ids raise an error, which is
    ''' only shown as a tip.
    ''' </summary>
    Sub CreateMeasure(ByVal db As Microsoft.AnalysisServices.Database, _
                  ByVal cube1 As Microsoft.AnalysisServices.Cube, _
                  ByVal mg As Microsoft.AnalysisServices.MeasureGroup, _
                  ByVal measurename As String, _
                  ByVal measurename_e As String, _
                  ByVal measureid As String, _
                  ByVal tablename As String, _
                  ByVal fieldname As String, _
                  ByVal aggfunction As String, _
                  ByVal ismultilanguage As Integer)
        Dim m1 As Microsoft.AnalysisServices.Measure
        Dim trans1 As Microsoft.AnalysisServices.Translation
        Try
            ' The measure id is passed explicitly, so the id comes from the caller's metadata
            ' rather than being generated.
            m1 = mg.Measures.Add(measurename, measureid)
            If ismultilanguage = 1 Then
                trans1 = m1.Translations.Add(1033)
                trans1.Caption = measurename_e
            End If
            ' Matching ignores case. An empty or unknown aggregate becomes Sum. Counts use
            ' Integer; every other aggregate inherits the data type of its source column.
            Select Case aggfunction.ToLower
                Case "distinctcount"
                    '唯一计数
                    m1.AggregateFunction = Microsoft.AnalysisServices.AggregationFunction.DistinctCount
                    m1.DataType = Microsoft.AnalysisServices.MeasureDataType.Integer
                Case "max"
                    m1.AggregateFunction = Microsoft.AnalysisServices.AggregationFunction.Max
                    m1.DataType = Microsoft.AnalysisServices.MeasureDataType.Inherited
                Case "firstnonempty"
                    '10第一个非空
                    m1.AggregateFunction = Microsoft.AnalysisServices.AggregationFunction.FirstNonEmpty
                    m1.DataType = Microsoft.AnalysisServices.MeasureDataType.Inherited
                Case "lastnonempty"
                    '11最后一个非空
                    m1.AggregateFunction = Microsoft.AnalysisServices.AggregationFunction.LastNonEmpty
                    m1.DataType = Microsoft.AnalysisServices.MeasureDataType.Inherited
                    '最小
                Case "min"
                    m1.AggregateFunction = Microsoft.AnalysisServices.AggregationFunction.Min
                    m1.DataType = Microsoft.AnalysisServices.MeasureDataType.Inherited
                Case "count"
                    m1.AggregateFunction = Microsoft.AnalysisServices.AggregationFunction.Count
                    m1.DataType = Microsoft.AnalysisServices.MeasureDataType.Integer
                Case Else
                    m1.AggregateFunction = Microsoft.AnalysisServices.AggregationFunction.Sum
                    m1.DataType = Microsoft.AnalysisServices.MeasureDataType.Inherited
            End Select
            ' The column is looked up in the cube's own data source view. That view must already
            ' contain the table as loaded into its schema.
            m1.Source = CreateDataItem(cube1.DataSourceView, tablename, fieldname)

        Catch ex As Exception
            AppHelper.TipMsg("CreateMeasure发生错误：" & ex.ToString, AppHelper.Tips.提示)
        End Try

    End Sub


#End Region





#Region "定义度量值组相关函数   --------------------------------"

    ''' <summary>
    ''' 添加度量值组的维度
    ''' </summary>
    Public Sub DefineMeasureGroupDimension( _
                    ByVal db As Microsoft.AnalysisServices.Database, _
                    ByVal cube1 As Microsoft.AnalysisServices.Cube, _
                    ByVal mg As Microsoft.AnalysisServices.MeasureGroup, _
                    ByVal cubedimname As String, _
                   ByVal facttablename As String, _
                   ByVal factfieldname As String, _
                    ByVal dimattname As String, _
                    ByVal dimusetype As Integer, _
                    ByVal mgdimid As Integer, _
                    ByVal conn As ADODB.Connection)

        ' Attaches a cube dimension to a measure group. With dimusetype 1 it is regular, keyed by
        ' fact-table columns listed in t_cubemgfactkey for mgdimid. With dimusetype 2 it is a
        ' reference dimension through an intermediate cube dimension.
        Dim qsql As String
        Dim rs As ADODB.Recordset
        Dim dim1 As Microsoft.AnalysisServices.CubeDimension
        Dim dim2t As Microsoft.AnalysisServices.CubeDimension       '事实表维度
        Dim qdim As Microsoft.AnalysisServices.ManyToManyMeasureGroupDimension
        Dim refdim As Microsoft.AnalysisServices.ReferenceMeasureGroupDimension
        Dim rdim As Microsoft.AnalysisServices.RegularMeasureGroupDimension
        Dim newattr As Microsoft.AnalysisServices.MeasureGroupAttribute
        Dim olddim As Microsoft.AnalysisServices.MeasureGroupDimension         '已有的维度

        Try
            ' dimusetype values other than 1 and 2 change nothing on the measure group.
            Select Case dimusetype
                Case 1  '常规，允许已经有同名的维度，每次只添加一个属性
                    ' Repeated calls for the same dimension reach this branch with olddim set.
                    ' Each call adds at most one attribute to the existing measure group
                    ' dimension.
                    olddim = mg.Dimensions.Find(cubedimname)
                    dim1 = cube1.Dimensions.GetByName(cubedimname)

                    If olddim Is Nothing Then
                        ' A new regular dimension is tied to the cube dimension by ID, so the cube
                        ' dimension named cubedimname must already exist on the cube.
                        rdim = New Microsoft.AnalysisServices.RegularMeasureGroupDimension(dim1.ID)
                        mg.Dimensions.Add(rdim)
                    Else
                        ' The existing entry is used as a regular dimension. If it is of another
                        ' kind, the conversion fails and the error goes to the tip message in the
                        ' Catch.
                        rdim = olddim
                    End If
                    newattr = rdim.Attributes.Find(dimattname)
                    If newattr Is Nothing Then
                        newattr = rdim.Attributes.Add(dim1.Dimension.Attributes.GetByName(dimattname).ID)
                        ' Only the attribute added together with a new dimension is marked
                        ' Granularity. Attributes added on later calls keep their default type.
                        If olddim Is Nothing Then
                            newattr.Type = Microsoft.AnalysisServices.MeasureGroupAttributeType.Granularity
                        End If
                    End If

                    ' Key columns come from two sources. Rows with fsourcetype 1 name a physical
                    ' field in t_fields; rows with fsourcetype 2 name a calculated column in
                    ' t_dsvtablecalc. The UNION is ordered by fid, so the key column order follows
                    ' insertion order in t_cubemgfactkey.
                    qsql = "select a.fid as fid,b.fname as ffieldname,c.fname as ftablename from t_cubemgfactkey a" _
                        & " join t_fields b on a.ffieldid=b.fid join t_tables c on a.ftableid=c.fid where fsourcetype=1 and fmgdimid=" & mgdimid
                    qsql += " union "
                    qsql += " select a.fid as fid,b.fname as ffieldname,c.fname as ftablename from t_cubemgfactkey a" _
                        & " join t_dsvtablecalc b on a.ffieldid=b.fid join t_tables c on a.ftableid=c.fid where fsourcetype=2 and fmgdimid=" & mgdimid & "  order by fid"
                    rs = conn.Execute(qsql)
                    While Not rs.EOF
                        ' Each key column is bound through the data source view. An unknown table
                        ' or field gives Nothing from CreateDataItem, and that is what gets added
                        ' to KeyColumns.
                        newattr.KeyColumns.Add(CreateDataItem(cube1.DataSourceView, rs.Fields("ftablename").Value, rs.Fields("ffieldname").Value))

                        rs.MoveNext()
                    End While

                Case 2 '引用,引用型是否还支持一个属性一个属性的添加，不确定。 2009-7-30  
                    dim1 = cube1.Dimensions.GetByName(cubedimname)
                    ' facttablename is used as the name of a cube dimension, not of a table. That
                    ' dimension is the intermediate one through which the referenced dimension
                    ' reaches the fact data.
                    dim2t = cube1.Dimensions.GetByName(facttablename)
                    refdim = New Microsoft.AnalysisServices.ReferenceMeasureGroupDimension()
                    refdim.CubeDimensionID = dim1.ID
                    newattr = refdim.Attributes.Add(dim1.Dimension.Attributes.GetByName(dimattname).ID)
                    newattr.Type = Microsoft.AnalysisServices.MeasureGroupAttributeType.Granularity
                    ' The intermediate granularity attribute is looked up by factfieldname in the
                    ' intermediate dimension. It must exist there, or GetByName raises an error
                    ' and nothing is added to the group.
                    refdim.IntermediateCubeDimensionID = dim2t.ID
                    refdim.IntermediateGranularityAttributeID = dim2t.Dimension.Attributes.GetByName(factfieldname).ID
                    refdim.Materialization = 0
                    ' The reference dimension is added only after all its settings are filled in.
                    ' An error on an earlier step leaves the measure group unchanged.
                    mg.Dimensions.Add(refdim)
                Case 3  '多对多

            End Select
        Catch ex As Exception
            AppHelper.TipMsg("DefineMeasureGroupDimension发生错误：" & ex.ToString, AppHelper.Tips.提示)
        Finally
            ' rs is opened only in the regular-dimension branch; in the other branches this check
            ' finds nothing to close.
            If rs IsNot Nothing AndAlso rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
        End Try
        Exit Sub

    End Sub


    ''' <summary>
    ''' Recreates a single MOLAP partition named after the fact table, bound to table dbo.tablename
    ''' of the database's first data source.
    ''' </summary>
    Public Sub CreateMeasureGroupPartitions(ByVal db As Microsoft.AnalysisServices.Database, ByVal mg As Microsoft.AnalysisServices.MeasureGroup, ByVal tablename As String)
        Try
            ' Any partition with the same name is dropped first, so calling this again replaces
            ' the partition instead of failing on a duplicate name.
            Dim p1 As Microsoft.AnalysisServices.Partition = mg.Partitions.FindByName(tablename)
            If p1 IsNot Nothing Then p1.Drop()
            p1 = mg.Partitions.Add(tablename)
            p1.StorageMode = Microsoft.AnalysisServices.StorageMode.Molap
            ' The binding always uses DataSources(0) and the dbo schema. The fact table must
            ' therefore live in the first data source under dbo.
            p1.Source = New Microsoft.AnalysisServices.TableBinding(db.DataSources(0).ID, "dbo", tablename)
        Catch ex As Exception
            AppHelper.TipMsg("CreateMeasureGroupPartitions发生错误：" & ex.ToString, AppHelper.Tips.提示)
        End Try
    End Sub


    '利用数据源视图找到列对象，该对象可以作为所建度量值的Source（不要KeyColumn变量的赋值）
    '同时请注意：CreateMeasure的第四个参数不能为空（根据新列名修改度量值名或者说模型名），否则会占用缺省的度量值原来的名称！！
    Public Function CreateDataItem(ByVal dsv As Microsoft.AnalysisServices.DataSourceView, ByVal tableName As String, ByVal columnName As String) As Microsoft.AnalysisServices.DataItem
        ' Remains Nothing and is returned as such when the table or column cannot be resolved.
        Dim ds As Microsoft.AnalysisServices.DataItem
        Try
            ' Get the underlying schema table from the DataSourceView.
            Dim t1 As System.Data.DataTable = dsv.Schema.Tables(tableName)
            ' A missing table leaves t1 as Nothing, and reading Columns then raises a
            ' null-reference error, which lands in the Catch.
            Dim col As System.Data.DataColumn = t1.Columns(columnName)
            ' Sometimes measures will use a column reference as opposed to a SQL expression.
            ' Create a column binding in this case.
            ds = New Microsoft.AnalysisServices.DataItem(tableName, columnName, _
                Microsoft.AnalysisServices.OleDbTypeConverter.GetRestrictedOleDbType(col.DataType))
        Catch ex As Exception
            ' The check matches the localized text of the runtime's null-reference message. The
            ' user is told by name which table or field is missing; any other error returns
            ' Nothing silently.
            If ex.Message.IndexOf("未将对象引用设置到对象的实例") >= 0 Then
                MsgBox("表[" & tableName & "]或字段[" & columnName & "]不存在，请仔细检查！")
            End If
            ds = Nothing
        End Try
        Return (ds)
    End Function


    ''' <summary>
    ''' 度量值转向导类-----------------------------------------
    ''' </summary>
    ''' <param name="iscount">0不加，1加，2加唯一计数</param>
    Public Function field2measure(ByVal cubeid As Integer, _
                                  ByVal mgid As Integer, _
                                  ByVal tableid As Integer, _
                                  ByVal fieldid As Integer, _
                                  ByVal measurename As String, _
                                  ByVal measurename_e As String, _
                                  ByVal isbalance As Boolean, _
                                  ByVal issum As Boolean, _
                                  ByVal iscount As Int16, _
                                  ByVal ismaxmin As Boolean, _
                                  ByVal isytd As Boolean, _
                               ByVal iscompare As Boolean, _
                                  ByVal dtimetype As String, _
                                  ByVal conndw As String) As String
        ' Writes one t_cubemeasure row per requested aggregate of a field, plus YTD and
        ' period-comparison calculated-member rows. It runs them all as one batch against conndw
        ' and returns "" on success or the error text.
        Dim ssagg As String              '聚合函数
        Dim sserror As String = ""          '是否成功
        Dim ssdt As Integer              '是否可用
        Dim ssname_e As String          '名称，多
        Dim ssname As String         '名称
        Dim ssdtype As Integer           '数据类型
        Dim ssds As String = ""             '表名 @0输入框
        Dim sssql As String          '执行返回

        Dim ssmembersql As String = ""      '生成createmember语句sql
        Dim ssmembername As String
        Dim ssmembername_e As String
        Dim stype As Integer                '成员类型，1是mdx脚本，2是calculation

        Try
            ssmembersql = ""
            ssname_e = measurename_e
            ssname = measurename
            ssdt = 0
            ' The data type code is shared by every row of this call. When any count is requested,
            ' even the sum, max, min and balance rows are stored with fdatatype 2.
            If iscount <> 0 Then
                ssdtype = 2
            Else
                ssdtype = 1
            End If
            '积累//累计
            If issum Then
                ssagg = "sum"
                ssmembername_e = ssname_e
                ssmembername = ssname
                ' Single quotes in names are doubled for SQL. fdesc repeats the local name and
                ' fisdefault is always 0. With measurename "Amt", measurename_e "Amt" and issum
                ' on, the row is ('Amt','Amt','Amt',0,1,'sum') when no count is requested.
                ssmembersql += " insert into t_cubemeasure(fcubeid,fmgid,ftableid,ffieldid,fname,fname_e,fdesc,fisdefault,fdatatype,faggfunction)" _
                            & " values(" & cubeid & "," & mgid & "," & tableid & "," & fieldid _
                            & ",'" & Replace(ssmembername, "'", "''") & "','" & Replace(ssmembername_e, "'", "''") & "'" & ",'" & Replace(ssmembername, "'", "''") & "'," & ssdt & "," & ssdtype & ",'" & ssagg & "')"
                ssmembersql += vbCrLf
            End If
            ' iscount selects one count variant: 1 adds a count measure, 2 adds a distinct count,
            ' 0 adds neither. For "Amt" with iscount 2 the names become "Amt唯一计数" and "Amt
            ' distinctcount".
            If iscount = 1 Then
                ssagg = "count"
                ssmembername_e = ssname_e & " count"
                ssmembername = ssname & "计数"
                ssmembersql += " insert into t_cubemeasure(fcubeid,fmgid,ftableid,ffieldid,fname,fname_e,fdesc,fisdefault,fdatatype,faggfunction)" _
                                         & " values(" & cubeid & "," & mgid & "," & tableid & "," & fieldid _
                                         & ",'" & Replace(ssmembername, "'", "''") & "','" & Replace(ssmembername_e, "'", "''") & "'" & ",'" & Replace(ssmembername, "'", "''") & "'," & ssdt & "," & ssdtype & ",'" & ssagg & "')"
                ssmembersql += vbCrLf
            End If
            If iscount = 2 Then
                ssagg = "distinctcount"
                ssmembername_e = ssname_e & " distinctcount"
                ssmembername = ssname & "唯一计数"
                ssmembersql += " insert into t_cubemeasure(fcubeid,fmgid,ftableid,ffieldid,fname,fname_e,fdesc,fisdefault,fdatatype,faggfunction)" _
                                         & " values(" & cubeid & "," & mgid & "," & tableid & "," & fieldid _
                                         & ",'" & Replace(ssmembername, "'", "''") & "','" & Replace(ssmembername_e, "'", "''") & "'" & ",'" & Replace(ssmembername, "'", "''") & "'," & ssdt & "," & ssdtype & ",'" & ssagg & "')"
                ssmembersql += vbCrLf
            End If
            '最大最小
            If ismaxmin Then

                ' Max and min are always added as a pair. The local name takes a prefix and the
                ' English name a suffix, so "Amt" becomes "最大Amt"/"Amt max" and "最小Amt"/"Amt min".
                ssagg = "max"
                ssmembername = "最大" & ssname
                ssmembername_e = ssname_e & " max"
                ssmembersql += " insert into t_cubemeasure(fcubeid,fmgid,ftableid,ffieldid,fname,fname_e,fdesc,fisdefault,fdatatype,faggfunction)" _
                                     & " values(" & cubeid & "," & mgid & "," & tableid & "," & fieldid _
                                     & ",'" & Replace(ssmembername, "'", "''") & "','" & Replace(ssmembername_e, "'", "''") & "'" & ",'" & Replace(ssmembername, "'", "''") & "'," & ssdt & "," & ssdtype & ",'" & ssagg & "')"
                ssmembersql += vbCrLf
                ssagg = "min"
                ssmembername = "最小" & ssname
                ssmembername_e = ssname_e & " min"
                ssmembersql += " insert into t_cubemeasure(fcubeid,fmgid,ftableid,ffieldid,fname,fname_e,fdesc,fisdefault,fdatatype,faggfunction)" _
                                     & " values(" & cubeid & "," & mgid & "," & tableid & "," & fieldid _
                                     & ",'" & Replace(ssmembername, "'", "''") & "','" & Replace(ssmembername_e, "'", "''") & "'" & ",'" & Replace(ssmembername, "'", "''") & "'," & ssdt & "," & ssdtype & ",'" & ssagg & "')"
                ssmembersql += vbCrLf
            End If
            '期初期末
            If isbalance Then
                ' Opening and closing balances map to firstnonempty and lastnonempty, which
                ' CreateMeasure turns into FirstNonEmpty and LastNonEmpty aggregates.
                ssagg = "firstnonempty"
                ssmembername = "期初" & ssname
                ssmembername_e = ssname_e & " begin"
                ssmembersql += " insert into t_cubemeasure(fcubeid,fmgid,ftableid,ffieldid,fname,fname_e,fdesc,fisdefault,fdatatype,faggfunction)" _
                                            & " values(" & cubeid & "," & mgid & "," & tableid & "," & fieldid _
                                            & ",'" & Replace(ssmembername, "'", "''") & "','" & Replace(ssmembername_e, "'", "''") & "'" & ",'" & Replace(ssmembername, "'", "''") & "'," & ssdt & "," & ssdtype & ",'" & ssagg & "')"
                ssmembersql += vbCrLf

                ssagg = "lastnonempty"
                ssmembername = "期末" & ssname
                ssmembername_e = ssname_e & " end"
                ssmembersql += " insert into t_cubemeasure(fcubeid,fmgid,ftableid,ffieldid,fname,fname_e,fdesc,fisdefault,fdatatype,faggfunction)" _
                                          & " values(" & cubeid & "," & mgid & "," & tableid & "," & fieldid _
                                          & ",'" & Replace(ssmembername, "'", "''") & "','" & Replace(ssmembername_e, "'", "''") & "'" & ",'" & Replace(ssmembername, "'", "''") & "'," & ssdt & "," & ssdtype & ",'" & ssagg & "')"
                ssmembersql += vbCrLf


            End If

            Dim ssmember2createmember As String = ""   'calculation  ytd 生成createmember语句

            stype = 1
            ' 年中累计//年中累计 栏位ytdoption时，创建YTD的记录放入t_cubecalcmember(计算成员表)
            If isytd Then

                ' YTD members are created for the base measure and its count variants only, never
                ' for max, min or balances. The names passed in must equal the t_cubemeasure names
                ' above, because the generated formula refers to [Measures].[name].
                ssname = measurename
                ssname_e = measurename_e

                ssmember2createmember += createytdmember(dtimetype, ssname, ssname_e, cubeid)
                If iscount = 1 Then
                    ssname_e = measurename_e & " count"
                    ssname = measurename & "计数"
                    ssmember2createmember += createytdmember(dtimetype, ssname, ssname_e, cubeid)

                End If

                If iscount = 2 Then
                    ssname_e = measurename_e & " distinctcount"
                    ssname = measurename & "唯一计数"
                    ssmember2createmember += createytdmember(dtimetype, ssname, ssname_e, cubeid)
                End If


            End If


            ' The YTD inserts are appended to the same batch, so measures and their calculated
            ' members are written by a single call.
            ssmembersql += ssmember2createmember


            '同期比
            ssmember2createmember = ""
            If iscompare Then

                ' Comparison members reuse the exact measure names built above. They are created
                ' for every variant that was requested, whether or not issum was set.
                ssname = measurename
                ssname_e = measurename_e
                ssmember2createmember += createcomparemember(dtimetype, ssname, ssname_e, cubeid, 1)
                ssmember2createmember += vbCrLf
                If isbalance Then
                    ssname = "期初" & measurename
                    ssname_e = measurename_e & " begin"
                    ssmember2createmember += createcomparemember(dtimetype, ssname, ssname_e, cubeid, 1)
                    ssname = "期末" & measurename
                    ssname_e = measurename_e & " end"
                    ssmember2createmember += createcomparemember(dtimetype, ssname, ssname_e, cubeid, 1)
                    ssmember2createmember += vbCrLf
                End If

                If isytd Then
                    ' This name matches what createytdmember produces for the base measure. It is
                    ' the only comparison call made with 0 as the last argument; the others pass
                    ' 1.
                    ssname = "本年累计" & measurename
                    ssname_e = "ytd " & measurename_e
                    ssmember2createmember += createcomparemember(dtimetype, ssname, ssname_e, cubeid, 0)
                    ssmember2createmember += vbCrLf

                End If


                If ismaxmin Then
                    ssname = "最大" & measurename
                    ssname_e = measurename_e & " max"
                    ssmember2createmember += createcomparemember(dtimetype, ssname, ssname_e, cubeid, 1)
                    ssmember2createmember += vbCrLf

                    ssname = "最小" & measurename
                    ssname_e = measurename_e & " min"
                    ssmember2createmember += createcomparemember(dtimetype, ssname, ssname_e, cubeid, 1)
                    ssmember2createmember += vbCrLf
                End If
                If iscount = 1 Then
                    ssname_e = measurename_e & " count"
                    ssname = measurename & "计数"
                    ssmember2createmember += createcomparemember(dtimetype, ssname, ssname_e, cubeid, 1)
                    ssmember2createmember += vbCrLf

                End If

                If iscount = 2 Then
                    ssname_e = measurename_e & " distinctcount"
                    ssname = measurename & "唯一计数"
                    ssmember2createmember += createcomparemember(dtimetype, ssname, ssname_e, cubeid, 1)
                    ssmember2createmember += vbCrLf
                End If
            End If

            ssmembersql += ssmember2createmember

            ' The whole batch goes to conndw in one call. A non-empty return string is handed back
            ' to the caller as the error.
            errcode = sqlexec.executeSQLbyTran1(ssmembersql, conndw)
            If errcode <> "" Then
                sserror = errcode
                Return sserror
            End If

            sserror = ""
        Catch ex As Exception
            sserror = ex.ToString
        End Try

        Return sserror

    End Function
#End Region


#Region "创建YTD的记录放入t_cubecalcmember(计算成员表)"
    ''' <summary>
    ''' Returns one INSERT into t_cubecalcmember for a year-to-date member. It sums the named
    ''' measure over ytd of dtimetype, named "本年累计"+fmeasurename and "ytd "+fmeasurename_e.
    ''' </summary>
    Public Function createytdmember(ByVal dtimetype As String, ByVal fmeasurename As String, ByVal fmeasurename_e As String, ByVal cubeid As Integer) As String

        Dim exp1 As String = ""
        Dim isvisible As Integer = 1            '用字段表示，方便数据库sql查询
        Dim membername As String                '成员名称
        Dim membername_e As String
        Dim sssql As New System.Text.StringBuilder
        Dim sssql1 As String = ""
        membername_e = "ytd " & fmeasurename_e
        membername = "本年累计" & fmeasurename
        ' For fmeasurename "Amt" the formula is sum(ytd(T),[Measures].[Amt]), with T being the
        ' dtimetype text inserted as given.
        sssql1 = "sum(ytd(" & dtimetype & "),[Measures].[" & fmeasurename & "])"                 '计算公式

        ' The value order puts isvisible (1) into ftype and a literal 1 into fisvisible. The row
        ' is therefore ftype 1, which mdxscript2calculate emits as a visible CREATE MEMBER with no
        ' NON_EMPTY_BEHAVIOR, because fnonempty is empty.
        sssql.Append(" insert into t_cubecalcmember (fcubeid,fname,fname_e,fdesc,ftype,fformula,fisvisible,fnonempty)" _
                    & " values(" & cubeid & ",'" & Replace(membername, "'", "''") & "','" & Replace(membername_e, "'", "''") & "','" & Replace(membername, "'", "''") & "'," & isvisible & ",'" & Replace(sssql1, "'", "''") & "',1,'" & exp1 & "')")
        sssql.Append(vbCrLf)
        Return sssql.ToString
    End Function
#End Region


End Class
