<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmodiuser
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fmodiuser))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.b5 = New System.Windows.Forms.Button()
        Me.realname = New System.Windows.Forms.TextBox()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.username = New System.Windows.Forms.TextBox()
        Me.b3 = New System.Windows.Forms.Button()
        Me.b4 = New System.Windows.Forms.Button()
        Me.s_username = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(24, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(57, 17)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "用户名："
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(24, 32)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(73, 25)
        Me.Label12.TabIndex = 14
        Me.Label12.Text = "用户列表："
        '
        'b5
        '
        Me.b5.BackColor = System.Drawing.SystemColors.Control
        Me.b5.Cursor = System.Windows.Forms.Cursors.Default
        Me.b5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.b5.Location = New System.Drawing.Point(40, 256)
        Me.b5.Name = "b5"
        Me.b5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.b5.Size = New System.Drawing.Size(81, 25)
        Me.b5.TabIndex = 22
        Me.b5.Text = "删除"
        Me.b5.UseVisualStyleBackColor = False
        '
        'realname
        '
        Me.realname.AcceptsReturn = True
        Me.realname.BackColor = System.Drawing.SystemColors.Window
        Me.realname.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.realname.ForeColor = System.Drawing.SystemColors.WindowText
        Me.realname.Location = New System.Drawing.Point(96, 88)
        Me.realname.MaxLength = 0
        Me.realname.Name = "realname"
        Me.realname.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.realname.Size = New System.Drawing.Size(169, 21)
        Me.realname.TabIndex = 21
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(40, 136)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(81, 25)
        Me.Command1.TabIndex = 26
        Me.Command1.Text = "同步NT用户"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'Command4
        '
        Me.Command4.BackColor = System.Drawing.SystemColors.Control
        Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command4.Location = New System.Drawing.Point(40, 296)
        Me.Command4.Name = "Command4"
        Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command4.Size = New System.Drawing.Size(81, 25)
        Me.Command4.TabIndex = 19
        Me.Command4.Text = "退出"
        Me.Command4.UseVisualStyleBackColor = False
        '
        'username
        '
        Me.username.AcceptsReturn = True
        Me.username.BackColor = System.Drawing.SystemColors.Window
        Me.username.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.username.ForeColor = System.Drawing.SystemColors.WindowText
        Me.username.Location = New System.Drawing.Point(96, 56)
        Me.username.MaxLength = 0
        Me.username.Name = "username"
        Me.username.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.username.Size = New System.Drawing.Size(169, 21)
        Me.username.TabIndex = 18
        '
        'b3
        '
        Me.b3.BackColor = System.Drawing.SystemColors.Control
        Me.b3.Cursor = System.Windows.Forms.Cursors.Default
        Me.b3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.b3.Location = New System.Drawing.Point(40, 216)
        Me.b3.Name = "b3"
        Me.b3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.b3.Size = New System.Drawing.Size(81, 25)
        Me.b3.TabIndex = 17
        Me.b3.Text = "修改"
        Me.b3.UseVisualStyleBackColor = False
        '
        'b4
        '
        Me.b4.BackColor = System.Drawing.SystemColors.Control
        Me.b4.Cursor = System.Windows.Forms.Cursors.Default
        Me.b4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.b4.Location = New System.Drawing.Point(40, 176)
        Me.b4.Name = "b4"
        Me.b4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.b4.Size = New System.Drawing.Size(81, 25)
        Me.b4.TabIndex = 16
        Me.b4.Text = "新增"
        Me.b4.UseVisualStyleBackColor = False
        '
        's_username
        '
        Me.s_username.BackColor = System.Drawing.SystemColors.Window
        Me.s_username.Cursor = System.Windows.Forms.Cursors.Default
        Me.s_username.ForeColor = System.Drawing.SystemColors.WindowText
        Me.s_username.Location = New System.Drawing.Point(96, 32)
        Me.s_username.Name = "s_username"
        Me.s_username.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.s_username.Size = New System.Drawing.Size(169, 20)
        Me.s_username.TabIndex = 13
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(24, 96)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(65, 17)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "真实姓名："
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.Command1)
        Me.Frame1.Controls.Add(Me.Command4)
        Me.Frame1.Controls.Add(Me.b5)
        Me.Frame1.Controls.Add(Me.realname)
        Me.Frame1.Controls.Add(Me.username)
        Me.Frame1.Controls.Add(Me.b3)
        Me.Frame1.Controls.Add(Me.b4)
        Me.Frame1.Controls.Add(Me.s_username)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Controls.Add(Me.Label12)
        Me.Frame1.Enabled = False
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(12, 12)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(321, 337)
        Me.Frame1.TabIndex = 18
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "用户及菜单授权管理"
        '
        'TreeView1
        '
        Me.TreeView1.CheckBoxes = True
        Me.TreeView1.Location = New System.Drawing.Point(349, 13)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(251, 337)
        Me.TreeView1.TabIndex = 20
        '
        'fmodiuser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(616, 363)
        Me.Controls.Add(Me.TreeView1)
        Me.Controls.Add(Me.Frame1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "fmodiuser"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "用户管理"
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents b5 As System.Windows.Forms.Button
    Public WithEvents realname As System.Windows.Forms.TextBox
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Command4 As System.Windows.Forms.Button
    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents username As System.Windows.Forms.TextBox
    Public WithEvents b3 As System.Windows.Forms.Button
    Public WithEvents b4 As System.Windows.Forms.Button
    Public WithEvents s_username As System.Windows.Forms.ComboBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
End Class
