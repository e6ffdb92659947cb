' Runs a Windows Forms editor for one Reporting Services report. On load it fetches the report
' definition, splits it into lists of data sources, datasets, parameters, code, variables and body
' items, and shows them as a tree. Double-clicking a node, or choosing the property menu item,
' opens the matching editor in a tab, or a dialog for code and variables. The add and delete menu
' items change the definition. Afterwards the handlers reload the definition from the server and
' refill the lists, so the in-memory state follows the server copy. Node texts are the keys the
' handlers branch on, and node Tags hold the list entries that the editors receive.
Imports public_rpt
Imports public_rpt.PowerbiRptModify

Public Class rp_modify
    ''' <summary>
    ''' Server path of the report. The root node is named from the text after its last slash, and
    ''' every load, publish and delete call below receives it.
    ''' </summary>
    Public reportpath As String

    ''' <summary>
    ''' 2010 service proxy used for the first load, for publishing new body items and for building
    ''' the browse address; the other handlers use the global public_rs2010 instead.
    ''' </summary>
    Public rs As ReportService2010.ReportingService2010
    Public m_rs2005 As ReportService2005.ReportingService2005
    ''' <summary>
    ''' One entry per data source: index 0 is its name and index 1 equals "Share" for a shared
    ''' source. The data source editor receives items 0 to 2.
    ''' </summary>
    Public dataSourcesList As New List(Of List(Of String))
    Public parametersList As New List(Of Object)
    ''' <summary>
    ''' Each dataset entry holds a header list at index 0, with the referenced data source name at 0
    ''' and the dataset name at 1, and a list of query string lists at index 1.
    ''' </summary>
    Public datasetsList As New List(Of Object)
    ''' <summary>
    ''' Each body entry's header list at index 0 holds the item kind at 0 and its name at 1. The
    ''' dataset check in tmdel reads index 2.
    ''' </summary>
    Public bodylist As New List(Of Object)
    Public codestr As String = Nothing
    Public variablelist As New List(Of Object)
    Private birptweb As New PowerbiRptWeb

    ''' <summary>
    ''' Replaced whenever the definition is reloaded, so other objects should not keep an older
    ''' reference to it.
    ''' </summary>
    Public report As New Microsoft.ReportingServices.RdlObjectModel.Report
    Public reportNode As TreeNode = New TreeNode
    Public datasourcesNode As TreeNode
    Public ddatasetsNode As TreeNode
    Public parametersNode As TreeNode
    Public bodysNode As TreeNode
    Public advancednode As TreeNode

    ''' <summary>
    ''' Only stores the services and the path; the definition itself is read later, in the Load
    ''' handler.
    ''' </summary>
    Public Sub New(ByVal m_reportService As ReportService2005.ReportingService2005, ByVal rs2010 As ReportService2010.ReportingService2010, ByVal path As String)

        InitializeComponent()
        reportpath = path
        rs = rs2010
        m_rs2005 = m_reportService

    End Sub

    Public Sub rp_modify_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Object names are fetched once per kind into shared globals; public_gaugepanelname later
        ' seeds generateobname when a gauge panel is added.
        public_textboxname = birptweb.getobjectname(reportpath, 1)
        public_tablixname = birptweb.getobjectname(reportpath, 2)
        public_gaugepanelname = birptweb.getobjectname(reportpath, 3)
        public_chartname = birptweb.getobjectname(reportpath, 4)
        public_imagename = birptweb.getobjectname(reportpath, 5)

        tabcontrol.Controls.Clear()
        ' Must run before loadreport, because the tree is built from the lists that
        ' loadreportdetail fills.
        loadreportdetail()
        loadreport()
        reportNode.Expand()
        Me.bodysNode.Expand()
    End Sub
    ''' <summary>
    ''' Rebuilds the whole tree from the current lists; it does not read the server itself.
    ''' </summary>
    Public Sub loadreport()
        TreeView1.Nodes.Clear()

        ' Fresh node objects on every rebuild keep the category fields pointing at nodes that are
        ' actually in the tree.
        reportNode = New TreeNode
        datasourcesNode = New TreeNode
        ddatasetsNode = New TreeNode
        parametersNode = New TreeNode
        bodysNode = New TreeNode
        advancednode = New TreeNode


        ' For a path such as "/Sales/Monthly", the root text becomes "Monthly报表".
        reportNode.Text = reportpath.Substring(reportpath.LastIndexOf("/") + 1) + "报表"
        reportNode.Tag = reportpath
        reportNode.ImageIndex = 1
        reportNode.SelectedImageIndex = 5
        TreeView1.Nodes.Add(reportNode)

        ' The handlers compare these category texts literally, so renaming one here breaks both
        ' double-click and add dispatch for that category.
        birptweb.addtreechild(reportNode, parametersNode, "参数", "Parameter", 0)
        birptweb.addtreechild(reportNode, datasourcesNode, "数据源", "Datasources", 0)
        birptweb.addtreechild(reportNode, ddatasetsNode, "数据集", "Datasets", 0)
        birptweb.addtreechild(reportNode, bodysNode, "主体", "Body", 0)
        birptweb.addtreechild(reportNode, advancednode, "高级", "advanced", 0)

        Dim codenode As New TreeNode
        ' The code node's Tag starts as the literal "code" and is replaced by the code text once
        ' the code is edited and published.
        birptweb.addtreechild(advancednode, codenode, "代码", "code", 15)

        Dim variablenode As New TreeNode
        birptweb.addtreechild(advancednode, variablenode, "变量", variablelist, 15)


        Dim datasourcenode As TreeNode
        Dim datasourceimage As Integer
        For Each eachdatasource As List(Of String) In dataSourcesList
            datasourcenode = New TreeNode
            ' Shared sources get image 7 and embedded ones get image 3.
            If eachdatasource.Item(1) = "Share" Then
                datasourceimage = 7
            Else
                datasourceimage = 3
            End If
            birptweb.addtreechild(datasourcesNode, datasourcenode, eachdatasource.Item(0), eachdatasource, datasourceimage)
        Next

        Dim parameternode As TreeNode
        For Each parameters As List(Of Object) In parametersList
            parameternode = New TreeNode
            birptweb.addtreechild(parametersNode, parameternode, parameters.Item(0).item(0), parameters, 8)
        Next

        Dim eachdatasetnode As TreeNode
        For Each eachdataset As List(Of Object) In datasetsList
            eachdatasetnode = New TreeNode
            birptweb.addtreechild(ddatasetsNode, eachdatasetnode, eachdataset.Item(0).item(1), eachdataset, 9)
            Dim queryNode As TreeNode
            ' Query nodes sit at tree level 3, so selecting one hides every menu item in
            ' TreeView1_AfterSelect.
            For Each eachquery As List(Of String) In eachdataset.Item(1)
                queryNode = New TreeNode
                birptweb.addtreechild(eachdatasetnode, queryNode, eachquery.Item(0), eachquery, 10)
            Next
        Next

        loadreportbody(Me.bodysNode)
    End Sub
    Public Sub loadreportbody(ByVal parentnode As TreeNode)
        ' Clearing first lets tmadd and tmdel call this again without duplicating children.
        parentnode.Nodes.Clear()
        Dim eachbodynode As TreeNode
        For Each eachbody As List(Of Object) In bodylist
            eachbodynode = New TreeNode
            Dim bodyimage As Integer
            Dim name As String

            ' For example, a header of {"Tablix","Table1"} gives the text "表Table1" and image 12.
            If eachbody.Item(0).item(0) = "Textbox" Then
                bodyimage = 11
                name = "文本框" + eachbody.Item(0).item(1)
            ElseIf eachbody.Item(0).item(0) = "Tablix" Then
                bodyimage = 12
                name = "表" + eachbody.Item(0).item(1)
            ElseIf eachbody.Item(0).item(0) = "GaugePanel" Then
                bodyimage = 13
                name = "仪表盘" + eachbody.Item(0).item(1)

            ElseIf eachbody.Item(0).item(0) = "Image" Then
                bodyimage = 16
                name = "图像" + eachbody.Item(0).item(1)
            Else
                bodyimage = 14
                name = "图表" + eachbody.Item(0).item(1)
            End If
            birptweb.addtreechild(parentnode, eachbodynode, name, eachbody, bodyimage)
        Next
    End Sub
    Public Sub loadreportdetail()
        ' LoadReportDefinition returns an indexable result whose item 1 is the report object. The
        ' list fields below are then replaced with new objects, while the tree nodes keep their
        ' old Tags.
        report = LoadReportDefinition(rs, report, reportpath)(1)
        dataSourcesList = PowerbiRptModify.readDataSources(report)
        datasetsList = PowerbiRptModify.readDataSets(report)
        parametersList = PowerbiRptModify.readParameters(report)
        codestr = report.Code
        variablelist = PowerbiRptModify.readvariable(report)
        bodylist = PowerbiRptModify.readbody(report)
    End Sub

    ''' <summary>
    ''' Wired to NodeMouseDoubleClick. It reads SelectedNode rather than e, so tmproperty can call
    ''' it with Nothing arguments. The single-click handler below makes the clicked node the
    ''' selected one.
    ''' </summary>
    Private Sub TreeView1_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseDoubleClick
        Try
            Dim selectnode As TreeNode = TreeView1.SelectedNode
            ' The root node has no parent, and category nodes have the root as parent, so neither
            ' matches a branch and both reach the final Exit Sub.
            If Not selectnode Is Nothing AndAlso Not selectnode.Parent Is Nothing Then
                If selectnode.Parent.Text = "数据源" Then
                    ' The editor is built before the tab search. If a tab tagged with this same
                    ' object already exists, that tab is selected and the new editor is never
                    ' shown.
                    Dim rpDD As New rp_modify_datasources(TreeView1.SelectedNode, selectnode.Tag.item(0), selectnode.Tag.item(1), selectnode.Tag.item(2), reportNode)
                    For Each eachobject As TabPage In tabcontrol.TabPages
                        ' Tabs are matched by reference identity with the node's Tag, not by name.
                        If eachobject.Tag Is selectnode.Tag Then
                            tabcontrol.SelectedTab = eachobject
                            Exit Sub
                        End If
                    Next
                    birptweb.loadobject(tabcontrol, rpDD, selectnode.Parent.Text, selectnode.Tag)

                ElseIf selectnode.Parent.Text = "数据集" Then
                    Dim rpdst As New rp_modify_datasets(Me, selectnode.Tag, TreeView1.SelectedNode, reportNode)
                    For Each eachobject As TabPage In tabcontrol.TabPages
                        If eachobject.Tag Is selectnode.Tag Then
                            tabcontrol.SelectedTab = eachobject
                            Exit Sub
                        End If
                    Next
                    birptweb.loadobject(tabcontrol, rpdst, selectnode.Parent.Text, selectnode.Tag)
                ElseIf selectnode.Parent.Text = "参数" Then
                    Dim rppara As New rp_modify_parameters(selectnode.Tag, TreeView1.SelectedNode, reportNode)
                    For Each eachobject As TabPage In tabcontrol.TabPages
                        If eachobject.Tag Is selectnode.Tag Then
                            tabcontrol.SelectedTab = eachobject
                            Exit Sub
                        End If
                    Next
                    birptweb.loadobject(tabcontrol, rppara, selectnode.Parent.Text, selectnode.Tag)
                ElseIf selectnode.Parent.Text = "高级" Then
                    If selectnode.Text = "代码" Then
                        Dim rpcode As New rp_code(codestr)
                        rpcode.ShowDialog()
                        ' Only an OK result publishes. The new code is then mirrored into codestr
                        ' and the node Tag so the next dialog opens with it.
                        If rpcode.DialogResult = Windows.Forms.DialogResult.OK Then
                            report.Code = rpcode.codevalue.Text
                            PublishReportDefinition(public_rs2010, report, reportpath)
                            codestr = report.Code
                            selectnode.Tag = codestr
                        End If
                    Else
                        Dim rpvar As New rp_variable(reportNode, variablelist)
                        rpvar.ShowDialog()
                        If rpvar.DialogResult = Windows.Forms.DialogResult.OK Then
                            ' savevariable returns the updated report. It is published before
                            ' variablelist and the node Tag take the dialog's list.
                            report = PowerbiRptModify.savevariable(report, rpvar.ob)
                            PowerbiRptModify.PublishReportDefinition(public_rs2010, report, reportpath)
                            variablelist = rpvar.ob
                            selectnode.Tag = variablelist
                        End If
                    End If
                ElseIf selectnode.Parent.Text = "主体" Then
                    ' Body items open in their editors, joined as the editors above are.
                    Dim rpbody As Object = Nothing
                    ' Textbox and Image items reach the Else branch and open no editor.
                    If selectnode.Tag.item(0).item(0) = "Chart" Then
                        rpbody = New rp_modify_chart(Me, selectnode.Tag, TreeView1.SelectedNode, reportNode)
                    ElseIf selectnode.Tag.item(0).item(0) = "Tablix" Then
                        rpbody = New rp_modify_tablix(public_rs2005, public_rs2010, Me, selectnode.Tag, TreeView1.SelectedNode, reportNode)
                    ElseIf selectnode.Tag.item(0).item(0) = "GaugePanel" Then
                        rpbody = New rp_modify_gaugepanel(Me, selectnode.Tag, TreeView1.SelectedNode, reportNode)
                    Else
                        Exit Sub
                    End If
                    For Each eachobject As TabPage In tabcontrol.TabPages
                        If eachobject.Tag Is selectnode.Tag Then
                            tabcontrol.SelectedTab = eachobject
                            Exit Sub
                        End If
                    Next
                    ' Body tabs are titled with the node text, while the other branches use the
                    ' category text.
                    birptweb.loadobject(tabcontrol, rpbody, selectnode.Text, selectnode.Tag)
                Else
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "温馨提示！")

        Finally
            ' Finally also runs after each Exit Sub, so every double-click reloads the definition
            ' and the lists. The tree is not rebuilt, so node Tags stay the same objects that open
            ' tabs were tagged with.
            report = LoadReportDefinition(public_rs2010, report, reportpath)(1)
            loadreportdetail()
        End Try
    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        ' Level 1 is a category, which can only be added to. Level 2 is an item, which can be
        ' deleted or opened. Level 0 is the report root, which can be browsed or designed. Deeper
        ' nodes get no actions.
        If TreeView1.SelectedNode.Level = 1 Then
            tmdel.Visible = False
            tmproperty.Visible = False
            tmadd.Visible = True
            browse.Visible = False
            tmdesign.Visible = False
        ElseIf TreeView1.SelectedNode.Level = 2 Then
            tmdel.Visible = True
            tmproperty.Visible = True
            tmadd.Visible = False
            browse.Visible = False
            tmdesign.Visible = False
        ElseIf TreeView1.SelectedNode.Level = 0 Then
            tmdel.Visible = False
            tmproperty.Visible = False
            tmadd.Visible = False
            browse.Visible = True
            tmdesign.Visible = True
        Else
            tmdel.Visible = False
            tmproperty.Visible = False
            tmadd.Visible = False
            browse.Visible = False
            tmdesign.Visible = False
        End If
    End Sub
    Private Sub tabcontrolclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabcontrolclose.Click
        If Not tabcontrol.SelectedTab Is Nothing Then
            tabcontrol.Controls.Remove(tabcontrol.SelectedTab)
        End If
    End Sub

    Private Sub tabcontrolcloseone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabcontrolcloseone.Click
        Dim nowPage As TabPage = tabcontrol.SelectedTab
        If nowPage IsNot Nothing Then
            ' Counting down keeps the indexes still to be visited valid after each removal. With
            ' three tabs and the middle one selected, index 2 goes, 1 stays and 0 goes.
            For i As Integer = tabcontrol.TabCount - 1 To 0 Step -1
                If (tabcontrol.TabPages(i) IsNot nowPage) Then
                    tabcontrol.TabPages.RemoveAt(i)
                End If
            Next
        End If
    End Sub
    Private Sub tabcontrolcloseall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabcontrolcloseall.Click
        For i As Integer = tabcontrol.TabCount - 1 To 0 Step -1
            tabcontrol.TabPages.RemoveAt(i)
        Next
    End Sub
    Private Sub tabcontrol_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles tabcontrol.ControlAdded
        If tabcontrol.TabCount > 0 Then
            ' Only the newest tab, the last page, gets cms_null, so each added page receives it as
            ' it arrives.
            tabcontrol.TabPages(tabcontrol.TabPages.Count - 1).ContextMenuStrip = cms_null
        End If
    End Sub

    Private Sub tabcontrol_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabcontrol.SelectedIndexChanged
    End Sub

    Private Sub 关闭ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmproperty.Click
        ' Passing Nothing works only because the double-click handler never reads sender or e.
        TreeView1_NodeMouseClick(Nothing, Nothing)
    End Sub

    Private Sub TreeView1_NodeMouseClick_1(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        ' Selecting on a plain click makes later double-clicks and menu commands act on the node
        ' under the mouse.
        Me.TreeView1.SelectedNode = e.Node
    End Sub

    ''' <summary>
    ''' Acts only when one of the four category nodes is selected; for any other text the Try body
    ''' does nothing and only the Finally reload runs.
    ''' </summary>
    Private Sub tmadd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmadd.Click
        Try
            If TreeView1.SelectedNode.Text = "参数" Then
                Dim rpparameter As New rp_modify_parameters(Nothing, Nothing, reportNode)
                birptweb.loadobject(tabcontrol, rpparameter, "新增参数", Nothing)
            ElseIf TreeView1.SelectedNode.Text = "数据源" Then
                Dim rpdatasource As New rp_modify_datasources(Nothing, Nothing, Nothing, Nothing, reportNode)
                birptweb.loadobject(tabcontrol, rpdatasource, "新建数据源", Nothing)
            ElseIf TreeView1.SelectedNode.Text = "数据集" Then
                Dim rpdataset As New rp_modify_datasets(Me, Nothing, Nothing, reportNode)
                birptweb.loadobject(tabcontrol, rpdataset, "新建数据集", Nothing)
            ElseIf TreeView1.SelectedNode.Text = "主体" Then
                Dim newname As String = Nothing
                Dim selecttag As Object = New Object
                Dim imageindex As Integer = -1
                Dim nav_add As New navigation_add(reportNode, report)
                nav_add.ShowDialog()
                If nav_add.DialogResult = Windows.Forms.DialogResult.OK Then
                    ' Choices 2 and 3 both create a gauge panel and differ only in the kind passed
                    ' to insertnewobject.
                    If nav_add.num = 2 Or nav_add.num = 3 Then
                        Dim panelname As Object = birptweb.generateobname(public_gaugepanelname, 3)
                        Dim newpanel As Microsoft.ReportingServices.RdlObjectModel.GaugePanel
                        If nav_add.num = 2 Then
                            newpanel = insertnewobject(public_path, 2, panelname)
                        Else
                            newpanel = insertnewobject(public_path, 3, panelname)
                        End If
                        Dim gaugepanel As List(Of Object) = readgaugepanel(newpanel)
                        nav_add.getgaugelist()
                        ' These positions must match the layout that readgaugepanel returns, or
                        ' the dialog values land in the wrong fields.
                        gaugepanel.Item(0).item(2) = nav_add.newgauge(0)
                        gaugepanel.Item(1) = nav_add.newgauge(4)
                        gaugepanel.Item(3).item(0).item(1) = nav_add.newgauge(1)
                        gaugepanel.Item(4).item(2).item(1) = nav_add.newgauge(2)
                        gaugepanel.Item(4).item(2).item(3) = nav_add.newgauge(3)

                        newname = nav_add.newgauge(0)
                        selecttag = gaugepanel
                        imageindex = 13
                        Dim rpgap As New rp_modify_gaugepanel(Me, gaugepanel, Nothing, reportNode)
                        ' rp_Load is called directly so the editor fills its state before savedata
                        ' builds the updated report, without the editor ever being shown.
                        rpgap.rp_Load(Nothing, Nothing)
                        report = rpgap.savedata()
                    ElseIf nav_add.num = 1 Then
                        nav_add.getchartlist()
                        report = PowerbiRptModify.addchart(report, nav_add.newchart)
                        newname = nav_add.newchart.Item(0).item(1)
                        selecttag = nav_add.newchart
                        imageindex = 14
                    ElseIf nav_add.num = 0 Then
                        nav_add.gettablixlist()
                        report = PowerbiRptModify.addtablix(report, nav_add.newtablix, nav_add.stylelist, nav_add.rowtotalboolean, nav_add.columnstotalboolean)
                        newname = nav_add.newtablix.Item(0).item(1)
                        selecttag = nav_add.newtablix
                        imageindex = 12
                    End If
                    ' The body list and subtree are refreshed from the local report right after
                    ' publishing, before the Finally reload.
                    If report IsNot Nothing Then
                        PowerbiRptModify.PublishReportDefinition(rs, report, reportpath)
                        bodylist = PowerbiRptModify.readbody(report)
                        loadreportbody(Me.bodysNode)
                        Me.bodysNode.Expand()
                    End If
                    MsgBox("添加成功！", MsgBoxStyle.OkOnly, "温馨提示！")
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "温馨提示！")
        Finally
            ' The reload runs even when the dialog is cancelled, so the form always ends up
            ' holding the server copy.
            report = LoadReportDefinition(public_rs2010, report, reportpath)(1)
            loadreportdetail()
        End Try
    End Sub

    Private Sub tmdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmdel.Click
        ' Deletions work on this reference, and report takes the result only after the delete and
        ' the tree removal both complete without an exception.
        Dim reportshili As Microsoft.ReportingServices.RdlObjectModel.Report = report
        Try
            Dim selectnode As TreeNode = TreeView1.SelectedNode
            For Each eachtb As TabPage In tabcontrol.TabPages
                ' An open tab tagged with the same name object blocks the delete, so an editor is
                ' never left showing an item that has been removed.
                If eachtb.Tag IsNot Nothing AndAlso eachtb.Tag.item(0).item(1) Is selectnode.Tag.item(0).item(1) Then
                    tabcontrol.SelectedTab = eachtb
                    MsgBox("请先关闭相关窗口！", MsgBoxStyle.OkOnly, "温馨提示！")
                    Exit Sub
                End If
            Next

            If TreeView1.SelectedNode.Parent.Text = "参数" Then
                reportshili = PowerbiRptModify.delparameters(reportshili, TreeView1.SelectedNode.Text, reportpath)
            ElseIf TreeView1.SelectedNode.Parent.Text = "数据源" Then
                ' A data source is refused while any dataset header names it at index 0, for
                ' example a dataset whose source is "DS1" when "DS1" is being deleted.
                For i As Integer = 0 To datasetsList.Count - 1 Step 1
                    If datasetsList.Item(i).item(0).item(0) = selectnode.Text Then
                        MsgBox("数据集中有引用此数据源，若要删除请先解除数据集中的引用！", MsgBoxStyle.OkOnly, "温馨提示！")
                        Exit Sub
                    End If
                Next
                reportshili = PowerbiRptModify.deldatasources(reportshili, TreeView1.SelectedNode.Text, reportpath)
            ElseIf TreeView1.SelectedNode.Parent.Text = "数据集" Then
                ' A dataset is likewise refused while any body header names it at index 2.
                For i As Integer = 0 To bodylist.Count - 1 Step 1
                    If bodylist.Item(i).item(0).item(2) = selectnode.Text Then
                        MsgBox("表体对象中有引用此数据源，若要删除请先解除表体对象中的引用！", MsgBoxStyle.OkOnly, "温馨提示！")
                        Exit Sub
                    End If
                Next
                reportshili = PowerbiRptModify.deldatasets(reportshili, TreeView1.SelectedNode.Text, reportpath)
            ElseIf TreeView1.SelectedNode.Parent.Text = "主体" Then
                Dim name As String = selectnode.Tag.item(0).item(1)
                reportshili = PowerbiRptModify.delobject(reportshili, name, reportpath)
            Else
            End If
            ' The node is removed by its Name, which addtreechild is expected to have set.
            birptweb.treenode_del(TreeView1, selectnode.Name)
            report = reportshili
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "温馨提示！")
        Finally
            ' Runs on every exit path, early refusals included: it reloads, refills the lists and
            ' rebuilds the whole tree with each category expanded.
            report = LoadReportDefinition(public_rs2010, report, reportpath)(1)
            loadreportdetail()
            bodylist = PowerbiRptModify.readbody(report)
            loadreportbody(Me.bodysNode)
            loadreport()
            reportNode.Expand()
            For Each eachnode As TreeNode In reportNode.Nodes
                eachnode.Expand()
            Next
        End Try
    End Sub

    Private Sub browse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles browse.Click
        ' The service URL loses its last segment, so a URL ending in "/ReportService2010.asmx"
        ' becomes the server base address passed to browseIE.
        Dim reporthttp As String = rs.Url.Substring(0, rs.Url.LastIndexOf("/"))
        Dim br As New browseIE(reporthttp, reportpath)
        br.Show()
    End Sub

    Private Sub tmdesign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmdesign.Click
        Dim rd As New rp_design(Me)
        ' The definition and lists are refreshed after the designer is constructed with Me, but
        ' before it is shown.
        report = LoadReportDefinition(public_rs2010, report, reportpath)(1)
        loadreportdetail()
        rd.Show()
    End Sub
End Class
