<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class rp_modify_chart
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
    '可以使用 Windows 窗体设计器修改它  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(rp_modify_chart))
        Dim GLColumn1 As GlacialComponents.Controls.GLColumn = New GlacialComponents.Controls.GLColumn
        Dim GLColumn2 As GlacialComponents.Controls.GLColumn = New GlacialComponents.Controls.GLColumn
        Me.ToolStrip3 = New System.Windows.Forms.ToolStrip
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.ImagelistCombo1 = New ExtensiveCombo.imagelistCombo
        Me.type = New ExtensiveCombo.EXTCombo
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.GlacialList1 = New GlacialComponents.Controls.GlacialList
        Me.Label29 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.datasetname = New System.Windows.Forms.ComboBox
        Me.gaugename = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.tabvalue = New System.Windows.Forms.TabControl
        Me.delvalue = New System.Windows.Forms.Button
        Me.addvalue = New System.Windows.Forms.Button
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.tabgroup = New System.Windows.Forms.TabControl
        Me.delgroup = New System.Windows.Forms.Button
        Me.addgroup = New System.Windows.Forms.Button
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.tabgroup1 = New System.Windows.Forms.TabControl
        Me.delgroup1 = New System.Windows.Forms.Button
        Me.addgroup1 = New System.Windows.Forms.Button
        Me.ToolStrip3.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip3
        '
        Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton3, Me.ToolStripButton4})
        Me.ToolStrip3.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip3.Name = "ToolStrip3"
        Me.ToolStrip3.Size = New System.Drawing.Size(628, 25)
        Me.ToolStrip3.TabIndex = 43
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
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 25)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(628, 524)
        Me.TabControl1.TabIndex = 44
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.ImagelistCombo1)
        Me.TabPage1.Controls.Add(Me.type)
        Me.TabPage1.Controls.Add(Me.GroupBox5)
        Me.TabPage1.Controls.Add(Me.Label29)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.datasetname)
        Me.TabPage1.Controls.Add(Me.gaugename)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 21)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(620, 499)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "常规"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'ImagelistCombo1
        '
        Me.ImagelistCombo1.CloseComboDelegate = Nothing
        Me.ImagelistCombo1.Location = New System.Drawing.Point(228, 130)
        Me.ImagelistCombo1.Name = "ImagelistCombo1"
        Me.ImagelistCombo1.Size = New System.Drawing.Size(183, 33)
        Me.ImagelistCombo1.TabIndex = 61
        '
        'type
        '
        Me.type.Font = New System.Drawing.Font("宋体", 50.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.type.FormattingEnabled = True
        Me.type.Location = New System.Drawing.Point(73, 69)
        Me.type.Name = "type"
        Me.type.Size = New System.Drawing.Size(118, 75)
        Me.type.TabIndex = 60
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.GlacialList1)
        Me.GroupBox5.Location = New System.Drawing.Point(261, 6)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(300, 112)
        Me.GroupBox5.TabIndex = 59
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "标签"
        '
        'GlacialList1
        '
        Me.GlacialList1.AllowColumnResize = True
        Me.GlacialList1.AllowMultiselect = True
        Me.GlacialList1.AlternateBackground = System.Drawing.Color.FloralWhite
        Me.GlacialList1.AlternatingColors = True
        Me.GlacialList1.AutoHeight = True
        Me.GlacialList1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.GlacialList1.BackgroundStretchToFit = True
        GLColumn1.ActivatedEmbeddedType = GlacialComponents.Controls.GLActivatedEmbeddedTypes.None
        GLColumn1.CheckBoxes = False
        GLColumn1.ImageIndex = -1
        GLColumn1.Name = "Column1"
        GLColumn1.NumericSort = False
        GLColumn1.Text = "名称"
        GLColumn1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GLColumn1.Width = 80
        GLColumn2.ActivatedEmbeddedType = GlacialComponents.Controls.GLActivatedEmbeddedTypes.None
        GLColumn2.CheckBoxes = False
        GLColumn2.ImageIndex = -1
        GLColumn2.Name = "Column1x"
        GLColumn2.NumericSort = False
        GLColumn2.Text = "值"
        GLColumn2.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GLColumn2.Width = 175
        Me.GlacialList1.Columns.AddRange(New GlacialComponents.Controls.GLColumn() {GLColumn1, GLColumn2})
        Me.GlacialList1.ControlStyle = GlacialComponents.Controls.GLControlStyles.XP
        Me.GlacialList1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GlacialList1.FullRowSelect = True
        Me.GlacialList1.GridColor = System.Drawing.Color.LightGray
        Me.GlacialList1.GridLines = GlacialComponents.Controls.GLGridLines.gridBoth
        Me.GlacialList1.GridLineStyle = GlacialComponents.Controls.GLGridLineStyles.gridSolid
        Me.GlacialList1.GridTypes = GlacialComponents.Controls.GLGridTypes.gridOnExists
        Me.GlacialList1.HeaderHeight = 22
        Me.GlacialList1.HeaderVisible = True
        Me.GlacialList1.HeaderWordWrap = False
        Me.GlacialList1.HotColumnTracking = True
        Me.GlacialList1.HotItemTracking = True
        Me.GlacialList1.HotTrackingColor = System.Drawing.Color.LightGray
        Me.GlacialList1.HoverEvents = False
        Me.GlacialList1.HoverTime = 1
        Me.GlacialList1.ImageList = Nothing
        Me.GlacialList1.ItemHeight = 19
        Me.GlacialList1.ItemWordWrap = False
        Me.GlacialList1.Location = New System.Drawing.Point(3, 17)
        Me.GlacialList1.Name = "GlacialList1"
        Me.GlacialList1.Selectable = True
        Me.GlacialList1.SelectedTextColor = System.Drawing.Color.White
        Me.GlacialList1.SelectionColor = System.Drawing.Color.DarkBlue
        Me.GlacialList1.ShowBorder = True
        Me.GlacialList1.ShowFocusRect = False
        Me.GlacialList1.Size = New System.Drawing.Size(294, 92)
        Me.GlacialList1.SortType = GlacialComponents.Controls.SortTypes.None
        Me.GlacialList1.SuperFlatHeaderColor = System.Drawing.Color.White
        Me.GlacialList1.TabIndex = 29
        Me.GlacialList1.Text = "GlacialList1"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(26, 87)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(41, 12)
        Me.Label29.TabIndex = 58
        Me.Label29.Text = "类型："
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(3, 163)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(614, 320)
        Me.GroupBox1.TabIndex = 56
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "筛选器"
        Me.GroupBox1.UseCompatibleTextRendering = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.TabIndex = 53
        Me.Label2.Text = "数据集："
        '
        'datasetname
        '
        Me.datasetname.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.datasetname.FormattingEnabled = True
        Me.datasetname.Location = New System.Drawing.Point(73, 39)
        Me.datasetname.Name = "datasetname"
        Me.datasetname.Size = New System.Drawing.Size(103, 20)
        Me.datasetname.TabIndex = 52
        '
        'gaugename
        '
        Me.gaugename.Location = New System.Drawing.Point(73, 10)
        Me.gaugename.Name = "gaugename"
        Me.gaugename.Size = New System.Drawing.Size(103, 21)
        Me.gaugename.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(26, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "名称"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.tabvalue)
        Me.TabPage3.Controls.Add(Me.delvalue)
        Me.TabPage3.Controls.Add(Me.addvalue)
        Me.TabPage3.Location = New System.Drawing.Point(4, 21)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(620, 499)
        Me.TabPage3.TabIndex = 4
        Me.TabPage3.Text = "值区域"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'tabvalue
        '
        Me.tabvalue.Location = New System.Drawing.Point(0, 35)
        Me.tabvalue.Name = "tabvalue"
        Me.tabvalue.SelectedIndex = 0
        Me.tabvalue.Size = New System.Drawing.Size(620, 563)
        Me.tabvalue.TabIndex = 2
        '
        'delvalue
        '
        Me.delvalue.Location = New System.Drawing.Point(68, 4)
        Me.delvalue.Name = "delvalue"
        Me.delvalue.Size = New System.Drawing.Size(60, 25)
        Me.delvalue.TabIndex = 1
        Me.delvalue.Text = "删除"
        Me.delvalue.UseVisualStyleBackColor = True
        '
        'addvalue
        '
        Me.addvalue.Location = New System.Drawing.Point(3, 3)
        Me.addvalue.Name = "addvalue"
        Me.addvalue.Size = New System.Drawing.Size(59, 27)
        Me.addvalue.TabIndex = 0
        Me.addvalue.Text = "添加"
        Me.addvalue.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.tabgroup)
        Me.TabPage4.Controls.Add(Me.delgroup)
        Me.TabPage4.Controls.Add(Me.addgroup)
        Me.TabPage4.Location = New System.Drawing.Point(4, 21)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(620, 499)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "类别组"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'tabgroup
        '
        Me.tabgroup.Location = New System.Drawing.Point(0, 35)
        Me.tabgroup.Name = "tabgroup"
        Me.tabgroup.SelectedIndex = 0
        Me.tabgroup.Size = New System.Drawing.Size(620, 461)
        Me.tabgroup.TabIndex = 5
        '
        'delgroup
        '
        Me.delgroup.Location = New System.Drawing.Point(68, 4)
        Me.delgroup.Name = "delgroup"
        Me.delgroup.Size = New System.Drawing.Size(60, 25)
        Me.delgroup.TabIndex = 4
        Me.delgroup.Text = "删除"
        Me.delgroup.UseVisualStyleBackColor = True
        '
        'addgroup
        '
        Me.addgroup.Location = New System.Drawing.Point(3, 3)
        Me.addgroup.Name = "addgroup"
        Me.addgroup.Size = New System.Drawing.Size(59, 27)
        Me.addgroup.TabIndex = 3
        Me.addgroup.Text = "添加"
        Me.addgroup.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.tabgroup1)
        Me.TabPage2.Controls.Add(Me.delgroup1)
        Me.TabPage2.Controls.Add(Me.addgroup1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 21)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(620, 499)
        Me.TabPage2.TabIndex = 5
        Me.TabPage2.Text = "序列组"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'tabgroup1
        '
        Me.tabgroup1.Location = New System.Drawing.Point(0, 35)
        Me.tabgroup1.Name = "tabgroup1"
        Me.tabgroup1.SelectedIndex = 0
        Me.tabgroup1.Size = New System.Drawing.Size(620, 461)
        Me.tabgroup1.TabIndex = 8
        '
        'delgroup1
        '
        Me.delgroup1.Location = New System.Drawing.Point(68, 2)
        Me.delgroup1.Name = "delgroup1"
        Me.delgroup1.Size = New System.Drawing.Size(60, 25)
        Me.delgroup1.TabIndex = 7
        Me.delgroup1.Text = "删除"
        Me.delgroup1.UseVisualStyleBackColor = True
        '
        'addgroup1
        '
        Me.addgroup1.Location = New System.Drawing.Point(3, 1)
        Me.addgroup1.Name = "addgroup1"
        Me.addgroup1.Size = New System.Drawing.Size(59, 27)
        Me.addgroup1.TabIndex = 6
        Me.addgroup1.Text = "添加"
        Me.addgroup1.UseVisualStyleBackColor = True
        '
        'rp_modify_chart
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.ToolStrip3)
        Me.Name = "rp_modify_chart"
        Me.Size = New System.Drawing.Size(628, 549)
        Me.ToolStrip3.ResumeLayout(False)
        Me.ToolStrip3.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip3 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents gaugename As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents delvalue As System.Windows.Forms.Button
    Friend WithEvents addvalue As System.Windows.Forms.Button
    Friend WithEvents tabvalue As System.Windows.Forms.TabControl
    Friend WithEvents tabgroup As System.Windows.Forms.TabControl
    Friend WithEvents delgroup As System.Windows.Forms.Button
    Friend WithEvents addgroup As System.Windows.Forms.Button
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GlacialList1 As GlacialComponents.Controls.GlacialList
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents tabgroup1 As System.Windows.Forms.TabControl
    Friend WithEvents delgroup1 As System.Windows.Forms.Button
    Friend WithEvents addgroup1 As System.Windows.Forms.Button
    Public WithEvents datasetname As System.Windows.Forms.ComboBox
    Friend WithEvents type As ExtensiveCombo.EXTCombo
    Friend WithEvents ImagelistCombo1 As ExtensiveCombo.imagelistCombo
End Class
