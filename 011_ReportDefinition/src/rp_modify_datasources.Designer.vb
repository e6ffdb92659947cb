<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class rp_modify_datasources
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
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
    '可以使用 Windows 窗体设计器修改它。  不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(rp_modify_datasources))
        Me.ToolStrip3 = New System.Windows.Forms.ToolStrip
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.conntype = New System.Windows.Forms.ComboBox
        Me.TreeView2 = New ExtensiveCombo.TreeView4Combo
        Me.treeNodeImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.Extreportitem = New ExtensiveCombo.EXTCombo
        Me.sharetype = New System.Windows.Forms.RadioButton
        Me.inserttype = New System.Windows.Forms.RadioButton
        Me.PropertyGrid1 = New System.Windows.Forms.PropertyGrid
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.ToolStrip3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip3
        '
        Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton3, Me.ToolStripButton4})
        Me.ToolStrip3.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip3.Name = "ToolStrip3"
        Me.ToolStrip3.Size = New System.Drawing.Size(595, 25)
        Me.ToolStrip3.TabIndex = 41
        Me.ToolStrip3.Text = "ToolStrip3"
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(49, 22)
        Me.ToolStripButton3.Text = "确定"
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(49, 22)
        Me.ToolStripButton4.Text = "退出"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(56, 78)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 12)
        Me.Label3.TabIndex = 46
        Me.Label3.Text = "连接类型："
        '
        'conntype
        '
        Me.conntype.FormattingEnabled = True
        Me.conntype.Location = New System.Drawing.Point(127, 70)
        Me.conntype.Name = "conntype"
        Me.conntype.Size = New System.Drawing.Size(65, 20)
        Me.conntype.TabIndex = 47
        '
        'TreeView2
        '
        Me.TreeView2.CloseComboDelegate = Nothing
        Me.TreeView2.ImageIndex = 0
        Me.TreeView2.ImageList = Me.treeNodeImageList
        Me.TreeView2.Location = New System.Drawing.Point(227, 3)
        Me.TreeView2.Name = "TreeView2"
        Me.TreeView2.SelectedImageIndex = 0
        Me.TreeView2.Size = New System.Drawing.Size(34, 100)
        Me.TreeView2.TabIndex = 50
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
        '
        'Extreportitem
        '
        Me.Extreportitem.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Extreportitem.FormattingEnabled = True
        Me.Extreportitem.Location = New System.Drawing.Point(12, 3)
        Me.Extreportitem.Name = "Extreportitem"
        Me.Extreportitem.Size = New System.Drawing.Size(267, 20)
        Me.Extreportitem.TabIndex = 49
        '
        'sharetype
        '
        Me.sharetype.AutoSize = True
        Me.sharetype.Location = New System.Drawing.Point(22, 15)
        Me.sharetype.Name = "sharetype"
        Me.sharetype.Size = New System.Drawing.Size(83, 16)
        Me.sharetype.TabIndex = 51
        Me.sharetype.Text = "共享数据源"
        Me.sharetype.UseVisualStyleBackColor = True
        '
        'inserttype
        '
        Me.inserttype.AutoSize = True
        Me.inserttype.Checked = True
        Me.inserttype.Location = New System.Drawing.Point(22, 48)
        Me.inserttype.Name = "inserttype"
        Me.inserttype.Size = New System.Drawing.Size(83, 16)
        Me.inserttype.TabIndex = 52
        Me.inserttype.TabStop = True
        Me.inserttype.Text = "嵌入数据源"
        Me.inserttype.UseVisualStyleBackColor = True
        '
        'PropertyGrid1
        '
        Me.PropertyGrid1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PropertyGrid1.Location = New System.Drawing.Point(0, 26)
        Me.PropertyGrid1.Name = "PropertyGrid1"
        Me.PropertyGrid1.PropertySort = System.Windows.Forms.PropertySort.Categorized
        Me.PropertyGrid1.Size = New System.Drawing.Size(280, 482)
        Me.PropertyGrid1.TabIndex = 69
        Me.PropertyGrid1.TabStop = False
        Me.PropertyGrid1.ToolbarVisible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TreeView2)
        Me.Panel1.Controls.Add(Me.inserttype)
        Me.Panel1.Controls.Add(Me.conntype)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.sharetype)
        Me.Panel1.Location = New System.Drawing.Point(286, 122)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(264, 106)
        Me.Panel1.TabIndex = 70
        Me.Panel1.Visible = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Extreportitem)
        Me.Panel2.Location = New System.Drawing.Point(1, 95)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(279, 25)
        Me.Panel2.TabIndex = 71
        '
        'rp_modify_datasources
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PropertyGrid1)
        Me.Controls.Add(Me.ToolStrip3)
        Me.Name = "rp_modify_datasources"
        Me.Size = New System.Drawing.Size(595, 508)
        Me.ToolStrip3.ResumeLayout(False)
        Me.ToolStrip3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents ToolStrip3 As System.Windows.Forms.ToolStrip
    Public WithEvents conntype As System.Windows.Forms.ComboBox
    Friend WithEvents TreeView2 As ExtensiveCombo.TreeView4Combo
    Friend WithEvents Extreportitem As ExtensiveCombo.EXTCombo
    Public WithEvents sharetype As System.Windows.Forms.RadioButton
    Public WithEvents inserttype As System.Windows.Forms.RadioButton
    Friend WithEvents treeNodeImageList As System.Windows.Forms.ImageList
    Friend WithEvents PropertyGrid1 As System.Windows.Forms.PropertyGrid
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel

End Class
