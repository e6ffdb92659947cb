' Reads charts and gauge panels from an RDL report object model into nested untyped lists, and
' restyles chart series from an integer style code. Each reader returns a positional list. Its
' first element is a string list tagged with the item kind, name and dataset, and the later
' elements are sub-lists built by getfilters, getaction, getcharttype and getchartgroup.
' modifycharttype sends a code to bar, line, pie or area styling, and bar and area share
' modifycharttype_12. getcharttype_12 maps a chart's 3D, subtype and custom property settings back
' to a code from 0 to 10. correctdataset renames dataset references in place, and readchart relies
' on the shared chartgroup and count members.
Partial Public Class PowerbiRptModify
    ''' <summary>
    ''' Walks only the direct children of the report body and keeps those whose runtime type name is
    ''' exactly "Chart". Each match adds one readchart list in body order, so a body without charts
    ''' yields an empty list.
    ''' </summary>
    Public Shared Function readbody_chart(ByVal m_report As Microsoft.ReportingServices.RdlObjectModel.Report) As List(Of Object)
        Dim list_rpt As New List(Of Object)
        For i = 0 To m_report.Body.ReportItems.Count - 1
            Dim list_chart As New List(Of Object)
            If m_report.Body.ReportItems(i).GetType().Name = "Chart" Then
                Dim c_chart As Microsoft.ReportingServices.RdlObjectModel.Chart = m_report.Body.ReportItems(i)
                list_chart = readchart(c_chart)
                list_rpt.Add(list_chart)
            End If
        Next
        Return list_rpt
    End Function

    ''' <summary>
    ''' Changes DataSetName in place on each direct body item of type Tablix, GaugePanel or Chart
    ''' whose DataSetName equals olddatasetname. Other item types and items nested inside containers
    ''' are not visited, and nothing is returned.
    ''' </summary>
    Public Shared Sub correctdataset(ByVal m_report As Microsoft.ReportingServices.RdlObjectModel.Report, ByVal olddatasetname As String, ByVal newdatasetname As String)
        Dim list_rpt As New List(Of Object)
        For i = 0 To m_report.Body.ReportItems.Count - 1
            If m_report.Body.ReportItems(i).GetType().Name = "Tablix" Then
                Dim c_tablix As Microsoft.ReportingServices.RdlObjectModel.Tablix = m_report.Body.ReportItems(i)
                If c_tablix.DataSetName = olddatasetname Then
                    c_tablix.DataSetName = newdatasetname
                End If
            ElseIf m_report.Body.ReportItems(i).GetType().Name = "Textbox" Then
                Continue For
            ElseIf m_report.Body.ReportItems(i).GetType().Name = "GaugePanel" Then
                Dim c_GaugePanel As Microsoft.ReportingServices.RdlObjectModel.GaugePanel = m_report.Body.ReportItems(i)
                If c_GaugePanel.DataSetName = olddatasetname Then
                    c_GaugePanel.DataSetName = newdatasetname
                End If
            ElseIf m_report.Body.ReportItems(i).GetType().Name = "Chart" Then
                Dim c_chart As Microsoft.ReportingServices.RdlObjectModel.Chart = m_report.Body.ReportItems(i)
                If c_chart.DataSetName = olddatasetname Then
                    c_chart.DataSetName = newdatasetname
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns five elements: para, page filters, actions of the first gauge, the label list and
    ''' the bar list. When the panel has neither radial nor linear gauges, para holds only kind,
    ''' name and dataset, and the action, label and bar lists stay empty, so consumers must not
    ''' assume fixed inner lengths.
    ''' </summary>
    Public Shared Function readgaugepanel(ByVal GaugePanel1 As Microsoft.ReportingServices.RdlObjectModel.GaugePanel) As List(Of Object)
        Dim list_rpt As New List(Of Object)
        Dim p_name = GaugePanel1.Name
        Dim ds_name = GaugePanel1.DataSetName
        Dim list_tooltip As New List(Of Object)
        Dim list_bar As New List(Of Object)
        Dim list_action As New List(Of Object)
        Dim list_pagehide = getfilters(GaugePanel1)
        Dim para = New List(Of String)
        para.Add("GaugePanel")
        para.Add(p_name)
        para.Add(ds_name)
        Dim g = New Object
        ' Radial gauges win when both kinds exist. para then gets "0" for radial or "1" for
        ' linear, followed by the first gauge's tooltip expression, which makes para five strings
        ' long in this branch.
        If GaugePanel1.RadialGauges.Count > 0 Or GaugePanel1.LinearGauges.Count > 0 Then
            If GaugePanel1.RadialGauges.Count > 0 Then
                g = GaugePanel1.RadialGauges
                para.Add("0")
            ElseIf GaugePanel1.LinearGauges.Count > 0 Then
                g = GaugePanel1.LinearGauges
                para.Add("1")
            End If

            ' Only the first gauge of the chosen kind is read. Because g is declared as Object,
            ' Item, ToolTip and GaugeScales are resolved late-bound at run time.
            para.Add(g.Item(0).ToolTip.Expression)
            list_action = getaction(g.Item(0))
            ' Each gauge label becomes its name, its text expression and its own action list.
            ' These entries collect in list_tooltip, which fills the fourth slot of the result.
            For i = 0 To GaugePanel1.GaugeLabels.Count - 1
                Dim point = New List(Of Object)
                Dim pointaction = New List(Of Object)
                pointaction = getaction(GaugePanel1.GaugeLabels(i))
                point.Add(GaugePanel1.GaugeLabels(i).Name)
                point.Add(GaugePanel1.GaugeLabels(i).Text.Expression)
                point.Add(pointaction)
                list_tooltip.Add(point)
            Next
            Dim list_maxmin = New List(Of Object)
            Dim list_range = New List(Of Object)
            Dim list_barset = New List(Of Object)
            Dim scale As Microsoft.ReportingServices.RdlObjectModel.GaugeScale
            Dim list_rangeset As List(Of Object)
            ' Only the first scale of the first gauge is read, and its minimum and maximum
            ' expressions form the first entry of list_bar.
            scale = g.item(0).GaugeScales.item(0)
            list_maxmin.Add(scale.MinimumValue.Value.Expression)
            list_maxmin.Add(scale.MaximumValue.Value.Expression)
            ' Each scale range becomes name, start expression, end expression, color and tooltip
            ' expression, in that order.
            For j = 0 To scale.ScaleRanges.Count - 1
                list_rangeset = New List(Of Object)
                list_rangeset.Add(scale.ScaleRanges(j).Name)
                list_rangeset.Add(scale.ScaleRanges(j).StartValue.Value.Expression)
                list_rangeset.Add(scale.ScaleRanges(j).EndValue.Value.Expression)
                ' A background color given as an expression is stored as the expression text;
                ' otherwise the literal color value is stored. The color slot can therefore hold
                ' either form, and the pointer color below follows the same rule.
                If scale.ScaleRanges(j).Style.BackgroundColor.Expression IsNot Nothing Then
                    Dim backc As New Microsoft.ReportingServices.RdlObjectModel.ReportColor
                    list_rangeset.Add(scale.ScaleRanges(j).Style.BackgroundColor.Expression)
                Else
                    list_rangeset.Add(scale.ScaleRanges(j).Style.BackgroundColor.Value.Color)
                End If
                list_rangeset.Add(scale.ScaleRanges(j).ToolTip.Expression)
                list_range.Add(list_rangeset)
            Next
            ' Only the first pointer of the scale is read, giving name, input value expression,
            ' color and tooltip expression.
            list_barset.Add(scale.GaugePointers(0).Name)
            list_barset.Add(scale.GaugePointers(0).GaugeInputValue.Value.Expression)
            If scale.GaugePointers(0).Style.BackgroundColor.Expression IsNot Nothing Then
                Dim backc As New Microsoft.ReportingServices.RdlObjectModel.ReportColor
                list_barset.Add(scale.GaugePointers(0).Style.BackgroundColor.Expression)
            Else
                list_barset.Add(scale.GaugePointers(0).Style.BackgroundColor.Value.Color)
            End If
            list_barset.Add(scale.GaugePointers(0).ToolTip.Expression)
            ' Consumers rely on this order: list_bar is min/max first, then the ranges, then the
            ' pointer.
            list_bar.Add(list_maxmin)
            list_bar.Add(list_range)
            list_bar.Add(list_barset)
        End If
        list_rpt.Add(para)
        list_rpt.Add(list_pagehide)
        list_rpt.Add(list_action)
        list_rpt.Add(list_tooltip)
        list_rpt.Add(list_bar)

        Return list_rpt
    End Function

    ''' <summary>
    ''' Returns six elements: para, page filters, titles, series, category group and series group.
    ''' para is "Chart", the name, the dataset and the getcharttype result.
    ''' </summary>
    Public Shared Function readchart(ByVal chart1 As Microsoft.ReportingServices.RdlObjectModel.Chart) As List(Of Object)
        Dim list_rpt As New List(Of Object)
        Dim c_name = chart1.Name
        Dim ds_name = chart1.DataSetName
        Dim list_title As New List(Of Object)
        Dim list_action As New List(Of Object)
        Dim list_series As New List(Of Object)
        Dim list_catergroup As New List(Of Object)
        Dim list_serigroup As New List(Of Object)

        Dim list_pagehide = getfilters(chart1)

        Dim para = New List(Of String)
        para.Add("Chart")
        para.Add(c_name)
        para.Add(ds_name)

        para.Add(getcharttype(chart1))

        ' Each title becomes its name, its caption expression and its own action list.
        For i = 0 To chart1.ChartTitles.Count - 1
            Dim title As New List(Of Object)
            title.Add(chart1.ChartTitles(i).Name)
            title.Add(chart1.ChartTitles(i).Caption.Expression)
            Dim titleaction = New List(Of Object)
            titleaction = getaction(chart1.ChartTitles(i))
            title.Add(titleaction)
            list_title.Add(title)
        Next
        ' Per series, only the first data point is read, giving name, Y value expression, tooltip
        ' expression, legend text or Nothing, and that data point's actions. Each series must
        ' therefore have at least one data point, since ChartDataPoints(0) is read
        ' unconditionally.
        For Each serie As Microsoft.ReportingServices.RdlObjectModel.ChartSeries In chart1.ChartData.ChartSeriesCollection
            Dim sserie = New List(Of Object)
            sserie.Add(serie.Name)
            sserie.Add(serie.ChartDataPoints(0).ChartDataPointValues.Y.Expression)
            sserie.Add(serie.ChartDataPoints(0).ToolTip.Expression)
            ' Pie series keep legend text on the data point, while other series keep it on the
            ' series. When the legend item is absent, Nothing still fills the slot so that the
            ' action list stays in fifth position.
            If serie.Type.Value = Microsoft.ReportingServices.RdlObjectModel.ChartTypes.Pie Then
                If serie.ChartDataPoints(0).ChartItemInLegend IsNot Nothing Then
                    sserie.Add(serie.ChartDataPoints(0).ChartItemInLegend.LegendText.Expression)
                Else
                    sserie.Add(Nothing)
                End If
            ElseIf serie.ChartItemInLegend IsNot Nothing Then
                sserie.Add(serie.ChartItemInLegend.LegendText.Expression)
            Else
                sserie.Add(Nothing)
            End If

            Dim serieaction = New List(Of Object)
            serieaction = getaction(serie.ChartDataPoints(0))
            sserie.Add(serieaction)
            list_series.Add(sserie)
        Next

        ' chartgroup is reset and count set to 0 before each getchartgroup call, so the category
        ' and series walks start from the same state. Only the first top-level member of each
        ' hierarchy is passed in, and an empty hierarchy leaves its slot as an empty list.
        chartgroup = New List(Of Object)
        If chart1.ChartCategoryHierarchy.ChartMembers.Count > 0 Then
            count = 0
            chartgroup = getchartgroup(chart1.ChartCategoryHierarchy.ChartMembers(0))
            list_catergroup = chartgroup
        End If

        chartgroup = New List(Of Object)
        If chart1.ChartSeriesHierarchy.ChartMembers.Count > 0 Then
            count = 0
            chartgroup = getchartgroup(chart1.ChartSeriesHierarchy.ChartMembers(0))
            list_serigroup = chartgroup
        End If

        list_rpt.Add(para)
        list_rpt.Add(list_pagehide)
        list_rpt.Add(list_title)
        list_rpt.Add(list_series)
        list_rpt.Add(list_catergroup)
        list_rpt.Add(list_serigroup)

        Return list_rpt
    End Function

    ''' <summary>
    ''' Applies a bar-family code from 0 to 10 to every series, using charttype as the series type.
    ''' Codes 3 and up enable 3D, and 6 and 10 also cluster. Codes 1, 4, 8 and 10 are Stacked; 2, 5
    ''' and 9 are Stacked100. Codes 0 to 2 get the LightToDark drawing style and 7 and up get
    ''' Cylinder. Example: num1 = 8 gives 3D, Stacked, Cylinder and no clustering.
    ''' </summary>
    Public Shared Function modifycharttype_12(ByVal chart1 As Microsoft.ReportingServices.RdlObjectModel.Chart, ByVal charttype As Microsoft.ReportingServices.RdlObjectModel.ChartTypes, ByVal num1 As Integer) As Microsoft.ReportingServices.RdlObjectModel.Chart
        Dim threed As New Microsoft.ReportingServices.RdlObjectModel.ChartThreeDProperties
        ' One 3D settings object is built and assigned to the first chart area on every loop pass.
        ' A chart with no series therefore leaves the area untouched.
        If num1 >= 3 Then
            threed.Enabled = New Microsoft.ReportingServices.RdlObjectModel.ReportExpression(Of Boolean)(True)
            If num1 = 6 Or num1 = 10 Then
                threed.Clustered = New Microsoft.ReportingServices.RdlObjectModel.ReportExpression(Of Boolean)(True)
            End If
        End If

        For i = 0 To chart1.ChartData.ChartSeriesCollection.Count - 1
            Dim s_column As New Microsoft.ReportingServices.RdlObjectModel.ChartSeries
            Dim ch_columnt As New Microsoft.ReportingServices.RdlObjectModel.ReportExpression(Of Microsoft.ReportingServices.RdlObjectModel.ChartTypes)
            ch_columnt.Value = charttype
            Dim ch_columnsub As New Microsoft.ReportingServices.RdlObjectModel.ReportExpression(Of Microsoft.ReportingServices.RdlObjectModel.ChartSubtypes)
            ' Codes 0, 3, 6 and 7 assign no subtype value, leaving each series with a subtype
            ' expression that has no value set.
            If num1 = 1 Or num1 = 4 Or num1 = 8 Or num1 = 10 Then
                ch_columnsub.Value = Microsoft.ReportingServices.RdlObjectModel.ChartSubtypes.Stacked
            ElseIf num1 = 2 Or num1 = 5 Or num1 = 9 Then
                ch_columnsub.Value = Microsoft.ReportingServices.RdlObjectModel.ChartSubtypes.Stacked100
            End If

            ' For codes 3 to 6, pro gets no name or value, but it is still added after the series'
            ' custom properties are cleared. Every series therefore ends with exactly one custom
            ' property.
            Dim pro As New Microsoft.ReportingServices.RdlObjectModel.CustomProperty
            If num1 = 0 Or num1 = 1 Or num1 = 2 Then
                pro.Name = getreportexpress("DrawingStyle")
                pro.Value = getreportexpress("LightToDark")
            ElseIf num1 >= 7 Then
                pro.Name = getreportexpress("DrawingStyle")
                pro.Value = getreportexpress("Cylinder")
            End If

            chart1.ChartAreas(0).ChartThreeDProperties = threed
            chart1.ChartData.ChartSeriesCollection(i).CustomProperties.Clear()
            chart1.ChartData.ChartSeriesCollection(i).CustomProperties.Add(pro)
            chart1.ChartData.ChartSeriesCollection(i).Type = ch_columnt
            chart1.ChartData.ChartSeriesCollection(i).Subtype = ch_columnsub
        Next
        Return chart1
    End Function
    ''' <summary>
    ''' Derives a code in the same 0 to 10 numbering that modifycharttype_12 writes, looking only at
    ''' the first series and first chart area, and returns -1 when the subtype matches none of the
    ''' tested values. At least one series and one chart area must exist.
    ''' </summary>
    Public Shared Function getcharttype_12(ByVal chart1 As Microsoft.ReportingServices.RdlObjectModel.Chart) As Integer
        Dim charttype As Integer = -1
        ' With no 3D settings, or with 3D explicitly off, only the subtype matters: none gives 0,
        ' Stacked gives 1 and Stacked100 gives 2.
        If chart1.ChartAreas(0).ChartThreeDProperties Is Nothing Then
            If chart1.ChartData.ChartSeriesCollection(0).Subtype = Nothing Then
                charttype = 0
            ElseIf chart1.ChartData.ChartSeriesCollection(0).Subtype.Value = Microsoft.ReportingServices.RdlObjectModel.ChartSubtypes.Stacked Then
                charttype = 1
            ElseIf chart1.ChartData.ChartSeriesCollection(0).Subtype.Value = Microsoft.ReportingServices.RdlObjectModel.ChartSubtypes.Stacked100 Then
                charttype = 2
            End If
        Else
            If chart1.ChartAreas(0).ChartThreeDProperties.Enabled = False Then
                If chart1.ChartData.ChartSeriesCollection(0).Subtype = Nothing Then
                    charttype = 0
                ElseIf chart1.ChartData.ChartSeriesCollection(0).Subtype.Value = Microsoft.ReportingServices.RdlObjectModel.ChartSubtypes.Stacked Then
                    charttype = 1
                ElseIf chart1.ChartData.ChartSeriesCollection(0).Subtype.Value = Microsoft.ReportingServices.RdlObjectModel.ChartSubtypes.Stacked100 Then
                    charttype = 2
                End If
            Else
                ' With 3D on and no subtype, the check order decides the result. Missing custom
                ' properties give 3, clustering gives 6, a first custom property valued "Cylinder"
                ' gives 7, and anything else gives 3.
                If chart1.ChartData.ChartSeriesCollection(0).Subtype = Nothing Then
                    If chart1.ChartData.ChartSeriesCollection(0).CustomProperties Is Nothing Then
                        charttype = 3
                    ElseIf chart1.ChartAreas(0).ChartThreeDProperties.Clustered = True Then
                        charttype = 6
                    Else
                        If chart1.ChartData.ChartSeriesCollection(0).CustomProperties.Count > 0 Then
                            If chart1.ChartData.ChartSeriesCollection(0).CustomProperties(0).Value.Expression = "Cylinder" Then
                                charttype = 7
                            Else
                                charttype = 3
                            End If
                        Else
                            charttype = 3
                        End If
                    End If
                ElseIf chart1.ChartData.ChartSeriesCollection(0).Subtype.Value = Microsoft.ReportingServices.RdlObjectModel.ChartSubtypes.Stacked Then
                    ' With 3D on and Stacked, clustering is checked before the Cylinder property.
                    ' A chart written as code 10, which is clustered and Cylinder, thus reads back
                    ' as 10 and not 8. Without clustering, Cylinder gives 8 and anything else
                    ' gives 4.
                    If chart1.ChartData.ChartSeriesCollection(0).CustomProperties Is Nothing Then
                        charttype = 4
                    Else
                        If chart1.ChartAreas(0).ChartThreeDProperties.Clustered = True Then
                            charttype = 10
                        Else
                            If chart1.ChartData.ChartSeriesCollection(0).CustomProperties.Count > 0 Then
                                If chart1.ChartData.ChartSeriesCollection(0).CustomProperties(0).Value.Expression = "Cylinder" Then
                                    Dim props As Object = chart1.ChartData.ChartSeriesCollection(0).CustomProperties
                                    charttype = 8
                                Else
                                    charttype = 4
                                End If
                            Else
                                charttype = 4
                            End If
                        End If
                    End If
                ElseIf chart1.ChartData.ChartSeriesCollection(0).Subtype.Value = Microsoft.ReportingServices.RdlObjectModel.ChartSubtypes.Stacked100 Then
                    ' With 3D on and Stacked100, the clustered flag is not consulted. A first
                    ' custom property of "Cylinder" gives 9 and anything else gives 5.
                    If chart1.ChartData.ChartSeriesCollection(0).CustomProperties Is Nothing Then
                        charttype = 5
                    Else
                        If chart1.ChartData.ChartSeriesCollection(0).CustomProperties.Count > 0 Then
                            If chart1.ChartData.ChartSeriesCollection(0).CustomProperties(0).Value.Expression = "Cylinder" Then
                                charttype = 9
                            Else
                                charttype = 5
                            End If
                        Else
                            charttype = 5
                        End If
                    End If
                End If
            End If
        End If
        Return charttype
    End Function

    ''' <summary>
    ''' Modifies the chart's series in place and returns the same chart. Codes up to 10 are bar via
    ''' modifycharttype_12, 11 to 16 are line, 17 to 26 are pie and 27 to 35 are area. Codes above
    ''' 35 leave the chart unchanged.
    ''' </summary>
    Public Shared Function modifycharttype(ByVal chart1 As Microsoft.ReportingServices.RdlObjectModel.Chart, ByVal num1 As Integer) As Microsoft.ReportingServices.RdlObjectModel.Chart
        ' Negative codes also take this path, and modifycharttype_12 then sets no 3D, no subtype
        ' and an empty custom property.
        If num1 <= 10 Then
            chart1 = modifycharttype_12(chart1, Microsoft.ReportingServices.RdlObjectModel.ChartTypes.Bar, num1)
        Else
            ' Line codes use the offset num1 - 11. Offset 0 is plain, 1 SmoothLine, 2 and 5
            ' SteppedLine, 3 enables 3D, and 4 puts a 5pt automatic marker on the first data
            ' point. Example: 15 gives offset 4, a plain line with markers.
            If num1 >= 11 And num1 <= 16 Then
                For i = 0 To chart1.ChartData.ChartSeriesCollection.Count - 1
                    Dim s_column As New Microsoft.ReportingServices.RdlObjectModel.ReportExpression(Of Microsoft.ReportingServices.RdlObjectModel.ChartTypes)
                    s_column.Value = Microsoft.ReportingServices.RdlObjectModel.ChartTypes.Line
                    Dim ch_columnsub As New Microsoft.ReportingServices.RdlObjectModel.ReportExpression(Of Microsoft.ReportingServices.RdlObjectModel.ChartSubtypes)
                    If num1 - 11 = 1 Then
                        ch_columnsub.Value = Microsoft.ReportingServices.RdlObjectModel.ChartSubtypes.SmoothLine
                    ElseIf num1 - 11 = 2 Then
                        ch_columnsub.Value = Microsoft.ReportingServices.RdlObjectModel.ChartSubtypes.SteppedLine
                    End If

                    Dim threed As New Microsoft.ReportingServices.RdlObjectModel.ChartThreeDProperties
                    If num1 - 11 = 3 Then
                        threed.Enabled = New Microsoft.ReportingServices.RdlObjectModel.ReportExpression(Of Boolean)(True)
                    ElseIf num1 - 11 = 4 Then
                        Dim size As New Microsoft.ReportingServices.RdlObjectModel.ReportExpression(Of Microsoft.ReportingServices.RdlObjectModel.ReportSize)
                        Dim markerpri As Microsoft.ReportingServices.RdlObjectModel.ChartMarkerTypes
                        markerpri = Microsoft.ReportingServices.RdlObjectModel.ChartMarkerTypes.Auto
                        size.Expression = "5pt"
                        Dim marker As New Microsoft.ReportingServices.RdlObjectModel.ChartMarker
                        marker.Size = size
                        marker.Type = markerpri
                        chart1.ChartData.ChartSeriesCollection(i).ChartDataPoints(0).ChartMarker = marker
                    ElseIf num1 - 11 = 5 Then
                        ch_columnsub.Value = Microsoft.ReportingServices.RdlObjectModel.ChartSubtypes.SteppedLine
                    End If

                    ' A fresh 3D settings object replaces the first chart area's settings on every
                    ' pass, so for offsets other than 3 any earlier 3D setting is replaced by one
                    ' with Enabled unset. Custom properties are not touched in the line branch.
                    chart1.ChartAreas(0).ChartThreeDProperties = threed
                    chart1.ChartData.ChartSeriesCollection(i).Type = s_column
                    chart1.ChartData.ChartSeriesCollection(i).Subtype = ch_columnsub
                Next
            ElseIf num1 >= 17 And num1 <= 26 Then
                ' Pie codes use the offset num1 - 17. Offsets 1 and 3 are Exploded, 4 Donut, 5
                ' DonutExploded, 6 and 7 Gradient, and 8 and 9 ExplodedGradient. Offsets 2, 3, 7
                ' and 9 enable 3D, 4 adds a marker, and 0, 1, 4 and 5 get the Concave style.
                ' Example: 26 gives offset 9, an exploded gradient 3D pie without Concave.
                For i = 0 To chart1.ChartData.ChartSeriesCollection.Count - 1
                    Dim s_column As New Microsoft.ReportingServices.RdlObjectModel.ReportExpression(Of Microsoft.ReportingServices.RdlObjectModel.ChartTypes)
                    s_column.Value = Microsoft.ReportingServices.RdlObjectModel.ChartTypes.Pie
                    Dim ch_columnsub As New Microsoft.ReportingServices.RdlObjectModel.ReportExpression(Of Microsoft.ReportingServices.RdlObjectModel.ChartSubtypes)
                    If num1 - 17 = 1 Or num1 - 17 = 3 Then
                        ch_columnsub.Value = Microsoft.ReportingServices.RdlObjectModel.ChartSubtypes.Exploded
                    ElseIf num1 - 17 = 4 Then
                        ch_columnsub.Value = Microsoft.ReportingServices.RdlObjectModel.ChartSubtypes.Donut
                    ElseIf num1 - 17 = 5 Then
                        ch_columnsub.Value = Microsoft.ReportingServices.RdlObjectModel.ChartSubtypes.DonutExploded
                    ElseIf num1 - 17 = 6 Or num1 - 17 = 7 Then
                        ch_columnsub.Value = Microsoft.ReportingServices.RdlObjectModel.ChartSubtypes.Gradient
                    ElseIf num1 - 17 = 8 Or num1 - 17 = 9 Then
                        ch_columnsub.Value = Microsoft.ReportingServices.RdlObjectModel.ChartSubtypes.ExplodedGradient
                    End If

                    Dim threed As New Microsoft.ReportingServices.RdlObjectModel.ChartThreeDProperties
                    If num1 - 17 = 2 Or num1 - 17 = 3 Or num1 - 17 = 7 Or num1 - 17 = 9 Then
                        threed.Enabled = New Microsoft.ReportingServices.RdlObjectModel.ReportExpression(Of Boolean)(True)
                    ElseIf num1 - 17 = 4 Then
                        Dim size As New Microsoft.ReportingServices.RdlObjectModel.ReportExpression(Of Microsoft.ReportingServices.RdlObjectModel.ReportSize)
                        Dim markerpri As Microsoft.ReportingServices.RdlObjectModel.ChartMarkerTypes
                        markerpri = Microsoft.ReportingServices.RdlObjectModel.ChartMarkerTypes.Auto
                        size.Expression = "5pt"
                        Dim marker As New Microsoft.ReportingServices.RdlObjectModel.ChartMarker
                        marker.Size = size
                        marker.Type = markerpri
                        chart1.ChartData.ChartSeriesCollection(i).ChartDataPoints(0).ChartMarker = marker
                    End If

                    Dim pro As New Microsoft.ReportingServices.RdlObjectModel.CustomProperty
                    If num1 - 17 = 0 Or num1 - 17 = 1 Or num1 - 17 = 4 Or num1 - 17 = 5 Then
                        pro.Name = getreportexpress("PieDrawingStyle")
                        pro.Value = getreportexpress("Concave")
                    End If

                    ' Every pie code gives the first data point a visible data label showing
                    ' "#PERCENT", replacing any label it had.
                    Dim datalabel As New Microsoft.ReportingServices.RdlObjectModel.ChartDataLabel
                    Dim bool As New Microsoft.ReportingServices.RdlObjectModel.ReportExpression(Of Boolean)
                    bool.Value = True
                    datalabel.Label = getreportexpress("#PERCENT")
                    datalabel.Visible = bool
                    chart1.ChartData.ChartSeriesCollection(i).ChartDataPoints(0).ChartDataLabel = datalabel

                    chart1.ChartAreas(0).ChartThreeDProperties = threed
                    ' Custom properties are cleared and pro is added, holding Concave or nothing,
                    ' so each pie series ends with one custom property.
                    chart1.ChartData.ChartSeriesCollection(i).CustomProperties.Clear()
                    chart1.ChartData.ChartSeriesCollection(i).CustomProperties.Add(pro)
                    chart1.ChartData.ChartSeriesCollection(i).Type = s_column
                    chart1.ChartData.ChartSeriesCollection(i).Subtype = ch_columnsub
                Next
            ElseIf num1 >= 27 And num1 <= 35 Then
                ' Area reuses the bar numbering after subtracting 27, so codes 27 to 35 map to bar
                ' codes 0 to 8. Example: 32 becomes 5, a 3D Stacked100 area with an empty custom
                ' property.
                chart1 = modifycharttype_12(chart1, Microsoft.ReportingServices.RdlObjectModel.ChartTypes.Area, num1 - 27)
            End If
        End If
        Return chart1
    End Function

End Class
