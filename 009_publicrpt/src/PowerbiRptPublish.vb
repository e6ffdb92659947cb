' Publishes RDL reports and SMDL models from a local folder to a Reporting Services 2005 server
' and manages their data sources. publish_all collects files into the shared list through
' FindFile, picks a data source kind for each file and hands each one to PublishFile. PublishFile
' creates the target folders on its first call, creates a shared data source, uploads the file
' with PublishReport_model and relinks the item's data source to the shared one. Several methods
' replace the rs field with PowerbiRptModify.public_rs2005, so after the first data-source call
' every later call uses that proxy. Other helpers read, edit, rename and relink data sources, and
' read or rewrite XML configuration values.
Imports ADODB
Imports System.Reflection.Missing
Imports GlacialComponents.Controls
Imports GlacialComponents.Utilities
Imports System.Data.Common
Imports Microsoft.SqlServer
Imports System.Xml
Imports public_rpt.ReportService2005
Imports System.Net
Imports System.IO

Public Class PowerbiRptPublish

    ''' <summary>
    ''' Service proxy used by most methods. The data-source helpers reassign it to
    ''' PowerbiRptModify.public_rs2005, so the object it refers to changes during a publish run.
    ''' </summary>
    Public rs As New ReportingService2005()
    Public birptweb As PowerbiRptWeb = New PowerbiRptWeb()

    ''' <summary>
    ''' Last definition built by createdatasourcedefinition, which CreateSampleDataSource then sends
    ''' to the server.
    ''' </summary>
    Private definition1 As DataSourceDefinition = Nothing
    ''' <summary>
    ''' Bytes of the file most recently read by PublishReport_model.
    ''' </summary>
    Public definition As Byte() = Nothing
    Public warnings As Warning() = Nothing

    ''' <summary>
    ''' Accumulator filled by FindFile and all its recursive calls. publish_all clears it before
    ''' each run.
    ''' </summary>
    Public list As New List(Of String)
    ''' <summary>
    ''' Number of PublishFile calls since publish_all last reset it. The folders are created only
    ''' when it reaches 1.
    ''' </summary>
    Public number As Integer = 0
    Public version As String
    Public url As String

    Public Function publish_all(ByVal SqlServerName As String, ByVal OlapServerName As String, ByVal User As String, ByVal PassWord As String, ByVal path As String, ByVal Model_ReportFile As String, ByVal IsModel As Boolean, ByVal version As String) As List(Of String)
        Dim index As Integer
        Dim resultlist As New List(Of String)
        Dim itemlist As List(Of String)
        Dim item As String

        rs.Credentials = CredentialCache.DefaultCredentials
        url = rs.Url
        ' Reset for each run: list would otherwise keep files from earlier calls, and number would
        ' skip folder creation.
        list.Clear()
        number = 0
        If path = Nothing OrElse Not Directory.Exists(path) Then
            itemlist = Nothing
        Else
            ' IsModel doubles as FindFile's recursion switch, so subfolders are searched only when
            ' publishing models.
            itemlist = FindFile(path, IsModel, Nothing)
        End If
        If itemlist Is Nothing Then
            resultlist.Add("publish_all:: " & path & ",上传失败!")
        Else
            For index = 0 To itemlist.Count - 1
                Dim DataSourceFile As String
                Dim SubDirectory As String
                Dim fileitem As String
                Dim result As String
                Dim DataSourceType As Integer
                Dim ServerName As String
                Dim itemuser As String
                Dim itempassword As String
                item = itemlist(index).ToString()
                ' Ordinary reports get type 3, file names containing _olap get type 2, and models
                ' get type 1. Example: with IsModel False, a path ending in sales_olap.rdl gets
                ' type 2, the PowerBI_Sources folder, the OLAP server and no credentials.
                If IsModel = False Then
                    If item.IndexOf("_olap") < 0 Then
                        DataSourceType = 3
                        DataSourceFile = "PowerBI_Model"
                        ServerName = SqlServerName
                        itemuser = User
                        itempassword = PassWord
                    Else
                        DataSourceType = 2
                        DataSourceFile = "PowerBI_Sources"
                        ServerName = OlapServerName
                        itemuser = Nothing
                        itempassword = Nothing
                    End If
                Else
                    DataSourceType = 1
                    DataSourceFile = "PowerBI_Sources"
                    ServerName = SqlServerName
                    itemuser = User
                    itempassword = PassWord
                End If
                ' Overwrite is requested for both the data source and the report, and each file
                ' adds one result line.
                result = PublishFile(ServerName, item, DataSourceFile, Model_ReportFile, DataSourceType, itemuser, itempassword, True, True, IsModel, version)
                resultlist.Add(result)
            Next
        End If
        Return resultlist
    End Function

    ''' <summary>
    ''' Returns the upload message from PublishReport_model, with any later error text appended.
    ''' Exceptions from CreateSampleDataSource are not caught here, so they leave both this method
    ''' and publish_all.
    ''' </summary>
    Public Function PublishFile(ByVal ServerName As String, ByVal path As String, ByVal DataSourceFile As String, ByVal Report_ModelFile As String, ByVal DataSourceType As Integer, ByVal user As String, ByVal password As String, ByVal IsCoverDataSouce As Boolean, ByVal IsCoverReport As Boolean, ByVal IsModel As Boolean, ByVal version As String) As String
        rs.Credentials = CredentialCache.DefaultCredentials
        Dim modelname As String
        Dim reportname As String
        number += 1
        ' reportname is the text between the last backslash and the last dot. Example:
        ' C:\r\Sales.rdl gives Substring(5, 10 - 4 - 1) = Sales, which matches the item name
        ' PublishReport_model creates.
        If path.LastIndexOf(".") < 0 Then
            reportname = path.Substring(path.LastIndexOf("\") + 1)
        Else
            reportname = path.Substring(path.LastIndexOf("\") + 1, path.LastIndexOf(".") - path.LastIndexOf("\") - 1)
        End If

        If number = 1 Then
            ' Folder creation errors, such as a folder that already exists, are only logged, so
            ' publishing continues.
            Try
                rs.CreateFolder(DataSourceFile, "/", Nothing)
                Console.WriteLine("folder created successfully:", "gg")
            Catch e As Exception
                Console.WriteLine("hq" & e.Message)
            End Try
            Try
                rs.CreateFolder(Report_ModelFile, "/", Nothing)
                Console.WriteLine("folder created successfully:", "gg")
            Catch e As Exception
                Console.WriteLine("hq" & e.Message)
            End Try

        End If
        Dim sourcename_kd As String = ""
        Dim sourcename_uf As String = ""
        Dim datasetname_kd As String = ""
        Dim datasetname_uf As String = ""
        ' For any other version value, all four names stay empty strings.
        If version = "kingdee" Then
            sourcename_kd = "Bramelin Kd K3"
            sourcename_uf = "Bramelin Kd k3 Dw"
            datasetname_kd = "bramelin_kd_k3"

            datasetname_uf = "bramelin_kd_k3_dw"
        ElseIf version = "ufida" Then
            sourcename_kd = "Bramelin Uf U8"
            sourcename_uf = "Bramelin Uf U8 Dw"
            datasetname_kd = "bramelin_uf_u8"

            datasetname_uf = "bramelin_u8_dw"
        End If

        ' Type 3 creates no shared source here. Types 2 and 1 overwrite theirs when
        ' IsCoverDataSouce is True.
        If DataSourceType = 2 Then
            CreateSampleDataSource(user, password, sourcename_kd, DataSourceFile, "OLEDB-MD", IsCoverDataSouce, "data source=" & ServerName & ";initial catalog=" & datasetname_kd, Nothing)
        ElseIf DataSourceType = 1 Then
            CreateSampleDataSource(user, password, sourcename_uf, DataSourceFile, "SQL", IsCoverDataSouce, "data source=" & ServerName & ";initial catalog=" & datasetname_uf, Nothing)
        End If
        Try
            modelname = ""
            PublishFile = PublishReport_model(rs, path, Report_ModelFile, IsModel, IsCoverReport)

            ' If the item has several data sources, only the last name is kept, and only that one
            ' is relinked below.
            For Each dataSource As DataSource In rs.GetItemDataSources("/" & Report_ModelFile & "/" & reportname)
                modelname = dataSource.Name.ToString()
            Next
            ' Type 2 links to the OLEDB-MD source name; every other type links to the SQL source
            ' name inside DataSourceFile.
            If DataSourceType = 1 Then

                Modify_ShareDataSource_Path("/" & Report_ModelFile & "/" & reportname, "/" & DataSourceFile & "/" & sourcename_uf, modelname)
            ElseIf DataSourceType = 2 Then

                Modify_ShareDataSource_Path("/" & Report_ModelFile & "/" & reportname, "/" & DataSourceFile & "/" & sourcename_kd, modelname)
            Else

                Modify_ShareDataSource_Path("/" & Report_ModelFile & "/" & reportname, "/" & DataSourceFile & "/" & sourcename_uf, modelname)
            End If

        Catch e As Exception
            PublishFile = PublishFile & vbCrLf & e.Message
        End Try

    End Function

    Public Function createdatasourcedefinition(ByVal user As String, ByVal password As String, ByVal extension As String, ByVal connectionString As String) As DataSourceDefinition
        Dim source As New DataSourceDefinition()
        definition1 = source
        ' And binds tighter than Or, so the test reduces to user = Nothing. In VB that is also
        ' True for an empty string, so a blank user selects integrated security whatever the
        ' password is.
        If user = Nothing Or user = Nothing And password = Nothing Then
            source.CredentialRetrieval = CredentialRetrievalEnum.Integrated
        Else
            source.CredentialRetrieval = CredentialRetrievalEnum.Store
            source.UserName = user
            source.Password = password

        End If
        source.ConnectString = connectionString
        source.Enabled = True
        ' The Specified flags make the proxy send Enabled and ImpersonateUser; without them these
        ' values would be left out of the request.
        source.EnabledSpecified = True
        source.Extension = extension
        source.ImpersonateUser = False
        source.ImpersonateUserSpecified = True
        source.Prompt = Nothing
        source.WindowsCredentials = False
        Return source
    End Function

    ''' <summary>
    ''' Creates a shared data source called name in folder DataSourceFileItem, or overwrites it when
    ''' IsCover is True, and attaches a description property built by birptweb.
    ''' </summary>
    Public Sub CreateSampleDataSource(ByVal user As String, ByVal password As String, ByVal name As String, ByVal DataSourceFileItem As String, ByVal extension As String, ByVal IsCover As Boolean, ByVal connectionString As String, ByVal description As String)
        rs = PowerbiRptModify.public_rs2005
        definition1 = createdatasourcedefinition(user, password, extension, connectionString)
        Dim booloverwriteitem As Boolean
        If IsCover = True Then

            booloverwriteitem = True
        Else
            booloverwriteitem = False
        End If
        Dim properties As ReportService2005.[Property]() = birptweb.CreateDescriptionProperty(description)
        rs.CreateDataSource(name, DataSourceFileItem, booloverwriteitem, definition1, properties)

        Console.WriteLine("Data source {0} created successfully", name)
    End Sub

    ''' <summary>
    ''' Returns the name, extension and connection string in that order. The name is the text after
    ''' the last slash, so /PowerBI_Sources/Sales gives Sales.
    ''' </summary>
    Public Function GetDatasource(ByVal itempath As String) As List(Of Object)
        rs = PowerbiRptModify.public_rs2005
        Dim resultlist As New List(Of Object)
        Dim d As DataSourceDefinition = rs.GetDataSourceContents(itempath)
        Dim name As String = itempath.Substring(itempath.LastIndexOf("/") + 1, itempath.Length - itempath.LastIndexOf("/") - 1)

        resultlist.Add(name)
        resultlist.Add(d.Extension)
        resultlist.Add(d.ConnectString)
        Return resultlist
    End Function

    Public Function Getfolder(ByVal itempath As String) As List(Of Object)
        rs = PowerbiRptModify.public_rs2005
        Dim resultlist As New List(Of Object)
        Dim properties1 As ReportService2005.[Property]() = New ReportService2005.[Property](1) {}
        Dim p1 As New ReportService2005.[Property]()
        Dim p2 As New ReportService2005.[Property]()

        p1.Name = "Name"

        p2.Name = "Description"

        properties1(0) = p1
        properties1(1) = p2


        Dim properties As ReportService2005.[Property]() = rs.GetProperties(itempath, properties1)
        Dim p As ReportService2005.[Property]
        ' Values are added in the order of the array the server returns for the two requested
        ' properties.
        For Each p In properties

            resultlist.Add(p.Value)
        Next
        Return resultlist
    End Function


    ''' <summary>
    ''' Replaces the contents first, then renames the item within the same parent folder. Example:
    ''' /PowerBI_Sources/Old with name New moves to /PowerBI_Sources/New. The returned list is
    ''' always empty.
    ''' </summary>
    Public Function modifyDatasource(ByVal user As String, ByVal password As String, ByVal name As String, ByVal DataSourceFileItem As String, ByVal extension As String, ByVal connectionString As String) As List(Of Object)
        Dim definition As DataSourceDefinition
        rs = PowerbiRptModify.public_rs2005
        Dim resultlist As New List(Of Object)
        definition = New DataSourceDefinition()
        definition.Extension = extension
        definition.ConnectString = connectionString
        If user = Nothing Or user = Nothing And password = Nothing Then
            definition.CredentialRetrieval = CredentialRetrievalEnum.Integrated
        Else
            definition.CredentialRetrieval = CredentialRetrievalEnum.Store
            definition.UserName = user
            definition.Password = password

        End If

        rs.SetDataSourceContents(DataSourceFileItem, definition)

        Dim newpath As String = DataSourceFileItem.Substring(0, DataSourceFileItem.LastIndexOf("/")) & "/" & name
        rename(DataSourceFileItem, newpath) '再修改名称
        Return resultlist
    End Function

    Public Sub rename(ByVal oldpath As String, ByVal newpath As String)
        rs = PowerbiRptModify.public_rs2005
        ' Assign the batch ID to the session of the service.
        Dim batchHeaderObj As New BatchHeader()
        ' MoveItem is only queued under this batch ID and runs at ExecuteBatch. Finally clears the
        ' header so later calls on the shared proxy are not batched.
        batchHeaderObj.BatchID = rs.CreateBatch()
        rs.BatchHeaderValue = batchHeaderObj

        Try
            rs.MoveItem(oldpath, newpath)
            rs.ExecuteBatch()
        Finally
            ' Clear the batch ID so that the session is no longer batching.
            rs.BatchHeaderValue = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Reads the whole file into the definition field, then creates a report or model named after
    ''' the file. Every outcome is returned as the path plus a success or failure text rather than
    ''' thrown.
    ''' </summary>
    Public Function PublishReport_model(ByVal rs As ReportingService2005, ByVal path As String, ByVal ReportFileItem As String, ByVal IsModel As Boolean, ByVal IsCover As Boolean) As String
        Try
            Dim stream As FileStream = File.OpenRead(path)
            definition = New [Byte](stream.Length() - 1) {}
            stream.Read(definition, 0, CInt(stream.Length))
            stream.Close()
        Catch e As IOException
            Console.WriteLine(e.Message)
            Return path & ",上传失败!" & vbCrLf & e.Message
        End Try
        Try
            ' The item name is the file name without its extension ("Sales" for a path ending in
            ' Sales.rdl). Paths from FindFile always end in .rdl or .smdl.
            Dim reportname As String = System.IO.Path.GetFileNameWithoutExtension(path)
            If IsModel = False Then
                warnings = rs.CreateReport(reportname, ReportFileItem, IsCover, definition, Nothing)
            Else
                ' CreateModel takes no overwrite flag, so covering means deleting the old model
                ' first. A failed delete, for example when no model exists yet, is only logged.
                If IsCover = True Then
                    Try
                        rs.DeleteItem(ReportFileItem + "/" + reportname)
                    Catch ex As Exception
                        Console.WriteLine(ex.Message)
                    End Try
                End If
                warnings = rs.CreateModel(reportname, ReportFileItem, definition, Nothing)
            End If

            If Not (warnings Is Nothing) Then
                Dim warning As Warning
                For Each warning In warnings
                    Console.WriteLine(warning.Message)
                Next warning
            Else
                Console.WriteLine("Report: {0} published successfully with no warnings", reportname)
            End If
            PublishReport_model = path & ",上传成功!"
        Catch e As Exception
            Console.WriteLine(e.Message)

            PublishReport_model = path & ",上传失败!" & vbCrLf & e.Message
        End Try
    End Function

    ''' <summary>
    ''' Replaces all of the item's data sources with a single reference named sources_name that
    ''' points to the shared source at sources_path. Every error is swallowed, so a failed relink
    ''' leaves no trace in PublishFile's result.
    ''' </summary>
    Public Sub Modify_ShareDataSource_Path(ByVal report_model_path As String, ByVal sources_path As String, ByVal sources_name As String)

        Try
            rs = PowerbiRptModify.public_rs2005
            Dim dataSourceRef As New DataSourceReference()
            Dim definition As New DataSourceDefinition()
            Dim ds As New DataSource()
            Dim dsarry(0) As DataSource

            dataSourceRef.Reference = sources_path
            ds.Item = dataSourceRef
            ds.Name = sources_name

            Dim arrdatasource(20) As DataSource
            Dim dse As DataSource

            dsarry(0) = ds


            For Each dse In arrdatasource
            Next
            rs.SetItemDataSources(report_model_path, dsarry)

        Catch e As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Only the entry whose name matches sources_name is changed, then the whole array is written
    ''' back. With no sharepathitem (null or empty) the entry becomes an embedded definition built
    ''' from the credentials; otherwise it becomes a reference to that shared path.
    ''' </summary>
    Public Sub modify_datasource_path(ByVal report_model_path As String, ByVal sources_name As String, ByVal user As String, ByVal password As String, ByVal extension As String, ByVal connectionString As String, Optional ByVal sharepathitem As String = Nothing)

        Dim definition As DataSourceDefinition
        rs = PowerbiRptModify.public_rs2005
        Dim dataSourceRef As DataSourceReference
        Dim ds As New DataSource()
        Dim arrdatasource(20) As DataSource
        arrdatasource = rs.GetItemDataSources(report_model_path)

        For i As Integer = 0 To arrdatasource.Length - 1
            Dim dstype As Type = arrdatasource(i).Item.GetType()
            If arrdatasource(i).Name = sources_name Then

                If sharepathitem = Nothing Then
                    definition = New DataSourceDefinition()
                    definition = createdatasourcedefinition(user, password, extension, connectionString)
                    arrdatasource(i).Item = definition
                Else
                    dataSourceRef = New DataSourceReference()
                    dataSourceRef.Reference = sharepathitem
                    arrdatasource(i).Item = dataSourceRef
                End If
                rs.SetItemDataSources(report_model_path, arrdatasource)
            End If
        Next

    End Sub

    ''' <summary>
    ''' dir must end with a backslash because file names are appended directly. Example: C:\rpt\
    ''' with subfolder a recurses into C:\rpt\a\. Subfolder files come before the folder's own
    ''' files, and .rdl files before .smdl files. A bad or empty dir adds a marker entry instead of
    ''' throwing.
    ''' </summary>
    Public Function FindFile(ByVal dir As String, ByVal IsResursion As Boolean, ByVal ExtensionName As String) As List(Of String)
        '第一个参数为父级目录，第二个参数是递归的开关，第三个参数为筛选文件的扩展名。
        Dim sonDir As DirectoryInfo
        Dim ExtName As String
        Dim File As FileInfo
        Dim mydir As DirectoryInfo

        If dir <> Nothing And dir <> "" Then
            Try
                mydir = New DirectoryInfo(dir)
                If IsResursion = True Then
                    For Each sonDir In mydir.GetDirectories()
                        FindFile(mydir.ToString & sonDir.ToString & "\", IsResursion, ExtensionName)
                    Next
                End If
                If ExtensionName <> Nothing Then ExtName = ExtensionName

                For Each File In mydir.GetFiles("*.rdl")
                    list.Add(dir & File.ToString())
                Next
                For Each File In mydir.GetFiles("*.smdl")
                    list.Add(dir & File.ToString())
                Next

            Catch
                list.Add(dir & "不是有效地址！")
            End Try
        Else
            list.Add(dir & "is null")
        End If

        Return list
    End Function
    ''' <summary>
    ''' Returns the names of folders directly under the root only; reports and deeper folders are
    ''' skipped.
    ''' </summary>
    Public Function getitems() As List(Of String)
        rs.Credentials = CredentialCache.DefaultCredentials
        Dim resultlist As New List(Of String)
        ' Get a catalog of items from the report server.
        Dim items As CatalogItem() = rs.ListChildren("/", False)

        Dim item As CatalogItem
        For Each item In items
            If item.Type = ItemTypeEnum.Folder Then
                resultlist.Add(item.Name)
            End If

        Next item
        Return resultlist
    End Function
    Private Sub modify_profile(ByVal ServerName As String, ByVal path As String)
        Dim profilepath As String
        Dim Port As String
        Dim ServerName_port As String
        Dim Instance_port As String
        Dim doc As New XmlDocument()
        Dim itemnode As XmlNode
        Dim XPATHExpression As String

        Try

            profilepath = path & "\VbPublish.exe.config"

            ' A named instance is split at the backslash: srv\inst gives host srv and the path
            ' segment ReportServer_inst. A plain name gives ReportServer with no suffix.
            If ServerName.IndexOf("\") < 0 Then
                ServerName_port = ServerName
                Instance_port = Nothing
            Else
                ServerName_port = ServerName.Substring(0, ServerName.IndexOf("\"))
                Instance_port = "_" & ServerName.Substring(ServerName.IndexOf("\") + 1)
            End If

            doc.Load(profilepath)

            XPATHExpression = "configuration/applicationSettings/VbPublish.My.MySettings/setting[@name='VbPublish_win2003b_ReportingService2005']/value"

            itemnode = doc.SelectSingleNode(XPATHExpression)

            ' The file is saved only when the setting node exists. Any error is shown in a message
            ' box instead of being raised.
            If Not (itemnode Is Nothing) Then
                itemnode.InnerText = "http://" & ServerName_port & ":80/ReportServer" & Instance_port & "/ReportService2005.asmx"

                doc.Save(profilepath)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, vbInformation, "温馨提示！")
        End Try

    End Sub


    ''' <summary>
    ''' Returns the node text, an empty string when the path matches nothing, or a failure-prefixed
    ''' message on error. Callers must inspect the text to tell these three cases apart.
    ''' </summary>
    Public Function GetVersion(ByVal configFileName As String, ByVal configStringPath As String) As String
        Dim resultversion As String = ""
        Dim doc As New XmlDocument()
        Dim oNode As XmlNode ' 定义Xml节点  
        Try
            doc.Load(configFileName)
            oNode = doc.SelectSingleNode(configStringPath)

            If Not (oNode Is Nothing) Then

                resultversion = oNode.InnerText   '输出节点数据
            End If

        Catch e As Exception
            resultversion = "获取版本信息失败:" & e.Message
        End Try
        Return resultversion
    End Function


End Class
