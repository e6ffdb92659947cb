<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmrpt_format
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmrpt_format))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.ImageCombo4 = New Axmscomctl.AxImageCombo
        Me.ImageCombo3 = New Axmscomctl.AxImageCombo
        Me.ImageCombo2 = New Axmscomctl.AxImageCombo
        Me.ImageList4 = New Axmscomctl.AxImageList
        Me.ImageList3 = New Axmscomctl.AxImageList
        Me.ImageList2 = New Axmscomctl.AxImageList
        Me.ImageCombo1 = New Axmscomctl.AxImageCombo
        Me.ImageList1 = New Axmscomctl.AxImageList
        Me.btnChartType = New System.Windows.Forms.Button
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.btnPreview = New System.Windows.Forms.Button
        Me.btnDirectory = New System.Windows.Forms.Button
        Me.Button16 = New System.Windows.Forms.Button
        Me.Button15 = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        Me.Button14 = New System.Windows.Forms.Button
        Me.Button13 = New System.Windows.Forms.Button
        Me.Button12 = New System.Windows.Forms.Button
        Me.Button11 = New System.Windows.Forms.Button
        Me.Button10 = New System.Windows.Forms.Button
        Me.Button9 = New System.Windows.Forms.Button
        Me.Button8 = New System.Windows.Forms.Button
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.txtfont = New System.Windows.Forms.TextBox
        Me.LabColor = New System.Windows.Forms.Label
        Me.Button19 = New System.Windows.Forms.Button
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Labelexample = New System.Windows.Forms.Label
        Me.Labelse_4 = New System.Windows.Forms.Label
        Me.Labelse_3 = New System.Windows.Forms.Label
        Me.Labcol_2 = New System.Windows.Forms.Label
        Me.Labelse_2 = New System.Windows.Forms.Label
        Me.Labelse_1 = New System.Windows.Forms.Label
        Me.Labcol_1 = New System.Windows.Forms.Label
        Me.Labrow_3 = New System.Windows.Forms.Label
        Me.Labrow_2 = New System.Windows.Forms.Label
        Me.Labrow_1 = New System.Windows.Forms.Label
        Me.picturebox1 = New System.Windows.Forms.PictureBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.LabSelB = New System.Windows.Forms.Label
        Me.LabSelG = New System.Windows.Forms.Label
        Me.LabSelR = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.txtfontsize = New System.Windows.Forms.TextBox
        Me.list1 = New System.Windows.Forms.ListBox
        Me.txtfontname = New System.Windows.Forms.TextBox
        Me.List2 = New System.Windows.Forms.ListBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.List3 = New System.Windows.Forms.ListBox
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.帐套选择ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.C_acctname = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripMenuItem关闭 = New System.Windows.Forms.ToolStripMenuItem
        Me.GroupBox1.SuspendLayout()
        CType(Me.ImageCombo4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCombo3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCombo2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageList4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageList3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageList2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCombo1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageList1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.picturebox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ImageCombo4)
        Me.GroupBox1.Controls.Add(Me.ImageCombo3)
        Me.GroupBox1.Controls.Add(Me.ImageCombo2)
        Me.GroupBox1.Controls.Add(Me.ImageList4)
        Me.GroupBox1.Controls.Add(Me.ImageList3)
        Me.GroupBox1.Controls.Add(Me.ImageList2)
        Me.GroupBox1.Controls.Add(Me.ImageCombo1)
        Me.GroupBox1.Controls.Add(Me.ImageList1)
        Me.GroupBox1.Controls.Add(Me.btnChartType)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 27)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(442, 225)
        Me.GroupBox1.TabIndex = 76
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "图片类型设置"
        '
        'ImageCombo4
        '
        Me.ImageCombo4.Location = New System.Drawing.Point(222, 129)
        Me.ImageCombo4.Name = "ImageCombo4"
        Me.ImageCombo4.OcxState = CType(resources.GetObject("ImageCombo4.OcxState"), System.Windows.Forms.AxHost.State)
        Me.ImageCombo4.Size = New System.Drawing.Size(201, 58)
        Me.ImageCombo4.TabIndex = 98
        '
        'ImageCombo3
        '
        Me.ImageCombo3.Location = New System.Drawing.Point(221, 39)
        Me.ImageCombo3.Name = "ImageCombo3"
        Me.ImageCombo3.OcxState = CType(resources.GetObject("ImageCombo3.OcxState"), System.Windows.Forms.AxHost.State)
        Me.ImageCombo3.Size = New System.Drawing.Size(201, 60)
        Me.ImageCombo3.TabIndex = 97
        '
        'ImageCombo2
        '
        Me.ImageCombo2.Location = New System.Drawing.Point(20, 129)
        Me.ImageCombo2.Name = "ImageCombo2"
        Me.ImageCombo2.OcxState = CType(resources.GetObject("ImageCombo2.OcxState"), System.Windows.Forms.AxHost.State)
        Me.ImageCombo2.Size = New System.Drawing.Size(185, 59)
        Me.ImageCombo2.TabIndex = 96
        '
        'ImageList4
        '
        Me.ImageList4.Enabled = True
        Me.ImageList4.Location = New System.Drawing.Point(286, 94)
        Me.ImageList4.Name = "ImageList4"
        Me.ImageList4.OcxState = CType(resources.GetObject("ImageList4.OcxState"), System.Windows.Forms.AxHost.State)
        Me.ImageList4.Size = New System.Drawing.Size(38, 38)
        Me.ImageList4.TabIndex = 95
        '
        'ImageList3
        '
        Me.ImageList3.Enabled = True
        Me.ImageList3.Location = New System.Drawing.Point(280, 16)
        Me.ImageList3.Name = "ImageList3"
        Me.ImageList3.OcxState = CType(resources.GetObject("ImageList3.OcxState"), System.Windows.Forms.AxHost.State)
        Me.ImageList3.Size = New System.Drawing.Size(38, 38)
        Me.ImageList3.TabIndex = 94
        '
        'ImageList2
        '
        Me.ImageList2.Enabled = True
        Me.ImageList2.Location = New System.Drawing.Point(57, 98)
        Me.ImageList2.Name = "ImageList2"
        Me.ImageList2.OcxState = CType(resources.GetObject("ImageList2.OcxState"), System.Windows.Forms.AxHost.State)
        Me.ImageList2.Size = New System.Drawing.Size(38, 38)
        Me.ImageList2.TabIndex = 93
        '
        'ImageCombo1
        '
        Me.ImageCombo1.Location = New System.Drawing.Point(21, 39)
        Me.ImageCombo1.Name = "ImageCombo1"
        Me.ImageCombo1.OcxState = CType(resources.GetObject("ImageCombo1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.ImageCombo1.Size = New System.Drawing.Size(185, 59)
        Me.ImageCombo1.TabIndex = 92
        '
        'ImageList1
        '
        Me.ImageList1.Enabled = True
        Me.ImageList1.Location = New System.Drawing.Point(58, 16)
        Me.ImageList1.Name = "ImageList1"
        Me.ImageList1.OcxState = CType(resources.GetObject("ImageList1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.ImageList1.Size = New System.Drawing.Size(38, 38)
        Me.ImageList1.TabIndex = 91
        '
        'btnChartType
        '
        Me.btnChartType.BackColor = System.Drawing.SystemColors.Control
        Me.btnChartType.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnChartType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnChartType.Location = New System.Drawing.Point(374, 193)
        Me.btnChartType.Name = "btnChartType"
        Me.btnChartType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnChartType.Size = New System.Drawing.Size(49, 23)
        Me.btnChartType.TabIndex = 86
        Me.btnChartType.Text = "设置"
        Me.btnChartType.UseVisualStyleBackColor = False
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.SystemColors.Control
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(224, 108)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(41, 17)
        Me.Label18.TabIndex = 90
        Me.Label18.Text = "条形图"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(224, 20)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(41, 17)
        Me.Label15.TabIndex = 89
        Me.Label15.Text = "柱形图"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(18, 108)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(33, 58)
        Me.Label16.TabIndex = 88
        Me.Label16.Text = "饼图"
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.SystemColors.Control
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(18, 20)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(41, 17)
        Me.Label17.TabIndex = 87
        Me.Label17.Text = "折线图"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.PictureBox2)
        Me.GroupBox2.Controls.Add(Me.btnPreview)
        Me.GroupBox2.Controls.Add(Me.btnDirectory)
        Me.GroupBox2.Controls.Add(Me.Button16)
        Me.GroupBox2.Controls.Add(Me.Button15)
        Me.GroupBox2.Controls.Add(Me.Button7)
        Me.GroupBox2.Controls.Add(Me.Button14)
        Me.GroupBox2.Controls.Add(Me.Button13)
        Me.GroupBox2.Controls.Add(Me.Button12)
        Me.GroupBox2.Controls.Add(Me.Button11)
        Me.GroupBox2.Controls.Add(Me.Button10)
        Me.GroupBox2.Controls.Add(Me.Button9)
        Me.GroupBox2.Controls.Add(Me.Button8)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 261)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(442, 367)
        Me.GroupBox2.TabIndex = 77
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "文档设置"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(10, 20)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(255, 338)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 17
        Me.PictureBox2.TabStop = False
        '
        'btnPreview
        '
        Me.btnPreview.Location = New System.Drawing.Point(367, 117)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(49, 23)
        Me.btnPreview.TabIndex = 16
        Me.btnPreview.Text = "预览"
        Me.btnPreview.UseVisualStyleBackColor = True
        '
        'btnDirectory
        '
        Me.btnDirectory.Location = New System.Drawing.Point(367, 78)
        Me.btnDirectory.Name = "btnDirectory"
        Me.btnDirectory.Size = New System.Drawing.Size(49, 23)
        Me.btnDirectory.TabIndex = 15
        Me.btnDirectory.Tag = "pc6"
        Me.btnDirectory.Text = "目录"
        Me.btnDirectory.UseVisualStyleBackColor = True
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(367, 49)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(49, 23)
        Me.Button16.TabIndex = 14
        Me.Button16.Tag = "pc5"
        Me.Button16.Text = "(五)"
        Me.Button16.UseVisualStyleBackColor = True
        '
        'Button15
        '
        Me.Button15.Location = New System.Drawing.Point(367, 20)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(49, 23)
        Me.Button15.TabIndex = 13
        Me.Button15.Tag = "pc4"
        Me.Button15.Text = "(四)"
        Me.Button15.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(367, 198)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(49, 23)
        Me.Button7.TabIndex = 5
        Me.Button7.Tag = "risefont"
        Me.Button7.Text = "设置"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(286, 78)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(49, 23)
        Me.Button14.TabIndex = 12
        Me.Button14.Tag = "pc3"
        Me.Button14.Text = "(三)"
        Me.Button14.UseVisualStyleBackColor = True
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(286, 49)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(49, 23)
        Me.Button13.TabIndex = 11
        Me.Button13.Tag = "pc2"
        Me.Button13.Text = "(二)"
        Me.Button13.UseVisualStyleBackColor = True
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(286, 20)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(49, 23)
        Me.Button12.TabIndex = 10
        Me.Button12.Tag = "pc1"
        Me.Button12.Text = "(一)"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(367, 314)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(49, 23)
        Me.Button11.TabIndex = 9
        Me.Button11.Tag = "charttitle"
        Me.Button11.Text = "设置"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(367, 287)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(49, 23)
        Me.Button10.TabIndex = 8
        Me.Button10.Tag = "chartfont"
        Me.Button10.Text = "设置"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(367, 258)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(49, 23)
        Me.Button9.TabIndex = 7
        Me.Button9.Tag = "defaultfont"
        Me.Button9.Text = "设置"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(367, 227)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(49, 23)
        Me.Button8.TabIndex = 6
        Me.Button8.Tag = "downfont"
        Me.Button8.Text = "设置"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(284, 319)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(65, 12)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = "图片标题栏"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(284, 292)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(77, 12)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "整个图片字体"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(284, 263)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(77, 12)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "默认字体颜色"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(284, 232)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(77, 12)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "下降字体颜色"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(284, 203)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(77, 12)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "上升字体颜色"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Button6)
        Me.GroupBox3.Controls.Add(Me.Button5)
        Me.GroupBox3.Controls.Add(Me.Button4)
        Me.GroupBox3.Controls.Add(Me.Button3)
        Me.GroupBox3.Controls.Add(Me.Button2)
        Me.GroupBox3.Controls.Add(Me.Button1)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Location = New System.Drawing.Point(464, 27)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(356, 125)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "表格设置"
        '
        'Button6
        '
        Me.Button6.Enabled = False
        Me.Button6.Location = New System.Drawing.Point(289, 89)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(49, 23)
        Me.Button6.TabIndex = 11
        Me.Button6.Tag = "elseinter"
        Me.Button6.Text = "设置"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(289, 57)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(49, 23)
        Me.Button5.TabIndex = 10
        Me.Button5.Tag = "colinter"
        Me.Button5.Text = "设置"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(289, 23)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(49, 23)
        Me.Button4.TabIndex = 9
        Me.Button4.Tag = "rowinter"
        Me.Button4.Text = "设置"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(102, 89)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(49, 23)
        Me.Button3.TabIndex = 8
        Me.Button3.Tag = "elsefont"
        Me.Button3.Text = "设置"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(102, 57)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(49, 23)
        Me.Button2.TabIndex = 7
        Me.Button2.Tag = "colfont"
        Me.Button2.Text = "设置"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(102, 23)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(49, 23)
        Me.Button1.TabIndex = 6
        Me.Button1.Tag = "rowfont"
        Me.Button1.Text = "设置"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(170, 94)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(101, 12)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "其余行列填充颜色"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(170, 62)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(101, 12)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "首列填充颜色设置"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(170, 28)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(101, 12)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "首行填充颜色设置"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(19, 94)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 12)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "其余字体设置"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(19, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 12)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "首列字体设置"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(19, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "首行字体设置"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtfont)
        Me.GroupBox4.Controls.Add(Me.LabColor)
        Me.GroupBox4.Controls.Add(Me.Button19)
        Me.GroupBox4.Controls.Add(Me.Frame1)
        Me.GroupBox4.Controls.Add(Me.picturebox1)
        Me.GroupBox4.Controls.Add(Me.Label19)
        Me.GroupBox4.Controls.Add(Me.Label20)
        Me.GroupBox4.Controls.Add(Me.Label21)
        Me.GroupBox4.Controls.Add(Me.LabSelB)
        Me.GroupBox4.Controls.Add(Me.LabSelG)
        Me.GroupBox4.Controls.Add(Me.LabSelR)
        Me.GroupBox4.Controls.Add(Me.Label22)
        Me.GroupBox4.Controls.Add(Me.txtfontsize)
        Me.GroupBox4.Controls.Add(Me.list1)
        Me.GroupBox4.Controls.Add(Me.txtfontname)
        Me.GroupBox4.Controls.Add(Me.List2)
        Me.GroupBox4.Controls.Add(Me.Label12)
        Me.GroupBox4.Controls.Add(Me.Label13)
        Me.GroupBox4.Controls.Add(Me.Label14)
        Me.GroupBox4.Controls.Add(Me.List3)
        Me.GroupBox4.Enabled = False
        Me.GroupBox4.Location = New System.Drawing.Point(464, 163)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(356, 465)
        Me.GroupBox4.TabIndex = 78
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "格式设置"
        '
        'txtfont
        '
        Me.txtfont.AcceptsReturn = True
        Me.txtfont.BackColor = System.Drawing.SystemColors.Window
        Me.txtfont.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtfont.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtfont.Location = New System.Drawing.Point(21, 154)
        Me.txtfont.MaxLength = 0
        Me.txtfont.Name = "txtfont"
        Me.txtfont.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtfont.Size = New System.Drawing.Size(152, 21)
        Me.txtfont.TabIndex = 45
        Me.txtfont.Text = "宋体"
        '
        'LabColor
        '
        Me.LabColor.AutoSize = True
        Me.LabColor.Location = New System.Drawing.Point(52, 301)
        Me.LabColor.Name = "LabColor"
        Me.LabColor.Size = New System.Drawing.Size(35, 12)
        Me.LabColor.TabIndex = 57
        Me.LabColor.Text = "color"
        '
        'Button19
        '
        Me.Button19.Location = New System.Drawing.Point(293, 108)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(49, 27)
        Me.Button19.TabIndex = 56
        Me.Button19.Text = "确定"
        Me.Button19.UseVisualStyleBackColor = True
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.Panel1)
        Me.Frame1.Controls.Add(Me.Labelse_4)
        Me.Frame1.Controls.Add(Me.Labelse_3)
        Me.Frame1.Controls.Add(Me.Labcol_2)
        Me.Frame1.Controls.Add(Me.Labelse_2)
        Me.Frame1.Controls.Add(Me.Labelse_1)
        Me.Frame1.Controls.Add(Me.Labcol_1)
        Me.Frame1.Controls.Add(Me.Labrow_3)
        Me.Frame1.Controls.Add(Me.Labrow_2)
        Me.Frame1.Controls.Add(Me.Labrow_1)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(21, 19)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(265, 116)
        Me.Frame1.TabIndex = 55
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "示例"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Labelexample)
        Me.Panel1.Location = New System.Drawing.Point(6, 30)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(92, 60)
        Me.Panel1.TabIndex = 20
        '
        'Labelexample
        '
        Me.Labelexample.BackColor = System.Drawing.SystemColors.Control
        Me.Labelexample.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Labelexample.Cursor = System.Windows.Forms.Cursors.Default
        Me.Labelexample.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Labelexample.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Labelexample.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Labelexample.Location = New System.Drawing.Point(0, 0)
        Me.Labelexample.Name = "Labelexample"
        Me.Labelexample.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Labelexample.Size = New System.Drawing.Size(92, 60)
        Me.Labelexample.TabIndex = 1
        Me.Labelexample.Text = "示例"
        Me.Labelexample.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Labelse_4
        '
        Me.Labelse_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Labelse_4.Location = New System.Drawing.Point(210, 70)
        Me.Labelse_4.Name = "Labelse_4"
        Me.Labelse_4.Size = New System.Drawing.Size(46, 20)
        Me.Labelse_4.TabIndex = 19
        Me.Labelse_4.Text = "2000"
        '
        'Labelse_3
        '
        Me.Labelse_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Labelse_3.Location = New System.Drawing.Point(167, 70)
        Me.Labelse_3.Name = "Labelse_3"
        Me.Labelse_3.Size = New System.Drawing.Size(46, 20)
        Me.Labelse_3.TabIndex = 18
        Me.Labelse_3.Text = "1000"
        '
        'Labcol_2
        '
        Me.Labcol_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Labcol_2.Location = New System.Drawing.Point(104, 70)
        Me.Labcol_2.Name = "Labcol_2"
        Me.Labcol_2.Size = New System.Drawing.Size(64, 20)
        Me.Labcol_2.TabIndex = 17
        Me.Labcol_2.Text = "北区"
        '
        'Labelse_2
        '
        Me.Labelse_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Labelse_2.Location = New System.Drawing.Point(210, 50)
        Me.Labelse_2.Name = "Labelse_2"
        Me.Labelse_2.Size = New System.Drawing.Size(46, 20)
        Me.Labelse_2.TabIndex = 16
        Me.Labelse_2.Text = "2000"
        '
        'Labelse_1
        '
        Me.Labelse_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Labelse_1.Location = New System.Drawing.Point(167, 50)
        Me.Labelse_1.Name = "Labelse_1"
        Me.Labelse_1.Size = New System.Drawing.Size(46, 20)
        Me.Labelse_1.TabIndex = 15
        Me.Labelse_1.Text = "1000"
        '
        'Labcol_1
        '
        Me.Labcol_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Labcol_1.Location = New System.Drawing.Point(104, 50)
        Me.Labcol_1.Name = "Labcol_1"
        Me.Labcol_1.Size = New System.Drawing.Size(64, 20)
        Me.Labcol_1.TabIndex = 14
        Me.Labcol_1.Text = "南区"
        '
        'Labrow_3
        '
        Me.Labrow_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Labrow_3.Location = New System.Drawing.Point(210, 30)
        Me.Labrow_3.Name = "Labrow_3"
        Me.Labrow_3.Size = New System.Drawing.Size(46, 20)
        Me.Labrow_3.TabIndex = 13
        Me.Labrow_3.Text = "上期"
        '
        'Labrow_2
        '
        Me.Labrow_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Labrow_2.Location = New System.Drawing.Point(167, 30)
        Me.Labrow_2.Name = "Labrow_2"
        Me.Labrow_2.Size = New System.Drawing.Size(46, 20)
        Me.Labrow_2.TabIndex = 12
        Me.Labrow_2.Text = "本期"
        '
        'Labrow_1
        '
        Me.Labrow_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Labrow_1.Location = New System.Drawing.Point(104, 30)
        Me.Labrow_1.Name = "Labrow_1"
        Me.Labrow_1.Size = New System.Drawing.Size(64, 20)
        Me.Labrow_1.TabIndex = 11
        Me.Labrow_1.Text = "项目名称"
        '
        'picturebox1
        '
        Me.picturebox1.Cursor = System.Windows.Forms.Cursors.Default
        Me.picturebox1.Image = CType(resources.GetObject("picturebox1.Image"), System.Drawing.Image)
        Me.picturebox1.Location = New System.Drawing.Point(138, 278)
        Me.picturebox1.Name = "picturebox1"
        Me.picturebox1.Size = New System.Drawing.Size(200, 172)
        Me.picturebox1.TabIndex = 47
        Me.picturebox1.TabStop = False
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(51, 368)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(23, 12)
        Me.Label19.TabIndex = 54
        Me.Label19.Text = "B ="
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(51, 343)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(23, 12)
        Me.Label20.TabIndex = 53
        Me.Label20.Text = "G ="
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(51, 321)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(23, 12)
        Me.Label21.TabIndex = 52
        Me.Label21.Text = "R ="
        '
        'LabSelB
        '
        Me.LabSelB.AutoSize = True
        Me.LabSelB.Location = New System.Drawing.Point(73, 368)
        Me.LabSelB.Name = "LabSelB"
        Me.LabSelB.Size = New System.Drawing.Size(29, 12)
        Me.LabSelB.TabIndex = 51
        Me.LabSelB.Text = "b255"
        '
        'LabSelG
        '
        Me.LabSelG.AutoSize = True
        Me.LabSelG.Location = New System.Drawing.Point(72, 345)
        Me.LabSelG.Name = "LabSelG"
        Me.LabSelG.Size = New System.Drawing.Size(29, 12)
        Me.LabSelG.TabIndex = 50
        Me.LabSelG.Text = "g255"
        '
        'LabSelR
        '
        Me.LabSelR.AutoSize = True
        Me.LabSelR.Location = New System.Drawing.Point(72, 321)
        Me.LabSelR.Name = "LabSelR"
        Me.LabSelR.Size = New System.Drawing.Size(29, 12)
        Me.LabSelR.TabIndex = 49
        Me.LabSelR.Text = "r255"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(20, 279)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(35, 12)
        Me.Label22.TabIndex = 48
        Me.Label22.Text = "颜色:"
        '
        'txtfontsize
        '
        Me.txtfontsize.AcceptsReturn = True
        Me.txtfontsize.BackColor = System.Drawing.SystemColors.Window
        Me.txtfontsize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtfontsize.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtfontsize.Location = New System.Drawing.Point(288, 154)
        Me.txtfontsize.MaxLength = 0
        Me.txtfontsize.Name = "txtfontsize"
        Me.txtfontsize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtfontsize.Size = New System.Drawing.Size(49, 21)
        Me.txtfontsize.TabIndex = 41
        Me.txtfontsize.Text = "Text4"
        '
        'list1
        '
        Me.list1.BackColor = System.Drawing.SystemColors.Window
        Me.list1.Cursor = System.Windows.Forms.Cursors.Default
        Me.list1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.list1.ItemHeight = 12
        Me.list1.Location = New System.Drawing.Point(288, 177)
        Me.list1.Name = "list1"
        Me.list1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.list1.Size = New System.Drawing.Size(49, 88)
        Me.list1.TabIndex = 40
        '
        'txtfontname
        '
        Me.txtfontname.AcceptsReturn = True
        Me.txtfontname.BackColor = System.Drawing.SystemColors.Window
        Me.txtfontname.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtfontname.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtfontname.Location = New System.Drawing.Point(178, 154)
        Me.txtfontname.MaxLength = 0
        Me.txtfontname.Name = "txtfontname"
        Me.txtfontname.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtfontname.Size = New System.Drawing.Size(107, 21)
        Me.txtfontname.TabIndex = 39
        Me.txtfontname.Text = "Text5"
        '
        'List2
        '
        Me.List2.BackColor = System.Drawing.SystemColors.Window
        Me.List2.Cursor = System.Windows.Forms.Cursors.Default
        Me.List2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List2.ItemHeight = 12
        Me.List2.Location = New System.Drawing.Point(179, 176)
        Me.List2.Name = "List2"
        Me.List2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List2.Size = New System.Drawing.Size(107, 88)
        Me.List2.TabIndex = 38
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(19, 139)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(35, 12)
        Me.Label12.TabIndex = 44
        Me.Label12.Text = "字体:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(290, 139)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(35, 12)
        Me.Label13.TabIndex = 43
        Me.Label13.Text = "大小:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(176, 139)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(35, 12)
        Me.Label14.TabIndex = 42
        Me.Label14.Text = "字形:"
        '
        'List3
        '
        Me.List3.BackColor = System.Drawing.SystemColors.Window
        Me.List3.Cursor = System.Windows.Forms.Cursors.Default
        Me.List3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List3.ItemHeight = 12
        Me.List3.Location = New System.Drawing.Point(21, 176)
        Me.List3.Name = "List3"
        Me.List3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List3.Size = New System.Drawing.Size(152, 88)
        Me.List3.TabIndex = 46
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.帐套选择ToolStripMenuItem, Me.C_acctname, Me.ToolStripMenuItem关闭})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(831, 29)
        Me.MenuStrip1.TabIndex = 83
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        '帐套选择ToolStripMenuItem
        '
        Me.帐套选择ToolStripMenuItem.Enabled = False
        Me.帐套选择ToolStripMenuItem.Name = "帐套选择ToolStripMenuItem"
        Me.帐套选择ToolStripMenuItem.Size = New System.Drawing.Size(68, 25)
        Me.帐套选择ToolStripMenuItem.Text = "帐套选择"
        '
        'C_acctname
        '
        Me.C_acctname.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.C_acctname.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.C_acctname.Name = "C_acctname"
        Me.C_acctname.Size = New System.Drawing.Size(123, 25)
        '
        'ToolStripMenuItem关闭
        '
        Me.ToolStripMenuItem关闭.Name = "ToolStripMenuItem关闭"
        Me.ToolStripMenuItem关闭.Size = New System.Drawing.Size(44, 25)
        Me.ToolStripMenuItem关闭.Text = "关闭"
        '
        'frmrpt_format
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(831, 636)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmrpt_format"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "格式设置"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.ImageCombo4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCombo3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCombo2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageList4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageList3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageList2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCombo1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageList1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.picturebox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ImageCombo4 As Axmscomctl.AxImageCombo
    Friend WithEvents ImageCombo3 As Axmscomctl.AxImageCombo
    Friend WithEvents ImageCombo2 As Axmscomctl.AxImageCombo
    Friend WithEvents ImageList4 As Axmscomctl.AxImageList
    Friend WithEvents ImageList3 As Axmscomctl.AxImageList
    Friend WithEvents ImageList2 As Axmscomctl.AxImageList
    Friend WithEvents ImageCombo1 As Axmscomctl.AxImageCombo
    Friend WithEvents ImageList1 As Axmscomctl.AxImageList
    Public WithEvents btnChartType As System.Windows.Forms.Button
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents btnDirectory As System.Windows.Forms.Button
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Public WithEvents txtfontsize As System.Windows.Forms.TextBox
    Public WithEvents list1 As System.Windows.Forms.ListBox
    Public WithEvents txtfontname As System.Windows.Forms.TextBox
    Public WithEvents List2 As System.Windows.Forms.ListBox
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents txtfont As System.Windows.Forms.TextBox
    Public WithEvents List3 As System.Windows.Forms.ListBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents LabSelB As System.Windows.Forms.Label
    Friend WithEvents LabSelG As System.Windows.Forms.Label
    Friend WithEvents LabSelR As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents picturebox1 As System.Windows.Forms.PictureBox
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents Labelexample As System.Windows.Forms.Label
    Friend WithEvents Labelse_4 As System.Windows.Forms.Label
    Friend WithEvents Labelse_3 As System.Windows.Forms.Label
    Friend WithEvents Labcol_2 As System.Windows.Forms.Label
    Friend WithEvents Labelse_2 As System.Windows.Forms.Label
    Friend WithEvents Labelse_1 As System.Windows.Forms.Label
    Friend WithEvents Labcol_1 As System.Windows.Forms.Label
    Friend WithEvents Labrow_3 As System.Windows.Forms.Label
    Friend WithEvents Labrow_2 As System.Windows.Forms.Label
    Friend WithEvents Labrow_1 As System.Windows.Forms.Label
    Friend WithEvents Button19 As System.Windows.Forms.Button
    Friend WithEvents LabColor As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents 帐套选择ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents C_acctname As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripMenuItem关闭 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
