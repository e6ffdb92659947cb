' 008_PowerBIDev (metadata designer): the OLAP database, data source view, dimension, cube, role and
' drill-through jobs from the program's start, against the SQL Server, AMO and ADOMD.NET stand-ins.
Imports System.Reflection
Imports System.Windows.Forms
Imports PowerBIDev
Imports T = Tests.Part008TablesTests

''' <summary>
''' Each test starts the program on a fresh Warehouse, builds its metadata with Metadata, drives
''' frmmain's private handlers by name, and checks the outcome in warehouse rows and in the database
''' stored on the Analysis Services server. Because handlers are called directly, their event
''' arguments are often Nothing or built by hand.
''' </summary>
Public Class Part008OlapTests

    ''' <summary>
    ''' A shared constructor runs once, before the first test of this class, so both variables hold
    ''' for every test here.
    ''' </summary>
    Shared Sub New()
        ' Logonserver takes the form "\\" plus the server name, as Windows sets it.
        Environment.SetEnvironmentVariable("Logonserver", "\\" & Warehouse.Server)
        ' The "N" format gives 32 hex digits without hyphens, and Substring keeps the first eight,
        ' so a path ends in a name such as "t008olap_1a2b3c4d". Each run therefore gets a folder
        ' name no earlier run used.
        Environment.SetEnvironmentVariable("AMO_STANDIN_DATA", IO.Path.Combine(IO.Path.GetTempPath(), "t008olap_" & Guid.NewGuid().ToString("N").Substring(0, 8)))
    End Sub

    ' ------------------------------------------------------------------ helpers

    Private Shared Function G(name As String) As Object
        ' Module1's fields are Shared, so GetValue takes Nothing as its target. GetField with only
        ' a name finds public fields only, and an unknown name makes the call fail with a
        ' NullReferenceException.
        Return GetType(frmmain).Assembly.GetType("PowerBIDev.Module1").GetField(name).GetValue(Nothing)
    End Function

    ''' <summary>
    ''' Searches only the direct children of node, not deeper levels.
    ''' </summary>
    Private Shared Function Child(node As TreeNode, text As String) As TreeNode
        ' First throws InvalidOperationException when no child has exactly this text, which fails
        ' the test at that step.
        Return node.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = text)
    End Function

    ''' <summary>
    ''' Setting the property through reflection goes around the property grid, so no
    ''' PropertyValueChanged handler runs and nothing is saved yet. Tests use it to preset values
    ''' that a later T.Edit or Run saves together.
    ''' </summary>
    Private Shared Sub SetProp(f As frmmain, objfield As String, name As String, value As Object)
        Dim o = Field(f, objfield)
        o.GetType().GetProperty(name).SetValue(o, value)
    End Sub

    ''' <summary>A source database (d_prod, f_sales with rows) and, in the started program's solution,
    ''' the metadata of OLAP database "Sales": its data source, a view over both tables with their
    ''' relation, dimension "Prod" (attribute and hierarchy), cube "SalesCube" with a measure group.</summary>
    Private Shared Function Metadata(w As Warehouse, f As frmmain) As String
        ' The source data lives in a second database. Only its connection string enters the
        ' warehouse, through t_connstr.
        Dim src As New Warehouse("t008src", False)
        ' Chr(2) joins several statements into one Run call. Product 1 is pen with a sale of 10,
        ' and product 2 is ink with a sale of 20.
        src.Run("create table d_prod (fid int not null primary key, fname nvarchar(50))" & Chr(2) &
                "create table f_sales (fid int not null primary key, fprodid int, famount decimal(18,2))" & Chr(2) &
                "insert into d_prod values (1,'pen')" & Chr(2) & "insert into d_prod values (2,'ink')" & Chr(2) &
                "insert into f_sales values (1,1,10)" & Chr(2) & "insert into f_sales values (2,2,20)")
        ' Every row tied to a project uses the started program's projid, so the form sees these
        ' rows as its own.
        Dim p = G("projid").ToString()
        ' ftype 1 is the data source type the query builder test relies on.
        w.Run("insert into t_connstr (fname,fdesc,fconnstr,ftype,fsource,fprojid) values ('src','src','" & src.Conn & "','1',1," & p & ")")
        Dim c = w.Value("select fid from t_connstr where fname='src'")
        w.Run("insert into t_olap (fname,fdesc,fserver,fversion,fprojid) values ('Sales','Sales','" & Warehouse.Server & "','MSOLAP.3'," & p & ")")
        Dim o = w.Value("select fid from t_olap where fname='Sales'")
        ' The data source ties OLAP database o to connection c, and view dsvSales reads through
        ' the same connection.
        w.Run("insert into t_datasource (folapid,fconnid) values (" & o & "," & c & ")" & Chr(2) &
              "insert into t_datasourceview (fname,fdesc,fconnid) values ('dsvSales','dsvSales'," & c & ")")
        Dim v = w.Value("select fid from t_datasourceview where fname='dsvSales'")
        w.Run("insert into t_olapdsv (folapid,fdsvid) values (" & o & "," & v & ")" & Chr(2) &
              "insert into t_tables (fname,fdesc,fconnid,fprojid) values ('d_prod','产品'," & c & "," & p & ")" & Chr(2) &
              "insert into t_tables (fname,fdesc,fconnid,fprojid) values ('f_sales','销售'," & c & "," & p & ")")
        ' w.Value returns text, so d and s are table ids as strings, ready for concatenation into
        ' later SQL.
        Dim d = w.Value("select fid from t_tables where fname='d_prod'"), s = w.Value("select fid from t_tables where fname='f_sales'")
        w.Run("insert into t_fields (ftableid,fname,fdesc,fdatatype) values (" & d & ",'fid','编号','int')" & Chr(2) &
              "insert into t_fields (ftableid,fname,fdesc,fdatatype) values (" & d & ",'fname','名称','nvarchar')" & Chr(2) &
              "insert into t_fields (ftableid,fname,fdesc,fdatatype) values (" & s & ",'fprodid','产品','int')" & Chr(2) &
              "insert into t_fields (ftableid,fname,fdesc,fdatatype) values (" & s & ",'famount','金额','decimal')" & Chr(2) &
              "insert into t_dsvtable (fdsvid,ftableid) values (" & v & "," & d & ")" & Chr(2) &
              "insert into t_dsvtable (fdsvid,ftableid) values (" & v & "," & s & ")")
        ' Looks up a field id from a table id and a field name, for the relation, key and measure
        ' rows below.
        Dim fid = Function(t As String, n As String) w.Value("select fid from t_fields where ftableid=" & t & " and fname='" & n & "'")
        ' This relation, from f_sales.fprodid to d_prod.fid, is the source of the join in the
        ' query builder SQL and of the where clause in the drill SQL asserted later.
        w.Run("insert into t_dsvtablerelation (fdsvid,fsourcetableid,fsourcefieldid,fsourcetype,fdesttableid,fdestfieldid,fdesttype) values (" & v & "," & s & "," & fid(s, "fprodid") & ",1," & d & "," & fid(d, "fid") & ",1)" & Chr(2) &
              "insert into t_dim (fname,fname_e,fdesc,fdimtype,fdsvid,ftableid,folapid) values ('Prod','Prod','','Regular'," & v & "," & d & "," & o & ")")
        Dim dm = w.Value("select fid from t_dim where fname='Prod'")
        ' Attribute Product takes its key from d_prod.fid and its name from d_prod.fname, and its
        ' usage is 'key'.
        w.Run("insert into t_dimattr (fdimid,ftableid,fname,fname_e,fsourcetype,fkeyfieldid,fnamefieldid,forderby,fusage) values (" & dm & "," & d & ",'Product','Product',1," & fid(d, "fid") & "," & fid(d, "fname") & ",'name','key')")
        Dim a = w.Value("select fid from t_dimattr where fdimid=" & dm)
        w.Run("insert into t_dimattrkey (fdimattrid,ffieldid,fsourcetype) values (" & a & "," & fid(d, "fid") & ",1)" & Chr(2) &
              "insert into t_dimhier (fdimid,fname,fname_e,fdesc) values (" & dm & ",'Products','Products','')")
        ' The hierarchy's only level, with order 1, is built on attribute a. Cube SalesCube uses
        ' the same view v.
        w.Run("insert into t_dimhierlevel (fhierid,fname,fname_e,fdesc,fsourceattrid,forder) values (" & w.Value("select fid from t_dimhier where fdimid=" & dm) & ",'Product','Product',''," & a & ",1)" & Chr(2) &
              "insert into t_cube (folapid,fname,fname_e,fdesc,fdsvid) values (" & o & ",'SalesCube','SalesCube',''," & v & ")")
        Dim cb = w.Value("select fid from t_cube where folapid=" & o)
        w.Run("insert into t_cubedim (fcubeid,fdimid) values (" & cb & "," & dm & ")" & Chr(2) &
              "insert into t_cubemeasuregroup (fcubeid,fname,fname_e,fdesc,ftableid) values (" & cb & ",'Sales','Sales',''," & s & ")")
        Dim mg = w.Value("select fid from t_cubemeasuregroup where fcubeid=" & cb)
        ' Amount sums f_sales.famount and is the default measure, and the reference ties measure
        ' group Sales to dimension Prod through attribute a.
        w.Run("insert into t_cubemeasure (fcubeid,fmgid,ftableid,ffieldid,fname,fname_e,fdesc,fisdefault,faggfunction) values (" & cb & "," & mg & "," & s & "," & fid(s, "famount") & ",'Amount','Amount','',1,'sum')" & Chr(2) &
              "insert into t_cubemgreference (fmgid,fdimid,fdimattrid,ftype) values (" & mg & "," & dm & "," & a & ",1)")
        ' The fact key joins the measure group's dimension reference to f_sales.fprodid.
        w.Run("insert into t_cubemgfactkey (fmgdimid,ftableid,ffieldid,fsourcetype) values (" & w.Value("select fid from t_cubemgreference where fmgid=" & mg) & "," & s & "," & fid(s, "fprodid") & ",1)")
        ' The menu tree is reloaded from the warehouse so that T.Find can reach the nodes for the
        ' rows inserted above.
        Run(f, "refreshtvwmenu", New Object() {Nothing})
        ' Returns the fid of "Sales" as text, which callers compare with fids read later.
        Return o
    End Function

    ''' <summary>Generates "Sales" on the stand-in server as the 生成OLAP page does.</summary>
    Private Shared Sub Generate(f As frmmain)
        ' The right click selects the database node, which the menu handler then acts on.
        T.Click(f, T.Find(f, "OLAP数据库：Sales"), MouseButtons.Right)
        Run(f, "menu生成OLAP_click")
        ' The server name is written straight into the object on the 生成OLAP page before the
        ' toolbar runs the generation.
        SetProp(f, "my生成OLAP信息", "OLAP服务器名称", Warehouse.Server)
        Using New T.Modals()
            Run(f, "ToolBar_GenerationOLAPobj_Click")
        End Using
    End Sub

    ' ------------------------------------------------------------------ 1. OLAP databases

    <Fact>
    Public Sub OlapDatabase_AddEditGenerateProcessReadDelete()
        ' Every test has its own warehouse name, so tests do not share metadata rows.
        Dim w As New Warehouse("t008olap")
        Dim f = T.Start(w)
        Try
            ' The first fid is kept so the read back at the end can be shown to create a new row.
            Dim sales = Metadata(w, f)
            ' add: unregistered, a solution holds at most two
            T.Click(f, T.Find(f, "OLAP数据库元数据"), MouseButtons.Right)
            Run(f, "menu新增OLAP_click")
            Using m As New T.Modals()
                ' The first add makes the second database. This second call is refused with the
                ' purchase message, so the count stays at two.
                Run(f, "menu新增OLAP_click")
                Assert.Contains("请购买软件后使用", m.All)
            End Using
            Assert.Equal("2", w.Value("select count(*) from t_olap"))
            ' edit it in its property grid
            T.Click(f, T.Find(f, "OLAP数据库：新OLAP"))
            ' T.Edit changes 说明 through PropertyGrid5, and the assert below checks that the change
            ' was saved to t_olap.fdesc.
            T.Edit(f, "myOLAP数据库属性", "PropertyGrid5", "说明", "第二库")
            Assert.Equal("第二库", w.Value("select fdesc from t_olap where fname='新OLAP'"))
            ' generate "Sales" on the server, then process it
            Generate(f)
            ' Generation leaves "Sales" on the server already processed, before the menu processes
            ' it again.
            Assert.Equal(Microsoft.AnalysisServices.AnalysisState.Processed, StoredDatabase("Sales").State)
            T.Click(f, T.Find(f, "OLAP数据库：Sales"), MouseButtons.Right)
            Using m As New T.Modals()
                Run(f, "menu处理对象_click")
                ' Equal, not Contains, so processing must raise this one message and nothing else.
                Assert.Equal("提示: 成功处理！", m.All)
            End Using
            ' delete the new one, then read "Sales" back over its metadata (a third database would be refused)
            T.Click(f, T.Find(f, "OLAP数据库：新OLAP"), MouseButtons.Right)
            Using New T.Modals()
                Run(f, "menu删除OLAP_click")
            End Using
            Assert.Equal("0", w.Value("select count(*) from t_olap where fname='新OLAP'"))
            ' Reading back builds fresh metadata rows from the server. The new t_olap fid differs
            ' from sales, and the cube hangs under the new fid.
            Run(f, "menu读取OLAP_click")
            SetProp(f, "myOLAP数据库信息", "OLAP服务器", Warehouse.Server)
            SetProp(f, "myOLAP数据库信息", "OLAP数据库名称", "Sales")
            Using m As New T.Modals()
                Run(f, "ToolBar_ReadOLAPobj_Click")
                Assert.Contains("读取OLAP成功", m.All)
            End Using
            Dim again = w.Value("select fid from t_olap where fname='Sales'")
            Assert.NotEqual(sales, again)
            Assert.Equal("SalesCube", w.Value("select fname from t_cube where folapid=" & again))
            Assert.Equal("OLAP数据库：Sales", T.Find(f, "OLAP数据库：Sales").Text)
        Finally
            ' The form is disposed in Finally, so a failed assert still closes it.
            f.Dispose()
        End Try
    End Sub

    ' ------------------------------------------------------------------ 2. data source views

    <Fact>
    Public Sub DataSourceView_QueryBuilderPanoramaTablesRelationCalcDelete()
        Dim w As New Warehouse("t008dsv")
        Dim f = T.Start(w)
        Try
            Metadata(w, f)
            ' the query builder of dsvSales (a data source of ftype 1): tick fields, sort, build, run
            T.Click(f, T.Find(f, "数据源视图：dsvSales"))
            Dim built As String = Nothing, result As DataTable = Nothing
            Using m As New T.Modals()
                m.OnForm = Sub(form)
                               ' Nodes(0) is d_prod and Nodes(1) is f_sales. The builder adds the
                               ' ticked fields, and the double click makes famount the sort field.
                               Dim fields = Ctl(Of TreeView)(form, "tvwFields")
                               Child(fields.Nodes(0), "fname").Checked = True
                               Child(fields.Nodes(1), "famount").Checked = True
                               Run(form, "Field_DoubleClick", fields, New TreeNodeMouseClickEventArgs(Child(fields.Nodes(1), "famount"), MouseButtons.Left, 2, 0, 0))
                               ' query is a private instance field of the builder form, hence the
                               ' NonPublic and Instance flags.
                               Dim q = form.GetType().GetField("query", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form)
                               q.GetType().GetProperty("排序类型").SetValue(q, "降序")
                               ' btnSQL writes the statement to txtSQL, and btnRun loads the
                               ' result grid from the source database.
                               Ctl(Of Button)(form, "btnSQL").PerformClick()
                               built = Ctl(Of RichTextBox)(form, "txtSQL").Text
                               Ctl(Of Button)(form, "btnRun").PerformClick()
                               result = CType(Ctl(Of DataGridView)(form, "dgvResult").DataSource, DataTable)
                               form.Close()
                           End Sub
                ' Clicking the toolbar button opens the builder, and the OnForm callback above
                ' runs on it. An empty m.All means no message was shown.
                Ctl(Of ToolStrip)(f, "ToolStrip1").Items("ToolStripButton37").PerformClick()
                Assert.Equal("", m.All)
            End Using
            Assert.Equal("select d_prod.fname,f_sales.famount" & vbCrLf & " from d_prod" & vbCrLf & " join f_sales on f_sales.fprodid=d_prod.fid" & vbCrLf & " order by f_sales.famount desc", built)
            ' The descending order on famount puts ink (20) before pen (10).
            Assert.Equal({"ink", "pen"}, result.Rows.Cast(Of DataRow)().Select(Function(r) r(0).ToString()).ToArray())
            ' the panorama view: both tables and their relation
            Dim tables As String() = Nothing, relations As String() = Nothing
            Using m As New T.Modals()
                m.OnForm = Sub(form)
                               ' Each table list on the panorama form is read as its first column
                               ' header and its item count.
                               tables = form.Controls(0).Controls.OfType(Of ListView)().Select(Function(l) l.Columns(0).Text & ":" & l.Items.Count).ToArray()
                               relations = Ctl(Of ListBox)(form, "lstRelation").Items.Cast(Of String)().ToArray()
                               form.Close()
                           End Sub
                Run(f, "ToolStripButton34_Click")
            End Using
            Assert.Equal({"d_prod:2", "f_sales:2"}, tables)
            Assert.Equal({"f_sales.fprodid=d_prod.fid"}, relations)
            ' a new view with both tables, a relation and a named calculation, then deleted with them
            T.Click(f, T.Find(f, "数据源视图：dsvSales").Parent, MouseButtons.Right)
            ' The right click on the parent of dsvSales selects the view folder that the add menu
            ' works on.
            Run(f, "menu新增数据源视图_click")
            Dim dsv = w.Value("select fid from t_datasourceview where fname='新数据源视图'")
            Dim lv5 = Ctl(Of ListView)(f, "ListView5")
            For Each table In {"d_prod", "f_sales"}
                ' Both tables are selected before a single menu call adds them to the new view.
                lv5.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = table).Selected = True
            Next
            Run(f, "menu添加到视图_click")
            Assert.Equal("2", w.Value("select count(*) from t_dsvtable where fdsvid=" & dsv))
            ' relation by drag: f_sales into the source list, d_prod into the destination list, then
            ' field fprodid onto fid; Form5 shows the pair and saves it
            Pick(f, "ListView4", "f_sales")
            Run(f, "ListView6_DragDrop", Nothing, Nothing)
            Pick(f, "ListView4", "d_prod")
            Run(f, "ListView7_DragDrop", Nothing, Nothing)
            ' The destination field is selected in ListView7 and the source field in ListView6.
            ' The next drop on ListView7 then opens Form5 for that pair.
            Ctl(Of ListView)(f, "ListView7").Items.Cast(Of ListViewItem)().First(Function(i) i.Text = "fid").Selected = True
            Pick(f, "ListView6", "fprodid")
            Dim shown As String = Nothing
            Using m As New T.Modals()
                m.OnForm = Sub(form)
                               shown = Ctl(Of Label)(form, "Label1").Text & "|" & Ctl(Of Label)(form, "Label2").Text
                               ' Button1 on Form5 confirms the pair, and the relation is saved and
                               ' appended to RichTextBox4.
                               Ctl(Of Button)(form, "Button1").PerformClick()
                           End Sub
                Run(f, "ListView7_DragDrop", Nothing, Nothing)
            End Using
            Assert.Equal("来源表：f_sales|目标表：d_prod", shown)
            Assert.Equal("f_sales.fprodid=d_prod.fid ", Ctl(Of RichTextBox)(f, "RichTextBox4").Text)
            Assert.Equal("1", w.Value("select count(*) from t_dsvtablerelation where fdsvid=" & dsv))
            ' a named calculation on the source table
            T.SetField(f, "Sourcelistview1", Ctl(Of ListView)(f, "ListView6"))
            T.SetField(f, "calctableid", CInt(w.Value("select fid from t_tables where fname='f_sales'")))
            Run(f, "menu增加命名计算_click")
            SetProp(f, "my命名计算信息", "公式", "famount*2")
            ' The formula is preset through SetProp, and editing the name is what saves the
            ' calculation with that formula.
            T.Edit(f, "my命名计算信息", "PropertyGrid8", "名称", "fdouble")
            Assert.Equal("famount*2", w.Value("select a.fformula from t_dsvtablecalc a join t_dsvtable b on a.fdsvtableid=b.fid where b.fdsvid=" & dsv).Trim())
            ' remove f_sales from the view through the table list's menu: its relation and calculation go too
            Pick(f, "ListView4", "f_sales")
            Dim tablemenu = Ctl(Of ListView)(f, "ListView4").ContextMenuStrip
            ' OnOpening is protected, so it is invoked through reflection. This runs the menu's
            ' Opening handlers without showing the menu.
            GetType(ToolStripDropDown).GetMethod("OnOpening", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(tablemenu, {New System.ComponentModel.CancelEventArgs()})
            Using New T.Modals()
                tablemenu.Items.Cast(Of ToolStripItem)().First(Function(i) i.Text = "删除视图表").PerformClick()
            End Using
            ' Only d_prod stays in the view, and removing f_sales also removed the relation and
            ' the calculation that referred to it.
            Assert.Equal("1", w.Value("select count(*) from t_dsvtable where fdsvid=" & dsv))
            Assert.Equal("0", w.Value("select count(*) from t_dsvtablerelation where fdsvid=" & dsv))
            Assert.Equal("0", w.Value("select count(*) from t_dsvtablecalc"))
            T.Click(f, T.Find(f, "数据源视图：新数据源视图"), MouseButtons.Right)
            Using New T.Modals()
                Run(f, "menu删除数据源视图_click")
            End Using
            ' Deleting the view also removes its table rows.
            Assert.Equal("0", w.Value("select count(*) from t_datasourceview where fid=" & dsv))
            Assert.Equal("0", w.Value("select count(*) from t_dsvtable where fdsvid=" & dsv))
        Finally
            f.Dispose()
        End Try
    End Sub

    ' ------------------------------------------------------------------ 3. dimensions

    <Fact>
    Public Sub Dimension_WizardAddHierarchyEditDelete()
        Dim w As New Warehouse("t008dim")
        Dim f = T.Start(w)
        Try
            Dim olap = Metadata(w, f)
            ' the wizard: a regular dimension on d_prod (key, name, long code and full name fields)
            T.Click(f, T.Find(f, "OLAP数据库：Sales").Nodes("维度"), MouseButtons.Right)
            Using m As New T.Modals()
                m.OnForm = Sub(form)
                               Ctl(Of ComboBox)(form, "ComboBox21").SelectedValue = "Regular"
                               ' Each entry is "combo:item", split on the colon. The item is then
                               ' selected by exact text.
                               For Each choice In {"ComboBox20:dsvSales", "ComboBox1:d_prod", "ComboBox2:fid", "ComboBox3:fname", "ComboBox5:fid", "ComboBox7:fname"}
                                   Dim box = Ctl(Of ComboBox)(form, choice.Split(":"c)(0))
                                   box.SelectedIndex = box.FindStringExact(choice.Split(":"c)(1))
                               Next
                               Ctl(Of Button)(form, "Button1").PerformClick()
                           End Sub
                Run(f, "menu维度向导_click")
                Assert.Equal("提示: 成功生成维度！", m.All)
            End Using
            ' The wizard's dimension is looked up under 产品, the description Metadata gave to
            ' d_prod in t_tables.
            Dim wizard = w.Value("select fid from t_dim where fname='产品' and folapid=" & olap)
            Assert.Equal("Regular", w.Value("select fdimtype from t_dim where fid=" & wizard))
            ' Three attributes, each with one key row, one for each field role set in the wizard
            ' that used a distinct field pair.
            Assert.Equal("3", w.Value("select count(*) from t_dimattr where fdimid=" & wizard))
            Assert.Equal("3", w.Value("select count(*) from t_dimattrkey a join t_dimattr b on a.fdimattrid=b.fid where b.fdimid=" & wizard))
            ' a new dimension saved from its property grid
            T.Click(f, T.Find(f, "OLAP数据库：Sales").Nodes("维度"), MouseButtons.Right)
            Run(f, "menu新增维度_click")
            SetProp(f, "my维度基本信息", "来源视图", "dsvSales")
            SetProp(f, "my维度基本信息", "维度英文名称", "Cust")
            ' Editing 维度名称 triggers the save that writes the view and English name preset just
            ' before it.
            T.Edit(f, "my维度基本信息", "PropertyGrid9", "维度名称", "客户")
            Assert.Equal("Cust", w.Value("select fname_e from t_dim where fname='客户' and folapid=" & olap))
            ' the hierarchy of "Prod": its English name and description go to t_dimhier
            T.Click(f, T.Find(f, "维度：Prod"))
            ' Clicking the dimension loads its hierarchy into my层次结构信息.
            Assert.Equal("Products", T.Prop(f, "my层次结构信息", "层次名称"))
            SetProp(f, "my层次结构信息", "说明", "产品层次")
            ' The edit runs PropertyGrid11_Save. Its name check matches attribute names exactly,
            ' so "Products" passes beside "Product", and the 说明 preset above is written together
            ' with the English name.
            T.Edit(f, "my层次结构信息", "PropertyGrid11", "英文名称", "ProductsE")
            Assert.Equal("ProductsE|产品层次", w.Value("select fname_e+'|'+fdesc from t_dimhier where fname='Products'"))
            ' The level row is left untouched by the hierarchy save.
            Assert.Equal("Product|", w.Value("select fname_e+'|'+fdesc from t_dimhierlevel"))
            ' delete the new one
            T.Click(f, T.Find(f, "维度：客户"), MouseButtons.Right)
            Using New T.Modals()
                Run(f, "menu删除维度_click")
            End Using
            Assert.Equal("0", w.Value("select count(*) from t_dim where fname='客户'"))
            ' Prod and the wizard's 产品 remain.
            Assert.Equal("2", w.Value("select count(*) from t_dim"))
        Finally
            f.Dispose()
        End Try
    End Sub

    ' ------------------------------------------------------------------ 4. cubes

    <Fact>
    Public Sub Cube_AddFactTableDimensionMeasuresCalcPreviewDelete()
        Dim w As New Warehouse("t008cube")
        Dim f = T.Start(w)
        Try
            Metadata(w, f)
            T.Click(f, T.Find(f, "OLAP数据库：Sales").Nodes("多维数据集"), MouseButtons.Right)
            ' The right click on the cube folder tells the add menu which OLAP database gets
            ' 新CUBE.
            Run(f, "menu新增CUBE_click")
            Dim cube = w.Value("select fid from t_cube where fname='新CUBE'")
            ' fact table f_sales, then dimension Prod from the view's lists
            Pick(f, "ListView10", "f_sales")
            ' The selected fact table becomes the cube's measure group, named after the table.
            Run(f, "menu添加事实表_click")
            Assert.Equal("f_sales", w.Value("select fname from t_cubemeasuregroup where fcubeid=" & cube))
            Pick(f, "ListView12", "Prod")
            Using New T.Modals()
                ' Adding Prod also writes a fact key for the measure group's reference, which the
                ' join below counts.
                Run(f, "menu添加cube维度_click")
            End Using
            Assert.Equal("1", w.Value("select count(*) from t_cubedim where fcubeid=" & cube))
            Assert.Equal("1", w.Value("select count(*) from t_cubemgfactkey a join t_cubemgreference b on a.fmgdimid=b.fid join t_cubemeasuregroup c on b.fmgid=c.fid where c.fcubeid=" & cube))
            ' generate a sum and a count measure from the fact field famount dropped on the measure sheet
            Pick(f, "ListView14", "famount")
            ' The DragEventArgs carries the field as text "f_sales.famount", with key state 0,
            ' point (0,0), and Move both allowed and chosen.
            Run(f, "PropertyGrid2_DragDrop", Ctl(Of PropertyGrid)(f, "PropertyGrid2"), New DragEventArgs(New DataObject(DataFormats.Text, "f_sales.famount"), 0, 0, 0, DragDropEffects.Move, DragDropEffects.Move))
            SetProp(f, "my生成度量值", "汇总", True)
            ' With both flags on, one generation makes two measures: famount as sum and famount计数
            ' as count.
            SetProp(f, "my生成度量值", "计数", True)
            Using m As New T.Modals()
                Run(f, "ToolBar_CUBEGeneration_Click")
                Assert.Equal("提示: 成功生成度量值与计算单元！", m.All)
            End Using
            ' Each measure name is paired with its stored aggregate, for example "famount:sum".
            Assert.Equal("famount:sum,famount计数:count", String.Join(",", {"famount", "famount计数"}.Select(Function(n) n & ":" & w.Value("select faggfunction from t_cubemeasure where fcubeid=" & cube & " and fname='" & n & "'"))))
            ' open a measure, change its description, then its aggregate and default flag: all of them are kept
            Dim cubetree = Ctl(Of TreeView)(f, "tvwcube1")
            cubetree.SelectedNode = T.Flatten(cubetree.Nodes).First(Function(n) n.Text = "度量值：famount")
            Run(f, "tvwcube1_DoubleClick")
            T.Edit(f, "my度量值", "PropertyGrid4", "说明", "销售金额")
            SetProp(f, "my度量值", "是否默认", True)
            ' Editing 类型 saves the 说明 edited above and the 是否默认 flag preset just before. The
            ' display text 最大值 is stored as max.
            T.Edit(f, "my度量值", "PropertyGrid4", "类型", "最大值")
            Assert.Equal("销售金额|max", w.Value("select fdesc+'|'+faggfunction from t_cubemeasure where fcubeid=" & cube & " and fname='famount'"))
            ' Editing did not add a measure, so there are still exactly two.
            Assert.Equal(2, T.Flatten(cubetree.Nodes).Count(Function(n) n.Text.StartsWith("度量值：")))
            cubetree.SelectedNode = T.Flatten(cubetree.Nodes).First(Function(n) n.Text = "度量值：famount")
            Run(f, "tvwcube1_DoubleClick")
            ' Reopening the measure shows the display text again (最大值), not the stored max.
            Assert.Equal("销售金额|最大值|True", T.Prop(f, "my度量值", "说明") & "|" & T.Prop(f, "my度量值", "类型") & "|" & T.Prop(f, "my度量值", "是否默认"))
            ' a calculated member, its formula written by dropping a measure into the formula editor
            cubetree.SelectedNode = T.Flatten(cubetree.Nodes).First(Function(n) n.Text = "计算成员")
            Run(f, "menu新增计算成员_click")
            ' The drop writes the member's formula straight to t_cubecalcmember.
            Run(f, "txt_FormulaValue_DragDrop", Nothing, New DragEventArgs(New DataObject(DataFormats.Text, "[Measures].[famount]"), 0, 0, 0, DragDropEffects.Move, DragDropEffects.Move))
            Assert.Equal("[Measures].[famount]", w.Value("select fformula from t_cubecalcmember where fname='新计算成员' and fcubeid=" & cube))
            ' renamed so that it sorts after the next new member, whose formula and 说明 then go into its own row only
            T.Edit(f, "my计算成员", "PropertyGrid3", "成员名称", "盈利")
            cubetree.SelectedNode = T.Flatten(cubetree.Nodes).First(Function(n) n.Text = "计算成员")
            Run(f, "menu新增计算成员_click")
            Run(f, "txt_FormulaValue_DragDrop", Nothing, New DragEventArgs(New DataObject(DataFormats.Text, "[Measures].[famount计数]"), 0, 0, 0, DragDropEffects.Move, DragDropEffects.Move))
            T.Edit(f, "my计算成员", "PropertyGrid3", "说明", "利润说明")
            Assert.Equal("利润说明|[Measures].[famount计数]", w.Value("select fdesc+'|'+fformula from t_cubecalcmember where fname='新计算成员' and fcubeid=" & cube))
            ' The first member keeps its default English name and description, so the second
            ' member's edits reached only its own row.
            Assert.Equal("新计算成员|新计算成员|[Measures].[famount]", w.Value("select fname_e+'|'+fdesc+'|'+fformula from t_cubecalcmember where fname='盈利' and fcubeid=" & cube))
            ' an opened member keeps its formula when another property is edited
            cubetree.SelectedNode = T.Flatten(cubetree.Nodes).First(Function(n) n.Text = "计算成员：盈利")
            Run(f, "tvwcube1_DoubleClick")
            T.Edit(f, "my计算成员", "PropertyGrid3", "英文名称", "Profit")
            Assert.Equal("Profit|[Measures].[famount]", w.Value("select fname_e+'|'+fformula from t_cubecalcmember where fname='盈利' and fcubeid=" & cube))
            ' the preview: the web host is filled in and its page (olaptest.asp on the IIS host, missing
            ' here) is given to a WebBrowser, which has no browser engine under Mono: nothing is shown
            T.Click(f, T.Find(f, "多维数据集：新CUBE"), MouseButtons.Right)
            ' failure starts as a real exception, so Assert.Null below passes only if the callback
            ' ran and Record.Exception returned Nothing.
            Dim host As String = Nothing, failure As Exception = New Exception()
            Using m As New T.Modals()
                m.OnForm = Sub(form)
                               ' The preview form's first toolbar text box holds the host the page
                               ' is loaded from.
                               host = Ctl(Of ToolStrip)(form, "ToolStrip1").Items.OfType(Of ToolStripTextBox)().First().Text
                               failure = Record.Exception(Sub() Run(form, "ToolStripButton1_Click"))
                               form.Close()
                           End Sub
                Run(f, "menu预览CUBE_click")
            End Using
            Assert.Equal(Warehouse.Server, host)
            Assert.Null(failure)
            ' delete the cube with its parts
            T.Click(f, T.Find(f, "多维数据集：新CUBE"), MouseButtons.Right)
            Using New T.Modals()
                ' Deleting the cube also removes its measures, dimensions and calculated members,
                ' as the counts below check.
                Run(f, "menu删除CUBE_click")
            End Using
            Assert.Equal("0", w.Value("select count(*) from t_cube where fid=" & cube))
            Assert.Equal("0", w.Value("select count(*) from t_cubemeasure where fcubeid=" & cube))
            Assert.Equal("0", w.Value("select count(*) from t_cubedim where fcubeid=" & cube))
            Assert.Equal("0", w.Value("select count(*) from t_cubecalcmember where fcubeid=" & cube))
        Finally
            f.Dispose()
        End Try
    End Sub

    ''' <summary>Selects the item of a list as the mouse does before a drag (the list becomes Sourcelistview).</summary>
    Private Shared Sub Pick(f As frmmain, list As String, text As String)
        ' Pick assumes the list holds an item with this text. First throws otherwise.
        Dim lv = Ctl(Of ListView)(f, list)
        ' Clearing first leaves exactly one item selected, and the handlers read the first
        ' selected item.
        lv.SelectedItems.Clear()
        lv.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = text).Selected = True
        T.SetField(f, "Sourcelistview", lv)
    End Sub

    ' ------------------------------------------------------------------ 5. roles

    <Fact>
    Public Sub Role_AddPermissionsSaveUpdateCopyDelete()
        Dim w As New Warehouse("t008role")
        Dim f = T.Start(w)
        Try
            Dim olap = Metadata(w, f)
            ' The database must exist on the server before the role can be written there.
            Generate(f)
            T.Click(f, T.Find(f, "OLAP数据库：Sales").Nodes("角色"), MouseButtons.Right)
            ' the role tab lists Everyone, this machine's groups, then its users as server\name
            Using New T.Modals()
                Run(f, "menu新增角色_click")
            End Using
            Dim role = w.Value("select fid from t_olaprole where folapid=" & olap)
            ' A new role starts with the Everyone account.
            Assert.Equal("Everyone", w.Value("select fntuser from t_olaprole where fid=" & role))
            Dim users = Ctl(Of CheckedListBox)(f, "CheckedListBox4").Items.Cast(Of String)().ToList()
            Assert.Equal({"Everyone", "root"}, users.Take(2).ToArray())
            Assert.Contains(Warehouse.Server & "\root", users)
            ' a later click on the role sets the tab up again
            T.Click(f, T.Find(f, "角色：新角色"))
            Dim cubes = Ctl(Of CheckedListBox)(f, "CheckedListBox5")
            Assert.Equal({"SalesCube"}, cubes.Items.Cast(Of String)().ToArray())
            ' The role's only cube is checked, so read access is on by default.
            Assert.True(cubes.GetItemChecked(0))
            Dim tvw = Ctl(Of TreeView)(f, "tvwcube")
            Assert.Equal({"SalesCube", "维度"}, tvw.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToArray())
            ' members of the cube's Product hierarchy: untick "ink" (选择成员: a denied set) and save
            Dim product = Child(Child(tvw.Nodes(0), "Prod"), "Product")
            tvw.SelectedNode = product
            Dim members = Ctl(Of TreeView)(f, "TreeView1")
            ' Expanding the root and then its first child loads the members, and each member
            ' starts checked.
            members.Nodes(0).Expand()
            Dim all = members.Nodes(0).Nodes(0)
            all.Expand()
            Dim ink = Child(all, "ink")
            Assert.True(ink.Checked)
            ink.Checked = False
            Using m As New T.Modals()
                Run(f, "ToolBar_RoleSave_Click")
                Assert.Equal("提示: 成功保存！", m.All)
            End Using
            ' The denied set is the unchecked member's Tag in braces. Dimension rows have
            ' fdimid<>0, while the cube's own row uses fdimid 0.
            Assert.Equal("{" & ink.Tag.ToString() & "}", w.Value("select fdeniedset from t_dimperm where froleid=" & role & " and fdimid<>0"))
            Assert.Equal("Prod(授权)", tvw.Nodes(0).Nodes(1).Text)
            ' cube read flag off
            cubes.SetItemChecked(0, False)
            ' Validating is called directly to save the cleared read flag to the cube row.
            Run(f, "CheckedListBox5_Validating", cubes, New System.ComponentModel.CancelEventArgs())
            Assert.False(CBool(w.Value("select fread from t_dimperm where froleid=" & role & " and fdimid=0")))
            ' update the role on the server
            Using m As New T.Modals()
                Run(f, "ToolBar_RoleUpdate_Click")
                Assert.Equal("提示: 成功更新！", m.All)
            End Using
            ' The update pushes the role to the database stored on the server under its warehouse
            ' name.
            Assert.Equal("新角色", StoredDatabase("Sales").Roles(0).Name)
            ' copy, then delete the copy
            T.Click(f, T.Find(f, "角色：新角色"), MouseButtons.Right)
            ' The copy gets the _复本 suffix and both permission rows of the original, the cube row
            ' and the Prod row.
            Run(f, "menu复制角色_click")
            Dim copy = w.Value("select fid from t_olaprole where fname='新角色_复本'")
            Assert.Equal("2", w.Value("select count(*) from t_dimperm where froleid=" & copy))
            T.Click(f, T.Find(f, "角色：新角色_复本"), MouseButtons.Right)
            Using New T.Modals()
                Run(f, "menu删除角色_click")
            End Using
            ' Deleting the copy removes its permission rows too.
            Assert.Equal("1", w.Value("select count(*) from t_olaprole"))
            Assert.Equal("0", w.Value("select count(*) from t_dimperm where froleid=" & copy))
        Finally
            f.Dispose()
        End Try
    End Sub

    ' ------------------------------------------------------------------ 6. drill-through SQL

    <Fact>
    Public Sub Drill_AddGenerateTestSaveDelete()
        Dim w As New Warehouse("t008drill")
        Dim f = T.Start(w)
        Try
            Dim o = Metadata(w, f)
            ' a second cube whose name is the start of the first one's
            w.Run("insert into t_cube (folapid,fname,fname_e,fdesc,fdsvid) values (" & o & ",'Sales','Sales','',0)")
            T.Click(f, T.Find(f, "钻取SQL"), MouseButtons.Right)
            Run(f, "menu新增钻取_click")
            Dim drill = w.Value("select fid from t_drill where fname='新钻取'")
            ' A new drill takes the project's OLAP database and cube as defaults.
            Assert.Equal("Sales", T.Prop(f, "my钻取SQL信息", "来源OLAP"))
            Assert.Equal("SalesCube", T.Prop(f, "my钻取SQL信息", "来源CUBE"))
            ' fields of both tables as their drag from the field list writes them: the SQL joins the
            ' tables through the view's relation
            ' the 列字段 row, then two fields dropped into its box: the second at its start
            Dim grid = Ctl(Of PropertyGrid)(f, "PropertyGrid25")
            ' The root grid item is found by walking up from the selected row.
            Dim root = grid.SelectedGridItem
            Do While root.Parent IsNot Nothing
                root = root.Parent
            Loop
            ' row searches the top items and their children for the label. Assigning
            ' SelectedGridItem raises PropertyGrid25_SelectedGridItemChanged, which shows the
            ' column or sort editor.
            Dim row = Sub(label As String) grid.SelectedGridItem = root.GridItems.Cast(Of GridItem)().SelectMany(Function(c) {c}.Concat(c.GridItems.Cast(Of GridItem)())).First(Function(i) i.Label = label)
            row("列字段")
            Dim box = Ctl(Of RichTextBox)(f, "RichTextBox6")
            ' OnDragDrop is protected, so reflection calls it to run the box's DragDrop handlers.
            ' The point goes in screen coordinates because droptext maps it back with
            ' PointToClient, and y 5 lands on the first text line.
            Dim drop = Sub(target As RichTextBox, text As String, x As Integer)
                           Dim p = target.PointToScreen(New Drawing.Point(x, 5))
                           GetType(Control).GetMethod("OnDragDrop", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {New DragEventArgs(New DataObject(DataFormats.Text, text), 0, p.X, p.Y, DragDropEffects.Move, DragDropEffects.Move)})
                       End Sub
            ' The box is still empty, so this text goes in at index 0 whatever x is.
            drop(box, "f_sales.famount as 金额,", box.Width - 10)
            ' x 0 maps to character 0, so this field goes in before the first one.
            drop(box, "d_prod.fname as 名称,", 0)
            Assert.Equal("d_prod.fname as 名称,f_sales.famount as 金额,", box.Text)
            ' a field dropped into the sort box loses its alias there
            Dim sortbox = Ctl(Of RichTextBox)(f, "RichTextBox8")
            drop(sortbox, "f_sales.famount as 金额,", 0)
            Assert.Equal("f_sales.famount,", sortbox.Text)
            Using m As New T.Modals()
                ' Generation must show no message, and the SQL lands in RichTextBox9.
                Run(f, "ToolBar_GenerationSQL_Click")
                Assert.Equal("", m.All)
            End Using
            Dim sql = Ctl(Of RichTextBox)(f, "RichTextBox9").Text
            Assert.StartsWith("select d_prod.fname as 名称,f_sales.famount as 金额" & vbCrLf & " from  d_prod,f_sales" & vbCrLf & " where f_sales.fprodid = d_prod.fid", sql)
            ' test: the first 10 rows from the data source
            Run(f, "ToolBar_TestSQL_Click")
            ' Both sales rows come back from the source database.
            Assert.Equal(2, CType(Ctl(Of DataGridView)(f, "DataGridView6").DataSource, DataTable).Rows.Count)
            Using m As New T.Modals()
                Run(f, "ToolBar_SQLSave_Click")
                Assert.Equal("提示: 成功保存！", m.All)
            End Using
            Assert.Contains("f_sales.famount", w.Value("select ffield from t_drill where fid=" & drill))
            Assert.NotEqual("", w.Value("select fsql from t_drill where fid=" & drill))
            ' fields of both tables added from the field list's menu: each keeps its description as alias, and the tables are joined
            box.Text = ""
            sortbox.Text = ""
            Dim fields = Ctl(Of ListView)(f, "ListView16")
            ' Setting Selected to a comparison leaves exactly the named table and field selected
            ' before the menu item is clicked.
            Dim add = Sub(table As String, field As String, item As String)
                          For Each i As ListViewItem In Ctl(Of ListView)(f, "ListView18").Items
                              i.Selected = i.Text = table
                          Next
                          For Each i As ListViewItem In fields.Items
                              i.Selected = i.Text = field
                          Next
                          ' The menu is shown over the field list at (5,5) before its item is
                          ' clicked, then closed.
                          fields.ContextMenuStrip.Show(fields, New Drawing.Point(5, 5))
                          fields.ContextMenuStrip.Items.Cast(Of ToolStripItem)().First(Function(i) i.Text = item).PerformClick()
                          fields.ContextMenuStrip.Close()
                      End Sub
            add("f_sales", "famount", "添加到列字段")
            add("d_prod", "fname", "添加到列字段")
            add("f_sales", "famount", "添加到排序字段")
            ' Moving to the 排序字段 row runs the SelectedGridItemChanged handler, which copies the
            ' changed editor texts back into my钻取SQL信息.
            row("排序字段")
            ' Fields added from the menu carry the table name in brackets, and only the column
            ' field keeps its alias.
            Assert.Equal("[f_sales].famount as 金额,[d_prod].fname as 名称,|[f_sales].famount,", box.Text & "|" & sortbox.Text)
            Using m As New T.Modals()
                Run(f, "ToolBar_GenerationSQL_Click")
                Run(f, "ToolBar_TestSQL_Click")
                Assert.Equal("", m.All)
            End Using
            Assert.Equal(2, CType(Ctl(Of DataGridView)(f, "DataGridView6").DataSource, DataTable).Rows.Count)
            ' the source cube chosen by its whole name
            SetProp(f, "my钻取SQL信息", "来源CUBE", "Sales")
            ' The handler does not read its arguments, so Nothing is passed. FindStringExact on
            ' ComboBox33 selects the cube named exactly "Sales", and its id is written to fcubeid.
            Run(f, "PropertyGrid25_PropertyValueChanged", Nothing, Nothing)
            Assert.Equal(w.Value("select fid from t_cube where fname='Sales'"), w.Value("select fcubeid from t_drill where fid=" & drill))
            ' its table list has nothing selected: a field dragged out of the field list still shown
            Assert.Equal(0, Ctl(Of ListView)(f, "ListView18").SelectedItems.Count)
            ' OnDragLeave runs ListView16_DragLeave. It reads the view of the cube just chosen,
            ' then leaves because ListView18 has no selection, and the test only requires that
            ' this does not throw.
            GetType(Control).GetMethod("OnDragLeave", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(fields, {EventArgs.Empty})
            T.Click(f, T.Find(f, "钻取SQL：新钻取"), MouseButtons.Right)
            Using New T.Modals()
                Run(f, "menu删除钻取_click")
            End Using
            ' The drill was the only t_drill row, so none remain.
            Assert.Equal("0", w.Value("select count(*) from t_drill"))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Drill_AddInAProjectWithoutOlap()
        Dim w As New Warehouse("t008drill")
        Dim f = T.Start(w)
        Try
            ' Metadata is not called, so the project has no OLAP database or cube.
            T.Click(f, T.Find(f, "钻取SQL"), MouseButtons.Right)
            Run(f, "menu新增钻取_click")
            ' With no OLAP database, 来源OLAP is empty, yet the drill design tab still opens.
            Assert.Equal("", T.Prop(f, "my钻取SQL信息", "来源OLAP"))
            Assert.Same(Field(f, "TabPage钻取SQL设计"), Ctl(Of TabControl)(f, "TabControl1").SelectedTab)
        Finally
            f.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Connects to the server on each call and looks the database up by name. AMO's FindByName
    ''' returns Nothing when no database has that name.
    ''' </summary>
    Private Shared Function StoredDatabase(name As String) As Microsoft.AnalysisServices.Database
        Dim s As New Microsoft.AnalysisServices.Server()
        s.Connect("data source=" & Warehouse.Server)
        Return s.Databases.FindByName(name)
    End Function
End Class
