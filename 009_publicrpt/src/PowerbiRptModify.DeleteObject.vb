' Edits a Report already read from the server: one function removes body items with a given name
' and republishes the definition, and the other replaces the gauge panel named by the list's first
' entry.
Imports Microsoft.ReportingServices.RdlExpressions.ExpressionHostObjectModel

Imports Microsoft.ReportingServices.RdlExpressionsStateless
Imports Microsoft.ReportingServices.RdlExpressions
Imports public_rpt.ReportService2010
Imports ADODB
Imports Microsoft.ReportingServices
Imports Microsoft.ReportingServices.RdlObjectModel



Partial Public Class PowerbiRptModify


    ''' <summary>
    '''  report_list刪除某host物件
    ''' </summary>
    ''' <param name="m_report">report_definition</param>
    ''' <param name="objectname">要刪除的物件Name</param>
    ''' <param name="reportpath">server路徑</param>
    ''' <remarks>要先用GET方法將report_definition讀入到M_REPORT物件</remarks>
    Public Shared Function delobject(ByVal m_report As Report, ByVal objectname As String, ByVal reportpath As String) As Report
        Dim savereposrt As New Report

        ' Holds the same object as m_report, so the removals below are what gets published.
        savereposrt = m_report

        ' Counts down so that RemoveAt does not shift items not yet checked, and every item with
        ' the name is removed.
        For index As Integer = m_report.Body.ReportItems.Count - 1 To 0 Step -1
            If m_report.Body.ReportItems(index).Name = objectname Then
                m_report.Body.ReportItems.RemoveAt(index)
            End If
        Next
        PublishReportDefinition(PowerbiRptModify.public_rs2010, savereposrt, reportpath)

        '這個可以不用回傳，主要是要重新publishreport
        Return savereposrt
    End Function

    ''' <summary>
    ''' 將Gauge panel 的共用參數存到gaugepanel
    ''' 但是gaguelist只能放一組
    ''' </summary>
    Public Shared Function savegaugepanel(ByVal m_report As Report, ByVal gaugelist As List(Of Object)) As Report

        For i As Integer = 0 To m_report.Body.ReportItems.Count - 1

            ' And evaluates both sides, so an empty gaugelist fails on any item.
            If m_report.Body.ReportItems(i).GetType().Name = "GaugePanel" _
                   And m_report.Body.ReportItems(i).Name = gaugelist(0).item(1) Then

                Dim gaugepanel As GaugePanel = DirectCast(m_report.Body.ReportItems(i), GaugePanel)
                ' The GaugePanel overload builds the replacement; nothing is published here.
                m_report.Body.ReportItems(i) = savegaugepanel(DirectCast(m_report.Body.ReportItems(i), GaugePanel), gaugelist)


            End If
        Next
        Return m_report
    End Function

End Class
