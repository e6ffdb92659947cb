<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChooseAcctName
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChooseAcctName))
        Me.labAcctNameServer = New System.Windows.Forms.Label
        Me.labAcctNameUsername = New System.Windows.Forms.Label
        Me.labAcctNamePassword = New System.Windows.Forms.Label
        Me.labAcctName = New System.Windows.Forms.Label
        Me.cboAcctName = New System.Windows.Forms.ComboBox
        Me.txtAcctNameServer = New System.Windows.Forms.TextBox
        Me.txtAcctNameUsername = New System.Windows.Forms.TextBox
        Me.txtAcctNamePassword = New System.Windows.Forms.TextBox
        Me.btnAcctNameConn = New System.Windows.Forms.Button
        Me.btnFrmProject = New System.Windows.Forms.Button
        Me.btnFrmRpt_right = New System.Windows.Forms.Button
        Me.btnFrmRpt_format = New System.Windows.Forms.Button
        Me.btnFrmReport = New System.Windows.Forms.Button
        Me.txtAcctNameDw = New System.Windows.Forms.TextBox
        Me.labAcctNameDw = New System.Windows.Forms.Label
        Me.btnExit = New System.Windows.Forms.Button
        Me.txtOlap = New System.Windows.Forms.TextBox
        Me.labOlap = New System.Windows.Forms.Label
        Me.txtOlapServer = New System.Windows.Forms.TextBox
        Me.labOlapServer = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'labAcctNameServer
        '
        Me.labAcctNameServer.AutoSize = True
        Me.labAcctNameServer.Location = New System.Drawing.Point(91, 30)
        Me.labAcctNameServer.Name = "labAcctNameServer"
        Me.labAcctNameServer.Size = New System.Drawing.Size(53, 12)
        Me.labAcctNameServer.TabIndex = 0
        Me.labAcctNameServer.Text = "服务器："
        '
        'labAcctNameUsername
        '
        Me.labAcctNameUsername.AutoSize = True
        Me.labAcctNameUsername.Location = New System.Drawing.Point(91, 63)
        Me.labAcctNameUsername.Name = "labAcctNameUsername"
        Me.labAcctNameUsername.Size = New System.Drawing.Size(53, 12)
        Me.labAcctNameUsername.TabIndex = 1
        Me.labAcctNameUsername.Text = "用户名："
        '
        'labAcctNamePassword
        '
        Me.labAcctNamePassword.AutoSize = True
        Me.labAcctNamePassword.Location = New System.Drawing.Point(91, 94)
        Me.labAcctNamePassword.Name = "labAcctNamePassword"
        Me.labAcctNamePassword.Size = New System.Drawing.Size(41, 12)
        Me.labAcctNamePassword.TabIndex = 2
        Me.labAcctNamePassword.Text = "密码："
        '
        'labAcctName
        '
        Me.labAcctName.AutoSize = True
        Me.labAcctName.Location = New System.Drawing.Point(68, 164)
        Me.labAcctName.Name = "labAcctName"
        Me.labAcctName.Size = New System.Drawing.Size(65, 12)
        Me.labAcctName.TabIndex = 3
        Me.labAcctName.Text = "选择帐套："
        '
        'cboAcctName
        '
        Me.cboAcctName.FormattingEnabled = True
        Me.cboAcctName.Location = New System.Drawing.Point(156, 164)
        Me.cboAcctName.Name = "cboAcctName"
        Me.cboAcctName.Size = New System.Drawing.Size(256, 20)
        Me.cboAcctName.TabIndex = 4
        '
        'txtAcctNameServer
        '
        Me.txtAcctNameServer.Location = New System.Drawing.Point(156, 27)
        Me.txtAcctNameServer.Name = "txtAcctNameServer"
        Me.txtAcctNameServer.Size = New System.Drawing.Size(245, 21)
        Me.txtAcctNameServer.TabIndex = 5
        '
        'txtAcctNameUsername
        '
        Me.txtAcctNameUsername.Location = New System.Drawing.Point(157, 60)
        Me.txtAcctNameUsername.Name = "txtAcctNameUsername"
        Me.txtAcctNameUsername.Size = New System.Drawing.Size(161, 21)
        Me.txtAcctNameUsername.TabIndex = 6
        '
        'txtAcctNamePassword
        '
        Me.txtAcctNamePassword.Location = New System.Drawing.Point(157, 91)
        Me.txtAcctNamePassword.Name = "txtAcctNamePassword"
        Me.txtAcctNamePassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtAcctNamePassword.Size = New System.Drawing.Size(244, 21)
        Me.txtAcctNamePassword.TabIndex = 7
        '
        'btnAcctNameConn
        '
        Me.btnAcctNameConn.Location = New System.Drawing.Point(189, 125)
        Me.btnAcctNameConn.Name = "btnAcctNameConn"
        Me.btnAcctNameConn.Size = New System.Drawing.Size(75, 23)
        Me.btnAcctNameConn.TabIndex = 8
        Me.btnAcctNameConn.Text = "连接"
        Me.btnAcctNameConn.UseVisualStyleBackColor = True
        '
        'btnFrmProject
        '
        Me.btnFrmProject.Location = New System.Drawing.Point(69, 304)
        Me.btnFrmProject.Name = "btnFrmProject"
        Me.btnFrmProject.Size = New System.Drawing.Size(75, 23)
        Me.btnFrmProject.TabIndex = 9
        Me.btnFrmProject.Text = "方案设置"
        Me.btnFrmProject.UseVisualStyleBackColor = True
        '
        'btnFrmRpt_right
        '
        Me.btnFrmRpt_right.Location = New System.Drawing.Point(165, 304)
        Me.btnFrmRpt_right.Name = "btnFrmRpt_right"
        Me.btnFrmRpt_right.Size = New System.Drawing.Size(75, 23)
        Me.btnFrmRpt_right.TabIndex = 10
        Me.btnFrmRpt_right.Text = "权限设置"
        Me.btnFrmRpt_right.UseVisualStyleBackColor = True
        '
        'btnFrmRpt_format
        '
        Me.btnFrmRpt_format.Location = New System.Drawing.Point(265, 304)
        Me.btnFrmRpt_format.Name = "btnFrmRpt_format"
        Me.btnFrmRpt_format.Size = New System.Drawing.Size(75, 23)
        Me.btnFrmRpt_format.TabIndex = 11
        Me.btnFrmRpt_format.Text = "格式设置"
        Me.btnFrmRpt_format.UseVisualStyleBackColor = True
        '
        'btnFrmReport
        '
        Me.btnFrmReport.Location = New System.Drawing.Point(366, 304)
        Me.btnFrmReport.Name = "btnFrmReport"
        Me.btnFrmReport.Size = New System.Drawing.Size(75, 23)
        Me.btnFrmReport.TabIndex = 12
        Me.btnFrmReport.Text = "生成报告"
        Me.btnFrmReport.UseVisualStyleBackColor = True
        '
        'txtAcctNameDw
        '
        Me.txtAcctNameDw.Location = New System.Drawing.Point(156, 193)
        Me.txtAcctNameDw.Name = "txtAcctNameDw"
        Me.txtAcctNameDw.Size = New System.Drawing.Size(256, 21)
        Me.txtAcctNameDw.TabIndex = 14
        '
        'labAcctNameDw
        '
        Me.labAcctNameDw.AutoSize = True
        Me.labAcctNameDw.Location = New System.Drawing.Point(68, 193)
        Me.labAcctNameDw.Name = "labAcctNameDw"
        Me.labAcctNameDw.Size = New System.Drawing.Size(65, 12)
        Me.labAcctNameDw.TabIndex = 13
        Me.labAcctNameDw.Text = "数据仓库："
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(289, 125)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(75, 23)
        Me.btnExit.TabIndex = 15
        Me.btnExit.Text = "退出"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'txtOlap
        '
        Me.txtOlap.Location = New System.Drawing.Point(156, 223)
        Me.txtOlap.Name = "txtOlap"
        Me.txtOlap.Size = New System.Drawing.Size(256, 21)
        Me.txtOlap.TabIndex = 17
        '
        'labOlap
        '
        Me.labOlap.AutoSize = True
        Me.labOlap.Location = New System.Drawing.Point(49, 223)
        Me.labOlap.Name = "labOlap"
        Me.labOlap.Size = New System.Drawing.Size(101, 12)
        Me.labOlap.TabIndex = 16
        Me.labOlap.Text = "OLAP多维数据库："
        '
        'txtOlapServer
        '
        Me.txtOlapServer.Location = New System.Drawing.Point(156, 255)
        Me.txtOlapServer.Name = "txtOlapServer"
        Me.txtOlapServer.Size = New System.Drawing.Size(256, 21)
        Me.txtOlapServer.TabIndex = 19
        '
        'labOlapServer
        '
        Me.labOlapServer.AutoSize = True
        Me.labOlapServer.Location = New System.Drawing.Point(49, 258)
        Me.labOlapServer.Name = "labOlapServer"
        Me.labOlapServer.Size = New System.Drawing.Size(101, 24)
        Me.labOlapServer.TabIndex = 18
        Me.labOlapServer.Text = "Analysis Service" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "服务器："
        '
        'frmChooseAcctName
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(501, 361)
        Me.Controls.Add(Me.txtOlapServer)
        Me.Controls.Add(Me.labOlapServer)
        Me.Controls.Add(Me.txtOlap)
        Me.Controls.Add(Me.labOlap)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.txtAcctNameDw)
        Me.Controls.Add(Me.labAcctNameDw)
        Me.Controls.Add(Me.btnFrmReport)
        Me.Controls.Add(Me.btnFrmRpt_format)
        Me.Controls.Add(Me.btnFrmRpt_right)
        Me.Controls.Add(Me.btnFrmProject)
        Me.Controls.Add(Me.btnAcctNameConn)
        Me.Controls.Add(Me.txtAcctNamePassword)
        Me.Controls.Add(Me.txtAcctNameUsername)
        Me.Controls.Add(Me.txtAcctNameServer)
        Me.Controls.Add(Me.cboAcctName)
        Me.Controls.Add(Me.labAcctName)
        Me.Controls.Add(Me.labAcctNamePassword)
        Me.Controls.Add(Me.labAcctNameUsername)
        Me.Controls.Add(Me.labAcctNameServer)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmChooseAcctName"
        Me.Text = "选择帐套"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents labAcctNameServer As System.Windows.Forms.Label
    Friend WithEvents labAcctNameUsername As System.Windows.Forms.Label
    Friend WithEvents labAcctNamePassword As System.Windows.Forms.Label
    Friend WithEvents labAcctName As System.Windows.Forms.Label
    Friend WithEvents cboAcctName As System.Windows.Forms.ComboBox
    Friend WithEvents txtAcctNameServer As System.Windows.Forms.TextBox
    Friend WithEvents txtAcctNameUsername As System.Windows.Forms.TextBox
    Friend WithEvents txtAcctNamePassword As System.Windows.Forms.TextBox
    Friend WithEvents btnAcctNameConn As System.Windows.Forms.Button
    Friend WithEvents btnFrmProject As System.Windows.Forms.Button
    Friend WithEvents btnFrmRpt_right As System.Windows.Forms.Button
    Friend WithEvents btnFrmRpt_format As System.Windows.Forms.Button
    Friend WithEvents btnFrmReport As System.Windows.Forms.Button
    Friend WithEvents txtAcctNameDw As System.Windows.Forms.TextBox
    Friend WithEvents labAcctNameDw As System.Windows.Forms.Label
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents txtOlap As System.Windows.Forms.TextBox
    Friend WithEvents labOlap As System.Windows.Forms.Label
    Friend WithEvents txtOlapServer As System.Windows.Forms.TextBox
    Friend WithEvents labOlapServer As System.Windows.Forms.Label
End Class
