' Report server stand-in (not the real server): the catalog of folders, reports, shared data sources, models and
' resources, kept in a folder. A catalog folder is a directory; a report is "<name>.rdl", a shared data source
' "<name>.rds" (its definition as XML), a model "<name>.smdl", any other file a resource. Item properties and a
' report's data source bindings are kept beside the item in ".<file>.props" / ".<file>.datasources".
Imports System.IO
Imports System.Web.Services.Protocols
Imports System.Xml
Imports System.Xml.Linq
Imports System.Xml.Serialization

Public Class CatalogEntry
    Public FsPath As String
    Public CatalogPath As String
    Public Name As String
    Public Type As ItemTypeEnum
End Class

Public NotInheritable Class Catalog
    Public Shared ReadOnly Lock As New Object
    Private Shared ReadOnly Extensions As New Dictionary(Of ItemTypeEnum, String) From {
        {ItemTypeEnum.Report, ".rdl"}, {ItemTypeEnum.DataSource, ".rds"}, {ItemTypeEnum.Model, ".smdl"}}

    Public Shared ReadOnly Property Root As String
        Get
            Dim folder = Environment.GetEnvironmentVariable("REPORTSERVER_CATALOG")
            If String.IsNullOrEmpty(folder) Then folder = System.Configuration.ConfigurationManager.AppSettings("CatalogFolder")
            If String.IsNullOrEmpty(folder) Then folder = "App_Data/catalog"
            If Not Path.IsPathRooted(folder) Then folder = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, folder)
            Directory.CreateDirectory(folder)
            Return folder
        End Get
    End Property

    Public Shared Function Fault(message As String) As SoapException
        Return New SoapException(message, SoapException.ClientFaultCode)
    End Function

    ''' <summary>Splits "/a/b" into its names; the path must start with "/".</summary>
    Public Shared Function Names(catalogPath As String) As String()
        ' The message states the real server's rule that a full path must be shorter than 260
        ' characters, but this stub checks only that the path starts with "/" and is not Nothing.
        ' It accepts longer paths, unlike the Reporting Services web service, which rejects them
        ' with this fault.
        If catalogPath Is Nothing OrElse Not catalogPath.StartsWith("/") Then Throw Fault("The path of the item '" & catalogPath & "' is not valid. The full path must be less than 260 characters long and start with slash.")
        Dim parts = catalogPath.Split(New Char() {"/"c}, StringSplitOptions.RemoveEmptyEntries)
        For Each n In parts
            CheckName(n)
        Next
        Return parts
    End Function

    Public Shared Sub CheckName(name As String)
        If String.IsNullOrEmpty(name) OrElse name.StartsWith(".") OrElse name.IndexOfAny(New Char() {"/"c, "\"c, ":"c, "?"c, ";"c, "@"c, "&"c, "="c, "+"c, "$"c, ","c, "*"c, "<"c, ">"c, "|"c, """"c}) >= 0 Then
            Throw Fault("The name of the item '" & name & "' is not valid.")
        End If
    End Sub

    Public Shared Function Join(parentPath As String, name As String) As String
        Return If(parentPath.TrimEnd("/"c) = "", "/" & name, parentPath.TrimEnd("/"c) & "/" & name)
    End Function

    ''' <summary>The item at a catalog path, or Nothing.</summary>
    Public Shared Function Find(catalogPath As String) As CatalogEntry
        Dim parts = Names(catalogPath)
        If parts.Length = 0 Then Return New CatalogEntry With {.FsPath = Root, .CatalogPath = "/", .Name = "", .Type = ItemTypeEnum.Folder}
        Dim dir = Root
        For i = 0 To parts.Length - 2
            dir = Path.Combine(dir, parts(i))
            If Not Directory.Exists(dir) Then Return Nothing
        Next
        Return EntryIn(dir, parts(parts.Length - 1), "/" & String.Join("/", parts))
    End Function

    Private Shared Function EntryIn(dir As String, name As String, catalogPath As String) As CatalogEntry
        If Directory.Exists(Path.Combine(dir, name)) Then Return New CatalogEntry With {.FsPath = Path.Combine(dir, name), .CatalogPath = catalogPath, .Name = name, .Type = ItemTypeEnum.Folder}
        For Each kv In Extensions
            Dim f = Path.Combine(dir, name & kv.Value)
            If File.Exists(f) Then Return New CatalogEntry With {.FsPath = f, .CatalogPath = catalogPath, .Name = name, .Type = kv.Key}
        Next
        If File.Exists(Path.Combine(dir, name)) Then Return New CatalogEntry With {.FsPath = Path.Combine(dir, name), .CatalogPath = catalogPath, .Name = name, .Type = ItemTypeEnum.Resource}
        Return Nothing
    End Function

    Public Shared Function Require(catalogPath As String) As CatalogEntry
        Dim e = Find(catalogPath)
        If e Is Nothing Then Throw Fault("The item '" & catalogPath & "' cannot be found.")
        Return e
    End Function

    Public Shared Function RequireFolder(catalogPath As String) As CatalogEntry
        Dim e = Require(catalogPath)
        If e.Type <> ItemTypeEnum.Folder Then Throw Fault("The item '" & catalogPath & "' is not a folder.")
        Return e
    End Function

    Public Shared Function Children(folder As CatalogEntry, recursive As Boolean) As List(Of CatalogEntry)
        Dim result As New List(Of CatalogEntry)
        Dim names As New SortedSet(Of String)(StringComparer.Ordinal)
        For Each d In Directory.GetDirectories(folder.FsPath)
            names.Add(Path.GetFileName(d))
        Next
        For Each f In Directory.GetFiles(folder.FsPath)
            Dim n = Path.GetFileName(f)
            If n.StartsWith(".") Then Continue For
            Dim ext = Path.GetExtension(n)
            names.Add(If(Extensions.ContainsValue(ext), Path.GetFileNameWithoutExtension(n), n))
        Next
        For Each n In names
            If n.StartsWith(".") Then Continue For
            Dim e = EntryIn(folder.FsPath, n, Join(folder.CatalogPath, n))
            If e Is Nothing Then Continue For
            result.Add(e)
            If recursive AndAlso e.Type = ItemTypeEnum.Folder Then result.AddRange(Children(e, True))
        Next
        Return result
    End Function

    ''' <summary>Creates an item (folder when content is Nothing) under a parent folder.</summary>
    Public Shared Function Create(name As String, parentPath As String, type As ItemTypeEnum, content As Byte(), overwrite As Boolean, properties As [Property]()) As CatalogEntry
        CheckName(name)
        Dim parent = RequireFolder(parentPath)
        Dim existing = EntryIn(parent.FsPath, name, Join(parent.CatalogPath, name))
        If existing IsNot Nothing Then
            If Not overwrite OrElse existing.Type <> type Then Throw Fault("The item '" & existing.CatalogPath & "' already exists.")
        End If
        Dim e As New CatalogEntry With {.Name = name, .CatalogPath = Join(parent.CatalogPath, name), .Type = type}
        If type = ItemTypeEnum.Folder Then
            e.FsPath = Path.Combine(parent.FsPath, name)
            Directory.CreateDirectory(e.FsPath)
        Else
            e.FsPath = Path.Combine(parent.FsPath, name & If(Extensions.ContainsKey(type), Extensions(type), ""))
            File.WriteAllBytes(e.FsPath, content)
        End If
        If properties IsNot Nothing Then SaveProperties(e, properties)
        Return e
    End Function

    Public Shared Function Sidecar(e As CatalogEntry, kind As String) As String
        Return Path.Combine(Path.GetDirectoryName(e.FsPath), "." & Path.GetFileName(e.FsPath) & "." & kind)
    End Function

    Public Shared Sub Delete(e As CatalogEntry)
        If e.CatalogPath = "/" Then Throw Fault("The root folder cannot be deleted.")
        If e.Type = ItemTypeEnum.Folder Then Directory.Delete(e.FsPath, True) Else File.Delete(e.FsPath)
        For Each kind In New String() {"props", "datasources"}
            If File.Exists(Sidecar(e, kind)) Then File.Delete(Sidecar(e, kind))
        Next
    End Sub

    Public Shared Sub Move(itemPath As String, targetPath As String)
        Dim e = Require(itemPath)
        If e.CatalogPath = "/" Then Throw Fault("The root folder cannot be moved.")
        Dim parts = Names(targetPath)
        If parts.Length = 0 Then Throw Fault("The path of the item '" & targetPath & "' is not valid.")
        Dim newName = parts(parts.Length - 1)
        Dim parent = RequireFolder("/" & String.Join("/", parts, 0, parts.Length - 1))
        If EntryIn(parent.FsPath, newName, targetPath) IsNot Nothing Then Throw Fault("The item '" & targetPath & "' already exists.")
        If e.Type = ItemTypeEnum.Folder AndAlso (parent.FsPath & "/").StartsWith(e.FsPath & "/") Then Throw Fault("A folder cannot be moved into itself.")
        Dim ext = If(Extensions.ContainsKey(e.Type), Extensions(e.Type), "")
        Dim moved As New CatalogEntry With {.FsPath = Path.Combine(parent.FsPath, newName & ext), .CatalogPath = targetPath, .Name = newName, .Type = e.Type}
        For Each kind In New String() {"props", "datasources"}
            If File.Exists(Sidecar(e, kind)) Then File.Move(Sidecar(e, kind), Sidecar(moved, kind))
        Next
        If e.Type = ItemTypeEnum.Folder Then Directory.Move(e.FsPath, moved.FsPath) Else File.Move(e.FsPath, moved.FsPath)
    End Sub

    ' ---------------------------------------------------------------- properties

    Public Shared Function LoadStored(Of T)(file As String) As List(Of T)
        If Not IO.File.Exists(file) Then Return New List(Of T)
        Using s = IO.File.OpenRead(file)
            Return CType(New XmlSerializer(GetType(List(Of T))).Deserialize(s), List(Of T))
        End Using
    End Function

    Public Shared Sub SaveStored(Of T)(file As String, items As List(Of T))
        Using s = IO.File.Create(file)
            Call New XmlSerializer(GetType(List(Of T))).Serialize(s, items)
        End Using
    End Sub

    Public Shared Sub SaveProperties(e As CatalogEntry, properties As [Property]())
        Dim stored = LoadStored(Of [Property])(Sidecar(e, "props"))
        For Each p In properties
            If p Is Nothing OrElse p.Name Is Nothing Then Continue For
            stored.RemoveAll(Function(x) x.Name = p.Name)
            stored.Add(p)
        Next
        SaveStored(Sidecar(e, "props"), stored)
    End Sub

    ''' <summary>Built-in properties followed by the stored ones.</summary>
    Public Shared Function AllProperties(e As CatalogEntry) As List(Of [Property])
        Dim result As New List(Of [Property])
        result.Add(New [Property] With {.Name = "Name", .Value = e.Name})
        result.Add(New [Property] With {.Name = "Path", .Value = e.CatalogPath})
        result.Add(New [Property] With {.Name = "Type", .Value = e.Type.ToString()})
        Dim info As FileSystemInfo = If(e.Type = ItemTypeEnum.Folder, CType(New DirectoryInfo(e.FsPath), FileSystemInfo), New FileInfo(e.FsPath))
        result.Add(New [Property] With {.Name = "CreationDate", .Value = XmlConvert.ToString(info.CreationTime, XmlDateTimeSerializationMode.Local)})
        result.Add(New [Property] With {.Name = "ModifiedDate", .Value = XmlConvert.ToString(info.LastWriteTime, XmlDateTimeSerializationMode.Local)})
        If e.Type <> ItemTypeEnum.Folder Then result.Add(New [Property] With {.Name = "Size", .Value = CType(info, FileInfo).Length.ToString()})
        For Each p In LoadStored(Of [Property])(Sidecar(e, "props"))
            result.RemoveAll(Function(x) x.Name = p.Name)
            result.Add(p)
        Next
        Return result
    End Function

    ' ---------------------------------------------------------------- data sources

    Public Shared Function ReadDefinition(e As CatalogEntry) As DataSourceDefinition
        Using s = File.OpenRead(e.FsPath)
            Return CType(New XmlSerializer(GetType(DataSourceDefinition), New XmlRootAttribute("DataSourceDefinition") With {.Namespace = Ns.Rs2005}).Deserialize(s), DataSourceDefinition)
        End Using
    End Function

    Public Shared Function DefinitionBytes(d As DataSourceDefinition) As Byte()
        If d Is Nothing Then Throw Fault("A data source definition is required.")
        Using ms As New MemoryStream()
            Call New XmlSerializer(GetType(DataSourceDefinition), New XmlRootAttribute("DataSourceDefinition") With {.Namespace = Ns.Rs2005}).Serialize(ms, d)
            Return ms.ToArray()
        End Using
    End Function

    ''' <summary>Checks that the bytes are an RDL report definition.</summary>
    Public Shared Sub CheckReportDefinition(definition As Byte())
        If definition Is Nothing Then Throw Fault("The report definition is missing.")
        Try
            Using ms As New MemoryStream(definition)
                Dim root = XDocument.Load(ms).Root
                Dim ns = root.Name.NamespaceName
                If root.Name.LocalName <> "Report" OrElse Not ns.StartsWith("http://schemas.microsoft.com/sqlserver/reporting/") OrElse Not ns.EndsWith("/reportdefinition") Then
                    Throw Fault("The definition of this report is not valid or supported by this version of Reporting Services: the root element is " & root.Name.ToString() & ".")
                End If
            End Using
        Catch ex As XmlException
            Throw Fault("The definition of this report is not valid XML: " & ex.Message)
        End Try
    End Sub

    ''' <summary>The data sources a report declares, with the bindings set through SetItemDataSources.</summary>
    Public Shared Function ItemDataSources(e As CatalogEntry) As List(Of DataSource)
        Dim result As New List(Of DataSource)
        If e.Type = ItemTypeEnum.Report Then
            Dim root = XDocument.Load(e.FsPath).Root
            Dim ns = root.Name.Namespace
            Dim folder = e.CatalogPath.Substring(0, e.CatalogPath.LastIndexOf("/"c))
            For Each ds In root.Elements(ns + "DataSources").Elements(ns + "DataSource")
                Dim item As New DataSource With {.Name = CStr(ds.Attribute("Name"))}
                Dim reference = CStr(ds.Element(ns + "DataSourceReference"))
                If reference IsNot Nothing Then
                    item.Item = New DataSourceReference With {.Reference = If(reference.StartsWith("/"), reference, Join(If(folder = "", "/", folder), reference))}
                Else
                    Dim cp = ds.Element(ns + "ConnectionProperties")
                    Dim integrated = cp IsNot Nothing AndAlso String.Equals(CStr(cp.Element(ns + "IntegratedSecurity")), "true", StringComparison.OrdinalIgnoreCase)
                    item.Item = New DataSourceDefinition With {
                        .Extension = If(cp Is Nothing, Nothing, CStr(cp.Element(ns + "DataProvider"))),
                        .ConnectString = If(cp Is Nothing, Nothing, CStr(cp.Element(ns + "ConnectString"))),
                        .CredentialRetrieval = If(integrated, CredentialRetrievalEnum.Integrated, CredentialRetrievalEnum.None),
                        .Enabled = True, .EnabledSpecified = True}
                End If
                result.Add(item)
            Next
        End If
        For Each bound In LoadStored(Of DataSource)(Sidecar(e, "datasources"))
            Dim i = result.FindIndex(Function(x) x.Name = bound.Name)
            If i >= 0 Then result(i) = bound Else result.Add(bound)
        Next
        Return result
    End Function

    Public Shared Sub SetItemDataSources(e As CatalogEntry, sources As DataSource())
        If sources Is Nothing Then Return
        Dim declared = ItemDataSources(e)
        Dim stored = LoadStored(Of DataSource)(Sidecar(e, "datasources"))
        For Each s In sources
            If s Is Nothing Then Continue For
            If e.Type = ItemTypeEnum.Report AndAlso Not declared.Exists(Function(x) x.Name = s.Name) Then Throw Fault("The data source '" & s.Name & "' cannot be found.")
            If s.Item Is Nothing Then Throw Fault("The data source '" & s.Name & "' has neither a definition nor a reference.")
            Dim r = TryCast(s.Item, DataSourceReference)
            If r IsNot Nothing Then
                Dim target = Find(r.Reference)
                If target Is Nothing OrElse target.Type <> ItemTypeEnum.DataSource Then Throw Fault("The data source '" & r.Reference & "' cannot be found.")
            End If
            stored.RemoveAll(Function(x) x.Name = s.Name)
            stored.Add(s)
        Next
        SaveStored(Sidecar(e, "datasources"), stored)
    End Sub
End Class
