' Edits a list of two-column entries held in the late-bound `ob`, through a read-only grid and a
' property grid. Each entry is a list whose item(0) and item(1) are lists with the text at their
' own item(0). Load pads any one-column entry, snapshots every entry and fills the DataTable `DT`.
' Selecting a row copies its texts into `my表详细区域设计`, and property edits are written back to the
' grid and to `ob` at the same index. OK copies `DT` into `ob` by position, while Cancel rebuilds
' `ob` from the snapshot.
Imports System.Drawing.Imaging
Imports public_rpt.ReportService2005
Imports public_rpt.ReportService2010

Public Class rp_modify_textbox

    Public Sub New(ByVal rs2005 As ReportingService2005, ByVal rs2010 As ReportingService2010, ByVal modify_object As Object, ByVal grouplist1 As Object, ByVal listob As Object, ByVal treenode As TreeNode, ByVal reportnode1 As TreeNode, ByVal dataset1 As String)

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        ob = listob
        modify_object1 = modify_object
        node = treenode
        ' The report node comes from the `reportnode` member of `modify_object`, not from the
        ' `reportnode1` argument.
        reportnode = modify_object1.reportnode
        rs = rs2005
        rs10 = rs2010
        dataset = dataset1
        grouplist = grouplist1
        rp_modify_textbox_Load()
        my表详细区域设计.object1 = ob
        my表详细区域设计.modify_object = modify_object1
    End Sub
    Public ob, modify_object1 As Object
    Public birptweb As New public_rpt.PowerbiRptWeb
    Public biform As New PowerbiPublicForm
    Public node As New TreeNode
    Public reportnode As New TreeNode
    Public rs As ReportingService2005
    Public rs10 As ReportingService2010
    Private express As String = Nothing
    Private scope As String = Nothing
    Private actionlist As New List(Of Object)
    Private rowslist As New List(Of Object)
    ''' <summary>
    ''' Snapshot taken at load. `origentries` holds each entry, and `origvalues` holds the entry's
    ''' two sublists and their two texts, so Cancel can undo edits, additions and removals.
    ''' </summary>
    Private origentries As New List(Of Object)
    Private origvalues As New List(Of Object())
    Public textboxvalue As String
    Public grouplist As New List(Of Object)
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        restoreob()
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    ''' <summary>
    ''' Empties `ob` and re-adds only the snapshotted entries in their original order. Entries added
    ''' in this session are dropped, and removed ones come back.
    ''' </summary>
    Private Sub restoreob()
        If ob Is Nothing Then Exit Sub
        ' Removing from the end keeps the remaining indexes valid while the list shrinks.
        For i As Integer = ob.count - 1 To 0 Step -1
            ob.RemoveAt(i)
        Next
        For i As Integer = 0 To origentries.Count - 1
            origentries(i).item(0) = origvalues(i)(0)
            origentries(i).item(1) = origvalues(i)(1)
            ' Resetting the sublists' texts is needed too, because edits change the shared
            ' sublists in place.
            origvalues(i)(0).item(0) = origvalues(i)(2)
            origvalues(i)(1).item(0) = origvalues(i)(3)
            ob.add(origentries(i))
        Next
    End Sub
    Public dataset As String
    Private my表详细区域设计 As New TableSetting
    Private myReadOnlyPropertyGridProperties As New ReadOnlyPropertyGridProperties()
    ''' <summary>
    ''' Builds `DT` with one row per entry, then selects row 0 and shows it in the property grid. An
    ''' empty or Nothing `ob` leaves the property grid with blank values.
    ''' </summary>
    Private Sub rp_modify_textbox_Load()
        my表详细区域设计.object1 = ob
        my表详细区域设计.modify_object = modify_object1
        If ob IsNot Nothing Then
            DT = New DataTable
            DT.Columns.Add("列1")
            DT.Columns.Add("列2")
            For i As Integer = 0 To ob.count - 1
                DT.Rows.Add()
                ' An entry such as {{"A", x}} shows "A" and "" and gains a second sublist {"",
                ' Nothing}. Every entry then has two columns for the snapshot and for
                ' `交互式排序State`.
                If ob.item(i).count > 1 Then
                    DT.Rows(i)("列1") = ob.item(i).item(0).item(0)
                    DT.Rows(i)("列2") = ob.item(i).item(1).item(0)
                Else
                    DT.Rows(i)("列1") = ob.item(i).item(0).item(0)
                    DT.Rows(i)("列2") = ""
                    Dim listvalue As New List(Of Object)
                    listvalue.Add("")
                    listvalue.Add(Nothing)
                    ob.item(i).add(listvalue)
                End If
            Next
            ' The snapshot is taken after padding, so item(1) exists for every entry.
            For i As Integer = 0 To ob.count - 1
                origentries.Add(ob.item(i))
                origvalues.Add(New Object() {ob.item(i).item(0), ob.item(i).item(1), ob.item(i).item(0).item(0), ob.item(i).item(1).item(0)})
            Next
            ' This stops the grid from offering a new-row line, which keeps grid rows, `DT` rows
            ' and `ob` entries aligned by index.
            DT.DefaultView.AllowNew = False
            DataGridView1.DataSource = Nothing
            DataGridView1.DataSource = DT
            DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            DataGridView1.ReadOnly = True
            If DataGridView1.Rows.Count > 0 Then
                DataGridView1.Rows(0).Selected = True
                DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                PropertyValue(0)
            End If
        End If
        PropertyGrid1.SelectedObject = my表详细区域设计
    End Sub
    ''' <summary>
    ''' Loads row `i` of `DT` into the edited object and remembers it as `Selected_i`.
    ''' </summary>
    Private Sub PropertyValue(ByVal i As Integer)
        Selected_i = i
        my表详细区域设计.列1 = DT.Rows(i)("列1").ToString
        my表详细区域设计.列2 = DT.Rows(i)("列2").ToString

        '绑定行数据
        myReadOnlyPropertyGridProperties.SetPropertyVisibility(my表详细区域设计, "列1", True)
        myReadOnlyPropertyGridProperties.SetPropertyVisibility(my表详细区域设计, "列2", True)
        PropertyGrid1.Refresh()
        PropertyGrid1.SelectedObject = my表详细区域设计
    End Sub
    Private DT As New DataTable
    Private Sub DataGridView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseClick
        For i = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(DataGridView1.CurrentCell.RowIndex).Selected = True
            If DataGridView1.Rows(i).Selected = True Then
                Selected_i = i
                ' Maps the clicked grid row back to its `DT` row through the bound `DataRowView`,
                ' rather than using the grid index directly.
                PropertyValue(DT.Rows.IndexOf(CType(DataGridView1.Rows(i).DataBoundItem, DataRowView).Row))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Called after each property edit. It writes both texts to the selected grid row and to the
    ''' `ob` entry at the same index, which assumes the grid order matches `ob`.
    ''' </summary>
    Private Sub 交互式排序State()
        For i = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1.Rows(i).Selected = True Then
                '单元格更新
                DataGridView1.Item("列1", i).Value = my表详细区域设计.列1
                DataGridView1.Item("列2", i).Value = my表详细区域设计.列2

                '值序列更新
                ob.item(i).item(0).item(0) = my表详细区域设计.列1
                ob.item(i).item(1).item(0) = my表详细区域设计.列2
            End If
        Next
        PropertyGrid1.SelectedObject = my表详细区域设计
    End Sub


    Private Sub PropertyGrid1_PropertyValueChanged(ByVal s As Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles PropertyGrid1.PropertyValueChanged
        交互式排序State()
    End Sub

    ''' <summary>
    ''' Appends a blank `DT` row, rebinds the grid, selects the new last row and appends a matching
    ''' blank entry to `ob`.
    ''' </summary>
    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        If DataGridView1.Rows.Count > 0 Then
            DT = DataGridView1.DataSource
        End If
        DT.Rows.Add()

        my表详细区域设计.列1 = ""
        my表详细区域设计.列2 = ""

        DataGridView1.DataSource = Nothing
        DataGridView1.DataSource = DT
        PropertyGrid1.Refresh()

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Selected = True
        addvalue()


    End Sub
    ''' <summary>
    ''' A new entry has the same shape as a padded one: two sublists, each {"", Nothing}.
    ''' </summary>
    Public Sub addvalue()
        Dim listvalue1 As New List(Of Object), listvalue As List(Of Object)
        For i = 0 To 1
            listvalue = New List(Of Object)
            listvalue.Add("")
            listvalue.Add(Nothing)
            listvalue1.Add(listvalue)
        Next
        ob.add(listvalue1)
    End Sub
    ''' <summary>
    ''' Removes only the first selected row and the `ob` entry at the same index, then selects row 0
    ''' if any rows remain.
    ''' </summary>
    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        For i = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1.Rows(i).Selected = True Then
                DataGridView1.Rows.RemoveAt(i)
                ob.RemoveAt(i)
                If DataGridView1.Rows.Count > 0 Then
                    DataGridView1.Rows(0).Selected = True
                    PropertyValue(0)
                End If
                Exit For
            End If
        Next
    End Sub
    Public Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        savedata()
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    Public Sub publish_report()
    End Sub
    ''' <summary>
    ''' Copies `DT` back into `ob` row by row, so row i of `DT` must correspond to entry i.
    ''' One-column entries get only their first text.
    ''' </summary>
    Public Sub savedata()
        For i As Integer = 0 To ob.Count - 1
            If ob.item(i).count > 1 Then
                ob.item(i).item(0).item(0) = DT.Rows(i)("列1").ToString
                ob.item(i).item(1).item(0) = DT.Rows(i)("列2").ToString
            Else
                ob.item(i).item(0).item(0) = DT.Rows(i)("列1").ToString
            End If
        Next
    End Sub

    Public Sub addparameters(ByVal combobox As Object)
    End Sub
    Public Sub addprvalue(ByVal name As String, ByVal value As String)
    End Sub
    ''' <summary>
    ''' Builds one `rp_addcolumnsvalues` form for each of `ob1` and `ob2`, passing the matching
    ''' column name, the report node and the dataset.
    ''' </summary>
    Public Sub addrcvalue(ByVal oball As List(Of Object), ByVal ob1 As List(Of Object), ByVal ob2 As List(Of Object), ByVal columns1 As String, ByVal columns2 As String)
        Dim form As New rp_addcolumnsvalues(rs, rs10, ob1, reportnode, columns1, dataset)
        Dim form1 As New rp_addcolumnsvalues(rs, rs10, ob2, reportnode, columns2, dataset)
    End Sub
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        addprvalue(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Passes `ob` with two one-element lists holding Nothing, and no column names.
    ''' </summary>
    Public Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim ob_form As New List(Of Object)
        Dim ob_parameter As New List(Of Object)
        ob_form.Add(Nothing)
        ob_parameter.Add(Nothing)
        addrcvalue(ob, ob_form, ob_parameter, Nothing, Nothing)
    End Sub

End Class
