Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

'
' SOAP client proxy of the report server's ReportService2010 endpoint, written by hand in the shape
' of generated web-reference code, with only the methods and types this project calls.
'
Namespace ReportService2010

    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ReportingService2010Soap", [Namespace]:=ReportingService2010.Ns)>  _
    Partial Public Class ReportingService2010
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' This differs from the 2005 namespace, so each proxy talks only to its own endpoint.
        ''' Every SOAPAction and XmlType namespace in this file is built from it.
        ''' </summary>
        Public Const Ns As String = "http://schemas.microsoft.com/sqlserver/reporting/2010/03/01/ReportServer"

        '''<remarks/>
        Public Sub New()
            MyBase.New()
            ' Default endpoint on the local machine. Set Url to the target server's
            ' ReportService2010.asmx before calling, because each Invoke uses the current value.
            Me.Url = "http://localhost/ReportServer/ReportService2010.asmx"
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute(Ns & "/GetItemDefinition", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetItemDefinition(ByVal ItemPath As String) As <System.Xml.Serialization.XmlElementAttribute("Definition", DataType:="base64Binary")> Byte()
            ' Slot 0 holds the item's stored definition, already decoded from base64 into raw
            ' bytes.
            Dim results() As Object = Me.Invoke("GetItemDefinition", New Object() {ItemPath})
            Return CType(results(0), Byte())
        End Function

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute(Ns & "/SetItemDefinition", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetItemDefinition(ByVal ItemPath As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal Definition() As Byte, ByVal Properties() As [Property]) As <System.Xml.Serialization.XmlArrayAttribute("Warnings")> Warning()
            ' Replaces the stored definition of the item at ItemPath with Definition's bytes. The
            ' Warning array reports issues that did not stop the update.
            Dim results() As Object = Me.Invoke("SetItemDefinition", New Object() {ItemPath, Definition, Properties})
            Return CType(results(0), Warning())
        End Function
    End Class

    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:=ReportingService2010.Ns)>  _
    Partial Public Class [Property]
        ''' <summary>
        ''' These types are separate from the same-shaped ReportService2005 types because their XML
        ''' namespace differs. Objects from one proxy cannot be passed to the other.
        ''' </summary>
        Public Name As String
        Public Value As String
    End Class

    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:=ReportingService2010.Ns)>  _
    Partial Public Class Warning
        ''' <summary>
        ''' Filled only from SetItemDefinition replies.
        ''' </summary>
        Public Code As String
        Public Severity As String
        Public ObjectName As String
        Public ObjectType As String
        Public Message As String
    End Class
End Namespace
