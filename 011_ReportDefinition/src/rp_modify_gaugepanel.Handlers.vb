' Handlers of rp_modify_gaugepanel's expression buttons, tab, dataset box and mouse events.
' Each "编辑" button edits the expression of the box beside it (as rp_addcbvalues does);
' the others follow rp_modify_chart's handlers of the same names.
Partial Public Class rp_modify_gaugepanel

    ''' <summary>
    ''' Each of the 18 buttons in the Handles list has a Case here, so target is always set. The
    ''' pairs of the second and third ranges are wired in reverse: Button6 edits the start value and
    ''' Button5 the end value, and Button8 and Button7 do the same for the third range. sender is
    ''' Object, so sender.Name is resolved late-bound.
    ''' </summary>
    Private Sub EditButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click, Button2.Click, Button3.Click, Button4.Click, Button5.Click, Button6.Click, Button7.Click, Button8.Click, Button9.Click, Button12.Click, Button13.Click, Button14.Click, Button15.Click, Button16.Click, Button17.Click, Button18.Click, Button19.Click, Button20.Click
        Dim target As Control = Nothing
        Select Case sender.Name
            Case "Button1" : target = minvalue
            Case "Button2" : target = maxvalue
            Case "Button3" : target = startvalue
            Case "Button4" : target = endvalue
            Case "Button12" : target = scalefill
            Case "Button17" : target = scaleprompt
            Case "Button6" : target = startvalue2
            Case "Button5" : target = endvalue2
            Case "Button13" : target = scalefill2
            Case "Button18" : target = scaleprompt2
            Case "Button8" : target = startvalue3
            Case "Button7" : target = endvalue3
            Case "Button14" : target = scalefill3
            Case "Button19" : target = scaleprompt3
            Case "Button9" : target = pointvalue
            Case "Button15" : target = pointfill
            Case "Button20" : target = pointprompt
            Case "Button16" : target = gaugeprompt
        End Select
        ' The dataset passed is whatever datasetname shows now, so the editor offers the fields of
        ' the dataset currently chosen.
        biform.showvalue(target, reportnode, datasetname.Text)
    End Sub

    ''' <summary>
    ''' This runs on both MouseEnter and MouseMove. It sets the row height back to 35, the height
    ''' rp_Load uses for the action rows, and repaints so the hosted text boxes and action labels
    ''' fit their rows.
    ''' </summary>
    Private Sub rp_modify_gaugepanel_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.MouseEnter, MyBase.MouseMove
        GlacialList1.ItemHeight = 35
        GlacialList1.Refresh()
    End Sub

    Private Sub TabPage1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TabPage1.Click
        ' filter is Nothing until rp_Load creates it, so a click before the first load does
        ' nothing.
        If filter IsNot Nothing Then filter.GlacialList1.Refresh()
    End Sub

    ''' <summary>
    ''' A dataset change is pushed to three places: the embedded filter's expression lists, the
    ''' action tab, and the gauge_label_action of each action row.
    ''' </summary>
    Private Sub datasetname_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles datasetname.SelectedIndexChanged
        If filter IsNot Nothing Then
            filter.datasetname1 = datasetname.Text
            ' Each dataset entry holds its name at item(0).item(1) and its fields in item(1), and
            ' a field's name is at item(0). A field named Amount becomes "=Fields!Amount.Value".
            Dim sets As List(Of Object) = PowerbiRptModify.readDataSets(modify_object.Report)
            For i As Integer = 0 To filter.GlacialList1.Items.Count - 1
                Dim t As Object = filter.GlacialList1.Items(i).SubItems(0).Control
                ' The list is cleared first so the fields of the previous dataset don't remain. If
                ' no dataset matches the name, the list stays empty.
                t.cbexpress.items.clear()
                For Each ds As Object In sets
                    If ds.item(0).item(1) = datasetname.Text Then
                        For Each f As Object In ds.item(1)
                            t.cbexpress.items.Add("=Fields!" & f.item(0) & ".Value")
                        Next
                    End If
                Next
            Next
        End If
        If addaction IsNot Nothing Then addaction.dataset = datasetname.Text
        For i As Integer = 0 To GlacialList1.Items.Count - 1
            ' Subitem 1 of each row hosts the gauge_label_action that rp_Load placed there, and
            ' its dataset is set late-bound.
            Dim m As Object = GlacialList1.Items(i).SubItems(1).Control
            m.dataset = datasetname.Text
        Next
    End Sub
End Class
