<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class selecttype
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
        Dim ListViewGroup1 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("柱形图", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup2 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("折线图", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup3 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("饼图", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup4 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("条形图", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("柱形图", 0)
        Dim ListViewItem16 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("堆积柱形图", 1)
        Dim ListViewItem27 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("百分比堆积柱形图", 2)
        Dim ListViewItem37 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维柱形图", 3)
        Dim ListViewItem38 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维堆积柱形图", 4)
        Dim ListViewItem39 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维百分比堆积柱形图", 5)
        Dim ListViewItem40 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维簇状柱形图", 6)
        Dim ListViewItem41 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维圆柱图", 7)
        Dim ListViewItem42 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维堆积圆柱图", 8)
        Dim ListViewItem17 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维百分比堆积圆柱图", 9)
        Dim ListViewItem28 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维簇状圆柱图", 10)
        Dim ListViewItem29 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("折线图", 11)
        Dim ListViewItem30 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("平滑线图", 12)
        Dim ListViewItem31 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("渐变线图", 13)
        Dim ListViewItem32 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维折线图", 14)
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("有标记的折线图", 15)
        Dim ListViewItem18 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("有标记的平滑线图", 16)
        Dim ListViewItem3 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("饼图", 17)
        Dim ListViewItem4 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("分离型饼图", 18)
        Dim ListViewItem5 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维饼图", 19)
        Dim ListViewItem6 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维分离型饼图", 20)
        Dim ListViewItem7 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("圆环图", 21)
        Dim ListViewItem8 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("分离型圆环图", 22)
        Dim ListViewItem9 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("漏斗图", 23)
        Dim ListViewItem10 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维漏斗", 24)
        Dim ListViewItem11 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("棱锥图", 25)
        Dim ListViewItem12 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维棱锥图", 26)
        Dim ListViewItem13 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("条形图", 27)
        Dim ListViewItem14 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("堆积条形图", 28)
        Dim ListViewItem33 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("百分比堆积条形图", 29)
        Dim ListViewItem34 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维条型图", 30)
        Dim ListViewItem35 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维堆积条形图", 31)
        Dim ListViewItem19 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维百分比堆积条件图", 32)
        Dim ListViewItem20 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维簇状条形图", 33)
        Dim ListViewItem21 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维水平圆柱图", 34)
        Dim ListViewItem22 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维堆积水平圆柱图", 35)
        Dim ListViewItem15 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维百分比堆积水平圆柱图", 36)
        Dim ListViewItem36 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("三维簇状水平圆柱图", 37)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(selecttype))
        Me.imageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.lvimage = New System.Windows.Forms.ListView
        Me.SuspendLayout()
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
        'lvimage
        '
        Me.lvimage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvimage.GridLines = True
        ListViewGroup1.Header = "柱形图"
        ListViewGroup1.Name = "listViewGroup1"
        ListViewGroup2.Header = "折线图"
        ListViewGroup2.Name = "listViewGroup4"
        ListViewGroup3.Header = "饼图"
        ListViewGroup3.Name = "listViewGroup3"
        ListViewGroup4.Header = "条形图"
        ListViewGroup4.Name = "listViewGroup2"
        Me.lvimage.Groups.AddRange(New System.Windows.Forms.ListViewGroup() {ListViewGroup1, ListViewGroup2, ListViewGroup3, ListViewGroup4})
        Me.lvimage.HoverSelection = True
        ListViewItem1.Group = ListViewGroup1
        ListViewItem1.ToolTipText = "柱形图"
        ListViewItem16.Group = ListViewGroup1
        ListViewItem16.ToolTipText = "堆积柱形图"
        ListViewItem27.Group = ListViewGroup1
        ListViewItem27.ToolTipText = "百分比堆积柱形图"
        ListViewItem37.Group = ListViewGroup1
        ListViewItem37.ToolTipText = "三维柱形图"
        ListViewItem38.Group = ListViewGroup1
        ListViewItem38.ToolTipText = "三维堆积柱形图"
        ListViewItem39.Group = ListViewGroup1
        ListViewItem39.ToolTipText = "三维百分比堆积柱形图"
        ListViewItem40.Group = ListViewGroup1
        ListViewItem40.ToolTipText = "三维簇状柱形图"
        ListViewItem41.Group = ListViewGroup1
        ListViewItem41.ToolTipText = "三维圆柱图"
        ListViewItem42.Group = ListViewGroup1
        ListViewItem42.ToolTipText = "三维堆积圆柱图"
        ListViewItem17.Group = ListViewGroup1
        ListViewItem17.ToolTipText = "三维百分比堆积圆柱图"
        ListViewItem28.Group = ListViewGroup1
        ListViewItem28.ToolTipText = "三维簇状圆柱图"
        ListViewItem29.Group = ListViewGroup2
        ListViewItem29.ToolTipText = "折线图"
        ListViewItem30.Group = ListViewGroup2
        ListViewItem30.ToolTipText = "平滑线图"
        ListViewItem31.Group = ListViewGroup2
        ListViewItem31.ToolTipText = "渐变线图"
        ListViewItem32.Group = ListViewGroup2
        ListViewItem32.ToolTipText = "三维折线图"
        ListViewItem2.Group = ListViewGroup2
        ListViewItem2.ToolTipText = "有标记的折线图"
        ListViewItem18.Group = ListViewGroup2
        ListViewItem18.ToolTipText = "有标记的平滑线图"
        ListViewItem3.Group = ListViewGroup3
        ListViewItem3.ToolTipText = "饼图"
        ListViewItem4.Group = ListViewGroup3
        ListViewItem4.ToolTipText = "分离型饼图"
        ListViewItem5.Group = ListViewGroup3
        ListViewItem5.ToolTipText = "三维饼图"
        ListViewItem6.Group = ListViewGroup3
        ListViewItem6.ToolTipText = "三维分离型饼图"
        ListViewItem7.Group = ListViewGroup3
        ListViewItem7.ToolTipText = "圆环图"
        ListViewItem8.Group = ListViewGroup3
        ListViewItem8.ToolTipText = "分离型圆环图"
        ListViewItem9.Group = ListViewGroup3
        ListViewItem9.ToolTipText = "漏斗图"
        ListViewItem10.Group = ListViewGroup3
        ListViewItem10.ToolTipText = "三维漏斗"
        ListViewItem11.Group = ListViewGroup3
        ListViewItem11.ToolTipText = "棱锥图"
        ListViewItem12.Group = ListViewGroup3
        ListViewItem12.ToolTipText = "三维棱锥图"
        ListViewItem13.Group = ListViewGroup4
        ListViewItem13.ToolTipText = "条形图"
        ListViewItem14.Group = ListViewGroup4
        ListViewItem14.ToolTipText = "堆积条形图"
        ListViewItem33.Group = ListViewGroup4
        ListViewItem33.ToolTipText = "百分比堆积条形图"
        ListViewItem34.Group = ListViewGroup4
        ListViewItem34.ToolTipText = "三维条型图"
        ListViewItem35.Group = ListViewGroup4
        ListViewItem35.ToolTipText = "三维堆积条形图"
        ListViewItem19.Group = ListViewGroup4
        ListViewItem19.ToolTipText = "三维百分比堆积条件图"
        ListViewItem20.Group = ListViewGroup4
        ListViewItem20.ToolTipText = "三维簇状条形图"
        ListViewItem21.Group = ListViewGroup4
        ListViewItem21.ToolTipText = "三维水平圆柱图"
        ListViewItem22.Group = ListViewGroup4
        ListViewItem22.ToolTipText = "三维堆积水平圆柱图"
        ListViewItem15.Group = ListViewGroup4
        ListViewItem15.ToolTipText = "三维百分比堆积水平圆柱图"
        ListViewItem36.Group = ListViewGroup4
        ListViewItem36.ToolTipText = "三维簇状水平圆柱图"
        Me.lvimage.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1, ListViewItem16, ListViewItem27, ListViewItem37, ListViewItem38, ListViewItem39, ListViewItem40, ListViewItem41, ListViewItem42, ListViewItem17, ListViewItem28, ListViewItem29, ListViewItem30, ListViewItem31, ListViewItem32, ListViewItem2, ListViewItem18, ListViewItem3, ListViewItem4, ListViewItem5, ListViewItem6, ListViewItem7, ListViewItem8, ListViewItem9, ListViewItem10, ListViewItem11, ListViewItem12, ListViewItem13, ListViewItem14, ListViewItem33, ListViewItem34, ListViewItem35, ListViewItem19, ListViewItem20, ListViewItem21, ListViewItem22, ListViewItem15, ListViewItem36})
        Me.lvimage.LargeImageList = Me.imageList1
        Me.lvimage.Location = New System.Drawing.Point(0, 0)
        Me.lvimage.MultiSelect = False
        Me.lvimage.Name = "lvimage"
        Me.lvimage.ShowItemToolTips = True
        Me.lvimage.Size = New System.Drawing.Size(619, 325)
        Me.lvimage.TabIndex = 25
        Me.lvimage.UseCompatibleStateImageBehavior = False
        '
        'selecttype
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lvimage)
        Me.Name = "selecttype"
        Me.Size = New System.Drawing.Size(619, 325)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents imageList1 As System.Windows.Forms.ImageList
    Public WithEvents lvimage As System.Windows.Forms.ListView
End Class
