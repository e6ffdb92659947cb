Imports Microsoft.AnalysisServices

Partial Public Class ComClasstoOlap


    ''' <summary>
    ''' Copies the structure of one Analysis Services database into the metadata tables reached
    ''' through conndw, scoped to projid. It reads data sources, data source views with their
    ''' tables, calculated columns and relations, dimensions with attributes, keys, rollups and
    ''' hierarchies, and cubes with measure groups, measures and calculated members. When readrole
    ''' is True it also reads roles and permissions. Rows go in dependency order, and each new fid
    ''' is read back with select max(fid) so child rows can point at it. A failing statement ends
    ''' the function with its error text as the result; a thrown exception returns ex.Message.
    ''' </summary>
    Public Function olap2metadata(ByVal servername As String, ByVal olapname As String, ByVal conndw As String, ByVal projid As Integer, ByVal readrole As Boolean) As String
        ' Pairs each data source view read from the server (column 1) with the name it is stored
        ' under in t_datasourceview (column 0), indexed by the view's position num. Dimensions and
        ' cubes later pass their server view name to getArrValue with this array to reach the
        ' stored name. The bounds allow 101 views.
        Dim dsvname(100, 1) As String
        Dim mscube As Cube
        Dim msdb As Database
        Dim msdimension As Dimension
        Dim msdatasource As DataSource
        Dim msdatasourceview As DataSourceView

        Dim dsvID As Integer
        Dim strsql As String
        Dim olapid As Integer

        Dim msserver As Microsoft.AnalysisServices.Server
        Dim trans As Translation

        Dim cbo_lang, connid As Integer
        Dim connstr As String
        Dim num As Integer
        Dim dsvconnid As Object
        Dim isadd1 As Boolean
        Dim tipval As Integer
        Dim tipstr As String
        Dim msdatasourceviewtable As DataTable
        Dim tableid, dsvtableID, i As Integer
        Dim dr As DataColumn
        Dim tableid1, tableid2, f1, f2, k1, k2 As Integer
        Dim tcap As String
        Dim ttype As String
        Dim arrstr() As String
        Dim reter As Object
        Dim keyattr As DimensionAttribute
        Dim attnm, attcap As String
        Dim attritem As DataItem
        Dim ftableid As Integer
        Dim tabn As String
        Dim ftableid2, fdsvid As Integer
        Dim arrstr1() As String
        Dim rtable As String
        Dim fsoursetype As Integer
        Dim tablenm As String
        Dim cname As String
        Dim columbinding As ColumnBinding
        Dim tabnm As String
        Dim tbnm As String
        Dim hierrmsy As Hierarchy
        Dim hirnm As String
        Dim hierr As String
        Dim hierrID As Integer
        Dim lev, forder As Integer
        Dim tlevelsy As Level
        Dim lvnm, lvcap As String
        Dim cubeid As Integer
        Dim cubenm, cubecap As String
        Dim bgroup1, bgroup2 As Boolean
        Dim k As Integer
        Dim cdimension As CubeDimension
        Dim fdimid As Integer
        Dim mgroupsy As MeasureGroup
        Dim mgroupID, mgid As Integer
        Dim mgroupnm, mgroupcap As String
        Dim measuredim As MeasureGroupDimension
        Dim fdimnm As String
        Dim measuredimattr As MeasureGroupAttribute
        Dim keyitem As DataItem
        Dim laFeID As Integer
        Dim fdimattrnm As String
        Dim fdimattrid As Integer
        Dim ftype As Integer
        Dim fieldid As Integer
        Dim ref As ReferenceMeasureGroupDimension
        Dim dimid As Integer
        Dim attrnm As String
        Dim dimenm, dimeatr As String
        Dim dimeattrnm As String
        Dim dimeid, dimeattrid As Integer
        Dim regular As RegularMeasureGroupDimension
        Dim celsy As Measure
        Dim celnm, celcap As String
        Dim tablecel() As String
        Dim columnID As Integer
        Dim fieldid1 As Integer
        Dim aggfun As String
        Dim bdefault As Integer
        Dim mrole As Role
        Dim rolenm, roledesc, rolefuser As String
        Dim mrolemember As RoleMember
        Dim mpermission As DatabasePermission
        Dim dimensionpermission As DimensionPermission
        Dim froleid As Integer
        Dim fcubeid As Integer
        Dim mcubepermission As CubePermission
        Dim fieldnm As String
        Dim cubecellpermisson As CellPermission
        Dim cubedimpermisson As CubeDimensionPermission
        Dim columncubepermission As AttributePermission
        Dim strsql1 As Microsoft.AnalysisServices.Command
        Dim cmdtxt1() As String
        Dim cmdtxt As String
        Dim fformula As String
        Dim ftype11 As Integer
        Dim indexf As Integer
        Dim a1, a2, a3, a4, a5, a6, a7, index As Integer
        Dim fcalcname As String
        Dim isvisible As Integer
        Dim excode As String
        Dim fnonempty As String
        Dim mbcolor As String
        ' Quote-doubled copies of the two names for embedding in SQL string literals; the
        ' unescaped originals are still used for the server lookup and the user messages.
        Dim olapnamesql As String = Replace(olapname, "'", "''")
        Dim servernamesql As String = Replace(servername, "'", "''")


        '连接OLAP
        Try
            ' The database is looked up only when ServerConnect gave a connected server, so a
            ' failed connection and a missing database both end with the same not-found text.
            msserver = ServerConnect(servername)
            msdb = Nothing
            If Not (msserver Is Nothing) AndAlso msserver.Connected = True Then msdb = msserver.Databases.FindByName(olapname)
            If msdb Is Nothing Then
                ' The message goes into errcode and is also the function result, so the caller
                ' receives the message text itself.
                errcode = "找不到OLAP数据库[" & olapname & "]！"
                olap2metadata = errcode
                Exit Function
            End If
            '获取cbo_lang 在元数据中找对应ID
            strsql = "select fcode from t_language where fisdefault=0"
            ' The language code selected here is what every Translations.FindByLanguage call below
            ' uses; when an object has no translation in that language, its caption falls back to
            ' its own name.
            cbo_lang = sqlexec.getsqlvalue(strsql, conndw, "integer")


            '判断 元数据中是否已经存在该OLAP ,如果存在则删除该OLAP元数据
            strsql = "select fid from t_olap where fname='" & olapnamesql & "' and fprojid=" & projid
            '如果已经存在的话
            If sqlexec.hasrecord(strsql, conndw, 1) = 1 Then
                ' An OLAP with the same name in the same project means a re-read: the user is
                ' asked first, and a return of 2 ends the function with an empty result, leaving
                ' the stored metadata as it is. Any other answer removes all of the old OLAP's
                ' dependent metadata before new rows are written.
                num = TipMsg("该OLAP数据库已经存在！重新读取吗?", Tips.询问1)
                If num = 2 Then
                    olap2metadata = ""
                    Exit Function
                Else
                    '开始删除原数据


                    olapid = sqlexec.getsqlvalue(strsql, conndw, "integer")
                    ' The delete statements are joined with Chr(2) and sent as one call to
                    ' executeSQLbyTran1. Their order matters: each child table is reached only
                    ' through joins to its parent rows. So t_cubemgfactkey must be cleared while
                    ' t_cubemgreference, t_cubemeasuregroup and t_cube rows still exist, and so on
                    ' down to t_olap last. Deleting a parent first would leave its children
                    ' unreachable by these joins.
                    strsql = "" & _
                    " delete t_cubemgfactkey from t_cubemgfactkey a join t_cubemgreference b on a.fmgdimid=b.fid join t_cubemeasuregroup c" & _
                     " on b.fmgid=c.fid join t_cube d on c.fcubeid=d.fid where d.folapid=" & olapid
                    strsql = strsql & Chr(2) & " delete t_cubemgreference from t_cubemgreference b join t_cubemeasuregroup c on " & _
                             "b.fmgid=c.fid join t_cube d on c.fcubeid=d.fid where d.folapid=" & olapid
                    strsql = strsql & Chr(2) & " delete t_cubemeasure from t_cubemeasure b join t_cubemeasuregroup c on " & _
                            "b.fmgid=c.fid join t_cube d on c.fcubeid=d.fid where d.folapid=" & olapid
                    strsql = strsql & Chr(2) & " delete t_cubemeasuregroup from t_cubemeasuregroup c join t_cube d on " & _
                             "c.fcubeid=d.fid where d.folapid=" & olapid
                    strsql = strsql & Chr(2) & " delete t_cubedim from t_cubedim a join t_cube b on " & _
                            "a.fcubeid=b.fid where b.folapid=" & olapid
                    strsql = strsql & Chr(2) & " delete t_cubecalcmember from t_cubecalcmember a join t_cube b on a.fcubeid=b.fid where b.folapid=" & olapid
                    strsql = strsql & Chr(2) & " delete from t_cube where folapid=" & olapid
                    strsql = strsql & Chr(2) & " delete t_dimattrkey from t_dimattrkey a join t_dimattr b on a.fdimattrid=b.fid join t_dim c on b.fdimid=c.fid where c.folapid=" & olapid
                    strsql = strsql & Chr(2) & " delete t_dimattrrollup from t_dimattrrollup a join t_dimattr b on a.fdimattrid=b.fid join t_dim c on b.fdimid=c.fid where c.folapid=" & olapid
                    strsql = strsql & Chr(2) & " delete t_dimhierlevel from t_dimhierlevel a join t_dimhier b on a.fhierid=b.fid join t_dim c on b.fdimid=c.fid where c.folapid=" & olapid
                    strsql = strsql & Chr(2) & " delete t_dimhier from t_dimhier b join t_dim c on b.fdimid=c.fid where c.folapid=" & olapid
                    strsql = strsql & Chr(2) & " delete t_dimattr from t_dimattr b join t_dim c on b.fdimid=c.fid where c.folapid=" & olapid
                    strsql = strsql & Chr(2) & " delete t_dim from t_dim c where c.folapid=" & olapid
                    strsql = strsql & Chr(2) & " delete from t_olapdsv where folapid=" & olapid
                    ' Dimension permissions are found through their role, so they are deleted
                    ' before t_olaprole.
                    strsql = strsql & Chr(2) & " delete t_dimperm from t_dimperm a join  t_olaprole b on a.froleid=b.fid where b.folapid= " & olapid
                    strsql = strsql & Chr(2) & " delete from t_olaprole where folapid=" & olapid
                    strsql = strsql & Chr(2) & " delete from t_datasource where folapid=" & olapid
                    strsql = strsql & Chr(2) & " delete from t_olap  where fid=" & olapid
                    ' executeSQLbyTran1 returns error text, empty on success; any error here stops
                    ' the import before new rows are added.
                    errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
                    If errcode <> "" Then '如果有错误，则退出
                        olap2metadata = errcode
                        Exit Function
                    End If

                End If
            End If

            '读取OLAP服务器，数据库，并插入到到元数据中
            '.1 插入t_olap表
            strsql = "insert into t_olap (fname,fdesc,fserver,fversion,fprojid) values('" & olapnamesql & "','" & olapnamesql & "','" & servernamesql & "','MSOLAP.3'," & projid & ")"
            ' The id of the new t_olap row is recovered as the largest fid with this project and
            ' name, which is the row just inserted because any earlier row of that name was
            ' deleted above.
            sqlexec.executeSQLbyTran(strsql, conndw)
            strsql = "select max(fid) from t_olap where fprojid=" & projid & " and fname='" & olapnamesql & "'"
            olapid = sqlexec.getsqlvalue(strsql, conndw, "integer")

            '.2 插入datasource
            strsql = ""
            For Each msdatasource In msdb.DataSources
                ' The connection type defaults to 1. It becomes 5 only when the connection string
                ' lacks the text "Provider" (a case-sensitive match) and the managed provider is
                ' the MySQL client. The value is stored in t_connstr.ftype.
                num = 1
                connstr = msdatasource.ConnectionString
                If connstr.IndexOf("Provider") = -1 Then
                    If msdatasource.ManagedProvider = "MySql.Data.MySqlClient" Then
                        num = 5
                    End If
                End If

                ' Connection strings are shared per project by name: an existing t_connstr row is
                ' reused, otherwise a new one is inserted with fsource 0.
                strsql = "select fid from t_connstr where fname='" & Replace(msdatasource.Name, "'", "''") & "' and fprojid=" & projid
                If sqlexec.hasrecord(strsql, conndw, 1) = 0 Then
                    strsql = " insert into t_connstr(fname,fdesc,fconnstr,ftype,fsource,fprojid)"
                    strsql = strsql & " values('" & Replace(msdatasource.Name, "'", "''") & "','" & Replace(msdatasource.Description, "'", "''") & "','" & Replace(connstr, "'", "''") & "'," & num & ",0," & projid & ")"

                    errcode = sqlexec.executeSQLbyTran1(strsql, conndw)

                    If errcode <> "" Then '如果有错误，则退出
                        olap2metadata = errcode
                        Exit Function
                    End If

                    ' Only after an insert is strsql replaced by the max(fid) query. When the
                    ' connection already existed, strsql still holds the select fid query from
                    ' above, so the getsqlvalue call that follows yields the connection id in both
                    ' cases.
                    strsql = "select max(fid) from t_connstr where fprojid=" & projid & " and fname='" & Replace(msdatasource.Name, "'", "''") & "'"
                End If
                connid = sqlexec.getsqlvalue(strsql, conndw, "integer")   '最大的数据源ID

                ' Every data source of this database is linked to the OLAP, whether its connection
                ' row was new or reused.
                strsql = "insert into t_datasource(folapid,fconnid)"
                strsql = strsql & " values(" & olapid & "," & connid & ") "

                errcode = sqlexec.executeSQLbyTran1(strsql, conndw)

                If errcode <> "" Then '如果有错误，则退出
                    olap2metadata = errcode
                    Exit Function
                End If
            Next


            '3 读取datasourceview到t_datasourceview
            num = 0    '视图数量
            ' num counts views and is the row index into dsvname, so it advances once per view on
            ' both the add and the reuse path.
            For Each msdatasourceview In msdb.DataSourceViews
                ' The view's connection is found by the name of its data source among the
                ' connections linked to this OLAP in step 2, which is why data sources are
                ' imported first.
                strsql = "select b.fid from t_datasource a join t_connstr b on " & _
                        "a.fconnid=b.fid where b.fname='" & Replace(msdatasourceview.DataSource.Name, "'", "''") & "' and a.folapid=" & olapid
                ' dsvconnid drives both the existence check for the view and the table lookups for
                ' everything inside it.
                dsvconnid = sqlexec.getsqlvalue(strsql, conndw, "integer")
                strsql = "select fid from t_datasourceview where fname='" & Replace(msdatasourceview.Name, "'", "''") & "' and fconnid=" & dsvconnid

                ' A view is added when no view of that name exists for the connection; otherwise
                ' the user chooses, and answer 1 adds another copy while any other answer reuses
                ' the stored view.
                isadd1 = False
                If sqlexec.hasrecord(strsql, conndw, 1) = 0 Then
                    isadd1 = True
                Else
                    tipstr = "已经存在数据源视图[" & msdatasourceview.Name & "]，要另外新增吗？如果选择否，则启用现有的数据源视图！"
                    tipval = TipMsg(tipstr, Tips.询问1)
                    If tipval = 1 Then '新增
                        isadd1 = True
                    Else
                        isadd1 = False
                    End If
                End If


                If isadd1 Then
                    ' uniname derives a name not yet used among the views of this connection,
                    ' starting from the server name. That stored name goes into column 0 of
                    ' dsvname, while fdesc keeps the server name.
                    dsvname(num, 1) = msdatasourceview.Name

                    '.1 插入t_datasourceview
                    tcap = sqlexec.uniname(msdatasourceview.Name, "select * from t_datasourceview where fconnid=" & dsvconnid, conndw)
                    dsvname(num, 0) = tcap

                    strsql = "insert into t_datasourceview(fname,fdesc,fconnid) " & _
                             " values('" & Replace(tcap, "'", "''") & "','" & Replace(msdatasourceview.Name, "'", "''") & "'," & dsvconnid & ")"

                    errcode = sqlexec.executeSQLbyTran1(strsql, conndw)

                    If errcode <> "" Then '如果有错误，则退出
                        olap2metadata = errcode
                        Exit Function
                    End If

                    ' The new view's id is read back by its unique stored name and connection.
                    strsql = "select fid from t_datasourceview where fname='" & Replace(tcap, "'", "''") & "' and fconnid=" & dsvconnid
                    dsvID = sqlexec.getsqlvalue(strsql, conndw, "integer")

                    '.2.插入表datasourceview的表集合 t_dsvtable
                    For Each msdatasourceviewtable In msdatasourceview.Schema.Tables
                        ' Tables are matched by name with the "dbo_" text removed, within this
                        ' connection and project. A table missing from the metadata is reported
                        ' and skipped, and the remaining tables are still processed.
                        tableid = get_gentableid(msdatasourceviewtable.TableName.Replace("dbo_", ""), dsvconnid, conndw, projid)  '根据表名查找对应表ID


                        If tableid = 0 Then
                            errcode = "元数据中找不到对应表[" & msdatasourceviewtable.TableName.Replace("dbo_", "") & "]！"
                            TipMsg(errcode, Tips.错误)
                        Else


                            strsql = "insert into t_dsvtable(fdsvid,ftableid) "
                            strsql = strsql & " values( " & dsvID & "," & tableid & ")"
                            errcode = sqlexec.executeSQLbyTran1(strsql, conndw)

                            If errcode <> "" Then '如果有错误，则退出
                                olap2metadata = errcode
                                Exit Function
                            End If

                            '插入逻辑字段（维度计算和度量值计算）
                            strsql = "select max(fid) from t_dsvtable where fdsvid=" & dsvID
                            ' The t_dsvtable row just inserted is the latest for this view, so its
                            ' max(fid) is the parent id for the calculated columns below.
                            dsvtableID = sqlexec.getsqlvalue(strsql, conndw, "integer")

                            For Each dr In msdatasourceviewtable.Columns
                                ' Only columns whose IsLogical extended property reads "True" are
                                ' calculated columns. Their ComputedColumnExpression passes
                                ' through sqlcode before being embedded, while the names are
                                ' quote-doubled with Replace.
                                If dr.ExtendedProperties.ContainsKey("IsLogical") Then
                                    If dr.ExtendedProperties("IsLogical").ToString = "True" Then
                                        strsql = "insert into t_dsvtablecalc (fdsvtableid,fname,fname_e,fformula,fdesc)  "
                                        strsql = strsql & " values (" & dsvtableID & ",'" & Replace(dr.ColumnName, "'", "''") & "','" & Replace(dr.ColumnName, "'", "''") & "','" & sqlcode(dr.ExtendedProperties("ComputedColumnExpression").ToString, " ") & "','" & Replace(dr.ColumnName, "'", "''") & "')"

                                        errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
                                        If errcode <> "" Then
                                            olap2metadata = errcode
                                            Exit Function
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    Next

                    ' Each relation is stored per column pair k, with the child table and column
                    ' as source and the parent as destination. A relation whose parent or child
                    ' table is not found is skipped without a message, and so is a column pair
                    ' whose field is not found.
                    For i = 0 To msdatasourceview.Schema.Relations.Count - 1
                        tableid1 = get_gentableid(msdatasourceview.Schema.Relations(i).ParentTable.TableName.Replace("dbo_", ""), dsvconnid, conndw, projid)  '根据表名查找对应表ID

                        If tableid1 = 0 Then
                        Else
                            tableid2 = get_gentableid(msdatasourceview.Schema.Relations(i).ChildTable.TableName.Replace("dbo_", ""), dsvconnid, conndw, projid)


                            If tableid2 = 0 Then
                            Else
                                For k = 0 To msdatasourceview.Schema.Relations(i).ParentColumns.Length - 1
                                    ' v_fieldcalc is searched for fields shared by all views
                                    ' (fdsvid=0) or belonging to this view, so calculated columns
                                    ' inserted just above can serve as relation endpoints. The
                                    ' ftype of each endpoint is fetched separately and stored as
                                    ' fsourcetype or fdesttype.
                                    strsql = "select fid from v_fieldcalc where ftableid=" & tableid1 & " and fname='" & Replace(msdatasourceview.Schema.Relations(i).ParentColumns(k).ColumnName, "'", "''") & "' and (fdsvid=0 or fdsvid=" & dsvID & ")"
                                    f1 = sqlexec.getsqlvalue(strsql, conndw, "integer")
                                    If f1 = 0 Then
                                    Else
                                        strsql = "select ftype from v_fieldcalc where ftableid=" & tableid1 & " and fname='" & Replace(msdatasourceview.Schema.Relations(i).ParentColumns(k).ColumnName, "'", "''") & "' and (fdsvid=0 or fdsvid=" & dsvID & ")"
                                        k1 = sqlexec.getsqlvalue(strsql, conndw, "integer")

                                        strsql = "select fid from v_fieldcalc where ftableid=" & tableid2 & " and fname='" & Replace(msdatasourceview.Schema.Relations(i).ChildColumns(k).ColumnName, "'", "''") & "' and (fdsvid=0 or fdsvid=" & dsvID & ")"
                                        f2 = sqlexec.getsqlvalue(strsql, conndw, "integer")
                                        If f2 = 0 Then
                                        Else
                                            strsql = "select ftype from v_fieldcalc where ftableid=" & tableid2 & " and fname='" & Replace(msdatasourceview.Schema.Relations(i).ChildColumns(k).ColumnName, "'", "''") & "' and (fdsvid=0 or fdsvid=" & dsvID & ")"
                                            k2 = sqlexec.getsqlvalue(strsql, conndw, "integer")

                                            strsql = "insert into t_dsvtablerelation(fdsvid,fsourcetableid,fsourcefieldid,fsourcetype,fdesttableid,fdestfieldid,fdesttype)"
                                            strsql = strsql & " values(" & dsvID & "," & tableid2 & "," & f2 & "," & k2 & "," & tableid1 & "," & f1 & "," & k1 & ")"
                                            errcode = sqlexec.executeSQLbyTran1(strsql, conndw)

                                            If errcode <> "" Then '如果有错误，则退出
                                                olap2metadata = errcode
                                                Exit Function
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    Next

                Else
                    ' On the reuse path the server name serves as the stored name in both columns
                    ' of dsvname.
                    dsvname(num, 1) = msdatasourceview.Name
                    dsvname(num, 0) = msdatasourceview.Name

                    ' strsql still holds the select fid query built before the existence check, so
                    ' this returns the id of the existing view with that name and connection.
                    dsvID = sqlexec.getsqlvalue(strsql, conndw, "integer")
                End If
                ' Every view, new or reused, is linked to this OLAP; dimension and cube lookups
                ' below search only views linked through t_olapdsv.
                strsql = "insert into t_olapdsv(folapid,fdsvid) " & _
                         " values(" & olapid & "," & dsvID & ")"
                errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
                If errcode <> "" Then
                    olap2metadata = errcode
                    Exit Function
                End If
                num = num + 1
            Next
            '4. 插入维度t_dim  t_dimattr t_dimattrkey
            For Each msdimension In msdb.Dimensions
                dimenm = msdimension.Name
                trans = msdimension.Translations.FindByLanguage(cbo_lang)
                If Not (trans Is Nothing) Then dimeatr = trans.Caption Else dimeatr = dimenm
                reter = getArrValue(dsvname, msdimension.DataSourceView.ToString)
                ' The dimension's view is resolved through dsvname to its stored name, then to the
                ' view linked to this OLAP. The same join gives the connection id used to resolve
                ' every table of this dimension.
                strsql = "select b.fid from t_olapdsv a join t_datasourceview b on a.fdsvid=b.fid where b.fname='" & Replace(getArrValue(dsvname, msdimension.DataSourceView.ToString), "'", "''") & "' and a.folapid=" & olapid
                dsvID = sqlexec.getsqlvalue(strsql, conndw, "integer")
                strsql = "select b.fconnid from t_olapdsv a join t_datasourceview b on a.fdsvid=b.fid where b.fname='" & Replace(getArrValue(dsvname, msdimension.DataSourceView.ToString), "'", "''") & "' and a.folapid=" & olapid
                connid = sqlexec.getsqlvalue(strsql, conndw, "integer")

                ' The dimension type is stored as the enum's name text in fdimtype.
                ttype = msdimension.Type.ToString

                ' The first key column of the key attribute is read as table.column text, and only
                ' the part before the first dot selects the dimension's table. A dimension whose
                ' table is not found is skipped entirely, with no rows and no message.
                arrstr = Split(msdimension.KeyAttribute.KeyColumns(0).ToString, ".", , CompareMethod.Binary) '取表名
                tableid = get_gentableid(arrstr(0).Replace("dbo_", ""), connid, conndw, projid) 'table
                If tableid = 0 Then
                Else
                    strsql = "insert into t_dim(fname,fname_e,fdesc,fdimtype,fdsvid,ftableid,folapid)"
                    strsql = strsql & " values('" & Replace(dimenm, "'", "''") & "','" & Replace(dimeatr, "'", "''") & "','" & _
                             Replace(dimenm, "'", "''") & "','" & ttype & "','" & dsvID & "'," & tableid & "," & olapid & ")"
                    errcode = sqlexec.executeSQLbyTran1(strsql, conndw)

                    If errcode <> "" Then
                        olap2metadata = errcode
                        Exit Function
                    End If
                    ' The latest t_dim row with this name in this OLAP is the one just inserted,
                    ' giving the parent id for attributes and hierarchies.
                    strsql = "select max(fid) from t_dim where folapid=" & olapid & " and fname='" & Replace(dimenm, "'", "''") & "'"
                    dimid = sqlexec.getsqlvalue(strsql, conndw, "integer")


                    For Each keyattr In msdimension.Attributes    '更新维度信息表
                        attnm = keyattr.Name

                        trans = keyattr.Translations.FindByLanguage(cbo_lang)
                        If Not (trans Is Nothing) Then attcap = trans.Caption Else attcap = attnm

                        ' The name column, in table.column form, decides the attribute's table and
                        ' its name field; arrstr1(1) is the column part.
                        tabn = keyattr.NameColumn.ToString
                        arrstr1 = Split(tabn, ".", , CompareMethod.Binary) '取表名
                        ftableid2 = get_gentableid(arrstr1(0).Replace("dbo_", ""), connid, conndw, projid)
                        ' When the name column's table is missing, the message is shown and Exit
                        ' For leaves the attribute loop. The dimension's remaining attributes are
                        ' then not imported, while its hierarchies still are.
                        If ftableid2 = 0 Then TipMsg("元数据中找不到对应表[" & arrstr1(0).Replace("dbo_", "") & "]！", Tips.错误) : Exit For
                        'get fsourcetype
                        '加子集查询
                        strsql = "select fid from t_fields where fname='" & Replace(arrstr1(1), "'", "''") & "' and ftableid=" & ftableid2
                        ' The name field is first sought among physical fields (fsoursetype 1),
                        ' then among calculated columns of this table in any view (fsoursetype 2).
                        ' If neither exists, a message is appended to errcode and the attribute is
                        ' skipped.
                        fdsvid = sqlexec.getsqlvalue(strsql, conndw, "integer")        'fsourcetype
                        fsoursetype = 1
                        If fdsvid = 0 Then
                            strsql = "select a.fid from t_dsvtablecalc a join t_dsvtable b on a.fdsvtableid=b.fid where a.fname='" & Replace(arrstr1(1), "'", "''") & "' and b.ftableid=" & ftableid2

                            fdsvid = sqlexec.getsqlvalue(strsql, conndw, "integer")        'fsourcetype
                            fsoursetype = 2
                            If fdsvid = 0 Then
                                errcode &= "找不到维度[" & dimenm & "]属性[" & attnm & "]对应的key"
                                Continue For
                            End If
                        End If

                        ' Attribute hierarchy visibility is stored as 1 or 0. MembersWithData set
                        ' to NonLeafDataVisible becomes fnonleafvisible 1, and any other setting
                        ' becomes 0.
                        If keyattr.AttributeHierarchyVisible Then
                            ftype11 = 1
                        Else
                            ftype11 = 0
                        End If

                        tablenm = keyattr.Usage.ToString

                        If keyattr.MembersWithData.ToString = "NonLeafDataVisible" Then mbcolor = 1 Else mbcolor = 0

                        ' OrderBy is stored as its enum name and OrderByAttribute as its text,
                        ' which is empty when the attribute is not ordered by another attribute.
                        cname = keyattr.OrderBy.ToString
                        If Not (keyattr.OrderByAttribute Is Nothing) Then
                            rtable = keyattr.OrderByAttribute.ToString
                        Else
                            rtable = ""
                        End If
                        ' The attribute type is stored twice: its enum name in ftype and its
                        ' integer value in ftypeid.
                        tabnm = keyattr.Type.ToString
                        fieldid1 = CType(keyattr.Type, Integer)

                        ' fkeyfieldid is written as 0 and fnamefieldid carries the resolved name
                        ' field; key columns are stored separately in t_dimattrkey against the
                        ' attribute id read back next.
                        strsql = "insert into t_dimattr(fdimid,ftableid,fname,fname_e,fdesc,fsourcetype,fkeyfieldid,fnamefieldid,fhiervisible,fnonleafvisible,forderby,forderbyattr,fusage,ftype,ftypeid)"
                        strsql = strsql & " values(" & dimid & "," & ftableid2 & ",'" & _
                                 Replace(attnm, "'", "''") & "','" & Replace(attcap, "'", "''") & "','" & Replace(attnm, "'", "''") & "'," & fsoursetype & ",0," & fdsvid & "," & ftype11 & "," & mbcolor & ",'" & cname & "','" & Replace(rtable, "'", "''") & "','" & tablenm & "','" & tabnm & "'," & fieldid1 & ")"
                        errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
                        If errcode <> "" Then '如果有错误，则退出
                            olap2metadata = errcode
                            Exit Function
                        End If

                        '插入t_dimattrkey
                        strsql = "select max(fid) from t_dimattr where fdimid=" & dimid
                        ' Attributes are written one at a time, so max(fid) for this dimension is
                        ' the attribute just inserted.
                        fdimattrid = sqlexec.getsqlvalue(strsql, conndw, "integer")

                        'attribute keycolumn
                        For Each attritem In keyattr.KeyColumns
                            ' Each key column adds one t_dimattrkey row, so a composite key of two
                            ' columns yields two rows. A missing table ends the key loop, while a
                            ' missing field skips only that column.
                            tablecel = Split(attritem.ToString, ".", , CompareMethod.Binary) '取表名
                            columnID = get_gentableid(tablecel(0).Replace("dbo_", ""), connid, conndw, projid) 'table
                            If columnID = 0 Then
                                TipMsg("元数据中找不到对应表[" & tablecel(0).Replace("dbo_", "") & "]！", Tips.错误)
                                Exit For
                            Else
                                strsql = "select fid from t_fields where fname='" & Replace(tablecel(1), "'", "''") & "' and ftableid=" & columnID
                                fieldid = sqlexec.getsqlvalue(strsql, conndw, "integer")

                                fsoursetype = 1
                                '加子集查询
                                If fieldid = 0 Then
                                    strsql = "select a.fid from t_dsvtablecalc a join t_dsvtable b on a.fdsvtableid=b.fid where a.fname='" & Replace(tablecel(1), "'", "''") & "' and b.ftableid=" & columnID

                                    fieldid = sqlexec.getsqlvalue(strsql, conndw, "integer")        'fsourcetype
                                    fsoursetype = 2
                                    If fieldid = 0 Then
                                        errcode &= "找不到维度[" & dimenm & "]属性[" & attnm & "]对应的key"
                                        Continue For
                                    End If
                                End If

                                strsql = "insert into t_dimattrkey(fdimattrid,fsourcetype,ffieldid)"
                                strsql = strsql & " values(" & fdimattrid & "," & fsoursetype & "," & fieldid & ")"
                                errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
                                If errcode <> "" Then '如果有错误，则退出
                                    olap2metadata = errcode
                                    Exit Function
                                End If

                            End If

                        Next


                        '-----------------------------------------属性汇总rollup start-------------------------------------------
                        '一元汇总	UnaryOperatorColumn
                        '自定义汇总	CustomRollupColumn

                        attritem = keyattr.UnaryOperatorColumn
                        ' A unary operator column produces a t_dimattrrollup row with ftype 1. Its
                        ' table and column come from the ColumnBinding, and fsourcetype is taken
                        ' from the field's ftype in v_fieldcalc.
                        If Not attritem Is Nothing Then
                            columbinding = attritem.Source
                            tbnm = columbinding.ColumnID
                            tbnm = columbinding.TableID

                            columnID = get_gentableid(columbinding.TableID.Replace("dbo_", ""), connid, conndw, projid)
                            If columnID = 0 Then
                                TipMsg("元数据中找不到对应表[" & columbinding.TableID.Replace("dbo_", "") & "]！", Tips.错误)
                                ' Continue For applies to the attribute loop here, so a missing
                                ' table also skips the custom rollup check for this attribute.
                                Continue For
                            End If

                            strsql = "select fid from v_fieldcalc where fname='" & Replace(columbinding.ColumnID, "'", "''") & "' and ftableid=" & columnID
                            fieldid = sqlexec.getsqlvalue(strsql, conndw, "integer")
                            strsql = "select ftype from v_fieldcalc where fname='" & Replace(columbinding.ColumnID, "'", "''") & "' and ftableid=" & columnID
                            fsoursetype = sqlexec.getsqlvalue(strsql, conndw, "integer")

                            ' A missing field is appended to errcode instead of stopping the
                            ' import.
                            If fieldid = 0 Then
                                errcode &= "找不到表[" & columbinding.TableID & "]的[" & columbinding.ColumnID & "]列！"
                            Else
                                strsql = "insert into t_dimattrrollup(fdimattrid,fsourcetype,ffieldid,ftype)"
                                strsql = strsql & " values(" & fdimattrid & "," & fsoursetype & "," & fieldid & ",1)"
                                errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
                                If errcode <> "" Then '如果有错误，则退出
                                    olap2metadata = errcode
                                    Exit Function
                                End If
                            End If
                        End If

                        ' A custom rollup column is handled like the unary operator column but
                        ' stored with ftype 2; a missing table here is only reported.
                        attritem = keyattr.CustomRollupColumn
                        If Not (attritem Is Nothing) Then
                            columnID = get_gentableid(CType(attritem.Source, ColumnBinding).TableID.Replace("dbo_", ""), connid, conndw, projid)

                            If columnID = 0 Then
                                TipMsg("元数据中找不到对应表[" & CType(attritem.Source, ColumnBinding).TableID & "]！", Tips.错误)
                            Else

                                strsql = "select fid from v_fieldcalc where fname='" & Replace(CType(attritem.Source, ColumnBinding).ColumnID, "'", "''") & "' and ftableid=" & columnID
                                fieldid = sqlexec.getsqlvalue(strsql, conndw, "integer")

                                strsql = "select ftype from v_fieldcalc where fname='" & Replace(CType(attritem.Source, ColumnBinding).ColumnID, "'", "''") & "' and ftableid=" & columnID
                                fsoursetype = sqlexec.getsqlvalue(strsql, conndw, "integer")

                                If fieldid = 0 Then
                                    errcode &= "找不到表[" & CType(attritem.Source, ColumnBinding).TableID & "]的[" & CType(attritem.Source, ColumnBinding).ColumnID & "]列！"
                                Else
                                    strsql = "insert into t_dimattrrollup(fdimattrid,fsourcetype,ffieldid,ftype)"
                                    strsql = strsql & " values(" & fdimattrid & "," & fsoursetype & "," & fieldid & ",2)"
                                    errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
                                    If errcode <> "" Then '如果有错误，则退出
                                        olap2metadata = errcode
                                        Exit Function
                                    End If
                                End If
                            End If
                        End If


                        '-----------------------------------------属性汇总rollup end---------------------------------------------
                    Next

                    ' Hierarchies come after all attributes so that each level can find its source
                    ' attribute among this dimension's t_dimattr rows by name.
                    For Each hierrmsy In msdimension.Hierarchies   '更新维度层次表
                        hirnm = hierrmsy.Name
                        trans = hierrmsy.Translations.FindByLanguage(cbo_lang)
                        If Not (trans Is Nothing) Then hierr = trans.Caption Else hierr = hirnm
                        strsql = "insert into t_dimhier(fdimid,fname,fname_e,fdesc)"
                        strsql = strsql & " values(" & dimid & ",'" & Replace(hirnm, "'", "''") & "','" & Replace(hierr, "'", "''") & "','" & _
                                 Replace(hirnm, "'", "''") & "')"
                        errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
                        If errcode <> "" Then '如果有错误，则退出
                            olap2metadata = errcode
                            Exit Function
                        End If
                        strsql = "select max(fid) from t_dimhier where fdimid=" & dimid & " and fname='" & Replace(hirnm, "'", "''") & "'"
                        hierrID = sqlexec.getsqlvalue(strsql, conndw, "integer")
                        ' lev restarts at 1 for every hierarchy, giving levels a 1-based forder in
                        ' the order the server lists them; a three-level hierarchy stores 1, 2 and
                        ' 3.
                        lev = 1
                        For Each tlevelsy In hierrmsy.Levels     '更新维度层次下级别表
                            lvnm = tlevelsy.Name
                            trans = tlevelsy.Translations.FindByLanguage(cbo_lang)
                            If Not (trans Is Nothing) Then lvcap = trans.Caption Else lvcap = lvnm

                            'get fsourcetype
                            '加子集查询
                            strsql = "select fid from t_dimattr where fname='" & Replace(CType(tlevelsy.SourceAttribute, NamedComponent).ToString, "'", "''") & "' and fdimid=" & dimid
                            ' The level's source attribute is matched by name within this
                            ' dimension; an attribute skipped above leaves no row for its levels
                            ' to match.
                            fdimattrid = sqlexec.getsqlvalue(strsql, conndw, "integer")

                            forder = lev
                            strsql = "insert into t_dimhierlevel(fhierid,fname,fname_e,fdesc,fsourceattrid,forder)"
                            strsql = strsql & " values(" & hierrID & ",'" & Replace(lvnm, "'", "''") & "','" & Replace(lvcap, "'", "''") & "','" & Replace(lvnm, "'", "''") & "'," & fdimattrid & "," & forder & ")"
                            errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
                            If errcode <> "" Then '如果有错误，则退出
                                olap2metadata = errcode
                                Exit Function
                            End If
                            lev = lev + 1
                        Next
                    Next
                End If
            Next

            '5. 立方体t_cube   t_cubemeasuregroup  t_cubemeasure t_dim t_cubedim t_dimattr  t_cubemgfactkey t_cubemgreference
            'OLAP中的Cube定义表
            ' 创建t_Cube表
            For Each mscube In msdb.Cubes
                cubenm = mscube.Name
                trans = mscube.Translations.FindByLanguage(cbo_lang)
                If Not (trans Is Nothing) Then cubecap = trans.Caption Else cubecap = cubenm

                'get cub dataviewid and connid
                strsql = "select b.fid from t_olapdsv a join t_datasourceview b on a.fdsvid=b.fid where b.fname='" & Replace(getArrValue(dsvname, mscube.DataSourceView.ToString), "'", "''") & "' and a.folapid=" & olapid
                ' As for dimensions, the cube's view and connection are resolved through dsvname
                ' and the views linked to this OLAP.
                dsvID = sqlexec.getsqlvalue(strsql, conndw, "integer")
                strsql = "select b.fconnid from t_olapdsv a join t_datasourceview b on a.fdsvid=b.fid where b.fname='" & Replace(getArrValue(dsvname, mscube.DataSourceView.ToString), "'", "''") & "' and a.folapid=" & olapid
                connid = sqlexec.getsqlvalue(strsql, conndw, "integer")

                strsql = "insert into t_cube(folapid,fname,fname_e,fdesc,fdsvid)"
                strsql = strsql & " values(" & olapid & ",'" & Replace(cubenm, "'", "''") & "','" & Replace(cubecap, "'", "''") & "','" & _
                 Replace(cubenm, "'", "''") & "'," & dsvID & ")"
                errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
                If errcode <> "" Then '如果有错误，则退出
                    olap2metadata = errcode
                    Exit Function
                End If
                ' Cubes are inserted one at a time, so the largest fid in this OLAP is the cube
                ' just written.
                strsql = "select max(fid) from t_cube where folapid=" & olapid
                cubeid = sqlexec.getsqlvalue(strsql, conndw, "integer")
                ' k counts the cube dimensions that matched an imported t_dim row; dimensions
                ' skipped in step 4 are left out of t_cubedim.
                k = 0


                'insert cube Dimension one by one t_cubedim
                For Each cdimension In mscube.Dimensions
                    ' Cube dimensions are matched to imported dimensions by name within this OLAP.
                    strsql = "select fid from t_dim where fname='" & Replace(cdimension.Name, "'", "''") & "' and folapid=" & olapid
                    fdimid = sqlexec.getsqlvalue(strsql, conndw, "integer")
                    If fdimid = 0 Then
                    Else
                        strsql = "insert into t_cubedim(fcubeid,fdimid)"
                        strsql = strsql & " values (" & cubeid & "," & fdimid & ")"
                        errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
                        If errcode <> "" Then '如果有错误，则退出
                            olap2metadata = errcode
                            Exit Function
                        End If
                        k = k + 1
                    End If
                Next


                ' A cube with no matching dimension is removed again together with any t_cubedim
                ' rows, and none of its measure groups are read.
                If k = 0 Then
                    strsql = "delete from t_cubedim where fcubeid=" & cubeid

                    strsql = strsql & " delete from t_cube where fid=" & cubeid
                    errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
                    If errcode <> "" Then '如果有错误，则退出
                        olap2metadata = errcode
                        Exit Function
                    End If
                Else



                    ' bgroup1 stays True for a measure group until a dimension reference or a
                    ' measure is stored for it, and bgroup2 stays True for the cube until some
                    ' group is kept. For example, if a cube's only group has no granularity match
                    ' and no resolvable measure, both stay True, so the group and then the cube
                    ' are deleted.
                    bgroup1 = True : bgroup2 = True

                    'measuregroup  cubemeasuregroup
                    For Each mgroupsy In mscube.MeasureGroups
                        mgroupnm = mgroupsy.Name
                        ' bgroup1 is reset for each group so that an earlier group's rows cannot
                        ' keep an empty later group.
                        bgroup1 = True
                        trans = mgroupsy.Translations.FindByLanguage(cbo_lang)
                        If Not (trans Is Nothing) Then mgroupcap = trans.Caption Else mgroupcap = mgroupnm

                        '度量值组表t_cubemeasuregroup，记录了度量值组基本信息（如名称和描述等）
                        strsql = "insert into t_cubemeasuregroup(fcubeid,fname,fname_e,fdesc)"
                        strsql = strsql & " values (" & cubeid & ",'" & Replace(mgroupnm, "'", "''") & "','" & Replace(mgroupcap, "'", "''") & "','" & _
                           Replace(mgroupnm, "'", "''") & "')"
                        errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
                        If errcode <> "" Then
                            olap2metadata = errcode
                            Exit Function
                        End If
                        ' The group just inserted is the latest for this cube, so its max(fid)
                        ' becomes the parent of its references and measures.
                        strsql = "select max(fid) from t_cubemeasuregroup where fcubeid=" & cubeid
                        mgroupID = sqlexec.getsqlvalue(strsql, conndw, "integer")
                        '创建度量值组与维度之间的关系

                        ' MeasureGroupDimension
                        For Each measuredim In mgroupsy.Dimensions     '等维度分析和非等维度分析
                            ' Measure group dimensions are told apart by their runtime type name;
                            ' only regular and reference dimensions are stored.
                            If (measuredim).GetType().ToString = "Microsoft.AnalysisServices.RegularMeasureGroupDimension" Then
                                regular = CType(measuredim, RegularMeasureGroupDimension)
                                fdimnm = regular.Dimension.Name

                                strsql = "select fid from t_dim where fname='" & Replace(fdimnm, "'", "''") & "' and folapid=" & olapid
                                ' Granularity attributes are looked up within this dimension's
                                ' imported attributes.
                                fdimid = sqlexec.getsqlvalue(strsql, conndw, "integer")

                                'dimension Attributes
                                For Each measuredimattr In regular.Attributes
                                    ' Only granularity attributes create a t_cubemgreference row,
                                    ' with ftype 1 and zero intermediate ids; an attribute not
                                    ' found in t_dimattr is reported and skipped.
                                    If measuredimattr.Type = MeasureGroupAttributeType.Granularity Then
                                        fdimattrnm = measuredimattr.Attribute.ToString
                                        strsql = "select fid from t_dimattr where fname='" & Replace(fdimattrnm, "'", "''") & "' and fdimid=" & fdimid
                                        fdimattrid = sqlexec.getsqlvalue(strsql, conndw, "integer")
                                        If fdimattrid = 0 Then
                                            TipMsg("维度[" & fdimnm & "]的属性[" & fdimattrnm & "]未找到！", Tips.错误)
                                        Else
                                            ' 创建关系t_cubemgreference
                                            strsql = "insert into t_cubemgreference(fmgid,fdimid,fdimattrid,finterdimid,finterdimattrid,ftype)"
                                            strsql = strsql & " values(" & mgroupID & "," & fdimid & "," & fdimattrid & ",0,0,1)"
                                            errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
                                            If errcode <> "" Then
                                                olap2metadata = errcode
                                                Exit Function
                                            End If

                                            bgroup1 = False
                                            ' The reference row just added is the parent of the
                                            ' fact key columns that follow.
                                            strsql = "select max(fid) from t_cubemgreference where fmgid=" & mgroupID
                                            mgid = sqlexec.getsqlvalue(strsql, conndw, "integer")
                                            '维度属性多列组合 MeasureGroupAttribute
                                            For Each keyitem In measuredimattr.KeyColumns     '实现KEY数值的多列组合

                                                ' Each key column of the granularity attribute
                                                ' becomes a t_cubemgfactkey row. The binding is read
                                                ' late-bound through Object for its TableID and
                                                ' ColumnID. The field is resolved first as a
                                                ' physical field (ftype 1) and then as a calculated
                                                ' column (ftype 2).
                                                Dim cb As Object = keyitem.Source
                                                laFeID = get_gentableid(cb.TableID.ToString.Replace("dbo_", ""), connid, conndw, projid)

                                                If laFeID = 0 Then
                                                    TipMsg("表[" & cb.TableID.ToString.Replace("dbo_", "") & "]未找到！", Tips.错误)
                                                Else

                                                    strsql = "select fid from t_fields where fname='" & Replace(cb.ColumnID, "'", "''") & "' and ftableid=" & laFeID
                                                    fieldid = sqlexec.getsqlvalue(strsql, conndw, "integer")


                                                    ftype = 1
                                                    '加子集查询
                                                    If fieldid = 0 Then
                                                        strsql = "select a.fid from t_dsvtablecalc  a join t_dsvtable b on a.fdsvtableid=b.fid where a.fname='" & Replace(cb.ColumnID, "'", "''") & "' and b.ftableid=" & laFeID
                                                        fieldid = sqlexec.getsqlvalue(strsql, conndw, "integer")
                                                        ftype = 2
                                                        If fieldid = 0 Then
                                                            TipMsg("表[" & cb.TableID.ToString.Replace("dbo_", "") & "]的字段[" & _
                                                                            cb.ColumnID & "]未找到！", Tips.错误)
                                                            Continue For
                                                        End If
                                                    End If

                                                    strsql = "insert into t_cubemgfactkey(fmgdimid,ftableid,ffieldid,fsourcetype)"
                                                    strsql = strsql & " values(" & mgid & "," & laFeID & "," & fieldid & "," & ftype & ")"
                                                    errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
                                                    If errcode <> "" Then
                                                        olap2metadata = errcode
                                                        Exit Function
                                                    End If
                                                End If

                                            Next


                                        End If
                                    End If

                                Next

                            End If


                            'ReferenceMeasureGroupDimension
                            If (measuredim).GetType().ToString = "Microsoft.AnalysisServices.ReferenceMeasureGroupDimension" Then
                                ' A reference dimension is stored with ftype 2. The row holds its
                                ' own key attribute plus the intermediate cube dimension and that
                                ' dimension's granularity attribute, through which it joins the
                                ' measure group.
                                ref = CType(measuredim, ReferenceMeasureGroupDimension)
                                dimenm = ref.Dimension.Name

                                strsql = "select fid from t_dim where fname='" & Replace(dimenm, "'", "''") & "' and folapid=" & olapid
                                dimid = sqlexec.getsqlvalue(strsql, conndw, "integer")
                                attrnm = ref.Dimension.KeyAttribute.Name
                                strsql = "select fid from t_dimattr where fname='" & Replace(attrnm, "'", "''") & "' and fdimid=" & dimid
                                fdimattrid = sqlexec.getsqlvalue(strsql, conndw, "integer")
                                '通过主键和外键关联
                                dimeatr = mscube.Dimensions.Find(ref.IntermediateCubeDimensionID).Dimension.Name
                                strsql = "select fid from t_dim where fname='" & Replace(dimeatr, "'", "''") & "' and folapid=" & olapid   'GranularityAttributeID 在IntermediateCubeDimensionID 维度中的唯一标识
                                dimeid = sqlexec.getsqlvalue(strsql, conndw, "integer")
                                ' IntermediateGranularityAttributeID is compared with
                                ' t_dimattr.fname within the intermediate dimension.
                                dimeattrnm = ref.IntermediateGranularityAttributeID
                                strsql = "select fid from t_dimattr where fname='" & Replace(dimeattrnm, "'", "''") & "'  and fdimid=" & dimeid
                                dimeattrid = sqlexec.getsqlvalue(strsql, conndw, "integer")

                                strsql = "insert into t_cubemgreference(fmgid,fdimid,fdimattrid,finterdimid,finterdimattrid,ftype)"
                                strsql = strsql & " values(" & mgroupID & "," & dimid & "," & fdimattrid & "," & dimeid & "," & dimeattrid & ",2)"
                                errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
                                If errcode <> "" Then
                                    olap2metadata = errcode
                                    Exit Function
                                End If
                                bgroup1 = False
                            End If


                        Next measuredim


                        For Each celsy In mgroupsy.Measures
                            celnm = celsy.Name
                            trans = celsy.Translations.FindByLanguage(cbo_lang)
                            If Not (trans Is Nothing) Then celcap = trans.Caption Else celcap = celnm


                            ' The measure source is split on dots into table and column, and the
                            ' table is resolved within the cube's connection.
                            tablecel = Split(celsy.Source.ToString, ".", , CompareMethod.Binary) '取表名
                            columnID = get_gentableid(tablecel(0).Replace("dbo_", ""), connid, conndw, projid)

                            If columnID = 0 Then
                                TipMsg("读取度量值[" & celnm & "]时出错：元数据中找不到对应表[" & tablecel(0).Replace("dbo_", "") & "]！", Tips.错误)
                            Else
                                'cell_factfieldid begin
                                ftableid = columnID
                                ' Only a source with both a table and a column part gets a field
                                ' lookup; any other measure is skipped without a row.
                                If tablecel.Length > 1 Then
                                    strsql = "select fid from t_fields where fname='" & Replace(tablecel(1), "'", "''") & "' and ftableid=" & columnID
                                    fieldid1 = sqlexec.getsqlvalue(strsql, conndw, "integer")
                                Else
                                    Continue For
                                End If
                                'cell_factfieldid end

                                aggfun = celsy.AggregateFunction.ToString
                                ' A measure is the default when DefaultMeasure equals its bare
                                ' name, or, ignoring case, its bracketed member name with any "]"
                                ' doubled. For a measure named Sales]Net the second form is
                                ' [Measures].[Sales]]Net].
                                If mscube.DefaultMeasure = celsy.Name OrElse String.Equals(mscube.DefaultMeasure, "[Measures].[" & celsy.Name.Replace("]", "]]") & "]", StringComparison.OrdinalIgnoreCase) Then bdefault = 1 Else bdefault = 0


                                ' Each measure row records the cube, the group, the source table
                                ' and field ids, and the aggregate function as its enum name.
                                strsql = "insert into t_cubemeasure(fcubeid,fmgid,ftableid,ffieldid,fname,fname_e,fdesc,fisdefault,faggfunction)"
                                strsql = strsql & " values(" & cubeid & "," & mgroupID & "," & columnID & "," & fieldid1 & ",'" & Replace(celnm, "'", "''") & "','" & Replace(celcap, "'", "''") & "','" & _
                                     Replace(celnm, "'", "''") & "'," & bdefault & ",'" & aggfun & "')"
                                errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
                                If errcode <> "" Then
                                    olap2metadata = errcode
                                    Exit Function
                                Else
                                    ' Storing a measure marks the group as kept.
                                    bgroup1 = False
                                End If
                            End If
                        Next
                        ' An empty group is deleted again. A kept group takes ftableid from one of
                        ' its measure rows and marks the cube as kept.
                        If bgroup1 Then
                            strsql = "delete from t_cubemeasuregroup where fid=" & mgroupID
                            sqlexec.executeSQLbyTran(strsql, conndw)
                        Else
                            strsql = "Update t_cubemeasuregroup set ftableid=(select top 1 ftableid from t_cubemeasure where fmgid=" & mgroupID & ") where fid=" & mgroupID
                            errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
                            If errcode <> "" Then
                                olap2metadata = errcode
                                Exit Function
                            End If
                            bgroup2 = False
                        End If
                    Next


                    ' A cube without a kept measure group is removed; otherwise its calculated
                    ' members are read from the MDX script.
                    If bgroup2 Then
                        strsql = "delete from t_cubedim where fcubeid=" & cubeid

                        strsql = strsql & " delete from t_cube where fid=" & cubeid
                        errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
                        If errcode <> "" Then '如果有错误，则退出
                            olap2metadata = errcode
                            Exit Function
                        End If
                    Else
                        '计算成员
                        'ftype    1---CREATE MEMBER   2--- CREATE CELL

                        If mscube.MdxScripts.Count = 0 Then

                        Else

                            ' Only the first command of the first MDX script is parsed. Its text
                            ' is split on semicolons, and the first and last pieces are skipped.
                            ' For "CALCULATE; CREATE MEMBER ...; CREATE CELL CALCULATION ...;" the
                            ' split gives four pieces, and indices 1 and 2 are examined.
                            strsql1 = mscube.MdxScripts(0).Commands(0)
                            cmdtxt1 = Split(strsql1.Text, ";", , CompareMethod.Binary)
                            For i = 1 To cmdtxt1.Length - 2
                                cmdtxt = cmdtxt1(i)
                                fformula = ""
                                fcalcname = ""
                                ' Defaults per statement: no formula, no name, visible, and an
                                ' empty non-empty behavior. A statement of neither kind keeps the
                                ' empty name and is not stored.
                                isvisible = 1  'visible
                                fnonempty = ""

                                If InStr(cmdtxt, "CREATE MEMBER", CompareMethod.Binary) > 0 Then
                                    ftype11 = 1
                                    ''CREATE MEMBER CURRENTCUBE.[MEASURES].[Measures 数值]
                                    indexf = cmdtxt.IndexOf("CURRENTCUBE.[MEASURES].")
                                    ' Only members created with the upper-case
                                    ' CURRENTCUBE.[MEASURES]. prefix are read; other CREATE MEMBER
                                    ' statements are skipped.
                                    If indexf < 0 Then Continue For
                                    ' 24 is the 23 characters of CURRENTCUBE.[MEASURES]. plus the
                                    ' opening bracket, so the name runs up to the next closing
                                    ' bracket: CURRENTCUBE.[MEASURES].[Profit] gives Profit.
                                    fcalcname = cmdtxt.Substring(indexf + 24, cmdtxt.IndexOf("]", indexf + 24) - indexf - 24)


                                    '转换mdx
                                    '规则
                                    '获取第一个as 与 开始行 与 第一个[ 位置
                                    '获取第一个format_string 开始行 第一个[ 位置
                                    '获取BACK_COLOR,font_colorback_color 、FORE_color 开始行和第一个【
                                    indexf = cmdtxt.IndexOf("AS ") + 3
                                    ' The formula starts after the first "AS " and ends at the
                                    ' position getmin folds from these seven keyword positions.
                                    ' Two characters before that position are dropped and
                                    ' surrounding commas trimmed, then sqlcode prepares the text
                                    ' for SQL.
                                    a1 = cmdtxt.IndexOf("FORMAT_STRING")
                                    a2 = cmdtxt.IndexOf("BACK_COLOR")
                                    a3 = cmdtxt.IndexOf("FORE_COLOR")
                                    a4 = cmdtxt.IndexOf("FONT_SIZE")
                                    a5 = cmdtxt.IndexOf("FONT_FLAGS")
                                    a6 = cmdtxt.IndexOf("NON_EMPTY_BEHAVIOR")
                                    a7 = cmdtxt.IndexOf("VISIBLE")

                                    index = getmin(getmin(getmin(getmin(getmin(getmin(a1, a2), a3), a4), a5), a6), a7)
                                    fformula = sqlcode(cmdtxt.Substring(indexf, index - indexf - 2).Trim(","), " ")

                                    ' A member counts as visible only when the text contains
                                    ' "VISIBLE = 1" with exactly those spaces; otherwise it is
                                    ' stored as hidden. The matched clause is removed from the
                                    ' working text.
                                    If cmdtxt.IndexOf("VISIBLE = 1") > 0 Then
                                        isvisible = 1
                                        cmdtxt = cmdtxt.Replace("VISIBLE = 1", "")
                                    Else
                                        isvisible = 0
                                        cmdtxt = cmdtxt.Replace("VISIBLE = 0", "")
                                    End If

                                    '字体转换

                                    If cmdtxt.IndexOf("FORMAT_STRING") > 0 Then
                                        indexf = cmdtxt.IndexOf("FORMAT_STRING") + 16
                                        excode = cmdtxt.Substring(indexf, cmdtxt.IndexOf("""", indexf) - indexf)

                                    Else
                                        excode = ""
                                    End If
                                    ' The non-empty behavior starts 23 characters after its
                                    ' keyword, three past the 20-character "NON_EMPTY_BEHAVIOR =",
                                    ' and runs to the next closing brace.
                                    If cmdtxt.IndexOf("NON_EMPTY_BEHAVIOR =") > 0 Then
                                        indexf = cmdtxt.IndexOf("NON_EMPTY_BEHAVIOR =") + 23
                                        fnonempty = cmdtxt.Substring(indexf, cmdtxt.IndexOf("}", indexf) - indexf)
                                    Else
                                        fnonempty = ""
                                    End If

                                ElseIf InStr(cmdtxt, "CREATE CELL CALCULATION", CompareMethod.Binary) > 0 Then
                                    ' A cell calculation is stored with ftype 2. It is named by
                                    ' the text inside its first pair of brackets, and everything
                                    ' after the first "FOR " is its formula.
                                    ftype11 = 2
                                    fcalcname = cmdtxt.Substring(cmdtxt.IndexOf("[") + 1, cmdtxt.IndexOf("]") - cmdtxt.IndexOf("[") - 1)

                                    indexf = cmdtxt.IndexOf("FOR ") + 4
                                    fformula = sqlcode(cmdtxt.Substring(indexf).Trim(), " ")

                                End If

                                ' Only statements with an extracted name become t_cubecalcmember
                                ' rows. fformula was already prepared by sqlcode, while the other
                                ' text values are quote-doubled here.
                                If Not fcalcname = "" Then


                                    strsql = "insert into t_cubecalcmember(fcubeid,fname,fname_e,fdesc,fformula,ftype,fisvisible,fnonempty) "
                                    strsql = strsql & " values(" & cubeid & ",'" & Replace(fcalcname, "'", "''") & "','" & Replace(fcalcname, "'", "''") & "','" & Replace(fcalcname, "'", "''") & "','" & fformula & "'," & ftype11 & "," & isvisible & ",'" & Replace(fnonempty, "'", "''") & "' )"
                                    errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
                                    If errcode <> "" Then
                                        olap2metadata = errcode
                                        Exit Function
                                    End If
                                End If
                            Next
                        End If
                    End If
                End If


            Next

            '6..插入用户角色
            If readrole Then

                ' Every role is first stored with fadmin 0; administrators are marked afterwards
                ' from the database permissions.
                For Each mrole In msdb.Roles  '角色列表
                    rolenm = mrole.Name
                    roledesc = mrole.Description

                    '获取一个角色的用户

                    rolefuser = ""
                    For Each mrolemember In mrole.Members
                        rolefuser &= mrolemember.Name & ","
                    Next
                    ' Member names are collected with a comma after each and the trailing comma
                    ' trimmed: members A and B give "A,B", and no members give an empty fntuser.
                    rolefuser = rolefuser.Trim(",")
                    strsql = "insert into t_olaprole(fname,fdesc,fntuser,folapid,fadmin)"
                    strsql = strsql & " values('" & Replace(rolenm, "'", "''") & "','" & Replace(roledesc, "'", "''") & "','" & Replace(rolefuser, "'", "''") & "'," & olapid & ",0)"
                    errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
                    If errcode <> "" Then '如果有错误，则退出
                        olap2metadata = errcode
                        Exit Function
                    End If
                Next


                'DatabasePermission
                For Each mpermission In msdb.DatabasePermissions
                    ' Roles are matched by name within this OLAP, so all roles are inserted before
                    ' database permissions can mark administrators.
                    If mpermission.Administer Then
                        strsql = "update t_olaprole set fadmin=1 where fname='" & Replace(mpermission.Role.Name, "'", "''") & "' and folapid=" & olapid
                        errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
                        If errcode <> "" Then
                            olap2metadata = errcode
                            Exit Function
                        End If
                    End If
                Next


                Dim columndimenspermission As AttributePermission
                Dim attributenm, allowedset, deniedset As String
                Dim decanadd, decanupdate As Boolean
                'for dimension
                For Each msdimension In msdb.Dimensions

                    dimenm = msdimension.Name  '获取维度权限

                    strsql = "select fid from t_dim where fname='" & Replace(dimenm, "'", "''") & "' and folapid=" & olapid
                    fdimid = sqlexec.getsqlvalue(strsql, conndw, "integer")

                    For Each dimensionpermission In msdimension.DimensionPermissions
                        ' Only dimension permissions with attribute permissions are stored;
                        ' fcubeid 0 marks these rows as dimension-wide rather than tied to a cube.
                        If dimensionpermission.AttributePermissions.Count = 0 Then

                        Else

                            strsql = "select fid from t_olaprole where fname='" & Replace(dimensionpermission.Role.Name, "'", "''") & "'and folapid=" & olapid
                            froleid = sqlexec.getsqlvalue(strsql, conndw, "integerr")

                            ' Read and Write are reduced to whether they are Allowed; concatenated
                            ' into SQL, the Booleans become the text True or False.
                            If dimensionpermission.Read.ToString = "Allowed" Then decanadd = True Else decanadd = False
                            If dimensionpermission.Write.ToString = "Allowed" Then decanupdate = True Else decanupdate = False

                            'cubeid等于0，则为维度权限
                            fcubeid = 0
                            'Attribute
                            For Each columndimenspermission In dimensionpermission.AttributePermissions
                                attributenm = columndimenspermission.Attribute.Name
                                strsql = "select fid from t_dimattr where fname='" & Replace(attributenm, "'", "''") & "' and fdimid=" & fdimid
                                fdimattrid = sqlexec.getsqlvalue(strsql, conndw, "integer")

                                allowedset = columndimenspermission.AllowedSet
                                deniedset = columndimenspermission.DeniedSet
                                ' An attribute permission with both sets empty adds nothing and is
                                ' skipped.
                                If allowedset = "" And deniedset = "" Then

                                    Continue For
                                End If
                                strsql = "insert into t_dimperm(froleid,fcubeid,fdimid,fdimattrid,fallowedset,fdeniedset,fread,fwrite)"
                                strsql = strsql & " values(" & froleid & "," & fcubeid & ",'" & fdimid & "','" & fdimattrid & "','" & Replace(allowedset, "'", "''") & "','" & Replace(deniedset, "'", "''") & "','" & decanadd & "','" & decanupdate & "')"
                                errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
                                If errcode <> "" Then
                                    olap2metadata = errcode
                                    Exit Function
                                End If
                            Next

                        End If
                    Next
                Next
                'cubecoll  CubePermission
                For Each mscube In msdb.Cubes
                    ' Each cube permission writes one row for cube-level read and write, then rows
                    ' for its cell and dimension permissions with the same role, cube and flags.
                    For Each mcubepermission In mscube.CubePermissions
                        strsql = "select fid from t_olaprole where fname='" & Replace(mcubepermission.Role.Name, "'", "''") & "'and folapid=" & olapid
                        froleid = sqlexec.getsqlvalue(strsql, conndw, "integerr")

                        ' The cube id is found by name within this OLAP; a cube removed above for
                        ' lacking dimensions or measures has no row to match.
                        strsql = "select fid from t_cube where fname='" & Replace(mscube.Name, "'", "''") & "'and folapid=" & olapid
                        fcubeid = sqlexec.getsqlvalue(strsql, conndw, "integerr")

                        If mcubepermission.Read.ToString = "Allowed" Then decanadd = True Else decanadd = False
                        If mcubepermission.Write.ToString = "Allowed" Then decanupdate = True Else decanupdate = False
                        'cube权限
                        fdimnm = ""
                        ' The cube-level row uses zero ids and empty sets, which sets it apart
                        ' from the attribute rows written below.
                        fdimid = 0
                        fieldnm = ""
                        fdimattrid = 0
                        allowedset = ""
                        deniedset = ""
                        strsql = "insert into t_dimperm(froleid,fcubeid,fdimid,fdimattrid,fallowedset,fdeniedset,fread,fwrite)"
                        strsql = strsql & " values(" & froleid & "," & fcubeid & ",'" & fdimid & "','" & fdimattrid & "','" & allowedset & "','" & deniedset & "','" & decanadd & "','" & decanupdate & "')"
                        errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
                        If errcode <> "" Then
                            olap2metadata = errcode
                            Exit Function
                        End If

                        'cubecell对象权限
                        For Each cubecellpermisson In mcubepermission.CellPermissions
                            fdimnm = "Measures"
                            ' Cell permissions are stored against the whole measures dimension
                            ' with 99999999 in both id columns, kept apart from real dimension
                            ' ids; the cell expression goes in fallowedset.
                            fdimid = 99999999  'measures 角色整体  应与维度的ID不同 99999999
                            fieldnm = "Measures"
                            fdimattrid = 99999999
                            allowedset = cubecellpermisson.Expression
                            deniedset = ""

                            strsql = "insert into t_dimperm(froleid,fcubeid,fdimid,fdimattrid,fallowedset,fdeniedset,fread,fwrite)"
                            strsql = strsql & " values(" & froleid & "," & fcubeid & ",'" & fdimid & "','" & fdimattrid & "','" & Replace(allowedset, "'", "''") & "','" & Replace(deniedset, "'", "''") & "','" & decanadd & "','" & decanupdate & "')"
                            errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
                            If errcode <> "" Then
                                olap2metadata = errcode
                                Exit Function
                            End If
                        Next

                        'cubedimension
                        For Each cubedimpermisson In mcubepermission.DimensionPermissions
                            fdimnm = cubedimpermisson.CubeDimension.Name  '获取cubedimension
                            strsql = "select fid from t_dim where fname='" & Replace(fdimnm, "'", "''") & "' and folapid=" & olapid
                            fdimid = sqlexec.getsqlvalue(strsql, conndw, "integer")
                            ' The Measures cube dimension is skipped here, since the cell
                            ' permission rows above already cover it.
                            If fdimnm = "Measures" Then Continue For
                            'Attribute
                            For Each columncubepermission In cubedimpermisson.AttributePermissions
                                fieldnm = columncubepermission.Attribute.Name '获取属性
                                strsql = "select fid from t_dimattr where fname='" & Replace(fieldnm, "'", "''") & "' and fdimid=" & fdimid
                                fdimattrid = sqlexec.getsqlvalue(strsql, conndw, "integer")

                                allowedset = columncubepermission.AllowedSet
                                deniedset = columncubepermission.DeniedSet
                                If allowedset = "" And deniedset = "" Then

                                    Continue For
                                End If
                                strsql = "insert into t_dimperm(froleid,fcubeid,fdimid,fdimattrid,fallowedset,fdeniedset,fread,fwrite)"
                                strsql = strsql & " values(" & froleid & "," & fcubeid & ",'" & fdimid & "','" & fdimattrid & "','" & Replace(allowedset, "'", "''") & "','" & Replace(deniedset, "'", "''") & "','" & decanadd & "','" & decanupdate & "')"
                                errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
                                If errcode <> "" Then
                                    olap2metadata = errcode
                                    Exit Function
                                End If
                            Next
                        Next

                    Next
                Next


            End If

            ' The statements are joined with line breaks and run in one call. Every t_tables row
            ' is first reset to other; tables used by attributes then become dimension tables, and
            ' tables used by measures become fact tables. The fact update runs later, so a table
            ' used by both ends as a fact table. Period and OLAP flags follow the type, and a
            ' dimension with any attribute of usage parent gets fdimtype Parent. None of these
            ' updates filter by project or OLAP.
            strsql = "update t_tables set ftype='其他表'" & vbNewLine & _
                      "update t_tables set ftype='维度表' where fid in (select distinct ftableid from t_dimattr)" & vbNewLine & _
                      "update t_tables set ftype='事实表' where fid in (select distinct ftableid from t_cubemeasure)" & vbNewLine & _
                      "update t_tables set fperiod=-1 where ftype='维度表'" & vbNewLine & _
                      "update t_tables set fperiod=1 where ftype='事实表'" & vbNewLine & _
                      "update t_tables set fisolap=1 where ftype in ('事实表','维度表')" & vbNewLine & _
                      "update t_dim set fdimtype='Parent' where fid in (select distinct fdimid from t_dimattr where fusage='parent')"


            errcode = sqlexec.executeSQLbyTran1(strsql, conndw)
            If errcode <> "" Then
                olap2metadata = errcode : Exit Function
            Else
                ' The success message appears only after the final reclassification has succeeded.
                TipMsg("读取OLAP成功！", Tips.提示)
            End If
        Catch ex As Exception
            ' The full exception text is shown to the user, while only its message is returned.
            TipMsg(ex.ToString, Tips.提示)
            olap2metadata = ex.Message
        End Try


    End Function
End Class
