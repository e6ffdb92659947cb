' Gathers the gauge panel editor's control values into the shared ob structure and turns it into a
' report definition, either by adding a new gauge panel or by saving over an existing one.
' savedata fills ob(0) with name, dataset, type index and prompt, ob(1) with the filter's object,
' ob(2) with the action list, ob(3) with one entry per GlacialList1 row, and ob(4) with range,
' three scales and pointer. The first toolbar handler calls savedata, passes the result to
' PublishReportDefinition, reloads the body tree and closes the hosting panel; the second only
' closes it.
Imports Rdl = Microsoft.ReportingServices.RdlObjectModel
Imports public_rpt.PowerbiRptModify


Partial Public Class rp_modify_gaugepanel
    Inherits System.Windows.Forms.UserControl

    Public Function savedata() As Rdl.Report
        ob(0).item(1) = gaugename.Text
        ob(0).item(2) = datasetname.Text
        ob(0).item(3) = [type].SelectedIndex
        ob(0).item(4) = gaugeprompt.Text
        filter.savedata()
        ob(1) = filter.object1
        ' The action control's click handler is called directly so that its logic runs before
        ' addaction.ob is read.
        addaction.Button5_Click(Nothing, Nothing)
        If addaction.ob.Count > 1 Then
            ' When the first two entries are both Nothing they are removed as a pair. A list with
            ' only one entry is left as it is.
            If addaction.ob(0) = Nothing And addaction.ob(1) = Nothing Then
                addaction.ob.RemoveAt(0)
                addaction.ob.RemoveAt(0)
            End If
        End If
        ob(2) = addaction.ob
        For i As Integer = 0 To GlacialList1.Items.Count - 1
            Dim c As Object = GlacialList1.Items(i).SubItems(1).Control
            Dim d As Object = GlacialList1.Items(i).SubItems(0).Control
            If c.listobject.count > 1 Then
                If c.listobject.item(0) = Nothing And c.listobject.item(1) = Nothing Then
                    c.listobject.removeat(0)
                    c.listobject.removeat(0)
                End If
            End If

            ' When ob(3) already has entries, row i overwrites entry i in place, so ob(3) must
            ' hold at least as many entries as the grid has rows. Otherwise each row appends a new
            ' three-item list. Both paths use the same order: 0 row text, 1 TextBox1 text, 2
            ' listobject.
            If ob(3).count > 0 Then
                ob(3).item(i).item(2) = c.listobject
                ob(3).item(i).item(0) = d.text
                ob(3).item(i).item(1) = c.TextBox1.text
            Else
                Dim p As New List(Of Object)
                p.Add(d.text)
                p.Add(c.TextBox1.text)
                p.Add(c.listobject)
                ob(3).Add(p)
            End If
        Next

        ob(4).item(0).item(0) = minvalue.Text
        ob(4).item(0).item(1) = maxvalue.Text
        ' The scale list is cleared and rebuilt on every save. It always ends with three entries
        ' of five items each: name, start, end, fill and prompt.
        ob(4).item(1).clear()
        For i As Integer = 0 To 2 Step 1
            If i = 0 Then
                Dim scale As New List(Of Object)
                scale.Add(scalename.Text)
                scale.Add(startvalue.Text)
                scale.Add(endvalue.Text)
                ' The fill is the selected item when one is chosen, otherwise the typed text.
                If scalefill.SelectedItem = Nothing Then
                    scale.Add(scalefill.Text)
                Else
                    scale.Add(scalefill.SelectedItem)
                End If
                scale.Add(scaleprompt.Text)
                ob(4).item(1).add(scale)
            ElseIf i = 1 Then
                Dim scale As New List(Of Object)
                scale.Add(scalename2.Text)
                scale.Add(startvalue2.Text)
                scale.Add(endvalue2.Text)
                If scalefill2.SelectedItem = Nothing Then
                    scale.Add(scalefill2.Text)
                Else
                    scale.Add(scalefill2.SelectedItem)
                End If
                scale.Add(scaleprompt2.Text)
                ob(4).item(1).add(scale)
            ElseIf i = 2 Then
                Dim scale As New List(Of Object)
                scale.Add(scalename3.Text)
                scale.Add(startvalue3.Text)
                scale.Add(endvalue3.Text)
                If scalefill3.SelectedItem = Nothing Then
                    scale.Add(scalefill3.Text)
                Else
                    scale.Add(scalefill3.SelectedItem)
                End If

                scale.Add(scaleprompt3.Text)
                ob(4).item(1).add(scale)
            End If
        Next

        ob(4).item(2).item(0) = pointname.Text
        ob(4).item(2).item(1) = pointvalue.Text
        If pointfill.SelectedItem = Nothing Then
            ob(4).item(2).item(2) = pointfill.Text
        Else
            ob(4).item(2).item(2) = pointfill.SelectedItem
        End If

        ob(4).item(2).item(3) = pointprompt.Text
        Dim result As Rdl.Report
        result = New Rdl.Report
        ' No treenode means a new panel. Type index 0 adds with 2 and index 1 with 3. Any other
        ' index returns the empty Report created above.
        If treenode Is Nothing Then
            If ob(0).item(3) = 0 Then
                result = public_rpt.PowerbiRptModify.addgaugepanel(modify_object.report, public_path, 2, ob)
            ElseIf ob(0).item(3) = 1 Then
                result = public_rpt.PowerbiRptModify.addgaugepanel(modify_object.report, public_path, 3, ob)
            End If
        Else
            result = public_rpt.PowerbiRptModify.savegaugepanel(modify_object.report, ob)
        End If
        Return result
    End Function


    Public Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        Dim rd As Rdl.Report
        rd = savedata()
        ' The publish and tree reload run only when savedata returned a report.
        If rd IsNot Nothing Then
            public_rpt.PowerbiRptModify.PublishReportDefinition(modify_object.rs, rd, modify_object.reportpath)
            modify_object.report = rd
            modify_object.bodylist = public_rpt.PowerbiRptModify.readbody(rd)
            modify_object.loadreportbody(modify_object.bodysNode)
            modify_object.bodysNode.Expand()
        End If
        ' The editor's container is removed from its own parent whether or not a report was
        ' produced.
        Parent.Parent.Controls.Remove(Parent)
    End Sub

    ''' <summary>
    ''' Closes the editor without saving.
    ''' </summary>
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        Parent.Parent.Controls.Remove(Parent)
    End Sub

End Class
