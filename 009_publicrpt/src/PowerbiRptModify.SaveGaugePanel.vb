' Rebuilds a report gauge panel from a positional nested list: it sets the name, dataset and
' filters, swaps any existing gauges for one radial or linear gauge loaded from a template, then
' fills in labels, scale bounds, scale ranges and the first pointer. In gaugelist, entry 0 holds
' header values (name at 1, dataset at 2, gauge kind at 3, tooltip at 4), entry 1 the filters,
' entry 2 the action, entry 3 the labels and entry 4 the scale and pointer data. The template
' loaders, modifyfilters and saveaction are shared helpers of the partial class, and each loader
' is passed public_path.
Imports Microsoft.ReportingServices.RdlObjectModel

Partial Public Class PowerbiRptModify
    Public Shared Function savegaugepanel(ByVal GaugePanel1 As GaugePanel, ByVal gaugelist As List(Of Object)) As GaugePanel
        GaugePanel1.Name = gaugelist(0).item(1)
        GaugePanel1.DataSetName = gaugelist(0).item(2)
        ' The panel returned by modifyfilters replaces the local reference, so all later edits
        ' apply to that returned object.
        GaugePanel1 = modifyfilters(GaugePanel1, gaugelist(1))
        Dim rdOBJ As New Object
        Dim scale1 As New Object
        Dim ptr1 As New Object
        ' Both gauge collections are cleared, so the panel ends up holding only the single gauge
        ' added below.
        GaugePanel1.RadialGauges.Clear()
        GaugePanel1.LinearGauges.Clear()
        ' Only kinds 0 (radial) and 1 (linear) are handled, and the steps after this block rely on
        ' one branch having set rdOBJ, scale1 and ptr1.
        If gaugelist(0).item(3) = 0 Then
            rdOBJ = GetRadialGauge(public_path)
            GaugePanel1.RadialGauges.Add(rdOBJ)
            ' The new scale is replaced at once by the template's first scale, and the pointer
            ' likewise by that scale's first pointer. The template must therefore supply at least
            ' one scale with one pointer.
            scale1 = New RadialScale : scale1 = rdOBJ.GaugeScales.Item(0)
            ptr1 = New RadialPointer : ptr1 = scale1.GaugePointers(0)
        ElseIf gaugelist(0).item(3) = 1 Then
            rdOBJ = GetLinearGauge(public_path)
            GaugePanel1.LinearGauges.Add(rdOBJ)
            scale1 = New LinearScale : scale1 = rdOBJ.GaugeScales.Item(0)
            ptr1 = New LinearPointer : ptr1 = scale1.GaugePointers(0)
        End If

        rdOBJ.ActionInfo = saveaction(gaugelist(2))
        ' If the panel already has labels, only those whose name matches an entry in gaugelist(3)
        ' are rebuilt in place at the same index, and unmatched entries are skipped. Otherwise
        ' every entry is appended.
        If GaugePanel1.GaugeLabels.Count > 0 Then
            For i As Integer = 0 To gaugelist(3).count - 1
                For j As Integer = 0 To GaugePanel1.GaugeLabels.Count - 1
                    If GaugePanel1.GaugeLabels(j).Name = gaugelist(3).item(i).item(0) Then
                        Dim label1 As New GaugeLabel
                        If gaugelist(0).item(3) = 0 Then
                            label1 = GetRadialGaugelabel(public_path)
                            ' ParentItem ties the label to the gauge added above, which is the
                            ' only one left after the clear.
                            label1.ParentItem = "RadialGauges." + GaugePanel1.RadialGauges(0).Name
                        Else
                            label1 = GetLinearGaugelabel(public_path)
                            label1.ParentItem = "LinearGauges." + GaugePanel1.LinearGauges(0).Name
                        End If
                        ' Each label entry holds its name at 0, text expression at 1 and action
                        ' data at 2.
                        label1.ActionInfo = saveaction(gaugelist(3).item(i).item(2))
                        label1.Name = gaugelist(3).item(i).item(0)
                        Dim _expr1 As New ReportExpression
                        _expr1.Expression = gaugelist(3).item(i).item(1)
                        label1.Text = _expr1
                        GaugePanel1.GaugeLabels(j) = label1
                    End If
                Next
            Next
        Else
            For i As Integer = 0 To gaugelist(3).count - 1
                Dim label1 As New GaugeLabel
                If gaugelist(0).item(3) = 0 Then
                    label1 = GetRadialGaugelabel(public_path)
                    label1.ParentItem = "RadialGauges." + GaugePanel1.RadialGauges(0).Name
                Else
                    label1 = GetLinearGaugelabel(public_path)
                    label1.ParentItem = "LinearGauges." + GaugePanel1.LinearGauges(0).Name
                End If
                label1.ActionInfo = saveaction(gaugelist(3).item(i).item(2))
                label1.Name = gaugelist(3).item(i).item(0)
                Dim _expr1 As New ReportExpression
                _expr1.Expression = gaugelist(3).item(i).item(1)
                label1.Text = _expr1
                GaugePanel1.GaugeLabels.Add(label1)
            Next
        End If
        rdOBJ.ToolTip = gaugelist(0).item(4)
        ' The tooltip is set from the header's index 4, wrapped as a report expression.
        Dim _expr0 As New ReportExpression
        _expr0.Expression = gaugelist(0).item(4)
        rdOBJ.ToolTip = _expr0

        scale1.ActionInfo = saveaction(gaugelist(2))
        Dim expr1 As New ReportExpression
        Dim expr2 As New ReportExpression
        ' Entry 4 item 0 carries the scale minimum at 0 and maximum at 1, both kept as
        ' expressions.
        expr1.Expression = gaugelist(4).item(0).item(0)
        expr2.Expression = gaugelist(4).item(0).item(1)
        Dim gaugeinput1 As New GaugeInputValue
        Dim gaugeinput2 As New GaugeInputValue
        gaugeinput1.Value = expr1
        gaugeinput2.Value = expr2
        scale1.MinimumValue = gaugeinput1
        scale1.MaximumValue = gaugeinput2
        ' Each range entry overwrites the template range at the same index k, so the template must
        ' have at least as many ranges as there are entries. Fields are the name at 0, start at 1,
        ' end at 2, color at 3 and tooltip at 4.
        For k As Integer = 0 To gaugelist(4).item(1).Count - 1
            Dim scale22 As ScaleRange
            scale22 = scale1.ScaleRanges(k)
            scale22.Name = "ranges" & k
            scale22.Name = gaugelist(4).item(1).item(k).item(0)
            Dim startexpr1 As New ReportExpression
            Dim endexpr1 As New ReportExpression
            startexpr1.Expression = gaugelist(4).item(1).item(k).item(1)
            endexpr1.Expression = gaugelist(4).item(1).item(k).item(2)
            Dim gaugeinputstart1 As New GaugeInputValue
            Dim gaugeinputend1 As New GaugeInputValue
            gaugeinputstart1.Value = startexpr1
            gaugeinputend1.Value = endexpr1
            scale22.StartValue = gaugeinputstart1
            scale22.EndValue = gaugeinputend1
            Dim rangetmp As Object = gaugelist(4).item(1).item(k).item(3)
            Dim bgcolor1 As New ReportExpression(Of ReportColor)
            ' A String color such as "=Fields!C.Value" is stored as an expression, and any other
            ' value is assigned to ReportColor.Color. Nothing leaves the background color
            ' expression unset.
            If rangetmp IsNot Nothing Then
                If rangetmp.GetType.Name = "String" Then
                    bgcolor1.Expression = gaugelist(4).item(1).item(k).item(3)
                Else
                    Dim color3 As New ReportColor
                    color3.Color = gaugelist(4).item(1).item(k).item(3)
                    bgcolor1.Value = color3
                End If
            End If
            Dim backgrdcolor As New Style
            backgrdcolor.BackgroundColor = bgcolor1
            scale22.Style = backgrdcolor
            Dim tooltip1 As New ReportExpression
            tooltip1.Expression = gaugelist(4).item(1).item(k).item(4)
            scale22.ToolTip = tooltip1
        Next
        ' The pointer entry holds the name at 0, the input value expression at 1, the color at 2
        ' and the tooltip at 3.
        ptr1.Name = gaugelist(4).item(2).item(0)
        Dim gaugeinputvalue1 As New GaugeInputValue
        Dim _expr3 As New ReportExpression
        _expr3.Expression = gaugelist(4).item(2).item(1)
        gaugeinputvalue1.Value = _expr3
        ptr1.GaugeInputValue = gaugeinputvalue1
        Dim _color1 As Object = gaugelist(4).item(2).item(2)
        Dim bgcolor4 As New ReportExpression(Of ReportColor)
        ' The same color rule applies as for scale ranges: a String becomes an expression, other
        ' values become a ReportColor.
        If _color1 IsNot Nothing Then
            If _color1.GetType.Name = "String" Then
                bgcolor4.Expression = gaugelist(4).item(2).item(2)
            Else
                Dim color3 As New ReportColor
                color3.Color = gaugelist(4).item(2).item(2)
                bgcolor4.Value = color3
            End If
        End If
        Dim grd1 As New Style
        grd1.BackgroundColor = bgcolor4
        ptr1.Style = grd1
        Dim _tooltip1 As New ReportExpression
        _tooltip1.Expression = gaugelist(4).item(2).item(3)
        ptr1.ToolTip = _tooltip1

        ' Returns the panel as modifyfilters returned it, with all of the edits above applied.
        Return GaugePanel1
    End Function
End Class
