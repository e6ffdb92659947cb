<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmrpt_MDX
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmrpt_MDX))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtOlapServer = New System.Windows.Forms.TextBox
        Me.txtProvider = New System.Windows.Forms.TextBox
        Me.txtOlap = New System.Windows.Forms.TextBox
        Me.txtTableTitle = New System.Windows.Forms.TextBox
        Me.txtMDX = New System.Windows.Forms.TextBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "分析服务器："
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(238, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 12)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Provider："
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 60)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 12)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "多维数据库："
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(24, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 12)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "表格标题："
        '
        'txtOlapServer
        '
        Me.txtOlapServer.Location = New System.Drawing.Point(97, 32)
        Me.txtOlapServer.Name = "txtOlapServer"
        Me.txtOlapServer.ReadOnly = True
        Me.txtOlapServer.Size = New System.Drawing.Size(132, 21)
        Me.txtOlapServer.TabIndex = 4
        '
        'txtProvider
        '
        Me.txtProvider.Location = New System.Drawing.Point(311, 29)
        Me.txtProvider.Name = "txtProvider"
        Me.txtProvider.ReadOnly = True
        Me.txtProvider.Size = New System.Drawing.Size(132, 21)
        Me.txtProvider.TabIndex = 5
        '
        'txtOlap
        '
        Me.txtOlap.Location = New System.Drawing.Point(97, 57)
        Me.txtOlap.Name = "txtOlap"
        Me.txtOlap.ReadOnly = True
        Me.txtOlap.Size = New System.Drawing.Size(346, 21)
        Me.txtOlap.TabIndex = 6
        '
        'txtTableTitle
        '
        Me.txtTableTitle.Location = New System.Drawing.Point(97, 6)
        Me.txtTableTitle.Name = "txtTableTitle"
        Me.txtTableTitle.Size = New System.Drawing.Size(346, 21)
        Me.txtTableTitle.TabIndex = 0
        '
        'txtMDX
        '
        Me.txtMDX.Location = New System.Drawing.Point(11, 192)
        Me.txtMDX.Multiline = True
        Me.txtMDX.Name = "txtMDX"
        Me.txtMDX.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMDX.Size = New System.Drawing.Size(432, 165)
        Me.txtMDX.TabIndex = 1
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(240, 365)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "取消"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(125, 365)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 2
        Me.btnSave.Text = "保存"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.IndianRed
        Me.Label5.Location = New System.Drawing.Point(51, 165)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(149, 12)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "（仅把具体时间部份替换）"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.IndianRed
        Me.Label6.Location = New System.Drawing.Point(51, 145)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(221, 12)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "替换后：Where ([time].@@@@@@,$$$$$$)"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.IndianRed
        Me.Label7.Location = New System.Drawing.Point(51, 125)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(365, 12)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "替换前：Where ([time].[1997].[q1],[机构].[所有 机构].[总部])"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.IndianRed
        Me.Label8.Location = New System.Drawing.Point(11, 108)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(41, 12)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "示例："
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.IndianRed
        Me.Label9.Location = New System.Drawing.Point(11, 86)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(377, 12)
        Me.Label9.TabIndex = 15
        Me.Label9.Text = "注意：若有机构，用""$$$$$$""代替，单个的时间条件用""@@@@@@""代替！"
        '
        'frmrpt_MDX
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(458, 399)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.txtMDX)
        Me.Controls.Add(Me.txtTableTitle)
        Me.Controls.Add(Me.txtOlap)
        Me.Controls.Add(Me.txtProvider)
        Me.Controls.Add(Me.txtOlapServer)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmrpt_MDX"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "自定义MDX"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtOlapServer As System.Windows.Forms.TextBox
    Friend WithEvents txtProvider As System.Windows.Forms.TextBox
    Friend WithEvents txtOlap As System.Windows.Forms.TextBox
    Friend WithEvents txtTableTitle As System.Windows.Forms.TextBox
    Friend WithEvents txtMDX As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
End Class
