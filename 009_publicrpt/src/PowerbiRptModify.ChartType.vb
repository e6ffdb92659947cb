' Maps a report chart's settings to an integer chart-type code, and writes a chart back into a
' report by name. getcharttype reads only the first series, the first chart area and, for one
' branch, the first data point, returning -1 when no branch matches. savechart walks the report
' body's top-level items and replaces each matching chart with the result of the savechart
' overload that takes an item.
Imports Microsoft.ReportingServices
Imports Microsoft.Office.Interop.Excel
Imports System.Data.Odbc
Imports Microsoft.VisualBasic
Imports Microsoft.Office
Imports System.Web.Script.Serialization

Partial Public Class PowerbiRptModify
    ''' <summary>
    ''' Needs at least one series and one chart area, plus one data point when the series type is 2,
    ''' or the indexing throws. Example: type 2, no marker and subtype 5 matches nothing, so the
    ''' result stays -1.
    ''' </summary>
    Public Shared Function getcharttype(chart1 As RdlObjectModel.Chart) As Integer
        Dim ty As Integer = -1

        ' A type of 0 or no type at all is resolved entirely by getcharttype_12.
        If chart1.ChartData.ChartSeriesCollection(0).Type.Value = 0 Or chart1.ChartData.ChartSeriesCollection(0).Type = Nothing Then
            ty = getcharttype_12(chart1)
        Else
            If chart1.ChartData.ChartSeriesCollection(0).Type.Value = 2 Then
                ' A marker on the first data point moves the chart into codes 15 and 16, whatever
                ' the 3D settings are.
                If chart1.ChartData.ChartSeriesCollection(0).ChartDataPoints(0).ChartMarker Is Nothing Then
                    If chart1.ChartData.ChartSeriesCollection(0).Subtype = Nothing Then
                        ' Missing 3D properties and disabled 3D give the same code.
                        If chart1.ChartAreas(0).ChartThreeDProperties Is Nothing Then
                            ty = 11 '"行圖-標準折線圖", _
                        ElseIf chart1.ChartAreas(0).ChartThreeDProperties.Enabled = False Then
                            ty = 11 '"行圖-標準折線圖", _
                        Else
                            ty = 14 '"行圖-三度空間折線圖", _
                        End If
                    ElseIf chart1.ChartData.ChartSeriesCollection(0).Subtype.Value = 3 Then
                        ty = 12 '"行圖-堆疊折線圖", _
                    ElseIf chart1.ChartData.ChartSeriesCollection(0).Subtype.Value = 4 Then
                        ty = 13 '"行圖-百分比堆疊折線圖", _
                    End If
                Else
                    If chart1.ChartData.ChartSeriesCollection(0).Subtype = Nothing Then
                        ty = 15
                    Else
                        ' Any subtype that is set gives 16 here, not only particular values.
                        ty = 16
                    End If
                End If
            ElseIf chart1.ChartData.ChartSeriesCollection(0).Type.Value = 3 Then
                ' The two non-3D branches below map subtypes identically, so a change to one must
                ' be copied to the other.
                If chart1.ChartAreas(0).ChartThreeDProperties Is Nothing Then
                    If chart1.ChartData.ChartSeriesCollection(0).Subtype = Nothing Then
                        ty = 17 '"行圖-標準長條圖", _
                    ElseIf chart1.ChartData.ChartSeriesCollection(0).Subtype.Value = 6 Then
                        ty = 18 '"行圖-堆疊長條圖", _
                    ElseIf chart1.ChartData.ChartSeriesCollection(0).Subtype.Value = 8 Then
                        ty = 21 '"行圖-標準橫條圖", _
                    ElseIf chart1.ChartData.ChartSeriesCollection(0).Subtype.Value = 9 Then
                        ty = 22 '"行圖-堆疊橫條圖", _
                    ElseIf chart1.ChartData.ChartSeriesCollection(0).Subtype.Value = 10 Then
                        ty = 23 '"行圖-百分比堆疊長條圖", _
                    ElseIf chart1.ChartData.ChartSeriesCollection(0).Subtype.Value = 11 Then
                        ty = 25 '"行圖-百分比堆疊橫條圖", _
                    End If
                ElseIf chart1.ChartAreas(0).ChartThreeDProperties.Enabled = False Then
                    If chart1.ChartData.ChartSeriesCollection(0).Subtype = Nothing Then
                        ty = 17 '"行圖-標準長條圖", _
                    ElseIf chart1.ChartData.ChartSeriesCollection(0).Subtype.Value = 6 Then
                        ty = 18 '"行圖-堆疊長條圖", _
                    ElseIf chart1.ChartData.ChartSeriesCollection(0).Subtype.Value = 8 Then
                        ty = 21 '"行圖-標準橫條圖", _
                    ElseIf chart1.ChartData.ChartSeriesCollection(0).Subtype.Value = 9 Then
                        ty = 22 '"行圖-堆疊橫條圖", _
                    ElseIf chart1.ChartData.ChartSeriesCollection(0).Subtype.Value = 10 Then
                        ty = 23 '"行圖-百分比堆疊長條圖", _
                    ElseIf chart1.ChartData.ChartSeriesCollection(0).Subtype.Value = 11 Then
                        ty = 25 '"行圖-百分比堆疊橫條圖", _
                    End If
                Else
                    ' With 3D enabled there is no case for subtypes 8 and 9, so they return -1.
                    If chart1.ChartData.ChartSeriesCollection(0).Subtype = Nothing Then
                        ty = 19 '"行圖-三度空間標準長條圖", _
                    ElseIf chart1.ChartData.ChartSeriesCollection(0).Subtype.Value = 6 Then
                        ty = 20 '"行圖-三度空間堆疊長條圖", _
                    ElseIf chart1.ChartData.ChartSeriesCollection(0).Subtype.Value = 10 Then
                        ty = 24 '"行圖-三度空間百分比堆疊長條圖", _
                    ElseIf chart1.ChartData.ChartSeriesCollection(0).Subtype.Value = 11 Then
                        ty = 26 '"行圖-三度空間百分比堆疊橫條圖", _
                    End If
                End If
            ElseIf chart1.ChartData.ChartSeriesCollection(0).Type.Value = 1 Then
                ' Reuses getcharttype_12 and offsets its result by 27; a helper result of 3
                ' becomes 30.
                ty = getcharttype_12(chart1) + 27 '"行圖-圓形圖", _
            End If
        End If
        Return ty
    End Function


    ''' <summary>
    ''' Changes m_report in place and returns the same object. Items nested inside other containers
    ''' are not searched.
    ''' </summary>
    Public Shared Function savechart(ByVal m_report As RdlObjectModel.Report, ByVal chartlist1 As List(Of Object)) As RdlObjectModel.Report
        For i = 0 To m_report.Body.ReportItems.Count - 1
            ' The target name is read late-bound from item(1) of the first entry in chartlist1.
            ' Because And does not short-circuit, Name is read for every item, chart or not.
            If m_report.Body.ReportItems(i).GetType.Name = "Chart" And m_report.Body.ReportItems(i).Name = chartlist1(0).item(1) Then
                ' Every top-level chart with that name is replaced, so duplicate names are all
                ' overwritten.
                m_report.Body.ReportItems(i) = savechart(m_report.Body.ReportItems(i), chartlist1)
            End If
        Next

        Return m_report
    End Function

End Class
