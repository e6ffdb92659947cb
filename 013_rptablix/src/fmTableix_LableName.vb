' Lets the user edit a list of label/value pairs for a tablix, plus a flag and a target report,
' through a grid and a property grid. The constructor takes the report from the modify object and
' fills the form at once. Load reads the incoming list into the DataTable DT, and the grid
' displays DT. The property grid edits my定义标签, which always mirrors the selected row. Edits go
' back into the selected row, and the 转到报表 flag controls which properties and toolbar buttons are
' available.
Imports public_rpt.PowerbiDataSourceTree
Imports public_rpt.PowerbiDataSourceTreeModify
Imports public_rpt.PowerbiMDXQueryDesigner
Imports public_rpt.PowerbiRptModify
Imports System.Windows.Forms
Imports System.Windows.Forms.Design
Imports System.IO.IsolatedStorage
Imports System.Security.Cryptography
Imports modify_object
Imports Microsoft.ReportingServices.RdlObjectModel
Public Class fmTableix_LableName
    Public object1 As Object
    Public birptweb As New public_rpt.PowerbiRptWeb
    Public biform As New PowerbiPublicForm
    Public node As New TreeNode
    Public reportnode As New TreeNode
    Public modify_object1 As Object
    Public tablix_object1 As Object
    Public tablixname1 As String
    Public datasetname1 As String
    Public report As New Report
    ''' <summary>
    ''' Object shown in PropertyGrid1. Its 标签 and 编辑值 hold a copy of the selected row's pair, and
    ''' its 转到报表 flag governs BtnState.
    ''' </summary>
    Private my定义标签 As classfmTableix_LableName = New classfmTableix_LableName
    ''' <summary>
    ''' Rows of label/value pairs behind DataGridView1. Several handlers re-read it from DataSource,
    ''' so it stays the same table the grid is bound to.
    ''' </summary>
    Private DT As DataTable
    Private DTbak As New DataTable
    Private myReadOnlyPropertyGridProperties As New ReadOnlyPropertyGridProperties
    Private i As Integer = 0
    Public Sub New(ByVal modify_object As Object, ByVal tablix_object As Object, ByVal ob As Object)

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        report = modify_object.report
        modify_object1 = modify_object
        tablix_object1 = tablix_object
        object1 = ob

        reportnode = modify_object.reportnode
        '在 InitializeComponent() 调用之后添加任何初始化代码。
        fmTableix_LableName_Load(Nothing, Nothing)
    End Sub
    Private Sub fmTableix_LableName_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' Runs first so the field expressions are built before the grid and the property grid
            ' are populated.
            ComBoBoxBandingValue()
            DT = New DataTable
            DT.Columns.Add("标签")
            DT.Columns.Add("值")

            ' Layout of object1 when it has more than two items: item 2 is the target report, then
            ' name/value pairs start at item 3. For example, with Count = 7 the limit is (7-3)/2-1
            ' = 1, so i = 0 and 1 read items 3/4 and 5/6.
            If object1.count > 2 Then
                my定义标签.转到报表 = True
                my定义标签.指定报表 = object1.Item(2)


                For i = 0 To (object1.Count - 3) / 2 - 1
                    addprvalue(object1.Item(i * 2 + 3), object1.Item(i * 2 + 4), i)

                Next

            Else
                my定义标签.转到报表 = False

            End If
            DataGridView1.DataSource = DT

            DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            DataGridView1.ReadOnly = True
            ' Selects the first row and loads its pair, so the property grid starts on real data.
            If DataGridView1.Rows.Count > 0 Then
                DataGridView1.Rows(0).Selected = True
                PropertyValue(0)
            End If
            BtnState()
            PropertyGrid1.SelectedObject = my定义标签

        Catch ex As Exception
            MessageBox.Show("详细信息:" & ex.Message & "", "提示!")
        End Try
    End Sub
    ''' <summary>
    ''' Sets the new row by index i, so it expects DT to hold exactly i rows already. Callers must
    ''' add rows in order from 0.
    ''' </summary>
    Public Sub addprvalue(ByVal name As String, ByVal value As String, ByVal i As Integer)

        DT.Rows.Add()
        DT.Rows(i).Item("标签") = name
        DT.Rows(i).Item("值") = value
    End Sub
    Private Sub PropertyValue(ByVal i As Integer)
        my定义标签.标签 = DT.Rows(i).Item("标签").ToString
        my定义标签.编辑值 = DT.Rows(i).Item("值").ToString
        PropertyGrid1.Refresh()
    End Sub
    Private Sub ComBoBoxBandingValue()
        Dim datasetslist As List(Of Object)
        datasetslist = readDataSets(report)
        cbo_Value.Items.Clear()
        Dim jsonstr As String = ""

        ' Each dataset's item(1) is its field list, and each field's item(0) is its name. For
        ' fields A and B the result is "=Fields!A.Value,=Fields!B.Value".
        For i As Integer = 0 To datasetslist.Count - 1
            For k As Integer = 0 To datasetslist.Item(i).item(1).count - 1
                cbo_Value.Items.Add("=Fields!" + datasetslist.Item(i).item(1).item(k).item(0) + ".Value")
                jsonstr &= "=Fields!" + datasetslist.Item(i).item(1).item(k).item(0) + ".Value" & ","
            Next
        Next

        If jsonstr.Length > 0 Then
            ' Drops the trailing comma. GlobalClass._定义标签_值 is cleared when no dataset
            ' has fields.
            jsonstr = jsonstr.Substring(0, jsonstr.Length - 1)
            GlobalClass._定义标签_值 = Split(jsonstr, ",")
        Else
            GlobalClass._定义标签_值 = New String() {}
        End If


    End Sub
   
    Private Sub DataGridView1_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseClick


        ' Marks the clicked cell's row as selected. DataBoundItem then maps the grid row back to
        ' its DT row, so the correct pair is loaded even if the grid order differs from DT.
        For i As Integer = 0 To DataGridView1.Rows.Count - 1

            DataGridView1.Rows(DataGridView1.CurrentCell.RowIndex).Selected = True
            If DataGridView1.Rows(i).Selected Then
                PropertyValue(DT.Rows.IndexOf(CType(DataGridView1.Rows(i).DataBoundItem, DataRowView).Row))
            End If
        Next
    End Sub
    Private Sub PropertyGrid1_PropertyValueChanged(ByVal s As Object, ByVal e As PropertyValueChangedEventArgs) Handles PropertyGrid1.PropertyValueChanged
        Dim DTEmpty As New DataTable
        If DataGridView1.Rows.Count > 0 Then
            ' Picks up rows added or removed through the grid before the table is reused.
            DT = DataGridView1.DataSource
        End If
        If PropertyGrid1.SelectedGridItem.Label = "转到报表" Then
            If my定义标签.转到报表 = True Then
                myReadOnlyPropertyGridProperties.SetPropertyVisibility(my定义标签, "指定报表", True)
                myReadOnlyPropertyGridProperties.SetPropertyVisibility(my定义标签, "标签", True)
                myReadOnlyPropertyGridProperties.SetPropertyVisibility(my定义标签, "编辑值", True)
                ' Switching the flag off binds an empty table but keeps DT, so switching it back
                ' on restores the earlier rows.
                DataGridView1.DataSource = DT
            Else
                myReadOnlyPropertyGridProperties.SetPropertyVisibility(my定义标签, "指定报表", False)
                myReadOnlyPropertyGridProperties.SetPropertyVisibility(my定义标签, "标签", False)
                myReadOnlyPropertyGridProperties.SetPropertyVisibility(my定义标签, "编辑值", False)
                DataGridView1.DataSource = DTEmpty
            End If
        End If

        ' Copies the edited 标签 and 编辑值 back into every selected row.
        For i As Integer = 0 To DataGridView1.Rows.Count - 1

            If DataGridView1.Rows(i).Selected Then

                DataGridView1.Item("标签", i).Value = my定义标签.标签
                DataGridView1.Item("值", i).Value = my定义标签.编辑值


            End If
        Next
        BtnState()
        PropertyGrid1.Refresh()
        ' Assigns the object again after the visibility changes so the property grid reads it
        ' anew.
        PropertyGrid1.SelectedObject = my定义标签

    End Sub
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click

        If DataGridView1.Rows.Count > 0 Then
            DT = DataGridView1.DataSource
        End If
        ' Adds a blank row. Setting the source to Nothing and then back to DT forces the grid to
        ' rebuild and show the row, which is then selected as the last one.
        DT.Rows.Add()
        my定义标签.标签 = ""
        my定义标签.编辑值 = ""
        DataGridView1.DataSource = Nothing
        DataGridView1.DataSource = DT
        PropertyGrid1.Refresh()
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Selected = True


    End Sub
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click

        ' Removes only the first selected row. After that, row 0 becomes current and its pair is
        ' reloaded, unless the grid is now empty.
        For i As Integer = 0 To DataGridView1.Rows.Count - 1

            If DataGridView1.Rows(i).Selected Then
                DataGridView1.Rows.RemoveAt(i)
                If DataGridView1.Rows.Count <= 0 Then Exit For
                DataGridView1.Rows(0).Selected = True
                PropertyValue(0)
                Exit For
            End If

        Next

    End Sub
    ''' <summary>
    ''' Shows the three properties and enables the add and remove buttons only while 转到报表 is True.
    ''' </summary>
    Private Sub BtnState()
        If my定义标签.转到报表 = False Then
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my定义标签, "指定报表", False)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my定义标签, "标签", False)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my定义标签, "编辑值", False)
            ToolStripButton1.Enabled = False
            ToolStripButton2.Enabled = False

        Else
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my定义标签, "指定报表", True)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my定义标签, "标签", True)
            myReadOnlyPropertyGridProperties.SetPropertyVisibility(my定义标签, "编辑值", True)
            ToolStripButton1.Enabled = True
            ToolStripButton2.Enabled = True
        End If
    End Sub
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        ' Closes the form and does nothing else to save the pairs.
        Me.Close()


    End Sub
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click


    End Sub
End Class
