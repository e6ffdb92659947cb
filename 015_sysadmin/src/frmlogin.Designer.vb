<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmlogin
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

    'Form 设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmlogin))
    Me.GroupBox1 = New System.Windows.Forms.GroupBox
    Me.btnConnTest = New System.Windows.Forms.Button
    Me.txtPassword = New System.Windows.Forms.TextBox
    Me.txtUserName = New System.Windows.Forms.TextBox
    Me.txtDBServer = New System.Windows.Forms.TextBox
    Me.labPassword = New System.Windows.Forms.Label
    Me.labUserName = New System.Windows.Forms.Label
    Me.labDBServer = New System.Windows.Forms.Label
    Me.btnConnSetup = New System.Windows.Forms.Button
    Me.btnRight = New System.Windows.Forms.Button
    Me.btnDiff = New System.Windows.Forms.Button
    Me.btnModelPath = New System.Windows.Forms.Button
    Me.btnFormat = New System.Windows.Forms.Button
    Me.btnProject = New System.Windows.Forms.Button
    Me.btnTableSetup = New System.Windows.Forms.Button
    Me.btnExit = New System.Windows.Forms.Button
    Me.btnReport = New System.Windows.Forms.Button
    Me.GroupBox3 = New System.Windows.Forms.GroupBox
    Me.Label4 = New System.Windows.Forms.Label
    Me.cboOlap = New System.Windows.Forms.TextBox
    Me.cboOlapServer = New System.Windows.Forms.TextBox
    Me.cboDB = New System.Windows.Forms.TextBox
    Me.cboAcctName = New System.Windows.Forms.ComboBox
    Me.Label1 = New System.Windows.Forms.Label
    Me.Label2 = New System.Windows.Forms.Label
    Me.labAcctname = New System.Windows.Forms.Label
    Me.GroupBox1.SuspendLayout()
    Me.GroupBox3.SuspendLayout()
    Me.SuspendLayout()
    '
    'GroupBox1
    '
    Me.GroupBox1.Controls.Add(Me.btnConnTest)
    Me.GroupBox1.Controls.Add(Me.txtPassword)
    Me.GroupBox1.Controls.Add(Me.txtUserName)
    Me.GroupBox1.Controls.Add(Me.txtDBServer)
    Me.GroupBox1.Controls.Add(Me.labPassword)
    Me.GroupBox1.Controls.Add(Me.labUserName)
    Me.GroupBox1.Controls.Add(Me.labDBServer)
    Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(373, 108)
    Me.GroupBox1.TabIndex = 0
    Me.GroupBox1.TabStop = False
    Me.GroupBox1.Text = "连接数据仓库"
    '
    'btnConnTest
    '
    Me.btnConnTest.Location = New System.Drawing.Point(271, 79)
    Me.btnConnTest.Name = "btnConnTest"
    Me.btnConnTest.Size = New System.Drawing.Size(79, 20)
    Me.btnConnTest.TabIndex = 6
    Me.btnConnTest.Text = "连接"
    Me.btnConnTest.UseVisualStyleBackColor = True
    '
    'txtPassword
    '
    Me.txtPassword.Location = New System.Drawing.Point(105, 80)
    Me.txtPassword.Name = "txtPassword"
    Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
    Me.txtPassword.Size = New System.Drawing.Size(150, 21)
    Me.txtPassword.TabIndex = 5
    '
    'txtUserName
    '
    Me.txtUserName.Location = New System.Drawing.Point(105, 53)
    Me.txtUserName.Name = "txtUserName"
    Me.txtUserName.Size = New System.Drawing.Size(150, 21)
    Me.txtUserName.TabIndex = 4
    Me.txtUserName.Text = "sa"
    '
    'txtDBServer
    '
    Me.txtDBServer.Location = New System.Drawing.Point(105, 22)
    Me.txtDBServer.Name = "txtDBServer"
    Me.txtDBServer.Size = New System.Drawing.Size(150, 21)
    Me.txtDBServer.TabIndex = 3
    Me.txtDBServer.Text = "syvevan"
    '
    'labPassword
    '
    Me.labPassword.AutoSize = True
    Me.labPassword.Location = New System.Drawing.Point(23, 80)
    Me.labPassword.Name = "labPassword"
    Me.labPassword.Size = New System.Drawing.Size(41, 12)
    Me.labPassword.TabIndex = 2
    Me.labPassword.Text = "密码："
    '
    'labUserName
    '
    Me.labUserName.AutoSize = True
    Me.labUserName.Location = New System.Drawing.Point(23, 53)
    Me.labUserName.Name = "labUserName"
    Me.labUserName.Size = New System.Drawing.Size(53, 12)
    Me.labUserName.TabIndex = 1
    Me.labUserName.Text = "用户名："
    '
    'labDBServer
    '
    Me.labDBServer.AutoSize = True
    Me.labDBServer.Location = New System.Drawing.Point(23, 25)
    Me.labDBServer.Name = "labDBServer"
    Me.labDBServer.Size = New System.Drawing.Size(77, 12)
    Me.labDBServer.TabIndex = 0
    Me.labDBServer.Text = "服务器名称："
    '
    'btnConnSetup
    '
    Me.btnConnSetup.Location = New System.Drawing.Point(501, 60)
    Me.btnConnSetup.Name = "btnConnSetup"
    Me.btnConnSetup.Size = New System.Drawing.Size(75, 22)
    Me.btnConnSetup.TabIndex = 7
    Me.btnConnSetup.Text = "配置连接"
    Me.btnConnSetup.UseVisualStyleBackColor = True
    Me.btnConnSetup.Visible = False
    '
    'btnRight
    '
    Me.btnRight.Enabled = False
    Me.btnRight.Location = New System.Drawing.Point(404, 126)
    Me.btnRight.Name = "btnRight"
    Me.btnRight.Size = New System.Drawing.Size(75, 23)
    Me.btnRight.TabIndex = 2
    Me.btnRight.Text = "权限设置"
    Me.btnRight.UseVisualStyleBackColor = True
    '
    'btnDiff
    '
    Me.btnDiff.Enabled = False
    Me.btnDiff.Location = New System.Drawing.Point(501, 88)
    Me.btnDiff.Name = "btnDiff"
    Me.btnDiff.Size = New System.Drawing.Size(75, 23)
    Me.btnDiff.TabIndex = 3
    Me.btnDiff.Text = "特殊设置"
    Me.btnDiff.UseVisualStyleBackColor = True
    Me.btnDiff.Visible = False
    '
    'btnModelPath
    '
    Me.btnModelPath.Enabled = False
    Me.btnModelPath.Location = New System.Drawing.Point(501, 117)
    Me.btnModelPath.Name = "btnModelPath"
    Me.btnModelPath.Size = New System.Drawing.Size(75, 23)
    Me.btnModelPath.TabIndex = 4
    Me.btnModelPath.Text = "模板路径"
    Me.btnModelPath.UseVisualStyleBackColor = True
    Me.btnModelPath.Visible = False
    '
    'btnFormat
    '
    Me.btnFormat.Enabled = False
    Me.btnFormat.Location = New System.Drawing.Point(404, 94)
    Me.btnFormat.Name = "btnFormat"
    Me.btnFormat.Size = New System.Drawing.Size(75, 23)
    Me.btnFormat.TabIndex = 5
    Me.btnFormat.Text = "格式设置"
    Me.btnFormat.UseVisualStyleBackColor = True
    '
    'btnProject
    '
    Me.btnProject.Enabled = False
    Me.btnProject.Location = New System.Drawing.Point(404, 63)
    Me.btnProject.Name = "btnProject"
    Me.btnProject.Size = New System.Drawing.Size(75, 23)
    Me.btnProject.TabIndex = 6
    Me.btnProject.Text = "方案设置"
    Me.btnProject.UseVisualStyleBackColor = True
    '
    'btnTableSetup
    '
    Me.btnTableSetup.Enabled = False
    Me.btnTableSetup.Location = New System.Drawing.Point(501, 146)
    Me.btnTableSetup.Name = "btnTableSetup"
    Me.btnTableSetup.Size = New System.Drawing.Size(75, 23)
    Me.btnTableSetup.TabIndex = 7
    Me.btnTableSetup.Text = "系统导出"
    Me.btnTableSetup.UseVisualStyleBackColor = True
    Me.btnTableSetup.Visible = False
    '
    'btnExit
    '
    Me.btnExit.Location = New System.Drawing.Point(404, 188)
    Me.btnExit.Name = "btnExit"
    Me.btnExit.Size = New System.Drawing.Size(75, 23)
    Me.btnExit.TabIndex = 8
    Me.btnExit.Text = "退出"
    Me.btnExit.UseVisualStyleBackColor = True
    '
    'btnReport
    '
    Me.btnReport.Location = New System.Drawing.Point(404, 158)
    Me.btnReport.Name = "btnReport"
    Me.btnReport.Size = New System.Drawing.Size(75, 23)
    Me.btnReport.TabIndex = 9
    Me.btnReport.Text = "生成报告"
    Me.btnReport.UseVisualStyleBackColor = True
    '
    'GroupBox3
    '
    Me.GroupBox3.Controls.Add(Me.Label4)
    Me.GroupBox3.Controls.Add(Me.cboOlap)
    Me.GroupBox3.Controls.Add(Me.cboOlapServer)
    Me.GroupBox3.Controls.Add(Me.cboDB)
    Me.GroupBox3.Controls.Add(Me.cboAcctName)
    Me.GroupBox3.Controls.Add(Me.Label1)
    Me.GroupBox3.Controls.Add(Me.Label2)
    Me.GroupBox3.Controls.Add(Me.labAcctname)
    Me.GroupBox3.Location = New System.Drawing.Point(12, 126)
    Me.GroupBox3.Name = "GroupBox3"
    Me.GroupBox3.Size = New System.Drawing.Size(373, 166)
    Me.GroupBox3.TabIndex = 10
    Me.GroupBox3.TabStop = False
    Me.GroupBox3.Text = "选择帐套及多维数据库"
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.Location = New System.Drawing.Point(22, 62)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(65, 12)
    Me.Label4.TabIndex = 10
    Me.Label4.Text = "数据仓库："
    '
    'cboOlap
    '
    Me.cboOlap.Enabled = False
    Me.cboOlap.Location = New System.Drawing.Point(105, 119)
    Me.cboOlap.Name = "cboOlap"
    Me.cboOlap.Size = New System.Drawing.Size(150, 21)
    Me.cboOlap.TabIndex = 9
    '
    'cboOlapServer
    '
    Me.cboOlapServer.Enabled = False
    Me.cboOlapServer.Location = New System.Drawing.Point(105, 92)
    Me.cboOlapServer.Name = "cboOlapServer"
    Me.cboOlapServer.Size = New System.Drawing.Size(150, 21)
    Me.cboOlapServer.TabIndex = 8
    '
    'cboDB
    '
    Me.cboDB.Enabled = False
    Me.cboDB.Location = New System.Drawing.Point(105, 62)
    Me.cboDB.Name = "cboDB"
    Me.cboDB.Size = New System.Drawing.Size(150, 21)
    Me.cboDB.TabIndex = 7
    '
    'cboAcctName
    '
    Me.cboAcctName.Enabled = False
    Me.cboAcctName.FormattingEnabled = True
    Me.cboAcctName.Location = New System.Drawing.Point(105, 32)
    Me.cboAcctName.Name = "cboAcctName"
    Me.cboAcctName.Size = New System.Drawing.Size(152, 20)
    Me.cboAcctName.TabIndex = 3
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(22, 122)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(77, 12)
    Me.Label1.TabIndex = 2
    Me.Label1.Text = "多维数据库："
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Location = New System.Drawing.Point(22, 92)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(77, 12)
    Me.Label2.TabIndex = 1
    Me.Label2.Text = "分析服务器："
    '
    'labAcctname
    '
    Me.labAcctname.AutoSize = True
    Me.labAcctname.Location = New System.Drawing.Point(23, 35)
    Me.labAcctname.Name = "labAcctname"
    Me.labAcctname.Size = New System.Drawing.Size(65, 12)
    Me.labAcctname.TabIndex = 0
    Me.labAcctname.Text = "选择帐套："
    '
    'frmlogin
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(642, 313)
    Me.Controls.Add(Me.btnConnSetup)
    Me.Controls.Add(Me.GroupBox3)
    Me.Controls.Add(Me.btnReport)
    Me.Controls.Add(Me.btnExit)
    Me.Controls.Add(Me.btnTableSetup)
    Me.Controls.Add(Me.btnProject)
    Me.Controls.Add(Me.btnFormat)
    Me.Controls.Add(Me.btnModelPath)
    Me.Controls.Add(Me.btnDiff)
    Me.Controls.Add(Me.btnRight)
    Me.Controls.Add(Me.GroupBox1)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Name = "frmlogin"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "分析报告登录界面"
    Me.GroupBox1.ResumeLayout(False)
    Me.GroupBox1.PerformLayout()
    Me.GroupBox3.ResumeLayout(False)
    Me.GroupBox3.PerformLayout()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
  Friend WithEvents btnConnSetup As System.Windows.Forms.Button
  Friend WithEvents btnConnTest As System.Windows.Forms.Button
  Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents txtDBServer As System.Windows.Forms.TextBox
    Friend WithEvents labPassword As System.Windows.Forms.Label
    Friend WithEvents labUserName As System.Windows.Forms.Label
    Friend WithEvents labDBServer As System.Windows.Forms.Label
    Friend WithEvents btnRight As System.Windows.Forms.Button
    Friend WithEvents btnDiff As System.Windows.Forms.Button
    Friend WithEvents btnModelPath As System.Windows.Forms.Button
    Friend WithEvents btnFormat As System.Windows.Forms.Button
    Friend WithEvents btnProject As System.Windows.Forms.Button
    Friend WithEvents btnTableSetup As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnReport As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cboOlap As System.Windows.Forms.TextBox
    Friend WithEvents cboOlapServer As System.Windows.Forms.TextBox
    Friend WithEvents cboDB As System.Windows.Forms.TextBox
    Friend WithEvents cboAcctName As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents labAcctname As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
