' Layout of createfolder (see createfolder.vb).
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class createfolder
    Inherits System.Windows.Forms.UserControl

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.newfolder = New System.Windows.Forms.RadioButton
        Me.newreport = New System.Windows.Forms.RadioButton
        Me.newdatasource = New System.Windows.Forms.RadioButton
        Me.PropertyGrid1 = New System.Windows.Forms.PropertyGrid
        Me.ToolStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton3, Me.ToolStripButton4})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(516, 25)
        Me.ToolStrip1.TabIndex = 0
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Text = "确定"
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Text = "退出"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.newdatasource)
        Me.Panel1.Controls.Add(Me.newreport)
        Me.Panel1.Controls.Add(Me.newfolder)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(516, 32)
        Me.Panel1.TabIndex = 1
        '
        'newfolder
        '
        Me.newfolder.Checked = True
        Me.newfolder.Location = New System.Drawing.Point(8, 6)
        Me.newfolder.Name = "newfolder"
        Me.newfolder.Size = New System.Drawing.Size(90, 20)
        Me.newfolder.TabIndex = 0
        Me.newfolder.TabStop = True
        Me.newfolder.Text = "文件夹"
        '
        'newreport
        '
        Me.newreport.Location = New System.Drawing.Point(104, 6)
        Me.newreport.Name = "newreport"
        Me.newreport.Size = New System.Drawing.Size(90, 20)
        Me.newreport.TabIndex = 1
        Me.newreport.Text = "报表"
        '
        'newdatasource
        '
        Me.newdatasource.Location = New System.Drawing.Point(200, 6)
        Me.newdatasource.Name = "newdatasource"
        Me.newdatasource.Size = New System.Drawing.Size(110, 20)
        Me.newdatasource.TabIndex = 2
        Me.newdatasource.Text = "共享数据源"
        '
        'PropertyGrid1
        '
        Me.PropertyGrid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyGrid1.Location = New System.Drawing.Point(0, 57)
        Me.PropertyGrid1.Name = "PropertyGrid1"
        Me.PropertyGrid1.Size = New System.Drawing.Size(516, 401)
        Me.PropertyGrid1.TabIndex = 2
        Me.PropertyGrid1.ToolbarVisible = False
        '
        'createfolder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PropertyGrid1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "createfolder"
        Me.Size = New System.Drawing.Size(516, 458)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents newfolder As System.Windows.Forms.RadioButton
    Friend WithEvents newreport As System.Windows.Forms.RadioButton
    Friend WithEvents newdatasource As System.Windows.Forms.RadioButton
    Friend WithEvents PropertyGrid1 As System.Windows.Forms.PropertyGrid
End Class
