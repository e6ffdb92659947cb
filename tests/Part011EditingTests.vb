' 011_ReportDefinition: the report editing jobs, from the console's 修改 on a report of
' the report server stand-in (http://127.0.0.1:8085/ReportServer/) through rp_modify and the
' editors it opens; each change is published and checked in the RDL reloaded from the server.
' The program runs unregistered: the licence in 009 counts every report on the server, so each
' test removes the reports left by earlier ones first.
Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.ReportingServices.RdlObjectModel
Imports public_rpt
Imports public_rpt.ReportService2005
Imports ReportDefinition
Imports Modals = Tests.Part011DesignerTests.Modals

Public Class Part011EditingTests
    Implements IDisposable

    Private Shared ReadOnly Url As String = If(Environment.GetEnvironmentVariable("REPORTSERVER_URL"), "http://127.0.0.1:8085/ReportServer/")
    Private Shared ReadOnly Dw As New Lazy(Of Warehouse)(Function()
                                                            Dim w As New Warehouse("t011e")
                                                            w.Run("create table sales (region nvarchar(20) not null, city nvarchar(20) not null, amount int not null)")
                                                            w.Run("insert into sales (region, city, amount) values ('north', 'oslo', 5)")
                                                            w.Run("insert into sales (region, city, amount) values ('south', 'rome', 7)")
                                                            Return w
                                                        End Function)
    Private ReadOnly folder As String = "/t011e_" & Guid.NewGuid().ToString("N").Substring(0, 6)
    Private ReadOnly path As String = folder & "/r"
    Private console As reportdesign
    Private modify As rp_modify

    ''' <summary>The console as 连接 leaves it, a report of its own on the server, opened with 修改.</summary>
    Public Sub New()
        console = Part011DesignerTests.OpenConsole(folder, Dw.Value.Conn)
        console.catalogTreeView.SelectedNode = console.catalogTreeView.Nodes.Find(path, True)(0)
        Run(console, "catalogTreeView_MouseClick", Nothing, Nothing)
        Run(console, "ContextMenuStrip1_Click") ' the click on the menu shows the editing side
        Run(console, "修改ToolStripMenuItem_Click")
        modify = CType(Ctl(Of TabControl)(console, "TabControl2").SelectedTab.Controls(0), rp_modify)
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        console.Dispose()
        PowerbiRptModify.public_rs2005.DeleteItem(folder)
    End Sub

    ' ------------------------------------------------------------------ helpers


    ''' <summary>Selects a node of rp_modify's report tree (by its path of texts) as a click does.</summary>
    Private Function Pick(ParamArray texts As String()) As TreeNode
        Dim nodes = modify.TreeView1.Nodes(0).Nodes
        Dim n As TreeNode = Nothing
        For Each t In texts
            n = nodes.Cast(Of TreeNode)().First(Function(x) x.Text = t)
            nodes = n.Nodes
        Next
        modify.TreeView1.SelectedNode = n
        Return n
    End Function

    ''' <summary>Double-clicks a node of the report tree; the editor opened is the tab's control.</summary>
    Private Function Open(ParamArray texts As String()) As Object
        Pick(texts)
        Run(modify, "TreeView1_NodeMouseClick", Nothing, Nothing)
        Application.DoEvents()
        Dim tab = Ctl(Of TabControl)(modify, "tabcontrol").SelectedTab
        Return If(tab Is Nothing, Nothing, tab.Controls(0))
    End Function

    ''' <summary>增加 on a category of the report tree.</summary>
    Private Function Add(category As String) As Object
        Pick(category)
        Run(modify, "tmadd_Click")
        Application.DoEvents()
        Return Ctl(Of TabControl)(modify, "tabcontrol").SelectedTab.Controls(0)
    End Function

    ''' <summary>An editor's own 确定 (ToolStripButton3) clicked while the focus is in `typed`, as after
    ''' typing, with the editor the only tab: it closes its tab and shows no box.</summary>
    Private Shared Sub Confirm(editor As Control, typed As Control)
        typed.Focus()
        Using d As New Modals()
            CType(Field(editor, "ToolStripButton3"), ToolStripItem).PerformClick()
            Application.DoEvents()
            Assert.Equal("", d.All)
        End Using
    End Sub

    Private Function Server() As Report
        Return CType(PowerbiRptModify.LoadReportDefinition(PowerbiRptModify.public_rs2010, New Report(), path)(1), Report)
    End Function

    Private Function Xml() As String
        Return CStr(PowerbiRptModify.LoadReportDefinition(PowerbiRptModify.public_rs2010, New Report(), path)(0))
    End Function

    Private Shared Function Box(parent As Control, name As String) As System.Windows.Forms.TextBox
        Return Ctl(Of System.Windows.Forms.TextBox)(parent, name)
    End Function

    Private Function Conn() As String
        Return "Data Source=127.0.0.1;Initial Catalog=" & Dw.Value.Name & ";User ID=sa;Password=x"
    End Function

    ''' <summary>An embedded SQL data source "dw" and a dataset "sales" on it, through their editors.</summary>
    Private Sub AddSourceAndDataset()
        Dim ds = Add("数据源")
        Dim sheet = Field(ds, "my数据源")
        sheet.数据源名称 = "dw"
        sheet.连接类型 = "Microsoft SQL Server"
        sheet.连接字符串 = Conn()
        Using d As New Modals()
            Run(ds, "ToolStripButton3_Click")
            Assert.Contains("操作成功", d.All)
        End Using
        Dim dset = AddDataset("sales")
        Ctl(Of System.Windows.Forms.TextBox)(dset, "qureytxt").Text = "select region, city, amount from sales"
        Using d As New Modals()
            Run(dset, "ToolStripButton2_Click")
            Assert.Equal("", d.All)
            ' The preview ran the query (top 10) on the source.
            Assert.Equal(2, Ctl(Of DataGridView)(dset, "dataGridView2").Rows.Cast(Of DataGridViewRow)().Count(Function(x) Not x.IsNewRow))
            Run(dset, "ToolStripButton3_Click")
        End Using
    End Sub

    ''' <summary>增加 on 数据集: a dataset `name` on the data source "dw", set in its property sheet.</summary>
    Private Function AddDataset(name As String) As Object
        Dim dset = Add("数据集")
        Field(dset, "my数据集").名称 = name
        Field(dset, "my数据集").数据源 = "dw"
        Run(dset, "PropertyGrid1_PropertyValueChanged", Nothing, Nothing)
        Return dset
    End Function

    ''' <summary>A data source "dw" that refers to the shared data source at `reference`, through its editor.</summary>
    Private Sub AddSharedSource(reference As String)
        Dim ds = Add("数据源")
        Dim sheet = Field(ds, "my数据源")
        sheet.数据源名称 = "dw"
        sheet.数据源类型 = "共享数据源"
        Run(ds, "PropertyGrid1_PropertyValueChanged", Nothing, Nothing)
        Ctl(Of ExtensiveCombo.EXTCombo)(ds, "Extreportitem").txtTextBox.Text = reference
        Using d As New Modals()
            Run(ds, "ToolStripButton3_Click")
            Assert.Contains("操作成功", d.All)
        End Using
    End Sub

    ' ------------------------------------------------------------------ data

    <Fact>
    Public Sub EditsDataSourcesAndDatasetsWithPreview()
        AddSourceAndDataset()
        Dim r = Server()
        Assert.Equal("dw", r.DataSources(0).Name)
        Assert.Equal("sales", r.DataSets(0).Name)
        Assert.Equal({"region", "city", "amount"}, r.DataSets(0).Fields.Select(Function(f) f.Name).ToArray())

        ' Unregistered, a report holds one data source: a second one is not published.
        Dim ds2 = Add("数据源")
        Dim sheet = Field(ds2, "my数据源")
        sheet.数据源名称 = "dw2"
        sheet.连接类型 = "Microsoft SQL Server"
        sheet.连接字符串 = Conn()
        Using d As New Modals()
            Run(ds2, "ToolStripButton3_Click")
            Assert.Contains("请购买本产品后再使用！", d.All)
        End Using
        Assert.Equal(1, Server().DataSources.Count)

        ' 删除: refused for the data source while the dataset uses it; the dataset goes.
        Ctl(Of TabControl)(modify, "tabcontrol").TabPages.Clear()
        Pick("数据源", "dw")
        Using d As New Modals()
            Run(modify, "tmdel_Click")
            Assert.Contains("数据集中有引用此数据源", d.All)
        End Using
        Pick("数据集", "sales")
        Run(modify, "tmdel_Click")
        r = Server()
        Assert.Equal(1, r.DataSources.Count)
        Assert.Equal(0, r.DataSets.Count)

        ' A new dataset's node lists the fields it is saved with, not those of a query tested before.
        Dim dset = AddDataset("cities")
        Dim query = Ctl(Of System.Windows.Forms.TextBox)(dset, "qureytxt")
        query.Text = "select region, city from sales"
        Using d As New Modals()
            Run(dset, "ToolStripButton2_Click")
            query.Text = "select city from sales"
            Run(dset, "ToolStripButton3_Click")
        End Using
        Assert.Equal({"city"}, Pick("数据集", "cities").Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToArray())
    End Sub
    <Fact>
    Public Sub EditsParametersCodeAndVariables()
        AddSourceAndDataset()
        ' A parameter with a specified available value and default value.
        Dim p = Add("参数")
        Dim sheet = Field(p, "my参数")
        sheet.名称 = "region"
        sheet.提示 = "Region"
        sheet.数据类型 = "String"
        sheet.参数可见性 = "可见"
        sheet.B可用值类型 = "指定值"
        sheet.C默认值类型 = "指定值"
        Run(p, "PropertyGrid1_PropertyValueChanged", Nothing, Nothing)
        Run(p, "ToolStripButton1_Click")
        sheet.B标签 = "North"
        sheet.B值 = "north"
        Run(p, "ToolStripButton5_Click")
        sheet.C值 = "north"
        Run(p, "PropertyGrid1_PropertyValueChanged", Nothing, Nothing)
        Using d As New Modals()
            Run(p, "ToolStripButton3_Click")
            Assert.Contains("操作成功", d.All)
        End Using
        Dim text = Xml()
        Assert.Contains("<ReportParameter Name=""region"">", text)
        Assert.Contains("<Prompt>Region</Prompt>", text) ' a visible parameter is prompted by its prompt
        Assert.Contains("<Label>North</Label>", text)
        Assert.Matches("<DefaultValue>\s*<Values>\s*<Value>north</Value>", text)

        ' 高级/代码 and 高级/变量: their dialogs are answered as the user would.
        Using New Modals(Function(f)
                             If TypeOf f Is rp_code Then
                                 Ctl(Of Control)(f, "codevalue").Text = "Function Twice(x) : Return 2 * x : End Function"
                                 Return False
                             End If
                             If TypeOf f Is rp_variable Then
                                 Run(f, "Button4_Click")
                                 Dim row = Ctl(Of GlacialComponents.Controls.GlacialList)(f, "GlacialList1").Items(0)
                                 row.SubItems(0).Control.Text = "rate"
                                 CType(row.SubItems(1).Control, rp_addvalues).TextBox1.Text = "=2"
                                 Run(f, "ToolStripButton3_Click")
                                 Return True
                             End If
                             Return False
                         End Function)
            Open("高级", "代码")
            Open("高级", "变量")
        End Using
        text = Xml()
        Assert.Contains("Function Twice(x)", text)
        Assert.Matches("<Variable Name=""rate"">\s*<Value>=2</Value>", text)

        ' 删除 a parameter.
        Ctl(Of TabControl)(modify, "tabcontrol").TabPages.Clear()
        Pick("参数", "region")
        Run(modify, "tmdel_Click")
        Assert.DoesNotContain("ReportParameter", Xml())
    End Sub

    <Fact>
    Public Sub UsesASharedSourceAndTheQueryBuilder()
        ' The console's 读取元数据数据源 publishes the dw's t_connstr rows as shared data sources.
        Dw.Value.Run("delete from t_connstr")
        Using cn As New SqlClient.SqlConnection(Conn()), cmd As New SqlClient.SqlCommand("insert into t_connstr (fname, fdesc, fconnstr, ftype) values ('dwsql', 'dw', @c, '1')", cn)
            cmd.Parameters.AddWithValue("@c", Conn())
            cn.Open()
            cmd.ExecuteNonQuery()
        End Using
        Using New Modals()
            Run(console, "ToolStripButton1_Click")
        End Using
        ' A data source that refers to the shared one.
        AddSharedSource("/元数据数据源/dwsql")
        Assert.Contains("<DataSourceReference>/元数据数据源/dwsql</DataSourceReference>", Xml())
        ' A dataset on it whose query is built in the query builder of the shared SQL source.
        Dim dset = AddDataset("cities")
        Using d As New Modals(Function(f)
                                  If TypeOf f IsNot querydesign Then Return False
                                  Dim tables = f.Controls.OfType(Of ListBox)().First(Function(l) TypeOf l IsNot CheckedListBox)
                                  tables.SelectedItem = "sales"
                                  Dim cols = f.Controls.OfType(Of CheckedListBox)().Single()
                                  cols.SetItemChecked(cols.Items.IndexOf("city"), True)
                                  Run(f, "btbuild_Click", Nothing, EventArgs.Empty)
                                  Run(f, "btok_Click", Nothing, EventArgs.Empty)
                                  Return True
                              End Function)
            Run(dset, "ToolStripButton1_Click")
            Assert.DoesNotContain("failed", d.All)
        End Using
        Assert.Equal("select [city]" & vbLf & " from [sales]", Ctl(Of System.Windows.Forms.TextBox)(dset, "qureytxt").Text.Replace(vbCr, ""))
        Using New Modals()
            Run(dset, "ToolStripButton3_Click")
        End Using
        Assert.Contains("from [sales]", Xml())
        Assert.Equal({"city"}, Server().DataSets(0).Fields.Select(Function(f) f.Name).ToArray())
    End Sub

    <Fact>
    Public Sub QueriesADatasetOnASharedSourceOfAnotherType()
        ' A shared data source on the server of a type other than SQL and OLEDB-MD.
        Call New PowerbiRptPublish().CreateSampleDataSource("sa", "x", "other", folder, "OLEDB", True, Conn(), "")
        AddSharedSource(folder & "/other")
        ' A dataset on it is previewed as a relational query.
        Dim dset = AddDataset("cities")
        Ctl(Of System.Windows.Forms.TextBox)(dset, "qureytxt").Text = "select city from sales"
        Using d As New Modals()
            Run(dset, "ToolStripButton2_Click")
            Assert.Equal("", d.All)
        End Using
        Assert.Equal(2, Ctl(Of DataGridView)(dset, "dataGridView2").Rows.Cast(Of DataGridViewRow)().Count(Function(x) Not x.IsNewRow))
    End Sub

    ' ------------------------------------------------------------------ the body wizard

    ''' <summary>增加 on 主体: the wizard is driven page by page with its Next button; `fill` sets up
    ''' the page just shown (its number: 1 type, 2 dataset, then the kind's pages).</summary>
    Private Function Wizard(fill As Action(Of navigation_add, Integer)) As String
        Dim d As New Modals(Function(f)
                                If Not TypeOf f Is navigation_add Then Return False
                                Dim nav = CType(f, navigation_add)
                                Dim w = Ctl(Of WizardControl.Wizard)(nav, "Wizard1")
                                Run(w, "NextClick", Nothing, EventArgs.Empty)
                                Dim shown As Integer = -1
                                Do While nav.DialogResult = DialogResult.None
                                    Dim current = CInt(Field(w, "_current"))
                                    If current = shown Then Throw New Exception("wizard stays on page " & current)
                                    shown = current
                                    fill(nav, current)
                                    Run(w, "NextClick", Nothing, EventArgs.Empty)
                                Loop
                                Return True
                            End Function)
        Using d
            Pick("主体")
            Run(modify, "tmadd_Click")
        End Using
        Return d.All
    End Function

    Private Shared Sub Choose(list As ListView, text As String)
        list.SelectedItems.Clear()
        list.Items.Cast(Of ListViewItem)().First(Function(x) x.Text = text).Selected = True
    End Sub

    <Fact>
    Public Sub AddsAGaugeATableAndAChartWithTheWizard()
        AddSourceAndDataset()
        ' A gauge from sample.rdl: type, dataset, value field and label.
        Dim seen = Wizard(Sub(nav, page)
                              Select Case page
                                  Case 1 : Ctl(Of RadioButton)(nav, "yibiaopan").Checked = True
                                  Case 2 : Ctl(Of ComboBox)(nav, "datasetname").Text = "sales"
                                  Case 6
                                      Choose(Ctl(Of ListView)(nav, "ListView3"), "amount")
                                      Run(nav, "添加到值ToolStripMenuItem_Click")
                                      Ctl(Of System.Windows.Forms.TextBox)(nav, "yblabel").Text = "Sales"
                              End Select
                          End Sub)
        Assert.Contains("添加成功", seen)
        Dim text = Xml()
        Assert.Contains("<GaugePanel Name=", text)
        Assert.Contains("<DataSetName>sales</DataSetName>", text)
        Assert.Contains("Fields!amount.Value", text)

        ' A table: values, a row group with totals and a style.
        seen = Wizard(Sub(nav, page)
                          Select Case page
                              Case 1 : Ctl(Of RadioButton)(nav, "table").Checked = True
                              Case 2 : Ctl(Of ComboBox)(nav, "datasetname").Text = "sales"
                              Case 3
                                  Dim fields = Ctl(Of ListView)(nav, "panelselect")
                                  Choose(fields, "region")
                                  Run(nav, "添加到行组列表ToolStripMenuItem_Click")
                                  Choose(fields, "amount")
                                  Run(nav, "ToolStripMenuItem1_Click")
                              Case 4
                                  Ctl(Of CheckBox)(nav, "rowistotal").Checked = True
                          End Select
                      End Sub)
        Assert.Contains("添加成功", seen)
        text = Xml()
        Assert.Contains("<Tablix Name=", text)
        Assert.Contains("=Fields!region.Value", text)
        Assert.Contains("<Group Name=", text)
        Assert.True(text.Split({"Fields!amount.Value"}, StringSplitOptions.None).Length > 2) ' in the gauge and the table
        Assert.Equal(2, Server().Body.ReportItems.Count)

        ' A chart: value, category group and a chart type.
        seen = Wizard(Sub(nav, page)
                          Select Case page
                              Case 1 : Ctl(Of RadioButton)(nav, "tubiao").Checked = True
                              Case 2 : Ctl(Of ComboBox)(nav, "datasetname").Text = "sales"
                              Case 3
                                  Dim fields = Ctl(Of ListView)(nav, "panelselect")
                                  Choose(fields, "region")
                                  Run(nav, "添加到行组列表ToolStripMenuItem_Click")
                                  Choose(fields, "amount")
                                  Run(nav, "ToolStripMenuItem1_Click")
                              Case 5
                                  Dim pics = Field(nav, "ImagelistCombo1")
                                  pics.listView2.Items(0).Selected = True
                                  Ctl(Of ExtensiveCombo.EXTCombo)(nav, "ExtCombo1").cmbDropDown1_Closed(Nothing, Nothing)
                          End Select
                      End Sub)
        Assert.Contains("添加成功", seen)
        text = Xml()
        Assert.Contains("<Chart Name=", text)
        Assert.Contains("<ChartSeries Name=", text)
        Assert.Equal(3, Server().Body.ReportItems.Count)
    End Sub
    ' ------------------------------------------------------------------ the body item editors

    ''' <summary>The wizard's gauge on the dataset "sales".</summary>
    Private Sub AddGauge()
        Wizard(Sub(nav, page)
                   Select Case page
                       Case 1 : Ctl(Of RadioButton)(nav, "yibiaopan").Checked = True
                       Case 2 : Ctl(Of ComboBox)(nav, "datasetname").Text = "sales"
                       Case 6
                           Choose(Ctl(Of ListView)(nav, "ListView3"), "amount")
                           Run(nav, "添加到值ToolStripMenuItem_Click")
                           Ctl(Of System.Windows.Forms.TextBox)(nav, "yblabel").Text = "Sales"
                   End Select
               End Sub)
    End Sub

    ''' <summary>Answers the expression dialog (rp_chart.express) with `text`.</summary>
    Private Shared Function Expression(text As String) As Func(Of Form, Boolean)
        Return Function(f)
                   If TypeOf f IsNot rp_chart.express Then Return False
                   CType(f, rp_chart.express).TextBox1.Text = text
                   f.DialogResult = DialogResult.OK
                   Return True
               End Function
    End Function

    <Fact>
    Public Sub EditsAGaugePanelInItsEditor()
        AddSourceAndDataset()
        AddGauge()
        Dim name = Server().Body.ReportItems(0).Name
        Dim g = CType(Open("主体", "仪表盘" & name), rp_modify_gaugepanel)
        ' Scale, ranges and pointer; the tooltip through the "编辑" button and its expression dialog.
        Box(g, "maxvalue").Text = "200"
        Box(g, "endvalue3").Text = "200"
        Box(g, "scalename3").Text = "top"
        Box(g, "pointprompt").Text = "needle"
        Using New Modals(Expression("=Sum(Fields!amount.Value) & "" sold"""))
            Run(g, "EditButton_Click", g.Button16, EventArgs.Empty) ' the button sits on a hidden tab page
        End Using
        Assert.Equal("=Sum(Fields!amount.Value) & "" sold""", Box(g, "gaugeprompt").Text)
        Confirm(g, Box(g, "gaugeprompt"))
        Assert.True(console.Visible)
        Assert.Equal(0, Ctl(Of TabControl)(modify, "tabcontrol").TabCount)
        Dim text = Xml()
        Assert.Contains("<MaximumValue>", text)
        Assert.Contains("<ScaleRange Name=""top"">", text)
        Assert.Contains("needle", text)
        Assert.Contains(" sold", text)
        ' It reloads with the change.
        Dim again = PowerbiRptModify.readgaugepanel(CType(Server().Body.ReportItems(0), GaugePanel))
        Assert.Equal("200", CStr(again(4)(0)(1)))
    End Sub

    ''' <summary>The wizard's chart of amount by region.</summary>
    Private Sub AddChart()
        Wizard(Sub(nav, page)
                   Select Case page
                       Case 1 : Ctl(Of RadioButton)(nav, "tubiao").Checked = True
                       Case 2 : Ctl(Of ComboBox)(nav, "datasetname").Text = "sales"
                       Case 3
                           Dim fields = Ctl(Of ListView)(nav, "panelselect")
                           Choose(fields, "region")
                           Run(nav, "添加到行组列表ToolStripMenuItem_Click")
                           Choose(fields, "amount")
                           Run(nav, "ToolStripMenuItem1_Click")
                       Case 5
                           Field(nav, "ImagelistCombo1").listView2.Items(0).Selected = True
                           Ctl(Of ExtensiveCombo.EXTCombo)(nav, "ExtCombo1").cmbDropDown1_Closed(Nothing, Nothing)
                   End Select
               End Sub)
    End Sub

    <Fact>
    Public Sub EditsAChartInItsEditor()
        AddSourceAndDataset()
        AddChart()
        Dim name = Server().Body.ReportItems(0).Name
        Dim c = CType(Open("主体", "图表" & name), rp_modify_chart)
        ' A second value series and a second category group.
        Run(c, "addvalue_Click")
        Run(c, "addgroup_Click")
        Using d As New Modals()
            Run(c, "ToolStripButton3_Click")
            Assert.Equal("", d.All)
        End Using
        Dim chart = CType(Server().Body.ReportItems(0), Chart)
        Dim again = PowerbiRptModify.readchart(chart)
        Assert.Equal(2, CType(again(3), List(Of Object)).Count)
        Assert.Equal(12, CType(again(4), List(Of Object)).Count) ' two category groups, six entries each
    End Sub

    ''' <summary>The wizard's table of amount grouped by region and city.</summary>
    Private Sub AddTable()
        Wizard(Sub(nav, page)
                   Select Case page
                       Case 1 : Ctl(Of RadioButton)(nav, "table").Checked = True
                       Case 2 : Ctl(Of ComboBox)(nav, "datasetname").Text = "sales"
                       Case 3
                           Dim fields = Ctl(Of ListView)(nav, "panelselect")
                           Choose(fields, "region")
                           Run(nav, "添加到行组列表ToolStripMenuItem_Click")
                           Choose(fields, "city")
                           Run(nav, "添加到行组列表ToolStripMenuItem_Click")
                           Choose(fields, "amount")
                           Run(nav, "ToolStripMenuItem1_Click")
                   End Select
               End Sub)
    End Sub

    ''' <summary>Selects a node of the table editor's tree by its path of texts.</summary>
    Private Shared Function PickIn(tree As TreeView, ParamArray texts As String()) As TreeNode
        Dim nodes = tree.Nodes
        Dim n As TreeNode = Nothing
        For Each t In texts
            n = nodes.Cast(Of TreeNode)().First(Function(x) x.Text = t)
            nodes = n.Nodes
        Next
        tree.SelectedNode = n
        Return n
    End Function

    <Fact>
    Public Sub EditsATableInItsEditor()
        AddSourceAndDataset()
        AddTable()
        Dim name = Server().Body.ReportItems(0).Name
        Dim t = CType(Open("主体", "表" & name), rp_modify_tablix)
        Dim tree = Ctl(Of TreeView)(t, "TreeView1")
        Dim tabs = Ctl(Of TabControl)(t, "TabControl1")
        ' 详细区域: a value cell is rewritten in its dialog and a column added.
        PickIn(tree, "详细区域")
        Run(t, "TreeView1_NodeMouseDoubleClick", Nothing, Nothing)
        Dim detail = CType(tabs.SelectedTab.Controls(0), tablix_detail)
        Dim grid = Ctl(Of GlacialComponents.Controls.GlacialList)(detail, "GlacialList1")
        Dim cell = grid.Items(1).SubItems(1).Control
        ' The cell's "..." opens 013's cell dialog (its grid shows and hides rows on Mono too).
        Using d As New Modals(Function(f)
                                  If TypeOf f IsNot rp_tablix.rp_modify_textbox Then Return False
                                  Dim dlg = CType(f, rp_tablix.rp_modify_textbox)
                                  dlg.my表详细区域设计.列 = "=Sum(Fields!amount.Value) * 2"
                                  dlg.ToolStripButton5_Click(Nothing, Nothing)
                                  Return True
                              End Function)
            Run(cell, "Button1_Click")
            Assert.DoesNotContain("failed", d.All)
        End Using
        Assert.Equal("=Sum(Fields!amount.Value) * 2", Box(cell, "TextBox1").Text)
        Run(detail, "ToolStripButton2_Click")
        Confirm(detail, Box(cell, "TextBox1"))
        Assert.Equal(0, tabs.TabCount)
        Dim text = Xml()
        Assert.Contains("=Sum(Fields!amount.Value) * 2", text)
        ' 插入成员 on the outer group (列1) adds a member without a group below it, with its own
        ' header and corner cell; 删除 on that member's 详细信息 takes it out again.
        Dim count = Function(tag As String) Xml().Split({tag}, StringSplitOptions.None).Length - 1
        Dim headers = count("<TablixHeader>")
        Dim corner = count("<TablixCornerCell>")
        Dim groups = count("<Group Name=")
        ' Levels count from 1: the outer group, then the inner group and its total.
        Dim levels = Function() PickIn(tree, "行组区域", "行1").Nodes.Cast(Of TreeNode)().Select(Function(x) x.Text).ToArray()
        Assert.Equal({"列1", "列2", "列2"}, levels())
        PickIn(tree, "行组区域", "行1", "列1")
        Using d As New Modals()
            CType(Field(t, "btinsertmember"), ToolStripItem).PerformClick()
            Assert.Equal("温馨提示！: 添加成功！", d.All)
        End Using
        Assert.Equal({headers + 2, corner + 1, groups}, {count("<TablixHeader>"), count("<TablixCornerCell>"), count("<Group Name=")})
        Assert.Equal({"列1", "列2", "列3", "列3"}, levels())
        PickIn(tree, "行组区域", "行1", "列2", "详细信息")
        Using d As New Modals()
            CType(Field(t, "btdel"), ToolStripItem).PerformClick()
            Assert.Equal("温馨提示！: 删除成功！", d.All)
        End Using
        Assert.Equal({headers, corner, groups}, {count("<TablixHeader>"), count("<TablixCornerCell>"), count("<Group Name=")})
        Assert.Equal({"列1", "列2", "列2"}, levels())
        ' 删除 stays shown when a column group level is picked next, and deletes nothing there.
        PickIn(tree, "行组区域", "行1", "列2", "详细信息")
        tree.SelectedNode = PickIn(tree, "列组区域", "列1").Nodes(0)
        Using d As New Modals()
            CType(Field(t, "btdel"), ToolStripItem).PerformClick()
        End Using
        Assert.Equal(name, Server().Body.ReportItems(0).Name)
        text = Xml()
        ' 行组区域: a total for the inner row group.
        Dim members = Function() Xml().Split({"<TablixMember>"}, StringSplitOptions.None).Length
        Dim before = members()
        Dim group = PickIn(tree, "行组区域", "行1").Nodes(1) ' the inner group (city)
        tree.SelectedNode = group.Nodes.Cast(Of TreeNode)().First(Function(x) x.Text = "分组信息")
        Using d As New Modals()
            Run(t, "btaddtoall_Click")
            Assert.Contains("添加总计成功", d.All)
        End Using
        Assert.True(members() > before) ' the total row's member
        ' 删除总计 on the same group takes that member and its row away again
        group = PickIn(tree, "行组区域", "行1").Nodes(1)
        tree.SelectedNode = group.Nodes.Cast(Of TreeNode)().First(Function(x) x.Text = "分组信息")
        Using d As New Modals()
            Run(t, "btdeltoall_Click")
            Assert.Equal("温馨提示！: 删除总计成功！", d.All)
        End Using
        Assert.Equal(before, members())
        Dim body = Function(x As String) x.Substring(x.IndexOf("<TablixBody>"), x.IndexOf("</TablixBody>") - x.IndexOf("<TablixBody>"))
        Assert.Equal(body(text), body(Xml())) ' the total's row, not another
    End Sub

    <Fact>
    Public Sub AddsATotalToTheOutermostRowGroup()
        AddSourceAndDataset()
        AddTable()
        Dim t = CType(Open("主体", "表" & Server().Body.ReportItems(0).Name), rp_modify_tablix)
        Dim tree = Ctl(Of TreeView)(t, "TreeView1")
        Dim rows = Function() Xml().Split({"<TablixRow>"}, StringSplitOptions.None).Length
        Dim totals = Function() Xml().Split({">总计<"}, StringSplitOptions.None).Length
        Dim before = rows()
        Dim captions = totals()
        Dim group = PickIn(tree, "行组区域", "行1").Nodes(0) ' the outer group (region)
        tree.SelectedNode = group.Nodes.Cast(Of TreeNode)().First(Function(x) x.Text = "分组信息")
        Using d As New Modals()
            Run(t, "btaddtoall_Click")
            Assert.Contains("添加总计成功", d.All)
        End Using
        Assert.Equal(before + 1, rows()) ' the total row
        Assert.Equal(captions + 1, totals()) ' its caption in the outer header only
    End Sub

    <Fact>
    Public Sub RewritesADatasetQueryToFewerFields()
        AddSourceAndDataset()
        ' the report opened again, so the dataset's field nodes are read from it
        Run(console, "关闭ToolStripMenuItem_Click")
        Run(console, "修改ToolStripMenuItem_Click")
        modify = CType(Ctl(Of TabControl)(console, "TabControl2").SelectedTab.Controls(0), rp_modify)
        Dim dset = Open("数据集", "sales")
        ' city, picked in the field grid, is renamed town in the property sheet; it still reads city
        Dim fields = Ctl(Of DataGridView)(dset, "DataGridView1")
        Dim r = fields.GetCellDisplayRectangle(0, 1, False)
        Tests.Part008TablesTests.Mouse(fields, r.X + 5, r.Y + 5)
        Field(dset, "my数据集").字段名称 = "town"
        Run(dset, "PropertyGrid1_PropertyValueChanged", Nothing, Nothing)
        Ctl(Of System.Windows.Forms.TextBox)(dset, "qureytxt").Text = "select city, amount from sales"
        Using d As New Modals()
            Run(dset, "ToolStripButton2_Click")
            Run(dset, "ToolStripButton3_Click")
        End Using
        Assert.Equal({"town|city", "amount|amount"}, Server().DataSets(0).Fields.Select(Function(f) f.Name & "|" & f.DataField).ToArray())
        ' the dataset's node lists the saved fields, once each
        Assert.Equal({"town", "amount"}, Pick("数据集", "sales").Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToArray())
    End Sub
End Class
