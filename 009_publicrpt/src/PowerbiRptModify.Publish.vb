' Publishes and creates Reporting Services report definitions from the RDL object model, and runs
' SQL inside an ADO transaction. PublishReportDefinition first applies a registration check to
' larger reports. It then serializes the report once into a memory stream, uploads those bytes
' through the 2010 web service and returns the same RDL as text. createreport builds a blank
' report and creates it through the 2005 service. modify_detaillable_textbox walks a tablix member
' tree in place and rewrites matching header textboxes through modifytextbox.
Imports ADODB
Imports System.Reflection.Missing
Imports GlacialComponents.Controls
Imports GlacialComponents.Utilities
Imports System.Data.Common

Imports Microsoft.VisualBasic
Imports System
Imports System.IO
Imports System.Security.Cryptography
Imports System.Array


Partial Public Class PowerbiRptModify
    ''' <summary>
    ''' The item at path gets the serialized definition through SetItemDefinition. The returned
    ''' string is the RDL text of that same stream, and the service warnings are discarded.
    ''' </summary>
    Public Shared Function PublishReportDefinition(ByVal m_reportService As ReportService2010.ReportingService2010, ByVal m_report As Microsoft.ReportingServices.RdlObjectModel.Report, ByVal path As String) As String
        Console.WriteLine("Publishing Report Definition")

        Dim parameterlist As List(Of Object) = readParameters(m_report)
        Dim datasetlist As List(Of Object) = readDataSets(m_report)
        Dim datasourcelist As List(Of List(Of String)) = readDataSources(m_report)
        Dim textboxlist As List(Of Object) = readbody(m_report)
        Dim listreport As List(Of Object) = birptweb.getallreprot()
        ' If any one count is over its limit, readregist on conndw must return True or publishing
        ' stops with an exception before anything is serialized. The limits are more than three
        ' parameters, three datasets, one data source, four body items or three existing reports.
        ' Example: two data sources alone trigger the check.
        If parameterlist.Count > 3 Or datasetlist.Count > 3 Or datasourcelist.Count > 1 Or textboxlist.Count > 4 Or listreport.Count > 3 Then
            If birptweb.readregist(conndw) = False Then
                Throw New Exception("请购买本产品后再使用！")
            End If
        End If

        Dim reportname As String = path

        ' Create an RdlSerializer object.
        Dim serialize As New Microsoft.ReportingServices.RdlObjectModel.Serialization.RdlSerializer()

        ' Create a stream.
        Using stream As MemoryStream = New MemoryStream()

            ' Serialize the component to a stream.
            serialize.Serialize(stream, m_report)

            ' Rewind the stream before passing it to the web service.
            stream.Position = 0
            ' ToArray copies the whole buffer whatever Position is, so the uploaded bytes and the
            ' text read below come from the same serialization.
            Dim [define] As Byte() = stream.ToArray()

            ' Create a reader over the stream to see the report definition.
            Dim reader As StreamReader = New StreamReader(stream)
            ' Position was reset to 0, so the reader returns the complete RDL text, which becomes
            ' the function result.
            PublishReportDefinition = reader.ReadToEnd()

            ' Upload the report definition to the Report Server through the Web service.
            Dim warnings As ReportService2010.Warning() = m_reportService.SetItemDefinition(reportname, [define], Nothing)
        End Using
    End Function


    ''' <summary>
    ''' Creates a blank report named reportname under parentitem, with an 800 pt wide first section
    ''' and a 200 pt tall body. The overwrite flag is False, so an existing item with that name is
    ''' not replaced.
    ''' </summary>
    Public Shared Sub createreport(ByVal m_reportService As ReportService2005.ReportingService2005, ByVal reportname As String, ByVal parentitem As String, ByVal property1 As ReportService2005.[Property]())

        Dim report As New Microsoft.ReportingServices.RdlObjectModel.Report()
        Dim size As New Microsoft.ReportingServices.RdlObjectModel.ReportSize(800, Microsoft.ReportingServices.RdlObjectModel.SizeTypes.Point)
        Dim height As New Microsoft.ReportingServices.RdlObjectModel.ReportSize(200, Microsoft.ReportingServices.RdlObjectModel.SizeTypes.Point)
        report.Body.Height = height
        report.ReportSections(0).Width = size

        Dim serializer As New Microsoft.ReportingServices.RdlObjectModel.Serialization.RdlSerializer

        Using stream As New MemoryStream()
            serializer.Serialize(stream, report)
            stream.Position = 0
            Dim reportDefinition As Byte() = stream.ToArray()
            Dim mystream As New System.IO.StreamReader(stream)

            Dim warnings As ReportService2005.Warning() = Nothing
            warnings = m_reportService.CreateReport(reportname, parentitem, False, reportDefinition, property1)


        End Using
    End Sub
    Public Shared Sub executeSQLbyTran(ByVal strSQL As String, ByVal connsource As String)
        Dim pcnt As New ADODB.Connection
        pcnt.Open(connsource)

        ' CommandTimeout 0 lets the statement run with no time limit, so long batches are not cut
        ' off.
        pcnt.CommandTimeout = 0

        pcnt.BeginTrans()
        Try
            pcnt.Execute(strSQL)
            pcnt.CommitTrans()
        Catch ex As Exception
            pcnt.RollbackTrans()
            MsgBox(ex.Message)
            Throw
        Finally
            pcnt.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Changes o in place and also returns it. textboxlist(0) must hold a row whose item(1) is the
    ''' textbox name to match, with items 2 to 4 as further settings. Entries 1 to 3 and
    ''' textboxlist(2).item(0).item(1) go straight to modifytextbox, all through late binding.
    ''' </summary>
    Public Shared Function modify_detaillable_textbox(ByVal o As Microsoft.ReportingServices.RdlObjectModel.TablixMember, ByVal textboxlist As List(Of Object)) As Microsoft.ReportingServices.RdlObjectModel.TablixMember
        Dim textbox As Microsoft.ReportingServices.RdlObjectModel.Textbox
        Dim i As Integer

        If Not o.TablixHeader Is Nothing Then
            textbox = CType(o.TablixHeader.CellContents.ReportItem, Microsoft.ReportingServices.RdlObjectModel.Textbox)
            If textbox.Name = textboxlist(0).item(1) Then
                o.TablixHeader.CellContents.ReportItem = modifytextbox(textbox, textboxlist(0).item(1), textboxlist(0).item(2), textboxlist(0).item(3), textboxlist(0).item(4), textboxlist(1), textboxlist(2), textboxlist(3), textboxlist(2).item(0).item(1))
            End If


        End If

        ' Recursion only descends into children that have a header, so a child without one is
        ' skipped along with everything beneath it.
        If Not o.TablixMembers Is Nothing Then
            For i = 0 To o.TablixMembers.Count - 1
                If Not o.TablixMembers(i).TablixHeader Is Nothing Then
                    modify_detaillable_textbox(o.TablixMembers(i), textboxlist)
                End If

            Next
        End If
        Return o
    End Function


End Class
