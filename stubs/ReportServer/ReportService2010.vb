' Report server stand-in (not the real server): the ReportService2010 SOAP endpoint with the methods this
' project's proxies call (item definitions), working on the same catalog folder as ReportService2005.
Imports System.Web.Services
Imports System.Web.Services.Description
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

<XmlType("Property", [Namespace]:=Ns.Rs2010)>
Public Class Property2010
    Public Name As String
    Public Value As String
End Class

<XmlType("Warning", [Namespace]:=Ns.Rs2010)>
Public Class Warning2010
    Public Code As String
    Public Severity As String
    Public ObjectName As String
    Public ObjectType As String
    Public Message As String
End Class

<WebService([Namespace]:=Ns.Rs2010), WebServiceBinding(Name:="ReportingService2010Soap", [Namespace]:=Ns.Rs2010)>
Public Class ReportingService2010
    Inherits WebService

    <WebMethod, SoapDocumentMethod(Ns.Rs2010 & "/GetItemDefinition", RequestNamespace:=Ns.Rs2010, ResponseNamespace:=Ns.Rs2010, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
    Public Function GetItemDefinition(ItemPath As String) As <XmlElement("Definition", DataType:="base64Binary")> Byte()
        SyncLock Catalog.Lock
            Dim e = Catalog.Require(ItemPath)
            If e.Type = ItemTypeEnum.Folder Then Throw Catalog.Fault("The item '" & ItemPath & "' is a folder and has no definition.")
            Return IO.File.ReadAllBytes(e.FsPath)
        End SyncLock
    End Function

    <WebMethod, SoapDocumentMethod(Ns.Rs2010 & "/SetItemDefinition", RequestNamespace:=Ns.Rs2010, ResponseNamespace:=Ns.Rs2010, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
    Public Function SetItemDefinition(ItemPath As String, <XmlElement(DataType:="base64Binary")> Definition As Byte(), Properties As Property2010()) As <XmlArray("Warnings")> Warning2010()
        SyncLock Catalog.Lock
            Dim e = Catalog.Require(ItemPath)
            If e.Type = ItemTypeEnum.Folder Then Throw Catalog.Fault("The item '" & ItemPath & "' is a folder and has no definition.")
            If e.Type = ItemTypeEnum.Report Then Catalog.CheckReportDefinition(Definition)
            If Definition Is Nothing Then Throw Catalog.Fault("The definition is missing.")
            IO.File.WriteAllBytes(e.FsPath, Definition)
            If Properties IsNot Nothing Then
                Catalog.SaveProperties(e, Properties.Where(Function(p) p IsNot Nothing).Select(Function(p) New [Property] With {.Name = p.Name, .Value = p.Value}).ToArray())
            End If
            ' This stub never reports warnings and always answers with no list, while the real
            ' report server returns warnings it finds when a report definition is saved, such as
            ' unresolved shared data source references.
            Return Nothing
        End SyncLock
    End Function
End Class
