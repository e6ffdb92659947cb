' Fills an RDL chart from a nested list of late-bound rows: chartlist(0) holds the name, the
' dataset and a chart-type code, (1) the filters, (2) the titles, (3) the series, (4) the category
' grouping and (5) the series grouping. savechart sets fixed border, background and palette
' styling itself. It hands filters to modifyfilters, actions to saveaction, expressions to
' getreportexpress and group trees to savechartgroup. The per-series label members end up as
' leaves under the grouping tree built from (5). modifycharttype runs once both hierarchies are in
' place, and the style is attached last.
Imports Microsoft.ReportingServices.RdlObjectModel

Partial Public Class PowerbiRptModify
    Public Shared Function savechart(ByVal chart1 As Chart, ByVal chartlist As List(Of Object)) As Chart
        Dim style1 As New Microsoft.ReportingServices.RdlObjectModel.Style
        Dim border1 As New Microsoft.ReportingServices.RdlObjectModel.Border
        Dim forecolor2 As New ReportExpression(Of ReportColor)
        Dim bkcolor2 As New ReportExpression(Of ReportColor)
        Dim bordertype2 As New ReportExpression(Of BorderStyles)
        Dim width2 As New ReportExpression(Of ReportSize)
        Dim bkGradientType As New ReportExpression(Of BackgroundGradients)
        ' Border and background values are fixed here, and numeric enum values are assigned
        ' directly; no input row affects them.
        forecolor2.Value = New ReportColor With {.Color = Drawing.Color.Gray}
        bkcolor2.Value = New ReportColor(Drawing.Color.Silver)
        bordertype2.Value = 4
        width2.Value = New ReportSize(2, Microsoft.ReportingServices.RdlObjectModel.SizeTypes.Point)
        border1.Color = forecolor2
        border1.Style = bordertype2
        border1.Width = width2
        style1.Border = border1
        style1.BackgroundColor = bkcolor2
        bkGradientType.Value = 3
        style1.BackgroundGradientType = bkGradientType

        style1.Border = border1
        ' chartlist is List(Of Object), so item and count calls here and below are late-bound and
        ' fail at run time if a row lacks that index.
        chart1.Name = chartlist(0).item(1)
        chart1.DataSetName = chartlist(0).item(2)

        Dim tmppat As ChartPalettes
        tmppat = ChartPalettes.BrightPastel
        chart1.Palette = tmppat

        Dim cbs As New ChartBorderSkin
        Dim cbst As New ReportExpression(Of ChartBorderSkinTypes)
        cbst.Value = 1
        cbs.ChartBorderSkinType = cbst
        chart1.ChartBorderSkin = cbs


        chart1 = modifyfilters(chart1, chartlist(1))

        ' When the chart already has titles, only those whose names match an input row are
        ' updated, and unmatched rows are ignored. If two rows share a name, the later row wins.
        ' With no existing titles, every row becomes a new title.
        If (chart1.ChartTitles.Count > 0) Then
            For j As Integer = 0 To chartlist(2).count - 1
                For i As Integer = 0 To chart1.ChartTitles.Count - 1
                    If (chart1.ChartTitles(i).Name = chartlist(2).item(j).item(0)) Then
                        chart1.ChartTitles(i).ActionInfo = saveaction(chartlist(2).item(j).item(2))
                        chart1.ChartTitles(i).Name = chartlist(2).item(j).item(0)
                        Dim chartitle As New ReportExpression
                        chartitle.Expression = chartlist(2).item(j).item(1)
                        chart1.ChartTitles(i).Caption = chartitle

                    End If
                Next
            Next
        Else
            For i1 As Integer = 0 To chartlist(2).count - 1
                Dim tmpcharttitle As New ChartTitle
                tmpcharttitle.ActionInfo = saveaction(chartlist(2).item(i1).item(2))
                tmpcharttitle.Name = chartlist(2).item(i1).item(0)
                Dim tmpchartitle As New ReportExpression
                tmpchartitle.Expression = chartlist(2).item(i1).item(1)
                tmpcharttitle.Caption = tmpchartitle
                chart1.ChartTitles.Add(tmpcharttitle)
            Next
        End If


        Dim ChartData1 As New ChartData
        ' The series hierarchy is rebuilt from scratch, so earlier members do not survive.
        chart1.ChartSeriesHierarchy.ChartMembers.Clear()

        ' Each input row yields one series with exactly one data point; row fields are name, Y
        ' value, tooltip, legend text and action.
        If chartlist(3).count > 0 Then
            For k As Integer = 0 To chartlist(3).count - 1
                Dim chartseries1 As New ChartSeries
                chartseries1.Name = chartlist(3).item(k).item(0)
                Dim chartdatapoint1 As New ChartDataPoint
                chartdatapoint1.ChartDataPointValues.Y = getreportexpress(chartlist(3).item(k).item(1))
                chartdatapoint1.ToolTip = getreportexpress(chartlist(3).item(k).item(2))
                chartseries1.ChartDataPoints.Clear()
                chartseries1.ChartDataPoints.Add(chartdatapoint1)
                Dim charttitlelist As New ChartItemInLegend
                charttitlelist.LegendText = getreportexpress(chartlist(3).item(k).item(3))
                ' For type codes 17 through 26 inclusive, legend text goes on the data point;
                ' otherwise it goes on the series. For example, 20 uses the data point and 27 uses
                ' the series.
                If (chartlist(0).item(3) >= 17 And chartlist(0).item(3) <= 26) Then
                    chartseries1.ChartDataPoints(0).ChartItemInLegend = charttitlelist

                Else
                    chartseries1.ChartItemInLegend = charttitlelist
                End If

                chartseries1.ChartDataPoints(0).ActionInfo = saveaction(chartlist(3).item(k).item(4))
                ChartData1.ChartSeriesCollection.Add(chartseries1)
                Dim charmember1 As New ChartMember
                charmember1.Label = getreportexpress(chartlist(3).item(k).item(0))
                chart1.ChartSeriesHierarchy.ChartMembers.Add(charmember1)
            Next
        Else
            ' With no series rows, a placeholder series with one empty data point and a blank
            ' member keeps the data and the hierarchy non-empty.
            Dim charseries1 As New ChartSeries
            charseries1.Name = "EmptySeriesName"
            Dim chardataportion1 As New ChartDataPoint
            charseries1.ChartDataPoints.Clear()
            charseries1.ChartDataPoints.Add(chardataportion1)
            ChartData1.ChartSeriesCollection.Add(charseries1)
            Dim charmember2 As New ChartMember
            chart1.ChartSeriesHierarchy.ChartMembers.Add(charmember2)
        End If

        chart1.ChartData = ChartData1

        chart1.ChartCategoryHierarchy.ChartMembers.Clear()
        Dim tmpmem As New ChartMember
        Dim count1 As Integer
        count1 = chartlist(4).count / 6
        Dim chartlist_1 As New List(Of Object)
        ' Each element of the fourth entry is copied into a new List(Of Object), which is then
        ' handed to savechartgroup.
        For i As Integer = 0 To chartlist(4).count - 1
            chartlist_1.Add(chartlist(4).item(i))
        Next
        tmpmem = savechartgroup(tmpmem, chartlist_1)
        ' The returned member may be deep in a chain, so Parent links are climbed to reach the top
        ' member, which becomes the sole category root.
        While tmpmem.Parent IsNot Nothing
            tmpmem = tmpmem.Parent
        End While
        chart1.ChartCategoryHierarchy.ChartMembers.Add(tmpmem)
        Dim series1 As New ChartMember
        ' The label members just added are gathered here, so they can be moved under the grouping
        ' tree below.
        For Each cm In chart1.ChartSeriesHierarchy.ChartMembers
            series1.ChartMembers.Add(cm)
        Next

        Dim tmpmem4 As New ChartMember
        count1 = chartlist(5).count / 6
        Dim chartlist_4 As New List(Of Object)
        For i As Integer = 0 To chartlist(5).count - 1
            chartlist_4.Add(chartlist(5).item(i))
        Next
        tmpmem4 = savechartgroup(tmpmem4, chartlist_4)
        ' Descending through first children reaches the deepest group level, where the series
        ' label members are attached as leaves.
        While tmpmem4.ChartMembers.Count > 0
            tmpmem4 = tmpmem4.ChartMembers(0)
        End While

        For Each chmm1 In series1.ChartMembers
            tmpmem4.ChartMembers.Add(chmm1)
        Next
        ' The root is found again so that the whole grouping tree, and not the leaf, replaces the
        ' series hierarchy.
        While tmpmem4.Parent IsNot Nothing
            tmpmem4 = tmpmem4.Parent
        End While

        chart1.ChartSeriesHierarchy.ChartMembers.Clear()
        chart1.ChartSeriesHierarchy.ChartMembers.Add(tmpmem4)
        ' The chart type is applied only after both hierarchies exist, and the style is assigned
        ' after it.
        chart1 = modifycharttype(chart1, chartlist(0).item(3))

        chart1.Style = style1
        Return chart1
    End Function
    

End Class
