' Copies the settings of gauge, chart and tablix design controls into the nested object lists that
' describe each report item, and returns the updated lists. savegauge fills a list passed in by
' the caller. Slot 0 holds the header, 3 the label entry and 4 the scale ranges and pointer. The
' chart and tablix routines instead write into the control's own object1 list and return that
' list. Each routine indexes into positions that must already exist, so the lists need their
' expected shape before the call.
Partial Public Class rp_design
    Inherits System.Windows.Forms.Form

    Public ob As List(Of Object)
    Friend WithEvents scalefill As System.Windows.Forms.ComboBox
    Friend WithEvents pointfill As System.Windows.Forms.ComboBox
    Friend WithEvents scalefill3 As System.Windows.Forms.ComboBox
    Friend WithEvents scalefill2 As System.Windows.Forms.ComboBox

    Public Overloads Function savegauge(ByVal rp_gauge1 As rp_gauge.rp_gauge, ByVal ob As List(Of Object)) As List(Of Object)
        Dim total As New List(Of Object)
        ' Header slot: item 0 is left as is; items 1–4 get name, dataset, a type flag and the
        ' tooltip.
        ob(0).item(1) = rp_gauge1.Name
        ob(0).item(2) = rp_gauge1.数据集
        ' Only this exact type string yields flag 1; any other value, including empty, yields 0.
        If rp_gauge1.类型 = "温度计" Then
            ob(0).item(3) = 1
        Else
            ob(0).item(3) = 0
        End If
        ob(0).item(4) = rp_gauge1.提示
        ob(1) = rp_gauge1.ob(1)
        ' When a list holds more than one entry and its first two are both Nothing, that leading
        ' pair is dropped before it is stored. The gauge's own list is changed too.
        If rp_gauge1.ob(2).count > 1 Then
            If rp_gauge1.ob(2).item(0) = Nothing And rp_gauge1.ob(2).item(1) = Nothing Then
                rp_gauge1.ob(2).RemoveAt(0)
                rp_gauge1.ob(2).RemoveAt(0)
            End If
        End If
        ob(2) = rp_gauge1.ob(2)
        If rp_gauge1.ob(3).item(0).item(2).count > 1 Then
            If rp_gauge1.ob(3).item(0).item(2).item(0) = Nothing And rp_gauge1.ob(3).item(0).item(2).item(1) = Nothing Then
                rp_gauge1.ob(3).item(0).item(2).removeat(0)
                rp_gauge1.ob(3).item(0).item(2).removeat(0)
            End If
        End If

        Dim temp1 As New List(Of Object)
        ' Keeps the existing label name when there is one; otherwise a new name is generated from
        ' the shared textbox name.
        If rp_gauge1.ob(3).item(0).count > 0 Then
            temp1.Add(rp_gauge1.ob(3).item(0).item(0))
        Else
            temp1.Add(birptweb.generateobname(public_rpt.PowerbiRptModify.public_textboxname, 1))
        End If
        temp1.Add(rp_gauge1.标签值)
        temp1.Add(rp_gauge1.ob(3).item(0).item(2))
        ob(3).clear()
        ob(3).Add(temp1)

        ob(4).item(0).item(0) = rp_gauge1.最小值
        ob(4).item(0).item(1) = rp_gauge1.最大值
        ' The range list is cleared and rebuilt as exactly three entries in order red, yellow,
        ' green. Each entry holds name, start, end, fill and tooltip.
        ob(4).item(1).clear()

        For i1 As Integer = 0 To 2
            If i1 = 0 Then
                Dim temp_v As New List(Of Object)
                temp_v.Add(rp_gauge1.名称_红)
                ' Red's bounds depend on which threshold is higher. With min 0, max 100, red 30,
                ' green 70, red spans 0–30; with red 70 and green 30 it spans 70–100. A
                ' non-numeric threshold falls back to the min–red span.
                If IsNumeric(rp_gauge1.阀值_绿) And IsNumeric(rp_gauge1.阀值_红) Then
                    If CDbl(rp_gauge1.阀值_绿) >= CDbl(rp_gauge1.阀值_红) Then
                        temp_v.Add(rp_gauge1.最小值)
                        temp_v.Add(rp_gauge1.阀值_红)
                    Else
                        temp_v.Add(rp_gauge1.阀值_红)
                        temp_v.Add(rp_gauge1.最大值)
                    End If
                Else
                    temp_v.Add(rp_gauge1.最小值)
                    temp_v.Add(rp_gauge1.阀值_红)

                End If

                ' A fill picked in the combo box overrides the stored fill value; no selection
                ' (index −1) keeps the stored value.
                If rp_gauge1.scalefill.SelectedIndex < 0 Then
                    temp_v.Add(rp_gauge1.填充_红)
                Else
                    temp_v.Add(rp_gauge1.scalefill.SelectedItem)
                End If

                temp_v.Add(rp_gauge1.提示_红)
                ob(4).item(1).add(temp_v)
            ElseIf i1 = 1 Then
                Dim temp_v As New List(Of Object)
                temp_v.Add(rp_gauge1.名称_黄)
                ' Yellow always runs from the red threshold to the green one, whichever is larger.
                temp_v.Add(rp_gauge1.阀值_红)
                temp_v.Add(rp_gauge1.阀值_绿)

                If rp_gauge1.scalefill2.SelectedIndex < 0 Then
                    temp_v.Add(rp_gauge1.填充_黄)
                Else
                    temp_v.Add(rp_gauge1.scalefill2.SelectedItem)
                End If


                temp_v.Add(rp_gauge1.提示_黄)
                ob(4).item(1).add(temp_v)
            ElseIf i1 = 2 Then
                Dim temp_v As New List(Of Object)
                temp_v.Add(rp_gauge1.名称_绿)
                ' Green mirrors red: 70–100 for red 30, green 70, or 0–30 for red 70, green 30.
                ' Non-numeric thresholds give green–max.
                If IsNumeric(rp_gauge1.阀值_绿) And IsNumeric(rp_gauge1.阀值_红) Then
                    If CDbl(rp_gauge1.阀值_绿) >= CDbl(rp_gauge1.阀值_红) Then
                        temp_v.Add(rp_gauge1.阀值_绿)
                        temp_v.Add(rp_gauge1.最大值)
                    Else
                        temp_v.Add(rp_gauge1.最小值)
                        temp_v.Add(rp_gauge1.阀值_绿)
                    End If
                Else
                    temp_v.Add(rp_gauge1.阀值_绿)
                    temp_v.Add(rp_gauge1.最大值)
                End If

                If rp_gauge1.scalefill3.SelectedIndex < 0 Then
                    temp_v.Add(rp_gauge1.填充_绿)
                Else
                    temp_v.Add(rp_gauge1.scalefill3.SelectedItem)
                End If

                temp_v.Add(rp_gauge1.提示_绿)
                ob(4).item(1).add(temp_v)
            End If

        Next

        ' Pointer slot: name, value, fill (combo choice first) and tooltip.
        ob(4).item(2).item(0) = rp_gauge1.指针名称
        ob(4).item(2).item(1) = rp_gauge1.值

        If rp_gauge1.pointfill.SelectedIndex < 0 Then
            ob(4).item(2).item(2) = rp_gauge1.填充
        Else
            ob(4).item(2).item(2) = rp_gauge1.pointfill.SelectedItem
        End If
        ob(4).item(2).item(3) = rp_gauge1.提示

        Dim report1 As New Microsoft.ReportingServices.RdlObjectModel.Report
        Return ob
    End Function

    Public Overloads Function savechartdesign(ByVal rp_chart1 As rp_chart.rp_chart) As List(Of Object)
        ' Writes into the chart's own list and returns that same list, not a new one.
        rp_chart1.object1(0).item(0) = "Chart"
        rp_chart1.object1(0).item(1) = rp_chart1.Name
        rp_chart1.object1(0).item(2) = rp_chart1.A数据集
        rp_chart1.object1(2).item(0).item(1) = rp_chart1.A标签值
        Return rp_chart1.object1
    End Function

    ''' <summary>
    ''' Only the name and dataset are refreshed; the rest of object1 is returned unchanged.
    ''' </summary>
    Public Overloads Function savetablixdesign(ByVal rp_tablix1 As rp_tablix.rp_tablix) As List(Of Object)
        rp_tablix1.object1(0).item(1) = rp_tablix1.Name
        rp_tablix1.object1(0).item(2) = rp_tablix1.数据集
        Return rp_tablix1.object1
    End Function
End Class
