Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

'
' SOAP client proxy of the report server's ReportService2005 endpoint, written by hand in the shape
' of generated web-reference code, with only the methods and types this project calls.
'
Namespace ReportService2005

    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ReportingService2005Soap", [Namespace]:=ReportingService2005.Ns),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(DataSourceDefinitionOrReference))>  _
    Partial Public Class ReportingService2005
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' The binding, each operation's SOAPAction (Ns &amp; "/OperationName"), the request and
        ''' response wrapper namespaces and the XmlType namespace of every data class below all use
        ''' this value. The server matches on this exact text, so changing it breaks every call at
        ''' once.
        ''' </summary>
        Public Const Ns As String = "http://schemas.microsoft.com/sqlserver/2005/06/30/reporting/reportingservices"

        ''' <summary>
        ''' Backing field of BatchHeaderValue. It starts as Nothing and this proxy never fills it,
        ''' so it holds a batch ID only after a caller assigns a BatchHeader.
        ''' </summary>
        Private batchHeaderValueField As BatchHeader

        '''<remarks/>
        Public Sub New()
            MyBase.New()
            ' This is the default endpoint on the local machine. Callers aiming at another report
            ' server must replace Url before the first call, because every Invoke posts to
            ' whatever Url holds at that moment.
            Me.Url = "http://localhost/ReportServer/ReportService2005.asmx"
        End Sub

        ''' <summary>
        ''' Every operation tagged SoapHeader("BatchHeaderValue") sends this object as a SOAP
        ''' header. Usual order: CreateBatch returns an ID, the caller wraps it in a BatchHeader
        ''' here, the tagged write calls follow, and ExecuteBatch runs last.
        ''' </summary>
        Public Property BatchHeaderValue() As BatchHeader
            Get
                Return Me.batchHeaderValueField
            End Get
            Set(ByVal value As BatchHeader)
                Me.batchHeaderValueField = value
            End Set
        End Property

        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("BatchHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute(Ns & "/ListChildren", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ListChildren(ByVal Item As String, ByVal Recursive As Boolean) As <System.Xml.Serialization.XmlArrayAttribute("CatalogItems")> CatalogItem()
            ' Invoke serializes the arguments by position into the wrapped request. It returns the
            ' reply's values as an object array whose slot 0 holds the return value. With
            ' Recursive True the listing covers the whole subtree under Item, not just its direct
            ' children.
            Dim results() As Object = Me.Invoke("ListChildren", New Object() {Item, Recursive})
            ' CType passes a Nothing slot through as Nothing. It throws InvalidCastException only
            ' if slot 0 holds some other type.
            Return CType(results(0), CatalogItem())
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("BatchHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute(Ns & "/CreateFolder", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub CreateFolder(ByVal Folder As String, ByVal Parent As String, ByVal Properties() As [Property])
            ' No return value is read here. A server fault comes out of Invoke as a SoapException,
            ' not as a result.
            Me.Invoke("CreateFolder", New Object() {Folder, Parent, Properties})
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("BatchHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute(Ns & "/CreateDataSource", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub CreateDataSource(ByVal DataSource As String, ByVal Parent As String, ByVal Overwrite As Boolean, ByVal Definition As DataSourceDefinition, ByVal Properties() As [Property])
            ' The order of this array must match the parameter order in the signature, because
            ' Invoke maps the values to request elements by position.
            Me.Invoke("CreateDataSource", New Object() {DataSource, Parent, Overwrite, Definition, Properties})
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("BatchHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute(Ns & "/CreateReport", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CreateReport(ByVal Report As String, ByVal Parent As String, ByVal Overwrite As Boolean, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal Definition() As Byte, ByVal Properties() As [Property]) As <System.Xml.Serialization.XmlArrayAttribute("Warnings")> Warning()
            ' Because of DataType base64Binary on Definition, the report file's raw bytes are sent
            ' as base64 text. The Warning array returned lists problems that did not stop the
            ' publish.
            Dim results() As Object = Me.Invoke("CreateReport", New Object() {Report, Parent, Overwrite, Definition, Properties})
            Return CType(results(0), Warning())
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("BatchHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute(Ns & "/CreateModel", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CreateModel(ByVal Model As String, ByVal Parent As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal Definition() As Byte, ByVal Properties() As [Property]) As <System.Xml.Serialization.XmlArrayAttribute("Warnings")> Warning()
            ' Same shape as CreateReport but without an Overwrite argument, so the request carries
            ' exactly four elements.
            Dim results() As Object = Me.Invoke("CreateModel", New Object() {Model, Parent, Definition, Properties})
            Return CType(results(0), Warning())
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("BatchHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute(Ns & "/DeleteItem", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub DeleteItem(ByVal Item As String)
            ' Item is a full catalog path. When the batch header is set, the delete is only queued
            ' until ExecuteBatch runs.
            Me.Invoke("DeleteItem", New Object() {Item})
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("BatchHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute(Ns & "/MoveItem", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub MoveItem(ByVal Item As String, ByVal Target As String)
            ' Target is the item's new full path, so one call can both rename and move the item.
            Me.Invoke("MoveItem", New Object() {Item, Target})
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute(Ns & "/CreateBatch", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CreateBatch() As <System.Xml.Serialization.XmlElementAttribute("BatchID")> String
            ' New Object(-1) {} is an empty array (upper bound -1), so the request has no
            ' parameters. Slot 0 of the reply holds the new batch ID. This operation carries no
            ' batch header itself.
            Dim results() As Object = Me.Invoke("CreateBatch", New Object(-1) {})
            Return CType(results(0), String)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("BatchHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute(Ns & "/ExecuteBatch", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub ExecuteBatch()
            ' The argument list is also empty. The batch to run is named only through the
            ' BatchHeaderValue header, so that header must hold the CreateBatch ID before this
            ' call.
            Me.Invoke("ExecuteBatch", New Object(-1) {})
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute(Ns & "/GetProperties", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProperties(ByVal Item As String, ByVal Properties() As [Property]) As <System.Xml.Serialization.XmlArrayAttribute("Values")> [Property]()
            ' This call has no batch header, so it goes straight to the server even while a batch
            ' is open. Properties names the values to fetch, and the reply returns them filled in.
            Dim results() As Object = Me.Invoke("GetProperties", New Object() {Item, Properties})
            Return CType(results(0), [Property]())
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("BatchHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute(Ns & "/SetProperties", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SetProperties(ByVal Item As String, ByVal Properties() As [Property])
            ' Only the properties passed in are written. With a batch header set, the write joins
            ' the open batch.
            Me.Invoke("SetProperties", New Object() {Item, Properties})
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute(Ns & "/GetDataSourceContents", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDataSourceContents(ByVal DataSource As String) As <System.Xml.Serialization.XmlElementAttribute("Definition")> DataSourceDefinition
            ' The reply is a single Definition element, not an array, so slot 0 casts straight to
            ' one DataSourceDefinition.
            Dim results() As Object = Me.Invoke("GetDataSourceContents", New Object() {DataSource})
            Return CType(results(0), DataSourceDefinition)
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("BatchHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute(Ns & "/SetDataSourceContents", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SetDataSourceContents(ByVal DataSource As String, ByVal Definition As DataSourceDefinition)
            ' Unlike the other writes, this operation has no batch-header tag, so it runs at once
            ' even while a batch is open.
            Me.Invoke("SetDataSourceContents", New Object() {DataSource, Definition})
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute(Ns & "/GetItemDataSources", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetItemDataSources(ByVal Item As String) As <System.Xml.Serialization.XmlArrayAttribute("DataSources")> DataSource()
            ' Each DataSource returned holds either an embedded definition or a reference to a
            ' shared source. The runtime type of its Item tells the two apart.
            Dim results() As Object = Me.Invoke("GetItemDataSources", New Object() {Item})
            Return CType(results(0), DataSource())
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("BatchHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute(Ns & "/SetItemDataSources", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SetItemDataSources(ByVal Item As String, ByVal DataSources() As DataSource)
            ' The names in DataSources must match the data source names the item defines, since
            ' the server binds them by name.
            Me.Invoke("SetItemDataSources", New Object() {Item, DataSources})
        End Sub
    End Class

    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:=ReportingService2005.Ns),  _
     System.Xml.Serialization.XmlRootAttribute([Namespace]:=ReportingService2005.Ns, IsNullable:=False)>  _
    Partial Public Class BatchHeader
        Inherits System.Web.Services.Protocols.SoapHeader

        ''' <summary>
        ''' This is the ID string returned by CreateBatch, serialized as a child element of the
        ''' header.
        ''' </summary>
        Public BatchID As String
    End Class

    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:=ReportingService2005.Ns)>  _
    Public Enum ItemTypeEnum
        ''' <summary>
        ''' XmlSerializer writes and reads enum members by name, so these names must match the
        ''' service schema's text exactly. Their numeric values never go on the wire.
        ''' </summary>
        Unknown
        Folder
        Report
        Resource
        LinkedReport
        DataSource
        Model
    End Enum

    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:=ReportingService2005.Ns)>  _
    Public Enum CredentialRetrievalEnum
        ''' <summary>
        ''' Sets how the server obtains credentials for a data source. Store relies on UserName and
        ''' Password in the definition, and Prompt relies on the Prompt text.
        ''' </summary>
        Prompt
        Store
        Integrated
        None
    End Enum

    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:=ReportingService2005.Ns)>  _
    Partial Public Class CatalogItem
        ''' <summary>
        ''' Filled from the ListChildren reply. Path is the full catalog path the other calls
        ''' expect, while Name is only the item's own name.
        ''' </summary>
        Public ID As String
        Public Name As String
        Public Path As String
        Public Type As ItemTypeEnum
        Public Description As String
    End Class

    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:=ReportingService2005.Ns)>  _
    Partial Public Class [Property]
        ''' <summary>
        ''' The same Name/Value pair both requests properties by name and carries their values back.
        ''' </summary>
        Public Name As String
        Public Value As String
    End Class

    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:=ReportingService2005.Ns)>  _
    Partial Public Class Warning
        ''' <summary>
        ''' Filled only from server replies. Code and Severity arrive as plain strings, not enums.
        ''' </summary>
        Public Code As String
        Public Severity As String
        Public ObjectName As String
        Public ObjectType As String
        Public Message As String
    End Class

    '''<remarks/>
    <System.Xml.Serialization.XmlIncludeAttribute(GetType(DataSourceReference)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(DataSourceDefinition)),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:=ReportingService2005.Ns)>  _
    Partial Public Class DataSourceDefinitionOrReference
    End Class

    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:=ReportingService2005.Ns)>  _
    Partial Public Class DataSourceReference
        Inherits DataSourceDefinitionOrReference

        ''' <summary>
        ''' Catalog path of the shared data source that this binding points to.
        ''' </summary>
        Public Reference As String
    End Class

    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:=ReportingService2005.Ns)>  _
    Partial Public Class DataSourceDefinition
        Inherits DataSourceDefinitionOrReference

        ''' <summary>
        ''' Extension names the data processing extension the server uses to open ConnectString.
        ''' </summary>
        Public Extension As String
        Public ConnectString As String
        ''' <summary>
        ''' Boolean fields without a Specified partner are always serialized, so False is sent
        ''' explicitly rather than left out.
        ''' </summary>
        Public UseOriginalConnectString As Boolean
        Public OriginalConnectStringExpressionBased As Boolean
        Public CredentialRetrieval As CredentialRetrievalEnum
        Public WindowsCredentials As Boolean
        Public ImpersonateUser As Boolean
        ''' <summary>
        ''' XmlSerializer sends ImpersonateUser only when this flag is True. Left False, the element
        ''' is omitted whatever ImpersonateUser holds. XmlIgnore keeps the flag itself off the wire.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()> Public ImpersonateUserSpecified As Boolean
        Public Prompt As String
        Public UserName As String
        Public Password As String
        Public Enabled As Boolean
        ''' <summary>
        ''' The same rule applies to Enabled: unless EnabledSpecified is True, the Enabled value is
        ''' never sent.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()> Public EnabledSpecified As Boolean
    End Class

    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:=ReportingService2005.Ns)>  _
    Partial Public Class DataSource
        Public Name As String

        ''' <summary>
        ''' The element name on the wire selects the subclass, either DataSourceDefinition or
        ''' DataSourceReference. Any other subclass placed in Item cannot be serialized.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("DataSourceDefinition", GetType(DataSourceDefinition)),  _
         System.Xml.Serialization.XmlElementAttribute("DataSourceReference", GetType(DataSourceReference))>  _
        Public Item As DataSourceDefinitionOrReference
    End Class
End Namespace
