<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class groupdefinition
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(groupdefinition))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.cbsort = New System.Windows.Forms.ComboBox()
        Me.tbsortexpress = New System.Windows.Forms.TextBox()
        Me.tbgroupexpress = New System.Windows.Forms.TextBox()
        Me.tbgroupname = New System.Windows.Forms.TextBox()
        Me.tblevel = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.级别 = New System.Windows.Forms.Label()
        Me.ToolStrip3 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.isvisible = New System.Windows.Forms.RadioButton()
        Me.ishidden = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.hiddenexpress = New System.Windows.Forms.ComboBox()
        Me.TabControl1.SuspendLayout()
        Me.ToolStrip3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(18, 141)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(573, 317)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.Location = New System.Drawing.Point(4, 21)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(565, 292)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "筛选器"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(373, 38)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(40, 25)
        Me.Button8.TabIndex = 55
        Me.Button8.Text = "编辑"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(373, 78)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(40, 25)
        Me.Button7.TabIndex = 54
        Me.Button7.Text = "编辑"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'cbsort
        '
        Me.cbsort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbsort.FormattingEnabled = True
        Me.cbsort.Location = New System.Drawing.Point(464, 79)
        Me.cbsort.Name = "cbsort"
        Me.cbsort.Size = New System.Drawing.Size(90, 20)
        Me.cbsort.TabIndex = 53
        '
        'tbsortexpress
        '
        Me.tbsortexpress.Location = New System.Drawing.Point(280, 78)
        Me.tbsortexpress.Name = "tbsortexpress"
        Me.tbsortexpress.Size = New System.Drawing.Size(87, 21)
        Me.tbsortexpress.TabIndex = 52
        '
        'tbgroupexpress
        '
        Me.tbgroupexpress.Location = New System.Drawing.Point(279, 40)
        Me.tbgroupexpress.Name = "tbgroupexpress"
        Me.tbgroupexpress.Size = New System.Drawing.Size(88, 21)
        Me.tbgroupexpress.TabIndex = 51
        '
        'tbgroupname
        '
        Me.tbgroupname.Location = New System.Drawing.Point(465, 38)
        Me.tbgroupname.Name = "tbgroupname"
        Me.tbgroupname.Size = New System.Drawing.Size(88, 21)
        Me.tbgroupname.TabIndex = 50
        '
        'tblevel
        '
        Me.tblevel.Enabled = False
        Me.tblevel.Location = New System.Drawing.Point(281, 113)
        Me.tblevel.Name = "tblevel"
        Me.tblevel.Size = New System.Drawing.Size(87, 21)
        Me.tblevel.TabIndex = 49
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(206, 81)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(77, 12)
        Me.Label12.TabIndex = 47
        Me.Label12.Text = "排序表达式："
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(424, 82)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(41, 12)
        Me.Label11.TabIndex = 48
        Me.Label11.Text = "方向："
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(206, 44)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(77, 12)
        Me.Label9.TabIndex = 46
        Me.Label9.Text = "分组表达式："
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(424, 43)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(41, 12)
        Me.Label8.TabIndex = 45
        Me.Label8.Text = "名称："
        '
        '级别
        '
        Me.级别.AutoSize = True
        Me.级别.Location = New System.Drawing.Point(218, 116)
        Me.级别.Name = "级别"
        Me.级别.Size = New System.Drawing.Size(65, 12)
        Me.级别.TabIndex = 44
        Me.级别.Text = "分组级别："
        '
        'ToolStrip3
        '
        Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton3, Me.ToolStripButton4})
        Me.ToolStrip3.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip3.Name = "ToolStrip3"
        Me.ToolStrip3.Size = New System.Drawing.Size(604, 25)
        Me.ToolStrip3.TabIndex = 56
        Me.ToolStrip3.Text = "ToolStrip3"
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(49, 22)
        Me.ToolStripButton3.Text = "确定"
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(49, 22)
        Me.ToolStripButton4.Text = "退出"
        '
        'isvisible
        '
        Me.isvisible.AutoSize = True
        Me.isvisible.Checked = True
        Me.isvisible.Location = New System.Drawing.Point(7, 44)
        Me.isvisible.Name = "isvisible"
        Me.isvisible.Size = New System.Drawing.Size(47, 16)
        Me.isvisible.TabIndex = 58
        Me.isvisible.TabStop = True
        Me.isvisible.Text = "可见"
        Me.isvisible.UseVisualStyleBackColor = True
        '
        'ishidden
        '
        Me.ishidden.AutoSize = True
        Me.ishidden.Location = New System.Drawing.Point(7, 18)
        Me.ishidden.Name = "ishidden"
        Me.ishidden.Size = New System.Drawing.Size(47, 16)
        Me.ishidden.TabIndex = 59
        Me.ishidden.Text = "隐藏"
        Me.ishidden.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.hiddenexpress)
        Me.GroupBox1.Controls.Add(Me.isvisible)
        Me.GroupBox1.Controls.Add(Me.ishidden)
        Me.GroupBox1.Location = New System.Drawing.Point(18, 38)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(173, 90)
        Me.GroupBox1.TabIndex = 60
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "可见性"
        '
        'hiddenexpress
        '
        Me.hiddenexpress.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.hiddenexpress.FormattingEnabled = True
        Me.hiddenexpress.Location = New System.Drawing.Point(60, 17)
        Me.hiddenexpress.Name = "hiddenexpress"
        Me.hiddenexpress.Size = New System.Drawing.Size(100, 20)
        Me.hiddenexpress.TabIndex = 60
        '
        'groupdefinition
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ToolStrip3)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.cbsort)
        Me.Controls.Add(Me.tbsortexpress)
        Me.Controls.Add(Me.tbgroupexpress)
        Me.Controls.Add(Me.tbgroupname)
        Me.Controls.Add(Me.tblevel)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.级别)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "groupdefinition"
        Me.Size = New System.Drawing.Size(604, 462)
        Me.TabControl1.ResumeLayout(False)
        Me.ToolStrip3.ResumeLayout(False)
        Me.ToolStrip3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents cbsort As System.Windows.Forms.ComboBox
    Friend WithEvents tbsortexpress As System.Windows.Forms.TextBox
    Friend WithEvents tbgroupexpress As System.Windows.Forms.TextBox
    Friend WithEvents tbgroupname As System.Windows.Forms.TextBox
    Friend WithEvents tblevel As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents 级别 As System.Windows.Forms.Label
    Friend WithEvents ToolStrip3 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents isvisible As System.Windows.Forms.RadioButton
    Friend WithEvents ishidden As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents hiddenexpress As System.Windows.Forms.ComboBox

End Class
