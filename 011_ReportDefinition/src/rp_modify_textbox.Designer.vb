<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class rp_modify_textbox
    Inherits System.Windows.Forms.UserControl

    'UserControl重写 Dispose，以清理组件列表。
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
        Dim GLColumn1 As GlacialComponents.Controls.GLColumn = New GlacialComponents.Controls.GLColumn
        Dim GLColumn2 As GlacialComponents.Controls.GLColumn = New GlacialComponents.Controls.GLColumn
        Dim GLColumn3 As GlacialComponents.Controls.GLColumn = New GlacialComponents.Controls.GLColumn
        Dim GLColumn4 As GlacialComponents.Controls.GLColumn = New GlacialComponents.Controls.GLColumn
        Dim GLColumn5 As GlacialComponents.Controls.GLColumn = New GlacialComponents.Controls.GLColumn
        Dim GLColumn6 As GlacialComponents.Controls.GLColumn = New GlacialComponents.Controls.GLColumn
        Dim GLColumn7 As GlacialComponents.Controls.GLColumn
        Dim GLColumn8 As GlacialComponents.Controls.GLColumn
        Dim GLColumn9 As GlacialComponents.Controls.GLColumn
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(rp_modify_textbox))
        GLColumn7 = New GlacialComponents.Controls.GLColumn
        GLColumn8 = New GlacialComponents.Controls.GLColumn
        GLColumn9 = New GlacialComponents.Controls.GLColumn
        Me.tpaction = New System.Windows.Forms.TabPage
        Me.Label7 = New System.Windows.Forms.Label
        Me.Button3 = New System.Windows.Forms.Button
        Me.GlacialList1 = New GlacialComponents.Controls.GlacialList
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.RadioButton4 = New System.Windows.Forms.RadioButton
        Me.tpsort = New System.Windows.Forms.TabPage
        Me.Button1 = New System.Windows.Forms.Button
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.tpbase = New System.Windows.Forms.TabPage
        Me.Label8 = New System.Windows.Forms.Label
        Me.TextBox10 = New System.Windows.Forms.TextBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.cbwb = New System.Windows.Forms.CheckBox
        Me.cbbk = New System.Windows.Forms.CheckBox
        Me.cbbj = New System.Windows.Forms.CheckBox
        Me.Button7 = New System.Windows.Forms.Button
        Me.Button14 = New System.Windows.Forms.Button
        Me.Button13 = New System.Windows.Forms.Button
        Me.TextBox9 = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Button8 = New System.Windows.Forms.Button
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Button5 = New System.Windows.Forms.Button
        Me.GlacialList2 = New GlacialComponents.Controls.GlacialList
        Me.Button6 = New System.Windows.Forms.Button
        Me.tbmap = New System.Windows.Forms.TextBox
        Me.tbname = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.ToolStrip3 = New System.Windows.Forms.ToolStrip
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton
        Me.Button9 = New System.Windows.Forms.Button
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Button10 = New System.Windows.Forms.Button
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Button11 = New System.Windows.Forms.Button
        Me.GlacialList3 = New GlacialComponents.Controls.GlacialList
        Me.Button12 = New System.Windows.Forms.Button
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.tpaction.SuspendLayout()
        Me.tpsort.SuspendLayout()
        Me.tpbase.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.ToolStrip3.SuspendLayout()
        Me.SuspendLayout()
        '
        'tpaction
        '
        Me.tpaction.Controls.Add(Me.Label7)
        Me.tpaction.Controls.Add(Me.Button3)
        Me.tpaction.Controls.Add(Me.GlacialList1)
        Me.tpaction.Controls.Add(Me.Button4)
        Me.tpaction.Controls.Add(Me.Button2)
        Me.tpaction.Controls.Add(Me.TextBox3)
        Me.tpaction.Controls.Add(Me.Label5)
        Me.tpaction.Controls.Add(Me.RadioButton3)
        Me.tpaction.Controls.Add(Me.RadioButton4)
        Me.tpaction.Location = New System.Drawing.Point(4, 21)
        Me.tpaction.Name = "tpaction"
        Me.tpaction.Size = New System.Drawing.Size(515, 346)
        Me.tpaction.TabIndex = 2
        Me.tpaction.Text = "操作"
        Me.tpaction.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(21, 122)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(137, 12)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "使用这些参数运行报表："
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(79, 140)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(47, 22)
        Me.Button3.TabIndex = 14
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
        GLColumn1.Text = "参数名"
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
        Me.GlacialList1.ControlStyle = GlacialComponents.Controls.GLControlStyles.XP
        Me.GlacialList1.FullRowSelect = True
        Me.GlacialList1.GridColor = System.Drawing.Color.LightGray
        Me.GlacialList1.GridLines = GlacialComponents.Controls.GLGridLines.gridBoth
        Me.GlacialList1.GridLineStyle = GlacialComponents.Controls.GLGridLineStyles.gridSolid
        Me.GlacialList1.GridTypes = CType(GlacialComponents.Controls.GLGridTypes.gridOnExists, GlacialComponents.Controls.GLGridTypes)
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
        Me.GlacialList1.Location = New System.Drawing.Point(24, 168)
        Me.GlacialList1.Name = "GlacialList1"
        Me.GlacialList1.Selectable = True
        Me.GlacialList1.SelectedTextColor = System.Drawing.Color.White
        Me.GlacialList1.SelectionColor = System.Drawing.Color.DarkBlue
        Me.GlacialList1.ShowBorder = True
        Me.GlacialList1.ShowFocusRect = False
        Me.GlacialList1.Size = New System.Drawing.Size(474, 157)
        Me.GlacialList1.SortType = GlacialComponents.Controls.SortTypes.None
        Me.GlacialList1.SuperFlatHeaderColor = System.Drawing.Color.White
        Me.GlacialList1.TabIndex = 12
        Me.GlacialList1.Text = "GlacialList1"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(24, 140)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(48, 22)
        Me.Button4.TabIndex = 13
        Me.Button4.Text = "添加"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(184, 93)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(44, 21)
        Me.Button2.TabIndex = 9
        Me.Button2.Text = "编辑"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(26, 93)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(149, 21)
        Me.TextBox3.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(22, 70)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 12)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "指定报表："
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(26, 50)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(71, 16)
        Me.RadioButton3.TabIndex = 5
        Me.RadioButton3.Text = "转到报表"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(25, 24)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(35, 16)
        Me.RadioButton4.TabIndex = 4
        Me.RadioButton4.Text = "无"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'tpsort
        '
        Me.tpsort.Controls.Add(Me.Button1)
        Me.tpsort.Controls.Add(Me.TextBox2)
        Me.tpsort.Controls.Add(Me.Label4)
        Me.tpsort.Controls.Add(Me.ComboBox1)
        Me.tpsort.Controls.Add(Me.RadioButton2)
        Me.tpsort.Controls.Add(Me.RadioButton1)
        Me.tpsort.Controls.Add(Me.Label3)
        Me.tpsort.Controls.Add(Me.CheckBox1)
        Me.tpsort.Location = New System.Drawing.Point(4, 21)
        Me.tpsort.Name = "tpsort"
        Me.tpsort.Padding = New System.Windows.Forms.Padding(3)
        Me.tpsort.Size = New System.Drawing.Size(515, 346)
        Me.tpsort.TabIndex = 1
        Me.tpsort.Text = "交互式排序"
        Me.tpsort.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(199, 193)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(44, 21)
        Me.Button1.TabIndex = 7
        Me.Button1.Text = "编辑"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(41, 193)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(149, 21)
        Me.TextBox2.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(37, 166)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 12)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "排序依据："
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(41, 131)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(149, 20)
        Me.ComboBox1.TabIndex = 4
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(39, 108)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(35, 16)
        Me.RadioButton2.TabIndex = 3
        Me.RadioButton2.Text = "组"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Location = New System.Drawing.Point(38, 86)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(83, 16)
        Me.RadioButton1.TabIndex = 2
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "详细信息行"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(37, 66)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(89, 12)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "选择排序内容："
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(23, 35)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(168, 16)
        Me.CheckBox1.TabIndex = 0
        Me.CheckBox1.Text = "对此文本框启用交互式排序"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'tpbase
        '
        Me.tpbase.Controls.Add(Me.Label8)
        Me.tpbase.Controls.Add(Me.TextBox10)
        Me.tpbase.Controls.Add(Me.TextBox1)
        Me.tpbase.Controls.Add(Me.cbwb)
        Me.tpbase.Controls.Add(Me.cbbk)
        Me.tpbase.Controls.Add(Me.cbbj)
        Me.tpbase.Controls.Add(Me.Button7)
        Me.tpbase.Controls.Add(Me.Button14)
        Me.tpbase.Controls.Add(Me.Button13)
        Me.tpbase.Controls.Add(Me.TextBox9)
        Me.tpbase.Controls.Add(Me.Label15)
        Me.tpbase.Controls.Add(Me.Button8)
        Me.tpbase.Controls.Add(Me.TextBox4)
        Me.tpbase.Controls.Add(Me.Label9)
        Me.tpbase.Controls.Add(Me.Label6)
        Me.tpbase.Controls.Add(Me.Button5)
        Me.tpbase.Controls.Add(Me.GlacialList2)
        Me.tpbase.Controls.Add(Me.Button6)
        Me.tpbase.Controls.Add(Me.tbmap)
        Me.tpbase.Controls.Add(Me.tbname)
        Me.tpbase.Controls.Add(Me.Label2)
        Me.tpbase.Controls.Add(Me.Label1)
        Me.tpbase.Location = New System.Drawing.Point(4, 21)
        Me.tpbase.Name = "tpbase"
        Me.tpbase.Padding = New System.Windows.Forms.Padding(3)
        Me.tpbase.Size = New System.Drawing.Size(515, 346)
        Me.tpbase.TabIndex = 0
        Me.tpbase.Text = "常规"
        Me.tpbase.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(16, 178)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(65, 12)
        Me.Label8.TabIndex = 45
        Me.Label8.Text = "字体颜色："
        '
        'TextBox10
        '
        Me.TextBox10.BackColor = System.Drawing.Color.White
        Me.TextBox10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TextBox10.Location = New System.Drawing.Point(17, 139)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(130, 21)
        Me.TextBox10.TabIndex = 44
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.White
        Me.TextBox1.Enabled = False
        Me.TextBox1.Location = New System.Drawing.Point(84, 174)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(97, 21)
        Me.TextBox1.TabIndex = 43
        '
        'cbwb
        '
        Me.cbwb.AutoSize = True
        Me.cbwb.Location = New System.Drawing.Point(272, 176)
        Me.cbwb.Name = "cbwb"
        Me.cbwb.Size = New System.Drawing.Size(60, 16)
        Me.cbwb.TabIndex = 42
        Me.cbwb.Text = "表达式"
        Me.cbwb.UseVisualStyleBackColor = True
        '
        'cbbk
        '
        Me.cbbk.AutoSize = True
        Me.cbbk.Location = New System.Drawing.Point(272, 204)
        Me.cbbk.Name = "cbbk"
        Me.cbbk.Size = New System.Drawing.Size(60, 16)
        Me.cbbk.TabIndex = 41
        Me.cbbk.Text = "表达式"
        Me.cbbk.UseVisualStyleBackColor = True
        '
        'cbbj
        '
        Me.cbbj.AutoSize = True
        Me.cbbj.Location = New System.Drawing.Point(272, 243)
        Me.cbbj.Name = "cbbj"
        Me.cbbj.Size = New System.Drawing.Size(60, 16)
        Me.cbbj.TabIndex = 40
        Me.cbbj.Text = "表达式"
        Me.cbbj.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(151, 140)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(44, 21)
        Me.Button7.TabIndex = 39
        Me.Button7.Text = "编辑"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(198, 173)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(68, 22)
        Me.Button14.TabIndex = 37
        Me.Button14.Text = "样式定义"
        Me.Button14.UseVisualStyleBackColor = True
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(198, 238)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(38, 22)
        Me.Button13.TabIndex = 27
        Me.Button13.Text = "定义"
        Me.Button13.UseVisualStyleBackColor = True
        '
        'TextBox9
        '
        Me.TextBox9.BackColor = System.Drawing.Color.White
        Me.TextBox9.Enabled = False
        Me.TextBox9.Location = New System.Drawing.Point(84, 238)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(97, 21)
        Me.TextBox9.TabIndex = 26
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(16, 241)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(65, 12)
        Me.Label15.TabIndex = 25
        Me.Label15.Text = "背景颜色："
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(198, 202)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(38, 22)
        Me.Button8.TabIndex = 24
        Me.Button8.Text = "定义"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'TextBox4
        '
        Me.TextBox4.BackColor = System.Drawing.Color.White
        Me.TextBox4.Enabled = False
        Me.TextBox4.Location = New System.Drawing.Point(84, 202)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(97, 21)
        Me.TextBox4.TabIndex = 23
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(16, 207)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(65, 12)
        Me.Label9.TabIndex = 22
        Me.Label9.Text = "边框颜色："
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(16, 121)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 12)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "文本值："
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(507, 187)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(47, 22)
        Me.Button5.TabIndex = 17
        Me.Button5.Text = "删除"
        Me.Button5.UseVisualStyleBackColor = True
        Me.Button5.Visible = False
        '
        'GlacialList2
        '
        Me.GlacialList2.AllowColumnResize = True
        Me.GlacialList2.AllowMultiselect = True
        Me.GlacialList2.AlternateBackground = System.Drawing.Color.FloralWhite
        Me.GlacialList2.AlternatingColors = True
        Me.GlacialList2.AutoHeight = True
        Me.GlacialList2.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.GlacialList2.BackgroundStretchToFit = True
        GLColumn4.ActivatedEmbeddedType = GlacialComponents.Controls.GLActivatedEmbeddedTypes.None
        GLColumn4.CheckBoxes = False
        GLColumn4.ImageIndex = -1
        GLColumn4.Name = "Column1"
        GLColumn4.NumericSort = False
        GLColumn4.Text = "列1"
        GLColumn4.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GLColumn4.Width = 200
        GLColumn5.ActivatedEmbeddedType = GlacialComponents.Controls.GLActivatedEmbeddedTypes.None
        GLColumn5.CheckBoxes = False
        GLColumn5.ImageIndex = -1
        GLColumn5.Name = "Column2"
        GLColumn5.NumericSort = False
        GLColumn5.Text = "列2"
        GLColumn5.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GLColumn5.Width = 200
        GLColumn6.ActivatedEmbeddedType = GlacialComponents.Controls.GLActivatedEmbeddedTypes.None
        GLColumn6.CheckBoxes = False
        GLColumn6.ImageIndex = -1
        GLColumn6.Name = "Column1x"
        GLColumn6.NumericSort = False
        GLColumn6.Text = "选择"
        GLColumn6.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        GLColumn6.Width = 60
        Me.GlacialList2.Columns.AddRange(New GlacialComponents.Controls.GLColumn() {GLColumn4, GLColumn5, GLColumn6})
        Me.GlacialList2.ControlStyle = GlacialComponents.Controls.GLControlStyles.XP
        Me.GlacialList2.FullRowSelect = True
        Me.GlacialList2.GridColor = System.Drawing.Color.LightGray
        Me.GlacialList2.GridLines = GlacialComponents.Controls.GLGridLines.gridBoth
        Me.GlacialList2.GridLineStyle = GlacialComponents.Controls.GLGridLineStyles.gridSolid
        Me.GlacialList2.GridTypes = CType(GlacialComponents.Controls.GLGridTypes.gridOnExists, GlacialComponents.Controls.GLGridTypes)
        Me.GlacialList2.HeaderHeight = 22
        Me.GlacialList2.HeaderVisible = True
        Me.GlacialList2.HeaderWordWrap = False
        Me.GlacialList2.HotColumnTracking = True
        Me.GlacialList2.HotItemTracking = True
        Me.GlacialList2.HotTrackingColor = System.Drawing.Color.LightGray
        Me.GlacialList2.HoverEvents = False
        Me.GlacialList2.HoverTime = 1
        Me.GlacialList2.ImageList = Nothing
        Me.GlacialList2.ItemHeight = 19
        Me.GlacialList2.ItemWordWrap = False
        Me.GlacialList2.Location = New System.Drawing.Point(434, 225)
        Me.GlacialList2.Name = "GlacialList2"
        Me.GlacialList2.Selectable = True
        Me.GlacialList2.SelectedTextColor = System.Drawing.Color.White
        Me.GlacialList2.SelectionColor = System.Drawing.Color.DarkBlue
        Me.GlacialList2.ShowBorder = True
        Me.GlacialList2.ShowFocusRect = False
        Me.GlacialList2.Size = New System.Drawing.Size(105, 101)
        Me.GlacialList2.SortType = GlacialComponents.Controls.SortTypes.None
        Me.GlacialList2.SuperFlatHeaderColor = System.Drawing.Color.White
        Me.GlacialList2.TabIndex = 15
        Me.GlacialList2.Text = "GlacialList2"
        Me.GlacialList2.Visible = False
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(434, 197)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(53, 22)
        Me.Button6.TabIndex = 16
        Me.Button6.Text = "添加行"
        Me.Button6.UseVisualStyleBackColor = True
        Me.Button6.Visible = False
        '
        'tbmap
        '
        Me.tbmap.Location = New System.Drawing.Point(18, 88)
        Me.tbmap.Name = "tbmap"
        Me.tbmap.Size = New System.Drawing.Size(139, 21)
        Me.tbmap.TabIndex = 5
        '
        'tbname
        '
        Me.tbname.Location = New System.Drawing.Point(18, 38)
        Me.tbname.Name = "tbname"
        Me.tbname.Size = New System.Drawing.Size(139, 21)
        Me.tbname.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 69)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 12)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "文档结构图："
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "名称："
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tpbase)
        Me.TabControl1.Controls.Add(Me.tpsort)
        Me.TabControl1.Controls.Add(Me.tpaction)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 25)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(523, 371)
        Me.TabControl1.TabIndex = 0
        '
        'ToolStrip3
        '
        Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton2})
        Me.ToolStrip3.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip3.Name = "ToolStrip3"
        Me.ToolStrip3.Size = New System.Drawing.Size(523, 25)
        Me.ToolStrip3.TabIndex = 42
        Me.ToolStrip3.Text = "ToolStrip3"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(49, 22)
        Me.ToolStripButton1.Text = "确定"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(49, 22)
        Me.ToolStripButton2.Text = "退出"
        '
        'ToolStripButton3
        '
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
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(306, 135)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(38, 22)
        Me.Button9.TabIndex = 24
        Me.Button9.Text = "定义"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'TextBox5
        '
        Me.TextBox5.BackColor = System.Drawing.Color.White
        Me.TextBox5.Location = New System.Drawing.Point(270, 135)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(30, 21)
        Me.TextBox5.TabIndex = 23
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(211, 140)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(65, 12)
        Me.Label10.TabIndex = 22
        Me.Label10.Text = "边框颜色："
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(306, 112)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(38, 22)
        Me.Button10.TabIndex = 21
        Me.Button10.Text = "定义"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'TextBox6
        '
        Me.TextBox6.BackColor = System.Drawing.Color.Black
        Me.TextBox6.Location = New System.Drawing.Point(270, 112)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(30, 21)
        Me.TextBox6.TabIndex = 20
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(211, 117)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(65, 12)
        Me.Label11.TabIndex = 19
        Me.Label11.Text = "字体颜色："
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(18, 117)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(53, 12)
        Me.Label12.TabIndex = 18
        Me.Label12.Text = "行列值："
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(90, 141)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(47, 22)
        Me.Button11.TabIndex = 17
        Me.Button11.Text = "删除"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'GlacialList3
        '
        Me.GlacialList3.AllowColumnResize = True
        Me.GlacialList3.AllowMultiselect = True
        Me.GlacialList3.AlternateBackground = System.Drawing.Color.FloralWhite
        Me.GlacialList3.AlternatingColors = True
        Me.GlacialList3.AutoHeight = True
        Me.GlacialList3.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.GlacialList3.BackgroundStretchToFit = True
        GLColumn7.ActivatedEmbeddedType = GlacialComponents.Controls.GLActivatedEmbeddedTypes.None
        GLColumn7.CheckBoxes = False
        GLColumn7.ImageIndex = -1
        GLColumn7.Name = "Column1"
        GLColumn7.NumericSort = False
        GLColumn7.Text = "列1"
        GLColumn7.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GLColumn7.Width = 200
        GLColumn8.ActivatedEmbeddedType = GlacialComponents.Controls.GLActivatedEmbeddedTypes.None
        GLColumn8.CheckBoxes = False
        GLColumn8.ImageIndex = -1
        GLColumn8.Name = "Column2"
        GLColumn8.NumericSort = False
        GLColumn8.Text = "列2"
        GLColumn8.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        GLColumn8.Width = 200
        GLColumn9.ActivatedEmbeddedType = GlacialComponents.Controls.GLActivatedEmbeddedTypes.None
        GLColumn9.CheckBoxes = False
        GLColumn9.ImageIndex = -1
        GLColumn9.Name = "Column1x"
        GLColumn9.NumericSort = False
        GLColumn9.Text = "选择"
        GLColumn9.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        GLColumn9.Width = 60
        Me.GlacialList3.Columns.AddRange(New GlacialComponents.Controls.GLColumn() {GLColumn7, GLColumn8, GLColumn9})
        Me.GlacialList3.ControlStyle = GlacialComponents.Controls.GLControlStyles.XP
        Me.GlacialList3.FullRowSelect = True
        Me.GlacialList3.GridColor = System.Drawing.Color.LightGray
        Me.GlacialList3.GridLines = GlacialComponents.Controls.GLGridLines.gridBoth
        Me.GlacialList3.GridLineStyle = GlacialComponents.Controls.GLGridLineStyles.gridSolid
        Me.GlacialList3.GridTypes = CType(GlacialComponents.Controls.GLGridTypes.gridOnExists, GlacialComponents.Controls.GLGridTypes)
        Me.GlacialList3.HeaderHeight = 22
        Me.GlacialList3.HeaderVisible = True
        Me.GlacialList3.HeaderWordWrap = False
        Me.GlacialList3.HotColumnTracking = True
        Me.GlacialList3.HotItemTracking = True
        Me.GlacialList3.HotTrackingColor = System.Drawing.Color.LightGray
        Me.GlacialList3.HoverEvents = False
        Me.GlacialList3.HoverTime = 1
        Me.GlacialList3.ImageList = Nothing
        Me.GlacialList3.ItemHeight = 19
        Me.GlacialList3.ItemWordWrap = False
        Me.GlacialList3.Location = New System.Drawing.Point(18, 225)
        Me.GlacialList3.Name = "GlacialList3"
        Me.GlacialList3.Selectable = True
        Me.GlacialList3.SelectedTextColor = System.Drawing.Color.White
        Me.GlacialList3.SelectionColor = System.Drawing.Color.DarkBlue
        Me.GlacialList3.ShowBorder = True
        Me.GlacialList3.ShowFocusRect = False
        Me.GlacialList3.Size = New System.Drawing.Size(483, 101)
        Me.GlacialList3.SortType = GlacialComponents.Controls.SortTypes.None
        Me.GlacialList3.SuperFlatHeaderColor = System.Drawing.Color.White
        Me.GlacialList3.TabIndex = 15
        Me.GlacialList3.Text = "GlacialList2"
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(18, 140)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(53, 22)
        Me.Button12.TabIndex = 16
        Me.Button12.Text = "添加行"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(18, 88)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(139, 21)
        Me.TextBox7.TabIndex = 5
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(18, 38)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(139, 21)
        Me.TextBox8.TabIndex = 3
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(16, 69)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(77, 12)
        Me.Label13.TabIndex = 4
        Me.Label13.Text = "文档结构图："
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(16, 18)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(41, 12)
        Me.Label14.TabIndex = 2
        Me.Label14.Text = "名称："
        '
        'rp_modify_textbox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.ToolStrip3)
        Me.Name = "rp_modify_textbox"
        Me.Size = New System.Drawing.Size(523, 396)
        Me.tpaction.ResumeLayout(False)
        Me.tpaction.PerformLayout()
        Me.tpsort.ResumeLayout(False)
        Me.tpsort.PerformLayout()
        Me.tpbase.ResumeLayout(False)
        Me.tpbase.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.ToolStrip3.ResumeLayout(False)
        Me.ToolStrip3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tpaction As System.Windows.Forms.TabPage
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents GlacialList1 As GlacialComponents.Controls.GlacialList
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents tpbase As System.Windows.Forms.TabPage
    Friend WithEvents tbname As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents GlacialList2 As GlacialComponents.Controls.GlacialList
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip3 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents tpsort As System.Windows.Forms.TabPage
    Friend WithEvents tbmap As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents GlacialList3 As GlacialComponents.Controls.GlacialList
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents cbwb As System.Windows.Forms.CheckBox
    Friend WithEvents cbbk As System.Windows.Forms.CheckBox
    Friend WithEvents cbbj As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
End Class
