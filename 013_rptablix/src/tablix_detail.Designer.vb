<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class tablix_detail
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(tablix_detail))
        Me.GlacialList1 = New GlacialComponents.Controls.GlacialList()
        Me.ToolStrip3 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.addrows = New System.Windows.Forms.ToolStripButton()
        Me.addcolumns = New System.Windows.Forms.ToolStripButton()
        Me.del = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GlacialList1
        '
        Me.GlacialList1.AllowColumnResize = True
        Me.GlacialList1.AllowMultiselect = True
        Me.GlacialList1.AlternateBackground = System.Drawing.Color.Transparent
        Me.GlacialList1.AlternatingColors = False
        Me.GlacialList1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GlacialList1.AutoHeight = False
        Me.GlacialList1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.GlacialList1.BackgroundStretchToFit = True
        Me.GlacialList1.ControlStyle = GlacialComponents.Controls.GLControlStyles.Normal
        Me.GlacialList1.ForeColor = System.Drawing.SystemColors.ActiveBorder
        Me.GlacialList1.FullRowSelect = True
        Me.GlacialList1.GridColor = System.Drawing.Color.LightGray
        Me.GlacialList1.GridLines = GlacialComponents.Controls.GLGridLines.gridBoth
        Me.GlacialList1.GridLineStyle = GlacialComponents.Controls.GLGridLineStyles.gridSolid
        Me.GlacialList1.GridTypes = GlacialComponents.Controls.GLGridTypes.gridOnExists
        Me.GlacialList1.HeaderHeight = 22
        Me.GlacialList1.HeaderVisible = True
        Me.GlacialList1.HeaderWordWrap = True
        Me.GlacialList1.HotColumnTracking = True
        Me.GlacialList1.HotItemTracking = True
        Me.GlacialList1.HotTrackingColor = System.Drawing.Color.White
        Me.GlacialList1.HoverEvents = True
        Me.GlacialList1.HoverTime = 1
        Me.GlacialList1.ImageList = Nothing
        Me.GlacialList1.ItemHeight = 19
        Me.GlacialList1.ItemWordWrap = False
        Me.GlacialList1.Location = New System.Drawing.Point(3, 28)
        Me.GlacialList1.Name = "GlacialList1"
        Me.GlacialList1.Selectable = True
        Me.GlacialList1.SelectedTextColor = System.Drawing.Color.White
        Me.GlacialList1.SelectionColor = System.Drawing.Color.DarkBlue
        Me.GlacialList1.ShowBorder = True
        Me.GlacialList1.ShowFocusRect = False
        Me.GlacialList1.Size = New System.Drawing.Size(703, 499)
        Me.GlacialList1.SortType = GlacialComponents.Controls.SortTypes.InsertionSort
        Me.GlacialList1.SuperFlatHeaderColor = System.Drawing.Color.White
        Me.GlacialList1.TabIndex = 20
        Me.GlacialList1.Text = "GlacialList1"
        '
        'ToolStrip3
        '
        Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton3, Me.ToolStripButton4, Me.addrows, Me.addcolumns, Me.del})
        Me.ToolStrip3.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip3.Name = "ToolStrip3"
        Me.ToolStrip3.Size = New System.Drawing.Size(706, 25)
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
        'addrows
        '
        Me.addrows.Enabled = False
        Me.addrows.Image = CType(resources.GetObject("addrows.Image"), System.Drawing.Image)
        Me.addrows.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.addrows.Name = "addrows"
        Me.addrows.Size = New System.Drawing.Size(61, 22)
        Me.addrows.Text = "添加行"
        Me.addrows.Visible = False
        '
        'addcolumns
        '
        Me.addcolumns.Image = CType(resources.GetObject("addcolumns.Image"), System.Drawing.Image)
        Me.addcolumns.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.addcolumns.Name = "addcolumns"
        Me.addcolumns.Size = New System.Drawing.Size(61, 22)
        Me.addcolumns.Text = "添加列"
        '
        'del
        '
        Me.del.Image = CType(resources.GetObject("del.Image"), System.Drawing.Image)
        Me.del.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.del.Name = "del"
        Me.del.Size = New System.Drawing.Size(49, 22)
        Me.del.Text = "删除"
        '
        'tablix_detail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(706, 489)
        Me.Controls.Add(Me.GlacialList1)
        Me.Controls.Add(Me.ToolStrip3)
        Me.Name = "tablix_detail"
        Me.ToolStrip3.ResumeLayout(False)
        Me.ToolStrip3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GlacialList1 As GlacialComponents.Controls.GlacialList
    Friend WithEvents ToolStrip3 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents addrows As System.Windows.Forms.ToolStripButton
    Friend WithEvents addcolumns As System.Windows.Forms.ToolStripButton
    Friend WithEvents del As System.Windows.Forms.ToolStripButton
End Class
