<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class dwdataconn
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents duserpass As System.Windows.Forms.TextBox
	Public WithEvents dusername As System.Windows.Forms.TextBox
	Public WithEvents destserver As System.Windows.Forms.TextBox
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents nextbutton As System.Windows.Forms.Button
	Public WithEvents CancelButton_Renamed As System.Windows.Forms.Button
	Public WithEvents OKButton As System.Windows.Forms.Button
	Public WithEvents Line1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(dwdataconn))
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.Command1 = New System.Windows.Forms.Button
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me.duserpass = New System.Windows.Forms.TextBox
		Me.dusername = New System.Windows.Forms.TextBox
		Me.destserver = New System.Windows.Forms.TextBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.nextbutton = New System.Windows.Forms.Button
		Me.CancelButton_Renamed = New System.Windows.Forms.Button
		Me.OKButton = New System.Windows.Forms.Button
		Me.Line1 = New System.Windows.Forms.Label
		Me.Frame2.SuspendLayout()
		Me.SuspendLayout()
		Me.ToolTip1.Active = True
		Me.Text = "POWER-BI企业决策分析系统用户注册"
		Me.ClientSize = New System.Drawing.Size(484, 288)
		Me.Location = New System.Drawing.Point(185, 251)
		Me.Icon = CType(resources.GetObject("dwdataconn.Icon"), System.Drawing.Icon)
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
		Me.ControlBox = True
		Me.Enabled = True
		Me.KeyPreview = False
		Me.MaximizeBox = True
		Me.MinimizeBox = True
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = True
		Me.HelpButton = False
		Me.WindowState = System.Windows.Forms.FormWindowState.Normal
		Me.Name = "dwdataconn"
		Me.Command1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Command1.Text = "ETL调度"
		Me.Command1.Size = New System.Drawing.Size(81, 25)
		Me.Command1.Location = New System.Drawing.Point(152, 240)
		Me.Command1.TabIndex = 4
		Me.Command1.BackColor = System.Drawing.SystemColors.Control
		Me.Command1.CausesValidation = True
		Me.Command1.Enabled = True
		Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command1.TabStop = True
		Me.Command1.Name = "Command1"
		Me.Frame2.Text = "数据仓库连接测试"
		Me.Frame2.Size = New System.Drawing.Size(409, 177)
		Me.Frame2.Location = New System.Drawing.Point(40, 24)
		Me.Frame2.TabIndex = 6
		Me.Frame2.BackColor = System.Drawing.SystemColors.Control
		Me.Frame2.Enabled = True
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Visible = True
		Me.Frame2.Name = "Frame2"
		Me.duserpass.AutoSize = False
		Me.duserpass.Size = New System.Drawing.Size(145, 25)
		Me.duserpass.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.duserpass.Location = New System.Drawing.Point(192, 136)
		Me.duserpass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.duserpass.TabIndex = 2
		Me.duserpass.AcceptsReturn = True
		Me.duserpass.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.duserpass.BackColor = System.Drawing.SystemColors.Window
		Me.duserpass.CausesValidation = True
		Me.duserpass.Enabled = True
		Me.duserpass.ForeColor = System.Drawing.SystemColors.WindowText
		Me.duserpass.HideSelection = True
		Me.duserpass.ReadOnly = False
		Me.duserpass.MaxLength = 0
		Me.duserpass.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.duserpass.MultiLine = False
		Me.duserpass.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.duserpass.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.duserpass.TabStop = True
		Me.duserpass.Visible = True
		Me.duserpass.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.duserpass.Name = "duserpass"
		Me.dusername.AutoSize = False
		Me.dusername.Enabled = False
		Me.dusername.Size = New System.Drawing.Size(145, 25)
		Me.dusername.Location = New System.Drawing.Point(192, 96)
		Me.dusername.TabIndex = 1
		Me.dusername.Text = "sa"
		Me.dusername.AcceptsReturn = True
		Me.dusername.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.dusername.BackColor = System.Drawing.SystemColors.Window
		Me.dusername.CausesValidation = True
		Me.dusername.ForeColor = System.Drawing.SystemColors.WindowText
		Me.dusername.HideSelection = True
		Me.dusername.ReadOnly = False
		Me.dusername.MaxLength = 0
		Me.dusername.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.dusername.MultiLine = False
		Me.dusername.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.dusername.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.dusername.TabStop = True
		Me.dusername.Visible = True
		Me.dusername.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.dusername.Name = "dusername"
		Me.destserver.AutoSize = False
		Me.destserver.Size = New System.Drawing.Size(145, 25)
		Me.destserver.Location = New System.Drawing.Point(192, 56)
		Me.destserver.TabIndex = 0
		Me.destserver.AcceptsReturn = True
		Me.destserver.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.destserver.BackColor = System.Drawing.SystemColors.Window
		Me.destserver.CausesValidation = True
		Me.destserver.Enabled = True
		Me.destserver.ForeColor = System.Drawing.SystemColors.WindowText
		Me.destserver.HideSelection = True
		Me.destserver.ReadOnly = False
		Me.destserver.MaxLength = 0
		Me.destserver.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.destserver.MultiLine = False
		Me.destserver.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.destserver.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.destserver.TabStop = True
		Me.destserver.Visible = True
		Me.destserver.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.destserver.Name = "destserver"
		Me.Label1.Text = "提示：数据仓库安装在哪台电脑上？"
		Me.Label1.ForeColor = System.Drawing.Color.FromArgb(192, 0, 0)
		Me.Label1.Size = New System.Drawing.Size(241, 17)
		Me.Label1.Location = New System.Drawing.Point(80, 24)
		Me.Label1.TabIndex = 11
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Enabled = True
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.UseMnemonic = True
		Me.Label1.Visible = True
		Me.Label1.AutoSize = False
		Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Label1.Name = "Label1"
		Me.Label4.Text = "服务器名称："
		Me.Label4.Size = New System.Drawing.Size(81, 25)
		Me.Label4.Location = New System.Drawing.Point(80, 64)
		Me.Label4.TabIndex = 10
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.Label4.BackColor = System.Drawing.SystemColors.Control
		Me.Label4.Enabled = True
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.UseMnemonic = True
		Me.Label4.Visible = True
		Me.Label4.AutoSize = False
		Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Label4.Name = "Label4"
		Me.Label3.Text = "用户名："
		Me.Label3.Size = New System.Drawing.Size(81, 25)
		Me.Label3.Location = New System.Drawing.Point(80, 104)
		Me.Label3.TabIndex = 9
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Enabled = True
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.UseMnemonic = True
		Me.Label3.Visible = True
		Me.Label3.AutoSize = False
		Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Label3.Name = "Label3"
		Me.Label2.Text = "密码："
		Me.Label2.Size = New System.Drawing.Size(81, 25)
		Me.Label2.Location = New System.Drawing.Point(80, 144)
		Me.Label2.TabIndex = 8
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Enabled = True
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.UseMnemonic = True
		Me.Label2.Visible = True
		Me.Label2.AutoSize = False
		Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Label2.Name = "Label2"
		Me.nextbutton.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.nextbutton.Text = "注册"
		Me.nextbutton.Size = New System.Drawing.Size(81, 25)
		Me.nextbutton.Location = New System.Drawing.Point(264, 240)
		Me.nextbutton.TabIndex = 5
		Me.nextbutton.BackColor = System.Drawing.SystemColors.Control
		Me.nextbutton.CausesValidation = True
		Me.nextbutton.Enabled = True
		Me.nextbutton.ForeColor = System.Drawing.SystemColors.ControlText
		Me.nextbutton.Cursor = System.Windows.Forms.Cursors.Default
		Me.nextbutton.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.nextbutton.TabStop = True
		Me.nextbutton.Name = "nextbutton"
		Me.CancelButton_Renamed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.CancelButton = Me.CancelButton_Renamed
		Me.CancelButton_Renamed.Text = "退出"
		Me.CancelButton_Renamed.Size = New System.Drawing.Size(81, 25)
		Me.CancelButton_Renamed.Location = New System.Drawing.Point(368, 240)
		Me.CancelButton_Renamed.TabIndex = 7
		Me.CancelButton_Renamed.BackColor = System.Drawing.SystemColors.Control
		Me.CancelButton_Renamed.CausesValidation = True
		Me.CancelButton_Renamed.Enabled = True
		Me.CancelButton_Renamed.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CancelButton_Renamed.Cursor = System.Windows.Forms.Cursors.Default
		Me.CancelButton_Renamed.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CancelButton_Renamed.TabStop = True
		Me.CancelButton_Renamed.Name = "CancelButton_Renamed"
		Me.OKButton.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.OKButton.Text = "测试连接"
		Me.AcceptButton = Me.OKButton
		Me.OKButton.Size = New System.Drawing.Size(81, 25)
		Me.OKButton.Location = New System.Drawing.Point(40, 240)
		Me.OKButton.TabIndex = 3
		Me.OKButton.BackColor = System.Drawing.SystemColors.Control
		Me.OKButton.CausesValidation = True
		Me.OKButton.Enabled = True
		Me.OKButton.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OKButton.Cursor = System.Windows.Forms.Cursors.Default
		Me.OKButton.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OKButton.TabStop = True
		Me.OKButton.Name = "OKButton"
		Me.Line1.BackColor = System.Drawing.SystemColors.WindowText
		Me.Line1.Visible = True
		Me.Line1.Location = New System.Drawing.Point(0, 224)
		Me.Line1.Size = New System.Drawing.Size(488, 1)
		Me.Line1.Name = "Line1"
		Me.Controls.Add(Command1)
		Me.Controls.Add(Frame2)
		Me.Controls.Add(nextbutton)
		Me.Controls.Add(CancelButton_Renamed)
		Me.Controls.Add(OKButton)
		Me.Controls.Add(Line1)
		Me.Frame2.Controls.Add(duserpass)
		Me.Frame2.Controls.Add(dusername)
		Me.Frame2.Controls.Add(destserver)
		Me.Frame2.Controls.Add(Label1)
		Me.Frame2.Controls.Add(Label4)
		Me.Frame2.Controls.Add(Label3)
		Me.Frame2.Controls.Add(Label2)
		Me.Frame2.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region
End Class
