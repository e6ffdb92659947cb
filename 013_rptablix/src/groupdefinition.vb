' Provides a Windows Forms editor for one tablix row group: its name, grouping and sort
' expressions, sort direction, initial visibility with its toggle item, and its list of filters.
' On load it fills the shared nested list ob with defaults when needed and copies its values into
' the GroupInformation object shown in PropertyGrid1. It also loads the filters into a DataTable
' bound to DataGridView1. Property edits are written back into the selected grid row, so the grid
' holds the filter state until the save button rebuilds ob.item(1), writes the basic fields
' through savebase, rebuilds the report from ob and reloads the report body tree and the form five
' parents up.
Imports Microsoft.ReportingServices.RdlDesign.Resources
Imports Microsoft.ReportingServices.RdlExpressions
Imports System.Xml.XPath
Imports System.Windows.Forms.Design
Imports Microsoft.VisualBasic
Imports Microsoft.ReportingServices.RdlObjectModel
Imports Microsoft.ReportingServices.RdlExpressions.ExpressionHostObjectModel
Imports Microsoft.ReportingServices.Diagnostics.Utilities
Imports public_rpt

Public Class groupdefinition
    ''' <summary>
    ''' Nested list for the group: item(0) holds level, name, group expression, sort expression,
    ''' direction, hidden flag and toggle item in slots 0 to 6; item(1) holds one list per filter;
    ''' item(2) supplies defaults read during load and a value passed when saving.
    ''' </summary>
    Public ob As Object
    Public birptweb As New PowerbiRptWeb
    Public biform As New PowerbiPublicForm
    Public node As New TreeNode
    Public reportnode As New TreeNode
    ''' <summary>
    ''' Late-bound object whose report, reportpath, bodylist and bodysNode members are read, and
    ''' whose report and bodylist are replaced, when saving.
    ''' </summary>
    Public modify_object As Object
    Public tablixname As String
    Private dataset As String
    ''' <summary>
    ''' Filter rows behind DataGridView1, holding the display text of type and operator rather than
    ''' their enum values.
    ''' </summary>
    Private DT As DataTable
    ''' <summary>
    ''' Object shown in PropertyGrid1; it carries both the basic group fields and the fields of the
    ''' currently selected filter row.
    ''' </summary>
    Private my分组信息 As New GroupInformation
    Private myReadOnlyPropertyGridProperties As New ReadOnlyPropertyGridProperties
    ''' <summary>
    ''' Data type of each field of the matching dataset, in the same order as the items added to
    ''' cbexpress.
    ''' </summary>
    Public fieldtype As New List(Of Object)

    Public Sub New(ByVal modify_object1 As Object, ByVal listob As Object, ByVal treenode As TreeNode, ByVal reportnode1 As TreeNode, ByVal tablixname1 As String, ByVal dataset1 As String)

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        ob = listob
        node = treenode
        reportnode = reportnode1
        tablixname = tablixname1
        modify_object = modify_object1
        dataset = dataset1
        ' The same arguments are also stored in the my-prefixed variables, separately from the
        ' fields above.
        mymodify_object = modify_object1
        myMe = Me
        myob = listob
        myreportnode = reportnode
        mytablixname = tablixname1
    End Sub

    ''' <summary>
    ''' Writes the basic values from the property object back into ob.item(0) slots 1 to 6, so it
    ''' needs the seven slots that the load handler ensures; display strings are turned back into
    ''' report model values.
    ''' </summary>
    Public Sub savebase()
        '保存基本信息
        '名称
        ob.item(0).item(1) = my分组信息.名称
        '表达式
        ob.item(0).item(2) = my分组信息.分组表达式
        '排序表达式
        ob.item(0).item(3) = my分组信息.排序表达式
        ' Any direction text other than "升序" is saved as Descending.
        If my分组信息.方向 = "升序" Then '方向'
            '升序'
            ob.item(0).item(4) = SortDirections.Ascending
        Else
            '降序
            ob.item(0).item(4) = SortDirections.Descending
        End If
        ' Slot 5 holds True when the group starts hidden.
        If my分组信息.可见性 = "隐藏" Then '可见性'
            '隐藏'
            ob.item(0).item(5) = True
        Else
            '可见
            ob.item(0).item(5) = False
        End If
        '切换显示报表项'
        If my分组信息.可见性 = "隐藏" Then '可见性'
            ' The toggle item is kept only while the group is hidden; saving a visible group
            ' writes Nothing to slot 6 and drops any earlier toggle item.
            ob.item(0).item(6) = my分组信息.报表项切换显示 '切换显示
        Else
            ob.item(0).item(6) = Nothing
        End If
    End Sub
    Private Sub groupdefinition_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            my分组信息.datasetname = dataset
            my分组信息.modify_object = modify_object
            my分组信息.ob = ob
            my分组信息.treenode = node
            cbsort.Items.Add(SortDirections.Ascending)
            cbsort.Items.Add(SortDirections.Descending)
            ' These GlobalClass arrays hold the allowed texts for direction and visibility; the
            ' comparisons in this handler and in savebase use exactly these strings.
            GlobalClass._分组信息_方向 = Split("升序,降序", ",")
            GlobalClass._分组信息_可见性 = Split("隐藏,可见", ",")

            ' Text box names of the report at reportpath fill the toggle dropdown and a
            ' comma-joined list whose trailing comma is cut before splitting, e.g. names A and B
            ' give "A,B," then "A,B" then {"A","B"}; with no names the toggle array is left as it
            ' was.
            PowerbiRptModify.public_textboxname = birptweb.getobjectname(modify_object.reportpath, 1)
            hiddenexpress.Items.Clear()
            Dim names As String
            Dim textboxname As Object
            names = ""
            For Each textboxname In PowerbiRptModify.public_textboxname
                hiddenexpress.Items.Add(textboxname)
                names = names & textboxname & ","
            Next
            If names.Length > 0 Then
                names = names.Substring(0, names.Length - 1)
                GlobalClass._分组信息_报表项切换显示 = Split(names, ",")
            End If

            Dim owner As Object
            owner = Me.Parent.Parent.Parent.Parent.Parent
            my分组信息.分组级别 = ob.item(0).item(0)
            ' A group that holds only its level gets six defaults so slots 1 to 6 exist: a name
            ' from ob.item(2), group and sort expressions both from the same nested value of
            ' ob.item(2), no direction, not hidden and no toggle item.
            If ob.item(0).count = 1 Then
                ob.item(0).add(ob.item(2).item(0).item(1))
                ob.item(0).add(ob.item(2).item(2).item(0).item(0).item(0))
                ob.item(0).add(ob.item(2).item(2).item(0).item(0).item(0))
                ob.item(0).add(Nothing)
                ob.item(0).add(False)
                ob.item(0).add(Nothing)
            End If

            my分组信息.名称 = ob.item(0).item(1)
            my分组信息.分组表达式 = ob.item(0).item(2)
            my分组信息.排序表达式 = ob.item(0).item(3)

            If ob.item(0).item(5) = True Then '可见性'
                my分组信息.可见性 = "隐藏"
            Else
                my分组信息.可见性 = "可见"
            End If
            ' If slot 6 matches no text box name, the toggle property keeps its earlier value.
            For i As Integer = 0 To hiddenexpress.Items.Count() - 1
                If hiddenexpress.Items(i) = ob.item(0).item(6) Then
                    hiddenexpress.SelectedIndex = i  '查找的位置
                    my分组信息.报表项切换显示 = hiddenexpress.Text
                End If
            Next
            ' Any stored direction not equal to Ascending is shown as "降序".
            If ob.item(0).item(4) = SortDirections.Ascending Then '方向'
                my分组信息.方向 = "升序"
            Else
                my分组信息.方向 = "降序"
            End If

            ' Runs before the object is assigned so the grid opens with the toggle property shown
            ' or hidden to match the visibility.
            PropertiesState()
            PropertyGrid1.SelectedObject = my分组信息

            fmTableix_filter_Load()
        Catch ex As Exception
            MessageBox.Show("详细信息:" & ex.Message & "", "提示!")
        End Try
    End Sub


    ''' <summary>
    ''' Rebuilds the filter table from ob.item(1); the dropdowns are filled first because the type
    ''' and operator lookups below search their items.
    ''' </summary>
    Private Sub fmTableix_filter_Load()
        '加载
        Try
            ComBoBoxBandingValue()
            isVisible()
            DT = New DataTable '定义datatable

            DataGridView1.DataSource = Nothing '初始化dataGridView绑定
            DataGridView1.Columns.Clear()
            DT.Columns.Add("表达式") '给DT添加列
            DT.Columns.Add("类型")
            DT.Columns.Add("运算符")
            DT.Columns.Add("值1")
            DT.Columns.Add("值2")
            Dim i, j As Integer
            i = 0
            ' Each filter list stores expression in slot 0, type in 1, operator in 2, first value
            ' in 3 and second value in 5; slots 4 and 6 are not read here.
            For i = 0 To ob.item(1).count - 1 '控件动态绑定
                DT.Rows.Add(1) '给dt添加行
                DT.Rows(i).Item("表达式") = ob.item(1).item(i).item(0)
                ' The stored type is matched against the cbtype items and the combo's text goes
                ' into the table; with no match the cell stays empty.
                For j = 0 To cbtype.Items.Count - 1
                    If cbtype.Items(j) = ob.item(1).item(i).item(1) Then '类型
                        cbtype.SelectedIndex = j  '查找的位置
                        DT.Rows(i).Item("类型") = cbtype.Text '动态绑定
                        Exit For
                    End If
                Next

                For j = 0 To cboperator.Items.Count - 1
                    If cboperator.Items(j) = ob.item(1).item(i).item(2) Then '运算符
                        cboperator.SelectedIndex = j  '查找的位置
                        DT.Rows(i).Item("运算符") = cboperator.Text
                        Exit For
                    End If
                Next

                DT.Rows(i).Item("值1") = ob.item(1).item(i).item(3)
                DT.Rows(i).Item("值2") = ob.item(1).item(i).item(5)

            Next
            DataGridView1.DataSource = DT '初始化dataGridView绑定
            DataGridView1.ReadOnly = True '设置dataGridView只读
            ' The first row is selected and loaded so the property grid shows a filter; with no
            ' filters the fields are cleared so values from an earlier row do not remain.
            If DataGridView1.Rows.Count > 0 Then
                DataGridView1.Rows(0).Selected = True
                PropertyValue(0)
            Else
                my分组信息.表达式 = ""
                my分组信息.编辑表达式 = ""
                my分组信息.类型 = ""
                my分组信息.运算符 = ""
                my分组信息.值1 = ""
                my分组信息.值2 = ""
            End If
            PropertyGrid1.SelectedObject = my分组信息

        Catch ex As Exception
            Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the second value only for Between, the one listed operator that takes two bounds.
    ''' </summary>
    Private Sub isVisible()
        If my分组信息.运算符 = "Between" Then '值2的可以见性 
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my分组信息, "值2", True)
        Else
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my分组信息, "值2", False)
        End If
        PropertyGrid1.SelectedObject = my分组信息
    End Sub

    ''' <summary>
    ''' Copies grid row i into the filter fields, giving 表达式 and 编辑表达式 the same text; empty cells of
    ''' a newly added row are DBNull, whose ToString is an empty string.
    ''' </summary>
    Private Sub PropertyValue(ByVal i As Integer)
        my分组信息.表达式 = DataGridView1.Item("表达式", i).Value.ToString
        my分组信息.编辑表达式 = DataGridView1.Item("表达式", i).Value.ToString
        my分组信息.运算符 = DataGridView1.Item("运算符", i).Value.ToString
        my分组信息.类型 = DataGridView1.Item("类型", i).Value.ToString
        my分组信息.值1 = DataGridView1.Item("值1", i).Value.ToString
        my分组信息.值2 = DataGridView1.Item("值2", i).Value.ToString
        PropertyGrid1.Refresh()
    End Sub

    ''' <summary>
    ''' Fills the expression, type and operator dropdowns; only the dataset whose item(0).item(1)
    ''' equals this group's dataset name contributes fields, each field N becoming
    ''' "=Fields!N.Value", e.g. Amount gives "=Fields!Amount.Value".
    ''' </summary>
    Private Sub ComBoBoxBandingValue()
        Dim datasetslist As List(Of Object)
        datasetslist = PowerbiRptModify.readDataSets(modify_object.report)
        fieldtype.Clear()
        cbexpress.Items.Clear()
        cbtype.Items.Clear()
        cboperator.Items.Clear()
        Dim j, i As Integer
        Dim t As String = ""  '动态绑定下拉框
        For i = 0 To datasetslist.Count - 1
            If datasetslist(i).item(0).item(1) = dataset Then
                For j = 0 To datasetslist(i).item(1).count - 1
                    cbexpress.Items.Add("=Fields!" + datasetslist(i).item(1).item(j).item(0) + ".Value")
                    fieldtype.Add(datasetslist(i).item(1).item(j).item(2))
                    t = t & "=Fields!" + datasetslist(i).item(1).item(j).item(0) + ".Value" & ","
                Next
            End If
        Next
        ' Same trailing-comma trim as for the toggle names; no fields gives an empty array instead
        ' of keeping the previous one.
        If t.Length > 0 Then
            t = t.Substring(0, t.Length - 1)
            GlobalClass._筛选器_表达式 = Split(t, ",")
        Else
            GlobalClass._筛选器_表达式 = New String() {}
        End If

        cboperator.Items.Add(Microsoft.ReportingServices.RdlObjectModel.Operators.Between)
        cboperator.Items.Add(Microsoft.ReportingServices.RdlObjectModel.Operators.In)
        cboperator.Items.Add(Microsoft.ReportingServices.RdlObjectModel.Operators.Equal)
        cboperator.Items.Add(Microsoft.ReportingServices.RdlObjectModel.Operators.NotEqual)
        cboperator.Items.Add(Microsoft.ReportingServices.RdlObjectModel.Operators.LessThan)
        cboperator.Items.Add(Microsoft.ReportingServices.RdlObjectModel.Operators.LessThanOrEqual)
        cboperator.Items.Add(Microsoft.ReportingServices.RdlObjectModel.Operators.GreaterThan)
        cboperator.Items.Add(Microsoft.ReportingServices.RdlObjectModel.Operators.GreaterThanOrEqual)
        cboperator.Items.Add(Microsoft.ReportingServices.RdlObjectModel.Operators.BottomN)
        cboperator.Items.Add(Microsoft.ReportingServices.RdlObjectModel.Operators.BottomPercent)
        cboperator.Items.Add(Microsoft.ReportingServices.RdlObjectModel.Operators.TopN)
        cboperator.Items.Add(Microsoft.ReportingServices.RdlObjectModel.Operators.TopPercent)
        cboperator.Items.Add(Microsoft.ReportingServices.RdlObjectModel.Operators.Like)
        ' The string list follows the combo order, so index 0 is Between, which the save handler
        ' relies on.
        GlobalClass._筛选器_运算符 = Split("Between,In,Equal,NotEqual,LessThan,LessThanOrEqual,GreaterThan,GreaterThanOrEqual,BottomN,BottomPercent,TopN,TopPercent,Like", ",")

        cbtype.Items.Add(DataTypes.String)
        cbtype.Items.Add(DataTypes.Boolean)
        cbtype.Items.Add(DataTypes.DateTime)
        cbtype.Items.Add(DataTypes.Integer)
        cbtype.Items.Add(DataTypes.Float)
        GlobalClass._筛选器_类型 = Split("String,Boolean,DateTime,Integer,Float", ",")

        ' FindString matches by prefix without regard to case and returns -1 when nothing matches,
        ' which leaves the combo without a selection.
        cbexpress.SelectedIndex = cbexpress.FindString(my分组信息.表达式)
        cbtype.SelectedIndex = cbtype.FindString(my分组信息.类型)
        cboperator.SelectedIndex = cboperator.FindString(my分组信息.运算符)
    End Sub

    ''' <summary>
    ''' Shows the toggle item property only while visibility is "隐藏".
    ''' </summary>
    Private Sub PropertiesState()
        If my分组信息.可见性 = "隐藏" Then
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my分组信息, "报表项切换显示", True)
        Else
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my分组信息, "报表项切换显示", False)
        End If
    End Sub

    Private Sub PropertyGrid1_PropertyValueChanged(ByVal s As Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles PropertyGrid1.PropertyValueChanged
        PropertiesState()
        ' 表达式 and 编辑表达式 are two views of one value: a changed 编辑表达式 is copied into 表达式, and any
        ' other edit copies 表达式 into 编辑表达式.
        If e.ChangedItem.Label = "编辑表达式" Then
            If my分组信息.编辑表达式.Equals(e.OldValue) Then

            Else
                my分组信息.表达式 = my分组信息.编辑表达式
            End If
        Else
            my分组信息.编辑表达式 = my分组信息.表达式
        End If
        isVisible()
        Dim i As Integer
        ' Values go into every selected row, so the grid rather than the property object holds
        ' each filter until save.
        For i = 0 To DataGridView1.Rows.Count() - 1
            If DataGridView1.Rows(i).Selected Then
                DataGridView1.Item("表达式", i).Value = my分组信息.表达式
                DataGridView1.Item("类型", i).Value = my分组信息.类型
                DataGridView1.Item("运算符", i).Value = my分组信息.运算符
                DataGridView1.Item("值1", i).Value = my分组信息.值1
                DataGridView1.Item("值2", i).Value = my分组信息.值2
            End If
        Next
        PropertyGrid1.Refresh()
        PropertyGrid1.SelectedObject = my分组信息
    End Sub

    Private Sub TabPage2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Removes this control's parent container from its own parent.
        Me.Parent.Parent.Controls.Remove(Me.Parent)
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Removes the first selected row and stops at once, so the loop never uses indices shifted by
    ''' the removal; then row 0, if any, is selected and loaded.
    ''' </summary>
    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        Dim i As Integer
        For i = 0 To DataGridView1.Rows.Count() - 1
            If DataGridView1.Rows(i).Selected = True Then
                DataGridView1.Rows.RemoveAt(i)
                If DataGridView1.Rows.Count <= 0 Then
                    Exit For
                Else
                    DataGridView1.Rows(0).Selected = True
                    PropertyValue(0)
                    Exit For
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Appends a blank row to the bound table, clears the filter fields, rebinds so the grid shows
    ''' the row, and selects the last row.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        DT = DataGridView1.DataSource
        DT.Rows.Add()
        my分组信息.表达式 = ""
        my分组信息.编辑表达式 = ""
        my分组信息.类型 = ""
        my分组信息.运算符 = ""
        my分组信息.值1 = ""
        my分组信息.值2 = ""
        DataGridView1.DataSource = Nothing
        DataGridView1.DataSource = DT
        PropertyGrid1.Refresh()
        DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Selected = True
        isVisible()
    End Sub


    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Dim ob1 As New List(Of Object)
        For i As Integer = 0 To DataGridView1.Rows.Count() - 1 '遍历

            Dim bandinob As List(Of Object)
            bandinob = New List(Of Object)
            ' Each row becomes a seven-slot list matching what fmTableix_filter_Load reads:
            ' expression, type, operator, first value, Nothing, second value, Nothing.
            bandinob.Add(DataGridView1.Item("表达式", i).Value.ToString)

            ' Type and operator texts are turned back into enum values by selecting them in the
            ' combos by prefix.
            cbtype.SelectedIndex = cbtype.FindString(DataGridView1.Item("类型", i).Value.ToString)
            bandinob.Add(cbtype.SelectedItem)

            cboperator.SelectedIndex = cboperator.FindString(DataGridView1.Item("运算符", i).Value.ToString)
            bandinob.Add(cboperator.SelectedItem)

            bandinob.Add(DataGridView1.Item("值1", i).Value.ToString)
            bandinob.Add(Nothing)
            ' Index 0 is Between, so only then is the second value kept.
            If cboperator.SelectedIndex = 0 Then
                bandinob.Add(DataGridView1.Item("值2", i).Value.ToString)
            Else
                bandinob.Add(Nothing)
            End If
            bandinob.Add(Nothing)

            ob1.Add(bandinob)
        Next
        ' The filter list is replaced as a whole and savebase fills the basic slots before the
        ' report is rebuilt from ob.
        ob.item(1) = ob1
        savebase()

        '修改表达式
        Dim parentForm As Object

        ' The control five parents up must expose ob, fmRowGroupRegion_Load and TreeView1; they
        ' are reached late-bound, so a different nesting fails only at run time.
        parentForm = Me.Parent.Parent.Parent.Parent.Parent
        Dim report As Microsoft.ReportingServices.RdlObjectModel.Report
        report = PowerbiRptModify.modifybody_tablix_rowgroup(modify_object.report, tablixname, ob, ob.item(2).item(0).item(1))
        ' When no report comes back, the editor object and the parent form are left unchanged.
        If report Is Nothing = False Then  '如果不为空
            modify_object.report = report
            modify_object.bodylist = PowerbiRptModify.readbody(report)
            modify_object.loadreportbody(modify_object.bodysNode)
            modify_object.bodysNode.Expand()
            For i As Integer = 0 To report.Body.ReportItems.Count - 1
                ' Only the tablix with this editor's name is read again, and its region form
                ' reloaded so its tree shows the saved group.
                If report.Body.ReportItems(i).GetType().Name = "Tablix" And report.Body.ReportItems(i).Name = tablixname Then
                    parentForm.ob = PowerbiRptModify.readtablix(report.Body.ReportItems(i))
                    parentForm.fmRowGroupRegion_Load(Nothing, Nothing)
                    parentForm.TreeView1.ExpandAll()
                End If
            Next
        End If
    End Sub

    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click

    End Sub

    Private Sub PropertyGrid1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PropertyGrid1.Click
    End Sub

    ''' <summary>
    ''' Marks the current cell's row selected, then loads each selected row into the property grid,
    ''' so with several selected the last one wins; isVisible runs after each load so 值2 follows
    ''' that row's operator.
    ''' </summary>
    Private Sub DataGridView1_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseClick
        '选中行
        isVisible()
        Dim i As Integer
        For i = 0 To DataGridView1.Rows.Count() - 1

            DataGridView1.Rows(DataGridView1.CurrentCell.RowIndex).Selected = True
            If DataGridView1.Rows(i).Selected Then
                PropertyValue(i)
                isVisible()
            End If
        Next
    End Sub
End Class
