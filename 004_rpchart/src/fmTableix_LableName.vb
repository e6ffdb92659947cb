' Edits the 转到报表 settings of a tablix item in a dialog, using an input list that holds two leading
' items, the target report at index 2 and then parameter name/value pairs. Loading fills a
' DataTable of those pairs, bound to the grid, and sets up my定义标签 for the PropertyGrid with the
' switch, the target report and the selected row's name and value. PropertyGrid edits are copied
' into the selected grid rows, and the add and delete buttons change the table. OK rebuilds the
' list in the same layout into object1 and sets DialogResult, so callers read object1 after an OK
' result.
Imports Microsoft.ReportingServices
Imports Microsoft.ReportingServices.RdlObjectModel
Imports Microsoft.ReportingServices.RdlExpressions.ExpressionHostObjectModel
Imports Microsoft.ReportingServices.RdlExpressions

Public Class fmTableix_LableName

    ''' <summary>
    ''' Input list on entry and the rebuilt result list after OK.
    ''' </summary>
    Public object1 As Object
    Public birptweb As New public_rpt.PowerbiRptWeb
    Public biform As New PowerbiPublicForm
    Public node As New TreeNode
    Public reportnode As New TreeNode
    Public modify_object1 As Object
    Public tablix_object1 As Object
    Public tablixname1 As String
    Public datasetname1 As String
    Public report As New Microsoft.ReportingServices.RdlObjectModel.Report
    ''' <summary>
    ''' Object shown in PropertyGrid1; it carries the switch, target report and the selected row's
    ''' name and value between grid and table.
    ''' </summary>
    Private my定义标签 As New classfmTableix_LableName
    ''' <summary>
    ''' Parameter table bound to DataGridView1; handlers re-read it from the grid's DataSource
    ''' before changing it.
    ''' </summary>
    Dim DT As DataTable
    Dim DTbak As DataTable = New DataTable
    Private myReadOnlyPropertyGridProperties As New ReadOnlyPropertyGridProperties 'PropertyGrid属性只读
    ''' <summary>
    ''' Class-level counter; the loop in the Load handler uses this field, not a local.
    ''' </summary>
    Dim i As Integer = 0

    ''' <summary>
    ''' The Load handler is called directly here, so the table and combo are filled before my定义标签
    ''' gets its model, report node and dataset name.
    ''' </summary>
    Public Sub New(modify_object As Object, tablix_object As Object, ob As Object)

        ' 此调用是设计器所必需的。
        Me.InitializeComponent()
        Me.report = modify_object.report
        modify_object1 = modify_object
        tablix_object1 = tablix_object
        object1 = ob
        ' The dataset name picks which dataset's fields ComBoBoxBandingValue offers.
        datasetname1 = tablix_object.item(0).item(2)

        reportnode = modify_object.reportnode

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        fmTableix_LableName_Load(Nothing, Nothing)

        my定义标签.modify_object = modify_object1
        my定义标签.reportnode = modify_object1.reportnode
        my定义标签.datasetname = datasetname1
      
    End Sub

    Private Sub fmTableix_LableName_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            ToolStripButton3.Enabled = True
            ComBoBoxBandingValue()

            '载入数据到PropertyGrid
            DT = (New DataTable)
            DT.Columns.Add("参数名")
            DT.Columns.Add("值")
            ' More than two items means a target report and possibly parameter pairs are present.
            If object1.count > 2 Then

                my定义标签.转到报表 = True

                GlobalClass._参数 = PowerbiPublicForm.getparemeterarray(object1.Item(2), modify_object1.reportpath)

                my定义标签.指定报表 = object1.Item(2)

                ' Pairs start at index 3; with Count = 7 the bound is (7 - 3) / 2 - 1 = 1, so i =
                ' 0 and 1 read items 3,4 and 5,6.
                For i = 0 To (object1.Count - 3) / 2 - 1
                    addprvalue(object1.Item(i * 2 + 3), object1.Item(i * 2 + 4), i)

                Next
            Else
                my定义标签.转到报表 = False

            End If


            ' Keeps the grid from showing a blank new-row line, so rows come only from the table
            ' and the add button.
            DT.DefaultView.AllowNew = False
            Me.DataGridView1.DataSource = DT
            '设置表格
            Me.DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            Me.DataGridView1.ReadOnly = True

            ' The first row is selected and loaded into my定义标签 so the PropertyGrid opens with its
            ' values.
            If Me.DataGridView1.Rows.Count > 0 Then
                Me.DataGridView1.Rows(0).Selected = True
                PropertyValue(0)
            End If


            BtnState()
            Me.PropertyGrid1.SelectedObject = my定义标签

        Catch ex As Exception
            ' Any failure while loading disables OK, so a partly loaded state can't be returned.
            ToolStripButton3.Enabled = False
            MessageBox.Show("详细信息:" & ex.Message & "", "提示!")
        End Try

    End Sub
    ''' <summary>
    ''' Adds a blank row then writes by index, so it needs i to equal the new row's index, which
    ''' holds while DT starts empty and i counts up from 0.
    ''' </summary>
    Sub addprvalue(name As String, value As String, i As Integer)
        DT.Rows.Add()
        DT.Rows(i)("参数名") = name
        DT.Rows(i)("值") = value
    End Sub
    Private Sub PropertyValue(i As Integer)


        my定义标签.参数名 = DT.Rows(i)("参数名").ToString
        my定义标签.编辑值 = DT.Rows(i)("值").ToString

        PropertyGrid1.Refresh()


    End Sub
    Private Sub ComBoBoxBandingValue()
        Dim mydatasets As List(Of Object)

        mydatasets = public_rpt.PowerbiRptModify.readDataSets(report)
        cbo_Value.Items.Clear()

        Dim myfields As String = ""
        For i As Integer = 0 To mydatasets.Count - 1

            ' Each dataset entry holds its name at item(0).item(1) and its field list at item(1),
            ' with each field's name at item(0).
            If mydatasets.Item(i).item(0).item(1) = datasetname1 Then
                For j = 0 To (mydatasets.Item(i).item(1).count - 1)
                    cbo_Value.Items.Add("=Fields!" + mydatasets.Item(i).item(1).item(j).item(0) + ".Value")
                    myfields &= "=Fields!" + mydatasets.Item(i).item(1).item(j).item(0) + ".Value" & ","
                Next
            End If


        Next


        ' With no matching fields, the global value list is cleared.
        If myfields.Length > 0 Then
            ' With fields A and B the string is "=Fields!A.Value,=Fields!B.Value,"; dropping the
            ' last comma lets Split give exactly two entries.
            myfields = myfields.Substring(0, myfields.Length - 1)
            GlobalClass._定义标签_值 = Split(myfields, ",")
        Else
            GlobalClass._定义标签_值 = New String() {}
        End If


    End Sub

    Private Sub DataGridView1_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseClick
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            ' Each pass reselects the row of the current cell, so the clicked row ends up selected
            ' before the check.
            Me.DataGridView1.Rows(Me.DataGridView1.CurrentCell.RowIndex).Selected = True
            If Me.DataGridView1.Rows(i).Selected = True Then
                ' The table index is found through the row's bound DataRow, not the grid index, so
                ' it stays correct if the grid order differs.
                PropertyValue(DT.Rows.IndexOf(CType(Me.DataGridView1.Rows(i).DataBoundItem, DataRowView).Row))

            End If
        Next
    End Sub


    Private Sub PropertyGrid1_PropertyValueChanged(ByVal s As System.Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles PropertyGrid1.PropertyValueChanged
        Dim i1 As Integer
        If Me.DataGridView1.Rows.Count > 0 Then
            DT = Me.DataGridView1.DataSource
        End If
        ' Only a change to the 转到报表 switch toggles the three dependent properties; other edits
        ' skip this.
        If Me.PropertyGrid1.SelectedGridItem.Label = "转到报表" Then
            If my定义标签.转到报表 Then

                myReadOnlyPropertyGridProperties.SetPropertyVisibility(my定义标签, "指定报表", True)
                myReadOnlyPropertyGridProperties.SetPropertyVisibility(my定义标签, "参数名", True)
                myReadOnlyPropertyGridProperties.SetPropertyVisibility(my定义标签, "编辑值", True)
                Me.DataGridView1.DataSource = DT

            Else
                myReadOnlyPropertyGridProperties.SetPropertyVisibility(my定义标签, "指定报表", False)
                myReadOnlyPropertyGridProperties.SetPropertyVisibility(my定义标签, "参数名", False)
                myReadOnlyPropertyGridProperties.SetPropertyVisibility(my定义标签, "编辑值", False)
                Me.DataGridView1.DataSource = DT
            End If
        End If

       
        ' The edited name and value are written into every selected grid row, which updates the
        ' bound table.
        For i1 = 0 To Me.DataGridView1.Rows.Count - 1

            If Me.DataGridView1.Rows(i1).Selected Then
                Me.DataGridView1.Item("参数名", i1).Value = my定义标签.参数名
                Me.DataGridView1.Item("值", i1).Value = my定义标签.编辑值
            End If
        Next

        BtnState()

        PropertyGrid1.Refresh()

        ' Assigning the object again makes the PropertyGrid rebuild with the changed property
        ' visibility.
        Me.PropertyGrid1.SelectedObject = my定义标签


    End Sub

    Private Sub ToolStripButton1_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton1.Click
        DT = Me.DataGridView1.DataSource
        DT.Rows.Add()
        my定义标签.参数名 = ""
        my定义标签.编辑值 = ""

        ' Clearing the DataSource first forces the grid to rebuild from the table, so the new row
        ' appears.
        Me.DataGridView1.DataSource = Nothing
        Me.DataGridView1.DataSource = DT
        PropertyGrid1.Refresh()
        ' The new blank row is selected to match the values just cleared in my定义标签.
        Me.DataGridView1.Rows(Me.DataGridView1.Rows.Count - 1).Selected = True
    End Sub

    Private Sub ToolStripButton2_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton2.Click
       
        For i As Integer = 0 To Me.DataGridView1.Rows.Count - 1
            If Me.DataGridView1.Rows(i).Selected Then
                ' Only the first selected row is removed; Exit For is needed because later indices
                ' shift and the loop bound was taken before the removal.
                Me.DataGridView1.Rows.RemoveAt(i)
                If Me.DataGridView1.Rows.Count > 0 Then
                    Me.DataGridView1.Rows(0).Selected = True
                    PropertyValue(0)
                End If
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Shows the target report and parameter properties and enables add/delete only while 转到报表 is
    ''' on.
    ''' </summary>
    Private Sub BtnState()
        If Not my定义标签.转到报表 Then
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my定义标签, "指定报表", False)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my定义标签, "参数名", False)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my定义标签, "编辑值", False)
            ToolStripButton1.Enabled = False
            ToolStripButton2.Enabled = False
        Else
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my定义标签, "指定报表", True)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my定义标签, "参数名", True)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my定义标签, "编辑值", True)
            ToolStripButton1.Enabled = True
            ToolStripButton2.Enabled = True
        End If
    End Sub

    Private Sub ToolStripButton4_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton4.Click
        ' Closing without setting DialogResult leaves object1 as it was passed in.
        Me.Close()

    End Sub

    ''' <summary>
    ''' The result keeps the input layout: two leading items, the target report, then name/value
    ''' pairs in grid row order. With no jump at entry, the two leading items are Nothing.
    ''' With the jump off, only the two leading items are returned.
    ''' </summary>
    Private Sub ToolStripButton3_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton3.Click
        Dim mylist2 As List(Of Object) = New List(Of Object)

        If object1.count > 2 Then
            mylist2.Add(object1.item(0))
            mylist2.Add(object1.item(1))

        Else
            mylist2.Add(Nothing)
            mylist2.Add(Nothing)
        End If

        If my定义标签.转到报表 Then
            mylist2.Add(my定义标签.指定报表)
            For ii = 0 To DataGridView1.Rows.Count - 1
                ' Pairs are read from the grid cells in row order, so the result follows the
                ' displayed order.
                mylist2.Add(DataGridView1.Item("参数名", ii).Value.ToString)
                mylist2.Add(DataGridView1.Item("值", ii).Value.ToString)

            Next
        End If
        object1 = mylist2
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub
End Class
