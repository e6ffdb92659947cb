' Builds and refreshes Analysis Services OLAP databases from metadata tables read over ADODB,
' exposed to COM clients through fixed GUIDs. createolap reads each t_olap row for a project,
' connects to the server, and creates the destination database. It then adds data sources, the
' data source view, dimensions, cubes and roles in that order, and fully processes the result.
' updatedb reprocesses an existing database, and updaterole rebuilds roles on one. CreateRole
' turns t_olaprole and t_dimperm rows into role members plus database, data source, dimension,
' cube, attribute and cell permissions. Every public method reports through the shared errcode
' field: an empty string means success, otherwise it carries a message.
Imports System.Data.SqlClient
Imports ADODB
Imports Microsoft.AnalysisServices
Imports System.Security

<ComClass(ComClasstoOlap.ClassId, ComClasstoOlap.InterfaceId, ComClasstoOlap.EventsId)> _
Partial Public Class ComClasstoOlap
#Region " COM 注册 "
    'These  GUIDs provide the COM identity for this class 
    'and its COM interfaces. If you change them, existing 
    'clients will no longer be able to access the class.
    Public Const ClassId As String = "7BCE2A45-0558-4af1-BE0F-64B69E6E8FC3"
    Public Const InterfaceId As String = "C6C6BAEE-C4AA-4d96-8554-EA9AF62F6170"
    Public Const EventsId As String = "F07CA5B2-150B-4fb7-B663-60EE3633F7B7"
#End Region

#Region " COM对象的构建及初始化 "
    ' A creatable COM class must have a Public Sub New() 
    ' with no parameters. Otherwise, the class will not be 
    ' registered in the COM registry and cannot be created 
    ' via CreateObject.
    Public Sub New()
        MyBase.New()
    End Sub

#End Region

#Region " 错误输出 "
    ''' <summary>
    ''' Holds the last error text; each method assigns it and returns it, so its value after a call
    ''' reflects only the most recent operation on this instance.
    ''' </summary>
    Dim errcode As String
#End Region

    ''' <summary>
    ''' Returns "" after creating and processing every matching OLAP database, or an error message;
    ''' a failure in any build step before roles stops the whole run at that point.
    ''' </summary>
    Public Function createolap(ByVal servername As String, ByVal olapnamesource As String, ByVal olapnamedest As String, ByVal conndw As String, ByVal projid As Integer, Optional ByVal pwd As String = "") As String
        ' Passed to CreateCube unchanged, as defaultDeployMode is passed to CreateDimension; their
        ' meaning lies inside those helpers.
        Dim constart As Integer = 1
        Dim defaultDeployMode As Integer = 10
        Dim conn As New Connection
        Dim regcode As String
        Dim deploymode As Integer
        Dim defaultState As Integer
        Dim olapid As Integer
        Dim sqlstr As String
        Dim rs, connrs, dimrs As Recordset
        Dim db As Microsoft.AnalysisServices.Database
        Dim _Process As Microsoft.AnalysisServices.ProcessType
        Dim returnmsg As String
        Dim asserver As Microsoft.AnalysisServices.Server
        Dim dsname As String
        Dim connstr As String
        Dim datasourcetype As String
        Try
            ' Matching the fixed string sets deploymode to 1 without consulting readregistcode;
            ' otherwise the registration check on conndw decides between 1 and 0.
            If pwd = "YOUR_DEPLOY_PASSWORD" Then
                deploymode = 1
            Else
                If readregistcode("OL", conndw) = True Then
                    deploymode = 1
                Else
                    deploymode = 0
                End If
            End If

            defaultState = 1
            conn.Open(conndw)
            ' A nonempty name is matched with LIKE after doubling single quotes, so a name
            ' containing % or _ can select several t_olap rows; an empty name selects every row of
            ' the project.
            If olapnamesource <> "" Then
                sqlstr = "select * from t_olap where fprojid=" & projid & " and fname like '" & Replace(olapnamesource, "'", "''") & "'  order by fid"
            Else
                sqlstr = "select * from t_olap where fprojid=" & projid & " order by fid"
            End If
            rs = conn.Execute(sqlstr)
            ' No metadata rows means nothing is built, and the message is returned before any
            ' server connection is made.
            If rs.EOF Then
                errcode = "找不到名称[" & olapnamesource & "]的OLAP数据库元数据记录！"
                Return errcode
            End If
            ' Each t_olap row is built in turn, and every pass targets the same destination name
            ' olapnamedest.
            While Not rs.EOF
                olapid = rs.Fields("fid").Value

                'create database
                asserver = ServerConnect(servername)
                db = Nothing
                ' db stays Nothing when the server connection fails or is not connected.
                If Not (asserver Is Nothing) AndAlso asserver.Connected Then
                    db = CreateDatabase(asserver, olapnamedest)
                End If

                ' The join keeps only connection types of class 8 and follows a.fid order, so data
                ' sources are added in the order they were defined.
                sqlstr = "select b.fname,b.fconnstr,c.fname as ftype " & _
                        "from t_datasource a join t_connstr b on a.fconnid=b.fid join t_type c on b.ftype=c.fitemid " & _
                        "where c.fclassid=8 and a.folapid=" & olapid & _
                        " order by a.fid"
                connrs = conn.Execute(sqlstr)
                While Not connrs.EOF
                    dsname = connrs.Fields("fname").Value
                    connstr = connrs.Fields("fconnstr").Value
                    datasourcetype = CreateDataSource(db, dsname, connstr, connrs.Fields("ftype").Value)
                    connrs.MoveNext()
                End While
                ' The data source view is built only after all data sources exist, and dimensions
                ' and cubes follow in that order because each later step builds on the earlier
                ' ones.
                errcode = CreateDataSourceView(db, conndw, olapid)
                If errcode <> "" Then
                    Return errcode
                End If
                errcode = CreateDimension(db, conndw, deploymode, defaultDeployMode, defaultState, olapid)
                If errcode <> "" Then
                    Return errcode
                End If
                errcode = CreateCube(db, olapid, conndw, deploymode, constart, defaultState)
                If errcode <> "" Then
                    Return errcode
                End If

                ' A role error is shown as a tip but does not stop processing; a Nothing return
                ' from CreateRole compares equal to "" in VB, so it counts as success.
                errcode = CreateRole(db, olapid, conndw, deploymode)
                If errcode <> "" Then
                    AppHelper.TipMsg(errcode, AppHelper.Tips.错误)
                End If

                ' ProcessFull is run once per OLAP row, after roles are applied.
                _Process = Microsoft.AnalysisServices.ProcessType.ProcessFull
                db.Process(_Process)
                rs.MoveNext()
            End While
            ' Success is signalled by the tip and an empty return; callers test for "".
            AppHelper.TipMsg("创建成功！", AppHelper.Tips.提示)
            Return ""
        Catch ex As Exception
            errcode = "createolap发生错误：" & ex.Message.ToString
            Return errcode
        Finally
            ' Closes the ADODB connection on every exit path, including the early returns inside
            ' the loop.
            If conn.State <> ObjectStateEnum.adStateClosed Then conn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Returns "" after fully processing the named database, a not-found message when the server is
    ''' unreachable or lacks it, or the exception text.
    ''' </summary>
    Public Function updatedb(ByVal dbname As String, ByVal servername As String) As String
        Dim _Process As Microsoft.AnalysisServices.ProcessType
        Dim asserver As Microsoft.AnalysisServices.Server
        Dim assdb As Database
        'Update Database
        Try
            asserver = ServerConnect(servername)
            assdb = Nothing
            If Not (asserver Is Nothing) AndAlso asserver.Connected Then
                assdb = asserver.Databases.FindByName(dbname)
            End If
            ' A failed connection and a missing database produce the same message.
            If assdb Is Nothing Then
                errcode = "服务器：" & servername & "中找不到OLAP数据库：" & dbname
                Return errcode
            End If
            _Process = Microsoft.AnalysisServices.ProcessType.ProcessFull
            assdb.Process(_Process)

            errcode = ""
            Return errcode
        Catch ex As Exception
            errcode = "updatedb发生错误：" & ex.Message.ToString
            Return errcode
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds roles on an existing database: with roleid 0 every role of olapid is rebuilt,
    ''' otherwise only that role, replacing oldrolename.
    ''' </summary>
    Public Function updaterole(ByVal dbname As String, ByVal servername As String, ByVal olapid As Integer, ByVal conndw As String, ByVal isregisted As Integer, Optional ByVal oldrolename As String = "", Optional ByVal roleid As Integer = 0) As String
        Dim asserver As Microsoft.AnalysisServices.Server
        Dim assdb As Database
        asserver = ServerConnect(servername)
        assdb = Nothing
        If Not (asserver Is Nothing) AndAlso asserver.Connected Then
            assdb = asserver.Databases.FindByName(dbname)
        End If
        If assdb Is Nothing Then
            errcode = "服务器：" & servername & "中找不到OLAP数据库：" & dbname
            Return errcode
        End If
        errcode = CreateRole(assdb, olapid, conndw, isregisted, oldrolename, roleid)
        Return errcode
    End Function

    ''' <summary>
    ''' Rebuilds permissions from metadata for each selected role: members first, then database,
    ''' data source, dimension and cube levels, each object found-or-added so repeated runs update
    ''' rather than duplicate.
    ''' </summary>
    Public Function CreateRole(ByVal db As Database, ByVal olapid As Integer, ByVal conndw As String, ByVal isregisted As Integer, Optional ByVal oldrolename As String = "", Optional ByVal roleid As Integer = 0) As String
        'Create Role
        Dim conndw1 As New ADODB.Connection
        Dim role As Role
        Dim rs, rs1, ds, seta As Recordset
        Dim dsp As Microsoft.AnalysisServices.DataSourcePermission
        Dim sqlstr, zhi As String
        Dim zhiarray() As String
        Dim cube As Cube, cubedim As CubeDimension
        Dim cubt As Microsoft.AnalysisServices.CubeAttribute
        Dim dsource As Microsoft.AnalysisServices.DataSource
        Dim dimperm As Microsoft.AnalysisServices.CubeDimensionPermission
        Dim attperm As Microsoft.AnalysisServices.AttributePermission
        Dim cbper As Microsoft.AnalysisServices.CubePermission
        Dim dbper As Microsoft.AnalysisServices.DatabasePermission
        Dim dimension As Microsoft.AnalysisServices.Dimension
        Dim dimattribute As Microsoft.AnalysisServices.DimensionAttribute
        Dim dimname As String
        Dim dimid As Integer
        Dim attributename As String
        Dim dimpert As Microsoft.AnalysisServices.DimensionPermission
        Dim i As Short
        Dim cubename As String
        Try
            conndw1.Open(conndw)

            'delete users in role
            If roleid = 0 Then
                delrole(db, "")
                sqlstr = "select * from t_olaprole where folapid=" & olapid
            Else
                delrole(db, oldrolename)
                sqlstr = "select * from t_olaprole where folapid=" & olapid & " and fid=" & roleid
            End If

            rs = conndw1.Execute(sqlstr)
            While Not rs.EOF
                ' Find-or-add keeps the existing role object when the name is already present.
                role = db.Roles.FindByName(rs.Fields("fname").Value)
                If role Is Nothing Then
                    role = db.Roles.Add(rs.Fields("fname").Value)
                End If
                role.Description = rs.Fields("fdesc").Value
                ' fntuser is a comma-separated member list; "a,b" gives two members. Entries are
                ' not trimmed, and empty entries are skipped.
                zhi = rs.Fields("fntuser").Value.ToString
                zhiarray = zhi.Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries)
                ' Clearing first makes the member list match fntuser exactly, dropping members no
                ' longer listed.
                role.Members.Clear()
                For i = 0 To zhiarray.Length - 1
                    role.Members.Add(New Microsoft.AnalysisServices.RoleMember(zhiarray(i)))
                Next
                role.Update()

                'Server or database permission
                dbper = db.DatabasePermissions.FindByRole(role.Name)
                If dbper Is Nothing Then
                    dbper = db.DatabasePermissions.Add(role.Name)
                End If
                ' Admin roles get Administer only; other roles get Read and ReadDefinition on the
                ' database.
                If rs.Fields("fadmin").Value Then
                    dbper.Administer = True
                Else
                    dbper.Read = Microsoft.AnalysisServices.ReadAccess.Allowed
                    dbper.ReadDefinition = Microsoft.AnalysisServices.ReadDefinitionAccess.Allowed
                End If
                dbper.Update()

                'datasource permission
                For Each dsource In db.DataSources
                    dsp = dsource.DataSourcePermissions.FindByRole(role.Name)
                    If dsp Is Nothing Then
                        dsp = dsource.DataSourcePermissions.Add(role.Name)
                    End If
                    dsp.Read = Microsoft.AnalysisServices.ReadAccess.Allowed
                    dsp.ReadDefinition = Microsoft.AnalysisServices.ReadDefinitionAccess.Allowed
                    dsp.Update()
                Next

                'Dimension permission
                For Each dimension In db.Dimensions
                    dimpert = dimension.DimensionPermissions.FindByRole(role.Name)
                    If dimpert Is Nothing Then
                        dimpert = dimension.DimensionPermissions.Add(role.Name)
                    Else
                    End If
                    dimpert.Read = Microsoft.AnalysisServices.ReadAccess.Allowed


                    '注意：维度的权限应决定于立方体

                    sqlstr = "select fid from t_dim where fname='" & Replace(dimension.Name, "'", "''") & "' and folapid=" & olapid
                    ' The server dimension is tied to its metadata row by name within this OLAP,
                    ' so renaming either side breaks the link.
                    dimid = sqlexec.getsqlvalue(sqlstr, conndw, "integer")

                    sqlstr = "select * from t_dimperm where froleid=" & rs.Fields("fid").Value & " and fcubeid=0 and fdimid='" & dimid & "'"
                    ds = conndw1.Execute(sqlstr)
                    While Not ds.EOF
                        sqlstr = "select fname from t_dimattr where fid='" & ds.Fields("fdimattrid").Value & "' and fdimid=" & dimid
                        attributename = sqlexec.getsqlvalue(sqlstr, conndw, "string")

                        dimattribute = dimension.Attributes.GetByName(attributename)

                        attperm = dimpert.AttributePermissions.Find(dimattribute.ID)
                        If attperm Is Nothing Then
                            attperm = dimpert.AttributePermissions.Add(dimattribute.ID)
                        End If
                        attperm.VisualTotals = "1"
                        ' A nonempty allowed set wins; the denied set is applied only when the
                        ' allowed set is empty.
                        If ds.Fields("fallowedset").Value <> "" Then
                            attperm.AllowedSet = ds.Fields("fallowedset").Value
                        Else
                            attperm.DeniedSet = ds.Fields("fdeniedset").Value
                        End If
                        ds.MoveNext()
                    End While

                    dimpert.Update()
                Next

                ' Every existing cube permission for the role is removed first, so cubes no longer
                ' listed in t_dimperm lose access and the permissions below start empty.
                For Each cube In db.Cubes
                    cbper = cube.CubePermissions.FindByRole(role.Name)
                    If Not cbper Is Nothing Then
                        cube.CubePermissions.Remove(cbper)
                    End If
                Next
                'cube permission
                sqlstr = "select distinct fcubeid,fread from t_dimperm where froleid=" & rs.Fields("fid").Value & " and fcubeid<>0 and fdimid=0"
                rs1 = conndw1.Execute(sqlstr)
                While Not rs1.EOF
                    sqlstr = "select fname from t_cube where fid=" & rs1.Fields("fcubeid").Value & " and folapid=" & olapid
                    cubename = sqlexec.getsqlvalue(sqlstr, conndw, "string")

                    cube = db.Cubes.GetByName(cubename)

                    cbper = cube.CubePermissions.FindByRole(role.Name)
                    If cbper Is Nothing Then
                        cbper = cube.CubePermissions.Add(role.Name)
                    End If
                    If rs1.Fields("fread").Value Then
                        cbper.Read = Microsoft.AnalysisServices.ReadAccess.Allowed
                    Else
                        cbper.Read = Microsoft.AnalysisServices.ReadAccess.None
                    End If

                    ' This list includes the fdimid=0 row already used above; the test below skips
                    ' it.
                    sqlstr = "select distinct fdimid from t_dimperm where froleid=" & rs.Fields("fid").Value & " and fcubeid=" & rs1.Fields("fcubeid").Value
                    ds = conndw1.Execute(sqlstr)
                    While Not ds.EOF
                        If ds.Fields("fdimid").Value <> 0 Then
                            ' Rows with this fdimid add a Read cell permission whose expression is
                            ' that row's fallowedset value rather than a dimension permission.
                            If ds.Fields("fdimid").Value = 99999999 Then
                                sqlstr = "select fallowedset from t_dimperm where froleid=" & rs.Fields("fid").Value & " and fcubeid=" & rs1.Fields("fcubeid").Value & " and fdimid='" & ds.Fields("fdimid").Value & "'"
                                cbper.CellPermissions.Add(New Microsoft.AnalysisServices.CellPermission(Microsoft.AnalysisServices.CellPermissionAccess.Read, sqlexec.getsqlvalue(sqlstr, conndw, "string")))
                            Else
                                'Cube dimension permission
                                sqlstr = "select fname from t_dim where fid='" & ds.Fields("fdimid").Value & "' and folapid=" & olapid
                                dimname = sqlexec.getsqlvalue(sqlstr, conndw, "string")

                                cubedim = cube.Dimensions.GetByName(dimname)

                                ' Adding without a lookup works because the cube permission was
                                ' recreated empty above and DISTINCT yields each dimension once.
                                dimperm = cbper.DimensionPermissions.Add(cubedim.ID)
                                dimperm.Read = Microsoft.AnalysisServices.ReadAccess.Allowed

                                sqlstr = "select * from t_dimperm where froleid=" & rs.Fields("fid").Value & " and fcubeid=" & rs1.Fields("fcubeid").Value & " and fdimid='" & ds.Fields("fdimid").Value & "'"
                                seta = conndw1.Execute(sqlstr)
                                While Not seta.EOF

                                    'Cube dimension attribute permission
                                    sqlstr = "select fname from t_dimattr where fid='" & seta.Fields("fdimattrid").Value & "' and fdimid=" & ds.Fields("fdimid").Value
                                    attributename = sqlexec.getsqlvalue(sqlstr, conndw, "string")

                                    ' For Each leaves cubt on the last attribute when nothing
                                    ' matches, and Nothing when the dimension has no attributes,
                                    ' so the name is checked again below.
                                    For Each cubt In cubedim.Attributes
                                        If cubt.Attribute.Name = attributename Then Exit For
                                    Next
                                    If cubt Is Nothing OrElse cubt.Attribute.Name <> attributename Then
                                        Throw New Exception("立方体维度[" & dimname & "]中找不到属性[" & attributename & "]")
                                    End If
                                    'attribute permission
                                    attperm = dimperm.AttributePermissions.Find(cubt.AttributeID)
                                    If attperm Is Nothing Then
                                        attperm = dimperm.AttributePermissions.Add(cubt.AttributeID)
                                    End If
                                    attperm.VisualTotals = "1"
                                    If seta.Fields("fallowedset").Value <> "" Then
                                        attperm.AllowedSet = seta.Fields("fallowedset").Value
                                    Else
                                        attperm.DeniedSet = seta.Fields("fdeniedset").Value
                                    End If
                                    seta.MoveNext()
                                End While
                            End If

                        End If
                        ds.MoveNext()
                    End While

                    ' One Update sends the cube permission with all its dimension, attribute and
                    ' cell permissions together.
                    cbper.Update()
                    rs1.MoveNext()
                End While
                rs.MoveNext()
            End While
        Catch ex As Exception
            ' Any failure ends all remaining roles; roles updated earlier in the loop keep their
            ' changes.
            errcode = "CreateRole发生错误：" & ex.Message.ToString
            Return errcode
        Finally
            If conndw1.State <> ObjectStateEnum.adStateClosed Then conndw1.Close()
        End Try
    End Function

End Class
