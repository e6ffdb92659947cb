<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fUniqueKPI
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
    '可以使用 Windows 窗体设计器修改它。  不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fUniqueKPI))
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.duserpass = New System.Windows.Forms.TextBox()
        Me.dusername = New System.Windows.Forms.TextBox()
        Me.destserver = New System.Windows.Forms.TextBox()
        Me.Tdestdataname = New System.Windows.Forms.TextBox()
        Me.C_acctname = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.labTestTimeEnd = New System.Windows.Forms.Label()
        Me.labTestTimeStart = New System.Windows.Forms.Label()
        Me.labTestTime = New System.Windows.Forms.Label()
        Me.txtTestTimeEnd = New System.Windows.Forms.TextBox()
        Me.txtTestTimeStart = New System.Windows.Forms.TextBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.btnTest = New System.Windows.Forms.Button()
        Me.labKPIName = New System.Windows.Forms.Label()
        Me.cboKPIName = New System.Windows.Forms.ComboBox()
        Me.btnAddKPI = New System.Windows.Forms.Button()
        Me.btnDelKPI = New System.Windows.Forms.Button()
        Me.GroupBoxSQL = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnGetConn = New System.Windows.Forms.Button()
        Me.txtSQL = New System.Windows.Forms.TextBox()
        Me.txtConn = New System.Windows.Forms.TextBox()
        Me.labConn = New System.Windows.Forms.Label()
        Me.groupboxMDX = New System.Windows.Forms.GroupBox()
        Me.txtOLAP = New System.Windows.Forms.TextBox()
        Me.labOLAP = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtSelectedTag = New System.Windows.Forms.TextBox()
        Me.tvwCube = New System.Windows.Forms.TreeView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.cboCube = New System.Windows.Forms.ComboBox()
        Me.labCube = New System.Windows.Forms.Label()
        Me.txtMDXWhere = New System.Windows.Forms.TextBox()
        Me.txtMDXFrom = New System.Windows.Forms.TextBox()
        Me.txtMDXColumns = New System.Windows.Forms.TextBox()
        Me.txtMDXRows = New System.Windows.Forms.TextBox()
        Me.labMDXWhere = New System.Windows.Forms.Label()
        Me.labMDXFrom = New System.Windows.Forms.Label()
        Me.labMDXColumns = New System.Windows.Forms.Label()
        Me.labMDXRows = New System.Windows.Forms.Label()
        Me.labMDXSelect = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtMDXProvider = New System.Windows.Forms.TextBox()
        Me.txtMDXServer = New System.Windows.Forms.TextBox()
        Me.labMDXProvider = New System.Windows.Forms.Label()
        Me.labMDXServer = New System.Windows.Forms.Label()
        Me.rdoSQL = New System.Windows.Forms.RadioButton()
        Me.rdoMDX = New System.Windows.Forms.RadioButton()
        Me.txtKPIName = New System.Windows.Forms.TextBox()
        Me.labKPI = New System.Windows.Forms.Label()
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.Frame3.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxSQL.SuspendLayout()
        Me.groupboxMDX.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.duserpass)
        Me.Frame3.Controls.Add(Me.dusername)
        Me.Frame3.Controls.Add(Me.destserver)
        Me.Frame3.Controls.Add(Me.Tdestdataname)
        Me.Frame3.Controls.Add(Me.C_acctname)
        Me.Frame3.Controls.Add(Me.Label7)
        Me.Frame3.Controls.Add(Me.Label6)
        Me.Frame3.Controls.Add(Me.Label5)
        Me.Frame3.Controls.Add(Me.Label10)
        Me.Frame3.Controls.Add(Me.Label9)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(12, 12)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(736, 91)
        Me.Frame3.TabIndex = 29
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "数据仓库连接测试"
        '
        'duserpass
        '
        Me.duserpass.AcceptsReturn = True
        Me.duserpass.BackColor = System.Drawing.SystemColors.Window
        Me.duserpass.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.duserpass.ForeColor = System.Drawing.SystemColors.WindowText
        Me.duserpass.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.duserpass.Location = New System.Drawing.Point(434, 27)
        Me.duserpass.MaxLength = 0
        Me.duserpass.Name = "duserpass"
        Me.duserpass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.duserpass.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.duserpass.Size = New System.Drawing.Size(167, 21)
        Me.duserpass.TabIndex = 2
        '
        'dusername
        '
        Me.dusername.AcceptsReturn = True
        Me.dusername.BackColor = System.Drawing.SystemColors.Window
        Me.dusername.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.dusername.Enabled = False
        Me.dusername.ForeColor = System.Drawing.SystemColors.WindowText
        Me.dusername.Location = New System.Drawing.Point(101, 56)
        Me.dusername.MaxLength = 0
        Me.dusername.Name = "dusername"
        Me.dusername.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.dusername.Size = New System.Drawing.Size(140, 21)
        Me.dusername.TabIndex = 1
        Me.dusername.Text = "sa"
        '
        'destserver
        '
        Me.destserver.AcceptsReturn = True
        Me.destserver.BackColor = System.Drawing.SystemColors.Window
        Me.destserver.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.destserver.ForeColor = System.Drawing.SystemColors.WindowText
        Me.destserver.Location = New System.Drawing.Point(101, 27)
        Me.destserver.MaxLength = 0
        Me.destserver.Name = "destserver"
        Me.destserver.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.destserver.Size = New System.Drawing.Size(220, 21)
        Me.destserver.TabIndex = 0
        '
        'Tdestdataname
        '
        Me.Tdestdataname.AcceptsReturn = True
        Me.Tdestdataname.BackColor = System.Drawing.SystemColors.Window
        Me.Tdestdataname.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Tdestdataname.Enabled = False
        Me.Tdestdataname.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Tdestdataname.Location = New System.Drawing.Point(247, 5)
        Me.Tdestdataname.MaxLength = 0
        Me.Tdestdataname.Name = "Tdestdataname"
        Me.Tdestdataname.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Tdestdataname.Size = New System.Drawing.Size(161, 21)
        Me.Tdestdataname.TabIndex = 4
        Me.Tdestdataname.Visible = False
        '
        'C_acctname
        '
        Me.C_acctname.BackColor = System.Drawing.SystemColors.Window
        Me.C_acctname.Cursor = System.Windows.Forms.Cursors.Default
        Me.C_acctname.ForeColor = System.Drawing.SystemColors.WindowText
        Me.C_acctname.Location = New System.Drawing.Point(434, 56)
        Me.C_acctname.Name = "C_acctname"
        Me.C_acctname.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.C_acctname.Size = New System.Drawing.Size(230, 20)
        Me.C_acctname.TabIndex = 3
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(24, 30)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(77, 12)
        Me.Label7.TabIndex = 25
        Me.Label7.Text = "服务器名称："
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(24, 59)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(53, 12)
        Me.Label6.TabIndex = 24
        Me.Label6.Text = "用户名："
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(355, 30)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(41, 12)
        Me.Label5.TabIndex = 23
        Me.Label5.Text = "密码："
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(152, 8)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(89, 12)
        Me.Label10.TabIndex = 22
        Me.Label10.Text = "数据仓库名称："
        Me.Label10.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(355, 59)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(65, 12)
        Me.Label9.TabIndex = 21
        Me.Label9.Text = "帐套名称："
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(463, 672)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 95
        Me.btnCancel.Text = "取消"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(230, 672)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 94
        Me.btnSave.Text = "保存"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'labTestTimeEnd
        '
        Me.labTestTimeEnd.AutoSize = True
        Me.labTestTimeEnd.Location = New System.Drawing.Point(343, 504)
        Me.labTestTimeEnd.Name = "labTestTimeEnd"
        Me.labTestTimeEnd.Size = New System.Drawing.Size(41, 12)
        Me.labTestTimeEnd.TabIndex = 93
        Me.labTestTimeEnd.Text = "结束："
        '
        'labTestTimeStart
        '
        Me.labTestTimeStart.AutoSize = True
        Me.labTestTimeStart.Location = New System.Drawing.Point(31, 504)
        Me.labTestTimeStart.Name = "labTestTimeStart"
        Me.labTestTimeStart.Size = New System.Drawing.Size(41, 12)
        Me.labTestTimeStart.TabIndex = 92
        Me.labTestTimeStart.Text = "起始："
        '
        'labTestTime
        '
        Me.labTestTime.AutoSize = True
        Me.labTestTime.Location = New System.Drawing.Point(20, 480)
        Me.labTestTime.Name = "labTestTime"
        Me.labTestTime.Size = New System.Drawing.Size(173, 12)
        Me.labTestTime.TabIndex = 91
        Me.labTestTime.Text = "输入测试用时间(####-##-##)："
        '
        'txtTestTimeEnd
        '
        Me.txtTestTimeEnd.Location = New System.Drawing.Point(384, 501)
        Me.txtTestTimeEnd.Name = "txtTestTimeEnd"
        Me.txtTestTimeEnd.Size = New System.Drawing.Size(261, 21)
        Me.txtTestTimeEnd.TabIndex = 90
        '
        'txtTestTimeStart
        '
        Me.txtTestTimeStart.Location = New System.Drawing.Point(72, 501)
        Me.txtTestTimeStart.Name = "txtTestTimeStart"
        Me.txtTestTimeStart.Size = New System.Drawing.Size(261, 21)
        Me.txtTestTimeStart.TabIndex = 89
        '
        'DataGridView1
        '
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(13, 532)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowTemplate.Height = 23
        Me.DataGridView1.Size = New System.Drawing.Size(735, 134)
        Me.DataGridView1.TabIndex = 88
        '
        'btnTest
        '
        Me.btnTest.Location = New System.Drawing.Point(653, 499)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(75, 23)
        Me.btnTest.TabIndex = 87
        Me.btnTest.Text = "测试"
        Me.btnTest.UseVisualStyleBackColor = True
        '
        'labKPIName
        '
        Me.labKPIName.AutoSize = True
        Me.labKPIName.Location = New System.Drawing.Point(34, 145)
        Me.labKPIName.Name = "labKPIName"
        Me.labKPIName.Size = New System.Drawing.Size(65, 12)
        Me.labKPIName.TabIndex = 86
        Me.labKPIName.Text = "指标名称："
        '
        'cboKPIName
        '
        Me.cboKPIName.FormattingEnabled = True
        Me.cboKPIName.Location = New System.Drawing.Point(103, 114)
        Me.cboKPIName.Name = "cboKPIName"
        Me.cboKPIName.Size = New System.Drawing.Size(281, 20)
        Me.cboKPIName.TabIndex = 85
        '
        'btnAddKPI
        '
        Me.btnAddKPI.Location = New System.Drawing.Point(390, 112)
        Me.btnAddKPI.Name = "btnAddKPI"
        Me.btnAddKPI.Size = New System.Drawing.Size(75, 23)
        Me.btnAddKPI.TabIndex = 84
        Me.btnAddKPI.Text = "新增指标"
        Me.btnAddKPI.UseVisualStyleBackColor = True
        '
        'btnDelKPI
        '
        Me.btnDelKPI.Location = New System.Drawing.Point(482, 112)
        Me.btnDelKPI.Name = "btnDelKPI"
        Me.btnDelKPI.Size = New System.Drawing.Size(75, 23)
        Me.btnDelKPI.TabIndex = 83
        Me.btnDelKPI.Text = "删除指标"
        Me.btnDelKPI.UseVisualStyleBackColor = True
        '
        'GroupBoxSQL
        '
        Me.GroupBoxSQL.Controls.Add(Me.Label2)
        Me.GroupBoxSQL.Controls.Add(Me.Label1)
        Me.GroupBoxSQL.Controls.Add(Me.Label4)
        Me.GroupBoxSQL.Controls.Add(Me.btnGetConn)
        Me.GroupBoxSQL.Controls.Add(Me.txtSQL)
        Me.GroupBoxSQL.Controls.Add(Me.txtConn)
        Me.GroupBoxSQL.Controls.Add(Me.labConn)
        Me.GroupBoxSQL.Location = New System.Drawing.Point(12, 173)
        Me.GroupBoxSQL.Name = "GroupBoxSQL"
        Me.GroupBoxSQL.Size = New System.Drawing.Size(736, 304)
        Me.GroupBoxSQL.TabIndex = 82
        Me.GroupBoxSQL.TabStop = False
        Me.GroupBoxSQL.Text = "自定义SQL查询指标"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.IndianRed
        Me.Label2.Location = New System.Drawing.Point(115, 93)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(311, 12)
        Me.Label2.TabIndex = 62
        Me.Label2.Text = "（生成结果只能两列,其中首列为所生成表格的行项目。）"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(22, 93)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 12)
        Me.Label1.TabIndex = 61
        Me.Label1.Text = "输入SQL语句 ："
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.IndianRed
        Me.Label4.Location = New System.Drawing.Point(119, 110)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(407, 12)
        Me.Label4.TabIndex = 60
        Me.Label4.Text = "每一列均需用as重命名,起始时间用""@@@@@@""代替,结束时间用""######""代替 "
        '
        'btnGetConn
        '
        Me.btnGetConn.Location = New System.Drawing.Point(608, 24)
        Me.btnGetConn.Name = "btnGetConn"
        Me.btnGetConn.Size = New System.Drawing.Size(82, 23)
        Me.btnGetConn.TabIndex = 56
        Me.btnGetConn.Text = "设置连接"
        Me.btnGetConn.UseVisualStyleBackColor = True
        '
        'txtSQL
        '
        Me.txtSQL.Location = New System.Drawing.Point(48, 134)
        Me.txtSQL.Multiline = True
        Me.txtSQL.Name = "txtSQL"
        Me.txtSQL.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSQL.Size = New System.Drawing.Size(642, 158)
        Me.txtSQL.TabIndex = 55
        '
        'txtConn
        '
        Me.txtConn.Location = New System.Drawing.Point(83, 24)
        Me.txtConn.Multiline = True
        Me.txtConn.Name = "txtConn"
        Me.txtConn.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtConn.Size = New System.Drawing.Size(518, 59)
        Me.txtConn.TabIndex = 54
        '
        'labConn
        '
        Me.labConn.AutoSize = True
        Me.labConn.Location = New System.Drawing.Point(24, 23)
        Me.labConn.Name = "labConn"
        Me.labConn.Size = New System.Drawing.Size(53, 12)
        Me.labConn.TabIndex = 53
        Me.labConn.Text = "连接串："
        '
        'groupboxMDX
        '
        Me.groupboxMDX.Controls.Add(Me.txtOLAP)
        Me.groupboxMDX.Controls.Add(Me.labOLAP)
        Me.groupboxMDX.Controls.Add(Me.GroupBox3)
        Me.groupboxMDX.Controls.Add(Me.Label3)
        Me.groupboxMDX.Controls.Add(Me.Label8)
        Me.groupboxMDX.Controls.Add(Me.Label11)
        Me.groupboxMDX.Controls.Add(Me.Label12)
        Me.groupboxMDX.Controls.Add(Me.txtMDXProvider)
        Me.groupboxMDX.Controls.Add(Me.txtMDXServer)
        Me.groupboxMDX.Controls.Add(Me.labMDXProvider)
        Me.groupboxMDX.Controls.Add(Me.labMDXServer)
        Me.groupboxMDX.Location = New System.Drawing.Point(38, 160)
        Me.groupboxMDX.Name = "groupboxMDX"
        Me.groupboxMDX.Size = New System.Drawing.Size(736, 304)
        Me.groupboxMDX.TabIndex = 96
        Me.groupboxMDX.TabStop = False
        Me.groupboxMDX.Text = "自定义MDX查询指标"
        '
        'txtOLAP
        '
        Me.txtOLAP.Enabled = False
        Me.txtOLAP.Location = New System.Drawing.Point(347, 16)
        Me.txtOLAP.Name = "txtOLAP"
        Me.txtOLAP.Size = New System.Drawing.Size(192, 21)
        Me.txtOLAP.TabIndex = 44
        '
        'labOLAP
        '
        Me.labOLAP.AutoSize = True
        Me.labOLAP.Location = New System.Drawing.Point(311, 19)
        Me.labOLAP.Name = "labOLAP"
        Me.labOLAP.Size = New System.Drawing.Size(41, 12)
        Me.labOLAP.TabIndex = 43
        Me.labOLAP.Text = "OLAP："
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtSelectedTag)
        Me.GroupBox3.Controls.Add(Me.tvwCube)
        Me.GroupBox3.Controls.Add(Me.cboCube)
        Me.GroupBox3.Controls.Add(Me.labCube)
        Me.GroupBox3.Controls.Add(Me.txtMDXWhere)
        Me.GroupBox3.Controls.Add(Me.txtMDXFrom)
        Me.GroupBox3.Controls.Add(Me.txtMDXColumns)
        Me.GroupBox3.Controls.Add(Me.txtMDXRows)
        Me.GroupBox3.Controls.Add(Me.labMDXWhere)
        Me.GroupBox3.Controls.Add(Me.labMDXFrom)
        Me.GroupBox3.Controls.Add(Me.labMDXColumns)
        Me.GroupBox3.Controls.Add(Me.labMDXRows)
        Me.GroupBox3.Controls.Add(Me.labMDXSelect)
        Me.GroupBox3.Location = New System.Drawing.Point(31, 110)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(705, 184)
        Me.GroupBox3.TabIndex = 42
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "MDX查询语句"
        '
        'txtSelectedTag
        '
        Me.txtSelectedTag.Location = New System.Drawing.Point(436, 12)
        Me.txtSelectedTag.Name = "txtSelectedTag"
        Me.txtSelectedTag.Size = New System.Drawing.Size(251, 21)
        Me.txtSelectedTag.TabIndex = 55
        Me.txtSelectedTag.Tag = ""
        '
        'tvwCube
        '
        Me.tvwCube.ImageIndex = 0
        Me.tvwCube.ImageList = Me.ImageList1
        Me.tvwCube.Indent = 19
        Me.tvwCube.Location = New System.Drawing.Point(436, 67)
        Me.tvwCube.Name = "tvwCube"
        Me.tvwCube.SelectedImageKey = "21.bmp"
        Me.tvwCube.ShowRootLines = False
        Me.tvwCube.Size = New System.Drawing.Size(251, 102)
        Me.tvwCube.TabIndex = 52
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "1.bmp")
        Me.ImageList1.Images.SetKeyName(1, "2.bmp")
        Me.ImageList1.Images.SetKeyName(2, "3.bmp")
        Me.ImageList1.Images.SetKeyName(3, "4.bmp")
        Me.ImageList1.Images.SetKeyName(4, "5.bmp")
        Me.ImageList1.Images.SetKeyName(5, "6.bmp")
        Me.ImageList1.Images.SetKeyName(6, "7.bmp")
        Me.ImageList1.Images.SetKeyName(7, "8.bmp")
        Me.ImageList1.Images.SetKeyName(8, "9.bmp")
        Me.ImageList1.Images.SetKeyName(9, "10.bmp")
        Me.ImageList1.Images.SetKeyName(10, "11.bmp")
        Me.ImageList1.Images.SetKeyName(11, "12.bmp")
        Me.ImageList1.Images.SetKeyName(12, "13.bmp")
        Me.ImageList1.Images.SetKeyName(13, "14.bmp")
        Me.ImageList1.Images.SetKeyName(14, "15.bmp")
        Me.ImageList1.Images.SetKeyName(15, "16.bmp")
        Me.ImageList1.Images.SetKeyName(16, "17.bmp")
        Me.ImageList1.Images.SetKeyName(17, "18.bmp")
        Me.ImageList1.Images.SetKeyName(18, "19.bmp")
        Me.ImageList1.Images.SetKeyName(19, "20.bmp")
        Me.ImageList1.Images.SetKeyName(20, "21.bmp")
        Me.ImageList1.Images.SetKeyName(21, "22.bmp")
        Me.ImageList1.Images.SetKeyName(22, "23.bmp")
        Me.ImageList1.Images.SetKeyName(23, "24.bmp")
        Me.ImageList1.Images.SetKeyName(24, "25.bmp")
        '
        'cboCube
        '
        Me.cboCube.FormattingEnabled = True
        Me.cboCube.Location = New System.Drawing.Point(516, 39)
        Me.cboCube.Name = "cboCube"
        Me.cboCube.Size = New System.Drawing.Size(167, 20)
        Me.cboCube.TabIndex = 53
        Me.cboCube.Text = "cboCube"
        '
        'labCube
        '
        Me.labCube.AutoSize = True
        Me.labCube.Location = New System.Drawing.Point(433, 42)
        Me.labCube.Name = "labCube"
        Me.labCube.Size = New System.Drawing.Size(77, 12)
        Me.labCube.TabIndex = 54
        Me.labCube.Text = "多维数据集："
        '
        'txtMDXWhere
        '
        Me.txtMDXWhere.Location = New System.Drawing.Point(58, 135)
        Me.txtMDXWhere.Name = "txtMDXWhere"
        Me.txtMDXWhere.Size = New System.Drawing.Size(291, 21)
        Me.txtMDXWhere.TabIndex = 51
        Me.txtMDXWhere.Tag = "txtMDXWhere"
        '
        'txtMDXFrom
        '
        Me.txtMDXFrom.Location = New System.Drawing.Point(58, 105)
        Me.txtMDXFrom.Name = "txtMDXFrom"
        Me.txtMDXFrom.Size = New System.Drawing.Size(248, 21)
        Me.txtMDXFrom.TabIndex = 50
        Me.txtMDXFrom.Tag = "txtMDXFrom"
        '
        'txtMDXColumns
        '
        Me.txtMDXColumns.Location = New System.Drawing.Point(18, 75)
        Me.txtMDXColumns.Name = "txtMDXColumns"
        Me.txtMDXColumns.Size = New System.Drawing.Size(331, 21)
        Me.txtMDXColumns.TabIndex = 49
        Me.txtMDXColumns.Tag = "txtMDXColumns"
        '
        'txtMDXRows
        '
        Me.txtMDXRows.Location = New System.Drawing.Point(18, 42)
        Me.txtMDXRows.Name = "txtMDXRows"
        Me.txtMDXRows.Size = New System.Drawing.Size(331, 21)
        Me.txtMDXRows.TabIndex = 48
        Me.txtMDXRows.Tag = "txtMDXRows"
        '
        'labMDXWhere
        '
        Me.labMDXWhere.AutoSize = True
        Me.labMDXWhere.Location = New System.Drawing.Point(21, 138)
        Me.labMDXWhere.Name = "labMDXWhere"
        Me.labMDXWhere.Size = New System.Drawing.Size(35, 12)
        Me.labMDXWhere.TabIndex = 46
        Me.labMDXWhere.Text = "WHERE"
        '
        'labMDXFrom
        '
        Me.labMDXFrom.AutoSize = True
        Me.labMDXFrom.Location = New System.Drawing.Point(21, 108)
        Me.labMDXFrom.Name = "labMDXFrom"
        Me.labMDXFrom.Size = New System.Drawing.Size(29, 12)
        Me.labMDXFrom.TabIndex = 45
        Me.labMDXFrom.Text = "FROM"
        '
        'labMDXColumns
        '
        Me.labMDXColumns.AutoSize = True
        Me.labMDXColumns.Location = New System.Drawing.Point(355, 78)
        Me.labMDXColumns.Name = "labMDXColumns"
        Me.labMDXColumns.Size = New System.Drawing.Size(65, 12)
        Me.labMDXColumns.TabIndex = 44
        Me.labMDXColumns.Text = "ON COLUMNS"
        '
        'labMDXRows
        '
        Me.labMDXRows.AutoSize = True
        Me.labMDXRows.Location = New System.Drawing.Point(355, 45)
        Me.labMDXRows.Name = "labMDXRows"
        Me.labMDXRows.Size = New System.Drawing.Size(53, 12)
        Me.labMDXRows.TabIndex = 43
        Me.labMDXRows.Text = "ON ROWS,"
        '
        'labMDXSelect
        '
        Me.labMDXSelect.AutoSize = True
        Me.labMDXSelect.Location = New System.Drawing.Point(16, 24)
        Me.labMDXSelect.Name = "labMDXSelect"
        Me.labMDXSelect.Size = New System.Drawing.Size(41, 12)
        Me.labMDXSelect.TabIndex = 42
        Me.labMDXSelect.Text = "SELECT"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.IndianRed
        Me.Label3.Location = New System.Drawing.Point(36, 46)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(497, 12)
        Me.Label3.TabIndex = 31
        Me.Label3.Text = "注意：查询结果只能为两列！若有机构，用""$$$$$$""代替，单个的时间条件用""@@@@@@""代替！"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.IndianRed
        Me.Label8.Location = New System.Drawing.Point(36, 67)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(41, 12)
        Me.Label8.TabIndex = 30
        Me.Label8.Text = "示例："
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.IndianRed
        Me.Label11.Location = New System.Drawing.Point(76, 67)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(365, 12)
        Me.Label11.TabIndex = 29
        Me.Label11.Text = "替换前：Where ([time].[1997].[q1],[机构].[所有 机构].[总部])"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.IndianRed
        Me.Label12.Location = New System.Drawing.Point(76, 87)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(179, 12)
        Me.Label12.TabIndex = 28
        Me.Label12.Text = "替换后：Where (@@@@@@,$$$$$$)"
        '
        'txtMDXProvider
        '
        Me.txtMDXProvider.Enabled = False
        Me.txtMDXProvider.Location = New System.Drawing.Point(617, 16)
        Me.txtMDXProvider.Name = "txtMDXProvider"
        Me.txtMDXProvider.Size = New System.Drawing.Size(91, 21)
        Me.txtMDXProvider.TabIndex = 21
        Me.txtMDXProvider.Text = "MSOLAP.3"
        '
        'txtMDXServer
        '
        Me.txtMDXServer.Enabled = False
        Me.txtMDXServer.Location = New System.Drawing.Point(101, 16)
        Me.txtMDXServer.Name = "txtMDXServer"
        Me.txtMDXServer.Size = New System.Drawing.Size(192, 21)
        Me.txtMDXServer.TabIndex = 20
        '
        'labMDXProvider
        '
        Me.labMDXProvider.AutoSize = True
        Me.labMDXProvider.Location = New System.Drawing.Point(555, 19)
        Me.labMDXProvider.Name = "labMDXProvider"
        Me.labMDXProvider.Size = New System.Drawing.Size(65, 12)
        Me.labMDXProvider.TabIndex = 17
        Me.labMDXProvider.Text = "Provider："
        '
        'labMDXServer
        '
        Me.labMDXServer.AutoSize = True
        Me.labMDXServer.Location = New System.Drawing.Point(23, 19)
        Me.labMDXServer.Name = "labMDXServer"
        Me.labMDXServer.Size = New System.Drawing.Size(83, 12)
        Me.labMDXServer.TabIndex = 16
        Me.labMDXServer.Text = "OLAP SERVER："
        '
        'rdoSQL
        '
        Me.rdoSQL.AutoSize = True
        Me.rdoSQL.Location = New System.Drawing.Point(397, 143)
        Me.rdoSQL.Name = "rdoSQL"
        Me.rdoSQL.Size = New System.Drawing.Size(41, 16)
        Me.rdoSQL.TabIndex = 81
        Me.rdoSQL.TabStop = True
        Me.rdoSQL.Text = "SQL"
        Me.rdoSQL.UseVisualStyleBackColor = True
        '
        'rdoMDX
        '
        Me.rdoMDX.AutoSize = True
        Me.rdoMDX.Location = New System.Drawing.Point(444, 143)
        Me.rdoMDX.Name = "rdoMDX"
        Me.rdoMDX.Size = New System.Drawing.Size(41, 16)
        Me.rdoMDX.TabIndex = 80
        Me.rdoMDX.TabStop = True
        Me.rdoMDX.Text = "MDX"
        Me.rdoMDX.UseVisualStyleBackColor = True
        '
        'txtKPIName
        '
        Me.txtKPIName.Enabled = False
        Me.txtKPIName.Location = New System.Drawing.Point(103, 142)
        Me.txtKPIName.Name = "txtKPIName"
        Me.txtKPIName.Size = New System.Drawing.Size(264, 21)
        Me.txtKPIName.TabIndex = 79
        '
        'labKPI
        '
        Me.labKPI.AutoSize = True
        Me.labKPI.Location = New System.Drawing.Point(35, 117)
        Me.labKPI.Name = "labKPI"
        Me.labKPI.Size = New System.Drawing.Size(65, 12)
        Me.labKPI.TabIndex = 78
        Me.labKPI.Text = "选择指标："
        '
        'fUniqueKPI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(762, 703)
        Me.Controls.Add(Me.groupboxMDX)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.labTestTimeEnd)
        Me.Controls.Add(Me.labTestTimeStart)
        Me.Controls.Add(Me.labTestTime)
        Me.Controls.Add(Me.txtTestTimeEnd)
        Me.Controls.Add(Me.txtTestTimeStart)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.btnTest)
        Me.Controls.Add(Me.labKPIName)
        Me.Controls.Add(Me.cboKPIName)
        Me.Controls.Add(Me.btnAddKPI)
        Me.Controls.Add(Me.btnDelKPI)
        Me.Controls.Add(Me.GroupBoxSQL)
        Me.Controls.Add(Me.rdoSQL)
        Me.Controls.Add(Me.rdoMDX)
        Me.Controls.Add(Me.txtKPIName)
        Me.Controls.Add(Me.labKPI)
        Me.Controls.Add(Me.Frame3)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "fUniqueKPI"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "特殊指标设置"
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxSQL.ResumeLayout(False)
        Me.GroupBoxSQL.PerformLayout()
        Me.groupboxMDX.ResumeLayout(False)
        Me.groupboxMDX.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents duserpass As System.Windows.Forms.TextBox
    Public WithEvents dusername As System.Windows.Forms.TextBox
    Public WithEvents destserver As System.Windows.Forms.TextBox
    Public WithEvents Tdestdataname As System.Windows.Forms.TextBox
    Public WithEvents C_acctname As System.Windows.Forms.ComboBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents labTestTimeEnd As System.Windows.Forms.Label
    Friend WithEvents labTestTimeStart As System.Windows.Forms.Label
    Friend WithEvents labTestTime As System.Windows.Forms.Label
    Friend WithEvents txtTestTimeEnd As System.Windows.Forms.TextBox
    Friend WithEvents txtTestTimeStart As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents btnTest As System.Windows.Forms.Button
    Friend WithEvents labKPIName As System.Windows.Forms.Label
    Friend WithEvents cboKPIName As System.Windows.Forms.ComboBox
    Friend WithEvents btnAddKPI As System.Windows.Forms.Button
    Friend WithEvents btnDelKPI As System.Windows.Forms.Button
    Friend WithEvents GroupBoxSQL As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnGetConn As System.Windows.Forms.Button
    Friend WithEvents txtSQL As System.Windows.Forms.TextBox
    Friend WithEvents txtConn As System.Windows.Forms.TextBox
    Friend WithEvents labConn As System.Windows.Forms.Label
    Friend WithEvents rdoSQL As System.Windows.Forms.RadioButton
    Friend WithEvents rdoMDX As System.Windows.Forms.RadioButton
    Friend WithEvents txtKPIName As System.Windows.Forms.TextBox
    Friend WithEvents labKPI As System.Windows.Forms.Label
    Friend WithEvents groupboxMDX As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents tvwCube As System.Windows.Forms.TreeView
    Friend WithEvents cboCube As System.Windows.Forms.ComboBox
    Friend WithEvents labCube As System.Windows.Forms.Label
    Friend WithEvents txtMDXWhere As System.Windows.Forms.TextBox
    Friend WithEvents txtMDXFrom As System.Windows.Forms.TextBox
    Friend WithEvents txtMDXColumns As System.Windows.Forms.TextBox
    Friend WithEvents txtMDXRows As System.Windows.Forms.TextBox
    Friend WithEvents labMDXWhere As System.Windows.Forms.Label
    Friend WithEvents labMDXFrom As System.Windows.Forms.Label
    Friend WithEvents labMDXColumns As System.Windows.Forms.Label
    Friend WithEvents labMDXRows As System.Windows.Forms.Label
    Friend WithEvents labMDXSelect As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtMDXProvider As System.Windows.Forms.TextBox
    Friend WithEvents txtMDXServer As System.Windows.Forms.TextBox
    Friend WithEvents labMDXProvider As System.Windows.Forms.Label
    Friend WithEvents labMDXServer As System.Windows.Forms.Label
    Friend WithEvents BindingSource1 As System.Windows.Forms.BindingSource
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents txtOLAP As System.Windows.Forms.TextBox
    Friend WithEvents labOLAP As System.Windows.Forms.Label
    Friend WithEvents txtSelectedTag As System.Windows.Forms.TextBox
End Class
