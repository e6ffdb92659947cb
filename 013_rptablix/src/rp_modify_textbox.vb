' Edits one textbox of a report table through a PropertyGrid bound to a TableSetting: name,
' document map label, interactive sort, a jump-to-report action with parameters, font and
' border/background colors. The textbox arrives as a nested list ob. Load unpacks it into the
' TableSetting and into a parameter DataTable shown in DataGridView1. savedata packs the edits
' back into a list of the same shape, and publish_report_tablix writes that list into the report
' held by modify_object1. The shape is: item 0 the tag, name, document map, sort expression and
' sort scope; item 1 the target report followed by name/value pairs; item 2 rows of column and
' Style; item 3 the border/background Style. savedata has to run before publish_report_tablix,
' which is the order the OK button uses.
Imports public_rpt
Imports System.Drawing.Design

Public Class rp_modify_textbox

    Public Sub New(ByVal rs2005 As public_rpt.ReportService2005.ReportingService2005, ByVal rs2010 As public_rpt.ReportService2010.ReportingService2010, ByVal modify_object As Object, ByVal grouplist1 As Object, ByVal listob As Object, ByVal tablixname1 As String, ByVal reportnode1 As TreeNode, ByVal dataset1 As String)

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        ob = listob
        ' When the action list's first entry (the target report) is Nothing, the entries at index
        ' 2 and then index 1 are removed, in that order and only where the index is below the
        ' current count. Going downward keeps each index valid after the previous removal.
        If ob.Item(1).count > 0 Then
            For i = 2 To 1 Step -1
                If ob.Item(1).item(0) Is Nothing AndAlso i < ob.Item(1).count Then
                    ob.Item(1).RemoveAt(i)
                End If
            Next
        End If

        modify_object1 = modify_object
        tablixname = tablixname1
        ' reportnode and myreportnode are taken from modify_object.reportnode, not from the
        ' reportnode1 argument.
        reportnode = modify_object1.reportnode
        rs = rs2005
        rs10 = rs2010
        dataset = dataset1
        grouplist = grouplist1
        mymodify_object = modify_object
        myob = ob
        '表详细区域设计对象
        my表详细区域设计.myobClass = ob
        my表详细区域设计.datasetname = dataset
        my表详细区域设计.treenode = modify_object1.reportnode
        my表详细区域设计.modify_object = modify_object1
        myreportnode = reportnode
        '表详细区域设计对象结束

    End Sub
    ''' <summary>
    ''' Designer-only constructor. It leaves ob as Nothing, so Load takes the branch that only
    ''' generates a fresh textbox name.
    ''' </summary>
    Sub New()
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
    End Sub
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Parent.Parent.Controls.Remove(Me.Parent)
    End Sub

    ''' <summary>
    ''' Fills the TableSetting from ob, or, when ob is Nothing, only gives it a generated name and
    ''' returns. fmTableix_LableName_Load runs first because it builds DT and the combo lists that
    ''' the later steps rely on.
    ''' </summary>
    Private Sub rp_modify_textbox_Load()
        If ob IsNot Nothing Then
            fmTableix_LableName_Load()
            my表详细区域设计.名称 = ob.item(0).item(1)
            my表详细区域设计.文档结构图 = ob.item(0).item(2)
            If ob.item(2).count > 0 Then
                ' Only the first row entry of item 2 is read. A row with two cells passes both
                ' cells and their column names to addrcvalue. A single-cell row also sets 列 from
                ' that cell and passes a one-Nothing list for the second cell.
                For a As Integer = 0 To 0
                    If ob.item(2).item(a).count > 1 Then
                        addrcvalue(ob, ob.item(2).item(a).item(0), ob.item(2).item(a).item(1), ob.item(2).item(a).item(0).item(0), ob.item(2).item(a).item(1).item(0))
                    Else
                        my表详细区域设计.列 = ob.item(2).item(a).item(0).item(0)
                        Dim a2 As List(Of Object) = New List(Of Object)
                        a2.Add(Nothing)
                        addrcvalue(ob, ob.item(2).item(a).item(0), a2, ob.item(2).item(a).item(0).item(0), Nothing)

                    End If
                Next
            End If
            '交互式排序
            If ob.item(0).count > 3 Then
                my表详细区域设计.文本框启用交互式排序 = 1
                If ob.item(0).item(4) Is Nothing Or ob.item(0).item(4) = "" Then
                    my表详细区域设计.排序内容 = "详细信息"
                    ComboBox1.Text = ob.item(0).item(4)
                Else
                    my表详细区域设计.排序内容 = ob.item(0).item(4)
                End If
                If ob.item(0).item(3) = Nothing Then
                    my表详细区域设计.文本框启用交互式排序 = 0
                End If
                my表详细区域设计.排序依据 = ob.item(0).item(3)
            Else
                my表详细区域设计.文本框启用交互式排序 = 0
            End If
            交互式排序State()

            '***********定位标签******************
            If ob.item(1).count > 0 Then
                ' With a target report present, GlobalClass._参数 is filled with that report's
                ' parameters, which are looked up through the report path of modify_object1.
                GlobalClass._参数 = PowerbiPublicForm.getparemeterarray(ob.Item(1).Item(0), modify_object1.reportpath)
            End If

        Else
            Dim textboxname1 = birptweb.generateobname(PowerbiRptModify.public_textboxname, 1)
            my表详细区域设计.名称 = textboxname1.ToString
            PropertyGrid1.SelectedObject = my表详细区域设计
            Return
        End If
        ' The font and font color come from the Style of the first cell of the first row in item
        ' 2.
        Dim stylename1 As Microsoft.ReportingServices.RdlObjectModel.Style = ob.Item(2).Item(0).Item(0).Item(1)
        my表详细区域设计.字体样式 = birptweb.styletofont(stylename1)

        ' A plain color value is stored both as a Color and in ztcolor. An expression is kept as a
        ' string in ztcolor, and the code also tries to parse it as a color name. When the parse
        ' throws, the text goes to 字体颜色表达式 instead.
        If stylename1.Color.Expression Is Nothing Then
            my表详细区域设计.字体颜色 = stylename1.Color.Value.Color
            my表详细区域设计.ztcolor = stylename1.Color.Value.Color
        Else
            Dim myc1 As New System.Drawing.ColorConverter
            my表详细区域设计.ztcolor = stylename1.Color.Expression
            Try
                my表详细区域设计.字体颜色 = myc1.ConvertFromString(stylename1.Color.Expression)
            Catch ex As Exception
                my表详细区域设计.字体颜色表达式 = stylename1.Color.Expression
            End Try
        End If
        ' Item 3 may be Nothing, in which case the border and background properties keep their
        ' defaults. bkcolor and bjcolor end up holding either a Color or an expression string, and
        ' savedata checks that type to rebuild the Style.
        Dim stylename2 As Microsoft.ReportingServices.RdlObjectModel.Style = ob.Item(3)
        If stylename2 IsNot Nothing Then
            If stylename2.Border.Color.Expression IsNot Nothing Then
                my表详细区域设计.bkcolor = stylename2.Border.Color.Expression
                Dim myc1 As New System.Drawing.ColorConverter
                Try
                    my表详细区域设计.边框颜色 = myc1.ConvertFromString(stylename2.Border.Color.Expression)
                Catch ex As Exception
                    my表详细区域设计.边框颜色表达式 = stylename2.Border.Color.Expression
                End Try
            Else
                my表详细区域设计.边框颜色 = stylename2.Border.Color.Value.Color
                my表详细区域设计.bkcolor = stylename2.Border.Color.Value.Color
            End If

            If stylename2.BackgroundColor.Expression IsNot Nothing Then
                my表详细区域设计.bjcolor = stylename2.BackgroundColor.Expression
                Dim myc1 As New System.Drawing.ColorConverter
                Try
                    my表详细区域设计.背景颜色 = myc1.ConvertFromString(stylename2.BackgroundColor.Expression)
                Catch ex As Exception
                    my表详细区域设计.背景颜色表达式 = stylename2.BackgroundColor.Expression
                End Try
            Else
                Dim BJCOLOR As New Microsoft.ReportingServices.RdlObjectModel.ReportColor
                my表详细区域设计.背景颜色 = stylename2.BackgroundColor.Value.Color
                my表详细区域设计.bjcolor = stylename2.BackgroundColor.Value.Color
            End If
        End If
        PropertyGrid1.SelectedObject = my表详细区域设计


    End Sub
    ''' <summary>
    ''' Rebuilds the combo lists and a fresh two-column DT, loads the action's parameter pairs into
    ''' it and binds it to DataGridView1. Any exception is shown in a message box rather than
    ''' stopping Load.
    ''' </summary>
    Private Sub fmTableix_LableName_Load()
        Try
            ComBoBoxBandingValue()
            DT = New DataTable
            DT.Columns.Add("参数名")
            DT.Columns.Add("值")

            '**********加载定位标签*********************
            If ob.item(1).count > 0 Then
                my表详细区域设计.转到报表 = True
                my表详细区域设计.指定报表 = ob.item(1).Item(0)
                Dim d1 As Integer = 0
                ' The action list is the report followed by name/value pairs. With 5 entries, the
                ' bound is (5-1)/2-1 = 1, so d1 runs 0 and 1 and reads items 1,2 and then 3,4.
                For d1 = 0 To (ob.item(1).Count - 1) / 2 - 1 Step 1
                    addprvalue(ob.item(1).Item(d1 * 2 + 1), ob.item(1).Item(d1 * 2 + 2), d1)
                Next
            Else
                my表详细区域设计.转到报表 = False
            End If
            DataGridView1.DataSource = DT
            DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            DataGridView1.ReadOnly = True
            If DataGridView1.Rows.Count > 0 Then
                DataGridView1.Rows(0).Selected = True
                PropertyValue(0)
            End If
            BtnState()
            PropertyGrid1.SelectedObject = my表详细区域设计
        Catch ex As Exception
            MessageBox.Show("详细信息:" & ex.Message & "", "提示!")
        End Try
    End Sub
    ''' <summary>
    ''' Fills cbo_Value and GlobalClass._定义标签_值 with "=Fields!X.Value" entries for every field of
    ''' the dataset whose name matches this form's dataset. It also fills ComboBox1 and
    ''' GlobalClass._交互式排序_排序内容 with the groups of the tablix named tablixname.
    ''' </summary>
    Private Sub ComBoBoxBandingValue()
        Dim t As List(Of Object) = PowerbiRptModify.readDataSets(modify_object1.report)
        Me.cbo_Value.Items.Clear()
        Dim xx1 As String = ""
        For i = 0 To t.Count - 1
            If t.Item(i).item(0).item(1) = dataset Then
                Dim ii As Integer = 0
                For ii = 0 To t.Item(i).item(1).count - 1
                    cbo_Value.Items.Add("=Fields!" + t.Item(i).item(1).item(ii).item(0) + ".Value")
                    xx1 = xx1 & ("=Fields!" + t.Item(i).item(1).item(ii).item(0) + ".Value" & ",")
                Next
            End If
        Next
        ' When no field matched, _定义标签_值 is cleared.
        If xx1.Length > 0 Then
            ' The trailing comma is dropped before splitting, so fields A and B give the array
            ' "=Fields!A.Value", "=Fields!B.Value".
            xx1 = xx1.Substring(0, xx1.Length - 1)
            GlobalClass._定义标签_值 = Split(xx1, ",")
        Else
            GlobalClass._定义标签_值 = New String() {}
        End If
        '*****************************
        '*********重定位标签******************
        If modify_object1 IsNot Nothing Then
            Dim _report As Microsoft.ReportingServices.RdlObjectModel.Report = modify_object1.report
            Dim groups As IEnumerable(Of Microsoft.ReportingServices.RdlObjectModel.Group)
            Dim _tablix As Microsoft.ReportingServices.RdlObjectModel.Tablix
            xx1 = ""
            For i = 0 To _report.Body.ReportItems.Count - 1
                If _report.Body.ReportItems(i).GetType.Name = "Tablix" And _report.Body.ReportItems(i).Name = tablixname Then
                    _tablix = _report.Body.ReportItems(i)
                    groups = _tablix.AllGroups
                    ' The details scope always comes first. Groups G1 and G2 give "详细信息,G1,G2,"
                    ' and, after the trim, three scope choices; with no groups it is only "详细信息".
                    xx1 = "详细信息," & ""
                    For Each group1 As Microsoft.ReportingServices.RdlObjectModel.Group In groups
                        ComboBox1.Items.Add(group1.Name)
                        xx1 = xx1 & group1.Name & ","
                    Next


                End If

            Next
        End If

        ' If no tablix matched, xx1 is empty and GlobalClass._交互式排序_排序内容 keeps whatever value it
        ' had before.
        If xx1.Length > 0 Then
            xx1 = xx1.Substring(0, xx1.Length - 1)
            GlobalClass._交互式排序_排序内容 = Split(xx1, ",")
        End If

    End Sub
    ''' <summary>
    ''' Writes to row i right after adding a row, so i has to equal the new row's index. That holds
    ''' when rows are added in order to an empty DT.
    ''' </summary>
    Public Sub addprvalue(ByVal name As String, ByVal value As String, ByVal i As Integer)
        DT.Rows.Add()
        DT.Rows(i).Item("参数名") = name
        DT.Rows(i).Item("值") = value
    End Sub
    ''' <summary>
    ''' Copies row i of DT into the grid's 参数名 and 编辑值 and refreshes the grid so that they show.
    ''' </summary>
    Private Sub PropertyValue(ByVal i As Integer)
        my表详细区域设计.参数名 = DT.Rows(i).Item("参数名").ToString
        my表详细区域设计.编辑值 = DT.Rows(i).Item("值").ToString
        PropertyGrid1.Refresh()
    End Sub
    ''' <summary>
    ''' Shows the target report and parameter properties only while 转到报表 is on.
    ''' </summary>
    Private Sub BtnState()
        If my表详细区域设计.转到报表 = False Then
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my表详细区域设计, "指定报表", False)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my表详细区域设计, "参数名", False)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my表详细区域设计, "编辑值", False)
            Return
        Else
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my表详细区域设计, "指定报表", True)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my表详细区域设计, "参数名", True)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my表详细区域设计, "编辑值", True)
        End If
    End Sub
    ''' <summary>
    ''' 行标题 shows only the enable switch, and 数值标题 also shows 排序内容 while sorting is on. Every other
    ''' type, including the default 数值, hides all three sort properties. SelectedObject is
    ''' reassigned so the grid picks up the changed visibility.
    ''' </summary>
    Private Sub 交互式排序State()
        If modifytype1 = PowerbiPublicForm.modifytype.行标题 Then
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my表详细区域设计, "文本框启用交互式排序", True)
            If my表详细区域设计.文本框启用交互式排序 = True Then
                myReadOnlyPropertyGridProperties.SetPropertyVisibility(my表详细区域设计, "排序内容", False)
                myReadOnlyPropertyGridProperties.SetPropertyVisibility(my表详细区域设计, "排序依据", False)
            Else
                myReadOnlyPropertyGridProperties.SetPropertyVisibility(my表详细区域设计, "排序内容", False)
                myReadOnlyPropertyGridProperties.SetPropertyVisibility(my表详细区域设计, "排序依据", False)
            End If
        ElseIf modifytype1 = PowerbiPublicForm.modifytype.数值标题 Then
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my表详细区域设计, "文本框启用交互式排序", True)
            If my表详细区域设计.文本框启用交互式排序 = True Then
                myReadOnlyPropertyGridProperties.SetPropertyVisibility(my表详细区域设计, "排序内容", True)
                myReadOnlyPropertyGridProperties.SetPropertyVisibility(my表详细区域设计, "排序依据", False)
            Else
                myReadOnlyPropertyGridProperties.SetPropertyVisibility(my表详细区域设计, "排序内容", False)
                myReadOnlyPropertyGridProperties.SetPropertyVisibility(my表详细区域设计, "排序依据", False)
            End If
        Else
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my表详细区域设计, "文本框启用交互式排序", False)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my表详细区域设计, "排序内容", False)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my表详细区域设计, "排序依据", False)
        End If
        PropertyGrid1.SelectedObject = my表详细区域设计
    End Sub
    Private Sub PropertyGrid1_PropertyValueChanged(ByVal s As Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles PropertyGrid1.PropertyValueChanged
        交互式排序State()
        Dim DT1 As New DataTable
        If DataGridView1.Rows.Count > 0 Then
            ' The grid's bound table is taken back into DT so that switching 转到报表 off and on
            ' restores the same rows.
            DT = DataGridView1.DataSource
        End If

        If e.ChangedItem.Label = "编辑值" Then
            If Not my表详细区域设计.编辑值.Equals(e.OldValue) Then
            End If

        End If
        ' Turning 转到报表 off binds an empty table, so the grid shows no rows. savedata then reads no
        ' parameters even if it did read the grid.
        If PropertyGrid1.SelectedGridItem.Label = "转到报表" Then
            If my表详细区域设计.转到报表 = True Then
                myReadOnlyPropertyGridProperties.SetPropertyVisibility(my表详细区域设计, "指定报表", True)
                myReadOnlyPropertyGridProperties.SetPropertyVisibility(my表详细区域设计, "参数名", True)
                myReadOnlyPropertyGridProperties.SetPropertyVisibility(my表详细区域设计, "编辑值", True)
                DataGridView1.DataSource = DT
            Else
                myReadOnlyPropertyGridProperties.SetPropertyVisibility(my表详细区域设计, "指定报表", False)
                myReadOnlyPropertyGridProperties.SetPropertyVisibility(my表详细区域设计, "参数名", False)
                myReadOnlyPropertyGridProperties.SetPropertyVisibility(my表详细区域设计, "编辑值", False)
                DataGridView1.DataSource = DT1

            End If

        End If

        ' Only the 参数名 cell of each selected row takes the grid's current 参数名.
        For i = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1.Rows(i).Selected = True Then

                DataGridView1.Item("参数名", i).Value = my表详细区域设计.参数名

            End If
        Next
        BtnState()
        PropertyGrid1.Refresh()
        PropertyGrid1.SelectedObject = my表详细区域设计

    End Sub
    ''' <summary>
    ''' Selects which sort properties 交互式排序State shows and which branch savedata uses to build the
    ''' sort expression and scope.
    ''' </summary>
    Public modifytype1 As PowerbiPublicForm.modifytype = PowerbiPublicForm.modifytype.数值
    Dim express As String = Nothing
    Dim scope As String = Nothing
    Dim actionlist As New List(Of Object)
    Dim rowslist As New List(Of Object)
    ''' <summary>
    ''' Holds the textbox name from before the edit, captured by savedata so that publish can still
    ''' locate the textbox after a rename.
    ''' </summary>
    Dim oldtextboxname As Object = Nothing
    Public textboxvalue As String
    Public birptweb As New PowerbiRptWeb
    Public biform As New PowerbiPublicForm
    Public grouplist As New List(Of Object)
    Public dataset As String
    Public ob As Object
    Public modify_object1
    Public tablixname As String
    Public reportnode As New TreeNode
    Public rs As public_rpt.ReportService2005.ReportingService2005
    Public rs10 As public_rpt.ReportService2010.ReportingService2010
    Public my表详细区域设计 As New TableSetting
    Dim myReadOnlyPropertyGridProperties As New ReadOnlyPropertyGridProperties
    Dim DT As DataTable
    ''' <summary>
    ''' sortexp and sortscope are read by savedata for the 行标题 and 数值标题 types instead of the grid's
    ''' sort properties.
    ''' </summary>
    Public sortexp As String = ""
    Public sortscope As String = ""
    ''' <summary>
    ''' Without a grouplist, the textbox is changed directly in the report body. With one, the
    ''' edited ob is placed in grouplist item 2 and the row group of tablixname is rebuilt. The
    ''' control five parents up is then expected to expose ob, fmRowGroupRegion_Load and TreeView1,
    ''' and it is reloaded from the changed tablix.
    ''' </summary>
    Public Sub publish_report_tablix()

        Dim _report As New Microsoft.ReportingServices.RdlObjectModel.Report
        If grouplist Is Nothing Then
            _report = PowerbiRptModify.modifybody_textbox(modify_object1.report, If(oldtextboxname, ob.item(0).item(1)), my表详细区域设计.名称, my表详细区域设计.文档结构图, express, scope, actionlist, rowslist, Nothing, Nothing)
        Else

            grouplist.Item(2) = ob
            Dim ob2 As Object = ob
            Dim tablixname2 As Object = tablixname
            _report = PowerbiRptModify.modifybody_tablix_rowgroup(modify_object1.report, tablixname2, grouplist, If(oldtextboxname, ob.item(0).item(1)))
            Dim tabix As Object = Me.Parent.Parent.Parent.Parent.Parent
            For i = 0 To _report.Body.ReportItems.Count - 1
                If _report.Body.ReportItems(i).GetType.Name = "Tablix" And _report.Body.ReportItems(i).Name = tablixname2 Then
                    tabix.ob = PowerbiRptModify.readtablix(_report.Body.ReportItems(i))
                    tabix.fmRowGroupRegion_Load(Nothing, Nothing)
                    tabix.TreeView1.ExpandAll()
                End If
            Next
        End If

        ' A Nothing result leaves the report untouched. Otherwise the new report replaces
        ' modify_object1.report and the body tree is rebuilt and expanded.
        If _report Is Nothing Then
        Else
            modify_object1.report = _report
            modify_object1.bodylist = PowerbiRptModify.readbody(_report)
            modify_object1.loadreportbody(modify_object1.bodysNode)
            modify_object1.bodysNode.Expand()
        End If
    End Sub
    ''' <summary>
    ''' Converts the TableSetting back into the list shape that Load reads and stores it in ob. It
    ''' also sets express, scope, actionlist and rowslist, which publish_report_tablix passes on.
    ''' </summary>
    Public Sub savedata()
        If ob IsNot Nothing Then oldtextboxname = ob.item(0).item(1)
        If my表详细区域设计.文本框启用交互式排序 Then
            If modifytype1 = PowerbiPublicForm.modifytype.行标题 Then '行标题
                scope = Me.sortscope
                express = Me.sortexp
            ElseIf modifytype1 = PowerbiPublicForm.modifytype.数值标题 Then
                ' In this branch, scope is set only for a group scope. For the details scope it
                ' keeps its previous value.
                If my表详细区域设计.排序内容 <> "详细信息" Then
                    scope = my表详细区域设计.排序内容
                    express = Me.sortexp

                Else
                    Dim e As String = Me.sortexp
                    ' For the details scope, only the text between the first "(" and the first ")"
                    ' is kept. "=Sum(Fields!Amount.Value)" becomes "=Fields!Amount.Value".
                    If e.IndexOf("(") >= 0 Then
                        e = "=" & e.Substring(e.IndexOf("(") + 1, e.IndexOf(")") - e.IndexOf("(") - 1)
                    End If
                    express = e

                End If
            Else

                If my表详细区域设计.排序内容 <> "详细信息" Then
                    scope = my表详细区域设计.排序内容
                    express = my表详细区域设计.排序依据

                Else
                    scope = ""
                    Dim e As String = my表详细区域设计.排序依据
                    If e.IndexOf("(") >= 0 Then
                        e = "=" & e.Substring(e.IndexOf("(") + 1, e.IndexOf(")") - e.IndexOf("(") - 1)
                    End If
                    express = e
                End If
            End If
        Else
            scope = ""
            express = ""
        End If

        Dim listactions As New List(Of Object)
        ' Actions are written only while 转到报表 is on: the target report, then a name and a value
        ' for each grid row.
        If my表详细区域设计.转到报表 = True Then
            listactions.Add(my表详细区域设计.指定报表)
            For i = 0 To DataGridView1.Rows.Count - 1
                listactions.Add(DataGridView1.Item("参数名", i).Value.ToString)
                listactions.Add(DataGridView1.Item("值", i).Value.ToString)
            Next
        End If
        '**************************************************************************************
        Dim list1 As New List(Of Object)
        Dim list2 As New List(Of Object)
        ' rowslist always holds one row with one cell: the column plus a Style built from the font
        ' and ztcolor.
        list1.Add(my表详细区域设计.列)
        list1.Add(birptweb.fonttostyle(my表详细区域设计.字体样式, my表详细区域设计.ztcolor))
        list2.Add(list1)
        Me.rowslist = New List(Of Object)
        Me.rowslist.Add(list2)
        '*************************************************************************************

        Dim list As New List(Of Object)
        Dim list11 As New List(Of Object)
        list11.Add("Textbox")
        list11.Add(my表详细区域设计.名称)
        list11.Add(my表详细区域设计.文档结构图)
        ' Sorting is stored as two Nothing entries when it is off or when both expression and
        ' scope are empty, so the header list always has five entries.
        If my表详细区域设计.文本框启用交互式排序 = 0 Or (express = "" And scope = "") Then
            list11.Add(Nothing)
            list11.Add(Nothing)
        Else
            list11.Add(express)
            list11.Add(scope)

        End If
        list.Add(list11)
        actionlist = listactions
        list.Add(listactions)
        list.Add(rowslist)

        Dim style1 As New Microsoft.ReportingServices.RdlObjectModel.Style
        ' A Color value in bkcolor becomes a fixed ReportColor, and a string becomes an
        ' expression. bjcolor is handled the same way for the background.
        If my表详细区域设计.bkcolor.GetType.Name <> "String" Then
            Dim col1 As New Microsoft.ReportingServices.RdlObjectModel.ReportColor
            col1.Color = my表详细区域设计.bkcolor
            Dim rpt1 As New Microsoft.ReportingServices.RdlObjectModel.ReportExpression(Of Microsoft.ReportingServices.RdlObjectModel.ReportColor)
            rpt1.Value = col1
            Dim rpt2 As New Microsoft.ReportingServices.RdlObjectModel.Border
            rpt2.Color = rpt1
            style1.Border = rpt2
        Else
            Dim rpt1 As New Microsoft.ReportingServices.RdlObjectModel.ReportExpression(Of Microsoft.ReportingServices.RdlObjectModel.ReportColor)
            rpt1.Expression = my表详细区域设计.bkcolor
            Dim rpt2 As New Microsoft.ReportingServices.RdlObjectModel.Border
            rpt2.Color = rpt1
            style1.Border = rpt2
        End If
        If my表详细区域设计.bjcolor.GetType.Name <> "String" Then
            Dim col1 As New Microsoft.ReportingServices.RdlObjectModel.ReportColor
            col1.Color = my表详细区域设计.bjcolor
            Dim rpt1 As New Microsoft.ReportingServices.RdlObjectModel.ReportExpression(Of Microsoft.ReportingServices.RdlObjectModel.ReportColor)
            rpt1.Value = col1
            style1.BackgroundColor = rpt1

        Else
            Dim rpt1 As New Microsoft.ReportingServices.RdlObjectModel.ReportExpression(Of Microsoft.ReportingServices.RdlObjectModel.ReportColor)
            rpt1.Expression = my表详细区域设计.bjcolor
            style1.BackgroundColor = rpt1

        End If
        list.Add(style1)
        ob = list
    End Sub
    Public Sub addparameters(ByVal combobox As Object)
    End Sub
    Sub addprvalue(ByVal name As String, ByVal value As String)

    End Sub
    ''' <summary>
    ''' Creates one rp_addcolumnsvalues for each cell list, each with its column name and this
    ''' form's dataset and report node.
    ''' </summary>
    Public Sub addrcvalue(ByVal oball As List(Of Object), ByVal ob1 As List(Of Object), ByVal ob2 As List(Of Object), ByVal columns1 As String, ByVal columns2 As String)
        Dim rpaddcolumns As New rp_addcolumnsvalues(rs, rs10, ob1, reportnode, columns1, dataset)
        Dim rpaddcolumns1 As New rp_addcolumnsvalues(rs, rs10, ob2, reportnode, columns2, dataset)
    End Sub
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        addprvalue(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Passes one-Nothing lists and no column names, so both rp_addcolumnsvalues instances start
    ''' empty.
    ''' </summary>
    Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim columnsob1 As New List(Of Object)
        Dim columnsob2 As New List(Of Object)
        columnsob1.Add(Nothing)
        columnsob2.Add(Nothing)
        addrcvalue(ob, columnsob1, columnsob2, Nothing, Nothing)


    End Sub
    ''' <summary>
    ''' Removes only the first selected row, then reselects row 0 and shows it in the grid.
    ''' </summary>
    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        For i = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1.Rows(i).Selected = True Then
                DataGridView1.Rows.RemoveAt(i)
                If DataGridView1.Rows.Count > 0 Then
                    DataGridView1.Rows(0).Selected = True
                    PropertyValue(0)
                End If
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Adds a blank row to DT and clears the grid's parameter fields. The DataSource is set to
    ''' Nothing before DT so that the grid rebinds and shows the new row, which is then selected.
    ''' </summary>
    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        If DataGridView1.Rows.Count > 0 Then
            DT = DataGridView1.DataSource
        End If

        DT.Rows.Add()
        my表详细区域设计.参数名 = ""
        my表详细区域设计.编辑值 = ""

        DataGridView1.DataSource = Nothing
        DataGridView1.DataSource = DT

        PropertyGrid1.Refresh()
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Selected = True
    End Sub
    ''' <summary>
    ''' The clicked row is mapped back to its DT row through the DataRowView, so the grid fields
    ''' come from the matching DT row even if the grid's row order differs from DT.
    ''' </summary>
    Private Sub DataGridView1_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseClick
        For i = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(DataGridView1.CurrentCell.RowIndex).Selected = True
            If DataGridView1.Rows(i).Selected = True Then

                PropertyValue(DT.Rows.IndexOf(CType(DataGridView1.Rows(i).DataBoundItem, DataRowView).Row))

            End If
        Next

    End Sub
    ''' <summary>
    ''' Saves first so that publish works on the freshly built ob and names, then closes the dialog
    ''' with OK.
    ''' </summary>
    Public Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        savedata()
        publish_report_tablix()
        Me.DialogResult = DialogResult.OK
    End Sub
    ''' <summary>
    ''' Removes the hosting container from its own parent.
    ''' </summary>
    Private Sub ToolStripButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Parent.Parent.Controls.Remove(Me.Parent)
    End Sub
    Public Sub ToolStripButton8_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Forwards the form's Load event to the parameterless routine that does the work.
    ''' </summary>
    Private Sub rp_modify_textbox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        rp_modify_textbox_Load()
    End Sub
End Class
