' rp_design's construction and setup: the control fields InitializeComponent creates, the
' constructor rp_modify calls, the design surface with its services, toolbox and document, the
' existing body items as components (setobject), the toolbar/menu wiring and Dispose.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.ComponentModel.Design.Serialization
Imports Microsoft.ReportingServices.RdlObjectModel

Partial Public Class rp_design

    Private components As System.ComponentModel.IContainer
    Friend WithEvents PropertyEditor1 As Global.EasyIDE.Controls.PropertyEditor
    Friend WithEvents toolStrip1 As ToolStrip
    Friend WithEvents 新建NToolStripButton, 保存SToolStripButton, 浏览ToolStripButton1, 剪切UToolStripButton, 复制CToolStripButton, 粘贴PToolStripButton, 删除ToolStripButton2, 帮助LToolStripButton As ToolStripButton
    Friend WithEvents toolStripSeparator, toolStripSeparator1, toolStripSeparator2, toolStripSeparator5, toolStripSeparator6 As ToolStripSeparator
    Friend WithEvents menuStrip1 As MenuStrip
    Friend WithEvents 文件FToolStripMenuItem1, 保存SToolStripMenuItem, 退出XToolStripMenuItem, 编辑EToolStripMenuItem, 剪切TToolStripMenuItem, 复制CToolStripMenuItem, 粘贴PToolStripMenuItem, 全选AToolStripMenuItem, miEditViewCode As ToolStripMenuItem
    Friend WithEvents Panel1, Panel2 As Panel
    Friend WithEvents Label2, Label29, Label24, Label25, Label26, Label27 As Label
    Friend WithEvents type As ComboBox
    Friend WithEvents imageList1 As ImageList
    ''' <summary>The toolbox: one item per report item kind, its ToolboxItem in Tag.</summary>
    Friend WithEvents ToolBox1 As ToolStrip

    Public Sub New(ByVal modify As rp_modify)
        InitializeComponent()
        modify_object = modify
        birptweb = New PowerbiRptWeb()
        KeyPreview = True
        ToolBox1 = New ToolStrip() With {.Dock = DockStyle.Left, .LayoutStyle = ToolStripLayoutStyle.VerticalStackWithOverflow}
        For Each kind In {New KeyValuePair(Of String, Type)("仪表", GetType(rp_gauge.rp_gauge)), New KeyValuePair(Of String, Type)("图表", GetType(rp_chart.rp_chart)),
                          New KeyValuePair(Of String, Type)("表", GetType(rp_tablix.rp_tablix)), New KeyValuePair(Of String, Type)("文本框", GetType(rp_textbox.rp_textbox)),
                          New KeyValuePair(Of String, Type)("图像", GetType(rp_image.rp_image))}
            ToolBox1.Items.Add(New ToolStripButton(kind.Key) With {.Tag = New ReportToolboxItem(kind.Value)})
        Next
        Controls.Add(ToolBox1)
        ' The first handler records the kind, the second puts the new component on the surface.
        AddHandler ToolBox1.ItemClicked, AddressOf ToolBox1_ItemClicked
        AddHandler ToolBox1.ItemClicked, AddressOf ToolBox1_Drop
        AddHandler 新建NToolStripButton.Click, AddressOf 新建NToolStripButton_Click
        AddHandler 全选AToolStripMenuItem.Click, AddressOf 新建NToolStripButton_Click
        AddHandler 保存SToolStripButton.Click, AddressOf 保存SToolStripButton_Click
        AddHandler 保存SToolStripMenuItem.Click, AddressOf 保存SToolStripButton_Click
        AddHandler 浏览ToolStripButton1.Click, AddressOf 浏览ToolStripButton1_Click
        AddHandler miEditViewCode.Click, AddressOf miEditViewCode_Click_1
        AddHandler 删除ToolStripButton2.Click, AddressOf 删除ToolStripButton2_Click
        AddHandler 退出XToolStripMenuItem.Click, AddressOf 退出XToolStripMenuItem_Click
        AddHandler KeyDown, AddressOf rp_design_KeyDown
        AddHandler 剪切UToolStripButton.Click, AddressOf Cut_Click
        AddHandler 剪切TToolStripMenuItem.Click, AddressOf Cut_Click
        AddHandler 复制CToolStripButton.Click, AddressOf Copy_Click
        AddHandler 复制CToolStripMenuItem.Click, AddressOf Copy_Click
        AddHandler 粘贴PToolStripButton.Click, AddressOf Paste_Click
        AddHandler 粘贴PToolStripMenuItem.Click, AddressOf Paste_Click
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If _DesignManager IsNot Nothing Then _DesignManager.Dispose()
            If components IsNot Nothing Then components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>The design surface (root: a Form standing for the body) with the naming and menu
    ''' services, the property editor on it, and the report's body items as components.</summary>
    Private Sub rp_design_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        report1 = modify_object.report
        Text = modify_object.reportpath
        _ServiceContainer = New ServiceContainer()
        _DesignManager = New DesignSurfaceManager(_ServiceContainer)
        _ServiceContainer.AddService(GetType(INameCreationService), New EasyIDE.Services.NameCreationService())
        _ServiceContainer.AddService(GetType(IMenuCommandService), New EasyIDE.Services.ContextMenuService(_DesignManager))
        Dim document As New rp_design_frmDocument()
        document.ShowNewDocument(Me)
        ' Mono's DesignSurfaceManager never lists its surfaces (its designer event service keeps an
        ' empty list), and the designer reads DesignSurfaces(0): the surface's host is added there.
        If _DesignManager.DesignSurfaces.Count = 0 Then
            Dim events As Object = _DesignManager.GetService(GetType(IDesignerEventService))
            Dim list = events.GetType().GetField("_designerList", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            If list IsNot Nothing Then CType(list.GetValue(events), IList).Add(document._designSurface.GetService(GetType(IDesignerHost)))
        End If
        PropertyEditor1.DesignManager = _DesignManager
        AddHandler Changes().ComponentAdded, AddressOf NameFromSite
        Dim body As Control = Root()
        body.Size = New Size(PowerbiPublicForm.unitconvert(report1.Width), PowerbiPublicForm.unitconvert(report1.Body.Height))
        For Each item As ReportItem In report1.Body.ReportItems.ToList()
            Select Case item.GetType().Name
                Case "GaugePanel" : setobject(rpobjecttype.仪表, item, Size.Empty, PowerbiRptModify.readgaugepanel(item))
                Case "Chart" : setobject(rpobjecttype.图表, item, Size.Empty, PowerbiRptModify.readchart(item))
                Case "Tablix" : setobject(rpobjecttype.表, item, Size.Empty, PowerbiRptModify.readtablix(item))
                Case "Textbox" : setobject(rpobjecttype.文本框, item, Size.Empty, PowerbiRptModify.gettextbox(item))
                Case "Image" : setobject(rpobjecttype.图像, item, Size.Empty, Nothing)
            End Select
        Next
        AddHandler Changes().ComponentAdded, AddressOf _compchangeSvc_ComponentAdded
        listening = True
    End Sub

    ''' <summary>As on .NET, a sited control without a name of its own is named as its site; Mono's
    ''' Control.Name does not fall back to the site's name, and ComponentAdded compares them.</summary>
    Private Sub NameFromSite(ByVal sender As Object, ByVal e As ComponentEventArgs)
        Dim c = TryCast(e.Component, Control)
        If c IsNot Nothing AndAlso c.Name = "" AndAlso c.Site IsNot Nothing Then c.Name = c.Site.Name
    End Sub

    ''' <summary>True once ComponentAdded is handled (after the body items are loaded).</summary>
    Private listening As Boolean

    Private Function Host() As IDesignerHost
        Return CType(_DesignManager.DesignSurfaces(0).GetService(GetType(IDesignerHost)), IDesignerHost)
    End Function

    Private Function Changes() As IComponentChangeService
        Return CType(_DesignManager.DesignSurfaces(0).GetService(GetType(IComponentChangeService)), IComponentChangeService)
    End Function

    Private Function Root() As Control
        Return CType(Host().RootComponent, Control)
    End Function

    ''' <summary>Puts a component for a report item on the surface, named as the item, linked to
    ''' it through Tag, loaded from its list and placed at its position and size (or objectsize).</summary>
    Public Sub setobject(ByVal kind As rpobjecttype, ByVal item As ReportItem, ByVal objectsize As Size, ByVal list As List(Of Object))
        If listening Then RemoveHandler Changes().ComponentAdded, AddressOf _compchangeSvc_ComponentAdded
        Try
            Dim kinds As Type() = {GetType(rp_gauge.rp_gauge), GetType(rp_chart.rp_chart), GetType(rp_tablix.rp_tablix), GetType(rp_textbox.rp_textbox), GetType(rp_image.rp_image)}
            Dim comp As Control = CType(Host().CreateComponent(kinds(kind), item.Name), Control)
            Select Case kind
                Case rpobjecttype.仪表 : rp_gaugepanel_Load(comp, list)
                Case rpobjecttype.图表 : rp_chart_load(comp, list)
                Case rpobjecttype.表 : rp_tablix_load(comp, list)
                Case rpobjecttype.文本框 : rp_textbox_load(comp, list)
                Case rpobjecttype.图像
                    Dim picture As rp_image.rp_image = comp
                    For Each embedded In report1.EmbeddedImages
                        If embedded.Name = CType(item, Microsoft.ReportingServices.RdlObjectModel.Image).Value.ToString() Then picture.Image = Drawing.Image.FromStream(New IO.MemoryStream(embedded.ImageData.Bytes))
                    Next
            End Select
            comp.Tag = item
            If objectsize.IsEmpty Then objectsize = New Size(PowerbiPublicForm.unitconvert(item.Width), PowerbiPublicForm.unitconvert(item.Height))
            If objectsize.Width > 0 AndAlso objectsize.Height > 0 Then comp.Size = objectsize
            comp.Location = New Point(PowerbiPublicForm.unitconvert(item.Left), PowerbiPublicForm.unitconvert(item.Top))
            Root().Controls.Add(comp)
        Finally
            If listening Then AddHandler Changes().ComponentAdded, AddressOf _compchangeSvc_ComponentAdded
        End Try
    End Sub

    ''' <summary>A toolbox click drops a component of that kind on the body; ComponentAdded then runs
    ''' the kind's wizard and removes the component again on cancel.</summary>
    Private Sub ToolBox1_Drop(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs)
        Dim tool As Drawing.Design.ToolboxItem = e.ClickedItem.Tag
        For Each comp As IComponent In tool.CreateComponents(Host())
            If comp.Site IsNot Nothing Then Root().Controls.Add(CType(comp, Control))
        Next
    End Sub

    ''' <summary>As on .NET, a toolbox item asked for its components without a designer host (as
    ''' ToolBox1_ItemClicked does) makes an unsited one; Mono's ToolboxItem throws instead.</summary>
    Private Class ReportToolboxItem
        Inherits Drawing.Design.ToolboxItem
        Private ReadOnly kind As Type
        Public Sub New(ByVal kind As Type)
            MyBase.New(kind)
            Me.kind = kind
        End Sub
        Protected Overrides Function CreateComponentsCore(ByVal host As IDesignerHost) As IComponent()
            If host IsNot Nothing Then Return MyBase.CreateComponentsCore(host)
            Return {CType(Activator.CreateInstance(kind), IComponent)}
        End Function
    End Class

    Private Sub Cut_Click(ByVal sender As Object, ByVal e As EventArgs)
        _ServiceContainer.GetService(GetType(IMenuCommandService)).GlobalInvoke(StandardCommands.Cut)
    End Sub

    Private Sub Copy_Click(ByVal sender As Object, ByVal e As EventArgs)
        _ServiceContainer.GetService(GetType(IMenuCommandService)).GlobalInvoke(StandardCommands.Copy)
    End Sub

    Private Sub Paste_Click(ByVal sender As Object, ByVal e As EventArgs)
        _ServiceContainer.GetService(GetType(IMenuCommandService)).GlobalInvoke(StandardCommands.Paste)
    End Sub
End Class
