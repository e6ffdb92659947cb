<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fbudget_dimension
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fbudget_dimension))
        Me.Option2 = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.kmjj = New System.Windows.Forms.ComboBox
        Me.Command6 = New System.Windows.Forms.Button
        Me.Command5 = New System.Windows.Forms.Button
        Me.number = New System.Windows.Forms.TextBox
        Me.modi = New System.Windows.Forms.Button
        Me.del = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.c_cancel = New System.Windows.Forms.Button
        Me.c_ok = New System.Windows.Forms.Button
        Me.parent_Renamed = New System.Windows.Forms.TextBox
        Me.Command2 = New System.Windows.Forms.Button
        Me.Command1 = New System.Windows.Forms.Button
        Me.menuname = New System.Windows.Forms.TextBox
        Me.level = New System.Windows.Forms.TextBox
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.TreeView2 = New System.Windows.Forms.TreeView
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripMenuItem
        Me.C_acctname = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripMenuItem关闭 = New System.Windows.Forms.ToolStripMenuItem
        CType(Me.Option2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(13, 31)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(121, 17)
        Me.Label12.TabIndex = 60
        Me.Label12.Text = "预算维度："
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(365, 31)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(113, 17)
        Me.Label13.TabIndex = 57
        Me.Label13.Text = "维度明细:"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(301, 349)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(65, 17)
        Me.Label4.TabIndex = 52
        Me.Label4.Text = "维度代码："
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(302, 381)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(65, 12)
        Me.Label8.TabIndex = 45
        Me.Label8.Text = "父级维度："
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(12, 380)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(66, 18)
        Me.Label2.TabIndex = 40
        Me.Label2.Text = "维度级别："
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(12, 348)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(65, 17)
        Me.Label1.TabIndex = 39
        Me.Label1.Text = "维度名称："
        '
        'kmjj
        '
        Me.kmjj.BackColor = System.Drawing.SystemColors.Window
        Me.kmjj.Cursor = System.Windows.Forms.Cursors.Default
        Me.kmjj.Enabled = False
        Me.kmjj.ForeColor = System.Drawing.SystemColors.WindowText
        Me.kmjj.Location = New System.Drawing.Point(492, 311)
        Me.kmjj.Name = "kmjj"
        Me.kmjj.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.kmjj.Size = New System.Drawing.Size(120, 20)
        Me.kmjj.TabIndex = 59
        Me.kmjj.Visible = False
        '
        'Command6
        '
        Me.Command6.BackColor = System.Drawing.SystemColors.Control
        Me.Command6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command6.Enabled = False
        Me.Command6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command6.Location = New System.Drawing.Point(292, 175)
        Me.Command6.Name = "Command6"
        Me.Command6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command6.Size = New System.Drawing.Size(57, 25)
        Me.Command6.TabIndex = 56
        Me.Command6.Text = "=>取消"
        Me.Command6.UseVisualStyleBackColor = False
        '
        'Command5
        '
        Me.Command5.BackColor = System.Drawing.SystemColors.Control
        Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command5.Enabled = False
        Me.Command5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command5.Location = New System.Drawing.Point(292, 103)
        Me.Command5.Name = "Command5"
        Me.Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command5.Size = New System.Drawing.Size(57, 25)
        Me.Command5.TabIndex = 55
        Me.Command5.Text = "<=分配"
        Me.Command5.UseVisualStyleBackColor = False
        '
        'number
        '
        Me.number.AcceptsReturn = True
        Me.number.BackColor = System.Drawing.SystemColors.Window
        Me.number.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.number.Enabled = False
        Me.number.ForeColor = System.Drawing.SystemColors.WindowText
        Me.number.Location = New System.Drawing.Point(373, 345)
        Me.number.MaxLength = 0
        Me.number.Name = "number"
        Me.number.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.number.Size = New System.Drawing.Size(196, 21)
        Me.number.TabIndex = 53
        '
        'modi
        '
        Me.modi.BackColor = System.Drawing.SystemColors.Control
        Me.modi.Cursor = System.Windows.Forms.Cursors.Default
        Me.modi.Enabled = False
        Me.modi.ForeColor = System.Drawing.SystemColors.ControlText
        Me.modi.Location = New System.Drawing.Point(221, 308)
        Me.modi.Name = "modi"
        Me.modi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.modi.Size = New System.Drawing.Size(89, 25)
        Me.modi.TabIndex = 50
        Me.modi.Text = "编辑维度"
        Me.modi.UseVisualStyleBackColor = False
        '
        'del
        '
        Me.del.BackColor = System.Drawing.SystemColors.Control
        Me.del.Cursor = System.Windows.Forms.Cursors.Default
        Me.del.Enabled = False
        Me.del.ForeColor = System.Drawing.SystemColors.ControlText
        Me.del.Location = New System.Drawing.Point(327, 308)
        Me.del.Name = "del"
        Me.del.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.del.Size = New System.Drawing.Size(89, 25)
        Me.del.TabIndex = 49
        Me.del.Text = "删除维度"
        Me.del.UseVisualStyleBackColor = False
        '
        'c_cancel
        '
        Me.c_cancel.BackColor = System.Drawing.SystemColors.Control
        Me.c_cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.c_cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c_cancel.Location = New System.Drawing.Point(247, 411)
        Me.c_cancel.Name = "c_cancel"
        Me.c_cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.c_cancel.Size = New System.Drawing.Size(89, 25)
        Me.c_cancel.TabIndex = 48
        Me.c_cancel.Text = "取消"
        Me.c_cancel.UseVisualStyleBackColor = False
        '
        'c_ok
        '
        Me.c_ok.BackColor = System.Drawing.SystemColors.Control
        Me.c_ok.Cursor = System.Windows.Forms.Cursors.Default
        Me.c_ok.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c_ok.Location = New System.Drawing.Point(143, 411)
        Me.c_ok.Name = "c_ok"
        Me.c_ok.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.c_ok.Size = New System.Drawing.Size(89, 25)
        Me.c_ok.TabIndex = 47
        Me.c_ok.Text = "确定"
        Me.c_ok.UseVisualStyleBackColor = False
        '
        'parent_Renamed
        '
        Me.parent_Renamed.AcceptsReturn = True
        Me.parent_Renamed.BackColor = System.Drawing.SystemColors.Window
        Me.parent_Renamed.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.parent_Renamed.ForeColor = System.Drawing.SystemColors.WindowText
        Me.parent_Renamed.Location = New System.Drawing.Point(373, 377)
        Me.parent_Renamed.MaxLength = 0
        Me.parent_Renamed.Name = "parent_Renamed"
        Me.parent_Renamed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.parent_Renamed.Size = New System.Drawing.Size(196, 21)
        Me.parent_Renamed.TabIndex = 46
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.SystemColors.Control
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.Enabled = False
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(119, 308)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(89, 25)
        Me.Command2.TabIndex = 44
        Me.Command2.Text = "增加下级维度"
        Me.Command2.UseVisualStyleBackColor = False
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.Enabled = False
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(13, 308)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(89, 25)
        Me.Command1.TabIndex = 43
        Me.Command1.Text = "增加同级维度"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'menuname
        '
        Me.menuname.AcceptsReturn = True
        Me.menuname.BackColor = System.Drawing.SystemColors.Window
        Me.menuname.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.menuname.ForeColor = System.Drawing.SystemColors.WindowText
        Me.menuname.Location = New System.Drawing.Point(84, 345)
        Me.menuname.MaxLength = 0
        Me.menuname.Name = "menuname"
        Me.menuname.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.menuname.Size = New System.Drawing.Size(195, 21)
        Me.menuname.TabIndex = 42
        '
        'level
        '
        Me.level.AcceptsReturn = True
        Me.level.BackColor = System.Drawing.SystemColors.Window
        Me.level.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.level.ForeColor = System.Drawing.SystemColors.WindowText
        Me.level.Location = New System.Drawing.Point(84, 377)
        Me.level.MaxLength = 0
        Me.level.Name = "level"
        Me.level.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.level.Size = New System.Drawing.Size(196, 21)
        Me.level.TabIndex = 41
        '
        'TreeView1
        '
        Me.TreeView1.AllowDrop = True
        Me.TreeView1.CheckBoxes = True
        Me.TreeView1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.TreeView1.Location = New System.Drawing.Point(12, 47)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(265, 255)
        Me.TreeView1.TabIndex = 61
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem2, Me.ToolStripMenuItem3})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(143, 70)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(142, 22)
        Me.ToolStripMenuItem1.Text = "增加下级维度"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(142, 22)
        Me.ToolStripMenuItem2.Text = "编辑维度"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(142, 22)
        Me.ToolStripMenuItem3.Text = "删除维度"
        '
        'TreeView2
        '
        Me.TreeView2.CheckBoxes = True
        Me.TreeView2.Location = New System.Drawing.Point(365, 49)
        Me.TreeView2.Name = "TreeView2"
        Me.TreeView2.Size = New System.Drawing.Size(239, 255)
        Me.TreeView2.TabIndex = 62
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripTextBox1, Me.C_acctname, Me.ToolStripMenuItem关闭})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(626, 24)
        Me.MenuStrip1.TabIndex = 83
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ToolStripTextBox1
        '
        Me.ToolStripTextBox1.Enabled = False
        Me.ToolStripTextBox1.Name = "ToolStripTextBox1"
        Me.ToolStripTextBox1.Size = New System.Drawing.Size(77, 20)
        Me.ToolStripTextBox1.Text = "选择帐套："
        '
        'C_acctname
        '
        Me.C_acctname.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.C_acctname.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.C_acctname.Name = "C_acctname"
        Me.C_acctname.Size = New System.Drawing.Size(123, 20)
        '
        'ToolStripMenuItem关闭
        '
        Me.ToolStripMenuItem关闭.Name = "ToolStripMenuItem关闭"
        Me.ToolStripMenuItem关闭.Size = New System.Drawing.Size(41, 20)
        Me.ToolStripMenuItem关闭.Text = "关闭"
        '
        'fbudget_dimension
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(626, 448)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.TreeView2)
        Me.Controls.Add(Me.TreeView1)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.kmjj)
        Me.Controls.Add(Me.Command6)
        Me.Controls.Add(Me.Command5)
        Me.Controls.Add(Me.number)
        Me.Controls.Add(Me.modi)
        Me.Controls.Add(Me.del)
        Me.Controls.Add(Me.c_cancel)
        Me.Controls.Add(Me.c_ok)
        Me.Controls.Add(Me.parent_Renamed)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.menuname)
        Me.Controls.Add(Me.level)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "fbudget_dimension"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "预算维度（责任中心）设置"
        CType(Me.Option2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents Option2 As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents kmjj As System.Windows.Forms.ComboBox
    Public WithEvents Command6 As System.Windows.Forms.Button
    Public WithEvents Command5 As System.Windows.Forms.Button
    Public WithEvents number As System.Windows.Forms.TextBox
    Public WithEvents modi As System.Windows.Forms.Button
    Public WithEvents del As System.Windows.Forms.Button
    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents c_cancel As System.Windows.Forms.Button
    Public WithEvents c_ok As System.Windows.Forms.Button
    Public WithEvents parent_Renamed As System.Windows.Forms.TextBox
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents menuname As System.Windows.Forms.TextBox
    Public WithEvents level As System.Windows.Forms.TextBox
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents TreeView2 As System.Windows.Forms.TreeView
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStripTextBox1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents C_acctname As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripMenuItem关闭 As System.Windows.Forms.ToolStripMenuItem
End Class
