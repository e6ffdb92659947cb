' Turns a toolbox pick or a toolbar command into a new report item. A toolbox click records which
' kind of item was chosen in toolbox1selecttype. The designer's ComponentAdded handler reads that
' choice, opens the navigation_add dialog for gauges, charts and tables, and writes the resulting
' RDL item into report1. It then loads the designer component from that item and tags the
' component with it. The toolbar handler builds the same kinds of items without a design surface.
' Both paths end by storing report1 back on modify_object.
Imports System.Collections.Generic
Imports Microsoft.ReportingServices.RdlObjectModel
Imports WizardControl
Imports System.ComponentModel.Design
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom
Imports System.ComponentModel
Imports System.ComponentModel.Design.CollectionEditor
Imports System.CodeDom.Compiler
Imports ReportDefinition.EasyIDE
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Windows.Forms.Design
Imports public_rpt
Imports powerbi_ext
Imports rp_gauge

Partial Class rp_design
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Supplies generateobname, which createnewchart and the toolbar gauge path use to produce item
    ''' names.
    ''' </summary>
    Public birptweb As public_rpt.PowerbiRptWeb
    ''' <summary>
    ''' Written by ToolBox1_ItemClicked and read by _compchangeSvc_ComponentAdded, so the click must
    ''' come before the component is added for the right branch to run.
    ''' </summary>
    Public toolbox1selecttype As rpobjecttype

    ''' <summary>
    ''' The gauge branch of the add handler skips its dialog while this is True; each toolbox click
    ''' resets it to False.
    ''' </summary>
    Public iscodeadd As Boolean

    ''' <summary>
    ''' Runs for every component put on the design surface and branches on the kind last picked in
    ''' the toolbox. A cast that fails leaves comp as Nothing, so nothing is tagged. For gauges,
    ''' charts and tables, cancelling the dialog removes the component from the first design surface
    ''' again.
    ''' </summary>
    Public Sub _compchangeSvc_ComponentAdded(ByVal sender As Object, ByVal e As System.ComponentModel.Design.ComponentEventArgs)
        Dim comp As Object
        Dim comp1 As IComponent
        comp1 = e.Component
        comp = Nothing
        Dim name As String = ""
        Dim nodeobject As Object = Nothing
        ' The pending name from the name creation service is used for the new RDL item, and
        ' checked again at the end before tagging.
        name = EasyIDE.Services.NameCreationService.rp_designname
        If toolbox1selecttype = rpobjecttype.仪表 Then
            Dim gaugecomp As rp_gauge.rp_gauge = TryCast(comp1, rp_gauge.rp_gauge)
            comp = gaugecomp
            If Not iscodeadd AndAlso Not comp Is Nothing Then
                ' comp is typed Object, so tag and name are late-bound; the dialog opens only for
                ' an untagged component whose name is not yet used by a report body item.
                If comp.tag = Nothing And Not issame(comp.name) Then
                    Dim f_nav_add As New navigation_add(modify_object.reportNode, report1)
                    f_nav_add.pageselecttype.Visible = False
                    f_nav_add.tubiao.Visible = False
                    f_nav_add.table.Visible = False
                    f_nav_add.yibiaopan.Checked = True
                    f_nav_add.wenduji.Visible = True
                    f_nav_add.ShowDialog()
                    If f_nav_add.DialogResult = DialogResult.OK Then
                        Dim gaugepanel As GaugePanel
                        ' A dialog num of 2 selects template 2; any other value selects template
                        ' 3.
                        If f_nav_add.num = 2 Then
                            gaugepanel = PowerbiRptModify.insertnewobject(PowerbiRptModify.public_path, 2, name)
                        Else
                            gaugepanel = PowerbiRptModify.insertnewobject(PowerbiRptModify.public_path, 3, name)
                        End If
                        Dim gaugelist As List(Of Object)
                        gaugelist = PowerbiRptModify.readgaugepanel(gaugepanel)
                        f_nav_add.getgaugelist()
                        ' Copies the dialog's gauge values into fixed slots of the nested list
                        ' that readgaugepanel returned; the index layout must match what
                        ' rp_modify_gaugepanel expects.
                        gaugelist(0).item(2) = f_nav_add.newgauge(0)
                        gaugelist(0).item(4) = f_nav_add.newgauge(3)
                        gaugelist(1) = f_nav_add.newgauge(4)
                        gaugelist(3).item(0).item(1) = f_nav_add.newgauge(1)
                        gaugelist(4).item(2).item(1) = f_nav_add.newgauge(2)
                        gaugelist(4).item(2).item(3) = f_nav_add.newgauge(3)
                        Dim str As String
                        ' Equals signs are stripped so the value can sit inside a larger
                        ' expression. For a value "=Fields!X.Value" the result colours values
                        ' below 30 Red, above 60 Green, and 30 to 60 Yellow.
                        str = f_nav_add.newgauge(2).ToString.Replace("=", "")
                        gaugelist(4).item(2).item(2) = "=IIf(" & str & "< 30, ""Red"", IIf(" & str & "> 60, ""Green"", ""Yellow""))"
                        Dim gaugepanels As rp_modify_gaugepanel = New rp_modify_gaugepanel(modify_object, gaugelist, Nothing, modify_object.reportNode)
                        gaugepanels.rp_Load(Nothing, Nothing)
                        ' savedata returns the updated report, which replaces report1 before the
                        ' new item is read back.
                        report1 = gaugepanels.savedata()
                        ' The just-saved gauge panel is taken as the last body item.
                        nodeobject = report1.Body.ReportItems(report1.Body.ReportItems.Count - 1)
                        rp_gaugepanel_Load(gaugecomp, gaugelist)
                    Else
                        _DesignManager.DesignSurfaces(0).ComponentContainer.Remove(comp1)
                    End If
                End If
            End If
        ElseIf toolbox1selecttype = rpobjecttype.图表 Then
            Dim chartcomp As rp_chart.rp_chart = TryCast(comp1, rp_chart.rp_chart)
            comp = chartcomp
            If Not comp Is Nothing Then
                If comp.tag = Nothing And Not issame(comp.name) Then
                    Dim f_nav_add As New navigation_add(modify_object.reportNode, report1)
                    f_nav_add.pageselecttype.Visible = False
                    f_nav_add.tubiao.Checked = True
                    f_nav_add.table.Visible = False
                    f_nav_add.yibiaopan.Visible = False
                    f_nav_add.wenduji.Visible = False
                    f_nav_add.ShowDialog()
                    If f_nav_add.DialogResult = DialogResult.OK Then
                        f_nav_add.getchartlist()
                        ' addchart returns a new report; the added chart is assumed to be the last
                        ' body item and is renamed to the pending designer name.
                        report1 = PowerbiRptModify.addchart(report1, f_nav_add.newchart)

                        Dim chartreportitem As Chart = report1.Body.ReportItems(report1.Body.ReportItems.Count - 1)
                        chartreportitem.Name = name
                        Dim chartlist As List(Of Object) = PowerbiRptModify.readchart(chartreportitem)
                        nodeobject = chartreportitem
                        rp_chart_load(chartcomp, chartlist)
                    Else
                        _DesignManager.DesignSurfaces(0).ComponentContainer.Remove(comp1)
                    End If
                End If
            End If
        ElseIf toolbox1selecttype = rpobjecttype.表 Then
            Dim tablixcomp As rp_tablix.rp_tablix = TryCast(comp1, rp_tablix.rp_tablix)
            comp = tablixcomp
            If Not comp Is Nothing Then
                If comp.tag = Nothing And Not issame(comp.name) Then
                    Dim f_nav_add As navigation_add = New navigation_add(modify_object.reportNode, report1)
                    f_nav_add.pageselecttype.Visible = False
                    f_nav_add.table.Checked = True
                    f_nav_add.tubiao.Visible = False
                    f_nav_add.yibiaopan.Visible = False
                    f_nav_add.wenduji.Visible = False
                    f_nav_add.ShowDialog()
                    If f_nav_add.DialogResult = DialogResult.OK Then
                        f_nav_add.gettablixlist()
                        ' The dialog's style list and row and column total flags are passed
                        ' through so addtablix can build the table with them.
                        report1 = PowerbiRptModify.addtablix(report1, f_nav_add.newtablix, f_nav_add.stylelist, f_nav_add.rowtotalboolean, f_nav_add.columnstotalboolean)
                        ' As with charts, the new tablix is read back from the end of the body
                        ' collection and given the designer name.
                        Dim tablixreportictem As Tablix = report1.Body.ReportItems(report1.Body.ReportItems.Count - 1)
                        tablixreportictem.Name = name
                        nodeobject = tablixreportictem
                        rp_tablix_load(tablixcomp, CType(PowerbiRptModify.readtablix(tablixreportictem), List(Of Object)))
                    Else
                        _DesignManager.DesignSurfaces(0).ComponentContainer.Remove(comp1)
                    End If
                End If
            End If
        ElseIf toolbox1selecttype = rpobjecttype.图像 Then
            Dim objcomp As rp_image.rp_image = TryCast(comp1, rp_image.rp_image)
            comp = objcomp
            If Not comp Is Nothing Then
                ' Images and text boxes skip the dialog and are appended directly with the pending
                ' name.
                Dim imagereport As New Microsoft.ReportingServices.RdlObjectModel.Image
                imagereport.Name = name
                report1.Body.ReportItems.Add(imagereport)
                nodeobject = imagereport
            End If
        ElseIf toolbox1selecttype = rpobjecttype.文本框 Then
            Dim objcomp As rp_textbox.rp_textbox = TryCast(comp1, rp_textbox.rp_textbox)
            comp = objcomp
            If Not comp Is Nothing Then
                Dim textboxreport As New Microsoft.ReportingServices.RdlObjectModel.Textbox
                textboxreport.Name = name
                report1.Body.ReportItems.Add(textboxreport)
                nodeobject = textboxreport
                ' Only the text box is loaded into its component here; the image component gets
                ' the RDL item only through its tag.
                rp_textbox_load(objcomp, PowerbiRptModify.gettextbox(textboxreport))
            End If
        End If
        If Not comp Is Nothing Then
            ' Tagging only when the component still carries the pending name links the designer
            ' object to its RDL item, which later adds recognise through the tag check.
            If comp.name = EasyIDE.Services.NameCreationService.rp_designname And Not nodeobject Is Nothing Then
                comp.tag = nodeobject
            End If
        End If
        ' Runs in every branch, including cancelled ones, so modify_object always holds the latest
        ' report1.
        modify_object.report = report1
    End Sub

    ''' <summary>
    ''' Builds an empty chart description of six entries. The first is a title list of "Chart", the
    ''' given name, an empty string and 0. The third holds one series list made of a generated
    ''' textbox name, the caption "图表标题" and an empty list. The rest are empty lists.
    ''' </summary>
    Public Function createnewchart(ByVal name As String) As List(Of Object)
        Dim chartlist As New List(Of Object)
        Dim titlelist, CategoryChartList, SeriesChartList As List(Of Object)
        Dim titlename As String
        titlelist = New List(Of Object)
        titlelist.Add("Chart")
        titlelist.Add(name)
        titlelist.Add("")
        titlelist.Add(0)
        CategoryChartList = New List(Of Object)
        SeriesChartList = New List(Of Object)
        titlename = birptweb.generateobname(PowerbiRptModify.public_textboxname, 1)
        SeriesChartList.Add(titlename)
        SeriesChartList.Add("图表标题")
        Dim sersList As New List(Of Object)
        SeriesChartList.Add(sersList)
        CategoryChartList.Add(SeriesChartList)
        chartlist.Add(titlelist)
        chartlist.Add(New List(Of Object))
        chartlist.Add(CategoryChartList)
        chartlist.Add(New List(Of Object))
        chartlist.Add(New List(Of Object))
        chartlist.Add(New List(Of Object))

        Return chartlist
    End Function

    ''' <summary>
    ''' Builds an empty table description of six entries: a title list of the given name and an
    ''' empty string, four empty object lists, and a final empty Boolean list.
    ''' </summary>
    Public Function createnewtablix(ByVal name As String) As List(Of Object)
        Dim tablixlist As New List(Of Object)
        Dim titlelist, csTitlelist As List(Of Object)
        csTitlelist = New List(Of Object)
        titlelist = New List(Of Object)
        titlelist.Add(name)
        titlelist.Add("")
        tablixlist.Add(titlelist)
        tablixlist.Add(New List(Of Object))
        tablixlist.Add(New List(Of Object))
        tablixlist.Add(New List(Of Object))
        tablixlist.Add(New List(Of Object))
        tablixlist.Add(New List(Of Boolean))
        Return tablixlist
    End Function

    ''' <summary>
    ''' Adds an item without a design surface, using the dialog's num: 2 or 3 for a gauge, 1 for a
    ''' chart, 0 for a table. nodename, nodeobject and insertindex record what was added.
    ''' </summary>
    Private Sub 新建NToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim nodename As String = Nothing
        Dim nodeobject As Object
        Dim insertindex As Integer
        nodeobject = New Object
        insertindex = -1
        Dim f_nav_add As New navigation_add(modify_object.reportNode, report1)
        f_nav_add.ShowDialog()
        ' objectsize is passed to setobject as declared, without being assigned here.
        Dim objectsize As Size
        If f_nav_add.DialogResult = DialogResult.OK Then
            If f_nav_add.num = 2 Or f_nav_add.num = 3 Then
                Dim gaugepanel As GaugePanel
                ' Gauge panels here get a generated name rather than the designer's pending name.
                Dim gaugelistname = birptweb.generateobname(PowerbiRptModify.public_gaugepanelname, 3)
                If f_nav_add.num = 2 Then
                    gaugepanel = PowerbiRptModify.insertnewobject(PowerbiRptModify.public_path, 2, gaugelistname)
                Else
                    gaugepanel = PowerbiRptModify.insertnewobject(PowerbiRptModify.public_path, 3, gaugelistname)
                End If
                Dim gaugelist As List(Of Object)
                gaugelist = PowerbiRptModify.readgaugepanel(gaugepanel)
                f_nav_add.getgaugelist()
                ' Fills the same gauge slots as the drop path except the gauge's second item(4)
                ' value and the colour expression.
                gaugelist(0).item(2) = f_nav_add.newgauge(0)
                gaugelist(1) = f_nav_add.newgauge(4)
                gaugelist(3).item(0).item(1) = f_nav_add.newgauge(1)
                gaugelist(4).item(2).item(1) = f_nav_add.newgauge(2)
                gaugelist(4).item(2).item(3) = f_nav_add.newgauge(3)
                nodename = f_nav_add.newgauge(0)
                nodeobject = gaugelist
                insertindex = rpobjecttype.仪表
                Dim gaugepanels As rp_modify_gaugepanel = New rp_modify_gaugepanel(modify_object, gaugelist, Nothing, modify_object.reportNode)
                gaugepanels.rp_Load(Nothing, Nothing)
                report1 = gaugepanels.savedata()
                setobject(rpobjecttype.仪表, gaugepanel, objectsize, gaugelist)
            ElseIf f_nav_add.num = 1 Then
                f_nav_add.getchartlist()
                report1 = PowerbiRptModify.addchart(report1, f_nav_add.newchart)
                nodename = f_nav_add.newchart(0).item(1)
                nodeobject = f_nav_add.newchart
                insertindex = rpobjecttype.图表
                ' The chart handed to setobject is the last body item after addchart has run.
                setobject(rpobjecttype.图表, report1.Body.ReportItems(report1.Body.ReportItems.Count - 1), objectsize, f_nav_add.newchart)
            ElseIf f_nav_add.num = 0 Then
                f_nav_add.gettablixlist()
                report1 = PowerbiRptModify.addtablix(report1, f_nav_add.newtablix, f_nav_add.stylelist, f_nav_add.rowtotalboolean, f_nav_add.columnstotalboolean)
                nodename = f_nav_add.newtablix(0).item(1)
                nodeobject = f_nav_add.newtablix
                insertindex = rpobjecttype.表
                ' The tablix is read back through readtablix so setobject receives the list form
                ' alongside the RDL item.
                setobject(rpobjecttype.表, report1.Body.ReportItems(report1.Body.ReportItems.Count - 1), objectsize, CType(PowerbiRptModify.readtablix(report1.Body.ReportItems(report1.Body.ReportItems.Count - 1)), List(Of Object)))
            End If
            ' The confirmation shows for any OK result, even if num matches none of the branches.
            MsgBox("添加成功！", MsgBoxStyle.OkOnly, "温馨提示！")
        End If
    End Sub

    ''' <summary>
    ''' Scans the body items from the end and returns True at the first exact name match; an empty
    ''' body returns False.
    ''' </summary>
    Public Function issame(ByVal objectname As String) As Boolean
        issame = False
        For i As Integer = report1.Body.ReportItems.Count - 1 To 0 Step -1
            If report1.Body.ReportItems(i).Name = objectname Then
                issame = True
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Records the kind of item from the clicked item's text so the later ComponentAdded event
    ''' takes the matching branch. Text outside the five listed leaves the previous choice in place.
    ''' </summary>
    Private Sub ToolBox1_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)
        Dim toolbox1tag As Drawing.Design.ToolboxItem = TryCast(e.ClickedItem.Tag, Drawing.Design.ToolboxItem)
        ' Creates the toolbox item's components; the array is not used afterward in this method.
        Dim compArray() As IComponent = toolbox1tag.CreateComponents()
        ' Clearing the flag makes the next gauge add open its dialog.
        iscodeadd = False
        If e.ClickedItem.Text = "仪表" Then
            toolbox1selecttype = rpobjecttype.仪表
        ElseIf e.ClickedItem.Text = "图表" Then
            toolbox1selecttype = rpobjecttype.图表
        ElseIf e.ClickedItem.Text = "表" Then
            toolbox1selecttype = rpobjecttype.表
        ElseIf e.ClickedItem.Text = "文本框" Then
            toolbox1selecttype = rpobjecttype.文本框
        ElseIf e.ClickedItem.Text = "图像" Then
            toolbox1selecttype = rpobjecttype.图像
        End If
    End Sub

End Class
