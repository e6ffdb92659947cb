<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class rp_modify
    Inherits System.Windows.Forms.UserControl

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
        Me.components = New System.ComponentModel.Container()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tmproperty = New System.Windows.Forms.ToolStripMenuItem()
        Me.tmadd = New System.Windows.Forms.ToolStripMenuItem()
        Me.tmdel = New System.Windows.Forms.ToolStripMenuItem()
        Me.browse = New System.Windows.Forms.ToolStripMenuItem()
        Me.tmdesign = New System.Windows.Forms.ToolStripMenuItem()
        Me.tabcontrol = New System.Windows.Forms.TabControl()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tabcontrolclose = New System.Windows.Forms.ToolStripMenuItem()
        Me.tabcontrolcloseone = New System.Windows.Forms.ToolStripMenuItem()
        Me.tabcontrolcloseall = New System.Windows.Forms.ToolStripMenuItem()
        Me.cms_null = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TreeView1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.tabcontrol)
        Me.SplitContainer1.Size = New System.Drawing.Size(1080, 742)
        Me.SplitContainer1.SplitterDistance = 203
        Me.SplitContainer1.TabIndex = 0
        '
        'TreeView1
        '
        Me.TreeView1.ContextMenuStrip = Me.ContextMenuStrip2
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.Location = New System.Drawing.Point(0, 0)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(203, 742)
        Me.TreeView1.TabIndex = 0
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tmproperty, Me.tmadd, Me.tmdel, Me.browse, Me.tmdesign})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(153, 136)
        '
        'tmproperty
        '
        Me.tmproperty.Name = "tmproperty"
        Me.tmproperty.Size = New System.Drawing.Size(152, 22)
        Me.tmproperty.Text = "属性"
        '
        'tmadd
        '
        Me.tmadd.Name = "tmadd"
        Me.tmadd.Size = New System.Drawing.Size(152, 22)
        Me.tmadd.Text = "增加"
        '
        'tmdel
        '
        Me.tmdel.Name = "tmdel"
        Me.tmdel.Size = New System.Drawing.Size(152, 22)
        Me.tmdel.Text = "删除"
        '
        'browse
        '
        Me.browse.Name = "browse"
        Me.browse.Size = New System.Drawing.Size(152, 22)
        Me.browse.Text = "浏览"
        '
        'tmdesign
        '
        Me.tmdesign.Name = "tmdesign"
        Me.tmdesign.Size = New System.Drawing.Size(152, 22)
        Me.tmdesign.Text = "设计"
        '
        'tabcontrol
        '
        Me.tabcontrol.ContextMenuStrip = Me.ContextMenuStrip1
        Me.tabcontrol.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabcontrol.Location = New System.Drawing.Point(0, 0)
        Me.tabcontrol.Name = "tabcontrol"
        Me.tabcontrol.SelectedIndex = 0
        Me.tabcontrol.Size = New System.Drawing.Size(873, 742)
        Me.tabcontrol.TabIndex = 0
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tabcontrolclose, Me.tabcontrolcloseone, Me.tabcontrolcloseall})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(167, 70)
        '
        'tabcontrolclose
        '
        Me.tabcontrolclose.Name = "tabcontrolclose"
        Me.tabcontrolclose.Size = New System.Drawing.Size(166, 22)
        Me.tabcontrolclose.Text = "关闭"
        '
        'tabcontrolcloseone
        '
        Me.tabcontrolcloseone.Name = "tabcontrolcloseone"
        Me.tabcontrolcloseone.Size = New System.Drawing.Size(166, 22)
        Me.tabcontrolcloseone.Text = "除此之外关闭全部"
        '
        'tabcontrolcloseall
        '
        Me.tabcontrolcloseall.Name = "tabcontrolcloseall"
        Me.tabcontrolcloseall.Size = New System.Drawing.Size(166, 22)
        Me.tabcontrolcloseall.Text = "全部关闭"
        '
        'cms_null
        '
        Me.cms_null.Name = "cms_null"
        Me.cms_null.Size = New System.Drawing.Size(61, 4)
        '
        'rp_modify
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 12!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "rp_modify"
        Me.Size = New System.Drawing.Size(1080, 742)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents tabcontrol As System.Windows.Forms.TabControl
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tmproperty As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tabcontrolclose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tabcontrolcloseone As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tabcontrolcloseall As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_null As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tmadd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmdel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents browse As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents tmdesign As System.Windows.Forms.ToolStripMenuItem
End Class
