<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmrpt_SQL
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

    '注意:  以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmrpt_SQL))
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnTest = New System.Windows.Forms.Button
        Me.btnGetConn = New System.Windows.Forms.Button
        Me.txtSQL = New System.Windows.Forms.TextBox
        Me.txtConn = New System.Windows.Forms.TextBox
        Me.cboSQLType = New System.Windows.Forms.ComboBox
        Me.txtTitle = New System.Windows.Forms.TextBox
        Me.labSQLType = New System.Windows.Forms.Label
        Me.labTitle = New System.Windows.Forms.Label
        Me.chkLetter = New System.Windows.Forms.CheckBox
        Me.chkTable = New System.Windows.Forms.CheckBox
        Me.chkChart = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.labTestTime = New System.Windows.Forms.Label
        Me.labTestTimeStart = New System.Windows.Forms.Label
        Me.labTestTimeEnd = New System.Windows.Forms.Label
        Me.GroupBoxDisplay = New System.Windows.Forms.GroupBox
        Me.BindingNavigator = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox
        Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.GroupBoxConnection = New System.Windows.Forms.GroupBox
        Me.GroupBoxSQL = New System.Windows.Forms.GroupBox
        Me.DateTimePickerEnd = New System.Windows.Forms.DateTimePicker
        Me.DateTimePickerStart = New System.Windows.Forms.DateTimePicker
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxDisplay.SuspendLayout()
        CType(Me.BindingNavigator, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BindingNavigator.SuspendLayout()
        Me.GroupBoxConnection.SuspendLayout()
        Me.GroupBoxSQL.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 17)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(89, 12)
        Me.Label5.TabIndex = 40
        Me.Label5.Text = "输入SQL语句 ："
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.IndianRed
        Me.Label4.Location = New System.Drawing.Point(9, 51)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(419, 12)
        Me.Label4.TabIndex = 39
        Me.Label4.Text = "每一列均需用as重命名,起始时间用""@@@@@@""代替,结束时间用""######""代替。 "
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(247, 562)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = "取消"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(130, 562)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 9
        Me.btnSave.Text = "保存"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnTest
        '
        Me.btnTest.Location = New System.Drawing.Point(373, 175)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(64, 23)
        Me.btnTest.TabIndex = 8
        Me.btnTest.Text = "查询"
        Me.btnTest.UseVisualStyleBackColor = True
        '
        'btnGetConn
        '
        Me.btnGetConn.Location = New System.Drawing.Point(6, 20)
        Me.btnGetConn.Name = "btnGetConn"
        Me.btnGetConn.Size = New System.Drawing.Size(75, 23)
        Me.btnGetConn.TabIndex = 5
        Me.btnGetConn.Text = "设置连接"
        Me.btnGetConn.UseVisualStyleBackColor = True
        '
        'txtSQL
        '
        Me.txtSQL.Location = New System.Drawing.Point(11, 66)
        Me.txtSQL.Multiline = True
        Me.txtSQL.Name = "txtSQL"
        Me.txtSQL.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSQL.Size = New System.Drawing.Size(428, 88)
        Me.txtSQL.TabIndex = 7
        '
        'txtConn
        '
        Me.txtConn.Location = New System.Drawing.Point(87, 10)
        Me.txtConn.Multiline = True
        Me.txtConn.Name = "txtConn"
        Me.txtConn.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtConn.Size = New System.Drawing.Size(350, 63)
        Me.txtConn.TabIndex = 6
        '
        'cboSQLType
        '
        Me.cboSQLType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSQLType.FormattingEnabled = True
        Me.cboSQLType.Items.AddRange(New Object() {"趋势分析", "结构分析", "同比分析", "排行榜分析", "任意表格", "跨年度对比分析", "同比综合表"})
        Me.cboSQLType.Location = New System.Drawing.Point(84, 31)
        Me.cboSQLType.Name = "cboSQLType"
        Me.cboSQLType.Size = New System.Drawing.Size(121, 20)
        Me.cboSQLType.TabIndex = 1
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(62, 6)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(268, 21)
        Me.txtTitle.TabIndex = 0
        '
        'labSQLType
        '
        Me.labSQLType.AutoSize = True
        Me.labSQLType.Location = New System.Drawing.Point(13, 34)
        Me.labSQLType.Name = "labSQLType"
        Me.labSQLType.Size = New System.Drawing.Size(65, 12)
        Me.labSQLType.TabIndex = 29
        Me.labSQLType.Text = "分析方式："
        '
        'labTitle
        '
        Me.labTitle.AutoSize = True
        Me.labTitle.Location = New System.Drawing.Point(15, 9)
        Me.labTitle.Name = "labTitle"
        Me.labTitle.Size = New System.Drawing.Size(41, 12)
        Me.labTitle.TabIndex = 28
        Me.labTitle.Text = "标题："
        '
        'chkLetter
        '
        Me.chkLetter.AutoSize = True
        Me.chkLetter.Checked = True
        Me.chkLetter.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLetter.Location = New System.Drawing.Point(231, 33)
        Me.chkLetter.Name = "chkLetter"
        Me.chkLetter.Size = New System.Drawing.Size(48, 16)
        Me.chkLetter.TabIndex = 2
        Me.chkLetter.Text = "文字"
        Me.chkLetter.UseVisualStyleBackColor = True
        '
        'chkTable
        '
        Me.chkTable.AutoSize = True
        Me.chkTable.Checked = True
        Me.chkTable.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTable.Location = New System.Drawing.Point(294, 33)
        Me.chkTable.Name = "chkTable"
        Me.chkTable.Size = New System.Drawing.Size(48, 16)
        Me.chkTable.TabIndex = 3
        Me.chkTable.Text = "表格"
        Me.chkTable.UseVisualStyleBackColor = True
        '
        'chkChart
        '
        Me.chkChart.AutoSize = True
        Me.chkChart.Checked = True
        Me.chkChart.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkChart.Location = New System.Drawing.Point(358, 33)
        Me.chkChart.Name = "chkChart"
        Me.chkChart.Size = New System.Drawing.Size(48, 16)
        Me.chkChart.TabIndex = 4
        Me.chkChart.Text = "图片"
        Me.chkChart.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.IndianRed
        Me.Label1.Location = New System.Drawing.Point(9, 39)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(323, 12)
        Me.Label1.TabIndex = 46
        Me.Label1.Text = "注意：生成结果至少两列,其中首列为所生成表格的行项目。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'DataGridView1
        '
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(3, 17)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowTemplate.Height = 23
        Me.DataGridView1.Size = New System.Drawing.Size(439, 150)
        Me.DataGridView1.TabIndex = 47
        '
        'labTestTime
        '
        Me.labTestTime.AutoSize = True
        Me.labTestTime.Location = New System.Drawing.Point(9, 157)
        Me.labTestTime.Name = "labTestTime"
        Me.labTestTime.Size = New System.Drawing.Size(89, 12)
        Me.labTestTime.TabIndex = 50
        Me.labTestTime.Text = "输入查询时间："
        '
        'labTestTimeStart
        '
        Me.labTestTimeStart.AutoSize = True
        Me.labTestTimeStart.Location = New System.Drawing.Point(9, 180)
        Me.labTestTimeStart.Name = "labTestTimeStart"
        Me.labTestTimeStart.Size = New System.Drawing.Size(65, 12)
        Me.labTestTimeStart.TabIndex = 51
        Me.labTestTimeStart.Text = "起始时间："
        '
        'labTestTimeEnd
        '
        Me.labTestTimeEnd.AutoSize = True
        Me.labTestTimeEnd.Location = New System.Drawing.Point(186, 180)
        Me.labTestTimeEnd.Name = "labTestTimeEnd"
        Me.labTestTimeEnd.Size = New System.Drawing.Size(65, 12)
        Me.labTestTimeEnd.TabIndex = 52
        Me.labTestTimeEnd.Text = "结束时间："
        '
        'GroupBoxDisplay
        '
        Me.GroupBoxDisplay.Controls.Add(Me.DataGridView1)
        Me.GroupBoxDisplay.Controls.Add(Me.BindingNavigator)
        Me.GroupBoxDisplay.Location = New System.Drawing.Point(15, 361)
        Me.GroupBoxDisplay.Name = "GroupBoxDisplay"
        Me.GroupBoxDisplay.Size = New System.Drawing.Size(445, 195)
        Me.GroupBoxDisplay.TabIndex = 54
        Me.GroupBoxDisplay.TabStop = False
        Me.GroupBoxDisplay.Text = "查询结果"
        '
        'BindingNavigator
        '
        Me.BindingNavigator.AddNewItem = Nothing
        Me.BindingNavigator.BindingSource = Me.BindingSource1
        Me.BindingNavigator.CountItem = Me.BindingNavigatorCountItem
        Me.BindingNavigator.CountItemFormat = "/{0}"
        Me.BindingNavigator.DeleteItem = Nothing
        Me.BindingNavigator.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BindingNavigator.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorMovePreviousItem, Me.BindingNavigatorSeparator, Me.BindingNavigatorPositionItem, Me.BindingNavigatorCountItem, Me.BindingNavigatorSeparator1, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorMoveLastItem, Me.BindingNavigatorSeparator2})
        Me.BindingNavigator.Location = New System.Drawing.Point(3, 167)
        Me.BindingNavigator.MoveFirstItem = Me.BindingNavigatorMoveFirstItem
        Me.BindingNavigator.MoveLastItem = Me.BindingNavigatorMoveLastItem
        Me.BindingNavigator.MoveNextItem = Me.BindingNavigatorMoveNextItem
        Me.BindingNavigator.MovePreviousItem = Me.BindingNavigatorMovePreviousItem
        Me.BindingNavigator.Name = "BindingNavigator"
        Me.BindingNavigator.PositionItem = Me.BindingNavigatorPositionItem
        Me.BindingNavigator.Size = New System.Drawing.Size(439, 25)
        Me.BindingNavigator.TabIndex = 48
        Me.BindingNavigator.Text = "BindingNavigator1"
        '
        'BindingNavigatorCountItem
        '
        Me.BindingNavigatorCountItem.Name = "BindingNavigatorCountItem"
        Me.BindingNavigatorCountItem.Size = New System.Drawing.Size(29, 22)
        Me.BindingNavigatorCountItem.Text = "/{0}"
        Me.BindingNavigatorCountItem.ToolTipText = "总项数"
        '
        'BindingNavigatorMoveFirstItem
        '
        Me.BindingNavigatorMoveFirstItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveFirstItem.Image = CType(resources.GetObject("BindingNavigatorMoveFirstItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveFirstItem.Name = "BindingNavigatorMoveFirstItem"
        Me.BindingNavigatorMoveFirstItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveFirstItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveFirstItem.Text = "移到第一条记录"
        '
        'BindingNavigatorMovePreviousItem
        '
        Me.BindingNavigatorMovePreviousItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMovePreviousItem.Image = CType(resources.GetObject("BindingNavigatorMovePreviousItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMovePreviousItem.Name = "BindingNavigatorMovePreviousItem"
        Me.BindingNavigatorMovePreviousItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMovePreviousItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMovePreviousItem.Text = "移到上一条记录"
        '
        'BindingNavigatorSeparator
        '
        Me.BindingNavigatorSeparator.Name = "BindingNavigatorSeparator"
        Me.BindingNavigatorSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorPositionItem
        '
        Me.BindingNavigatorPositionItem.AccessibleName = "位置"
        Me.BindingNavigatorPositionItem.AutoSize = False
        Me.BindingNavigatorPositionItem.Name = "BindingNavigatorPositionItem"
        Me.BindingNavigatorPositionItem.Size = New System.Drawing.Size(25, 21)
        Me.BindingNavigatorPositionItem.Text = "0"
        Me.BindingNavigatorPositionItem.ToolTipText = "当前位置"
        '
        'BindingNavigatorSeparator1
        '
        Me.BindingNavigatorSeparator1.Name = "BindingNavigatorSeparator1"
        Me.BindingNavigatorSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorMoveNextItem
        '
        Me.BindingNavigatorMoveNextItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveNextItem.Image = CType(resources.GetObject("BindingNavigatorMoveNextItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveNextItem.Name = "BindingNavigatorMoveNextItem"
        Me.BindingNavigatorMoveNextItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveNextItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveNextItem.Text = "移到下一条记录"
        '
        'BindingNavigatorMoveLastItem
        '
        Me.BindingNavigatorMoveLastItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveLastItem.Image = CType(resources.GetObject("BindingNavigatorMoveLastItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveLastItem.Name = "BindingNavigatorMoveLastItem"
        Me.BindingNavigatorMoveLastItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveLastItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveLastItem.Text = "移到最后一条记录"
        '
        'BindingNavigatorSeparator2
        '
        Me.BindingNavigatorSeparator2.Name = "BindingNavigatorSeparator2"
        Me.BindingNavigatorSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'GroupBoxConnection
        '
        Me.GroupBoxConnection.Controls.Add(Me.btnGetConn)
        Me.GroupBoxConnection.Controls.Add(Me.txtConn)
        Me.GroupBoxConnection.Location = New System.Drawing.Point(14, 57)
        Me.GroupBoxConnection.Name = "GroupBoxConnection"
        Me.GroupBoxConnection.Size = New System.Drawing.Size(443, 82)
        Me.GroupBoxConnection.TabIndex = 55
        Me.GroupBoxConnection.TabStop = False
        Me.GroupBoxConnection.Text = "连接字符串"
        '
        'GroupBoxSQL
        '
        Me.GroupBoxSQL.Controls.Add(Me.DateTimePickerEnd)
        Me.GroupBoxSQL.Controls.Add(Me.DateTimePickerStart)
        Me.GroupBoxSQL.Controls.Add(Me.Label5)
        Me.GroupBoxSQL.Controls.Add(Me.txtSQL)
        Me.GroupBoxSQL.Controls.Add(Me.labTestTimeEnd)
        Me.GroupBoxSQL.Controls.Add(Me.btnTest)
        Me.GroupBoxSQL.Controls.Add(Me.labTestTimeStart)
        Me.GroupBoxSQL.Controls.Add(Me.Label4)
        Me.GroupBoxSQL.Controls.Add(Me.labTestTime)
        Me.GroupBoxSQL.Controls.Add(Me.Label1)
        Me.GroupBoxSQL.Location = New System.Drawing.Point(14, 145)
        Me.GroupBoxSQL.Name = "GroupBoxSQL"
        Me.GroupBoxSQL.Size = New System.Drawing.Size(445, 210)
        Me.GroupBoxSQL.TabIndex = 56
        Me.GroupBoxSQL.TabStop = False
        Me.GroupBoxSQL.Text = "编辑SQL"
        '
        'DateTimePickerEnd
        '
        Me.DateTimePickerEnd.Location = New System.Drawing.Point(248, 175)
        Me.DateTimePickerEnd.Name = "DateTimePickerEnd"
        Me.DateTimePickerEnd.ShowCheckBox = True
        Me.DateTimePickerEnd.Size = New System.Drawing.Size(110, 21)
        Me.DateTimePickerEnd.TabIndex = 53
        Me.DateTimePickerEnd.TabStop = False
        '
        'DateTimePickerStart
        '
        Me.DateTimePickerStart.Location = New System.Drawing.Point(70, 175)
        Me.DateTimePickerStart.Name = "DateTimePickerStart"
        Me.DateTimePickerStart.ShowCheckBox = True
        Me.DateTimePickerStart.Size = New System.Drawing.Size(110, 21)
        Me.DateTimePickerStart.TabIndex = 53
        Me.DateTimePickerStart.TabStop = False
        Me.DateTimePickerStart.Value = New Date(2010, 4, 21, 0, 0, 0, 0)
        '
        'frmrpt_SQL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(472, 593)
        Me.Controls.Add(Me.GroupBoxSQL)
        Me.Controls.Add(Me.GroupBoxConnection)
        Me.Controls.Add(Me.GroupBoxDisplay)
        Me.Controls.Add(Me.chkChart)
        Me.Controls.Add(Me.chkTable)
        Me.Controls.Add(Me.chkLetter)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.cboSQLType)
        Me.Controls.Add(Me.txtTitle)
        Me.Controls.Add(Me.labSQLType)
        Me.Controls.Add(Me.labTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmrpt_SQL"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "自定义SQL"
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxDisplay.ResumeLayout(False)
        Me.GroupBoxDisplay.PerformLayout()
        CType(Me.BindingNavigator, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BindingNavigator.ResumeLayout(False)
        Me.BindingNavigator.PerformLayout()
        Me.GroupBoxConnection.ResumeLayout(False)
        Me.GroupBoxConnection.PerformLayout()
        Me.GroupBoxSQL.ResumeLayout(False)
        Me.GroupBoxSQL.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnTest As System.Windows.Forms.Button
    Friend WithEvents btnGetConn As System.Windows.Forms.Button
    Friend WithEvents txtSQL As System.Windows.Forms.TextBox
    Friend WithEvents txtConn As System.Windows.Forms.TextBox
    Friend WithEvents cboSQLType As System.Windows.Forms.ComboBox
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents labSQLType As System.Windows.Forms.Label
    Friend WithEvents labTitle As System.Windows.Forms.Label
    Friend WithEvents chkLetter As System.Windows.Forms.CheckBox
    Friend WithEvents chkTable As System.Windows.Forms.CheckBox
    Friend WithEvents chkChart As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BindingSource1 As System.Windows.Forms.BindingSource
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents labTestTime As System.Windows.Forms.Label
    Friend WithEvents labTestTimeStart As System.Windows.Forms.Label
    Friend WithEvents labTestTimeEnd As System.Windows.Forms.Label
    Friend WithEvents GroupBoxDisplay As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxConnection As System.Windows.Forms.GroupBox
    Friend WithEvents BindingNavigator As System.Windows.Forms.BindingNavigator
    Friend WithEvents BindingNavigatorCountItem As System.Windows.Forms.ToolStripLabel
    Friend WithEvents BindingNavigatorMoveFirstItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMovePreviousItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorPositionItem As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents BindingNavigatorSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveNextItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMoveLastItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GroupBoxSQL As System.Windows.Forms.GroupBox
    Friend WithEvents DateTimePickerEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePickerStart As System.Windows.Forms.DateTimePicker
End Class
