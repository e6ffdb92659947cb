' 011_ReportDefinition: the visual report designer rp_design, opened with 设计 from
' rp_modify on a report of the report server stand-in, as the console's 修改 leaves it. Each test
' removes the reports left on the server first (009's licence counts them).
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.ReportingServices.RdlObjectModel
Imports public_rpt
Imports public_rpt.ReportService2005
Imports ReportDefinition

Public Class Part011DesignerTests
    Implements IDisposable

    Private Shared ReadOnly Url As String = If(Environment.GetEnvironmentVariable("REPORTSERVER_URL"), "http://127.0.0.1:8085/ReportServer/")
    Private Shared ReadOnly Dw As New Lazy(Of Warehouse)(Function()
                                                            Dim w As New Warehouse("t011d")
                                                            w.Run("create table sales (region nvarchar(20) not null, amount int not null)")
                                                            w.Run("insert into sales (region, amount) values ('north', 5)")
                                                            Return w
                                                        End Function)
    Private ReadOnly folder As String = "/t011d_" & Guid.NewGuid().ToString("N").Substring(0, 6)
    Private ReadOnly path As String = folder & "/r"
    Private console As reportdesign
    Private modify As rp_modify
    Private designer As rp_design

    ''' <summary>A report on the server with a data source and the dataset "sales" (region, amount),
    ''' a text box at 2 cm, 1 cm sized 4 cm × 1 cm, opened with 修改.</summary>
    Public Sub New()
        console = OpenConsole(folder, Dw.Value.Conn)
        Dim r = Server()
        Dim source As New Microsoft.ReportingServices.RdlObjectModel.DataSource With {.Name = "dw"}
        source.ConnectionProperties = New ConnectionProperties With {.DataProvider = "SQL", .ConnectString = "Data Source=127.0.0.1;Initial Catalog=" & Dw.Value.Name & ";User ID=sa;Password=x"}
        r.DataSources.Add(source)
        Dim ds As New DataSet With {.Name = "sales"}
        ds.Query = New Query With {.DataSourceName = "dw", .CommandText = "select region, amount from sales"}
        ds.Fields.Add(New Field With {.Name = "region", .DataField = "region"})
        ds.Fields.Add(New Field With {.Name = "amount", .DataField = "amount"})
        r.DataSets.Add(ds)
        r.Body.ReportItems.Add(New Microsoft.ReportingServices.RdlObjectModel.Textbox With {.Name = "Textbox1", .Left = New ReportSize(2, SizeTypes.Cm), .Top = New ReportSize(1, SizeTypes.Cm), .Width = New ReportSize(4, SizeTypes.Cm), .Height = New ReportSize(1, SizeTypes.Cm),
                                .Style = New Style With {.Border = New Border With {.Color = New ReportColor(Drawing.Color.Red)}, .BackgroundColor = New ReportColor(Drawing.Color.White)}})
        PowerbiRptModify.PublishReportDefinition(PowerbiRptModify.public_rs2010, r, path)
        console.catalogTreeView.SelectedNode = console.catalogTreeView.Nodes.Find(path, True)(0)
        Run(console, "catalogTreeView_MouseClick", Nothing, Nothing)
        Run(console, "修改ToolStripMenuItem_Click")
        modify = CType(Ctl(Of TabControl)(console, "TabControl2").SelectedTab.Controls(0), rp_modify)
        Application.DoEvents()
    End Sub

    ''' <summary>The console as 连接 leaves it, with a report "r" of its own in folder on the server
    ''' (the reports left by earlier tests removed first: 009's licence counts them).</summary>
    Friend Shared Function OpenConsole(folder As String, conndw As String) As reportdesign
        PowerbiRptModify.conndw = conndw
        Dim web As New PowerbiRptWeb()
        Dim rs = web.CreateProxy(PowerbiRptModify.public_rs2005, Url)
        For Each item In rs.ListChildren("/", True)
            If item.Type = ItemTypeEnum.Report Then rs.DeleteItem(item.Path)
        Next
        rs.CreateFolder(folder.Substring(1), "/", Nothing)
        PowerbiRptModify.public_rs2005 = rs
        PowerbiRptModify.createreport(rs, "r", folder, Nothing)
        Dim console = New reportdesign(Url)
        Using New Modals()
            console.Show()
            Application.DoEvents()
        End Using
        PowerbiRptModify.public_path = Warehouse.SourceFile("011_ReportDefinition/src")
        Return console
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If designer IsNot Nothing Then designer.Dispose()
        console.Dispose()
        PowerbiRptModify.public_rs2005.DeleteItem(folder)
    End Sub

    ' ------------------------------------------------------------------ helpers

    ''' <summary>Answers modal forms while it lives (here and in Part011EditingTests): `special` may
    ''' handle a form (return True); message boxes and the rest get OK.</summary>
    Friend Class Modals
        Implements IDisposable
        Private ReadOnly timer As New Timer With {.Interval = 50}
        Private ReadOnly special As Func(Of Form, Boolean)
        Public ReadOnly Seen As New List(Of String)
        Public Sub New(Optional special As Func(Of Form, Boolean) = Nothing)
            Me.special = special
            AddHandler timer.Tick, AddressOf Tick
            timer.Start()
        End Sub
        Private busy As Boolean
        Private Sub Tick(sender As Object, e As EventArgs)
            For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                If Not f.Modal OrElse Not f.Visible Then Continue For
                Dim textField = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                ' While `special` handles a form, only the message boxes it raises are answered.
                If busy AndAlso textField Is Nothing Then Continue For
                Seen.Add(f.Text & ": " & If(textField Is Nothing, "", CStr(textField.GetValue(f))))
                If busy OrElse special Is Nothing Then
                    f.DialogResult = DialogResult.OK
                    Continue For
                End If
                busy = True
                Try
                    If Not special(f) Then f.DialogResult = DialogResult.OK
                Catch ex As Exception
                    Seen.Add("failed: " & ex.ToString())
                    f.DialogResult = DialogResult.Cancel
                Finally
                    busy = False
                End Try
            Next
        End Sub
        Public ReadOnly Property All As String
            Get
                Return String.Join(vbLf, Seen)
            End Get
        End Property
        Public Sub Dispose() Implements IDisposable.Dispose
            timer.Stop()
            timer.Dispose()
        End Sub
    End Class

    Private Function Server() As Report
        Return CType(PowerbiRptModify.LoadReportDefinition(PowerbiRptModify.public_rs2010, New Report(), path)(1), Report)
    End Function

    ''' <summary>设计 on the report's 主体 node: the designer as rp_modify opens it.</summary>
    Private Function Design() As rp_design
        modify.TreeView1.SelectedNode = modify.TreeView1.Nodes(0).Nodes.Cast(Of TreeNode)().First(Function(x) x.Text = "主体")
        Using New Modals()
            Run(modify, "tmdesign_Click")
            Application.DoEvents()
        End Using
        designer = Application.OpenForms.OfType(Of rp_design)().Last()
        Return designer
    End Function

    Private Function Surface() As DesignSurface
        Return CType(Field(designer, "_DesignManager"), DesignSurfaceManager).DesignSurfaces(0)
    End Function

    ''' <summary>The components on the surface other than the body (the root), by name.</summary>
    Private Function Items() As Dictionary(Of String, Control)
        Return Surface().ComponentContainer.Components.Cast(Of Control)().Skip(1).ToDictionary(Function(c) c.Name)
    End Function

    ' ------------------------------------------------------------------ opening the designer

    <Fact>
    Public Sub OpensTheBodyItemsAsComponents()
        Design()
        Dim c = Items()
        Dim box = Assert.IsType(Of rp_textbox.rp_textbox)(c("Textbox1"))
        Assert.Equal(New Drawing.Point(76, 38), box.Location) ' 2 cm, 1 cm at 37.8 px/cm
        Assert.Equal(New Drawing.Size(151, 38), box.Size)
        Assert.Equal("Textbox1", CType(box.Tag, ReportItem).Name)
    End Sub
    ' ------------------------------------------------------------------ the toolbox

    Private Shared Sub Choose(list As ListView, text As String)
        list.SelectedItems.Clear()
        list.Items.Cast(Of ListViewItem)().First(Function(x) x.Text = text).Selected = True
    End Sub

    ''' <summary>Clicks a toolbox item; the wizard it opens is driven page by page with its Next
    ''' button, `fill` setting up the page just shown (its number), or cancelled without `fill`.</summary>
    Private Function Drop(kind As String, Optional fill As Action(Of navigation_add, Integer) = Nothing) As String
        Dim dlg As New Modals(Function(f)
                                  If Not TypeOf f Is navigation_add Then Return False
                                  Dim nav = CType(f, navigation_add)
                                  If fill Is Nothing Then
                                      nav.DialogResult = DialogResult.Cancel
                                      Return True
                                  End If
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
        Using dlg
            Dim box = CType(Field(designer, "ToolBox1"), ToolStrip)
            Run(box, "OnItemClicked", New ToolStripItemClickedEventArgs(box.Items.Cast(Of ToolStripItem)().First(Function(x) x.Text = kind)))
            Application.DoEvents()
        End Using
        Return dlg.All
    End Function

    Private Shared Sub Table(nav As navigation_add, page As Integer)
        Select Case page
            Case 2 : Ctl(Of ComboBox)(nav, "datasetname").Text = "sales"
            Case 3
                Dim fields = Ctl(Of ListView)(nav, "panelselect")
                Choose(fields, "region")
                Run(nav, "添加到行组列表ToolStripMenuItem_Click")
                Choose(fields, "amount")
                Run(nav, "ToolStripMenuItem1_Click")
        End Select
    End Sub

    Private Shared Sub Gauge(nav As navigation_add, page As Integer)
        Select Case page
            Case 2 : Ctl(Of ComboBox)(nav, "datasetname").Text = "sales"
            Case 6
                Choose(Ctl(Of ListView)(nav, "ListView3"), "amount")
                Run(nav, "添加到值ToolStripMenuItem_Click")
                Ctl(Of System.Windows.Forms.TextBox)(nav, "yblabel").Text = "Sales"
        End Select
    End Sub

    Private Function Save() As String
        Using dlg As New Modals()
            Run(designer, "保存SToolStripButton_Click", Nothing, EventArgs.Empty)
            Return dlg.All
        End Using
    End Function

    <Fact>
    Public Sub DropsEachKindFromTheToolbox()
        Design()
        Assert.DoesNotContain("failed", Drop("表", AddressOf Table))
        Assert.DoesNotContain("failed", Drop("仪表", AddressOf Gauge))
        Drop("图表") ' cancelled: no component, no item
        Drop("文本框")
        Drop("图像")
        Dim c = Items()
        Dim names = designer.report1.Body.ReportItems.Select(Function(x) x.Name).ToArray()
        Assert.Equal(names, c.Keys.ToArray())
        Assert.IsType(Of rp_tablix.rp_tablix)(c("Tablix1"))
        Assert.IsType(Of rp_gauge.rp_gauge)(c("GaugePanel1"))
        Assert.Equal({"Textbox", "Tablix", "GaugePanel", "Textbox", "Image"}, designer.report1.Body.ReportItems.Select(Function(x) x.GetType().Name).ToArray())
        Assert.All(c.Values, Sub(x) Assert.Equal(x.Name, CType(x.Tag, ReportItem).Name))
        ' Saved with an image chosen for the image item and colours for the new text box (a text
        ' box without a style has none, and saving it needs them), then opened again.
        CType(c(names(4)), PictureBox).Image = New Drawing.Bitmap(8, 8)
        CType(c(names(3)), rp_textbox.rp_textbox).边框颜色 = Drawing.Color.Blue
        CType(c(names(3)), rp_textbox.rp_textbox).背景颜色 = Drawing.Color.White
        ' Unregistered, a report holds four body items: the first text box goes.
        Pick(c("Textbox1"))
        Run(designer, "删除ToolStripButton2_Click", Nothing, EventArgs.Empty)
        Assert.Contains("保存成功", Save())
        Assert.Equal(names.Skip(1), Server().Body.ReportItems.Select(Function(x) x.Name))
        designer.Dispose()
        Design()
        Assert.Equal({"rp_tablix", "rp_gauge", "rp_textbox", "rp_image"}, Items().Values.Select(Function(x) x.GetType().Name))
    End Sub
    ' ------------------------------------------------------------------ property editors

    ''' <summary>Edits a property in its editor as the property grid does: the grid reads the value
    ''' (its getter hands the context to the editor), the editor's expression dialog gets `text`.</summary>
    Private Shared Sub Edit(component As Object, name As String, text As String)
        Dim pd = TypeDescriptor.GetProperties(component)(name)
        Dim editor = CType(pd.GetEditor(GetType(Drawing.Design.UITypeEditor)), Drawing.Design.UITypeEditor)
        Dim value = pd.GetValue(component)
        Using dlg As New Modals(Function(f)
                                    If TypeOf f IsNot rp_chart.express Then Return False
                                    CType(f, rp_chart.express).TextBox1.Text = text
                                    f.DialogResult = DialogResult.OK
                                    Return True
                                End Function)
            pd.SetValue(component, editor.EditValue(Nothing, Nothing, value))
            Assert.DoesNotContain("failed", dlg.All)
        End Using
    End Sub

    <Fact>
    Public Sub EditsPropertiesInThePartsEditors()
        Design()
        Drop("仪表", AddressOf Gauge)
        Dim c = Items()
        Dim meter = c.Values.OfType(Of rp_gauge.rp_gauge)().Single()
        ' The selected component is the property editor's object.
        CType(Surface().GetService(GetType(ISelectionService)), ISelectionService).SetSelectedComponents({meter})
        Dim pe = CType(Field(designer, "PropertyEditor1"), Global.EasyIDE.Controls.PropertyEditor)
        Assert.Same(meter, pe._propertyGrid.SelectedObject)
        Assert.Equal("sales", meter.数据集)
        Edit(meter, "最大值", "200")
        Dim box = CType(c("Textbox1"), rp_textbox.rp_textbox)
        Edit(box, "值", "=First(Fields!region.Value)")
        Assert.Equal("=First(Fields!region.Value)", box.Text)
        Assert.Contains("保存成功", Save())
        Dim r = Server()
        Dim g = PowerbiRptModify.readgaugepanel(r.Body.ReportItems.OfType(Of GaugePanel)().Single())
        Assert.Equal("200", CStr(g(4)(0)(1)))
        Assert.Equal("=First(Fields!region.Value)", r.Body.ReportItems.OfType(Of Microsoft.ReportingServices.RdlObjectModel.Textbox)().Single().Paragraphs(0).TextRuns(0).Value.Expression)
    End Sub

    ' ------------------------------------------------------------------ moving, cutting, deleting, saving

    Private Sub Pick(component As Object)
        CType(Surface().GetService(GetType(ISelectionService)), ISelectionService).SetSelectedComponents({component})
    End Sub

    <Fact>
    Public Sub MovesResizesCutsDeletesAndSaves()
        Design()
        Drop("文本框")
        Dim box = Items()("Textbox1")
        Dim dropped = Items().Values.Last()
        ' Moved to 5 cm, 10 cm and sized 10 cm × 5 cm (189 px = 5 cm), as dragging does.
        TypeDescriptor.GetProperties(box)("Location").SetValue(box, New Drawing.Point(189, 378))
        TypeDescriptor.GetProperties(box)("Size").SetValue(box, New Drawing.Size(378, 189))
        ' Copy and paste find no serialization service (none is registered): nothing is pasted.
        Pick(box)
        Run(designer, "Copy_Click", Nothing, EventArgs.Empty)
        Run(designer, "Paste_Click", Nothing, EventArgs.Empty)
        Assert.Equal(2, Items().Count)
        ' Cut and delete remove components.
        Pick(dropped)
        Run(designer, "Cut_Click", Nothing, EventArgs.Empty)
        Assert.Equal(1, Items().Count)
        Drop("图像")
        Pick(Items().Values.Last())
        Run(designer, "删除ToolStripButton2_Click", Nothing, EventArgs.Empty)
        Assert.Equal({"Textbox1"}, Items().Keys.ToArray())
        Assert.Contains("保存成功", Save())
        Dim item = Server().Body.ReportItems.Single()
        Assert.Equal("Textbox1", item.Name)
        Assert.Equal({5.0, 10.0, 10.0, 5.0}, {item.Left.Value, item.Top.Value, item.Width.Value, item.Height.Value})
        Assert.Equal(SizeTypes.Cm, item.Left.Type)
    End Sub
End Class
