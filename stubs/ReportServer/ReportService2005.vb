' Report server stand-in (not the real server): the ReportService2005 SOAP endpoint with the methods this
' project's proxies call, working on the catalog folder (see Catalog.vb). It does not render reports.
Imports System.Web.Services
Imports System.Web.Services.Description
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Public Module Ns
    Public Const Rs2005 As String = "http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices"
    Public Const Rs2010 As String = "http://schemas.microsoft.com/sqlserver/reporting/2010/03/01/ReportServer"
End Module

<XmlType([Namespace]:=Ns.Rs2005), XmlRoot([Namespace]:=Ns.Rs2005, IsNullable:=False)>
Public Class BatchHeader
    Inherits SoapHeader
    Public BatchID As String
End Class

<XmlType([Namespace]:=Ns.Rs2005)>
Public Enum ItemTypeEnum
    Unknown
    Folder
    Report
    Resource
    LinkedReport
    DataSource
    Model
End Enum

<XmlType([Namespace]:=Ns.Rs2005)>
Public Enum CredentialRetrievalEnum
    Prompt
    Store
    Integrated
    None
End Enum

<XmlType([Namespace]:=Ns.Rs2005)>
Public Class CatalogItem
    Public ID As String
    Public Name As String
    Public Path As String
    Public Type As ItemTypeEnum
    Public Description As String
End Class

<XmlType([Namespace]:=Ns.Rs2005)>
Public Class [Property]
    Public Name As String
    Public Value As String
End Class

<XmlType([Namespace]:=Ns.Rs2005)>
Public Class Warning
    Public Code As String
    Public Severity As String
    Public ObjectName As String
    Public ObjectType As String
    Public Message As String
End Class

<XmlInclude(GetType(DataSourceReference)), XmlInclude(GetType(DataSourceDefinition)), XmlType([Namespace]:=Ns.Rs2005)>
Public Class DataSourceDefinitionOrReference
End Class

<XmlType([Namespace]:=Ns.Rs2005)>
Public Class DataSourceReference
    Inherits DataSourceDefinitionOrReference
    Public Reference As String
End Class

<XmlType([Namespace]:=Ns.Rs2005)>
Public Class DataSourceDefinition
    Inherits DataSourceDefinitionOrReference
    Public Extension As String
    Public ConnectString As String
    Public UseOriginalConnectString As Boolean
    Public OriginalConnectStringExpressionBased As Boolean
    Public CredentialRetrieval As CredentialRetrievalEnum
    Public WindowsCredentials As Boolean
    Public ImpersonateUser As Boolean
    <XmlIgnore> Public ImpersonateUserSpecified As Boolean
    Public Prompt As String
    Public UserName As String
    Public Password As String
    Public Enabled As Boolean
    <XmlIgnore> Public EnabledSpecified As Boolean
End Class

<XmlType([Namespace]:=Ns.Rs2005)>
Public Class DataSource
    Public Name As String
    <XmlElement("DataSourceDefinition", GetType(DataSourceDefinition)), XmlElement("DataSourceReference", GetType(DataSourceReference))>
    Public Item As DataSourceDefinitionOrReference
End Class

<WebService([Namespace]:=Ns.Rs2005), WebServiceBinding(Name:="ReportingService2005Soap", [Namespace]:=Ns.Rs2005)>
Public Class ReportingService2005
    Inherits WebService

    Public BatchHeaderValue As BatchHeader

    ''' <summary>Moves queued by batch id until ExecuteBatch.</summary>
    Private Shared ReadOnly Batches As New Dictionary(Of String, List(Of String()))

    <WebMethod, SoapHeader("BatchHeaderValue"), SoapDocumentMethod(Ns.Rs2005 & "/ListChildren", RequestNamespace:=Ns.Rs2005, ResponseNamespace:=Ns.Rs2005, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
    Public Function ListChildren(Item As String, Recursive As Boolean) As <XmlArray("CatalogItems")> CatalogItem()
        SyncLock Catalog.Lock
            Dim folder = Catalog.RequireFolder(Item)
            Dim result As New List(Of CatalogItem)
            For Each e In Catalog.Children(folder, Recursive)
                Dim description = Catalog.AllProperties(e).Find(Function(p) p.Name = "Description")
                ' The ID is the catalog path here, whereas the real report server gives each
                ' catalog item a GUID string as its ID.
                result.Add(New CatalogItem With {.ID = e.CatalogPath, .Name = e.Name, .Path = e.CatalogPath, .Type = e.Type, .Description = If(description Is Nothing, Nothing, description.Value)})
            Next
            Return result.ToArray()
        End SyncLock
    End Function

    <WebMethod, SoapHeader("BatchHeaderValue"), SoapDocumentMethod(Ns.Rs2005 & "/CreateFolder", RequestNamespace:=Ns.Rs2005, ResponseNamespace:=Ns.Rs2005, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
    Public Sub CreateFolder(Folder As String, Parent As String, Properties As [Property]())
        SyncLock Catalog.Lock
            Catalog.Create(Folder, Parent, ItemTypeEnum.Folder, Nothing, False, Properties)
        End SyncLock
    End Sub

    <WebMethod, SoapHeader("BatchHeaderValue"), SoapDocumentMethod(Ns.Rs2005 & "/CreateDataSource", RequestNamespace:=Ns.Rs2005, ResponseNamespace:=Ns.Rs2005, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
    Public Sub CreateDataSource(DataSource As String, Parent As String, Overwrite As Boolean, Definition As DataSourceDefinition, Properties As [Property]())
        SyncLock Catalog.Lock
            Catalog.Create(DataSource, Parent, ItemTypeEnum.DataSource, Catalog.DefinitionBytes(Definition), Overwrite, Properties)
        End SyncLock
    End Sub

    <WebMethod, SoapHeader("BatchHeaderValue"), SoapDocumentMethod(Ns.Rs2005 & "/CreateReport", RequestNamespace:=Ns.Rs2005, ResponseNamespace:=Ns.Rs2005, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
    Public Function CreateReport(Report As String, Parent As String, Overwrite As Boolean, <XmlElement(DataType:="base64Binary")> Definition As Byte(), Properties As [Property]()) As <XmlArray("Warnings")> Warning()
        SyncLock Catalog.Lock
            Catalog.CheckReportDefinition(Definition)
            Catalog.Create(Report, Parent, ItemTypeEnum.Report, Definition, Overwrite, Properties)
            Return Nothing
        End SyncLock
    End Function

    <WebMethod, SoapHeader("BatchHeaderValue"), SoapDocumentMethod(Ns.Rs2005 & "/CreateModel", RequestNamespace:=Ns.Rs2005, ResponseNamespace:=Ns.Rs2005, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
    Public Function CreateModel(Model As String, Parent As String, <XmlElement(DataType:="base64Binary")> Definition As Byte(), Properties As [Property]()) As <XmlArray("Warnings")> Warning()
        SyncLock Catalog.Lock
            If Definition Is Nothing Then Throw Catalog.Fault("The model definition is missing.")
            Catalog.Create(Model, Parent, ItemTypeEnum.Model, Definition, False, Properties)
            Return Nothing
        End SyncLock
    End Function

    <WebMethod, SoapHeader("BatchHeaderValue"), SoapDocumentMethod(Ns.Rs2005 & "/DeleteItem", RequestNamespace:=Ns.Rs2005, ResponseNamespace:=Ns.Rs2005, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
    Public Sub DeleteItem(Item As String)
        SyncLock Catalog.Lock
            Catalog.Delete(Catalog.Require(Item))
        End SyncLock
    End Sub

    <WebMethod, SoapHeader("BatchHeaderValue"), SoapDocumentMethod(Ns.Rs2005 & "/MoveItem", RequestNamespace:=Ns.Rs2005, ResponseNamespace:=Ns.Rs2005, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
    Public Sub MoveItem(Item As String, Target As String)
        SyncLock Catalog.Lock
            ' Only MoveItem queues under a batch header in this stub; CreateFolder, DeleteItem,
            ' SetProperties and the other methods that take the header run at once. On the real
            ' report server, those calls are also held until ExecuteBatch.
            If BatchHeaderValue IsNot Nothing AndAlso BatchHeaderValue.BatchID IsNot Nothing Then
                If Not Batches.ContainsKey(BatchHeaderValue.BatchID) Then Throw Catalog.Fault("The batch '" & BatchHeaderValue.BatchID & "' is not valid.")
                Catalog.Require(Item)
                Batches(BatchHeaderValue.BatchID).Add(New String() {Item, Target})
            Else
                Catalog.Move(Item, Target)
            End If
        End SyncLock
    End Sub

    <WebMethod, SoapDocumentMethod(Ns.Rs2005 & "/CreateBatch", RequestNamespace:=Ns.Rs2005, ResponseNamespace:=Ns.Rs2005, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
    Public Function CreateBatch() As <XmlElement("BatchID")> String
        SyncLock Catalog.Lock
            Dim id = Guid.NewGuid().ToString()
            Batches(id) = New List(Of String())
            Return id
        End SyncLock
    End Function

    <WebMethod, SoapHeader("BatchHeaderValue"), SoapDocumentMethod(Ns.Rs2005 & "/ExecuteBatch", RequestNamespace:=Ns.Rs2005, ResponseNamespace:=Ns.Rs2005, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
    Public Sub ExecuteBatch()
        SyncLock Catalog.Lock
            If BatchHeaderValue Is Nothing OrElse BatchHeaderValue.BatchID Is Nothing OrElse Not Batches.ContainsKey(BatchHeaderValue.BatchID) Then Throw Catalog.Fault("A valid batch header is required.")
            Dim moves = Batches(BatchHeaderValue.BatchID)
            Batches.Remove(BatchHeaderValue.BatchID)
            ' The queued moves run one at a time, and the batch is removed before the first one
            ' runs. If a move fails, the earlier moves stay done and the batch is gone. The real
            ' server runs a batch as a single transaction.
            For Each m In moves
                Catalog.Move(m(0), m(1))
            Next
        End SyncLock
    End Sub

    <WebMethod, SoapDocumentMethod(Ns.Rs2005 & "/GetProperties", RequestNamespace:=Ns.Rs2005, ResponseNamespace:=Ns.Rs2005, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
    Public Function GetProperties(Item As String, Properties As [Property]()) As <XmlArray("Values")> [Property]()
        SyncLock Catalog.Lock
            Dim all = Catalog.AllProperties(Catalog.Require(Item))
            If Properties Is Nothing Then Return all.ToArray()
            Dim result As New List(Of [Property])
            For Each p In Properties
                If p Is Nothing Then Continue For
                Dim found = all.Find(Function(x) String.Equals(x.Name, p.Name, StringComparison.OrdinalIgnoreCase))
                result.Add(New [Property] With {.Name = p.Name, .Value = If(found Is Nothing, Nothing, found.Value)})
            Next
            Return result.ToArray()
        End SyncLock
    End Function

    <WebMethod, SoapHeader("BatchHeaderValue"), SoapDocumentMethod(Ns.Rs2005 & "/SetProperties", RequestNamespace:=Ns.Rs2005, ResponseNamespace:=Ns.Rs2005, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
    Public Sub SetProperties(Item As String, Properties As [Property]())
        SyncLock Catalog.Lock
            Catalog.SaveProperties(Catalog.Require(Item), If(Properties, New [Property]() {}))
        End SyncLock
    End Sub

    <WebMethod, SoapDocumentMethod(Ns.Rs2005 & "/GetDataSourceContents", RequestNamespace:=Ns.Rs2005, ResponseNamespace:=Ns.Rs2005, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
    Public Function GetDataSourceContents(DataSource As String) As <XmlElement("Definition")> DataSourceDefinition
        SyncLock Catalog.Lock
            Dim e = Catalog.Require(DataSource)
            If e.Type <> ItemTypeEnum.DataSource Then Throw Catalog.Fault("The item '" & DataSource & "' is not a data source.")
            Return Catalog.ReadDefinition(e)
        End SyncLock
    End Function

    <WebMethod, SoapHeader("BatchHeaderValue"), SoapDocumentMethod(Ns.Rs2005 & "/SetDataSourceContents", RequestNamespace:=Ns.Rs2005, ResponseNamespace:=Ns.Rs2005, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
    Public Sub SetDataSourceContents(DataSource As String, Definition As DataSourceDefinition)
        SyncLock Catalog.Lock
            Dim e = Catalog.Require(DataSource)
            If e.Type <> ItemTypeEnum.DataSource Then Throw Catalog.Fault("The item '" & DataSource & "' is not a data source.")
            IO.File.WriteAllBytes(e.FsPath, Catalog.DefinitionBytes(Definition))
        End SyncLock
    End Sub

    <WebMethod, SoapDocumentMethod(Ns.Rs2005 & "/GetItemDataSources", RequestNamespace:=Ns.Rs2005, ResponseNamespace:=Ns.Rs2005, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
    Public Function GetItemDataSources(Item As String) As <XmlArray("DataSources")> DataSource()
        SyncLock Catalog.Lock
            Dim e = Catalog.Require(Item)
            If e.Type <> ItemTypeEnum.Report AndAlso e.Type <> ItemTypeEnum.Model Then Throw Catalog.Fault("The item '" & Item & "' has no data sources.")
            Return Catalog.ItemDataSources(e).ToArray()
        End SyncLock
    End Function

    <WebMethod, SoapHeader("BatchHeaderValue"), SoapDocumentMethod(Ns.Rs2005 & "/SetItemDataSources", RequestNamespace:=Ns.Rs2005, ResponseNamespace:=Ns.Rs2005, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
    Public Sub SetItemDataSources(Item As String, DataSources As DataSource())
        SyncLock Catalog.Lock
            Dim e = Catalog.Require(Item)
            If e.Type <> ItemTypeEnum.Report AndAlso e.Type <> ItemTypeEnum.Model Then Throw Catalog.Fault("The item '" & Item & "' has no data sources.")
            Catalog.SetItemDataSources(e, DataSources)
        End SyncLock
    End Sub
End Class
