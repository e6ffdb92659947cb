' 009_publicrpt (public_rpt): the report-editing and report-server jobs, called as 011/004/012-014 call
' them, against the report server stand-in (http://127.0.0.1:8085/ReportServer/, as 011's login builds
' it) and a warehouse on the SQL Server stand-in for the licence check (the program runs unregistered).
Imports System.Drawing
Imports System.Xml
Imports Microsoft.ReportingServices.RdlObjectModel
Imports public_rpt
Imports public_rpt.ReportService2005

''' <summary>
''' Every test gets a fresh instance, so each runs against its own folder, holding the one report
''' "r", and removes that folder in Dispose. The shared state on PowerbiRptModify (proxies,
''' warehouse connection, template path, name lists) is set again in every constructor. That lets
''' tests run in any order.
''' </summary>
Public Class Part009PublicRptTests
    Implements IDisposable

    ''' <summary>
    ''' The server address can be overridden through the REPORTSERVER_URL environment variable.
    ''' Otherwise the fixed local address is used.
    ''' </summary>
    Private Shared ReadOnly Url As String = If(Environment.GetEnvironmentVariable("REPORTSERVER_URL"), "http://127.0.0.1:8085/ReportServer/")
    ''' <summary>
    ''' Lazy builds the warehouse once for all tests in the run, on first use. Its connection is
    ''' what the licence check reads.
    ''' </summary>
    Private Shared ReadOnly Dw As New Lazy(Of Warehouse)(Function() New Warehouse("t009"))
    ''' <summary>
    ''' This is the exact message text that licence refusals carry. Tests compare exception messages
    ''' and dialog texts against it.
    ''' </summary>
    Private Const Refused As String = "请购买本产品后再使用！"
    Private ReadOnly web As New PowerbiRptWeb()
    ''' <summary>
    ''' The eight hex characters of a new GUID keep folder names distinct between tests and between
    ''' runs.
    ''' </summary>
    Private ReadOnly folder As String = "t009_" & Guid.NewGuid().ToString("N").Substring(0, 8)
    Private ReadOnly path As String = "/" & folder & "/r"

    ''' <summary>Connects as 011's console does (proxies from the login's URL, conndw of the warehouse)
    ''' and makes a folder with one empty report. The licence counts every report on the server, so
    ''' reports left by earlier tests are removed first.</summary>
    Public Sub New()
        PowerbiRptModify.conndw = Dw.Value.Conn
        PowerbiRptModify.public_rs2005 = web.CreateProxy(PowerbiRptModify.public_rs2005, Url)
        PowerbiRptModify.public_rs2010 = web.CreateProxy(PowerbiRptModify.public_rs2010, Url)
        ' ListChildren is called with recursive True, so reports in every folder are found. Only
        ' reports are deleted: folders and data sources stay, since only reports matter to the
        ' count.
        For Each item In PowerbiRptModify.public_rs2005.ListChildren("/", True)
            If item.Type = ItemTypeEnum.Report Then PowerbiRptModify.public_rs2005.DeleteItem(item.Path)
        Next
        ' The folder is created before the report, because createreport places "r" under it. The
        ' later asserts all reach the report through the path "/folder/r".
        PowerbiRptModify.public_rs2005.CreateFolder(folder, "/", Nothing)
        PowerbiRptModify.createreport(PowerbiRptModify.public_rs2005, "r", "/" & folder, Nothing)
        ' addgaugepanel reads gauge templates from this path, so it must be set before any gauge
        ' test runs.
        PowerbiRptModify.public_path = Warehouse.SourceFile("011_ReportDefinition/src")
        ' These name lists are shared across tests. They are emptied so that names remembered by
        ' an earlier test cannot affect name generation or lookups in this one.
        For Each names In {PowerbiRptModify.public_textboxname, PowerbiRptModify.public_tablixname, PowerbiRptModify.public_chartname, PowerbiRptModify.public_gaugepanelname, PowerbiRptModify.public_imagename}
            names.Clear()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Deleting the folder also removes the report and any data sources or subfolders a test
        ' left inside it.
        PowerbiRptModify.public_rs2005.DeleteItem("/" & folder)
    End Sub

    ' ------------------------------------------------------------------ helpers

    Private Function Load() As Report
        ' LoadReportDefinition returns a pair. Index 0 is the server's XML text and index 1 is the
        ' parsed Report, which replaces the blank Report passed in when the report exists.
        Return CType(PowerbiRptModify.LoadReportDefinition(PowerbiRptModify.public_rs2010, New Report(), path)(1), Report)
    End Function

    Private Function ServerXml() As XmlDocument
        Dim doc As New XmlDocument()
        ' Index 0 is parsed so tests can compare the stored definition before and after a refused
        ' publish.
        doc.LoadXml(CStr(PowerbiRptModify.LoadReportDefinition(PowerbiRptModify.public_rs2010, New Report(), path)(0)))
        Return doc
    End Function

    ''' <summary>
    ''' Builds the nested lists the editing methods take and return; with no arguments it gives an
    ''' empty list.
    ''' </summary>
    Private Shared Function L(ParamArray items As Object()) As List(Of Object)
        Return New List(Of Object)(items)
    End Function

    Private Shared Function Textbox(name As String, text As String) As Textbox
        Dim t As New Textbox With {.Name = name}
        ' A new Textbox already holds one paragraph with one text run, which is why index 0 can be
        ' written directly.
        t.Paragraphs(0).TextRuns(0).Value = text
        Return t
    End Function

    ''' <summary>A report with one data source and one dataset, as the designer starts one.</summary>
    Private Shared Function WithData(report As Report) As Report
        ' addDataSources gives back the report, and its result is used from here on.
        report = PowerbiRptModify.addDataSources(report, "dw", "SQL", "Data Source=127.0.0.1;Initial Catalog=dw")
        Dim ds As New DataSet With {.Name = "sales", .Query = New Query With {.DataSourceName = "dw", .CommandText = "select region, amount from sales"}}
        report.DataSets.Add(ds)
        ' The dataset added above is passed through modifydatasets under its own name. This sets
        ' up its fields (region, amount) the way the editing page would, with no filters.
        Return PowerbiRptModify.modifydatasets(report, "sales", "dw", "sales", "select region, amount from sales", L(L("region", "region"), L("amount", "amount")), L())
    End Function

    Private Shared Function Sorts(ParamArray flags As Boolean()) As List(Of Boolean)
        Return New List(Of Boolean)(flags)
    End Function

    ''' <summary>The six cell styles of 011's table wizard (title, heads, odd/even rows, total).</summary>
    Private Shared Function Styles() As List(Of Object)
        ' Each entry holds two colour strings followed by a text colour, which is either a hex
        ' string or a Color.
        Return L(L("#7292cc", "#4c68a2", Color.White), L("#c6daf8", "#9eb6e4", "#465678"), L("#e6eefc", "#c6daf8", "#4c68a2"),
                 L("#FFFFFF", "#e6eefc", "#4c68a2"), L("#9eb6e4", "#7292cc", Color.White), L("#FFFFFF", "#e6eefc", "#4c68a2"))
    End Function

    ''' <summary>The gauge settings of 011's gauge page: header, filters, action, labels (named as in the
    ''' panel the page read), scale.</summary>
    Private Shared Function Gauge(name As String, kind As Integer, label As String) As List(Of Object)
        ' Each range is given as name, start, end, colour (a Color or a hex string), then label.
        Dim ranges = L(L("low", "0", "30", Color.Green, "low"), L("mid", "30", "70", "#ffd700", "mid"), L("high", "70", "100", Color.Red, "high"))
        ' The outer list, in order, holds: header (type, name, dataset, kind, value), empty
        ' filters, drill-through (report, parameter, value), labels, and scale (minimum/maximum,
        ' ranges, pointer).
        Return L(L("GaugePanel", name, "sales", kind, "=Sum(Fields!amount.Value)"), L(), L("detail", "region", "=Fields!region.Value"),
                 L(L(label, "Sales", L())), L(L("0", "100"), ranges, L("needle", "=Sum(Fields!amount.Value)", Color.Blue, "value")))
    End Function

    ' ------------------------------------------------------------------ catalog tree

    <Fact>
    Public Sub ConnectsAndLoadsTheCatalogAsATree()
        Dim publish As New PowerbiRptPublish()
        ' This creates a data source "src" in the test folder, so the tree holds a folder, a
        ' report and a data source.
        publish.CreateSampleDataSource("", "", "src", "/" & folder, "SQL", True, "Data Source=127.0.0.1", Nothing)
        Dim tree As New Windows.Forms.TreeView()
        ' loadtree fills the TreeView from the catalog. Node keys are item paths, which is why
        ' Find with a path works.
        web.loadtree(PowerbiRptModify.public_rs2005, tree, Nothing)
        Dim root = tree.Nodes(0)
        Assert.Equal("主文件夹", root.Text)
        Dim node = root.Nodes.Find("/" & folder, False).Single()
        ' The image index shows the item type: 0 for a folder, 1 for a report, 3 for a data
        ' source, as asserted here.
        Assert.Equal(0, node.ImageIndex)
        Assert.Equal(1, node.Nodes.Find(path, False).Single().ImageIndex)
        Assert.Equal(3, node.Nodes.Find("/" & folder & "/src", False).Single().ImageIndex)
        ' only reports (and the folders above them) with a type filter
        web.loadtree(PowerbiRptModify.public_rs2005, tree, Nothing, ItemTypeEnum.Report)
        ' With the Report filter, the data source "src" drops out and only the report "r" is left
        ' under the folder.
        Assert.Equal({"r"}, tree.Nodes(0).Nodes.Find("/" & folder, False).Single().Nodes.Cast(Of Windows.Forms.TreeNode).Select(Function(n) n.Text))
    End Sub

    <Fact>
    Public Sub LoadtreeMarksTheRootWhenTheServerCannotBeReached()
        Dim tree As New Windows.Forms.TreeView()
        ' Port 1 refuses the connection. loadtree then names the root after the error instead of
        ' throwing, and adds no children.
        web.loadtree(web.CreateProxy(New ReportingService2005(), "http://127.0.0.1:1/ReportServer/"), tree, Nothing)
        Assert.Equal("Connection Error", tree.Nodes(0).Text)
        Assert.Empty(tree.Nodes(0).Nodes)
    End Sub

    ' ------------------------------------------------------------------ load and publish

    <Fact>
    Public Sub LoadsAReportAndPublishesItBackAsRdl()
        Dim loaded = PowerbiRptModify.LoadReportDefinition(PowerbiRptModify.public_rs2010, New Report(), path)
        ' The empty report created in the constructor still comes back as text containing a Report
        ' element.
        Assert.Contains("<Report", CStr(loaded(0)))
        Dim report = WithData(CType(loaded(1), Report))
        report.Body.ReportItems.Add(Textbox("Textbox1", "hello"))
        ' PublishReportDefinition returns the RDL text it sent to the server, which the rest of
        ' this test checks.
        Dim xml = PowerbiRptModify.PublishReportDefinition(PowerbiRptModify.public_rs2010, report, path)

        ' what was published is on the server, and opens as RDL 2010 XML
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), folder & ".rdl")
        ' The XML is read back through a temporary file, so the check uses the text exactly as
        ' published.
        IO.File.WriteAllText(file, xml)
        Dim doc As New XmlDocument()
        doc.Load(file)
        IO.File.Delete(file)
        Dim ns As New XmlNamespaceManager(doc.NameTable)
        ' The 2010/01 RDL namespace must be bound to a prefix, because XPath ignores default
        ' namespaces.
        ns.AddNamespace("r", "http://schemas.microsoft.com/sqlserver/reporting/2010/01/reportdefinition")
        Assert.Equal("Report", doc.DocumentElement.LocalName)
        Assert.NotNull(doc.SelectSingleNode("/r:Report/r:ReportSections/r:ReportSection/r:Body/r:ReportItems/r:Textbox[@Name='Textbox1']", ns))
        ' The body, width and page all sit under ReportSections/ReportSection, which is the 2010
        ' layout of the schema.
        Assert.NotNull(doc.SelectSingleNode("/r:Report/r:ReportSections/r:ReportSection/r:Width", ns))
        Assert.NotNull(doc.SelectSingleNode("/r:Report/r:ReportSections/r:ReportSection/r:Page", ns))
        Assert.NotNull(doc.SelectSingleNode("/r:Report/r:DataSources/r:DataSource[@Name='dw']/r:ConnectionProperties/r:ConnectString", ns))
        Assert.NotNull(doc.SelectSingleNode("/r:Report/r:DataSets/r:DataSet[@Name='sales']/r:Query/r:CommandText", ns))
        ' The server gives back exactly the text that was published, so loading and saving again
        ' changes nothing.
        Assert.Equal(xml, CStr(PowerbiRptModify.LoadReportDefinition(PowerbiRptModify.public_rs2010, New Report(), path)(0)))
        Dim again = Load()
        ' A text run's value comes back as a ReportExpression, so its Expression string is
        ' compared.
        Assert.Equal("hello", again.Body.ReportItems.OfType(Of Textbox).Single().Paragraphs(0).TextRuns(0).Value.Expression)
        Assert.Equal("dw", PowerbiRptModify.readDataSources(again).Single()(0))
    End Sub

    <Fact>
    Public Sub LoadReportDefinitionOfAMissingReportGivesNoText()
        Dim mine As New Report()
        ' "none" does not exist. The load does not throw: the text is Nothing and the Report
        ' passed in comes back as the same object.
        Dim loaded = PowerbiRptModify.LoadReportDefinition(PowerbiRptModify.public_rs2010, mine, "/" & folder & "/none")
        Assert.Null(loaded(0))
        Assert.Same(mine, loaded(1))
    End Sub

    ''' <summary>Unregistered, publishing stops over any free limit and the server keeps the old definition.</summary>
    <Theory>
    <InlineData("parameters")>
    <InlineData("datasets")>
    <InlineData("datasources")>
    <InlineData("bodyitems")>
    <InlineData("reports")>
    Public Sub PublishingOverAFreeLimitIsRefused(limit As String)
        ' Each case goes one step over a limit, while the matching
        ' PublishingAtTheFreeLimitsGoesThrough case stays at the limit. Four parameters are
        ' refused where three pass. WithData's "sales" plus d2..d4 makes four datasets, refused,
        ' where three pass. A second data source is refused. Five body items are refused where
        ' four pass. The report "r" plus three more makes four reports, refused, where three pass.
        Dim report = WithData(Load())
        Select Case limit
            Case "parameters"
                For i = 1 To 4
                    PowerbiRptModify.addparameters(report, "p" & i, "P" & i, DataTypes.String, False, True, False, Nothing, Nothing)
                Next
            Case "datasets"
                For i = 2 To 4
                    report.DataSets.Add(New DataSet With {.Name = "d" & i, .Query = New Query With {.DataSourceName = "dw", .CommandText = "select 1"}})
                Next
            Case "datasources"
                PowerbiRptModify.addDataSources(report, "dw2", "SQL", "Data Source=x")
            Case "bodyitems"
                For i = 1 To 5
                    report.Body.ReportItems.Add(Textbox("Textbox" & i, "t"))
                Next
            Case "reports"
                For i = 1 To 3
                    PowerbiRptModify.createreport(PowerbiRptModify.public_rs2005, "more" & i, "/" & folder, Nothing)
                Next
        End Select
        ' The stored XML is captured before the attempt, so the last assert can prove the server
        ' copy was not touched.
        Dim before = ServerXml().OuterXml
        ' xUnit's Assert.Throws matches the exact type. The refusal therefore has to be a plain
        ' Exception, not a subclass.
        Dim ex = Assert.Throws(Of Exception)(Sub() PowerbiRptModify.PublishReportDefinition(PowerbiRptModify.public_rs2010, report, path))
        Assert.Equal(Refused, ex.Message)
        Assert.Equal(before, ServerXml().OuterXml)
    End Sub

    <Fact>
    Public Sub PublishingAtTheFreeLimitsGoesThrough()
        Dim report = WithData(Load())
        For i = 1 To 3
            PowerbiRptModify.addparameters(report, "p" & i, "P" & i, DataTypes.String, False, True, False, Nothing, Nothing)
        Next
        For i = 2 To 3
            report.DataSets.Add(New DataSet With {.Name = "d" & i, .Query = New Query With {.DataSourceName = "dw", .CommandText = "select 1"}})
        Next
        For i = 1 To 4
            report.Body.ReportItems.Add(Textbox("Textbox" & i, "t"))
        Next
        For i = 1 To 2
            ' Two more reports plus "r" gives three on the server. The constructor removed every
            ' other report, so the count is exact.
            PowerbiRptModify.createreport(PowerbiRptModify.public_rs2005, "more" & i, "/" & folder, Nothing)
        Next
        PowerbiRptModify.PublishReportDefinition(PowerbiRptModify.public_rs2010, report, path)
        Dim saved = Load()
        Assert.Equal(3, saved.ReportParameters.Count)
        Assert.Equal(4, saved.Body.ReportItems.Count)
    End Sub

    ' ------------------------------------------------------------------ data of a report

    <Fact>
    Public Sub ReadsAddsChangesAndDeletesTheDataOfAReport()
        Dim report = WithData(Load())
        Using d As New Dialogs()
            ' datasets: fields and a between-filter; a renamed dataset follows into the table that uses it
            report = PowerbiRptModify.addtablix(report, L(L("Tablix1", "sales"), L("amount"), L(), L(), L(), Sorts(True)), Styles(), False, False)
            ' The filter tuple is expression, type, operator, then two value/extra pairs. With
            ' Between it is 10 and 20.
            report = PowerbiRptModify.adddatasets(report, path, "dw", "top", "select * from sales", L(L("amount", "amount")),
                                                  L(L("=Fields!amount.Value", DataTypes.Integer, Operators.Between, "10", Nothing, "20", Nothing)))
            ' Load rereads from the server, which shows that adddatasets with a path publishes by
            ' itself. Index 1 is the new dataset "top", after "sales".
            Dim top = PowerbiRptModify.readDataSets(Load())(1)
            Assert.Equal({"dw", "top", "select * from sales"}, top(0))
            Assert.Equal({"amount", "amount", Nothing, Nothing}, top(1)(0))
            ' Types and operators come back as enum numbers in text: Integer reads as "3" and
            ' Between as "12". Each bound value is followed by its type code, so 10 reads as
            ' "10","3" and 20 as "20","3".
            Assert.Equal({"=Fields!amount.Value", "3", "12", "10", "3", "20", "3"}, CType(top(2)(0), List(Of String)))
            ' Nothing is given for the filters here. The rename from sales to sales2 is carried
            ' into the DataSetName of every tablix that used it.
            report = PowerbiRptModify.modifydatasets(report, "sales", "dw", "sales2", "select 2", L(L("x", "x")), Nothing)
            Assert.Equal("sales2", CType(report.Body.ReportItems(0), Tablix).DataSetName)
            report = PowerbiRptModify.deldatasets(report, "top", path)
            ' parameters: literal defaults, valid values from a dataset, then literal valid values
            report = PowerbiRptModify.addparameters(report, "year", "Year", DataTypes.Integer, False, False, True, L(1, L("2024", "2025")), L(0, L("sales2", "x", "x")))
            Dim p = PowerbiRptModify.readParameters(report).Single()
            ' The first list reads back as name, prompt, type code, then three flags as
            ' "True"/"False" text, with Integer read as "3".
            Assert.Equal(L(L("year", "Year", "3", "False", "False", "True"), L(1, L("2024", "2025")), L(0, L("sales2", "x", "x"))), p, New ListComparer())
            report = PowerbiRptModify.modifyparameters(report, "year", "yr", "Y", DataTypes.String, True, False, False, Nothing, L(1, L("1", "one", "2", "two")))
            ' After the change, String reads as type "0". Passing Nothing for the defaults gives
            ' an empty list. The valid values become literal value/label pairs.
            Assert.Equal(L(L("yr", "Y", "0", "True", "False", "False"), L(), L(1, L("1", "one", "2", "two"))), PowerbiRptModify.readParameters(report).Single(), New ListComparer())
            ' variables and code
            report = PowerbiRptModify.savevariable(report, L(L("rate", "=0.13"), L("who", "me")))
            report.Code = "Function Twice(x) : Return x * 2 : End Function"
            ' data sources: a second one with a stored login, re-pointed to a shared source, deleted
            report = PowerbiRptModify.addDataSources(report, "erp", "SQL", "Data Source=erp;User ID=u1;Password=p1")
            ' readDataSources gives name, extension and connect string, with the stored user and
            ' password left in the string.
            Assert.Equal({"erp", "SQL", "Data Source=erp;User ID=u1;Password=p1"}, PowerbiRptModify.readDataSources(report)(1))
            ' The security type reads as Windows even though the connect string carries a login.
            Assert.Equal(SecurityTypeEnum.Windows, report.DataSources(1).SecurityType)
            ' Changing the type to "Share" makes the third value the path of a shared source
            ' instead of a connect string.
            report = PowerbiRptModify.modifyDataSources(report, "erp", "erp2", "Share", "/shared/erp")
            Assert.Equal({"erp2", "Share", "/shared/erp"}, PowerbiRptModify.readDataSources(report)(1))
            ' Deleting with a path publishes, so everything edited since the last publish
            ' (parameters, variables, code) reaches the server here.
            report = PowerbiRptModify.deldatasources(report, "erp2", path)
            ' The parameter read from the server matches the in-memory state, which shows the
            ' previous delete published the whole report.
            Assert.Equal(L(L("yr", "Y", "0", "True", "False", "False"), L(), L(1, L("1", "one", "2", "two"))), PowerbiRptModify.readParameters(Load()).Single(), New ListComparer())
            ' This works on a fresh Load, so the report saved below is the server's copy without
            ' "yr".
            report = PowerbiRptModify.delparameters(Load(), "yr", path)
            ' No message was shown during any of the steps above; every edit and publish went
            ' through.
            Assert.Empty(d.Seen)
        End Using

        Dim saved = Load()
        Assert.Equal(L(L("rate", "=0.13"), L("who", "me")), PowerbiRptModify.readvariable(saved), New ListComparer())
        Assert.Equal(report.Code, saved.Code)
        Assert.Empty(saved.ReportParameters)
        ' readDataSets puts the dataset name at position 1 of each entry's first list, after the
        ' data source.
        Assert.Equal({"sales2"}, PowerbiRptModify.readDataSets(saved).Select(Function(d) CStr(d(0)(1))))
        Assert.Equal({"dw"}, PowerbiRptModify.readDataSources(saved).Select(Function(d) d(0)))
    End Sub

    <Fact>
    Public Sub ANameInUseIsRefusedWithAMessage()
        Dim report = WithData(Load())
        report.Body.ReportItems.Add(Textbox("Textbox1", "t"))
        Using d As New Dialogs()
            ' Each refused call returns Nothing instead of a report. "dw" is already taken, so
            ' this data source is refused.
            Assert.Null(PowerbiRptModify.addDataSources(report, "dw", "SQL", "x"))
            ' The target name "sales" is taken by the existing dataset, so renaming "x" to it is
            ' refused.
            Assert.Null(PowerbiRptModify.modifydatasets(report, "x", "dw", "sales", "q", L(), Nothing))
            ' The first "p" is accepted. Only the second call, with the same name, is refused.
            PowerbiRptModify.addparameters(report, "p", "p", DataTypes.String, False, False, False, Nothing, Nothing)
            Assert.Null(PowerbiRptModify.addparameters(report, "p", "p", DataTypes.String, False, False, False, Nothing, Nothing))
            ' A chart cannot take the name of an existing text box, because report item names
            ' share one namespace.
            Assert.Null(PowerbiRptModify.addchart(report, L(L("Chart", "Textbox1", "sales", 0))))
            ' Four calls were refused, and four messages were seen, one for each.
            Assert.Equal(4, d.Seen.Count)
        End Using
        ' None of the refused calls changed the report, so there is still one data source and one
        ' parameter.
        Assert.Equal(1, report.DataSources.Count)
        Assert.Equal(1, report.ReportParameters.Count)
    End Sub

    <Fact>
    Public Sub AnEditThatIsRefusedByTheLicenceIsReportedAndNotSaved()
        Dim report = WithData(Load())
        For i = 1 To 4
            ' Adding straight to the collection skips addparameters, which puts the report at four
            ' parameters, over the free limit.
            report.ReportParameters.Add(New ReportParameter With {.Name = "p" & i, .Prompt = "p"})
        Next
        Using d As New Dialogs()
            ' deldatasources publishes. With four parameters the licence refuses it: the method
            ' shows the refusal message and returns Nothing instead of throwing.
            Assert.Null(PowerbiRptModify.deldatasources(report, "dw", path))
            Assert.Contains(Refused, d.All)
        End Using
        ' The server still holds the constructor's empty report, with no data sources, so nothing
        ' from this edit was saved.
        Assert.Empty(Load().DataSources)
    End Sub

    ' ------------------------------------------------------------------ body items

    <Fact>
    Public Sub BuildsTableChartGaugeTextboxAndImage()
        Dim report = WithData(Load())
        ' a table: value columns, a row group with its header, a total row
        Dim tablixName = web.generateobname(web.getobjectname(path, 2), 2)
        ' "Sum(amount)" is an aggregate over the field. Sorts gives one flag for each value
        ' column.
        report = PowerbiRptModify.addtablix(report, L(L(tablixName, "sales"), L("amount", "Sum(amount)"), L("region"), L(), L(), Sorts(True, False)), Styles(), True, False)
        ' Index 4 of readtablix holds the row groups. Each group's first list carries the group
        ' expression at position 2.
        Dim groups = CType(PowerbiRptModify.readtablix(CType(report.Body.ReportItems(0), Tablix))(4), List(Of Object))
        Dim region = CType(groups(0), List(Of Object))
        Assert.Equal("=Fields!region.Value", CType(region(0), List(Of Object))(2))
        ' getrowgroup lists the group expressions of the named table. Here the single group on
        ' region gives one expression.
        Assert.Equal({"=Fields!region.Value"}, PowerbiRptModify.getrowgroup(report, tablixName).Cast(Of String)())
        ' a chart (bar, one series, grouped by region), changed to a line chart
        Dim chart = L(L("Chart", "Chart1", "sales", 0), L(), L(L("title", "Sales", L())), L(L("amount", "=Sum(Fields!amount.Value)", "tip", "Amount", L())),
                      L(1, "Chart1_CategoryGroup", "=Fields!region.Value", "=Fields!region.Value", SortDirections.Ascending, L()), L())
        report = PowerbiRptModify.addchart(report, chart)
        ' Only the type code in the header is changed, to 11, which is a line chart. The same
        ' series and category settings are saved again.
        chart(0)(3) = 11
        report = PowerbiRptModify.savechart(report, L(chart(0), L(), L(L("title", "Sales", L())), L(L("amount", "=Sum(Fields!amount.Value)", "tip", "Amount", L())),
                                                     L(1, "Chart1_CategoryGroup", "=Fields!region.Value", "=Fields!region.Value", SortDirections.Ascending, L()), L()))
        ' gauges from the template: a radial and a thermometer
        report = PowerbiRptModify.addgaugepanel(report, PowerbiRptModify.public_path, 2, Gauge("GaugePanel1", 0, "RadialLabel1"))
        report = PowerbiRptModify.addgaugepanel(report, PowerbiRptModify.public_path, 3, Gauge("GaugePanel2", 1, "LinearLabel1"))
        PowerbiRptModify.PublishReportDefinition(PowerbiRptModify.public_rs2010, report, path)
        ' Code 3 lists gauge panel names as the server now holds them after the publish.
        Assert.Equal({"GaugePanel1", "GaugePanel2"}, web.getobjectname(path, 3))
        ' a text box with its style and a drill-through, and an image (the licence allows 4 body items)
        report = Load()
        ' The items are tablix, chart, GaugePanel1 and GaugePanel2. Removing index 3 makes room,
        ' because the free licence allows four body items.
        report.Body.ReportItems.RemoveAt(3)
        Dim used = web.getobjectname(path, 1)
        Dim textName = web.generateobname(used, 1)
        ' The generated text box name is not among those already in use for type 1.
        Assert.DoesNotContain(textName, used)
        report.Body.ReportItems.Add(Textbox(textName, ""))
        ' The text box is renamed to "Title" here. The arguments include a drill-through to
        ' "detail", one paragraph with one run, and a style built from the font and colour.
        report = PowerbiRptModify.modifybody_textbox(report, textName, "Title", "map", Nothing, Nothing, L("/" & folder & "/detail", "region", "=Fields!region.Value"),
                                                     L(L(L("Sales report", Nothing))), New Style(), web.fonttostyle(New Font("Tahoma", 12, FontStyle.Bold Or FontStyle.Underline), Color.Red))
        Dim picture As New Bitmap(4, 3)
        ' The bitmap goes through ImageToByteArray and back, so the stored image is what the
        ' report will embed.
        Dim stored = New Bitmap(New IO.MemoryStream(PowerbiRptModify.ImageToByteArray(picture)))
        ' Removing GaugePanel1 leaves tablix, chart and text box, and the image then becomes the
        ' fourth item.
        report.Body.ReportItems.RemoveAt(2)
        report.Body.ReportItems.Add(PowerbiRptModify.addimage(report, stored, "Image1", Windows.Forms.PictureBoxSizeMode.Zoom))
        PowerbiRptModify.PublishReportDefinition(PowerbiRptModify.public_rs2010, report, path)

        Dim saved = Load()
        Dim body = PowerbiRptModify.readbody(saved)
        ' readbody gives one entry per item, in body order, and each entry's first list starts
        ' with the item type.
        Assert.Equal({"Tablix", "Chart", "Textbox"}, body.Take(3).Select(Function(b) CStr(b(0)(0))))
        Dim chart2 = CType(body(1), List(Of Object))
        ' The type code comes back as the text "11", so the savechart change was published.
        Assert.Equal(L("Chart", "Chart1", "sales", "11"), chart2(0), New ListComparer())
        Assert.Equal(L(L("title", "Sales", L())), chart2(2), New ListComparer())
        Assert.Equal(L(L("amount", "=Sum(Fields!amount.Value)", "tip", "Amount", L())), chart2(3), New ListComparer())
        Assert.Equal(chart(4), chart2(4), New ListComparer())
        Dim text = CType(body(2), List(Of Object))
        ' text(2) holds the paragraphs, each a list of runs, and each run is a value with its
        ' Style.
        Assert.Equal("Sales report", text(2)(0)(0)(0))
        Assert.Equal(L("/" & folder & "/detail", "region", "=Fields!region.Value"), text(1), New ListComparer())
        ' Bold and underline survive fonttostyle, the publish, and styletofont.
        Assert.Equal(FontStyle.Bold Or FontStyle.Underline, web.styletofont(CType(text(2)(0)(0)(1), Style)).Style)
        ' Bold alone also round-trips, so underline is not added when it was not asked for.
        Assert.Equal(FontStyle.Bold, web.styletofont(web.fonttostyle(New Font("Tahoma", 12, FontStyle.Bold), Color.Red)).Style)
        ' A bare Style was passed in, yet the saved text box carries a solid border.
        Assert.Equal(BorderStyles.Solid, CType(text(3), Style).Border.Style.Value)
        Dim image = CType(body(3)(0), List(Of Object))
        Assert.Equal("Image1", image(1))
        ' The embedded image keeps its 4 by 3 size through the byte conversion and the publish.
        Assert.Equal(New Size(4, 3), CType(image(2), System.Drawing.Image).Size)
        Assert.Equal(Windows.Forms.PictureBoxSizeMode.Zoom, image(3))
        Assert.Equal({tablixName}, web.getobjectname(path, 2))
        Assert.Contains("Title", web.getobjectname(path, 1))
        ' delete a body item
        PowerbiRptModify.delobject(saved, "Image1", path)
        Assert.Empty(web.getobjectname(path, 5))
    End Sub

    <Fact>
    Public Sub AGaugeFromTheTemplateKeepsItsSettings()
        ' Template 3 with kind 1 gives a linear gauge, and readgaugepanel reads its settings back
        ' in the same nested shape that Gauge builds.
        Dim report = PowerbiRptModify.addgaugepanel(WithData(Load()), PowerbiRptModify.public_path, 3, Gauge("GaugePanel1", 1, "LinearLabel1"))
        Dim read = PowerbiRptModify.readgaugepanel(CType(report.Body.ReportItems(0), GaugePanel))
        Assert.Equal({"GaugePanel", "GaugePanel1", "sales", "1", "=Sum(Fields!amount.Value)"}, CType(read(0), List(Of String)))
        Assert.Equal(L("detail", "region", "=Fields!region.Value"), read(2), New ListComparer())
        Assert.Equal(L(L("LinearLabel1", "Sales", L())), read(3), New ListComparer())
        Dim scale = CType(read(4), List(Of Object))
        Assert.Equal(L("0", "100"), scale(0), New ListComparer())
        Assert.Equal(L("mid", "30", "70", "#ffd700", "mid"), scale(1)(1), New ListComparer())
        ' Colours are compared by ARGB value. Color.Equals also compares how a colour was named,
        ' so a named Red and one read back as plain ARGB would differ.
        Assert.Equal(Color.Red.ToArgb(), CType(scale(1)(2)(3), Color).ToArgb())
        Assert.Equal("needle", scale(2)(0))
        ' saved again as a radial gauge: the panel now holds one radial gauge only
        report = PowerbiRptModify.savegaugepanel(report, Gauge("GaugePanel1", 0, "LinearLabel1"))
        Dim panel = CType(report.Body.ReportItems(0), GaugePanel)
        Assert.Equal(1, panel.RadialGauges.Count)
        Assert.Empty(panel.LinearGauges)
        ' The label is moved to the new radial gauge by its "RadialGauges.<name>" parent path, so
        ' it does not point at the removed linear gauge.
        Assert.Equal("RadialGauges." & panel.RadialGauges(0).Name, panel.GaugeLabels(0).ParentItem)
    End Sub

    <Fact>
    Public Sub ATableGroupIsChangedAndDeletedThroughItsHeader()
        Dim report = PowerbiRptModify.addtablix(WithData(Load()), L(L("Tablix1", "sales"), L("amount"), L("region", "city"), L(), L(), Sorts(True)), Styles(), True, False)
        Dim tablix = CType(report.Body.ReportItems(0), Tablix)
        ' getgroup adds its results to these shared fields. They are reset so the list holds only
        ' this table's headers.
        PowerbiRptModify.group = New List(Of Object)
        PowerbiRptModify.count = 0
        Dim groups = PowerbiRptModify.getgroup(tablix.TablixRowHierarchy.TablixMembers(0), True)
        ' one triple per header: region (level 1), city inside it (level 2, toggled by the region
        ' header) and the region total (level 2, no group)
        Assert.Equal(9, groups.Count)
        Assert.Equal({1, 2, 2}, {groups(0)(0), groups(3)(0), groups(6)(0)})
        Assert.Equal(1, groups(6).Count)
        Dim city = L(groups(3), groups(4), groups(5))
        Assert.Equal("=Fields!city.Value", city(0)(2))
        ' City's toggle item, at position 6, is the region header's text box name. This is why it
        ' is hidden and shown from the region header.
        Assert.Equal(groups(2)(0)(1), city(0)(6))
        ' regroup the inner header by another expression, sorted the other way
        city(0)(2) = "=Fields!city.Value & Fields!region.Value"
        city(0)(4) = SortDirections.Ascending
        ' The last argument names the header text box, read from the third entry of the city
        ' triple.
        report = PowerbiRptModify.modifybody_tablix_rowgroup(report, "Tablix1", city, CStr(city(2)(0)(1)))
        Dim member = CType(report.Body.ReportItems(0), Tablix).TablixRowHierarchy.TablixMembers(0).TablixMembers(0)
        Assert.Equal("=Fields!city.Value & Fields!region.Value", member.Group.GroupExpressions(0).Expression)
        Assert.Equal(SortDirections.Ascending, member.SortExpressions(0).Direction)
        ' delete the group: the header stays, its group goes
        report = PowerbiRptModify.delbody_tablix_rowgroup(report, "Tablix1", city)
        member = CType(report.Body.ReportItems(0), Tablix).TablixRowHierarchy.TablixMembers(0).TablixMembers(0)
        Assert.Null(member.Group)
        ' After the delete only the outer region group is left.
        Assert.Equal({"=Fields!region.Value"}, PowerbiRptModify.getrowgroup(report, "Tablix1").Cast(Of String)())
        ' modifybody_tablix_base points the table at another dataset by name. Whether that dataset
        ' exists is not checked here.
        report = PowerbiRptModify.modifybody_tablix_base(report, "Tablix1", "other")
        Assert.Equal("other", CType(report.Body.ReportItems(0), Tablix).DataSetName)
    End Sub

    <Fact>
    Public Sub ATableIsEditedThroughItsCellsAndCorner()
        Dim report = PowerbiRptModify.addtablix(WithData(Load()), L(L("Tablix1", "sales"), L("amount", "Sum(qty)"), L("region"), L(), L(), Sorts(True, False)), Styles(), True, False)
        Dim read = PowerbiRptModify.readtablix(CType(report.Body.ReportItems(0), Tablix))
        ' the cells as the table page reads them, one value changed; the body keeps one row, rebuilt from them
        Dim rows = CType(read(2)(1), List(Of Object))
        Assert.Equal(2, rows.Count)
        ' The aggregate "Sum(qty)" was written into the cell as a Sum over the qty field.
        Assert.Equal("=Sum(Fields!qty.Value)", rows(0)(1)(2)(0)(0)(0))
        rows(0)(1)(2)(0)(0)(0) = "=Sum(Fields!qty.Value) * 2"
        ' Only the first row is passed, so the rebuilt body ends up with a single detail row.
        report = PowerbiRptModify.modifybody_tablix_detail(report, "Tablix1", L(rows(0)))
        ' the corner label of the row group column
        Dim corner = CType(read(3), List(Of Object))
        ' read(3) holds the corner cells over the row group column, and the label text sits at the
        ' same depth as in a body cell.
        corner(0)(0)(2)(0)(0)(0) = "Area"
        report = PowerbiRptModify.modifybody_tablix_left(report, "Tablix1", corner)

        read = PowerbiRptModify.readtablix(CType(report.Body.ReportItems(0), Tablix))
        rows = CType(read(2)(1), List(Of Object))
        Assert.Equal(1, rows.Count)
        Assert.Equal({"=Fields!amount.Value", "=Sum(Fields!qty.Value) * 2"}, CType(rows(0), List(Of Object)).Select(Function(c) CStr(c(2)(0)(0)(0))))
        ' The column header list holds two strings per column, so four strings means the two value
        ' columns remain.
        Assert.Equal(2, CType(read(2)(0), List(Of String)).Count / 2)
        Assert.Equal("Area", read(3)(0)(0)(2)(0)(0)(0))
    End Sub

    ''' <summary>Chart type codes round-trip: 0-10 bar, 11-16 line, 17-26 pie/doughnut, 27-35 area.</summary>
    <Fact>
    Public Sub ChartTypeCodesRoundTrip()
        ' No data or publish is needed: the chart is built on a blank Report, and only the type
        ' mapping on the Chart object is tested.
        Dim chart = CType(PowerbiRptModify.addchart(New Report(), L(L("Chart", "Chart1", "sales", 0), L(), L(), L(), L(), L())).Body.ReportItems(0), Chart)
        ' Every code from 0 to 35 must read back unchanged, so no two codes map to the same chart
        ' settings.
        For code = 0 To 35
            PowerbiRptModify.modifycharttype(chart, code)
            Assert.Equal(code, PowerbiRptModify.getcharttype(chart))
        Next
    End Sub

    ' ------------------------------------------------------------------ shared data sources, folders

    <Fact>
    Public Sub ManagesSharedDataSourcesAndFolders()
        Dim publish As New PowerbiRptPublish()
        ' The user and password are given and Windows credentials are off. The last argument is a
        ' description, which Getfolder returns next to the name.
        publish.CreateSampleDataSource("sa", "pw", "dw", "/" & folder, "SQL", False, "Data Source=127.0.0.1;Initial Catalog=dw", "warehouse")
        ' GetDatasource returns name, extension and connect string.
        Assert.Equal(L("dw", "SQL", "Data Source=127.0.0.1;Initial Catalog=dw"), publish.GetDatasource("/" & folder & "/dw"), New ListComparer())
        Assert.Equal(L("dw", "warehouse"), publish.Getfolder("/" & folder & "/dw"), New ListComparer())
        ' the report's own source, then pointed at the shared one
        Dim report = WithData(Load())
        PowerbiRptModify.PublishReportDefinition(PowerbiRptModify.public_rs2010, report, path)
        ' The report's own source "dw" gets a new connect string and a stored login.
        publish.modify_datasource_path(path, "dw", "u", "p", "SQL", "Data Source=other")
        Dim own = CType(PowerbiRptModify.public_rs2005.GetItemDataSources(path).Single().Item, DataSourceDefinition)
        Assert.Equal("Data Source=other", own.ConnectString)
        ' Because a user and password were given, the credentials are stored on the server rather
        ' than prompted for.
        Assert.Equal(CredentialRetrievalEnum.Store, own.CredentialRetrieval)
        ' The embedded source is swapped for a reference to the shared one. GetItemDataSources
        ' then holds a DataSourceReference instead of a DataSourceDefinition.
        publish.Modify_ShareDataSource_Path(path, "/" & folder & "/dw", "dw")
        Assert.Equal("/" & folder & "/dw", CType(PowerbiRptModify.public_rs2005.GetItemDataSources(path).Single().Item, DataSourceReference).Reference)
        ' folders: names in use, and moving an item elsewhere
        Assert.True(web.validatefoldername("/" & folder, "dw"))
        Assert.False(web.validatefoldername("/" & folder, "dw2"))
        PowerbiRptModify.public_rs2005.CreateFolder("more", "/" & folder, Nothing)
        Using d As New Dialogs()
            ' The item "none" does not exist. The first move shows a message without the success
            ' text, and the second, real move shows it.
            web.removeobject("/" & folder & "/none", "/" & folder & "/more/none")
            web.removeobject("/" & folder & "/dw", "/" & folder & "/more/dw")
            Assert.Equal(2, d.Seen.Count)
            Assert.DoesNotContain("操作成功！", d.Seen(0))
            Assert.Contains("操作成功！", d.Seen(1))
        End Using
        ' "dw" has left the test folder, so only the subfolder and the report remain.
        Assert.Equal({"more", "r"}, PowerbiRptModify.public_rs2005.ListChildren("/" & folder, False).Select(Function(i) i.Name).OrderBy(Function(x) x))
        Assert.Equal("dw", publish.GetDatasource("/" & folder & "/more/dw")(0))
    End Sub

    <Fact>
    Public Sub ModifyShareDataSourcePathSwallowsServerErrors()
        Dim publish As New PowerbiRptPublish()
        ' Neither path exists. The error from the server is not passed on, and the call returns
        ' normally.
        publish.Modify_ShareDataSource_Path("/" & folder & "/none", "/x", "dw")
        ' GetDatasource, by contrast, lets the SOAP fault through for the same missing item.
        Assert.Throws(Of Web.Services.Protocols.SoapException)(Sub() publish.GetDatasource("/" & folder & "/none"))
    End Sub

    ''' <summary>Compares nested lists by their items (Nothing, strings, numbers, enums, colours by name).</summary>
    Private Class ListComparer
        Implements IEqualityComparer(Of Object)
        Public Overloads Function Equals(a As Object, b As Object) As Boolean Implements IEqualityComparer(Of Object).Equals
            ' Both sides are turned into text, so a list of strings equals a list of objects with
            ' the same values.
            Return Flat(a) = Flat(b)
        End Function
        Public Overloads Function GetHashCode(o As Object) As Integer Implements IEqualityComparer(Of Object).GetHashCode
            ' Every object gets the same hash, so xUnit always falls through to Equals.
            Return 0
        End Function
        Private Shared Function Flat(o As Object) As String
            If o Is Nothing Then Return "<null>"
            ' Strings are IEnumerable of Char, so they are excluded. Otherwise each string would
            ' be split into its characters.
            If TypeOf o Is IEnumerable AndAlso Not TypeOf o Is String Then Return "[" & String.Join(",", CType(o, IEnumerable).Cast(Of Object)().Select(AddressOf Flat)) & "]"
            ' Enums, numbers and colours are compared by ToString. A Color prints its name, so a
            ' named colour and an ARGB one with the same value compare as different.
            Return o.ToString()
        End Function
    End Class
End Class
