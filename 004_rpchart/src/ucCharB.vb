''' <summary>
''' Edits the settings of one chart value area in a property grid bound to my图表值区域, along with a
''' grid of parameter name/value pairs that is used only when 转到报表 is on. The constructor passes the
''' dataset name, tree node and modifying object into my图表值区域 and then runs the load step. The load
''' step fills the value combo box from the report's dataset fields and unpacks ob into the property
''' object and DT. Clicking a grid row copies that row into 参数名 and 编辑值, and editing those two
''' properties writes them back into the selected rows. savedata packs everything back into ob,
''' using the same five-slot layout that the load step reads.
''' </summary>
Public Class ucCharB

    ''' <summary>
    ''' The slots are 0 名称, 1 表达式, 2 提示, 3 图例名称 and 4 a list. The list holds the 指定报表 value followed
    ''' by name/value pairs, and an empty list means no jump target.
    ''' </summary>
    Public ob As New List(Of Object)
    Public birptweb As New public_rpt.PowerbiRptWeb
    Public biform As New PowerbiPublicForm
    Public reportnode As New TreeNode
    Public modify_object As Object
    Private datasetname1 As String
    Public my图表值区域 As New CharBclass
    Private DT As DataTable
    Private DTBak As DataTable
    Private myReadOnlyPropertyGridProperties As New ReadOnlyPropertyGridProperties
    Public report As Microsoft.ReportingServices.RdlObjectModel.Report = New Microsoft.ReportingServices.RdlObjectModel.Report
    Private i As Integer

    ''' <summary>
    ''' modify_object1 is late-bound and must expose report and reportpath. Load is called directly
    ''' so the fields are filled before the control is shown. The Load event can run it again, and
    ''' each run clears and rebuilds the combo boxes and DT.
    ''' </summary>
    Public Sub New(ByVal modify_object1 As Object, ByVal listob As Object, ByVal reportnode1 As TreeNode, ByVal dataset1 As String)
        Call InitializeComponent()
        If Not listob Is Nothing Then
            Me.ob = listob
        End If
        Me.report = modify_object1.report
        Me.reportnode = reportnode1
        Me.modify_object = modify_object1
        Me.datasetname1 = dataset1
        Me.my图表值区域.datasetname = datasetname1
        Me.my图表值区域.reportnode = reportnode
        Me.my图表值区域.modify_object = modify_object
        Me.modify_object = modify_object1
        ucCharB_Load(Nothing, Nothing)
    End Sub

    Public Sub New()
        Call InitializeComponent()
    End Sub
    Private Sub ucCharB_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cbo_Value.Items.Clear()
        Cbo_Lable.Items.Clear()
        ComBoBoxBandingValue()
        Dim list1 As New List(Of Object)
        If Me.ob.Count > 0 Then

            ' When ob is not empty, it must hold at least five items, because slot 4 is read as
            ' the parameter list.
            list1 = Me.ob(4)
            Me.my图表值区域.名称 = ob(0)
            Me.my图表值区域.表达式 = ob(1)
            Me.my图表值区域.图例名称 = ob(3)
            Me.my图表值区域.提示 = ob(2)
        End If

        DT = New DataTable
        DT.Columns.Add("参数名")
        DT.Columns.Add("值")
        If list1.Count > 0 Then
            Me.my图表值区域.转到报表 = True
            GlobalClass._参数 = PowerbiPublicForm.getparemeterarray(list1(0), Me.modify_object.reportpath)
            Me.my图表值区域.指定报表 = list1(0)

            ' For example, a list1 of 5 items (a report plus two pairs) gives (5-1)/2-1 = 1, so i
            ' runs over 0 and 1 and reads items 1,2 and then 3,4.
            For i = 0 To (list1.Count - 1) / 2 - 1
                addprvalue(list1(i * 2 + 1), list1(i * 2 + 2), i)
            Next
        Else
            Me.my图表值区域.转到报表 = False
        End If
        DT.DefaultView.AllowNew = False
        DataGridView1.DataSource = DT
        DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        DataGridView1.ReadOnly = True
        BtnState()
        Me.PropertyGrid1.SelectedObject = Me.my图表值区域
    End Sub

    ''' <summary>
    ''' Adds a row and then fills row i, so i must equal the row count before the call. The load
    ''' loop meets this by starting from a fresh, empty DT.
    ''' </summary>
    Public Sub addprvalue(ByVal name As String, ByVal value As String, ByVal i As Integer)
        DT.Rows.Add()
        DT.Rows(i)("参数名") = name
        DT.Rows(i)("值") = value
    End Sub

    Private Sub PropertyValue(ByVal i As Integer)

        BtnState()
        Me.my图表值区域.参数名 = DataGridView1.Item("参数名", i).Value.ToString
        Me.my图表值区域.编辑值 = DataGridView1.Item("值", i).Value.ToString
        PropertyGrid1.Refresh()

    End Sub
    Private Sub ComBoBoxBandingValue()
        ' Each entry's item(0).item(1) is compared with the dataset name. Its item(1) holds field
        ' entries, and each field entry's item(0) is the field name.
        Dim ls As List(Of Object) = public_rpt.PowerbiRptModify.readDataSets(report)
        Me.cbo_Value.Items.Clear()
        Dim minname As String = ""
        For i1 As Integer = 0 To ls.Count - 1
            If ls(i1).item(0).item(1) = Me.datasetname1 Then
                For i As Integer = 0 To ls(i1).item(1).count - 1
                    Me.cbo_Value.Items.Add("=Fields!" + ls(i1).item(1).item(i).item(0) + ".Value")
                    minname &= "=Fields!" + ls(i1).item(1).item(i).item(0) + ".Value" & ","
                Next
            End If

        Next
        ' With no matching fields, GlobalClass._图表值区域_值 is cleared.
        If minname.Length > 0 Then
            ' For example, fields A and B build "=Fields!A.Value,=Fields!B.Value,". Dropping the
            ' trailing comma makes Split return two entries instead of adding an empty third one.
            minname = minname.Substring(0, minname.Length - 1)
            GlobalClass._图表值区域_值 = Split(minname, ",")
        Else
            GlobalClass._图表值区域_值 = New String() {}
        End If

    End Sub
    ''' <summary>
    ''' Marks the current cell's row as selected and then loads each selected row into the property
    ''' grid. When several rows are selected, the last one processed wins.
    ''' </summary>
    Private Sub DataGridView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseClick
        Dim i As Integer
        For i = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(DataGridView1.CurrentCell.RowIndex).Selected = True
            If DataGridView1.Rows(i).Selected Then
                PropertyValue(i)
            End If
        Next

    End Sub
    Private Sub PropertyGrid1_PropertyValueChanged(ByVal s As System.Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles PropertyGrid1.PropertyValueChanged
        Dim DTBak = New DataTable

        If DataGridView1.Rows.Count > 0 Then
            ' Takes DT back from the grid so the rows the user sees are the ones that get
            ' reattached later.
            DT = DataGridView1.DataSource
        End If

        If e.ChangedItem.Label = "编辑值" Then
            If Not Me.my图表值区域.编辑值.Equals(e.OldValue) Then

            End If
        Else

        End If
        ' Toggling 转到报表 shows or hides the three jump properties and swaps the grid between DT and
        ' an empty table. DT keeps its rows while they are hidden.
        If PropertyGrid1.SelectedGridItem.Label = "转到报表" Then
            If Me.my图表值区域.转到报表 Then
                myReadOnlyPropertyGridProperties.SetPropertyVisibility(Me.my图表值区域, "指定报表", True)
                myReadOnlyPropertyGridProperties.SetPropertyVisibility(Me.my图表值区域, "参数名", True)
                myReadOnlyPropertyGridProperties.SetPropertyVisibility(Me.my图表值区域, "编辑值", True)
                DataGridView1.DataSource = DT
            Else
                myReadOnlyPropertyGridProperties.SetPropertyVisibility(Me.my图表值区域, "指定报表", False)
                myReadOnlyPropertyGridProperties.SetPropertyVisibility(Me.my图表值区域, "参数名", False)
                myReadOnlyPropertyGridProperties.SetPropertyVisibility(Me.my图表值区域, "编辑值", False)
                DataGridView1.DataSource = DTBak
            End If

        End If
        ' Writes the edited 参数名 and 编辑值 back into every selected row.
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1.Rows(i).Selected Then
                DataGridView1.Item("参数名", i).Value = Me.my图表值区域.参数名
                DataGridView1.Item("值", i).Value = Me.my图表值区域.编辑值

            End If
        Next
        BtnState()
        PropertyGrid1.Refresh()

        Me.PropertyGrid1.SelectedObject = Me.my图表值区域
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        If DataGridView1.Rows.Count > 0 Then
            DT = DataGridView1.DataSource
        End If

        ' Appends a blank row and blanks the two properties to match it. Setting the data source
        ' to Nothing and then back to DT forces a rebind, and selecting the last row sends the
        ' next edits into the new row.
        DT.Rows.Add()
        Me.my图表值区域.参数名 = ""
        Me.my图表值区域.编辑值 = ""
        DataGridView1.DataSource = Nothing
        DataGridView1.DataSource = DT
        PropertyGrid1.Refresh()
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Selected = True
    End Sub

    ''' <summary>
    ''' Removes only the first selected row and then stops. If rows remain, the first one is
    ''' selected and loaded into the properties.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        Dim i As Integer
        For i = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1.Rows(i).Selected Then
                DataGridView1.Rows.RemoveAt(i)
                If DataGridView1.Rows.Count > 0 Then
                    DataGridView1.Rows(0).Selected = True
                    PropertyValue(0)
                End If
                Exit Sub
            End If
        Next

    End Sub

    ''' <summary>
    ''' Keeps the delete button and the three jump properties in step with 转到报表.
    ''' </summary>
    Private Sub BtnState()
        If Not Me.my图表值区域.转到报表 Then
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(Me.my图表值区域, "指定报表", False)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(Me.my图表值区域, "参数名", False)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(Me.my图表值区域, "编辑值", False)
            ToolStripButton2.Enabled = False
        Else
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(Me.my图表值区域, "指定报表", True)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(Me.my图表值区域, "参数名", True)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(Me.my图表值区域, "编辑值", True)
            ToolStripButton2.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' When 转到报表 is off, slot 4 gets an empty list, which the load step reads as no jump. Each cell
    ''' is read with ToString, so every cell needs a non-null value. For example, report R with one
    ''' row (p, 1) gives slot 4 = {R, p, 1}.
    ''' </summary>
    Public Sub savedata()
        Dim ls As New List(Of Object)
        If Me.my图表值区域.转到报表 Then
            ls.Add(Me.my图表值区域.指定报表)
            For i As Integer = 0 To DataGridView1.Rows.Count - 1

                ls.Add(DataGridView1.Item("参数名", i).Value.ToString)
                ls.Add(DataGridView1.Item("值", i).Value.ToString)
            Next

        End If

        ' ob is cleared and refilled in place, so a caller holding the list passed to the
        ' constructor sees the new values.
        ob.Clear()
        ob.Add(Me.my图表值区域.名称)
        ob.Add(Me.my图表值区域.表达式)
        ob.Add(Me.my图表值区域.提示)
        ob.Add(Me.my图表值区域.图例名称)
        ob.Add(ls)
    End Sub
End Class
