<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class addaction1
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
        Dim GLColumn1 As GlacialComponents.Controls.GLColumn = New GlacialComponents.Controls.GLColumn
        Dim GLColumn2 As GlacialComponents.Controls.GLColumn = New GlacialComponents.Controls.GLColumn
        Dim GLColumn3 As GlacialComponents.Controls.GLColumn = New GlacialComponents.Controls.GLColumn
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(addaction1))
        Me.Button3 = New System.Windows.Forms.Button
        Me.GlacialList1 = New GlacialComponents.Controls.GlacialList
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.RadioButton4 = New System.Windows.Forms.RadioButton
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(67, 126)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(47, 22)
        Me.Button3.TabIndex = 30
        Me.Button3.Text = "删除"
        Me.Button3.UseVisualStyleBackColor = True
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
        GLColumn1.Text = "标签"
        GLColumn1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GLColumn1.Width = 200
        GLColumn2.ActivatedEmbeddedType = GlacialComponents.Controls.GLActivatedEmbeddedTypes.None
        GLColumn2.CheckBoxes = False
        GLColumn2.ImageIndex = -1
        GLColumn2.Name = "Column2"
        GLColumn2.NumericSort = False
        GLColumn2.Text = "值"
        GLColumn2.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GLColumn2.Width = 200
        GLColumn3.ActivatedEmbeddedType = GlacialComponents.Controls.GLActivatedEmbeddedTypes.None
        GLColumn3.CheckBoxes = False
        GLColumn3.ImageIndex = -1
        GLColumn3.Name = "Column1x"
        GLColumn3.NumericSort = False
        GLColumn3.Text = "选择"
        GLColumn3.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        GLColumn3.Width = 60
        Me.GlacialList1.Columns.AddRange(New GlacialComponents.Controls.GLColumn() {GLColumn1, GLColumn2, GLColumn3})
        Me.GlacialList1.ControlStyle = GlacialComponents.Controls.GLControlStyles.SuperFlat
        Me.GlacialList1.FullRowSelect = True
        Me.GlacialList1.GridColor = System.Drawing.Color.LightGray
        Me.GlacialList1.GridLines = GlacialComponents.Controls.GLGridLines.None
        Me.GlacialList1.GridLineStyle = GlacialComponents.Controls.GLGridLineStyles.Solid
        Me.GlacialList1.GridTypes = GlacialComponents.Controls.GLGridTypes.Vertical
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
        Me.GlacialList1.Location = New System.Drawing.Point(12, 154)
        Me.GlacialList1.Name = "GlacialList1"
        Me.GlacialList1.Selectable = True
        Me.GlacialList1.SelectedTextColor = System.Drawing.Color.White
        Me.GlacialList1.SelectionColor = System.Drawing.Color.DarkBlue
        Me.GlacialList1.ShowBorder = True
        Me.GlacialList1.ShowFocusRect = False
        Me.GlacialList1.Size = New System.Drawing.Size(474, 157)
        Me.GlacialList1.SortType = GlacialComponents.Controls.SortTypes.AlphaNumeric
        Me.GlacialList1.SuperFlatHeaderColor = System.Drawing.Color.White
        Me.GlacialList1.TabIndex = 28
        Me.GlacialList1.Text = "GlacialList1"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(12, 126)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(48, 22)
        Me.Button4.TabIndex = 29
        Me.Button4.Text = "添加"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(172, 99)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(44, 21)
        Me.Button2.TabIndex = 27
        Me.Button2.Text = "编辑"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(14, 99)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(149, 21)
        Me.TextBox3.TabIndex = 26
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 72)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 12)
        Me.Label5.TabIndex = 25
        Me.Label5.Text = "指定报表："
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(12, 41)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(71, 16)
        Me.RadioButton3.TabIndex = 24
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "转到报表"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(12, 12)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(35, 16)
        Me.RadioButton4.TabIndex = 23
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Text = "无"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(86, 318)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(62, 25)
        Me.Button1.TabIndex = 32
        Me.Button1.Text = "退出"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(12, 318)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(62, 25)
        Me.Button5.TabIndex = 31
        Me.Button5.Text = "确定"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'addaction1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(532, 362)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.GlacialList1)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.RadioButton3)
        Me.Controls.Add(Me.RadioButton4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "addaction"
        Me.Text = "报表钻取设计"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents GlacialList1 As GlacialComponents.Controls.GlacialList
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
End Class
