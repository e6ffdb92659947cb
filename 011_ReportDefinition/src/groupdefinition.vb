' Edits one row group of a tablix in a report definition. On load it fills the sort and toggle
' lists, embeds a tablix_filter control on the second tab, and shows the group fields from
' ob.item(0), seeding defaults when only the level is present. Confirming saves the filter and
' base fields back into ob, rebuilds and publishes the report through modifybody_tablix_rowgroup,
' and reloads the body tree and the enclosing tablix editor. Both confirm and cancel close the
' editor by removing its host container from that container's parent.
Imports Microsoft.ReportingServices.RdlObjectModel
Imports public_rpt
Imports public_rpt.PowerbiRptModify
Public Class groupdefinition
    Public ob As Object
    Public birptweb As New PowerbiRptWeb
    Public biform As New PowerbiPublicForm
    Public node As New TreeNode
    Public reportnode As New TreeNode
    Public modify_object As Object
    Public tablixname As String
    Dim tablix_filter As tablix_filter
    Dim dataset As String
    Public Sub New(ByVal modify_object1 As Object, ByVal listob As Object, ByVal treenode As TreeNode, ByVal reportnode1 As TreeNode, tablixname1 As String, dataset1 As String)

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        ob = listob
        node = treenode
        reportnode = reportnode1
        tablixname = tablixname1
        modify_object = modify_object1
        dataset = dataset1
    End Sub
    Public Sub savebase()


        ' ob.item(0) is read by index as level (0), name (1), group expression (2), sort
        ' expression (3), sort direction (4), hidden flag (5) and toggle textbox (6), the same
        ' layout that Load seeds.
        ob.item(0).item(1) = tbgroupname.Text
        ob.item(0).item(2) = tbgroupexpress.Text
        ob.item(0).item(3) = tbsortexpress.Text
        ob.item(0).item(4) = cbsort.SelectedItem
        ob.item(0).item(5) = ishidden.Checked
        If ishidden.Checked = True Then
            ob.item(0).item(6) = hiddenexpress.SelectedItem
        Else
            ' The toggle textbox is cleared when the group is visible, so an earlier choice is not
            ' kept.
            ob.item(0).item(6) = Nothing
        End If

    End Sub

    Private Sub groupdefinition_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cbsort.Items.Add(SortDirections.Ascending)
        cbsort.Items.Add(SortDirections.Descending)
        ' The report's textbox names go into the shared public_textboxname and become the toggle
        ' candidates.
        PowerbiRptModify.public_textboxname = birptweb.getobjectname(modify_object.reportpath, 1)
        hiddenexpress.Items.Clear()
        For Each a In PowerbiRptModify.public_textboxname
            hiddenexpress.Items.Add(a)
        Next

        ' Five Parent hops reach the enclosing tablix editor, so this depends on how deeply the
        ' form is nested.
        Dim tablixpre As Object = Me.Parent.Parent.Parent.Parent.Parent
        ' ob.item(1) holds the filter data. The filter's own toolbar is hidden because this form's
        ' confirm button saves it.
        tablix_filter = New tablix_filter(modify_object, tablixpre, ob.item(1), tablixname, Nothing)
        tablix_filter.ToolStrip3.Visible = False
        TabPage2.Controls.Add(tablix_filter)


        tblevel.Text = ob.item(0).item(0)
        ' With only the level present (count 1), six defaults make slots 1–6 exist: a name from
        ' ob.item(2), the same nested value for both group and sort expressions, no direction, not
        ' hidden, no toggle.
        If ob.item(0).count = 1 Then
            ob.item(0).add(ob.item(2).item(0).item(1))
            ob.item(0).add(ob.item(2).item(2).item(0).item(0).item(0))
            ob.item(0).add(ob.item(2).item(2).item(0).item(0).item(0))
            ob.item(0).add(Nothing)
            ob.item(0).add(False)
            ob.item(0).add(Nothing)
        End If
        tbgroupname.Text = ob.item(0).item(1)
        tbgroupexpress.Text = ob.item(0).item(2)
        tbsortexpress.Text = ob.item(0).item(3)
        If ob.item(0).item(5) = True Then
            ishidden.Checked = True
        Else
            isvisible.Checked = True
        End If
        For i = 0 To hiddenexpress.Items.Count - 1
            ' Items are matched by value. When none matches, nothing is selected, and savebase
            ' would later store Nothing.
            If hiddenexpress.Items.Item(i) = ob.item(0).item(6) Then
                hiddenexpress.SelectedIndex = i

            End If
        Next
        For i = 0 To cbsort.Items.Count - 1
            If cbsort.Items.Item(i) = ob.item(0).item(4) Then
                cbsort.SelectedIndex = i
            End If
        Next

        ' Called directly so the toggle list's enabled state matches the loaded flag even when no
        ' change event fired.
        isvisible_CheckedChanged(Nothing, Nothing)
    End Sub

    Private Sub TabPage2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage2.Click

    End Sub
    '取消
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        Me.Parent.Parent.Controls.Remove(Me.Parent)
    End Sub
    '确定
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        ' The filter is saved and copied into ob.item(1) before savebase and the rebuild, so the
        ' rebuilt report carries both.
        tablix_filter.savedata()
        ob.item(1) = tablix_filter.object1
        savebase()

        Dim tablixpre As Object = Me.Parent.Parent.Parent.Parent.Parent
        ' If the text has no "表", IndexOf gives -1, so Substring(0) keeps the whole text. This
        ' local shadows the tablixname field.
        Dim tablixname As Object = node.Text.Substring(node.Text.IndexOf("表") + 1)
        Dim reportfunction As Report = modifybody_tablix_rowgroup(modify_object.report, tablixname, ob, ob.item(2).item(0).item(1))
        ' When the rebuild returns Nothing, nothing is published, yet the editor still closes.
        If reportfunction IsNot Nothing Then
            PowerbiRptModify.PublishReportDefinition(modify_object.rs, reportfunction, modify_object.reportpath)
            modify_object.report = reportfunction
            modify_object.bodylist = readbody(reportfunction)
            modify_object.loadreportbody(modify_object.bodysNode)
            modify_object.bodysNode.Expand()
            For i = 0 To reportfunction.Body.ReportItems.Count - 1
                ' Only the tablix with the edited name is read back into the parent editor and
                ' reloaded.
                If reportfunction.Body.ReportItems(i).GetType.Name = "Tablix" And reportfunction.Body.ReportItems(i).Name = tablixname Then
                    tablixpre.ob = readtablix(reportfunction.Body.ReportItems(i))
                    tablixpre.loadtablix()
                End If
            Next
        End If

        Me.Parent.Parent.Controls.Remove(Me.Parent)
    End Sub
    Private Sub isvisible_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles isvisible.CheckedChanged, ishidden.CheckedChanged
        If ishidden.Checked = True Then
            hiddenexpress.Enabled = True
        Else
            hiddenexpress.Enabled = False
        End If
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ' Opens the expression editor for this textbox, scoped by the report node and dataset.
        biform.showvalue(tbgroupexpress, reportnode, dataset)
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        biform.showvalue(tbsortexpress, reportnode, dataset)
    End Sub
End Class
