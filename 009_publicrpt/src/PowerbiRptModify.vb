' Edits Reporting Services report definitions through the RDL object model: it loads them from a
' file or a report server, reads and changes their data sources and parameters, and builds gauge
' and image items for a report body. Gauge items are not built from scratch but taken from a
' template report, sample.rdl, in a folder the caller supplies. The data-source and parameter
' readers return nested lists whose positions carry the meaning, so callers must index them by
' position. Name collisions are shown to the user in a message box and reported to the caller as a
' Nothing result. The add, modify and delete routines change the Report they receive, and shared
' fields hold the report-service proxies and the PowerbiRptWeb helper used to parse connection
' strings.
Imports System.Xml
Imports System.IO
Imports System.Drawing.Image
Imports System.Drawing.Bitmap
Imports public_rpt.BusinessRuleManage

Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.Text.RegularExpressions

Imports Microsoft.ReportingServices.RdlObjectModel
Imports Microsoft.ReportingServices.RdlObjectModel.Serialization
Imports System.Security
Imports System.Collections.Generic
Imports System.Windows.Forms

Partial Public Class PowerbiRptModify

    Public Shared xmlDoc As New XmlDocument
    Public Shared conndw As String
    Public Shared count As Integer = 0
    Public Shared connsource As String = "Provider=SQLOLEDB.1;Password=<password>;Persist Security Info=False;User ID=<user>;Initial Catalog=sample_u8_dw;Data Source=dbserver4.example"
    Public Shared group As Object
    Public Shared chartgroup As Object
    Public Shared public_path As String
    Public Shared rowgrouponename As String
    ''' <summary>
    ''' Shared 2005 report-service proxy, kept alongside the 2010 one.
    ''' </summary>
    Public Shared public_rs2005 As New ReportService2005.ReportingService2005
    ''' <summary>
    ''' Shared 2010 report-service proxy; deldatasources publishes through this instance.
    ''' </summary>
    Public Shared public_rs2010 As New ReportService2010.ReportingService2010
    Public Shared public_textboxname As New List(Of String)
    Public Shared public_tablixname As New List(Of String)
    Public Shared public_gaugepanelname As New List(Of String)
    Public Shared public_chartname As New List(Of String)
    Public Shared public_imagename As New List(Of String)
    Public Shared public_metadatapath As New List(Of Object)
    ''' <summary>
    ''' Helper whose getuser_pass splits a connection string into user name (index 0) and password
    ''' (index 1) for modifyDataSources.
    ''' </summary>
    Public Shared birptweb As New PowerbiRptWeb

    ''' <summary>
    ''' Loads path\sample.rdl and scans its body for a GaugePanel: num 2 picks the item named
    ''' "yibiaopan" and num 3 the one named "wenduji". The match is renamed to name and returned. If
    ''' several items match, the last one wins. With no match or any other num, the result is a bare
    ''' Object rather than a panel.
    ''' </summary>
    Public Shared Function insertnewobject(ByVal path As String, ByVal num As Integer, ByVal name As String)
        '2如果是仪表盘，3如果是温度计
        Dim return_object As Object = New Object
        Dim tablix1 As New Tablix
        Dim gauge As New GaugePanel
        Dim radialgauge As RadialGauge
        Dim linearagagugauges As LinearGauge
        Dim report As Report
        ' The template file is read again on every call, so each caller works on objects from its
        ' own load.
        report = LoadReportDefinition(IO.Path.Combine(path, "sample.rdl"))
        For i As Integer = 0 To report.Body.ReportItems.Count - 1
            Dim textboxname As New List(Of Object)
            Dim chartname As New List(Of Object)
            Dim imagename As New List(Of Object)
            Dim gaugename As New List(Of Object)
            If report.Body.ReportItems(i).GetType().Name = "GaugePanel" And num = 2 And report.Body.ReportItems(i).Name = "yibiaopan" Then
                gauge = report.Body.ReportItems(i)
                gauge.Name = name
                return_object = gauge
            End If
            If report.Body.ReportItems(i).GetType().Name = "GaugePanel" And num = 3 And report.Body.ReportItems(i).Name = "wenduji" Then
                gauge = report.Body.ReportItems(i)
                gauge.Name = name
                return_object = gauge
            End If
        Next
        Return return_object
    End Function

    ''' <summary>
    ''' Returns the first radial gauge of the template panel chosen by num 2, for callers that want
    ''' a preconfigured gauge.
    ''' </summary>
    Public Shared Function GetRadialGauge(ByVal path As String) As RadialGauge
        Dim radialgauge As RadialGauge
        Dim gauge As New GaugePanel
        gauge = insertnewobject(path, 2, "")
        radialgauge = gauge.RadialGauges.Item(0)
        Return radialgauge
    End Function

    ''' <summary>
    ''' Returns the first linear gauge of the template panel chosen by num 3.
    ''' </summary>
    Public Shared Function GetLinearGauge(ByVal path As String) As LinearGauge
        Dim linearagagugauges As LinearGauge
        Dim gauge As New GaugePanel
        gauge = insertnewobject(path, 3, "")
        linearagagugauges = gauge.LinearGauges.Item(0)
        Return linearagagugauges
    End Function

    ''' <summary>
    ''' Returns the first label of the num 2 template panel. The label belongs to that panel's
    ''' GaugeLabels collection, not to the radial gauge itself.
    ''' </summary>
    Public Shared Function GetRadialGaugelabel(ByVal path As String) As GaugeLabel
        Dim radialgagugelabel As GaugeLabel
        Dim gauge As New GaugePanel
        gauge = insertnewobject(path, 2, "")
        radialgagugelabel = gauge.GaugeLabels.Item(0)
        Return radialgagugelabel
    End Function

    ''' <summary>
    ''' Same as GetRadialGaugelabel but taken from the num 3 template panel.
    ''' </summary>
    Public Shared Function GetLinearGaugelabel(ByVal path As String) As GaugeLabel
        Dim linearagagugelabel As GaugeLabel
        Dim gauge As New GaugePanel

        gauge = insertnewobject(path, 3, "")

        linearagagugelabel = gauge.GaugeLabels.Item(0)

        Return linearagagugelabel
    End Function

    ''' <summary>
    ''' Builds an Image report item that refers by name to a new embedded image holding the bitmap's
    ''' bytes. The item is returned but not added to the body, so the caller must place it. Any
    ''' embedded image already using the same name is replaced.
    ''' </summary>
    Public Shared Function addimage(ByVal report As Report, ByVal image As System.Drawing.Image, ByVal name As String, ByVal sizemode As PictureBoxSizeMode) As Microsoft.ReportingServices.RdlObjectModel.Image
        Dim newimage As New Microsoft.ReportingServices.RdlObjectModel.Image
        For i As Integer = 0 To report.Body.ReportItems.Count - 1
            If report.Body.ReportItems(i).Name = "name1" Then
                MsgBox("已存在同名对象！", , "温馨提示！")
                Return Nothing
            End If
        Next
        Dim embeddedimage As New EmbeddedImage
        Dim imagedata As ImageData
        imagedata.Bytes = ImageToByteArray(image)
        embeddedimage.ImageData = imagedata
        ' PNG is the fallback MIME type; the encoder loop below replaces it with the type of the
        ' encoder whose format matches the image's original format.
        embeddedimage.MIMEType = "image/png"
        For Each codec As System.Drawing.Imaging.ImageCodecInfo In System.Drawing.Imaging.ImageCodecInfo.GetImageEncoders()
            If codec.FormatID = image.RawFormat.Guid Then embeddedimage.MIMEType = codec.MimeType
        Next

        ' An Embedded source makes Value the name of an entry in report.EmbeddedImages, which is
        ' why Value, the item name and the embedded image name are all set to name.
        newimage.Source = SourceType.Embedded
        embeddedimage.Name = name
        newimage.Value = name
        newimage.Name = name
        ' Maps WinForms size modes onto RDL sizing: AutoSize stays AutoSize, Zoom keeps
        ' proportions (FitProportional), StretchImage fills the box (Fit), and every other mode,
        ' such as Normal or CenterImage, crops (Clip).
        If sizemode = PictureBoxSizeMode.AutoSize Then
            newimage.Sizing = Sizings.AutoSize
        ElseIf sizemode = PictureBoxSizeMode.Zoom Then
            newimage.Sizing = Sizings.FitProportional
        ElseIf sizemode = PictureBoxSizeMode.StretchImage Then
            newimage.Sizing = Sizings.Fit
        Else
            newimage.Sizing = Sizings.Clip
        End If

        ' Walks backwards so that RemoveAt does not shift the indices still to be checked.
        For i As Integer = report.EmbeddedImages.Count - 1 To 0 Step -1
            If report.EmbeddedImages.Item(i).Name = name Then
                report.EmbeddedImages.RemoveAt(i)
            End If
        Next
        report.EmbeddedImages.Add(embeddedimage)

        Return newimage
    End Function

    ''' <summary>
    ''' Serializes the image in its own raw format, so the bytes match the MIME type chosen in
    ''' addimage.
    ''' </summary>
    Public Shared Function ImageToByteArray(ByVal image As System.Drawing.Image) As Byte()
        Dim mstream As New System.IO.MemoryStream()
        image.Save(mstream, image.RawFormat)
        Return mstream.ToArray()
    End Function

    ''' <summary>
    ''' The MemoryStream is left open on purpose: a GDI+ image created from a stream needs that
    ''' stream for as long as the image lives.
    ''' </summary>
    Public Shared Function ByteArrayToImage(ByVal iamgebytes As Byte()) As System.Drawing.Image
        Dim bytes As Byte() = iamgebytes
        Dim ms As New System.IO.MemoryStream(bytes)
        Dim bgImage As System.Drawing.Image = Drawing.Bitmap.FromStream(ms)
        Return bgImage
    End Function

    ''' <summary>
    ''' Parses an RDL file from disk into the object model.
    ''' </summary>
    Public Shared Function LoadReportDefinition(ByVal path As String) As Report
        Try
            Dim report As Report
            report = Report.Load(path)

            Return report
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Fetches a report's RDL bytes from the server at path and parses them. It also reads the same
    ''' bytes as text. Errors are swallowed, and the result always holds two entries: [0] the RDL
    ''' text or Nothing, and [1] the parsed Report or, on failure, the m_report that was passed in.
    ''' m_report is ByVal, so callers must take the parsed report from index 1.
    ''' </summary>
    Public Shared Function LoadReportDefinition(ByVal m_reportService As ReportService2010.ReportingService2010, ByVal m_report As Report, ByVal path As String) As List(Of Object)
        '## ReportDefinition ##
        Dim result As New List(Of Object)
        Dim reportdefinition As String = Nothing
        Try
            Dim rdl As Byte() = m_reportService.GetItemDefinition(path)
            Dim reader As System.IO.StreamReader = Nothing
            If Not (rdl Is Nothing) Then
                Dim serialization As New Microsoft.ReportingServices.RdlObjectModel.Serialization.RdlSerializer()
                m_report = Report.Load(rdl)

                ' Rereads the same bytes as text, which gives callers the raw definition alongside
                ' the object model.
                Using stream As New System.IO.MemoryStream(rdl)
                    stream.Position = 0
                    reader = New System.IO.StreamReader(stream)
                    reportdefinition = reader.ReadToEnd()
                End Using
            End If
        Catch ex As Exception

        Finally
            result.Add(reportdefinition)
            result.Add(m_report)
        End Try

        Return result
    End Function
    ''' <summary>
    ''' Returns one list per data source: [name, provider, connect string]. For a shared data
    ''' source, the provider slot holds "Share" and the third slot holds the reference path. An
    ''' embedded source without ConnectionProperties yields Nothing in both slots.
    ''' </summary>
    Public Shared Function readDataSources(ByVal m_report As Report) As List(Of List(Of String))
        Dim main As New List(Of List(Of String))
        For i As Integer = 0 To m_report.DataSources.Count - 1
            Dim txts As New List(Of String)
            Dim type As String = Nothing
            Dim conn As String = Nothing
            Dim pass As String = Nothing
            Dim connProp As New Microsoft.ReportingServices.RdlObjectModel.ConnectionProperties
            Dim connStr As New ReportExpression
            Dim objdsname As Object

            objdsname = m_report.DataSources(i).Name

            If m_report.DataSources(i).IsReference = False Then
                connProp = m_report.DataSources(i).ConnectionProperties
                If Not connProp Is Nothing Then
                    connStr = connProp.ConnectString
                    type = connProp.DataProvider
                    conn = connStr.Expression
                End If
            Else
                type = "Share"
                conn = m_report.DataSources(i).DataSourceReference
            End If
            txts.Add(objdsname)
            txts.Add(type)
            txts.Add(conn)

            main.Add(txts)
        Next
        Return main
    End Function
    ''' <summary>
    ''' Renames the data source called olddatasourcename and rebuilds its connection. A type other
    ''' than "Share" gives an embedded connection with the provider and connect string, and clears
    ''' any reference; "Share" sets connstr as the shared reference and drops the embedded
    ''' properties. Returns Nothing after a message box if datasourcename is already taken by a
    ''' different source.
    ''' </summary>
    Public Shared Function modifyDataSources(ByVal m_report As Report, ByVal olddatasourcename As String, ByVal datasourcename As String, ByVal datasourcetype As String, ByVal connstr As String) As Report
        For Each dsource As DataSource In m_report.DataSources
            ' Keeping the old name is allowed, so passing the same name for old and new, as
            ' addDataSources does, passes this check.
            If dsource.Name = datasourcename And dsource.Name <> olddatasourcename Then
                MsgBox("已存在同名数据源！", , "温馨提示！")
                Return Nothing
            End If
        Next
        For i As Integer = 0 To m_report.DataSources.Count - 1
            Dim newconnProp As New Microsoft.ReportingServices.RdlObjectModel.ConnectionProperties

            Dim newconnStr As New ReportExpression
            Dim dsname As Object = m_report.DataSources(i).Name
            If dsname = olddatasourcename Then
                m_report.DataSources(i).Name = datasourcename
                If datasourcetype <> "Share" Then
                    m_report.DataSources.Item(i).DataSourceReference = Nothing
                    newconnProp.DataProvider = datasourcetype
                    newconnProp.ConnectString = connstr
                    Dim username2 As String = Nothing
                    Dim password2 As String = Nothing
                    username2 = birptweb.getuser_pass(connstr)(0)
                    password2 = birptweb.getuser_pass(connstr)(1)
                    ' Integrated security is chosen whenever getuser_pass yields no user name; any
                    ' user name switches the source to Windows security with IntegratedSecurity
                    ' off.
                    If username2 = Nothing Or username2 = Nothing And password2 = Nothing Then
                        newconnProp.IntegratedSecurity = True
                        m_report.DataSources.Item(i).SecurityType = SecurityTypeEnum.Integrated
                    Else
                        newconnProp.IntegratedSecurity = False
                        m_report.DataSources.Item(i).SecurityType = SecurityTypeEnum.Windows
                    End If
                    Dim guid2 As New Guid
                    m_report.DataSources.Item(i).ConnectionProperties = newconnProp
                Else
                    m_report.DataSources.Item(i).ConnectionProperties = Nothing
                    m_report.DataSources.Item(i).SecurityType = SecurityTypeEnum.DataBase
                    m_report.DataSources.Item(i).DataSourceReference = connstr
                End If
            End If

            ' Retargets every dataset query that pointed at the old name, e.g. renaming "DS1" to
            ' "DS2" moves DS1's queries to DS2. This loop sits inside the data-source loop, so it
            ' runs once per source, but after the first pass nothing still points at the old name
            ' unless it equals the new one.
            For j As Integer = 0 To m_report.DataSets.Count - 1
                If m_report.DataSets(j).Query.DataSourceName = olddatasourcename Then
                    m_report.DataSets(j).Query.DataSourceName = datasourcename
                End If
            Next

        Next

        Return m_report
    End Function
    ''' <summary>
    ''' Adds an empty DataSource under the new name, then fills in its connection by calling
    ''' modifyDataSources with the same name as old and new. Duplicate names or any exception end in
    ''' a message box and a Nothing result.
    ''' </summary>
    Public Shared Function addDataSources(ByVal m_report As Report, ByVal datasourcename As String, ByVal datasourcetype As String, ByVal connstr As String) As Report
        Try
            Dim ds As New DataSource
            Dim creds As New DataSourceCredentials
            ds.Name = datasourcename
            For i As Integer = 0 To m_report.DataSources.Count - 1
                If m_report.DataSources.Item(i).Name = datasourcename Then
                    MsgBox("已存在同名数据源！", , "温馨提示！")
                    Return Nothing
                End If
            Next
            m_report.DataSources.Add(ds)
            Dim report As Report
            report = modifyDataSources(m_report, datasourcename, datasourcename, datasourcetype, connstr)

            Return report
        Catch ex As Exception
            MsgBox(ex.Message, , "温馨提示！")
            Return Nothing

        End Try
    End Function
    ''' <summary>
    ''' Removes the data source whose name matches, the last one if names repeat, and then publishes
    ''' the changed report to reportpath through the shared 2010 service. When no name matches, the
    ''' object passed to Remove is a fresh DataSource that is not in the collection. Dataset queries
    ''' that name the removed source are left as they are.
    ''' </summary>
    Public Shared Function deldatasources(ByVal m_report As Report, ByVal datasourcename As String, ByVal reportpath As String) As Report
        Try
            Dim ds As New DataSource
            For Each ds1 As DataSource In m_report.DataSources
                If ds1.Name = datasourcename Then
                    ds = ds1
                End If

            Next
            m_report.DataSources.Remove(ds)
            PublishReportDefinition(public_rs2010, m_report, reportpath)

            Return m_report

        Catch ex As Exception
            MsgBox(ex.Message, , "温馨提示！")
            Return Nothing

        End Try
    End Function

    ''' <summary>
    ''' Returns one entry per report parameter as [fields, defaults, valid values]. Fields hold
    ''' name, prompt, data type, hidden, nullable and multivalue as strings through implicit
    ''' conversion. Defaults and valid values are empty when absent. Otherwise they are tagged: 0
    ''' followed by [dataset name, value field, label field] for a query-based list, or 1 followed
    ''' by the literal values.
    ''' </summary>
    Public Shared Function readParameters(ByVal m_report As Report) As List(Of Object)
        Dim main As New List(Of Object)
        For i As Integer = 0 To m_report.ReportParameters.Count - 1
            Dim sub1 As New List(Of Object)
            Dim par1 As New List(Of String)

            Dim objpar As Object = m_report.ReportParameters(i).Name
            Dim objprom As Object = m_report.ReportParameters(i).Prompt.Expression
            Dim objDtype As Object = m_report.ReportParameters(i).DataType
            Dim objhide As Object = m_report.ReportParameters(i).Hidden
            Dim objnull As Object = m_report.ReportParameters(i).Nullable
            Dim objmulvalue As Object = m_report.ReportParameters(i).MultiValue

            par1.Add(objpar)
            par1.Add(objprom)
            par1.Add(objDtype)
            par1.Add(objhide)
            par1.Add(objnull)
            par1.Add(objmulvalue)

            Dim defaultvalues As New List(Of Object)

            If Not m_report.ReportParameters(i).DefaultValue Is Nothing Then
                If Not m_report.ReportParameters(i).DefaultValue.DataSetReference Is Nothing Then
                    Dim dsrdefaultvalue As New List(Of Object)
                    Dim objvalue As Object = m_report.ReportParameters(i).DefaultValue.DataSetReference.ValueField
                    Dim objdname As Object = m_report.ReportParameters(i).DefaultValue.DataSetReference.DataSetName
                    Dim objlabel As Object = m_report.ReportParameters(i).DefaultValue.DataSetReference.LabelField
                    dsrdefaultvalue.Add(objdname)
                    dsrdefaultvalue.Add(objvalue)
                    dsrdefaultvalue.Add(objlabel)
                    defaultvalues.Add(0)
                    defaultvalues.Add(dsrdefaultvalue)
                Else
                    Dim falvalue As New List(Of Object)
                    ' Literal defaults keep only their expressions, in declared order.
                    For j As Integer = 0 To m_report.ReportParameters(i).DefaultValue.Values.Count - 1
                        Dim objexp As String
                        objexp = m_report.ReportParameters(i).DefaultValue.Values(j).Value.Expression
                        falvalue.Add(objexp)
                    Next
                    defaultvalues.Add(1)
                    defaultvalues.Add(falvalue)
                End If
            End If

            '可用值
            Dim ValidValues As New List(Of Object)
            If Not m_report.ReportParameters(i).ValidValues Is Nothing Then
                If Not m_report.ReportParameters(i).ValidValues.DataSetReference Is Nothing Then
                    Dim DataSetReference As New List(Of Object)
                    Dim objvalue As Object = m_report.ReportParameters(i).ValidValues.DataSetReference.ValueField
                    Dim objdname As Object = m_report.ReportParameters(i).ValidValues.DataSetReference.DataSetName
                    Dim objlabel As Object = m_report.ReportParameters(i).ValidValues.DataSetReference.LabelField
                    DataSetReference.Add(objdname)
                    DataSetReference.Add(objvalue)
                    DataSetReference.Add(objlabel)
                    ValidValues.Add(0)
                    ValidValues.Add(DataSetReference)
                Else
                    Dim ParameterValues As New List(Of Object)
                    ' Literal valid values are flattened into alternating value then label, so two
                    ' entries give [v1, l1, v2, l2]; readers must step through them in pairs.
                    For j As Integer = 0 To m_report.ReportParameters(i).ValidValues.ParameterValues.Count - 1
                        Dim objlvalue As Object = m_report.ReportParameters(i).ValidValues.ParameterValues(j).Label.Expression
                        Dim objozalue As Object = m_report.ReportParameters(i).ValidValues.ParameterValues(j).Value.Value.Expression
                        ParameterValues.Add(objozalue)
                        ParameterValues.Add(objlvalue)
                    Next
                    ValidValues.Add(1)
                    ValidValues.Add(ParameterValues)
                End If
            End If
            sub1.Add(par1)
            sub1.Add(defaultvalues)
            sub1.Add(ValidValues)

            main.Add(sub1)
        Next

        Return main
    End Function
End Class
