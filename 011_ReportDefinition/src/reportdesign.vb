' Implements a form that shows a report server's catalog as a tree and runs folder, report and
' data source tasks on the selected item. On load it builds ReportService2005 and
' ReportService2010 proxies from the connection string, puts them in shared fields of
' PowerbiRptModify, fills the tree and gathers the paths under the metadata data source folder.
' Selecting a node copies its Tag, the server path, into reportPath, which the action handlers
' then work on. The node's image index decides which context menu items show. Action views open as
' tab pages tagged with a prefix plus the path, so repeating an action on the same item reselects
' that tab instead of adding one.
Imports System.Web
Imports System.Web.Services
Imports Microsoft.ReportingServices.RdlObjectModel
Imports System.Data.OleDb

Imports System.IO
Public Class reportdesign
    ''' <summary>
    ''' Passed to LoadReportDefinition when a report is downloaded.
    ''' </summary>
    Public rp As Report
    Public rp1 As Report
    ''' <summary>
    ''' The 2005 proxy serves catalog work here: tree loading, delete, properties, folder creation
    ''' and the views it is handed to.
    ''' </summary>
    Public m_reportService As public_rpt.ReportService2005.ReportingService2005
    ''' <summary>
    ''' The 2010 proxy is used to load report definitions and is handed to the modify view.
    ''' </summary>
    Public rs2010 As public_rpt.ReportService2010.ReportingService2010
    Public connstr As String
    Public pf As New public_rpt.PowerbiRptPublish
    Private rootTreeNode As System.Windows.Forms.TreeNode
    ''' <summary>
    ''' Server path of the selected node, taken from its Tag; "/" is the root and gets its own menu
    ''' layout in tree_init.
    ''' </summary>
    Private reportPath As String
    Private birptweb As New public_rpt.PowerbiRptWeb

    Private Const rdl As String = "报表文件(.rdl)|*.rdl"
    Private rst As ADODB.Recordset

    ''' <summary>
    ''' The connection string is stored before InitializeComponent, and the shared public_path
    ''' records the working directory as it is when the form is built.
    ''' </summary>
    Public Sub New(ByVal conn As String)
        connstr = conn
        InitializeComponent()
        public_rpt.PowerbiRptModify.public_path = CurDir().ToString
    End Sub

    Public Function xt() As String
        Return "hq"
    End Function

    ''' <summary>
    ''' Sets context menu item visibility from the selected node, so a SelectedNode must exist. The
    ''' root path is tested before the image index, so the root gets the root layout whatever its
    ''' image. Image 0, which this form gives the folders it creates, allows upload, delete, rename
    ''' and create. Image 1, the type handled by modify and download, allows download, modify,
    ''' browse and move. Images 2, 3, 4 and 6 share one layout. Any other index keeps only refresh
    ''' and move.
    ''' </summary>
    Private Sub tree_init()
        Dim q As New System.Windows.Forms.TreeNode
        q = catalogTreeView.SelectedNode
        Dim index As Integer
        index = q.ImageIndex
        If reportPath = "/" Then
            down.Visible = False
            updown.Visible = True
            del.Visible = False
            rename.Visible = False
            modify.Visible = False
            fresh.Visible = True
            create.Visible = True
            Me.browse.Visible = False
            remove.Visible = False
        ElseIf index = 0 Then
            down.Visible = False
            updown.Visible = True
            del.Visible = True
            rename.Visible = True
            modify.Visible = False
            fresh.Visible = True
            create.Visible = True
            Me.browse.Visible = False
            remove.Visible = False
        ElseIf index = 1 Then
            down.Visible = True
            updown.Visible = False
            del.Visible = True
            rename.Visible = True
            modify.Visible = True
            fresh.Visible = True
            create.Visible = False
            Me.browse.Visible = True
            remove.Visible = True
        ElseIf index = 2 Then
            down.Visible = False
            updown.Visible = False
            del.Visible = True
            rename.Visible = True
            modify.Visible = False
            fresh.Visible = True
            create.Visible = False
            Me.browse.Visible = False
            remove.Visible = True
        ElseIf index = 3 Then
            down.Visible = False
            updown.Visible = False
            del.Visible = True
            rename.Visible = True
            modify.Visible = False
            fresh.Visible = True
            create.Visible = False
            Me.browse.Visible = False
            remove.Visible = True
        ElseIf index = 4 Or index = 6 Then
            down.Visible = False
            updown.Visible = False
            del.Visible = True
            rename.Visible = True
            modify.Visible = False
            fresh.Visible = True
            create.Visible = False
            Me.browse.Visible = False
            remove.Visible = True
        Else
            down.Visible = False
            updown.Visible = False
            del.Visible = False
            rename.Visible = False
            modify.Visible = False
            fresh.Visible = True
            create.Visible = False
            Me.browse.Visible = False
            remove.Visible = True

        End If
        '根据鼠标点击的不同的结点显示右击菜单的不同的选项
    End Sub

    ''' <summary>
    ''' The form's own Name is overwritten with the node text, and that value becomes the suggested
    ''' file name in the save dialog.
    ''' </summary>
    Private Sub DownReport()
        Me.Name = catalogTreeView.SelectedNode.Text
        Try
            saveReportDialog = New SaveFileDialog()
            saveReportDialog.Filter = rdl
            saveReportDialog.FileName = Name
            Dim result As DialogResult = saveReportDialog.ShowDialog()
            If result = DialogResult.OK Then
                Dim path As Object = saveReportDialog.FileName
                Dim reportXml As String
                ' LoadReportDefinition returns an indexable result; only its first element is
                ' written out as the file's text.
                reportXml = public_rpt.PowerbiRptModify.LoadReportDefinition(rs2010, rp, CStr(catalogTreeView.SelectedNode.Tag))(0)
                File.WriteAllText(path, reportXml)
                MsgBox("成功下载至'" + path + "'!", MsgBoxStyle.OkOnly, "温馨提示！")
            ElseIf result = DialogResult.Cancel Then
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Also run again by the reconnect handler after connstr changes. Proxies must exist before
    ''' loadtree, which receives m_reportService.
    ''' </summary>
    Public Sub reportdesign_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Me.SplitContainer2.Panel2Collapsed = True
            Me.SplitContainer1.Panel1Collapsed = True
            rs2010 = birptweb.CreateProxy(rs2010, connstr)
            public_rpt.PowerbiRptModify.public_rs2010 = rs2010
            m_reportService = birptweb.CreateProxy(m_reportService, connstr)
            public_rpt.PowerbiRptModify.public_rs2005 = m_reportService
            Call loadtree()
            ' Open tabs are cleared because they were built against the previous proxies.
            Me.TabControl2.Controls.Clear()

            Dim tvn() As System.Windows.Forms.TreeNode
            ' Find searches the whole tree for nodes keyed by the metadata folder path. Each
            ' child's Tag is copied into the shared public_metadatapath, which is cleared first so
            ' that a reload does not duplicate entries.
            tvn = catalogTreeView.Nodes.Find("/元数据数据源", True)
            public_rpt.PowerbiRptModify.public_metadatapath.Clear()
            For Each tnparent As System.Windows.Forms.TreeNode In tvn
                For Each tn As System.Windows.Forms.TreeNode In tnparent.Nodes
                    public_rpt.PowerbiRptModify.public_metadatapath.Add(tn.Tag)
                Next
            Next

        Catch ex As Exception
            MsgBox(ex.Message(), , "温馨提示！")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the catalog with an Unknown item type filter and then expands the root node.
    ''' </summary>
    Public Sub loadtree()
        birptweb.loadtree(m_reportService, catalogTreeView, rootTreeNode, public_rpt.ReportService2005.ItemTypeEnum.Unknown)
        birptweb.treenode_expand(catalogTreeView, "/")
    End Sub

    ''' <summary>
    ''' If the dialog returns OK, the new connection string replaces connstr, the load logic runs
    ''' again, and the form sets OK and hides. Every tab is closed afterwards, whatever the dialog
    ''' returned.
    ''' </summary>
    Private Sub 重新连接ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 重新连接ToolStripMenuItem.Click, reconn.Click
        Dim reload_view As New load
        reload_view.reload = True
        reload_view.ShowDialog()
        If reload_view.DialogResult = DialogResult.OK Then
            Me.connstr = reload_view.constr
            reportdesign_Load(Nothing, Nothing)
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Hide()
        ElseIf reload_view.DialogResult = DialogResult.Cancel Then

        End If
        全部关闭ToolStripMenuItem_Click(Nothing, Nothing)

    End Sub

    Private Sub MenuStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MenuStrip1.ItemClicked

    End Sub

    Private Sub TabPage1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' The context menu is attached only after a selection, so right-clicks before any node is
    ''' chosen show no menu.
    ''' </summary>
    Private Sub catalogTreeView_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles catalogTreeView.AfterSelect
        catalogTreeView.ContextMenuStrip = ContextMenuStrip1
        reportPath = CStr(catalogTreeView.SelectedNode.Tag)

        tree_init()
    End Sub

    ''' <summary>
    ''' Reloads the tree the same way loadtree does, but does not expand the root afterwards.
    ''' </summary>
    Private Sub 刷新ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fresh.Click
        birptweb.loadtree(m_reportService, catalogTreeView, rootTreeNode, public_rpt.ReportService2005.ItemTypeEnum.Unknown)
    End Sub

    Private Sub 下载ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles down.Click
        ' Nodes with image 0 are refused with a prompt, so only non-folder nodes reach DownReport.
        If catalogTreeView.SelectedNode Is Nothing OrElse catalogTreeView.SelectedNode.ImageIndex = 0 Then
            System.Windows.Forms.MessageBox.Show("请选择报表")
        Else
            If Not catalogTreeView.SelectedNode.ImageIndex = 0 Then
                DownReport()
            End If
        End If
    End Sub

    ''' <summary>
    ''' If a tab tagged with the modify prefix and this path already exists, it is selected and no
    ''' second tab is added. Otherwise a new tab is loaded and the right-hand panel is shown.
    ''' </summary>
    Private Sub 修改ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles modify.Click
        Dim modify_view As New rp_modify(m_reportService, rs2010, reportPath)
        modify_view.TreeView1.ImageList = treeNodeImageList
        For Each t1 As TabPage In TabControl2.TabPages
            If t1.Tag = "修改报表" + reportPath Then
                TabControl2.SelectedTab = t1
                Return
            End If
        Next

        birptweb.loadobject(TabControl2, modify_view, "修改报表", "修改报表" + reportPath)
        Me.SplitContainer1.Panel2Collapsed = False    '右侧属性页出现
    End Sub

    Private Sub create_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles create.Click
        ' Passes True as the last argument. The double-click handler passes False to the same
        ' constructor.
        Dim create_view As New createfolder(connstr, reportPath, catalogTreeView.SelectedNode, True)
        birptweb.loadobject(TabControl2, create_view, "新建文件夹/报表", "新建文件夹/报表" + reportPath)
    End Sub

    Private Sub 关闭ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 关闭ToolStripMenuItem.Click
        If Not Me.TabControl2.SelectedTab Is Nothing Then
            TabControl2.Controls.Remove(TabControl2.SelectedTab)
        End If
    End Sub
    ''' <summary>
    ''' Walks backwards so that RemoveAt does not shift the indexes still to be visited. Example
    ''' with three tabs and index 1 selected: i=2 is removed, i=1 is kept, i=0 is removed, which
    ''' leaves one tab.
    ''' </summary>
    Private Sub 除此之外关闭ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 除此之外关闭ToolStripMenuItem.Click
        Dim tab As System.Windows.Forms.TabPage
        tab = TabControl2.SelectedTab
        If Not tab Is Nothing Then
            Dim i As Integer
            For i = TabControl2.TabCount - 1 To 0 Step -1
                If Not TabControl2.TabPages(i) Is tab Then
                    TabControl2.TabPages.RemoveAt(i)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Also called after a reconnect; removing from the end keeps every remaining index valid.
    ''' </summary>
    Private Sub 全部关闭ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 全部关闭ToolStripMenuItem.Click
        Dim i As Integer
        For i = TabControl2.TabCount - 1 To 0 Step -1
            TabControl2.TabPages.RemoveAt(i)
        Next
    End Sub

    Private Sub ToolTip1_Popup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PopupEventArgs)

    End Sub

    Private Sub sure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Sets Cancel so that a caller waiting on this form sees it, then ends the application.
    ''' </summary>
    Private Sub 退出ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 退出ToolStripMenuItem.Click, quit.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Application.Exit()
    End Sub

    Private Sub ToolStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked

    End Sub

    ''' <summary>
    ''' The tree node is removed only after DeleteItem succeeds. A service exception jumps to the
    ''' catch before treenode_del runs, so the tree keeps the item.
    ''' </summary>
    Private Sub del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles del.Click
        Dim msg As MsgBoxResult = MsgBox("您确定要删除'" + reportPath + "'?", MsgBoxStyle.OkCancel Or MsgBoxStyle.Exclamation, "温馨提示！")
        Try
            If MsgBoxResult.Ok = msg Then
                m_reportService.DeleteItem(reportPath)
                MsgBox("成功删除！", , "温馨提示！")
                birptweb.treenode_del(catalogTreeView, reportPath)
            End If
        Catch ex As Exception
            MsgBox(ex.Message(), , "温馨提示！")
        End Try
    End Sub

    Private Sub rename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rename.Click
        Dim item_pro() As public_rpt.ReportService2005.Property = Nothing
        Dim itemdesc As String = Nothing
        Try
            ' If several properties are named Description, the last one wins. If none is, itemdesc
            ' stays Nothing and is passed to the rename view as is.
            item_pro = m_reportService.GetProperties(reportPath, Nothing)
            For Each proper As public_rpt.ReportService2005.Property In item_pro
                If proper.Name = "Description" Then
                    itemdesc = proper.Value
                End If
            Next
            ' Properties are fetched before the existing-tab check, so a service failure is
            ' reported even when a rename tab is already open.
            For Each t1 As TabPage In TabControl2.TabPages
                If t1.Tag = "重命名" + reportPath Then
                    TabControl2.SelectedTab = t1
                    Return
                End If
            Next
            Dim rp_rename_new As New rp_rename(m_reportService, reportPath, itemdesc)
            birptweb.loadobject(TabControl2, rp_rename_new, "重命名", "重命名" + reportPath)
        Catch ex As Exception
            MsgBox(ex.Message(), MsgBoxStyle.Information, "温馨提示！")
        End Try
    End Sub

    ''' <summary>
    ''' A property fetch failure returns before any tab is touched. On success, an existing tab for
    ''' this path is reselected; otherwise a new one is built from the fetched array.
    ''' </summary>
    Private Sub 查看属性ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lookat.Click

        Dim item_pro() As public_rpt.ReportService2005.Property = Nothing
        Try
            item_pro = m_reportService.GetProperties(reportPath, Nothing)
        Catch ex As Exception
            MsgBox(ex.Message(), MsgBoxStyle.Information, "温馨提示！")
            Return
        End Try

        For Each t1 As TabPage In TabControl2.TabPages
            If t1.Tag = "查看属性" + reportPath Then
                TabControl2.SelectedTab = t1
                Return
            End If
        Next
        Dim rp_pro As New rp_property(item_pro)
        birptweb.loadobject(TabControl2, rp_pro, "查看属性", "查看属性" + reportPath)

    End Sub

    ''' <summary>
    ''' One upload tab per target path; a repeated request reselects it.
    ''' </summary>
    Private Sub updown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles updown.Click

        For Each t1 As TabPage In TabControl2.TabPages
            If t1.Tag = "上传至" + reportPath Then
                TabControl2.SelectedTab = t1
                Return
            End If
        Next
        Dim pub As New rp_publish(reportPath, m_reportService)
        birptweb.loadobject(TabControl2, pub, "上传", "上传至" + reportPath)

    End Sub

    ''' <summary>
    ''' Selecting on any mouse button makes a right-click target the clicked node. AfterSelect then
    ''' updates reportPath before the menu acts.
    ''' </summary>
    Private Sub catalogTreeView_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles catalogTreeView.NodeMouseClick
        catalogTreeView.SelectedNode = e.Node
        WindowState = FormWindowState.Maximized
    End Sub

    ''' <summary>
    ''' Assumes the added control is the last tab page and gives it the cms_null menu instead of the
    ''' form's menus.
    ''' </summary>
    Private Sub TabControl2_ControlAdded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles TabControl2.ControlAdded
        If Me.TabControl2.TabCount > 0 Then
            Me.TabControl2.TabPages(Me.TabControl2.TabPages.Count - 1).ContextMenuStrip = Me.cms_null
        End If
    End Sub
    Private Sub ContextMenuStrip1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenuStrip1.Click
        Me.SplitContainer2.Panel2Collapsed = False
    End Sub
    Private Sub browse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles browse.Click
        ' The last character of connstr is dropped before it is passed on; an empty connstr makes
        ' Substring throw.
        Dim browse_view As New browseIE(connstr.Substring(0, connstr.Length - 1), reportPath)
        browse_view.Show()
    End Sub

    Private Sub reportdesign_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

    End Sub

    ''' <summary>
    ''' Image 1 reuses the modify handler. Image 3 opens the view with newdatasource checked under
    ''' the data source prefix. Image 0 opens it unchecked under the folder prefix. Any other image
    ''' does nothing beyond the two calls made first. The createfolder view is built on every
    ''' double-click, even when it is not used.
    ''' </summary>
    Private Sub catalogTreeView_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles catalogTreeView.NodeMouseDoubleClick
        pf.Modify_ShareDataSource_Path(reportPath, Nothing, Nothing)
        Me.SplitContainer2.Panel2Collapsed = False
        Dim a As System.Windows.Forms.TreeNode = catalogTreeView.SelectedNode
        Dim create_view As New createfolder(connstr, reportPath, a, False)
        If a.ImageIndex = 1 Then
            修改ToolStripMenuItem_Click(Nothing, Nothing)
        ElseIf a.ImageIndex = 3 Then
            create_view.newdatasource.Checked = True
            For Each t1 As TabPage In TabControl2.TabPages
                If t1.Tag = "数据源" + reportPath Then
                    TabControl2.SelectedTab = t1
                    Return
                End If
            Next
            birptweb.loadobject(TabControl2, create_view, "数据源", "数据源" + reportPath)
        ElseIf a.ImageIndex = 0 Then
            create_view.newdatasource.Checked = False
            For Each t1 As TabPage In TabControl2.TabPages
                If t1.Tag = "文件夹" + reportPath Then
                    TabControl2.SelectedTab = t1
                    Return
                End If
            Next
            birptweb.loadobject(TabControl2, create_view, "文件夹", "文件夹" + reportPath)
        End If
    End Sub

    ''' <summary>
    ''' Keeps reportPath in step with the selection on plain clicks; this needs a selected node, or
    ''' the Tag read throws.
    ''' </summary>
    Private Sub catalogTreeView_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles catalogTreeView.MouseClick
        reportPath = CStr(catalogTreeView.SelectedNode.Tag)
    End Sub

    Private Sub 移动ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles remove.Click
        Dim a As System.Windows.Forms.TreeNode = catalogTreeView.SelectedNode
        ' The picker is limited to Folder items and returns the chosen folder in reportpath.
        Dim select_folder As New selectactionreport(public_rpt.ReportService2005.ItemTypeEnum.Folder)
        select_folder.ShowDialog()
        If select_folder.DialogResult = Windows.Forms.DialogResult.OK Then
            ' The new path is the chosen folder, a slash and the node text; choosing "/Sales" for
            ' node "Monthly" gives "/Sales/Monthly".
            Dim new_folder_path As String = select_folder.reportpath + "/" + a.Text
            ' The server move uses reportPath, while the tree update uses the node's own Tag. Both
            ' point to the same item because both come from the current selection.
            birptweb.removeobject(reportPath, new_folder_path)
            birptweb.treenode_del(catalogTreeView, CStr(a.Tag))
            ' The node is re-added under the target folder with its original image index, so
            ' tree_init still treats it as the same kind of item.
            birptweb.treenode_add(catalogTreeView, select_folder.reportpath, a.Text, new_folder_path, a.ImageIndex, True)
            select_folder.Close()

        Else
            select_folder.Close()
        End If
    End Sub

    ''' <summary>
    ''' Creates a root folder for the metadata data sources and fills it from the data warehouse
    ''' connection.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click

        '01判断元数据数据源是否存在
        Dim kk As Boolean
        ' validatefoldername is asked about the folder's name under the root.
        kk = birptweb.validatefoldername("/", "元数据数据源")

        '02如果存在提示是否覆盖
        If kk = True Then
            Dim msg As System.Windows.Forms.DialogResult = MsgBox("此元数据数据源已存在，是否覆盖？", MsgBoxStyle.OkCancel, "温馨提示")
            If msg = Windows.Forms.DialogResult.OK Then

                '如果覆盖则删除原有的文件夹，并重新建立
                m_reportService.DeleteItem("/元数据数据源")
                birptweb.treenode_del(catalogTreeView, "/元数据数据源")
            Else
                Return
            End If
        End If

        '03建立文件夹
        Dim properties() As public_rpt.ReportService2005.Property = Nothing
        properties = birptweb.CreateDescriptionProperty("元数据设计中共享数据源")
        ' The folder is created at root with a description property; the tree node added next uses
        ' image 0, the folder image.
        m_reportService.CreateFolder("元数据数据源", "/", properties)
        birptweb.treenode_add(catalogTreeView, "/", "元数据数据源", "/元数据数据源", 0, True)

        '04读取现有共享数据源，创建元数据
        createnewsharesource(public_rpt.PowerbiRptModify.conndw)

    End Sub

    ''' <summary>
    ''' Reads every row of t_connstr through ADODB. For each row with type 1, 2 or 3, it creates a
    ''' shared data source under the metadata folder, adds a tree node with image 3 and records the
    ''' path in public_metadatapath. The shared list is cleared first, so afterwards it holds only
    ''' the rows created in this run.
    ''' </summary>
    Public Sub createnewsharesource(ByVal vconnstr As String)

        Dim connection_new As String
        Dim type_new As Integer
        Dim name_new As String
        Dim desc_new As String

        Dim user As String
        Dim pass As String
        public_rpt.PowerbiRptModify.public_metadatapath.Clear()

        Dim conn As New ADODB.Connection
        Dim rst As New ADODB.Recordset
        ' The connection is opened before the Try, so the Finally only runs once Open has
        ' succeeded.
        conn.Open(vconnstr)
        Try

        Dim sql As String
        sql = "select * from t_connstr "
        rst = conn.Execute(sql)
        ' An empty table exits early; Exit Sub inside the Try still runs the Finally and closes
        ' both objects.
        If rst.EOF Then Exit Sub

        rst.MoveFirst()
        Do Until rst.EOF
            connection_new = rst.Fields("fconnstr").Value.ToString
            ' The text is converted to Integer implicitly. A NULL or non-numeric ftype turns into
            ' text that cannot convert, and the row is then given type 0.
            Try
                type_new = rst.Fields("ftype").Value.ToString
            Catch ex As InvalidCastException
                type_new = 0
            End Try
            name_new = rst.Fields("fname").Value.ToString
            desc_new = rst.Fields("fdesc").Value.ToString

            ' Other type values, including the 0 given to bad rows, are skipped without a tree
            ' node or list entry.
            If type_new = 1 Or type_new = 2 Or type_new = 3 Then

                '将连接信息写入元数据信息数组
                Call public_rpt.PowerbiRptModify.public_metadatapath.Add("/元数据数据源/" + name_new)

                '对连接字符串进行解密
                user = Nothing
                pass = Nothing
                ' getuser_pass is called once per value: element 0 is taken as the user and
                ' element 1 as the password.
                user = CStr(birptweb.getuser_pass(connection_new)(0))
                pass = CStr(birptweb.getuser_pass(connection_new)(1))

                ' The publisher's service is pointed at the shared 2005 proxy before each
                ' creation.
                pf.rs = public_rpt.PowerbiRptModify.public_rs2005
                '创建共享数据源
                Dim vtype As String
                ' Type 1 maps to the "SQL" extension and types 2 and 3 to "OLEDB-MD". The empty
                ' Else branch cannot be reached because of the outer test.
                If type_new = 1 Then
                    vtype = "SQL"
                ElseIf type_new = 2 Or type_new = 3 Then
                    vtype = "OLEDB-MD"
                Else
                End If
                ' The last argument before the connection string passes False to
                ' CreateSampleDataSource, and the row's description goes through unchanged.
                pf.CreateSampleDataSource(user, pass, name_new, "/元数据数据源", vtype, False, connection_new, desc_new)

                '建立树形结构
                birptweb.treenode_add(catalogTreeView, "/元数据数据源", name_new, "/元数据数据源/" + name_new, 3, True)

            End If
            ' Advance before looping; without it EOF is never reached.
            rst.MoveNext()
        Loop
        Finally
            ' The recordset is closed only if still open, since closing an already closed ADODB
            ' object raises an error.
            If rst.State <> ADODB.ObjectStateEnum.adStateClosed Then rst.Close()
            conn.Close()
        End Try

    End Sub
End Class
