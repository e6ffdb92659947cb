<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmCharType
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
        Me.components = New System.ComponentModel.Container()
        Dim ListViewGroup1 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("柱形图", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup2 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("折线图", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup3 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("饼图", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup4 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("条形图", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("柱形图", 0)
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("堆积柱形图", 1)
        Dim ListViewItem3 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("百分比堆积柱形图", 2)
        Dim ListViewItem4 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维柱形图", 3)
        Dim ListViewItem5 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维堆积柱形图", 4)
        Dim ListViewItem6 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维百分比堆积柱形图", 5)
        Dim ListViewItem7 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维簇状柱形图", 6)
        Dim ListViewItem8 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维圆柱图", 7)
        Dim ListViewItem9 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维堆积圆柱图", 8)
        Dim ListViewItem10 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维百分比堆积圆柱图", 9)
        Dim ListViewItem11 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维簇状圆柱图", 10)
        Dim ListViewItem12 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("折线图", 11)
        Dim ListViewItem13 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("平滑线图", 12)
        Dim ListViewItem14 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("渐变线图", 13)
        Dim ListViewItem15 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维折线图", 14)
        Dim ListViewItem16 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("有标记的折线图", 15)
        Dim ListViewItem17 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("有标记的平滑线图", 16)
        Dim ListViewItem18 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("饼图", 17)
        Dim ListViewItem19 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("分离型饼图", 18)
        Dim ListViewItem20 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维饼图", 19)
        Dim ListViewItem21 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维分离型饼图", 20)
        Dim ListViewItem22 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("圆环图", 21)
        Dim ListViewItem23 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("分离型圆环图", 22)
        Dim ListViewItem24 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("漏斗图", 23)
        Dim ListViewItem25 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维漏斗", 24)
        Dim ListViewItem26 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("棱锥图", 25)
        Dim ListViewItem27 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维棱锥图", 26)
        Dim ListViewItem28 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("条形图", 27)
        Dim ListViewItem29 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("堆积条形图", 28)
        Dim ListViewItem30 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("百分比堆积条形图", 29)
        Dim ListViewItem31 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维条型图", 30)
        Dim ListViewItem32 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维堆积条形图", 31)
        Dim ListViewItem33 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维百分比堆积条件图", 32)
        Dim ListViewItem34 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维簇状条形图", 33)
        Dim ListViewItem35 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维水平圆柱图", 34)
        Dim ListViewItem36 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维堆积水平圆柱图", 35)
        Dim ListViewItem37 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维百分比堆积水平圆柱图", 36)
        Dim ListViewItem38 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维簇状水平圆柱图", 37)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fmCharType))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.listView2 = New System.Windows.Forms.ListView()
        Me.imageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton2})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(494, 25)
        Me.ToolStrip1.TabIndex = 62
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(49, 22)
        Me.ToolStripButton1.Text = "确定"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(49, 22)
        Me.ToolStripButton2.Text = "退出"
        '
        'listView2
        '
        Me.listView2.GridLines = True
        ListViewGroup1.Header = "柱形图"
        ListViewGroup1.Name = "listViewGroup1"
        ListViewGroup2.Header = "折线图"
        ListViewGroup2.Name = "listViewGroup4"
        ListViewGroup3.Header = "饼图"
        ListViewGroup3.Name = "listViewGroup3"
        ListViewGroup4.Header = "条形图"
        ListViewGroup4.Name = "listViewGroup2"
        Me.listView2.Groups.AddRange(New System.Windows.Forms.ListViewGroup() {ListViewGroup1, ListViewGroup2, ListViewGroup3, ListViewGroup4})
        Me.listView2.HoverSelection = True
        ListViewItem1.Group = ListViewGroup1
        ListViewItem1.ToolTipText = "柱形图"
        ListViewItem2.Group = ListViewGroup1
        ListViewItem2.ToolTipText = "堆积柱形图"
        ListViewItem3.Group = ListViewGroup1
        ListViewItem3.ToolTipText = "百分比堆积柱形图"
        ListViewItem4.Group = ListViewGroup1
        ListViewItem4.ToolTipText = "三维柱形图"
        ListViewItem5.Group = ListViewGroup1
        ListViewItem5.ToolTipText = "三维堆积柱形图"
        ListViewItem6.Group = ListViewGroup1
        ListViewItem6.ToolTipText = "三维百分比堆积柱形图"
        ListViewItem7.Group = ListViewGroup1
        ListViewItem7.ToolTipText = "三维簇状柱形图"
        ListViewItem8.Group = ListViewGroup1
        ListViewItem8.ToolTipText = "三维圆柱图"
        ListViewItem9.Group = ListViewGroup1
        ListViewItem9.ToolTipText = "三维堆积圆柱图"
        ListViewItem10.Group = ListViewGroup1
        ListViewItem10.ToolTipText = "三维百分比堆积圆柱图"
        ListViewItem11.Group = ListViewGroup1
        ListViewItem11.ToolTipText = "三维簇状圆柱图"
        ListViewItem12.Group = ListViewGroup2
        ListViewItem12.ToolTipText = "折线图"
        ListViewItem13.Group = ListViewGroup2
        ListViewItem13.ToolTipText = "平滑线图"
        ListViewItem14.Group = ListViewGroup2
        ListViewItem14.ToolTipText = "渐变线图"
        ListViewItem15.Group = ListViewGroup2
        ListViewItem15.ToolTipText = "三维折线图"
        ListViewItem16.Group = ListViewGroup2
        ListViewItem16.ToolTipText = "有标记的折线图"
        ListViewItem17.Group = ListViewGroup2
        ListViewItem17.ToolTipText = "有标记的平滑线图"
        ListViewItem18.Group = ListViewGroup3
        ListViewItem18.ToolTipText = "饼图"
        ListViewItem19.Group = ListViewGroup3
        ListViewItem19.ToolTipText = "分离型饼图"
        ListViewItem20.Group = ListViewGroup3
        ListViewItem20.ToolTipText = "三维饼图"
        ListViewItem21.Group = ListViewGroup3
        ListViewItem21.ToolTipText = "三维分离型饼图"
        ListViewItem22.Group = ListViewGroup3
        ListViewItem22.ToolTipText = "圆环图"
        ListViewItem23.Group = ListViewGroup3
        ListViewItem23.ToolTipText = "分离型圆环图"
        ListViewItem24.Group = ListViewGroup3
        ListViewItem24.ToolTipText = "漏斗图"
        ListViewItem25.Group = ListViewGroup3
        ListViewItem25.ToolTipText = "三维漏斗"
        ListViewItem26.Group = ListViewGroup3
        ListViewItem26.ToolTipText = "棱锥图"
        ListViewItem27.Group = ListViewGroup3
        ListViewItem27.ToolTipText = "三维棱锥图"
        ListViewItem28.Group = ListViewGroup4
        ListViewItem28.ToolTipText = "条形图"
        ListViewItem29.Group = ListViewGroup4
        ListViewItem29.ToolTipText = "堆积条形图"
        ListViewItem30.Group = ListViewGroup4
        ListViewItem30.ToolTipText = "百分比堆积条形图"
        ListViewItem31.Group = ListViewGroup4
        ListViewItem31.ToolTipText = "三维条型图"
        ListViewItem32.Group = ListViewGroup4
        ListViewItem32.ToolTipText = "三维堆积条形图"
        ListViewItem33.Group = ListViewGroup4
        ListViewItem33.ToolTipText = "三维百分比堆积条件图"
        ListViewItem34.Group = ListViewGroup4
        ListViewItem34.ToolTipText = "三维簇状条形图"
        ListViewItem35.Group = ListViewGroup4
        ListViewItem35.ToolTipText = "三维水平圆柱图"
        ListViewItem36.Group = ListViewGroup4
        ListViewItem36.ToolTipText = "三维堆积水平圆柱图"
        ListViewItem37.Group = ListViewGroup4
        ListViewItem37.ToolTipText = "三维百分比堆积水平圆柱图"
        ListViewItem38.Group = ListViewGroup4
        ListViewItem38.ToolTipText = "三维簇状水平圆柱图"
        Me.listView2.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1, ListViewItem2, ListViewItem3, ListViewItem4, ListViewItem5, ListViewItem6, ListViewItem7, ListViewItem8, ListViewItem9, ListViewItem10, ListViewItem11, ListViewItem12, ListViewItem13, ListViewItem14, ListViewItem15, ListViewItem16, ListViewItem17, ListViewItem18, ListViewItem19, ListViewItem20, ListViewItem21, ListViewItem22, ListViewItem23, ListViewItem24, ListViewItem25, ListViewItem26, ListViewItem27, ListViewItem28, ListViewItem29, ListViewItem30, ListViewItem31, ListViewItem32, ListViewItem33, ListViewItem34, ListViewItem35, ListViewItem36, ListViewItem37, ListViewItem38})
        Me.listView2.LargeImageList = Me.imageList1
        Me.listView2.Location = New System.Drawing.Point(0, 28)
        Me.listView2.MultiSelect = False
        Me.listView2.Name = "listView2"
        Me.listView2.ShowItemToolTips = True
        Me.listView2.Size = New System.Drawing.Size(495, 375)
        Me.listView2.TabIndex = 63
        Me.listView2.UseCompatibleStateImageBehavior = False
        '
        'imageList1
        '
        Me.imageList1.ImageStream = CType(resources.GetObject("imageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.imageList1.Images.SetKeyName(0, "1.1柱形图.bmp")
        Me.imageList1.Images.SetKeyName(1, "1.2堆积柱形图.bmp")
        Me.imageList1.Images.SetKeyName(2, "1.3百分比堆积柱形图.bmp")
        Me.imageList1.Images.SetKeyName(3, "1.4三维柱形图.bmp")
        Me.imageList1.Images.SetKeyName(4, "1.5三维堆积柱形图.bmp")
        Me.imageList1.Images.SetKeyName(5, "1.6三维百分比堆积柱形图.bmp")
        Me.imageList1.Images.SetKeyName(6, "1.7三维簇状柱形图.bmp")
        Me.imageList1.Images.SetKeyName(7, "1.8三维圆柱图.bmp")
        Me.imageList1.Images.SetKeyName(8, "1.9三维堆积圆柱图.bmp")
        Me.imageList1.Images.SetKeyName(9, "1.10 三维百分比堆积圆柱图.bmp")
        Me.imageList1.Images.SetKeyName(10, "1.11三维簇状圆柱图.bmp")
        Me.imageList1.Images.SetKeyName(11, "2.1折线图.bmp")
        Me.imageList1.Images.SetKeyName(12, "2.2 平滑线图.bmp")
        Me.imageList1.Images.SetKeyName(13, "2.3渐变线图.bmp")
        Me.imageList1.Images.SetKeyName(14, "2.4三维折线图.bmp")
        Me.imageList1.Images.SetKeyName(15, "2.5 有标记的折线图.bmp")
        Me.imageList1.Images.SetKeyName(16, "2.6有标记的平滑线图.bmp")
        Me.imageList1.Images.SetKeyName(17, "3.1饼图.bmp")
        Me.imageList1.Images.SetKeyName(18, "3.2分离型饼图.bmp")
        Me.imageList1.Images.SetKeyName(19, "3.3三维饼图.bmp")
        Me.imageList1.Images.SetKeyName(20, "3.4 三维分离型饼图.bmp")
        Me.imageList1.Images.SetKeyName(21, "3.5圆环图.bmp")
        Me.imageList1.Images.SetKeyName(22, "3.6分离型圆环图.bmp")
        Me.imageList1.Images.SetKeyName(23, "3.7漏斗图.bmp")
        Me.imageList1.Images.SetKeyName(24, "3.8三维漏斗图.bmp")
        Me.imageList1.Images.SetKeyName(25, "3.9 棱锥图.bmp")
        Me.imageList1.Images.SetKeyName(26, "3.10 三维棱锥图.bmp")
        Me.imageList1.Images.SetKeyName(27, "4.1条形图.bmp")
        Me.imageList1.Images.SetKeyName(28, "4.2堆积条形图.bmp")
        Me.imageList1.Images.SetKeyName(29, "4.3百分比堆积条形图.bmp")
        Me.imageList1.Images.SetKeyName(30, "4.31三维条型图")
        Me.imageList1.Images.SetKeyName(31, "4.4三维堆积条形图.bmp")
        Me.imageList1.Images.SetKeyName(32, "4.5三维百分比堆积条形图.bmp")
        Me.imageList1.Images.SetKeyName(33, "4.6 三维簇状条形图.bmp")
        Me.imageList1.Images.SetKeyName(34, "4.61 三维水平圆柱图")
        Me.imageList1.Images.SetKeyName(35, "4.7三维堆积水平圆柱图.bmp")
        Me.imageList1.Images.SetKeyName(36, "4.8 三维百分比堆积水平圆柱图.bmp")
        Me.imageList1.Images.SetKeyName(37, "4.9三维簇状水平圆柱图.bmp")
        '
        'fmCharType
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(494, 403)
        Me.Controls.Add(Me.listView2)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "fmCharType"
        Me.Text = "图表类型"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Public WithEvents listView2 As System.Windows.Forms.ListView
    Public WithEvents imageList1 As System.Windows.Forms.ImageList
End Class
