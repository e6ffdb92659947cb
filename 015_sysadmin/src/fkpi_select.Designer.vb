<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fkpi_select
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fkpi_select))
        Me.tdescription = New System.Windows.Forms.RichTextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.tformular = New System.Windows.Forms.RichTextBox
        Me.OKButton = New System.Windows.Forms.Button
        Me.CancelButton_Renamed = New System.Windows.Forms.Button
        Me.tname = New System.Windows.Forms.TextBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tnumber = New System.Windows.Forms.TextBox
        Me.TreeView2 = New System.Windows.Forms.TreeView
        Me.SuspendLayout()
        '
        'tdescription
        '
        Me.tdescription.Location = New System.Drawing.Point(196, 121)
        Me.tdescription.Name = "tdescription"
        Me.tdescription.Size = New System.Drawing.Size(201, 105)
        Me.tdescription.TabIndex = 16
        Me.tdescription.Text = ""
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(204, 57)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(57, 17)
        Me.Label1.TabIndex = 21
        Me.Label1.Text = "指标名称:"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(204, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(65, 17)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "指标代码:"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(204, 233)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(65, 17)
        Me.Label11.TabIndex = 19
        Me.Label11.Text = "计算公式:"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(12, 9)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(113, 17)
        Me.Label13.TabIndex = 18
        Me.Label13.Text = "标准指标："
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.SystemColors.Control
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(204, 105)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(65, 17)
        Me.Label18.TabIndex = 17
        Me.Label18.Text = "指标说明："
        '
        'tformular
        '
        Me.tformular.Location = New System.Drawing.Point(196, 249)
        Me.tformular.Name = "tformular"
        Me.tformular.Size = New System.Drawing.Size(201, 97)
        Me.tformular.TabIndex = 15
        Me.tformular.Text = ""
        '
        'OKButton
        '
        Me.OKButton.BackColor = System.Drawing.SystemColors.Control
        Me.OKButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.OKButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OKButton.Location = New System.Drawing.Point(105, 362)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OKButton.Size = New System.Drawing.Size(73, 25)
        Me.OKButton.TabIndex = 23
        Me.OKButton.Text = "确定"
        Me.OKButton.UseVisualStyleBackColor = False
        '
        'CancelButton_Renamed
        '
        Me.CancelButton_Renamed.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton_Renamed.Cursor = System.Windows.Forms.Cursors.Default
        Me.CancelButton_Renamed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CancelButton_Renamed.Location = New System.Drawing.Point(206, 362)
        Me.CancelButton_Renamed.Name = "CancelButton_Renamed"
        Me.CancelButton_Renamed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CancelButton_Renamed.Size = New System.Drawing.Size(73, 25)
        Me.CancelButton_Renamed.TabIndex = 22
        Me.CancelButton_Renamed.Text = "取消"
        Me.CancelButton_Renamed.UseVisualStyleBackColor = False
        '
        'tname
        '
        Me.tname.AcceptsReturn = True
        Me.tname.BackColor = System.Drawing.SystemColors.Window
        Me.tname.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tname.Enabled = False
        Me.tname.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tname.Location = New System.Drawing.Point(196, 73)
        Me.tname.MaxLength = 0
        Me.tname.Name = "tname"
        Me.tname.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tname.Size = New System.Drawing.Size(129, 21)
        Me.tname.TabIndex = 13
        '
        'tnumber
        '
        Me.tnumber.AcceptsReturn = True
        Me.tnumber.BackColor = System.Drawing.SystemColors.Window
        Me.tnumber.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tnumber.Enabled = False
        Me.tnumber.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tnumber.Location = New System.Drawing.Point(196, 25)
        Me.tnumber.MaxLength = 0
        Me.tnumber.Name = "tnumber"
        Me.tnumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tnumber.Size = New System.Drawing.Size(129, 21)
        Me.tnumber.TabIndex = 12
        '
        'TreeView2
        '
        Me.TreeView2.Location = New System.Drawing.Point(14, 29)
        Me.TreeView2.Name = "TreeView2"
        Me.TreeView2.Size = New System.Drawing.Size(176, 317)
        Me.TreeView2.TabIndex = 24
        '
        'fkpi_select
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(408, 408)
        Me.Controls.Add(Me.TreeView2)
        Me.Controls.Add(Me.tdescription)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.tformular)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.CancelButton_Renamed)
        Me.Controls.Add(Me.tname)
        Me.Controls.Add(Me.tnumber)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "fkpi_select"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "指标选择"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
	Public WithEvents tdescription As System.Windows.Forms.RichTextBox
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents Label13 As System.Windows.Forms.Label
	Public WithEvents Label18 As System.Windows.Forms.Label
	Public WithEvents tformular As System.Windows.Forms.RichTextBox
	Public WithEvents OKButton As System.Windows.Forms.Button
	Public WithEvents CancelButton_Renamed As System.Windows.Forms.Button
	Public WithEvents tname As System.Windows.Forms.TextBox
	Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents tnumber As System.Windows.Forms.TextBox
	Friend WithEvents TreeView2 As System.Windows.Forms.TreeView
#End Region
End Class
