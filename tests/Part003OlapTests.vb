' 003_dllpowerbidev2008: ComClasstoOlap as 008 drives it (build an OLAP database from metadata, list,
' reprocess, rebuild roles, read back, measure wizard) and its licence check, run unregistered.
Imports dllpowerbidev2008

Public Class Part003OlapTests

    ''' <summary>
    ''' Module codes passed to readregistcode in the licence test. Against a warehouse whose
    ''' userinfo has no registration code, each of the seven codes is expected to report False.
    ''' </summary>
    Private Shared ReadOnly Modules As String() = {"DV", "AD", "DT", "OL", "DE", "RS", "RT"}

    Shared Sub New()
        ' Runs once before any test in the class. It sets AMO_STANDIN_DATA to a new folder under
        ' the temp path, named with the first eight hex digits of a fresh GUID, so every run of
        ' the class gets a folder of its own.
        Environment.SetEnvironmentVariable("AMO_STANDIN_DATA", IO.Path.Combine(IO.Path.GetTempPath(), "t003olap_" & Guid.NewGuid().ToString("N").Substring(0, 8)))
    End Sub

    ' A source database (product dimension table, sales fact table) and metadata for OLAP "Sales":
    ' one data source view, 11 dimensions, 2 cubes, one measure group with a key, one role.
    Private Shared Function Metadata() As Warehouse
        ' The source database holds the real tables d_prod and f_sales that the metadata below
        ' points at. Chr(2) joins several statements into one Run call, as it does throughout
        ' these tests.
        Dim src As New Warehouse("t003src", False)
        src.Run("create table d_prod (fid int not null primary key, fname nvarchar(50))" & Chr(2) &
                "create table f_sales (fid int not null primary key, fprodid int, famount decimal(18,2))")
        ' The later inserts use literal ids, so the rows must go in this order. Connection 1, OLAP
        ' 1 and data source view 1 come first, then table d_prod=1 and f_sales=2, then fields 1
        ' fid, 2 fname, 3 fprodid and 4 famount. For example, the relation row links table 2 field
        ' 3 (f_sales.fprodid) to table 1 field 1 (d_prod.fid), and the measure uses field 4
        ' (famount).
        Dim w As New Warehouse("t003olap")
        ' The source database's connection string is embedded, so t_connstr row 1 is what lets the
        ' OLAP build and later read-backs reach the real tables.
        w.Run("insert into t_connstr (fname,fdesc,fconnstr,ftype,fsource,fprojid) values ('src','src','" & src.Conn & "','1',1,1)" & Chr(2) &
              "insert into t_olap (fname,fdesc,fserver,fversion,fprojid) values ('Sales','Sales','localhost','MSOLAP.3',1)" & Chr(2) &
              "insert into t_datasource (folapid,fconnid) values (1,1)" & Chr(2) &
              "insert into t_datasourceview (fname,fdesc,fconnid) values ('dsvSales','dsvSales',1)" & Chr(2) &
              "insert into t_olapdsv (folapid,fdsvid) values (1,1)" & Chr(2) &
              "insert into t_tables (fname,fdesc,fconnid,fprojid) values ('d_prod','d_prod',1,1)" & Chr(2) &
              "insert into t_tables (fname,fdesc,fconnid,fprojid) values ('f_sales','f_sales',1,1)" & Chr(2) &
              "insert into t_fields (ftableid,fname,fdatatype) values (1,'fid','int')" & Chr(2) &
              "insert into t_fields (ftableid,fname,fdatatype) values (1,'fname','nvarchar')" & Chr(2) &
              "insert into t_fields (ftableid,fname,fdatatype) values (2,'fprodid','int')" & Chr(2) &
              "insert into t_fields (ftableid,fname,fdatatype) values (2,'famount','decimal')" & Chr(2) &
              "insert into t_dsvtable (fdsvid,ftableid) values (1,1)" & Chr(2) &
              "insert into t_dsvtable (fdsvid,ftableid) values (1,2)" & Chr(2) &
              "insert into t_dsvtablecalc (fdsvtableid,fname,fname_e,fformula,fdesc) values (2,'fdouble','fdouble','famount*2','')" & Chr(2) &
              "insert into t_dsvtablerelation (fdsvid,fsourcetableid,fsourcefieldid,fsourcetype,fdesttableid,fdestfieldid,fdesttype) values (1,2,3,1,1,1,1)")
        ' Makes eleven dimensions, Dim01 to Dim11, all on d_prod. The unregistered build is
        ' expected to keep only ten of them and drop Dim11.
        For i = 1 To 11
            w.Run("insert into t_dim (fname,fname_e,fdesc,fdimtype,fdsvid,ftableid,folapid) values ('Dim" & i.ToString("00") & "','D" & i & "','','Regular',1,1,1)")
        Next
        ' The insert…select from t_dim gives each of the eleven dimensions a Product attribute
        ' keyed on field 1 and named by field 2. Only cube 1 has a measure group. The role lists
        ' two NT users joined by a comma. Of its two permission rows, fdimid 0 is the cube-wide
        ' read and the other carries an allowed set on Dim01.
        w.Run("insert into t_dimattr (fdimid,ftableid,fname,fname_e,fsourcetype,fkeyfieldid,fnamefieldid,forderby,fusage) select fid,1,'Product','Product',1,1,2,'name','key' from t_dim" & Chr(2) &
              "insert into t_dimattrkey (fdimattrid,ffieldid,fsourcetype) select fid,1,1 from t_dimattr" & Chr(2) &
              "insert into t_dimhier (fdimid,fname,fname_e,fdesc) values (1,'Products','Products','')" & Chr(2) &
              "insert into t_dimhierlevel (fhierid,fname,fname_e,fdesc,fsourceattrid,forder) values (1,'Product','Product','',1,1)" & Chr(2) &
              "insert into t_cube (folapid,fname,fname_e,fdesc,fdsvid) values (1,'SalesCube','Sales cube','',1)" & Chr(2) &
              "insert into t_cube (folapid,fname,fname_e,fdesc,fdsvid) values (1,'OtherCube','Other cube','',1)" & Chr(2) &
              "insert into t_cubedim (fcubeid,fdimid) values (1,1)" & Chr(2) &
              "insert into t_cubedim (fcubeid,fdimid) values (2,2)" & Chr(2) &
              "insert into t_cubemeasuregroup (fcubeid,fname,fname_e,fdesc,ftableid) values (1,'Sales','Sales','',2)" & Chr(2) &
              "insert into t_cubemeasure (fcubeid,fmgid,ftableid,ffieldid,fname,fname_e,fdesc,fisdefault,faggfunction) values (1,1,2,4,'Amount','Amount','',1,'sum')" & Chr(2) &
              "insert into t_cubemgreference (fmgid,fdimid,fdimattrid,ftype) values (1,1,1,1)" & Chr(2) &
              "insert into t_cubemgfactkey (fmgdimid,ftableid,ffieldid,fsourcetype) values (1,2,3,1)" & Chr(2) &
              "insert into t_olaprole (fname,fdesc,fntuser,folapid,fadmin) values ('Readers','readers','DOM\u1,DOM\u2',1,0)" & Chr(2) &
              "insert into t_dimperm (froleid,fcubeid,fdimid,fdimattrid,fread) values (1,1,0,0,1)" & Chr(2) &
              "insert into t_dimperm (froleid,fcubeid,fdimid,fdimattrid,fallowedset,fread) values (1,1,1,1,'{[Dim01].[Product].&[1]}',1)")
        Return w
    End Function

    ''' <summary>
    ''' Creates the object by ProgID and returns it as Object, so every call on it is late-bound and
    ''' is resolved by name at run time.
    ''' </summary>
    Private Shared Function Olap() As Object
        Return CreateObject("dllpowerbidev2008.ComClasstoOlap")
    End Function

    ''' <summary>
    ''' A fresh AMO Server is connected to localhost for each lookup. FindByName yields Nothing when
    ''' no database has that name.
    ''' </summary>
    Private Shared Function StoredDatabase(name As String) As Microsoft.AnalysisServices.Database
        Dim s As New Microsoft.AnalysisServices.Server()
        s.Connect("data source=localhost")
        Return s.Databases.FindByName(name)
    End Function

    <Fact>
    Public Sub CreateolapBuildsMeasuresFromTheWizardWithinTheUnregisteredLimits()
        Dim w = Metadata()
        Dim o = Olap()
        ' The wizard is given measure group 1, table 2 and field 4 (famount), and returns an empty
        ' string on success. The assertions below show what it writes: a sum measure, a companion
        ' count measure whose name ends in 计数, and calculated members such as year-to-date and
        ' previous-year over the hierarchy passed as [Time].[Calendar].
        Assert.Equal("", o.field2measure(1, 1, 2, 4, "销售额", "Sales", False, True, CShort(1), False, True, True, "[Time].[Calendar]", w.Conn))
        Assert.Equal("sum,count", w.Value("select faggfunction from t_cubemeasure where fname='销售额'") & "," & w.Value("select faggfunction from t_cubemeasure where fname='销售额计数'"))
        Assert.Equal("sum(ytd([Time].[Calendar]),[Measures].[销售额])", w.Value("select fformula from t_cubecalcmember where fname='本年累计销售额'"))
        Assert.Equal("(ParallelPeriod([Time].[Calendar].[年],1),[Measures].[销售额])", w.Value("select fformula from t_cubecalcmember where fname='上年销售额'"))
        ' Metadata inserts no calculated members, so all twenty come from this single wizard call.
        Assert.Equal("20", w.Value("select count(*) from t_cubecalcmember"))
        Using d As New Dialogs()
            ' The metadata record is looked up by the second argument ("Sales") and the database
            ' is built under the third ("SalesDB"). The missing-metadata test shows the error text
            ' naming the second argument. Success returns an empty string and shows exactly one
            ' message.
            Assert.Equal("", o.createolap("localhost", "Sales", "SalesDB", w.Conn, 1, Nothing))
            Assert.Equal("提示: 创建成功！", d.All)
        End Using
        Dim db = StoredDatabase("SalesDB")
        ' The unregistered limits show up here. Eleven metadata dimensions give ten built ones,
        ' Dim11 is the one left out, and only SalesCube of the two cubes is built.
        Assert.Equal(10, db.Dimensions.Count)
        Assert.Null(db.Dimensions.FindByName("Dim11"))
        Assert.Equal(1, db.Cubes.Count)
        Dim cube = db.Cubes(0)
        Assert.Equal("SalesCube", cube.Name)
        ' The three measures are Amount from Metadata, plus the wizard's 销售额 and its count
        ' measure.
        Assert.Equal(3, cube.MeasureGroups(0).Measures.Count)
        Assert.Contains("CREATE MEMBER CURRENTCUBE.[MEASURES].[本年累计销售额]", cube.MdxScripts(0).Commands(0).Text)
        Assert.Equal(2, db.Roles(0).Members.Count)
        Assert.Equal(Microsoft.AnalysisServices.AnalysisState.Processed, db.State)
    End Sub

    <Fact>
    Public Sub ListReprocessRolesAndReadBackAnOlapDatabase()
        Dim w = Metadata()
        Dim o = Olap()
        Using d As New Dialogs()
            Assert.Equal("", o.createolap("localhost", "Sales", "SalesRead", w.Conn, 1, Nothing))
        End Using
        ' getolapdatabase returns an ArrayList of the database names on the server.
        Assert.Contains("SalesRead", CType(o.getolapdatabase("localhost"), ArrayList).ToArray())
        Assert.Equal("", o.updatedb("SalesRead", "localhost"))

        ' Only the metadata changes here. updaterole must rebuild the stored role from it, so the
        ' role ends with the single new member in place of the two old ones.
        w.Run("update t_olaprole set fntuser='DOM\u3'")
        Assert.True(String.IsNullOrEmpty(o.updaterole("SalesRead", "localhost", 1, w.Conn, 0)))
        Dim role = StoredDatabase("SalesRead").Roles(0)
        Assert.Equal("DOM\u3", role.Members(0).Name)

        Using d As New Dialogs()
            ' The read-back finds dsvSales already in this warehouse and asks whether to add
            ' another view before reporting success.
            Assert.True(String.IsNullOrEmpty(o.olap2metadata("localhost", "SalesRead", w.Conn, 1, True)))
            Assert.Equal("询问: 已经存在数据源视图[dsvSales]，要另外新增吗？如果选择否，则启用现有的数据源视图！" & vbLf & "提示: 读取OLAP成功！", d.All)
        End Using
        ' The read-back writes a new t_olap row named after the database (SalesRead), apart from
        ' the original Sales row with id 1. The checks below therefore filter by this new id.
        Dim olapid = w.Value("select fid from t_olap where fname='SalesRead'")
        ' The read-back gives ten dimensions, not eleven, because the stored database holds only
        ' the ten that were built.
        Assert.Equal("10", w.Value("select count(*) from t_dim where folapid=" & olapid))
        Assert.Equal("SalesCube", w.Value("select fname from t_cube where folapid=" & olapid))
        Assert.Equal("DOM\u3", w.Value("select fntuser from t_olaprole where folapid=" & olapid))
        ' The filter fdimid<>0 selects the dimension-level permission and skips the cube-wide row.
        Assert.Equal("{[Dim01].[Product].&[1]}", w.Value("select fallowedset from t_dimperm a join t_olaprole b on a.froleid=b.fid where a.fdimid<>0 and b.folapid=" & olapid))
        Assert.Equal("famount*2", w.Value("select a.fformula from t_dsvtablecalc a join t_dsvtable b on a.fdsvtableid=b.fid join t_olapdsv c on b.fdsvid=c.fdsvid where c.folapid=" & olapid).Trim())
        ' Joins down from the new OLAP through cube, measure group and dimension reference to
        ' count the fact-key rows that were read back.
        Assert.Equal("1", w.Value("select count(*) from t_cubemgfactkey a join t_cubemgreference b on a.fmgdimid=b.fid join t_cubemeasuregroup c on b.fmgid=c.fid join t_cube d on c.fcubeid=d.fid where d.folapid=" & olapid))
    End Sub

    <Fact>
    Public Sub ReadingIntoAnotherWarehouseFetchesTheMissingTablesThroughComclasstometa()
        Dim w = Metadata()
        Using d As New Dialogs()
            Assert.Equal("", Olap().createolap("localhost", "Sales", "SalesCopy", w.Conn, 1, Nothing))
        End Using
        ' a warehouse that knows the connection but none of its tables
        Dim w2 As New Warehouse("t003olap2")
        ' w2 gets only the connection row, with the same connection string, so it has no t_tables
        ' or t_fields rows. The read-back must fetch them from the source database.
        w2.Run("insert into t_connstr (fname,fdesc,fconnstr,ftype,fsource,fprojid) values ('src','src','" & w.Value("select fconnstr from t_connstr") & "','1',1,1)")
        Using d As New Dialogs()
            ' With False as the last argument and no view in w2, the test expects no question,
            ' only the success message. The assertions that follow check that the fetched tables
            ' are typed as fact or dimension table and that the measure is linked to the fetched
            ' famount field.
            Assert.True(String.IsNullOrEmpty(Olap().olap2metadata("localhost", "SalesCopy", w2.Conn, 1, False)))
            Assert.Equal("提示: 读取OLAP成功！", d.All)
        End Using
        Assert.Equal("事实表", w2.Value("select ftype from t_tables where fname='f_sales'"))
        Assert.Equal("维度表", w2.Value("select ftype from t_tables where fname='d_prod'"))
        Assert.Equal("famount", w2.Value("select b.fname from t_cubemeasure a join t_fields b on a.ffieldid=b.fid"))
        Assert.Equal("10", w2.Value("select count(*) from t_dim"))
    End Sub

    <Fact>
    Public Sub MissingMetadataOrDatabasesAreReported()
        Dim w = Metadata()
        Dim o = CreateObject("dllpowerbidev.ComClasstoOlap")
        ' None of these entry points throws on an unknown name; each returns a message instead.
        ' createolap reports a missing metadata record, updatedb and updaterole report a database
        ' missing from the server, and olap2metadata reports a missing OLAP database.
        Assert.Equal("找不到名称[Nothing]的OLAP数据库元数据记录！", o.createolap("localhost", "Nothing", "X", w.Conn, 1, Nothing))
        Assert.Equal("服务器：localhost中找不到OLAP数据库：Nothing", o.updatedb("Nothing", "localhost"))
        Assert.Equal("服务器：localhost中找不到OLAP数据库：Nothing", o.updaterole("Nothing", "localhost", 1, w.Conn, 0))
        Assert.Equal("找不到OLAP数据库[Nothing]！", o.olap2metadata("localhost", "Nothing", w.Conn, 1, False))
    End Sub

    <Fact>
    Public Sub RereadingAnExistingOlapAsksFirstAndCancelKeepsTheMetadata()
        Dim w = Metadata()
        Dim o = Olap()
        Using d As New Dialogs()
            ' The database gets the same name as the metadata record, so olap2metadata finds an
            ' existing t_olap row called Sales and asks before re-reading.
            o.createolap("localhost", "Sales", "Sales", w.Conn, 1, Nothing)
        End Using
        ' Answering Cancel makes olap2metadata return an empty string and change nothing. t_dim
        ' keeps its original eleven rows instead of the ten a re-read would give.
        Using d As New Dialogs(Windows.Forms.DialogResult.Cancel)
            Assert.Equal("", o.olap2metadata("localhost", "Sales", w.Conn, 1, False))
            Assert.Equal("询问: 该OLAP数据库已经存在！重新读取吗?", d.All)
        End Using
        Assert.Equal("11", w.Value("select count(*) from t_dim"))
    End Sub

    <Fact>
    Public Sub UnregisteredLicenceGivesFalseForEveryModule()
        Dim w As New Warehouse("t003lic")
        ' An empty registcode is what makes this warehouse unregistered.
        Assert.Equal("", w.Value("select registcode from userinfo"))
        For Each m In Modules
            ' The late-bound call on a COM-created instance and the shared call through the class
            ' must agree for each module code.
            Assert.False(CBool(Olap().readregistcode(m, w.Conn)), m)
            Assert.False(ComClasstoOlap.readregistcode(m, w.Conn), m)
        Next
    End Sub
End Class
