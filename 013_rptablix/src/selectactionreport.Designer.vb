<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class selectactionreport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(selectactionreport))
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.treeNodeImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.SuspendLayout()
        '
        'TreeView1
        '
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.ImageIndex = 0
        Me.TreeView1.ImageList = Me.treeNodeImageList
        Me.TreeView1.Location = New System.Drawing.Point(0, 0)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.SelectedImageIndex = 0
        Me.TreeView1.Size = New System.Drawing.Size(350, 449)
        Me.TreeView1.TabIndex = 0
        '
        'treeNodeImageList
        '
        Me.treeNodeImageList.ImageStream = CType(resources.GetObject("treeNodeImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.treeNodeImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.treeNodeImageList.Images.SetKeyName(0, "Folder_tile_32.gif")
        Me.treeNodeImageList.Images.SetKeyName(1, "RB_document_32.gif")
        Me.treeNodeImageList.Images.SetKeyName(2, "Model_32.gif")
        Me.treeNodeImageList.Images.SetKeyName(3, "data_source_32.gif")
        Me.treeNodeImageList.Images.SetKeyName(4, "Resource_unknown_32.gif")
        Me.treeNodeImageList.Images.SetKeyName(5, "1.jpg")
        Me.treeNodeImageList.Images.SetKeyName(6, "32component.gif")
        Me.treeNodeImageList.Images.SetKeyName(7, "5.bmp")
        Me.treeNodeImageList.Images.SetKeyName(8, "2.bmp")
        Me.treeNodeImageList.Images.SetKeyName(9, "32dataset.gif")
        Me.treeNodeImageList.Images.SetKeyName(10, "4.bmp")
        Me.treeNodeImageList.Images.SetKeyName(11, "w.bmp")
        Me.treeNodeImageList.Images.SetKeyName(12, "b.bmp")
        Me.treeNodeImageList.Images.SetKeyName(13, "y.bmp")
        Me.treeNodeImageList.Images.SetKeyName(14, "t.bmp")
        '
        'selectactionreport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(350, 449)
        Me.Controls.Add(Me.TreeView1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "selectactionreport"
        Me.Text = "对象选择"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents treeNodeImageList As System.Windows.Forms.ImageList
End Class
