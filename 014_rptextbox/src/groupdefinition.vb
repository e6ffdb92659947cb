''' <summary>
''' A user control that edits one tablix row group of a report through a PropertyGrid. The
''' constructor stores the group's nested list `ob`, the tree nodes, the tablix name and the owner
''' object. Load pads `ob.item(0)` with default entries when needed and copies its values into a
''' GroupInformation object that the grid displays. The save button asks PowerbiRptModify to rewrite
''' the row group and publishes the result. It then reloads the body tree and the tablix view held
''' by a distant ancestor control, and finally removes its host container.
''' </summary>
Public Class groupdefinition
    Public ob As Object

    Public birptweb As New public_rpt.PowerbiRptWeb
    Public node As New TreeNode
    Public reportnode As New TreeNode
    Public modify_object As Object
    Public tablixname As String

    Private dataset As String 'dataset名称

    ''' <summary>
    ''' Backing object for the PropertyGrid; Load fills it and PropertiesState toggles visibility of
    ''' one of its properties.
    ''' </summary>
    Dim my分组信息 As New GroupInformation
    Private myReadOnlyPropertyGridProperties As New ReadOnlyPropertyGridProperties


    Public Sub New(ByVal modify_object1 As Object, ByVal listob As Object, ByVal treenode As TreeNode, ByVal reportnode1 As TreeNode, ByVal tablixname1 As String, ByVal dataset1 As String)

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ob = listob
        node = treenode
        reportnode = reportnode1
        tablixname = tablixname1
        modify_object = modify_object1
        dataset = dataset1
        ' 在 InitializeComponent() 调用之后添加任何初始化。

    End Sub

    Public Sub New()

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。

    End Sub
    Public Sub savebase()


    End Sub
    Private Sub groupdefinition_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            cbsort.Items.Add(Microsoft.ReportingServices.RdlObjectModel.SortDirections.Ascending)
            cbsort.Items.Add(Microsoft.ReportingServices.RdlObjectModel.SortDirections.Descending)
            ' These shared option arrays are filled before the grid is bound at the end of Load.
            GlobalClass._分组信息_方向 = Split("Ascending,Descending", ",")
            GlobalClass._分组信息_可见性 = Split("隐藏,可见", ",")
            public_rpt.PowerbiRptModify.public_textboxname = birptweb.getobjectname(modify_object.reportpath, 1)
            hiddenexpress.Items.Clear()
            Dim str As String = ""
            For Each o In public_rpt.PowerbiRptModify.public_textboxname
                hiddenexpress.Items.Add(o)
                str = str & o & ","
            Next
            ' Drops the trailing comma; when no item names are found, the shared toggle list keeps
            ' its previous value.
            If str.Length > 0 Then
                str = str.Substring(0, str.Length - 1)
                GlobalClass._分组信息_报表项切换显示 = Split(str, ",")
            End If

            Dim d As Object = Me.Parent.Parent.Parent.Parent.Parent

            my分组信息.分组级别 = ob.item(0).item(0)

            ' When item(0) holds only the group level, it is padded to seven entries. Index 1 is
            ' the name, 2 the group expression, 3 the sort expression (both taken from the same
            ' nested element), 4 the direction (Nothing), 5 the hidden flag (False) and 6 the
            ' toggle item (Nothing). The reads below depend on this order.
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
            ' The hidden flag is mapped to the same strings used in the visibility option list.
            If ob.item(0).item(5) = True Then
                my分组信息.可见性 = "隐藏"
            Else
                my分组信息.可见性 = "可见"
            End If
            ' If no item name equals index 6, nothing is selected and the toggle property stays
            ' unset.
            For i As Integer = 0 To hiddenexpress.Items.Count - 1
                If hiddenexpress.Items(i) = ob.item(0).item(6) Then
                    hiddenexpress.SelectedIndex = i
                    my分组信息.报表项切换显示 = hiddenexpress.Text
                End If
            Next
            ' Matches the stored direction against the two enum entries; with Nothing stored, no
            ' direction is selected.
            For i As Integer = 0 To cbsort.Items.Count - 1
                If cbsort.Items(i) = ob.item(0).item(4) Then
                    cbsort.SelectedIndex = i
                    my分组信息.方向 = cbsort.Text
                End If
            Next
            PropertiesState()
            Me.PropertyGrid1.SelectedObject = my分组信息
        Catch ex As Exception
            MessageBox.Show("详细信息:" & ex.Message & "", "提示!")
        End Try
    End Sub
    ''' <summary>
    ''' The toggle-item property only matters for hidden groups, so it is shown only when visibility
    ''' is "隐藏".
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
        ' Reassigning the selected object refreshes the grid so the visibility change from
        ' PropertiesState takes effect.
        Me.PropertyGrid1.SelectedObject = my分组信息
    End Sub
    Private Sub TabPage2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        ' Closes the editor by removing its container from that container's parent.
        Me.Parent.Parent.Controls.Remove(Me.Parent)
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click


        savebase()

        ' This ancestor is expected to expose `ob` and `loadtablix`, which are used after a
        ' successful save.
        Dim d As Object = Me.Parent.Parent.Parent.Parent.Parent
        Dim myreportdefine As Microsoft.ReportingServices.RdlObjectModel.Report
        ' Takes the text after the first "表", e.g. "表Tablix1" gives "Tablix1"; without "表",
        ' IndexOf returns -1 and the whole text is used.
        Dim myrparentnode = node.Text.Substring(node.Text.IndexOf("表") + 1)
        myreportdefine = public_rpt.PowerbiRptModify.modifybody_tablix_rowgroup(modify_object.report, myrparentnode, ob, ob.item(2).item(0).item(1))
        ' When no definition comes back, nothing is published, yet the editor still closes below.
        If myreportdefine IsNot Nothing Then
            public_rpt.PowerbiRptModify.PublishReportDefinition(modify_object.rs, myreportdefine, modify_object.reportpath)
            modify_object.report = myreportdefine
            modify_object.bodylist = public_rpt.PowerbiRptModify.readbody(myreportdefine)
            modify_object.loadreportbody(modify_object.bodysnode)
            '展开修改前选中节点
            modify_object.bodysnode.Expand()
            ' Only the tablix whose name matches the edited one is re-read, and the ancestor view
            ' is reloaded from it.
            For i As Integer = 0 To myreportdefine.Body.ReportItems.Count - 1
                If myreportdefine.Body.ReportItems(i).GetType().Name = "Tablix" And myreportdefine.Body.ReportItems(i).Name = tablixname Then
                    d.ob = public_rpt.PowerbiRptModify.readtablix(myreportdefine.Body.ReportItems(i))
                    d.loadtablix()
                End If
            Next
        End If
        Me.Parent.Parent.Controls.Remove(Me.Parent)
    End Sub

End Class
