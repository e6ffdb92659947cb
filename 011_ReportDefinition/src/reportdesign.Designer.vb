<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class reportdesign
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(reportdesign))
        Me.catalogTreeView = New System.Windows.Forms.TreeView
        Me.treeNodeImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.文件ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.重新连接ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.退出ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.工具ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.saveReportDialog = New System.Windows.Forms.SaveFileDialog
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.down = New System.Windows.Forms.ToolStripMenuItem
        Me.updown = New System.Windows.Forms.ToolStripMenuItem
        Me.modify = New System.Windows.Forms.ToolStripMenuItem
        Me.rename = New System.Windows.Forms.ToolStripMenuItem
        Me.del = New System.Windows.Forms.ToolStripMenuItem
        Me.fresh = New System.Windows.Forms.ToolStripMenuItem
        Me.create = New System.Windows.Forms.ToolStripMenuItem
        Me.lookat = New System.Windows.Forms.ToolStripMenuItem
        Me.browse = New System.Windows.Forms.ToolStripMenuItem
        Me.remove = New System.Windows.Forms.ToolStripMenuItem
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.TabControl2 = New System.Windows.Forms.TabControl
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.关闭ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.除此之外关闭ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.全部关闭ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.reconn = New System.Windows.Forms.ToolStripButton
        Me.quit = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.cms_null = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MenuStrip1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'catalogTreeView
        '
        Me.catalogTreeView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.catalogTreeView.ImageIndex = 0
        Me.catalogTreeView.ImageList = Me.treeNodeImageList
        Me.catalogTreeView.Location = New System.Drawing.Point(0, 0)
        Me.catalogTreeView.Name = "catalogTreeView"
        Me.catalogTreeView.SelectedImageIndex = 0
        Me.catalogTreeView.Size = New System.Drawing.Size(154, 450)
        Me.catalogTreeView.TabIndex = 0
        '
        'treeNodeImageList
        '
        Me.treeNodeImageList.ImageStream = CType(resources.GetObject("treeNodeImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.treeNodeImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.treeNodeImageList.Images.SetKeyName(0, "Folder_tile_32.gif")
        Me.treeNodeImageList.Images.SetKeyName(1, "RB_document_32.gif")
        Me.treeNodeImageList.Images.SetKeyName(2, "Model_32.gif")
        Me.treeNodeImageList.Images.SetKeyName(3, "data_source_32.gif")
        Me.treeNodeImageList.Images.SetKeyName(4, "Resource_unknown_32.gif")
        Me.treeNodeImageList.Images.SetKeyName(5, "1.jpg")
        Me.treeNodeImageList.Images.SetKeyName(6, "32component.gif")
        Me.treeNodeImageList.Images.SetKeyName(7, "5.bmp")
        Me.treeNodeImageList.Images.SetKeyName(8, "2.bmp")
        Me.treeNodeImageList.Images.SetKeyName(9, "32dataset.gif")
        Me.treeNodeImageList.Images.SetKeyName(10, "4.bmp")
        Me.treeNodeImageList.Images.SetKeyName(11, "w.bmp")
        Me.treeNodeImageList.Images.SetKeyName(12, "b.bmp")
        Me.treeNodeImageList.Images.SetKeyName(13, "y.bmp")
        Me.treeNodeImageList.Images.SetKeyName(14, "t.bmp")
        Me.treeNodeImageList.Images.SetKeyName(15, "HTML_32.gif")
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.文件ToolStripMenuItem, Me.工具ToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.MenuStrip1.Size = New System.Drawing.Size(684, 24)
        Me.MenuStrip1.TabIndex = 2
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        '文件ToolStripMenuItem
        '
        Me.文件ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.重新连接ToolStripMenuItem, Me.退出ToolStripMenuItem})
        Me.文件ToolStripMenuItem.Name = "文件ToolStripMenuItem"
        Me.文件ToolStripMenuItem.Size = New System.Drawing.Size(41, 20)
        Me.文件ToolStripMenuItem.Text = "文件"
        '
        '重新连接ToolStripMenuItem
        '
        Me.重新连接ToolStripMenuItem.Name = "重新连接ToolStripMenuItem"
        Me.重新连接ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.重新连接ToolStripMenuItem.Text = "重新连接"
        '
        '退出ToolStripMenuItem
        '
        Me.退出ToolStripMenuItem.Name = "退出ToolStripMenuItem"
        Me.退出ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.退出ToolStripMenuItem.Text = "退出"
        '
        '工具ToolStripMenuItem
        '
        Me.工具ToolStripMenuItem.Name = "工具ToolStripMenuItem"
        Me.工具ToolStripMenuItem.Size = New System.Drawing.Size(41, 20)
        Me.工具ToolStripMenuItem.Text = "工具"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.down, Me.updown, Me.modify, Me.rename, Me.del, Me.fresh, Me.create, Me.lookat, Me.browse, Me.remove})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(119, 224)
        '
        'down
        '
        Me.down.Name = "down"
        Me.down.Size = New System.Drawing.Size(118, 22)
        Me.down.Text = "下载"
        '
        'updown
        '
        Me.updown.Name = "updown"
        Me.updown.Size = New System.Drawing.Size(118, 22)
        Me.updown.Text = "上传"
        '
        'modify
        '
        Me.modify.Name = "modify"
        Me.modify.Size = New System.Drawing.Size(118, 22)
        Me.modify.Text = "修改"
        '
        'rename
        '
        Me.rename.Name = "rename"
        Me.rename.Size = New System.Drawing.Size(118, 22)
        Me.rename.Text = "重名称"
        '
        'del
        '
        Me.del.Name = "del"
        Me.del.Size = New System.Drawing.Size(118, 22)
        Me.del.Text = "删除"
        '
        'fresh
        '
        Me.fresh.Name = "fresh"
        Me.fresh.Size = New System.Drawing.Size(118, 22)
        Me.fresh.Text = "刷新"
        '
        'create
        '
        Me.create.Name = "create"
        Me.create.Size = New System.Drawing.Size(118, 22)
        Me.create.Text = "新建"
        '
        'lookat
        '
        Me.lookat.Name = "lookat"
        Me.lookat.Size = New System.Drawing.Size(118, 22)
        Me.lookat.Text = "查看属性"
        '
        'browse
        '
        Me.browse.Name = "browse"
        Me.browse.Size = New System.Drawing.Size(118, 22)
        Me.browse.Text = "浏览"
        '
        'remove
        '
        Me.remove.Name = "remove"
        Me.remove.Size = New System.Drawing.Size(118, 22)
        Me.remove.Text = "移动"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Panel1Collapsed = True
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.TabControl2)
        Me.SplitContainer1.Size = New System.Drawing.Size(526, 450)
        Me.SplitContainer1.SplitterDistance = 137
        Me.SplitContainer1.TabIndex = 6
        '
        'TabControl2
        '
        Me.TabControl2.ContextMenuStrip = Me.ContextMenuStrip2
        Me.TabControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl2.Location = New System.Drawing.Point(0, 0)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(526, 450)
        Me.TabControl2.TabIndex = 0
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.关闭ToolStripMenuItem, Me.除此之外关闭ToolStripMenuItem, Me.全部关闭ToolStripMenuItem})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(167, 70)
        '
        '关闭ToolStripMenuItem
        '
        Me.关闭ToolStripMenuItem.Name = "关闭ToolStripMenuItem"
        Me.关闭ToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.关闭ToolStripMenuItem.Text = "关闭"
        '
        '除此之外关闭ToolStripMenuItem
        '
        Me.除此之外关闭ToolStripMenuItem.Name = "除此之外关闭ToolStripMenuItem"
        Me.除此之外关闭ToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.除此之外关闭ToolStripMenuItem.Text = "除此之外关闭全部"
        '
        '全部关闭ToolStripMenuItem
        '
        Me.全部关闭ToolStripMenuItem.Name = "全部关闭ToolStripMenuItem"
        Me.全部关闭ToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.全部关闭ToolStripMenuItem.Text = "全部关闭"
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 49)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.catalogTreeView)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.SplitContainer1)
        Me.SplitContainer2.Size = New System.Drawing.Size(684, 450)
        Me.SplitContainer2.SplitterDistance = 154
        Me.SplitContainer2.TabIndex = 10
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.reconn, Me.ToolStripButton1, Me.quit})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Padding = New System.Windows.Forms.Padding(0, 0, 1, 2)
        Me.ToolStrip1.Size = New System.Drawing.Size(684, 25)
        Me.ToolStrip1.TabIndex = 8
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'reconn
        '
        Me.reconn.Image = CType(resources.GetObject("reconn.Image"), System.Drawing.Image)
        Me.reconn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.reconn.Name = "reconn"
        Me.reconn.Size = New System.Drawing.Size(73, 20)
        Me.reconn.Text = "重新连接"
        '
        'quit
        '
        Me.quit.Image = CType(resources.GetObject("quit.Image"), System.Drawing.Image)
        Me.quit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.quit.Name = "quit"
        Me.quit.Size = New System.Drawing.Size(49, 20)
        Me.quit.Text = "退出"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(121, 20)
        Me.ToolStripButton1.Text = "读取元数据数据源"
        '
        'cms_null
        '
        Me.cms_null.Name = "cms_null"
        Me.cms_null.Size = New System.Drawing.Size(61, 4)
        '
        'reportdesign
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(684, 499)
        Me.Controls.Add(Me.SplitContainer2)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "reportdesign"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "报表管理控制台"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents 文件ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 重新连接ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 退出ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents saveReportDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents down As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents fresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents modify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents updown As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents rename As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents del As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents create As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 关闭ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 除此之外关闭ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 全部关闭ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents reconn As System.Windows.Forms.ToolStripButton
    Friend WithEvents quit As System.Windows.Forms.ToolStripButton
    Private WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Private WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents lookat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 工具ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents TabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents cms_null As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents browse As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents catalogTreeView As System.Windows.Forms.TreeView
    Friend WithEvents treeNodeImageList As System.Windows.Forms.ImageList
    Friend WithEvents remove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton


End Class
