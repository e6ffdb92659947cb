Imports Microsoft.AnalysisServices
Imports ADODB
Imports System.Data.OleDb

Partial Public Class ComClasstoOlap


#Region "创建ssas数据库"

    ''' <summary>
    ''' Removes permissions for one role, or for every role when rolename is empty, from each data
    ''' source, dimension and cube. It then removes the database permissions and finally the role
    ''' objects. Permissions are dropped before roles because they refer to the role being removed.
    ''' </summary>
    Private Sub delrole(ByVal db As Database, ByVal rolename As String)
        Dim cb As Cube
        Dim dim_c As CubeDimensionPermission
        Dim cp As CubePermission
        Dim dp As DatabasePermission
        Dim dimItem As Dimension
        Dim dimp As DimensionPermission
        Dim dsp As DataSourcePermission


        For Each ds As DataSource In db.DataSources
            If rolename = "" Then     '整体删除
                ' The loop bound is taken once before the loop, and each Drop removes the item
                ' from its collection, so item 0 is always the next one. For example, with 3
                ' permissions the loop runs for i = 0, 1 and 2, dropping the current first item
                ' each time and leaving the collection empty.
                For i As Short = 0 To ds.DataSourcePermissions.Count - 1
                    dsp = ds.DataSourcePermissions(0)
                    dsp.Drop()
                Next


            Else      '指定删除
                ' FindByRole returns Nothing when the role has no permission on this data source,
                ' so the role can be absent on some objects without error.
                dsp = ds.DataSourcePermissions.FindByRole(rolename)
                If Not dsp Is Nothing Then
                    dsp.Drop()
                End If
            End If


        Next

        For Each dimItem In db.Dimensions
            If rolename = "" Then
                '删除所有的权限
                For i As Short = 0 To dimItem.DimensionPermissions.Count - 1

                    dimp = dimItem.DimensionPermissions(0)
                    dimp.Drop()
                Next


            Else
                ' A dimension without a permission for this role is skipped.
                dimp = dimItem.DimensionPermissions.FindByRole(rolename)
                If Not dimp Is Nothing Then
                    dimp.Drop()
                End If


            End If

        Next


        For Each cb In db.Cubes
            If rolename = "" Then '整体删除
                For i As Short = 0 To cb.CubePermissions.Count - 1

                    ' The cube permission's nested cell and dimension permission entries are
                    ' emptied before Drop is called on the permission itself.
                    cp = cb.CubePermissions(0)

                    cp.CellPermissions.Clear()

                    For Each dim_c In cp.DimensionPermissions
                        dim_c.AttributePermissions.Remove(0)
                    Next dim_c

                    cp.DimensionPermissions.Clear()

                    cp.Drop()

                Next


            Else    ' 单个用户删除
                ' This does the same nested cleanup as the empty-name branch, but only for the
                ' single permission that belongs to the named role.
                cp = cb.CubePermissions.FindByRole(rolename)
                If Not cp Is Nothing Then

                    cp.CellPermissions.Clear()

                    For Each dim_c In cp.DimensionPermissions
                        dim_c.AttributePermissions.Remove(0)
                    Next dim_c

                    cp.DimensionPermissions.Clear()

                    cp.Drop()

                End If


            End If

        Next


        ' Database permissions are handled after the object permissions, which follow the same
        ' drop-index-zero pattern.
        If rolename = "" Then '整体删除

            For i As Short = 0 To db.DatabasePermissions.Count - 1
                db.DatabasePermissions(0).Drop()
            Next
        Else
            dp = db.DatabasePermissions.FindByRole(rolename)
            If Not dp Is Nothing Then
                dp.Drop()
            End If


        End If


        ' Roles are dropped last, once no data source, dimension, cube or database permission for
        ' them remains from the steps above.
        If rolename = "" Then
            For i As Short = 0 To db.Roles.Count - 1
                db.Roles(0).Drop()

            Next
        Else

            Dim tmpole As Role
            ' When the named role does not exist, nothing is dropped and the method ends quietly.
            tmpole = db.Roles.FindByName(rolename)
            If Not tmpole Is Nothing Then
                tmpole.Drop()

            End If


        End If


    End Sub

    ''' <summary>
    ''' Returns a connected Server, or Nothing after showing a message when the connection fails, so
    ''' callers must check for Nothing before use.
    ''' </summary>
    Public Function ServerConnect(ByVal servername As String) As Server
        Dim svr As New Server


        Dim connstr As String
        ' The server name is trimmed before it is placed in the connection string, so "  myserver
        ' " becomes "data source=myserver".
        connstr = "data source=" + servername.Trim
        Try
            svr.Connect(connstr)
        Catch e As Microsoft.AnalysisServices.AmoException
            AppHelper.TipMsg("AMO出错：" & e.ToString, AppHelper.Tips.提示)
            svr = Nothing
        Catch e As System.Exception

            AppHelper.TipMsg("一般错误： " & e.ToString, AppHelper.Tips.提示)
            svr = Nothing
        End Try
        Return svr
    End Function

    ''' <summary>
    ''' Returns Nothing when the server is Nothing, not connected, or when any step throws.
    ''' Otherwise it returns a new, empty database.
    ''' </summary>
    Public Function CreateDatabase(ByVal svr As Server, ByVal DatabaseName As String) As Database

        Dim ssasdb As Database = Nothing
        Try


            If Not svr Is Nothing Then
                If svr.Connected Then

                    ' Any existing database of the same name is dropped first, so every call
                    ' rebuilds the database from scratch and all its objects are lost.
                    ssasdb = svr.Databases.FindByName(DatabaseName)
                    If Not ssasdb Is Nothing Then
                        ssasdb.Drop()
                    End If

                    ssasdb = svr.Databases.Add(DatabaseName)
                    ' Update sends the new database to the server, so the data sources, views,
                    ' dimensions and cubes added later can be updated under it.
                    ssasdb.Update()

                End If

            End If
        Catch ex As Exception
            AppHelper.TipMsg("CreateDatabase发生错误：" & ex.ToString(), AppHelper.Tips.提示)
            ssasdb = Nothing
        End Try

        Return ssasdb

    End Function

    '创建ds

    Public Function CreateDataSource(ByVal db As Database, ByVal strDataSourceName As String, ByVal strConnectionString As String, ByVal ftype As String) As String
        Dim ds As DataSource
        Dim svr As Server

        svr = db.Parent

        Try
            ' An existing data source with the same name is replaced rather than reused.
            ds = db.DataSources.FindByName(strDataSourceName)
            If (Not (ds Is Nothing)) Then
                ds.Drop()
            End If

            ds = db.DataSources.Add(strDataSourceName)

            ' Only the exact value "MySqlClient" sets a managed provider. Every other ftype keeps
            ' the provider's default, which is chosen by the connection string alone.
            If ftype = "MySqlClient" Then
                ds.ManagedProvider = "MySql.Data.MySqlClient"
            End If




            ds.ConnectionString = strConnectionString
            ds.Update()

        Catch ex As Exception
            AppHelper.TipMsg("CreateDataSource发生错误：" & ex.ToString(), AppHelper.Tips.提示)
            ds = Nothing
        End Try

        ' Returns the data source name on success and an empty string on failure, so callers can
        ' tell the two apart.
        Return If(ds Is Nothing, "", ds.Name)

    End Function
    '创建dsv
    Public Function CreateDataSourceView(ByVal db As Database, ByVal conndw As String, ByVal olapid As Integer) As String
        ' cn reads the metadata tables in the conndw database. The OLE DB connection opened below
        ' reads the actual source tables.
        Dim cn As New ADODB.Connection

        Dim rs As Recordset
        Dim rstable As Recordset
        Dim rscalc As Recordset
        Dim sqlstr As String

        Dim dsvname As String
        '需要创建的dsv的名称和相应的数据源名称
        Try
            cn.Open(conndw)

            Dim dsvid As Integer

            Dim fkey_datasourcename As String
            ' Each row is one view assigned to this OLAP id, together with the name of the data
            ' source it uses. Each loop pass rebuilds one view.
            sqlstr = "select a.fid,a.fname,c.fname as fdatasourcename,c.ftype as fconntype from t_olapdsv a1 join t_datasourceview a on a1.fdsvid=a.fid join t_connstr c on a.fconnid=c.fid where a1.folapid=" & olapid
            rs = cn.Execute(sqlstr)

            While Not rs.EOF
                dsvname = rs.Fields("fname").Value
                fkey_datasourcename = rs.Fields("fdatasourcename").Value

                dsvid = rs.Fields("fid").Value

                Dim dsv As DataSourceView
                dsv = db.DataSourceViews.FindByName(dsvname)
                If Not dsv Is Nothing Then
                    dsv.Drop()
                End If

                dsv = db.DataSourceViews.Add(dsvname)
                ' The view is bound by the data source name from metadata. The data source must
                ' already exist under that identifier, or dsv.DataSource below has nothing to read
                ' the connection string from.
                dsv.DataSourceID = fkey_datasourcename

                ' A fresh DataSet is used, so tables, computed columns and relations are added to
                ' an empty schema.
                dsv.Schema = New System.Data.DataSet
                dsv.Schema.Locale = System.Globalization.CultureInfo.CurrentCulture
                ' Connect to the data source to be used for the DSV.
                Dim connection = System.Data.Common.DbProviderFactories.GetFactory("System.Data.OleDb").CreateConnection() : connection.ConnectionString = dsv.DataSource.ConnectionString
                ' The schema queries of AddTable and AddComputedColumn run on this connection,
                ' which is opened through the OLE DB factory whatever the data source type is.
                connection.Open()

                ' Populating the DSV with tables requires each 
                ' name of tables from database.
                sqlstr = "select b.fname,a.fid as fdsvtableid from t_dsvtable a join t_tables b on a.ftableid=b.fid where a.fdsvid=" & dsvid

                ' For each view table, the table schema is added first, then its computed columns,
                ' because AddComputedColumn adds columns to a table that must already be in
                ' dsv.Schema.
                rstable = cn.Execute(sqlstr)
                While Not rstable.EOF
                    AddTable(dsv, connection, rstable.Fields("fname").Value.ToString)

                    sqlstr = "select c.fid as ftableid,a.fname,a.fformula,c.fname as ftablename from t_dsvtablecalc a join t_dsvtable b on a.fdsvtableid=b.fid join t_tables c on  b.ftableid=c.fid  where a.fdsvtableid=" & rstable.Fields("fdsvtableid").Value

                    rscalc = cn.Execute(sqlstr)
                    While Not rscalc.EOF
                        ' Single quotes in the computed column name are doubled so the name stays
                        ' inside the SQL literal.
                        sqlstr = "select fname from t_fields where fname='" & Replace(rscalc.Fields("fname").Value.ToString, "'", "''") & "' and ftableid=" & rscalc.Fields("ftableid").Value
                        ' An empty result means no real field of this name exists in the table.
                        ' Only then is the computed column added, which avoids a duplicate column
                        ' name.
                        If sqlexec.getsqlvalue(sqlstr, conndw, "string") = "" Then

                            AddComputedColumn(dsv, connection, rscalc.Fields("ftablename").Value.ToString, rscalc.Fields("fname").Value.ToString, rscalc.Fields("fformula").Value.ToString)
                        End If
                        rscalc.MoveNext()

                    End While

                    rstable.MoveNext()
                End While

                '添加关系
                Dim i As Integer = 1
                ' Relation rows are grouped per source and destination table pair, and rcount is
                ' the number of column pairs. For example, two rows linking table 5 to table 8
                ' give one relation with two columns on each side.
                sqlstr = "select fsourcetableid,fdesttableid,count(*) as rcount from t_dsvtablerelation where fdsvid=" & dsvid & " group by fsourcetableid,fdesttableid"
                rstable = cn.Execute(sqlstr)

                While Not rstable.EOF
                    ' i starts at 1 and grows with each relation, which keeps generated relation
                    ' names distinct.
                    AddCompositeRelation(dsv, rstable.Fields("fsourcetableid").Value, rstable.Fields("fdesttableid").Value, dsvid, conndw, rstable.Fields("rcount").Value, i)
                    rstable.MoveNext()
                    i += 1
                End While


                ' The view is sent to the server only after all of its tables, columns and
                ' relations are in the schema.
                dsv.Update()

                rs.MoveNext()
            End While
            ' An empty string means success. On failure, the message is returned and also stored
            ' in errcode.
            Return ""
        Catch ex As Exception
            errcode = "CreateDataSourceView发生错误：" + ex.ToString
            Return errcode
        End Try

    End Function

    '创建dim
    Public Function CreateDimension(ByVal db As Database, ByVal conndw As String, ByVal isregisted As Integer, ByVal dimcount As Integer, ByVal ismultilanguage As Integer, ByVal olapid As Integer) As String
        ' t counts the dimensions built so far and starts at 1 for the first row.
        Dim t As Integer = 1
        Dim cn As New ADODB.Connection

        Dim rs_dim As Recordset
        Dim dim_name As String
        Dim sqlstr As String

        Dim dimItem As Dimension
        Dim rstemp As Recordset


        Try
            cn.Open(conndw)
            ' Rows are ordered by name, so when the count limit applies, the same dimensions are
            ' always chosen.
            sqlstr = "select a.fid,a.fname,a.fname_e,b.fname as fdsvname,a.fdimtype from t_dim a join t_datasourceview b on a.fdsvid=b.fid where a.folapid=" & olapid & " order by a.fname"

            rs_dim = cn.Execute(sqlstr)

            While Not rs_dim.EOF

                ' When isregisted is 0, at most dimcount dimensions are built. With dimcount 2,
                ' rows with t = 1 and 2 are built, and the loop exits at t = 3.
                If isregisted = 0 And t > dimcount Then
                    Exit While
                End If

                dim_name = rs_dim.Fields("fname").Value

                ' A dimension of the same name is dropped and rebuilt, so repeated runs replace
                ' it.
                dimItem = db.Dimensions.FindByName(dim_name)
                If Not dimItem Is Nothing Then
                    dimItem.Drop()
                End If

                dimItem = db.Dimensions.Add(dim_name)

                dimItem.Type = Microsoft.AnalysisServices.DimensionType.Regular
                dimItem.UnknownMember = Microsoft.AnalysisServices.UnknownMemberBehavior.Hidden
                dimItem.AttributeAllMemberName = "所有 " + dim_name
                dimItem.UnknownMemberName = "未知"

                ' A case-insensitive "time" marks a time dimension, and any other value makes it
                ' regular.
                If (rs_dim.Fields("fdimtype").Value).ToString.ToLower = "time" Then
                    dimItem.Type = DimensionType.Time
                Else
                    dimItem.Type = DimensionType.Regular
                End If

                ' Ignoring missing keys lets processing continue when fact or dimension rows
                ' reference unknown keys; those rows go to the hidden unknown member.
                Dim metaDataErrorHandling As ErrorConfiguration = New ErrorConfiguration()
                metaDataErrorHandling.KeyNotFound = ErrorOption.IgnoreError
                dimItem.ErrorConfiguration = metaDataErrorHandling
                If ismultilanguage = 1 Then
                    ' 1033 is the English (United States) locale. The English captions require
                    ' fname_e to be non-null when multilanguage is on.
                    Dim engTranslation As Translation = dimItem.Translations.Add(1033)
                    engTranslation.Caption = rs_dim.Fields("fname_e").Value
                    engTranslation = dimItem.AttributeAllMemberTranslations.Add(1033)
                    engTranslation.Caption = "All " & rs_dim.Fields("fname_e").Value
                    engTranslation = dimItem.UnknownMemberTranslations.Add(1033)
                    engTranslation.Caption = "Unknown"
                End If

                ' The dimension is bound to its view by name, so the view must already exist in
                ' the database.
                dimItem.Source = New DataSourceViewBinding(rs_dim.Fields("fdsvname").Value)
                dimItem.StorageMode = DimensionStorageMode.Molap

                ' Attributes are created before hierarchies because hierarchy levels refer to
                ' attributes through SourceAttributeID.
                CreateDimAttr(dimItem, cn, rs_dim.Fields("fid").Value, dim_name, db, ismultilanguage)

                CreateDimHier(dimItem, cn, rs_dim.Fields("fid").Value, ismultilanguage)


                ' Each dimension is sent to the server on its own. A failure stops the loop, and
                ' the remaining dimensions are not built.
                dimItem.Update()
                rs_dim.MoveNext()
                t = t + 1
            End While

            Return ""
        Catch ex As Exception
            Return "CreateDimension发生错误：" + ex.Message.ToString

        End Try


    End Function

    '创建cube 
    Public Function CreateCube(ByVal db As Database, ByVal olapid As Integer, ByVal conndw As String, ByVal isregisted As Integer, ByVal cubecount As Integer, ByVal ismultilanguage As Integer) As String
        ' Limits cube creation the same way CreateDimension limits dimensions, using isregisted
        ' and cubecount.
        Dim t As Integer = 1


        Dim cn As New ADODB.Connection

        Dim rs_cube As Recordset
        Dim rs_cubedim As Recordset
        Dim cube_name As String
        Dim sql As String
        Dim cubeItem As Cube
        Dim id_cube As Object
        Dim cubedim As Dimension

        Try
            cn.Open(conndw)
            ' There is no ORDER BY here, so which cubes fall within cubecount depends on the row
            ' order the database returns.
            sql = "select a.fid,a.fname,a.fname_e,b.fname as fdsvname from t_cube a join t_datasourceview b on a.fdsvid=b.fid where a.folapid=" & olapid
            rs_cube = cn.Execute(sql)

            While Not rs_cube.EOF


                If isregisted = 0 And t > cubecount Then
                    Exit While
                End If

                cube_name = rs_cube.Fields("fname").Value
                cubeItem = db.Cubes.FindByName(cube_name)
                ' The metadata id is read before any drop and is used for all child queries of
                ' this cube.
                id_cube = rs_cube.Fields("fid").Value
                If Not cubeItem Is Nothing Then
                    cubeItem.Drop()
                End If

                ' Any existing cube of the same name was dropped just above, so this adds a fresh
                ' cube.
                cubeItem = db.Cubes.Add(cube_name)
                cubeItem.Source = New DataSourceViewBinding(rs_cube.Fields("fdsvname").Value)

                cubeItem.StorageMode = StorageMode.Molap

                Dim metaDataErrorHandling As ErrorConfiguration = New ErrorConfiguration()
                metaDataErrorHandling.KeyNotFound = ErrorOption.IgnoreError
                cubeItem.ErrorConfiguration = metaDataErrorHandling

                If ismultilanguage = 1 Then


                    Dim engTranslation As Translation = cubeItem.Translations.Add(1033)
                    engTranslation.Caption = rs_cube.Fields("fname_e").Value

                End If
                'deal with dimensions in cube
                sql = "select b.fname,b.fname_e from t_cubedim a join t_dim b on a.fdimid=b.fid where a.fcubeid=" & id_cube
                rs_cubedim = cn.Execute(sql)

                While Not rs_cubedim.EOF

                    ' GetByName throws when the dimension does not exist, which aborts this call
                    ' with an error. Dimensions must therefore be created before cubes.
                    cubedim = db.Dimensions.GetByName(rs_cubedim.Fields("fname").Value)
                    ' The cube dimension reuses the database dimension's ID as its own ID, so
                    ' later lookups by that ID resolve to this dimension.
                    cubeItem.Dimensions.Add(cubedim.ID, cubedim.Name, cubedim.ID)

                    rs_cubedim.MoveNext()

                End While

                'deal with measures
                CreateMeasureGroup(cubeItem, id_cube, conndw, ismultilanguage)

                ' This runs after the measure groups are built, so it works on a cube that already
                ' has its measures.
                mdxscript2calculate(cubeItem, cn, id_cube, ismultilanguage)

                ' ExpandFull sends the cube together with its measure groups, partitions and other
                ' children in one request.
                cubeItem.Update(UpdateOptions.ExpandFull)

                rs_cube.MoveNext()
                t += 1
            End While

            Return ""
        Catch ex As Exception
            Return "CreateCube发生错误：" + ex.Message.ToString

        End Try

    End Function

#End Region

#Region "处理dsv的操作，添加table和relation和compupercolumn"
    Public Sub AddTable(ByVal dsv As DataSourceView, ByVal connection As System.Data.Common.DbConnection, ByVal tableName As String)
        Try
            ' WHERE 1=0 returns no rows, so only column metadata is fetched. The table is always
            ' looked up under the dbo schema.
            Dim sql As String = "SELECT * FROM dbo." + tableName + " WHERE 1=0"
            Dim adapter = System.Data.Common.DbProviderFactories.GetFactory("System.Data.OleDb").CreateDataAdapter() : adapter.SelectCommand = connection.CreateCommand() : adapter.SelectCommand.CommandText = sql
            ' FillSchema adds the table to dsv.Schema under tableName, including key information
            ' that later relations can use.
            Dim retrievedTables() As DataTable = adapter.FillSchema(dsv.Schema, SchemaType.Mapped, tableName)

            ' Get the retrieved table.
            Dim retrievedTable As DataTable = retrievedTables(0)

            ' Enrich the retrieved table with friendly name, etc.
            retrievedTable.ExtendedProperties.Add("TableType", "Table")
            ' These extended properties tell the view which source schema and table the DataTable
            ' maps to, and which name to show.
            retrievedTable.ExtendedProperties.Add("DbSchemaName", "dbo")
            retrievedTable.ExtendedProperties.Add("DbTableName", tableName)
            retrievedTable.ExtendedProperties.Add("FriendlyName", tableName)

            ' Clear the reference to the table.
            retrievedTable = Nothing
            ' Setting these to Nothing only releases the local references, while the table stays
            ' in dsv.Schema.
            retrievedTables = Nothing
            adapter = Nothing

        Catch ex As System.Exception
            ' Errors are only shown to the user, so the caller goes on. Later steps that need this
            ' table then fail on their own.
            AppHelper.TipMsg(ex.ToString(), AppHelper.Tips.提示)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a column whose value is computed by a SQL expression. Its data type is found by running
    ''' the expression against the source table.
    ''' </summary>
    Public Sub AddComputedColumn(ByVal dsv As DataSourceView, ByVal connection As System.Data.Common.DbConnection, ByVal tableName As String, ByVal computedColumnName As String, ByVal expression As String)

        Try
            ' A separate DataSet is used so the probe table never enters dsv.Schema. Only the
            ' computed column is moved across.
            Dim schemaTemp As DataSet = New DataSet
            schemaTemp.Locale = System.Globalization.CultureInfo.CurrentCulture

            ' For expression "price*qty", name "amount" and table "sales", the query is "SELECT
            ' price*qty AS amount FROM dbo.sales WHERE 1=0".
            Dim sql As String = "SELECT " + expression + " AS " + computedColumnName + " FROM dbo." + tableName + " WHERE 1=0"
            Dim adapter = System.Data.Common.DbProviderFactories.GetFactory("System.Data.OleDb").CreateDataAdapter() : adapter.SelectCommand = connection.CreateCommand() : adapter.SelectCommand.CommandText = sql
            ' The column has to be removed from this probe table before it can be added to the
            ' view table, since a DataColumn belongs to only one table.
            Dim retrievedTables() As DataTable = adapter.FillSchema(schemaTemp, SchemaType.Mapped, tableName)

            ' Get the retrieved table.
            Dim retrievedTable As DataTable = retrievedTables(0)

            ' Get the Computed Column.
            Dim retrievedColumn As DataColumn = retrievedTable.Columns(computedColumnName)

            ' Clear primary keys constraints etc. from the retrieved table because the computed column schema is not yet known.
            retrievedTable.Constraints.Clear()

            ' Remove the data column from the retrieved table.
            retrievedTable.Columns.Remove(retrievedColumn)

            ' Add properties to the named computed column - this data column is used to add to the table schema, as below.                         
            retrievedColumn.ExtendedProperties.Add("DbColumnName", computedColumnName)

            ' Add a computed column expression to the named computed column.
            retrievedColumn.ExtendedProperties.Add("ComputedColumnExpression", expression)

            ' This tells the DSV build process that this column can participate in a relationship.
            retrievedColumn.ExtendedProperties.Add("IsLogical", "True")

            ' Add the computed column data column to the table schema.
            dsv.Schema.Tables(tableName).Columns.Add(retrievedColumn)

            ' Clear references.
            retrievedColumn = Nothing
            ' These lines only release local references. The column remains in the view's table.
            retrievedTable = Nothing
            retrievedTables = Nothing
            adapter = Nothing
            schemaTemp = Nothing

        Catch ex As System.Exception
            ' When the expression is invalid, the message is shown and the view is left without
            ' this column.
            AppHelper.TipMsg(ex.ToString(), AppHelper.Tips.提示)
        End Try
    End Sub

    'add the relation
    Public Sub AddRelation(ByVal dsv As DataSourceView, ByVal fkTableName As String, ByVal fkColumnName As String, ByVal pkTableName As String, ByVal pkColumnName As String, ByVal i As Integer)

        ' The pk column is the parent and the fk column the child. True makes the relation create
        ' constraints, which requires the parent column values to be unique.
        Try
            ' Identify the referencing column in the DSV.
            Dim fkColumn As DataColumn = dsv.Schema.Tables(fkTableName).Columns(fkColumnName)

            ' Identify the referenced column in the DSV.
            Dim pkColumn As DataColumn = dsv.Schema.Tables(pkTableName).Columns(pkColumnName)
            ' create the relations
            dsv.Schema.Relations.Add("FK_" & fkTableName & "_" & fkColumnName & i.ToString(), pkColumn, fkColumn, True)

        Catch ex As Exception
            ' A missing table or column name raises an exception here, which is only shown to the
            ' user, and no relation is added.
            AppHelper.TipMsg(ex.ToString(), AppHelper.Tips.提示)
        End Try

    End Sub
#End Region

End Class
