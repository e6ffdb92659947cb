<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmRowColumnRegion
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

    '注意:  以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fmRowColumnRegion))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btaddgroup = New System.Windows.Forms.ToolStripMenuItem()
        Me.btaddtoall = New System.Windows.Forms.ToolStripMenuItem()
        Me.btinsertmember = New System.Windows.Forms.ToolStripMenuItem()
        Me.btdel = New System.Windows.Forms.ToolStripMenuItem()
        Me.btdeltoall = New System.Windows.Forms.ToolStripMenuItem()
        Me.treeNodeImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.cms_null = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tabcontrolclose = New System.Windows.Forms.ToolStripMenuItem()
        Me.tabcontrolcloseone = New System.Windows.Forms.ToolStripMenuItem()
        Me.tabcontrolcloseall = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton2})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(792, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(52, 22)
        Me.ToolStripButton1.Text = "确定"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(52, 22)
        Me.ToolStripButton2.Text = "退出"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 25)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TreeView1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.TabControl1)
        Me.SplitContainer1.Size = New System.Drawing.Size(792, 548)
        Me.SplitContainer1.SplitterDistance = 144
        Me.SplitContainer1.TabIndex = 1
        '
        'TreeView1
        '
        Me.TreeView1.ContextMenuStrip = Me.ContextMenuStrip2
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.ImageIndex = 0
        Me.TreeView1.ImageList = Me.treeNodeImageList
        Me.TreeView1.Location = New System.Drawing.Point(0, 0)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.SelectedImageIndex = 0
        Me.TreeView1.Size = New System.Drawing.Size(144, 548)
        Me.TreeView1.TabIndex = 1
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btaddgroup, Me.btaddtoall, Me.btinsertmember, Me.btdel, Me.btdeltoall})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(157, 114)
        '
        'btaddgroup
        '
        Me.btaddgroup.Name = "btaddgroup"
        Me.btaddgroup.Size = New System.Drawing.Size(156, 22)
        Me.btaddgroup.Text = "增加分组"
        '
        'btaddtoall
        '
        Me.btaddtoall.Name = "btaddtoall"
        Me.btaddtoall.Size = New System.Drawing.Size(156, 22)
        Me.btaddtoall.Text = "增加总计"
        '
        'btinsertmember
        '
        Me.btinsertmember.Name = "btinsertmember"
        Me.btinsertmember.Size = New System.Drawing.Size(156, 22)
        Me.btinsertmember.Text = "增加成员"
        '
        'btdel
        '
        Me.btdel.Name = "btdel"
        Me.btdel.Size = New System.Drawing.Size(156, 22)
        Me.btdel.Text = "删除成员(分组)"
        '
        'btdeltoall
        '
        Me.btdeltoall.Name = "btdeltoall"
        Me.btdeltoall.Size = New System.Drawing.Size(156, 22)
        Me.btdeltoall.Text = "删除总计"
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
        'TabControl1
        '
        Me.TabControl1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(644, 548)
        Me.TabControl1.TabIndex = 1
        '
        'cms_null
        '
        Me.cms_null.Name = "cms_null"
        Me.cms_null.Size = New System.Drawing.Size(61, 4)
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tabcontrolclose, Me.tabcontrolcloseone, Me.tabcontrolcloseall})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(173, 70)
        '
        'tabcontrolclose
        '
        Me.tabcontrolclose.Name = "tabcontrolclose"
        Me.tabcontrolclose.Size = New System.Drawing.Size(172, 22)
        Me.tabcontrolclose.Text = "关闭"
        '
        'tabcontrolcloseone
        '
        Me.tabcontrolcloseone.Name = "tabcontrolcloseone"
        Me.tabcontrolcloseone.Size = New System.Drawing.Size(172, 22)
        Me.tabcontrolcloseone.Text = "除此之外关闭全部"
        '
        'tabcontrolcloseall
        '
        Me.tabcontrolcloseall.Name = "tabcontrolcloseall"
        Me.tabcontrolcloseall.Size = New System.Drawing.Size(172, 22)
        Me.tabcontrolcloseall.Text = "全部关闭"
        '
        'fmRowColumnRegion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 573)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "fmRowColumnRegion"
        Me.Text = "fmRowGroupRegion"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents btaddgroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btaddtoall As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btinsertmember As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btdel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btdeltoall As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents treeNodeImageList As System.Windows.Forms.ImageList
    Friend WithEvents cms_null As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tabcontrolclose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tabcontrolcloseone As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tabcontrolcloseall As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents TreeView1 As System.Windows.Forms.TreeView
End Class
