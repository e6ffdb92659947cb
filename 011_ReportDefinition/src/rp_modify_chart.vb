' Provides an editor panel that creates a new chart or edits an existing one in a report
' definition, then publishes the result. The constructor receives a nested object list; rp_Load
' rebuilds the UI from it, or builds defaults when it is empty. The UI has header fields, a filter
' control, label rows in GlacialList1, and three tab controls whose pages hold child editors.
' savedate reads all of these back into the same list, ob, in a fixed six-slot layout. The save
' button passes ob to PowerbiRptModify, which either adds or replaces the chart depending on
' whether treenode was supplied.
Imports public_rpt
Imports ExtensiveCombo
Public Class rp_modify_chart
    Public Sub New(ByVal modify_object1 As Object, ByVal ob1 As List(Of Object), ByVal treenode1 As TreeNode, ByVal reportnode1 As TreeNode)

        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' ob keeps its empty default when ob1 is Nothing, so rp_Load takes the new-chart branch. A
        ' Nothing treenode is what later selects addchart over savechart.
        modify_object = modify_object1

        If ob1 IsNot Nothing Then ob = ob1
        treenode = treenode1
        reportnode = reportnode1
        ' 在 InitializeComponent() 调用之后添加任何初始化。

    End Sub
    Public modify_object As Object
    Public ob As New List(Of Object)
    Public treenode As New TreeNode
    Public reportnode As New TreeNode
    Public birptweb As New public_rpt.PowerbiRptWeb
    ''' <summary>
    ''' Rebuilds ob from the UI in the layout rp_Load expects. Slot 0 is the header {"Chart", name,
    ''' dataset, type image index}. Slot 1 is the filter data. Slot 2 holds the label rows. Slot 3
    ''' holds one entry per value tab. Slots 4 and 5 are flat lists of category-group and
    ''' series-group items. Callers must read the returned list, because ob is cleared first.
    ''' </summary>
    Public Function savedate() As Object
        ob.Clear()

        Dim ob1 As New List(Of Object)
        ob1.Add("Chart")
        ob1.Add(Me.gaugename.Text)
        ob1.Add(Me.datasetname.Text)
        ob1.Add(type.listview.Items(0).ImageIndex)

        ob.Add(ob1)

        filter.savedata()

        ob.Add(filter.object1)


        Dim ob_value As New List(Of Object)
        Dim i As Integer = 0
        For i = 0 To GlacialList1.Items.Count - 1
            Dim c As Object = GlacialList1.Items(i).SubItems(1).Control

            Dim w As Object = GlacialList1.Items(i).SubItems(0).Control


            Dim ob_value1 As New List(Of Object)
            ' rp_Load inserts two leading Nothing placeholders into each row's list. When both are
            ' still Nothing, they are stripped here, so the saved list matches what was loaded.
            ' This mutates the child control's own list.
            If c.listobject.count > 1 Then
                If c.listobject.item(0) = Nothing And c.listobject.item(1) = Nothing Then
                    c.listobject.removeat(0)
                    c.listobject.removeat(0)
                End If
            End If
            ob_value1.Add(w.text)
            ob_value1.Add(c.TextBox1.text)
            ob_value1.Add(c.listobject)

            ob_value.Add(ob_value1)
        Next
        ob.Add(ob_value)
        Dim ob_value1_value As New List(Of Object)

        For i = 0 To tabvalue.TabPages.Count - 1
            Dim m As Object = tabvalue.TabPages(i).Controls(0)
            m.savedata()
            ob_value1_value.Add(m.ob)
        Next
        ob.Add(ob_value1_value)
        Dim ob3 As New List(Of Object)
        For i = 0 To tabgroup.TabPages.Count - 1
            Dim m As Object = tabgroup.TabPages(i).Controls(0)
            m.savedata()

            ' Group pages are flattened rather than nested. rp_Load re-splits them into chunks of
            ' six, so each group editor's ob must hold exactly six items.
            For index2 As Integer = 0 To m.ob.count - 1
                ob3.Add(m.ob.item(index2))
            Next
        Next
        ob.Add(ob3)
        Dim ob4 As New List(Of Object)
        For i = 0 To tabgroup1.TabPages.Count - 1
            Dim m As Object = tabgroup1.TabPages(i).Controls(0)
            m.savedata()

            For index2 As Integer = 0 To m.ob.count - 1
                ob4.Add(m.ob.item(index2))
            Next
        Next
        ob.Add(ob4)
        Return ob
    End Function

    Private Sub rp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        datasetname.Items.Clear()


        Me.GroupBox1.Controls.Clear()
        Me.GlacialList1.Items.Clear()
        Me.tabvalue.TabPages.Clear()
        Me.tabgroup.TabPages.Clear()
        Me.tabgroup1.TabPages.Clear()
        ' The chart name can be typed only when creating a chart; when editing an existing node,
        ' it stays fixed.
        If treenode Is Nothing Then
            gaugename.Enabled = True

        Else
            gaugename.Enabled = False
        End If

        Dim datanode As TreeNode = modify_object.reportnode

        Me.datasetname.Items.Clear()
        ' Dataset names come from the children of the third child node under
        ' modify_object.reportnode.
        For Each c As TreeNode In datanode.FirstNode.NextNode.NextNode.Nodes
            datasetname.Items.Add(c.Text)

        Next
        ' A non-empty ob means an existing chart is being edited, so each slot written by savedate
        ' is restored into the UI.
        If ob.Count > 0 Then

            Me.gaugename.Text = ob(0).item(1)
            Me.datasetname.Text = ob(0).item(2)
            Dim type1 As Integer = ob(0).item(3)
            ' The saved chart-type index is selected in the image list before the list is handed
            ' to type.
            Me.ImagelistCombo1.listView2.Items(type1).Selected = True
            type.AddControl_image(ImagelistCombo1, ImagelistCombo1.imageList1)

            type.LoadChildControl()
            type.cmbDropDown1_Closed(Nothing, Nothing)

            filter = New tablix_filter(modify_object, Me, ob(1), ob(0).item(1), Nothing)
            filter.ToolStrip3.Visible = False
            Me.GroupBox1.Controls.Add(filter)

            If ob(2).count > 0 Then
                For i As Integer = 0 To ob(2).count - 1
                    Me.GlacialList1.ItemHeight = 40

                    ' Two Nothing placeholders are prepended for the label action editor; savedate
                    ' removes them again if they are left unset.
                    ob(2).Item(i).item(2).insert(0, Nothing)
                    ob(2).Item(i).item(2).insert(0, Nothing)


                    Dim g As New gauge_label_action(reportnode, ob(2).Item(i).item(2), ob(2).item(i).item(1), ob(0).item(2))

                    textbox1 = New TextBox
                    textbox1.Enabled = False
                    ' Each row's first column shows the label name in a disabled textbox. The
                    ' second column holds the gauge_label_action editor that savedate reads back.
                    GlacialList1.Items.Add(GlacialList1.Count)


                    textbox1.Text = ob(2).Item(i).item(0)
                    GlacialList1.Items(Me.GlacialList1.Items.Count - 1).SubItems(0).Control = textbox1
                    GlacialList1.Items(Me.GlacialList1.Items.Count - 1).SubItems(1).Control = g
                    Me.GlacialList1.Refresh()
                Next


            End If
            For i As Integer = 0 To ob(3).count - 1
                add_value(ob(3).item(i), ob(3).item(i).item(0), ob(0).item(2))
            Next
            ' Slot 4 is consumed six items at a time. For example, 12 items rebuild two
            ' category-group tabs, from items 0–5 and 6–11.
            For i As Integer = 0 To ob(4).count / 6 - 1
                Dim ob4 As New List(Of Object)
                ob4.Add(ob(4).item(i * 6))
                ob4.Add(ob(4).item(i * 6 + 1))
                ob4.Add(ob(4).item(i * 6 + 2))
                ob4.Add(ob(4).item(i * 6 + 3))
                ob4.Add(ob(4).item(i * 6 + 4))
                ob4.Add(ob(4).item(i * 6 + 5))
                add_group(tabgroup, ob4, ob4.item(1), ob(0).item(2))
            Next
            For i As Integer = 0 To ob(5).count / 6 - 1
                Dim ob5 As New List(Of Object)
                ob5.Add(ob(5).item(i * 6))
                ob5.Add(ob(5).item(i * 6 + 1))
                ob5.Add(ob(5).item(i * 6 + 2))
                ob5.Add(ob(5).item(i * 6 + 3))
                ob5.Add(ob(5).item(i * 6 + 4))
                ob5.Add(ob(5).item(i * 6 + 5))
                add_group(tabgroup1, ob5, ob5.item(1), ob(0).item(2))
            Next
        Else
            ' Default state for a new chart: a generated name, the first dataset, one "Default"
            ' label row, one value tab and one category-group tab. Setting SelectedIndex requires
            ' at least one dataset entry.
            Dim gaugename As String = birptweb.generateobname(public_rpt.PowerbiRptModify.public_chartname, 4)
            Me.gaugename.Text = gaugename
            ' This raises datasetname_SelectedIndexChanged before the filter and tabs exist. That
            ' handler therefore guards on filter, and its loops find nothing to update.
            datasetname.SelectedIndex = 0
            type.AddControl_image(ImagelistCombo1, ImagelistCombo1.imageList1)

            type.LoadChildControl()
            type.cmbDropDown1_Closed(Nothing, Nothing)

            Dim ob1 As New List(Of Object)
            filter = New tablix_filter(modify_object, Me, ob1, Nothing, Nothing)
            filter.ToolStrip3.Visible = False
            Me.GroupBox1.Controls.Add(filter)
            Me.GlacialList1.ItemHeight = 35
            Dim ob2 As New List(Of Object)

            ob2.Add(Nothing)
            ob2.Add(Nothing)

            Dim g As New gauge_label_action(reportnode, ob2, "图表标题", Nothing)

            Dim w As New TextBox
            w.Enabled = False
            GlacialList1.Items.Add(GlacialList1.Count)

            w.Text = "Default"
            GlacialList1.Items(Me.GlacialList1.Items.Count - 1).SubItems(0).Control = w
            GlacialList1.Items(Me.GlacialList1.Items.Count - 1).SubItems(1).Control = g


            Dim valuename As Object = gaugename & "_ChartData" & 1
            add_value(Nothing, valuename, datasetname.Text)
            valuename = gaugename & "_CategoryGroup" & 1
            add_group(tabgroup, Nothing, valuename, Me.datasetname.Text)
        End If
        Me.filter.GlacialList1.Refresh()
    End Sub
    ''' <summary>
    ''' Wraps a chart_value editor in a new page of tabvalue, titled and named by tabname. A Nothing
    ''' obvalue gives a blank editor.
    ''' </summary>
    Public Sub add_value(ByVal obvalue As List(Of Object), ByVal tabname As String, ByVal dataset As String)
        Dim gl As New chart_value(modify_object, obvalue, treenode, reportnode, dataset)
        gl.valuename.Text = tabname

        birptweb.loadobject(tabvalue, gl, tabname, Nothing)

    End Sub
    Public Sub add_group(ByVal tab As TabControl, ByVal obgroup As List(Of Object), ByVal tabname As String, ByVal dataset As String)
        Dim gl As New chart_group(modify_object, Me, obgroup, treenode, reportnode, dataset)
        ' The level is the page count before adding. For example, the first group gets level 1 and
        ' a third gets level 3.
        gl.tblevel.Text = (tab.TabCount + 1).ToString
        gl.tbgroupname.Text = tabname
        birptweb.loadobject(tab, gl, tabname, Nothing)
    End Sub

    Private Sub addvalue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles addvalue.Click
        Dim name As String = birptweb.generateobname(public_rpt.PowerbiRptModify.public_chartname, 4)


        ' The suffix numbers the new series after the existing pages. With two value tabs, the new
        ' one ends in "_ChartSeries3".
        name = name & "_ChartSeries" & (tabvalue.TabCount + 1)
        add_value(Nothing, name, datasetname.Text)

    End Sub

    Private Sub delvalue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles delvalue.Click
        ' At least one value tab must remain, so deleting the last one shows a warning instead.
        If tabvalue.TabCount > 1 Then

            If tabvalue.SelectedTab IsNot Nothing Then
                tabvalue.Controls.Remove(tabvalue.SelectedTab)

            End If

        Else
            MsgBox("此选项为最后一项，不可删除！", , "温馨提示")
        End If
    End Sub

    Private Sub addgroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles addgroup.Click
        Dim name As String = birptweb.generateobname(public_rpt.PowerbiRptModify.public_chartname, 4)


        name = name & "_CategoryGroup" & (tabgroup.TabCount + 1)
        add_group(tabgroup, Nothing, name, Me.datasetname.Text)
    End Sub

    Private Sub delgroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles delgroup.Click
        ' Category groups also keep a minimum of one tab.
        If tabgroup.TabCount > 1 Then

            If tabgroup.SelectedTab IsNot Nothing Then
                tabgroup.Controls.Remove(tabgroup.SelectedTab)

            End If

        Else
            MsgBox("此选项为最后一项，不可删除！", , "温馨提示")
        End If
    End Sub
    ''' <summary>
    ''' Saves the chart. The type must be chosen first, because an ImageIndex of -1 means no type is
    ''' selected.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click

        Try
            If type.listview.Items(0).ImageIndex = -1 Then
                MsgBox("请正确选择图表类型！", , "温馨提示！")
                Exit Sub
            End If
            Me.savedate()

            Dim reportdefination As Microsoft.ReportingServices.RdlObjectModel.Report

            ' An existing tree node means the chart is replaced in the report; otherwise, a new
            ' chart is added.
            If treenode IsNot Nothing Then
                reportdefination = PowerbiRptModify.savechart(modify_object.report, Me.ob)


            Else
                reportdefination = PowerbiRptModify.addchart(modify_object.report, Me.ob)
            End If
            If reportdefination IsNot Nothing Then
                '发布报表
                PowerbiRptModify.PublishReportDefinition(modify_object.rs, reportdefination, modify_object.reportpath)
                ' After publishing, the in-memory report and the body tree are refreshed so the
                ' new chart appears under bodysnode.
                modify_object.report = reportdefination
                modify_object.bodylist = PowerbiRptModify.readbody(reportdefination)
                modify_object.loadreportbody(modify_object.bodysnode)
                modify_object.bodysnode.Expand()

            End If
            ' Removes the hosting container, closing the panel. This is skipped when an exception
            ' occurs, so the panel stays open and shows the message. If no definition is returned,
            ' the panel still closes without publishing.
            Parent.Parent.Controls.Remove(Parent)
        Catch ex As Exception
            MsgBox(ex.Message, , "温馨提示！")
        End Try

    End Sub

    Private Sub TabPage1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage1.Click

    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        ' Cancels by closing the panel, leaving ob and the report untouched.
        Parent.Parent.Controls.Remove(Parent)
    End Sub
    Dim addaction As addaction1

    ''' <summary>
    ''' Created in rp_Load; it is Nothing until then.
    ''' </summary>
    Dim filter As tablix_filter
    ''' <summary>
    ''' Reused for each restored label row; every row gets its own new TextBox instance.
    ''' </summary>
    Dim textbox1 As TextBox

    Private Sub rp_modify_chart_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.MouseEnter
        ' Resets row height to 40 when the mouse enters the panel. New charts start at 35.
        GlacialList1.ItemHeight = 40
        Me.GlacialList1.Refresh()

    End Sub

    Private Sub addgroup1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles addgroup1.Click
        Dim name As String = birptweb.generateobname(public_rpt.PowerbiRptModify.public_chartname, 4)

        name = name & "_" & "SeriesGroup" & (tabgroup1.TabCount + 1)
        add_group(tabgroup1, Nothing, name, Me.datasetname.Text)
    End Sub

    Private Sub delgroup1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles delgroup1.Click
        ' Unlike the other groups, series groups have no minimum, so every tab may be removed.
        If tabgroup1.SelectedTab IsNot Nothing Then
            tabgroup1.Controls.Remove(tabgroup1.SelectedTab)

        End If
    End Sub

    ''' <summary>
    ''' Pushes a dataset change down to every child editor so their field choices follow the
    ''' selected dataset.
    ''' </summary>
    Private Sub datasetname_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles datasetname.SelectedIndexChanged
        If filter IsNot Nothing Then

            filter.datasetname1 = Me.datasetname.Text


            For index1 As Integer = 0 To filter.GlacialList1.Items.Count - 1

                Dim t As Object = filter.GlacialList1.Items(index1).SubItems(0).Control
                t.cbexpress.items.clear()
                ' The report's datasets are re-read once per filter row. Each entry's
                ' item(0).item(1) is a dataset name and item(1) is its field list.
                Dim ob As List(Of Object) = PowerbiRptModify.readDataSets(modify_object.Report)

                For index2 As Integer = 0 To ob.Count - 1
                    If ob.Item(index2).item(0).item(1) = datasetname.Text Then


                        For index3 As Integer = 0 To ob.Item(index2).item(1).count - 1
                            ' Builds a field expression for each field. For example, fields A and
                            ' B give "=Fields!A.Value" and "=Fields!B.Value".
                            t.cbexpress.items.Add("=Fields!" & ob.Item(index2).item(1).item(index3).item(0) & ".Value")
                        Next
                    End If
                Next

            Next
        End If

        ' Every value, category-group and series-group editor, plus each label row's action
        ' editor, takes the new dataset name.
        For Each c As TabPage In tabvalue.TabPages
            Dim p As Object = c.Controls(0)

            p.dataset = datasetname.Text
        Next
        For Each c As TabPage In tabgroup.TabPages
            Dim p As Object = c.Controls(0)
            p.dataset = datasetname.Text
        Next
        For Each c As TabPage In tabgroup1.TabPages
            Dim p As Object = c.Controls(0)
            p.dataset = datasetname.Text
        Next
        For i As Integer = 0 To GlacialList1.Items.Count - 1
            Dim m As Object = Me.GlacialList1.Items(i).SubItems(1).Control
            m.dataset = datasetname.Text

        Next

    End Sub
End Class
