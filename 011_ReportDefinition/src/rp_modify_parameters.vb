' Edits one report parameter through a property grid bound to a ParametersConventional object,
' alongside radio buttons, combo boxes and two value grids. The parameter is either an existing
' one passed in as a nested list or a new one. Load unpacks the list into the property object and
' the controls. PropertyGrid1_PropertyValueChanged pushes property edits back onto the combos, the
' radios and the selected grid rows, while grid clicks copy row values into the property object.
' Saving rebuilds the valid-value and default-value lists in the shape load reads, then modifies
' or adds the parameter on the host form's report, publishes it and updates the tree. The dataset
' and field loaders share the scratch string shuzu, so each result must be trimmed and split
' before the next loader runs.
Imports public_rpt
Imports Microsoft.ReportingServices.RdlObjectModel

Public Class rp_modify_parameters
    ''' <summary>
    ''' Parameter data as a nested list, or Nothing when adding a new parameter. item(0) holds name,
    ''' prompt, data type, hidden flag, allow-null and allow-multiple at indexes 0 to 5. item(1)
    ''' holds the default values and item(2) the valid values.
    ''' </summary>
    Public ob As Object
    Public birptweb As New PowerbiRptWeb()
    ''' <summary>
    ''' Tree node of the parameter being edited; when it is Nothing, saving adds a new parameter
    ''' instead of modifying one.
    ''' </summary>
    Public node As New TreeNode
    ''' <summary>
    ''' Report tree node. Its third child lists the datasets, and its first child receives newly
    ''' added parameter nodes.
    ''' </summary>
    Public reportnode As New TreeNode
    ''' <summary>
    ''' Dataset nodes in the same order as the items of ComboBox5 and ComboBox10, so either combo's
    ''' SelectedIndex indexes this list directly.
    ''' </summary>
    Public datasetnodelist As New List(Of TreeNode)
    Dim my参数 As New ParametersConventional
    ''' <summary>
    ''' Scratch comma-joined list of node names, written by Load, dataset_combbox_load and the
    ''' dataset combo handlers. Each writer resets it, so its contents must be used before the next
    ''' loader call.
    ''' </summary>
    Dim shuzu As String = ""
    Dim myReadOnlyPropertyGridProperties As New ReadOnlyPropertyGridProperties
    Dim DT1 As DataTable
    Dim DT2 As DataTable
    ''' <summary>
    ''' Set by a grid row click so that the next SelectedGridItemChanged is skipped once instead of
    ''' rearranging the tab pages.
    ''' </summary>
    Dim DGVselected As Boolean = False
    Public ReadOnlyPropertyGridProperties1 As New ReadOnlyPropertyGridProperties
    Public Sub New(ByVal listob As Object, ByVal treenode As TreeNode, ByVal reportnode1 As TreeNode)

        InitializeComponent()
        ob = listob
        node = treenode
        reportnode = reportnode1
        ' The property object receives the report node before Load runs.
        my参数.reportnode = reportnode
        ' 在 InitializeComponent() 调用之后添加任何初始化。

    End Sub
    Private Sub rp_modify_parameters_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Lists are cleared first so that loading the control again does not duplicate dataset
        ' entries.
        datasetnodelist.Clear()
        ComboBox5.Items.Clear()
        ComboBox10.Items.Clear()
        shuzu = ""
        ' Each child of the report node's third child is a dataset. Its text goes into both
        ' dataset combos, which keeps their indexes aligned with datasetnodelist.
        For Each mynode As TreeNode In reportnode.FirstNode.NextNode.NextNode.Nodes
            datasetnodelist.Add(mynode)
            ComboBox5.Items.Add(mynode.Text)
            ComboBox10.Items.Add(mynode.Text)
            shuzu = shuzu & mynode.Text & ","
        Next
        ' Drops the trailing comma before splitting. For example, "DS1,DS2," becomes "DS1,DS2" and
        ' splits into two names. With no datasets, the two arrays keep whatever they held before.
        If shuzu.Length > 0 Then
            shuzu = shuzu.Substring(0, shuzu.Length - 1)
            _参数可用值_数据集 = Split(shuzu, ",")
            _参数默认值_数据集 = Split(shuzu, ",")
        End If
        ' The order here must match the strings split into _参数常规_数据类型. Index 4 selects String as
        ' the default for a new parameter.
        parametertype.Items.Add(DataTypes.Boolean)
        parametertype.Items.Add(DataTypes.DateTime)
        parametertype.Items.Add(DataTypes.Float)
        parametertype.Items.Add(DataTypes.Integer)
        parametertype.Items.Add(DataTypes.String)
        parametertype.SelectedIndex = 4
        ' Choice lists for the property grid. The visibility and value-type strings are the same
        ' literals compared in PropertyGrid1_PropertyValueChanged and set during load.
        _参数常规_数据类型 = Split("Boolean,DateTime,Float,Integer,String", ",")
        _参数常规_参数可见性 = Split("可见,隐藏,内部", ",")
        _参数可用值_可用值类型 = Split("无,指定值,从查询中获取", ",")
        _参数默认值_默认值类型 = Split("无,指定值,从查询中获取", ",")
        ' Applies the name read-only state for the initial visibility radio before any parameter
        ' data is loaded.
        isvisible_CheckedChanged(Nothing, Nothing)
        If ob IsNot Nothing Then
            my参数.名称 = ob.item(0).item(0)
            my参数.提示 = ob.item(0).item(1)
            ' Selects the data-type item equal to the stored type and copies the combo text to the
            ' property object. If nothing matches, the String default stays selected and 数据类型 is
            ' left unset.
            For i As Integer = 0 To parametertype.Items.Count - 1
                If parametertype.Items(i) = ob.item(0).item(2) Then
                    parametertype.SelectedIndex = i
                    my参数.数据类型 = parametertype.Text
                End If
            Next

            ' A hidden flag with a prompt means 隐藏, a hidden flag with a Nothing prompt means 内部,
            ' and anything else means 可见. This matches how saving sends a Nothing prompt for 内部.
            If ob.item(0).item(3) = True Then
                If ob.item(0).item(1) <> Nothing Then
                    my参数.参数可见性 = "隐藏"
                    ishidden.Checked = True
                Else
                    my参数.参数可见性 = "内部"
                    isinside.Checked = True
                End If
            Else
                my参数.参数可见性 = "可见"
                isvisible.Checked = True
            End If
            '允许多个值设置
            If ob.item(0).item(5) = True Then
                my参数.允许多个值 = True
            Else
                my参数.允许多个值 = False
            End If
            '允许空值设置
            If ob.item(0).item(4) Then
                my参数.允许空值 = True
            Else
                my参数.允许空值 = False
            End If
            ' DT1 holds the valid values as label/value rows and is bound to DataGridView1 after
            ' this block.
            DT1 = New DataTable
            DT1.Columns.Add("标签")
            DT1.Columns.Add("值")
            ' An empty valid-values list means none. A first element of 1 means a specified list,
            ' and any other first element means a dataset query.
            If ob.item(2).count <= 0 Then
                my参数.B可用值类型 = "无"
                RadioButton5.Checked = True
            Else
                If ob.item(2).item(0) = 1 Then
                    my参数.B可用值类型 = "指定值"
                    RadioButton3.Checked = True
                    ob.item(2).item(1)
                    ' The specified list is flat, with each value at an even index and its label
                    ' right after it. For ["1","A","2","B"], a count of 4 gives rows 0 and 1: row
                    ' 0 has value "1" and label "A", row 1 has value "2" and label "B".
                    For i As Integer = 0 To CInt(ob.item(2).item(1).count / 2) - 1
                        DT1.Rows.Add()   '新添加一行  
                        DT1.Rows(i).Item("标签") = ob.item(2).item(1).item(i * 2 + 1)
                        DT1.Rows(i).Item("值") = ob.item(2).item(1).item(i * 2)
                    Next
                Else
                    ' The query form holds dataset, value field and label field in that order, the
                    ' same order saving writes.
                    my参数.B可用值类型 = "从查询中获取"
                    my参数.B数据集 = ob.item(2).item(1).item(0)
                    my参数.B值字段 = ob.item(2).item(1).item(1)
                    my参数.B标签字段 = ob.item(2).item(1).item(2)
                    RadioButton4.Checked = True
                    ComboBox5.Text = ob.item(2).item(1).item(0)
                    ComboBox3.Text = ob.item(2).item(1).item(1)
                    ComboBox4.Text = ob.item(2).item(1).item(2)
                End If
            End If

            ' Turns off the grid's new-row placeholder so every row is a real entry; rows are
            ' added only by the toolbar buttons.
            DT1.DefaultView.AllowNew = False
            DataGridView1.DataSource = DT1
            DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            ' When rows exist, the first is selected and copied into the property object. The grid
            ' is made read-only so that edits go through the property grid.
            If DataGridView1.Rows.Count > 0 Then
                DataGridView1.Rows(0).Selected = True
                DataGridView1.ReadOnly = True
                DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                PropertyValue1(0)
            End If


            DT2 = New DataTable
            DT2.Columns.Add("值")
            ' Default values use the same layout as valid values: empty for none, 1 followed by a
            ' plain list of values, or otherwise a query description.
            If ob.item(1).count <= 0 Then
                my参数.C默认值类型 = "无"
                RadioButton6.Checked = True
            Else
                If ob.item(1).item(0) = 1 Then
                    my参数.C默认值类型 = "指定值"
                    RadioButton7.Checked = True
                    For i As Integer = 0 To CInt(ob.item(1).item(1).count) - 1
                        DT2.Rows.Add()   '新添加一行  
                        DT2.Rows(i).Item("值") = ob.item(1).item(1).item(i)
                    Next
                Else
                    ' The query form for defaults holds only the dataset and the value field.
                    my参数.C默认值类型 = "从查询中获取"
                    my参数.C数据集 = ob.item(1).item(1).item(0)
                    my参数.C值字段 = ob.item(1).item(1).item(1)
                    RadioButton8.Checked = True
                    ComboBox10.Text = ob.item(1).item(1).item(0)
                    ComboBox9.Text = ob.item(1).item(1).item(1)
                End If
            End If
            DT2.DefaultView.AllowNew = False
            DataGridView2.DataSource = DT2
            DataGridView2.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            If DataGridView2.Rows.Count > 0 Then
                DataGridView2.Rows(0).Selected = True
                DataGridView2.ReadOnly = True
                DataGridView2.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                PropertyValue2(0)

            End If
        End If


        ' Binds the property object only after all of its fields are set. BtnState then sets
        ' read-only flags from the row counts, and the change handler pushes the property values
        ' onto the combos and radios.
        PropertyGrid1.SelectedObject = my参数
        BtnState()
        PropertyGrid1_PropertyValueChanged(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Copies row i of the valid-values grid into B标签 and B值; the refresh makes the property grid
    ''' show them.
    ''' </summary>
    Private Sub PropertyValue1(ByVal i As Integer)
        my参数.B标签 = DataGridView1.Item("标签", i).Value.ToString
        my参数.B值 = DataGridView1.Item("值", i).Value.ToString
        PropertyGrid1.Refresh()
    End Sub
    ''' <summary>
    ''' Same as PropertyValue1, for the single value column of the default-values grid.
    ''' </summary>
    Private Sub PropertyValue2(ByVal i As Integer)
        my参数.C值 = DataGridView2.Item("值", i).Value.ToString
        PropertyGrid1.Refresh()

    End Sub
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        ' Closes the editor without saving by removing its container from that container's parent.
        Me.Parent.Parent.Controls.Remove(Me.Parent)
    End Sub
    ''' <summary>
    ''' Fills the combo with the texts of parentnode's children, which are the dataset's fields. It
    ''' leaves them in shuzu comma-joined with a trailing comma, for the caller to trim and split.
    ''' </summary>
    Sub dataset_combbox_load(ByVal parentnode As TreeNode, ByVal combobox1 As ComboBox)
        combobox1.Items.Clear()
        shuzu = ""
        For Each mynode As TreeNode In parentnode.Nodes
            combobox1.Items.Add(mynode.Text)
            shuzu = shuzu & mynode.Text & ","
        Next
    End Sub
    Public Sub addusefullvalue(ByVal label As String, ByVal value As String)
        Dim RPaddvalues1 As New rp_addvalues(reportnode, label, Nothing)
        Dim RPaddvalues2 As New rp_addvalues(reportnode, value, Nothing)
    End Sub
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call addusefullvalue(Nothing, Nothing)
    End Sub
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub GlacialList1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' This handler refills ComboBox3 and ComboBox4 from the chosen dataset's fields. That is why
    ''' the dataset combo is always set before its field combos elsewhere in this class.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        If ComboBox5.SelectedIndex >= 0 Then
            dataset_combbox_load(datasetnodelist.Item(ComboBox5.SelectedIndex), ComboBox3)
            ' Each split must follow its own loader call immediately, because the second load
            ' rewrites shuzu.
            If shuzu.Length > 0 Then
                shuzu = shuzu.Substring(0, shuzu.Length - 1)
                _参数可用值_值字段 = Split(shuzu, ",")
            End If
            dataset_combbox_load(datasetnodelist.Item(ComboBox5.SelectedIndex), ComboBox4)
            If shuzu.Length > 0 Then
                shuzu = shuzu.Substring(0, shuzu.Length - 1)
                _参数可用值_标签字段 = Split(shuzu, ",")
            End If
        End If
    End Sub
    ''' <summary>
    ''' One handler serves all three valid-value radios and reads only their current state, so it
    ''' gives the same result when fired for the unchecked radio and for the checked one. Specified
    ''' values show the label and value properties, a query shows the dataset and field properties,
    ''' and none hides all five.
    ''' </summary>
    Private Sub RadioButton5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton5.CheckedChanged, RadioButton3.CheckedChanged, RadioButton4.CheckedChanged
        If RadioButton3.Checked = True Then
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my参数, "B标签", True)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my参数, "B值", True)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my参数, "B数据集", False)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my参数, "B值字段", False)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my参数, "B标签字段", False)
            TabControl4.Visible = True
        ElseIf RadioButton4.Checked = True Then
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my参数, "B数据集", True)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my参数, "B值字段", True)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my参数, "B标签字段", True)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my参数, "B标签", False)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my参数, "B值", False)
        ElseIf RadioButton5.Checked = True Then
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my参数, "B数据集", False)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my参数, "B值字段", False)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my参数, "B标签字段", False)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my参数, "B标签", False)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my参数, "B值", False)
        End If
    End Sub
    ''' <summary>
    ''' Same scheme for the default-value radios. Specified shows C值, a query shows the dataset and
    ''' value-field properties, and none hides all three.
    ''' </summary>
    Private Sub RadioButton6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton6.CheckedChanged, RadioButton7.CheckedChanged, RadioButton8.CheckedChanged
        If RadioButton7.Checked = True Then
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my参数, "C值", True)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my参数, "C数据集", False)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my参数, "C值字段", False)
            TabControl4.Visible = True
        ElseIf RadioButton8.Checked = True Then
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my参数, "C数据集", True)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my参数, "C值字段", True)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my参数, "C值", False)
        ElseIf RadioButton6.Checked = True Then
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my参数, "C数据集", False)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my参数, "C值字段", False)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my参数, "C值", False)
        End If

    End Sub
    ''' <summary>
    ''' Creates an rp_addvalues for the report, moves its Button1 right by the text box width, then
    ''' doubles that width. For example, a button at X 100 next to a 120-wide box moves to X 220,
    ''' and the box becomes 240 wide.
    ''' </summary>
    Public Sub adddefaultvalue(ByVal value As String)
        Dim RPaddvalues As New rp_addvalues(reportnode, value, Nothing)
        Dim mylocation As New Point
        mylocation.X = RPaddvalues.Button1.Location.X + RPaddvalues.TextBox1.Width
        mylocation.Y = RPaddvalues.Button1.Location.Y
        RPaddvalues.Button1.Location = mylocation
        RPaddvalues.TextBox1.Width = RPaddvalues.TextBox1.Width * 2
    End Sub
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call adddefaultvalue(Nothing)
    End Sub
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub GlacialList3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub ToolStrip3_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStrip3.ItemClicked
    End Sub
    Private Sub TabControl1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        ' Host form five container levels up, used late-bound for its report, rs, reportpath and
        ' TreeView1 members.
        Dim MyMainForm As Object = Me.Parent.Parent.Parent.Parent.Parent

        Try
            ' Combo selections are re-synced from the property grid before validation. FindStringExact
            ' matches the whole text and gives -1 when nothing matches, which the checks below treat as
            ' no selection.
            ComboBox5.SelectedIndex = ComboBox5.FindStringExact(my参数.B数据集)
            ComboBox3.SelectedIndex = ComboBox3.FindStringExact(my参数.B值字段)
            ComboBox4.SelectedIndex = ComboBox4.FindStringExact(my参数.B标签字段)
            ComboBox10.SelectedIndex = ComboBox10.FindStringExact(my参数.C数据集)
            ComboBox9.SelectedIndex = ComboBox9.FindStringExact(my参数.C值字段)
            ' FindString matches by prefix, which is enough here because none of the five type
            ' names is a prefix of another.
            parametertype.SelectedIndex = parametertype.FindString(my参数.数据类型)
            ' A query choice needs both a dataset and a value field; the label field is not
            ' checked. Exit Sub inside the Try still runs the Finally block.
            If RadioButton4.Checked And (ComboBox5.SelectedIndex < 0 Or ComboBox3.SelectedIndex < 0) Then
                MsgBox("请从数据集或值列表选择值！", MsgBoxStyle.DefaultButton1, "温馨提示！")
                Exit Sub
            End If
            If RadioButton8.Checked And (ComboBox10.SelectedIndex < 0 Or ComboBox9.SelectedIndex < 0) Then
                MsgBox("请从数据集或值列表选择值！", MsgBoxStyle.DefaultButton1, "温馨提示！")
                Exit Sub
            End If


            ' Default values are sent as Nothing for none or for an empty specified table.
            ' Otherwise they are [1, values] for specified, or [0, [dataset, value field]] for a
            ' query. Load reads back this same shape.
            Dim DefaultValues1 As New List(Of Object)
            If RadioButton6.Checked = True Then
                DefaultValues1 = Nothing
            ElseIf RadioButton7.Checked = True Then
                If DataGridView2.Rows.Count > 0 Then
                    DefaultValues1.Add(1)
                    Dim aaa As New List(Of Object)
                    For i As Integer = 0 To DataGridView2.Rows.Count - 1
                        Dim aa As String = DataGridView2.Item("值", i).Value.ToString
                        aaa.Add(aa)
                    Next
                    DefaultValues1.Add(aaa)
                Else
                    DefaultValues1 = Nothing
                End If
            Else
                DefaultValues1.Add(0)
                Dim aaa As New List(Of Object)
                aaa.Add(ComboBox10.SelectedItem)
                aaa.Add(ComboBox9.SelectedItem)
                DefaultValues1.Add(aaa)
            End If
            ' Valid values follow the same scheme, with specified rows flattened as value then
            ' label. For example, rows A/1 and B/2 give [1, ["1","A","2","B"]], and a query gives
            ' [0, [dataset, value field, label field]].
            Dim ValueList1 As New List(Of Object)

            If RadioButton5.Checked = True Then
                ValueList1 = Nothing
            ElseIf RadioButton3.Checked = True Then
                If DataGridView1.Rows.Count > 0 Then
                    ValueList1.Add(1)
                    Dim aaa As New List(Of Object)
                    For i As Integer = 0 To DataGridView1.Rows.Count - 1
                        Dim bb As String = DataGridView1.Item("标签", i).Value.ToString
                        Dim aa As String = DataGridView1.Item("值", i).Value.ToString
                        aaa.Add(aa)
                        aaa.Add(bb)
                    Next
                    ValueList1.Add(aaa)
                Else
                    ValueList1 = Nothing
                End If
            Else
                ValueList1.Add(0)
                Dim aaa As New List(Of Object)

                aaa.Add(ComboBox5.SelectedItem)

                aaa.Add(ComboBox3.SelectedItem)
                aaa.Add(ComboBox4.SelectedItem)
                ValueList1.Add(aaa)
            End If

            ' Visibility maps onto two arguments. 内部 sends hidden True with a Nothing prompt. 隐藏
            ' sends hidden True with the prompt, or the name when the prompt is empty. 可见 sends
            ' hidden False with the same prompt. The load code at the 830 branch reads this back
            ' by testing whether the prompt is Nothing.
            Dim mystr As String = Nothing
            Dim myboolean As Boolean
            If isinside.Checked Then
                myboolean = True
            Else
                myboolean = ishidden.Checked
                mystr = my参数.提示
                If String.IsNullOrEmpty(mystr) Then mystr = my参数.名称
            End If
            ' With a node present, the node's text goes in as the parameter to modify, alongside
            ' 名称. Without a node, a new parameter is added to the host form's report.
            Dim myreport As New Report
            If node IsNot Nothing Then
                myreport = PowerbiRptModify.modifyparameters(MyMainForm.report, node.Text, my参数.名称, mystr, parametertype.SelectedItem, myboolean, my参数.允许空值, my参数.允许多个值, DefaultValues1, ValueList1)
            Else
                myreport = PowerbiRptModify.addparameters(MyMainForm.report, my参数.名称, mystr, parametertype.SelectedItem, myboolean, my参数.允许空值, my参数.允许多个值, DefaultValues1, ValueList1)
            End If
            ' Only a returned report is published and stored on the host form. The parameter list
            ' is then re-read so the tree gets the values the report now holds.
            If myreport IsNot Nothing Then
                PowerbiRptModify.PublishReportDefinition(MyMainForm.rs, myreport, MyMainForm.reportpath)
                MyMainForm.report = myreport
                Dim myproperty = PowerbiRptModify.readParameters(myreport)

                Dim myob As New List(Of Object)
                ' Searches by name. If several parameters match, the last one wins; if none
                ' matches, myob stays an empty list.
                For i As Integer = 0 To myproperty.Count - 1
                    If myproperty(i).Item(0).item(0) = my参数.名称 Then
                        myob = myproperty(i)
                    End If
                Next
                ' An edited parameter updates its own tree node and the container's Tag, while a
                ' new one is added under the report node's first child.
                If node IsNot Nothing Then
                    Me.Parent.Tag = myob
                    birptweb.treenode_modify(MyMainForm.TreeView1, node.Name, my参数.名称, myob, False)
                Else
                    Dim reportnode1 = reportnode.Nodes(0)
                    birptweb.treenode_add(MyMainForm.TreeView1, reportnode1.Name, my参数.名称, myob, 8, False)
                End If

            End If
            MsgBox("操作成功！", MsgBoxStyle.DefaultButton1, "温馨提示！")

            Me.Parent.Parent.Controls.Remove(Me.Parent)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.DefaultButton1, "温馨提示！")
        Finally
            ' Runs after success, after a validation exit and after an error. It reloads the
            ' report definition through PowerbiRptModify and keeps the second element of the
            ' result on the host form.
            MyMainForm.report = (PowerbiRptModify.LoadReportDefinition(PowerbiRptModify.public_rs2010, MyMainForm.report, MyMainForm.reportpath))(1)
        End Try

    End Sub
    Private Sub parametertype_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles parametertype.SelectedIndexChanged
    End Sub
    Private Sub TabPage1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' The name cannot be edited while 内部 is chosen; either of the other visibilities makes it
    ''' editable again.
    ''' </summary>
    Private Sub isvisible_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles isvisible.CheckedChanged, isinside.CheckedChanged, ishidden.CheckedChanged
        If isinside.Checked = True Then
            myReadOnlyPropertyGridProperties.SetPropertyReadOnly(my参数, "名称", True)
        Else
            myReadOnlyPropertyGridProperties.SetPropertyReadOnly(my参数, "名称", False)
        End If
    End Sub
    Private Sub TabPage3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' Refills the default value-field combo from the chosen dataset. ComboBox10 shares its indexes
    ''' with datasetnodelist.
    ''' </summary>
    Private Sub ComboBox10_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox10.SelectedIndexChanged
        If ComboBox10.SelectedIndex >= 0 Then
            dataset_combbox_load(datasetnodelist.Item(ComboBox10.SelectedIndex), ComboBox9)
            If shuzu.Length > 0 Then
                shuzu = shuzu.Substring(0, shuzu.Length - 1)
                _参数默认值_值字段 = Split(shuzu, ",")
            End If

        End If
    End Sub
    ''' <summary>
    ''' Pushes the property object onto the controls. The data type is matched by prefix, the combos
    ''' by exact text and the radios by the three type strings, and the selected grid rows take B标签,
    ''' B值 and C值. Checking a radio fires its handler, which changes property visibility, so
    ''' SelectedObject is reassigned at the end to rebuild the grid.
    ''' </summary>
    Private Sub PropertyGrid1_PropertyValueChanged(ByVal s As Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles PropertyGrid1.PropertyValueChanged
        parametertype.SelectedIndex = parametertype.FindString(my参数.数据类型)
        ' Each dataset combo is set before its field combos, so the field lists are already filled
        ' when the field text is looked up.
        ComboBox5.SelectedIndex = ComboBox5.FindStringExact(my参数.B数据集)
        ComboBox3.SelectedIndex = ComboBox3.FindStringExact(my参数.B值字段)
        ComboBox4.SelectedIndex = ComboBox4.FindStringExact(my参数.B标签字段)
        ComboBox10.SelectedIndex = ComboBox10.FindStringExact(my参数.C数据集)
        ComboBox9.SelectedIndex = ComboBox9.FindStringExact(my参数.C值字段)
        Select Case my参数.B可用值类型
            Case "无"
                RadioButton5.Checked = True
            Case "从查询中获取"
                RadioButton4.Checked = True
            Case "指定值"
                RadioButton3.Checked = True
        End Select

        Select Case my参数.C默认值类型
            Case "无"
                RadioButton6.Checked = True
            Case "从查询中获取"
                RadioButton8.Checked = True
            Case "指定值"
                RadioButton7.Checked = True
        End Select
        Select Case my参数.参数可见性
            Case "可见"
                isvisible.Checked = True
            Case "隐藏"
                ishidden.Checked = True
            Case "内部"
                isinside.Checked = True
        End Select
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1.Rows(i).Selected Then
                DataGridView1.Item("标签", i).Value = my参数.B标签
                DataGridView1.Item("值", i).Value = my参数.B值
            End If
        Next

        For i As Integer = 0 To DataGridView2.Rows.Count - 1
            If DataGridView2.Rows(i).Selected Then
                DataGridView2.Item("值", i).Value = my参数.C值
            End If
        Next
        PropertyGrid1.SelectedObject = my参数

    End Sub
    ''' <summary>
    ''' Shows the values-table page for the value being edited when a label/value row, or a type row
    ''' set to 指定值, is selected. The page is removed when its type is not 指定值, and the whole tab
    ''' control is hidden when neither type is 指定值.
    ''' </summary>
    Private Sub PropertyGrid1_SelectedGridItemChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.SelectedGridItemChangedEventArgs) Handles PropertyGrid1.SelectedGridItemChanged
        ' A row click has just changed the property values, so this one selection change is
        ' skipped and the flag is cleared.
        If DGVselected = True Then
            DGVselected = False
            Exit Sub
        End If

        If PropertyGrid1.SelectedGridItem.Label = "B标签" Or PropertyGrid1.SelectedGridItem.Label = "B值" Or (PropertyGrid1.SelectedGridItem.Label = "B可用值类型" And my参数.B可用值类型 = "指定值") Then
            ' Setting Parent adds the page back to TabControl4 if it had been removed earlier.
            TabPage10.Parent = TabControl4
            TabControl4.SelectedTab = TabPage10
        ElseIf my参数.B可用值类型 <> "指定值" Then
            If TabControl4.TabCount > 0 Then
                TabControl4.TabPages.Remove(TabPage10)
            End If
        End If
        If PropertyGrid1.SelectedGridItem.Label = "C值" Or (PropertyGrid1.SelectedGridItem.Label = "C默认值类型" And my参数.C默认值类型 = "指定值") Then

            TabPage11.Parent = TabControl4
            TabControl4.SelectedTab = TabPage11
        ElseIf my参数.C默认值类型 <> "指定值" Then
            If TabControl4.TabCount > 0 Then
                TabControl4.TabPages.Remove(TabPage11)
            End If
        End If


        If my参数.B可用值类型 <> "指定值" And my参数.C默认值类型 <> "指定值" Then
            TabControl4.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Marks the current cell's row as selected and copies it into the property object. The sort
    ''' handlers call this with Nothing arguments so the property grid follows the row after
    ''' reordering.
    ''' </summary>
    Private Sub DataGridView1_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseClick
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(DataGridView1.CurrentCell.RowIndex).Selected = True
            If DataGridView1.Rows(i).Selected Then
                DGVselected = True
                PropertyValue1(i)
            End If
        Next
    End Sub
    Private Sub DataGridView2_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView2.MouseClick
        For i As Integer = 0 To DataGridView2.Rows.Count - 1
            DataGridView2.Rows(DataGridView2.CurrentCell.RowIndex).Selected = True
            If DataGridView2.Rows(i).Selected Then
                DGVselected = True
                PropertyValue2(i)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Adds an empty valid-value row, creating and binding DT1 on first use. B标签 and B值 are blanked
    ''' to match the new row, rebinding makes the grid show it, and the last row is selected for
    ''' editing.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        If DataGridView1.DataSource Is Nothing Then
            DT1 = New DataTable
            DT1.Columns.Add("标签")
            DT1.Columns.Add("值")
            DT1.DefaultView.AllowNew = False
            DataGridView1.DataSource = DT1
            DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        Else
            DT1 = DataGridView1.DataSource
        End If
        DT1.Rows.Add()
        my参数.B标签 = ""
        my参数.B值 = ""
        DataGridView1.DataSource = Nothing
        DataGridView1.DataSource = DT1
        PropertyGrid1.Refresh()
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Selected = True
        BtnState()
    End Sub

    ''' <summary>
    ''' Same as ToolStripButton1, for the default-values table and C值.
    ''' </summary>
    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        If DataGridView2.DataSource Is Nothing Then
            DT2 = New DataTable

            DT2.Columns.Add("值")
            DT2.DefaultView.AllowNew = False
            DataGridView2.DataSource = DT2
            DataGridView2.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        Else
            DT2 = DataGridView2.DataSource
        End If
        DT2 = DataGridView2.DataSource
        DT2.Rows.Add()
        my参数.C值 = ""
        DataGridView2.DataSource = Nothing
        DataGridView2.DataSource = DT2
        PropertyGrid1.Refresh()
        DataGridView2.Rows(DataGridView2.Rows.Count - 1).Selected = True
        BtnState()
    End Sub
    ''' <summary>
    ''' Removes the first selected row, then selects row 0 and loads it. Exit For is needed because
    ''' the loop bound was fixed before the removal, so continuing would index past the shrunken row
    ''' collection.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1.Rows(i).Selected Then
                DataGridView1.Rows.RemoveAt(i)
                If DataGridView1.Rows.Count > 0 Then
                    DataGridView1.Rows(0).Selected = True
                    PropertyValue1(0)
                End If
                Exit For
            End If

        Next
        BtnState()
    End Sub
    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        For i As Integer = 0 To DataGridView2.Rows.Count - 1
            If DataGridView2.Rows(i).Selected Then
                DataGridView2.Rows.RemoveAt(i)
                If DataGridView2.Rows.Count > 0 Then
                    DataGridView2.Rows(0).Selected = True
                    PropertyValue2(0)
                End If
                Exit For
            End If
        Next
        BtnState()

    End Sub
    Private Sub DataGridView1_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.Sorted
        DataGridView1_MouseClick(Nothing, Nothing)

    End Sub
    Private Sub DataGridView2_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView2.Sorted
        DataGridView2_MouseClick(Nothing, Nothing)

    End Sub
    ''' <summary>
    ''' The delete buttons and the label/value properties are editable only while their grid has
    ''' rows. Reassigning SelectedObject makes the read-only changes show in the property grid.
    ''' </summary>
    Private Sub BtnState()
        If DataGridView1.Rows.Count > 0 Then
            ToolStripButton2.Enabled = True
            myReadOnlyPropertyGridProperties.SetPropertyReadOnly(my参数, "B标签", False)
            myReadOnlyPropertyGridProperties.SetPropertyReadOnly(my参数, "B值", False)

        Else
            ToolStripButton2.Enabled = False
            myReadOnlyPropertyGridProperties.SetPropertyReadOnly(my参数, "B标签", True)
            myReadOnlyPropertyGridProperties.SetPropertyReadOnly(my参数, "B值", True)

        End If
        If DataGridView2.Rows.Count > 0 Then
            ToolStripButton6.Enabled = True
            myReadOnlyPropertyGridProperties.SetPropertyReadOnly(my参数, "C值", False)
        Else
            ToolStripButton6.Enabled = False
            myReadOnlyPropertyGridProperties.SetPropertyReadOnly(my参数, "C值", True)

        End If
        PropertyGrid1.SelectedObject = my参数
    End Sub
End Class
