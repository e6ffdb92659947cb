<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class load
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(load))
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.rpservername = New System.Windows.Forms.TextBox
        Me.Label132 = New System.Windows.Forms.Label
        Me.tbdwname = New System.Windows.Forms.TextBox
        Me.tbpassword = New System.Windows.Forms.TextBox
        Me.Label133 = New System.Windows.Forms.Label
        Me.tbport = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.dwservername = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(123, 176)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(55, 23)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "连接"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(201, 176)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(62, 23)
        Me.Button2.TabIndex = 2
        Me.Button2.Text = "退出"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(43, 21)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(77, 12)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "报表服务器："
        '
        'rpservername
        '
        Me.rpservername.Location = New System.Drawing.Point(126, 18)
        Me.rpservername.Name = "rpservername"
        Me.rpservername.Size = New System.Drawing.Size(138, 21)
        Me.rpservername.TabIndex = 21
        Me.rpservername.Text = "localhost"
        '
        'Label132
        '
        Me.Label132.AutoSize = True
        Me.Label132.Location = New System.Drawing.Point(30, 120)
        Me.Label132.Name = "Label132"
        Me.Label132.Size = New System.Drawing.Size(89, 12)
        Me.Label132.TabIndex = 19
        Me.Label132.Text = "数据仓库名称："
        '
        'tbdwname
        '
        Me.tbdwname.Enabled = False
        Me.tbdwname.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.tbdwname.Location = New System.Drawing.Point(125, 117)
        Me.tbdwname.Name = "tbdwname"
        Me.tbdwname.Size = New System.Drawing.Size(138, 21)
        Me.tbdwname.TabIndex = 16
        Me.tbdwname.Text = "bramelin_kd_k3_dw"
        '
        'tbpassword
        '
        Me.tbpassword.Location = New System.Drawing.Point(124, 149)
        Me.tbpassword.Name = "tbpassword"
        Me.tbpassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.tbpassword.Size = New System.Drawing.Size(139, 21)
        Me.tbpassword.TabIndex = 15
        '
        'Label133
        '
        Me.Label133.AutoSize = True
        Me.Label133.Location = New System.Drawing.Point(65, 152)
        Me.Label133.Name = "Label133"
        Me.Label133.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label133.Size = New System.Drawing.Size(53, 12)
        Me.Label133.TabIndex = 17
        Me.Label133.Text = "sa密码："
        '
        'tbport
        '
        Me.tbport.Location = New System.Drawing.Point(125, 48)
        Me.tbport.Name = "tbport"
        Me.tbport.Size = New System.Drawing.Size(139, 21)
        Me.tbport.TabIndex = 22
        Me.tbport.Text = "8085"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(19, 54)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(101, 12)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "报表服务器端口："
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(19, 89)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(101, 12)
        Me.Label2.TabIndex = 24
        Me.Label2.Text = "数据仓库服务器："
        '
        'dwservername
        '
        Me.dwservername.Location = New System.Drawing.Point(125, 86)
        Me.dwservername.Name = "dwservername"
        Me.dwservername.Size = New System.Drawing.Size(138, 21)
        Me.dwservername.TabIndex = 25
        Me.dwservername.Text = "localhost"
        '
        'load
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(303, 230)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.dwservername)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.tbport)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.rpservername)
        Me.Controls.Add(Me.Label132)
        Me.Controls.Add(Me.tbdwname)
        Me.Controls.Add(Me.tbpassword)
        Me.Controls.Add(Me.Label133)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "load"
        Me.Text = "登陆界面"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents rpservername As System.Windows.Forms.TextBox
    Friend WithEvents Label132 As System.Windows.Forms.Label
    Friend WithEvents tbdwname As System.Windows.Forms.TextBox
    Friend WithEvents tbpassword As System.Windows.Forms.TextBox
    Friend WithEvents Label133 As System.Windows.Forms.Label
    Friend WithEvents tbport As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dwservername As System.Windows.Forms.TextBox
End Class
