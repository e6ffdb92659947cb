' Stand-in for RdlSerializer of the RDL object model (Microsoft.ReportingServices.RdlObjectModel.Serialization),
' as this project calls it, not the real library. It maps the model to RDL XML by reflection:
' a property is the element of the same name, a String "Name" is the first attribute, a list is an element holding
' one element per item (named by the item's class, or the list name without its final "s" for plain values).
' Elements the model does not know are kept and written back. Reads and writes the 2008 and 2010 namespaces.
Imports System.IO
Imports System.Reflection
Imports System.Xml
Imports System.Xml.Linq
Imports Microsoft.ReportingServices.RdlObjectModel

Namespace Microsoft.ReportingServices.RdlObjectModel

    Friend Module RdlNs
        Public Const Rdl2008 As String = "http://schemas.microsoft.com/sqlserver/reporting/2008/01/reportdefinition"
        Public Const Rdl2010 As String = "http://schemas.microsoft.com/sqlserver/reporting/2010/01/reportdefinition"
        Public Const Designer As String = "http://schemas.microsoft.com/SQLServer/reporting/reportdesigner"
        Public Const Xsi As String = "http://www.w3.org/2001/XMLSchema-instance"

        Function IsRdl(ns As String) As Boolean
            Return ns.StartsWith("http://schemas.microsoft.com/sqlserver/reporting/") AndAlso ns.EndsWith("/reportdefinition")
        End Function
    End Module

End Namespace

Namespace Microsoft.ReportingServices.RdlObjectModel.Serialization

    Public Class RdlSerializer

        Private Shared ReadOnly ModelTypes As Dictionary(Of String, Type) = FindModelTypes()

        Private Shared Function FindModelTypes() As Dictionary(Of String, Type)
            Dim d As New Dictionary(Of String, Type)
            For Each t In GetType(ReportObject).Assembly.GetTypes()
                If t.IsPublic AndAlso Not t.IsAbstract AndAlso (GetType(ReportObject).IsAssignableFrom(t) OrElse t Is GetType(TablixCornerRow)) Then d(t.Name) = t
            Next
            Return d
        End Function

        ''' <summary>Writes the object (a Report) as RDL XML (UTF-8); the stream stays open.</summary>
        Public Sub Serialize(stream As Stream, o As Object)
            Dim report = TryCast(o, Report)
            Dim ns = If(report IsNot Nothing, report.RdlNamespace, RdlNs.Rdl2010)
            Dim root = WriteObject(CType(o, ReportObject), o.GetType().Name, ns)
            If report IsNot Nothing Then
                If root.Attribute(XNamespace.Xmlns + "rd") Is Nothing Then root.Add(New XAttribute(XNamespace.Xmlns + "rd", RdlNs.Designer))
                If ns = RdlNs.Rdl2008 Then
                    ' 2008 has no sections: the first section's elements sit in the report itself.
                    Dim sections = root.Element(XName.Get("ReportSections", ns))
                    If sections IsNot Nothing Then
                        sections.Remove()
                        Dim first = sections.Elements().FirstOrDefault()
                        If first IsNot Nothing Then root.Add(first.Elements())
                    End If
                End If
            End If
            Dim settings As New XmlWriterSettings With {.Encoding = New Text.UTF8Encoding(False), .Indent = True, .CloseOutput = False}
            Using w = XmlWriter.Create(stream, settings)
                Dim doc As New XDocument(New XDeclaration("1.0", "utf-8", Nothing), root)
                doc.Save(w)
            End Using
        End Sub

        ''' <summary>Reads RDL XML (2008 or 2010) into a Report.</summary>
        Public Function Deserialize(stream As Stream) As Object
            Dim root = XDocument.Load(stream).Root
            Dim ns = root.Name.NamespaceName
            If root.Name.LocalName <> "Report" OrElse Not RdlNs.IsRdl(ns) Then Throw New XmlException("Not an RDL report definition: " & root.Name.ToString())
            If root.Element(XName.Get("ReportSections", ns)) Is Nothing Then
                ' 2008: gather the section elements into one section.
                Dim section = New XElement(XName.Get("ReportSection", ns))
                For Each n In New String() {"Body", "Width", "Page"}
                    Dim e = root.Element(XName.Get(n, ns))
                    If e IsNot Nothing Then
                        e.Remove()
                        section.Add(e)
                    End If
                Next
                root.Add(New XElement(XName.Get("ReportSections", ns), section))
            End If
            Dim report = CType(ReadObject(root, GetType(Report)), Report)
            report.RdlNamespace = ns
            Return report
        End Function

        Friend Shared Function Copy(o As ReportObject) As ReportObject
            Dim s As New RdlSerializer
            Return s.ReadObject(s.WriteObject(o, o.GetType().Name, RdlNs.Rdl2010), o.GetType())
        End Function

        ' ------------------------------------------------------------------------------------ writing

        Private Shared Function Props(t As Type) As IEnumerable(Of PropertyInfo)
            Return t.GetProperties(BindingFlags.Public Or BindingFlags.Instance).Where(Function(p) p.CanRead AndAlso p.CanWrite AndAlso p.GetIndexParameters().Length = 0 AndAlso Not p.IsDefined(GetType(RdlIgnoreAttribute), True)).OrderBy(Function(p) Depth(p.DeclaringType))
        End Function

        Private Shared Function Depth(t As Type) As Integer
            Dim n = 0
            While t IsNot Nothing
                n += 1
                t = t.BaseType
            End While
            Return n
        End Function

        Private Shared Function ElementName(p As PropertyInfo, ns As String) As XName
            Return XName.Get(p.Name, If(p.IsDefined(GetType(RdlDesignerAttribute), True), RdlNs.Designer, ns))
        End Function

        Private Function WriteObject(o As ReportObject, name As String, ns As String) As XElement
            If TypeOf o Is UnmodelledReportItem Then
                Dim raw = Renamespace(New XElement(CType(o, UnmodelledReportItem).Raw), ns)
                Dim itemName = CType(o, UnmodelledReportItem).Name
                If itemName IsNot Nothing Then raw.SetAttributeValue("Name", itemName)
                Return raw
            End If
            Dim el As New XElement(XName.Get(name, ns))
            Dim nameProp = o.GetType().GetProperty("Name")
            If nameProp IsNot Nothing AndAlso nameProp.PropertyType Is GetType(String) Then
                Dim v = CStr(nameProp.GetValue(o, Nothing))
                If v IsNot Nothing Then el.Add(New XAttribute("Name", v))
            End If
            For Each p In Props(o.GetType())
                If p.Name = "Name" AndAlso p.PropertyType Is GetType(String) Then Continue For
                WriteValue(el, ElementName(p, ns), p.PropertyType, p.GetValue(o, Nothing), ns)
            Next
            For Each u In o.Unknown
                Dim a = TryCast(u, XAttribute)
                If a IsNot Nothing Then
                    If el.Attribute(a.Name) Is Nothing Then el.Add(New XAttribute(a))
                Else
                    el.Add(Renamespace(New XElement(CType(u, XElement)), ns))
                End If
            Next
            Return el
        End Function

        Private Shared Function Renamespace(e As XElement, ns As String) As XElement
            For Each d In e.DescendantsAndSelf()
                If RdlNs.IsRdl(d.Name.NamespaceName) Then d.Name = XName.Get(d.Name.LocalName, ns)
            Next
            Return e
        End Function

        Private Shared Function ListItemType(t As Type) As Type
            While t IsNot Nothing
                If t.IsGenericType AndAlso t.GetGenericTypeDefinition() Is GetType(RdlCollection(Of )) Then Return t.GetGenericArguments()(0)
                t = t.BaseType
            End While
            Return Nothing
        End Function

        Private Sub WriteValue(parent As XElement, name As XName, type As Type, value As Object, ns As String)
            If value Is Nothing Then Return
            Dim itemType = ListItemType(type)
            If itemType IsNot Nothing Then
                Dim list = CType(value, IList)
                If list.Count = 0 Then Return
                Dim el As New XElement(name)
                Dim itemName = XName.Get(If(name.LocalName.EndsWith("s"), name.LocalName.Substring(0, name.LocalName.Length - 1), name.LocalName), ns)
                For Each item In list
                    If TypeOf item Is ReportObject Then
                        el.Add(WriteObject(CType(item, ReportObject), item.GetType().Name, ns))
                    ElseIf TypeOf item Is TablixCornerRow Then
                        Dim row As New XElement(XName.Get("TablixCornerRow", ns))
                        For Each cell In CType(item, TablixCornerRow)
                            row.Add(WriteObject(cell, "TablixCornerCell", ns))
                        Next
                        el.Add(row)
                    ElseIf item Is Nothing Then
                        el.Add(New XElement(itemName, New XAttribute(XName.Get("nil", RdlNs.Xsi), "true")))
                    Else
                        Dim before = el.Elements().Count()
                        WriteValue(el, itemName, item.GetType(), item, ns)
                        If el.Elements().Count() = before Then el.Add(New XElement(itemName, ""))
                    End If
                Next
                parent.Add(el)
                Return
            End If
            If TypeOf value Is ReportObject Then
                Dim elName = If(type.IsAbstract, XName.Get(value.GetType().Name, ns), name)
                Dim el = WriteObject(CType(value, ReportObject), elName.LocalName, elName.NamespaceName)
                If el.HasAttributes OrElse el.HasElements OrElse el.Value <> "" Then parent.Add(el)
                Return
            End If
            If TypeOf value Is String Then
                parent.Add(New XElement(name, value))
            ElseIf TypeOf value Is Boolean Then
                If CBool(value) Then parent.Add(New XElement(name, "true"))
            ElseIf TypeOf value Is [Enum] Then
                Dim text = RdlText.Format(value)
                If Not (CInt(value) = 0 AndAlso text = "None") Then parent.Add(New XElement(name, text))
            ElseIf TypeOf value Is ReportExpression Then
                Dim re = CType(value, ReportExpression)
                If re.Expression IsNot Nothing Then
                    Dim el As New XElement(name, re.Expression)
                    If re.DataType <> DataTypes.String AndAlso ns <> RdlNs.Rdl2008 Then el.Add(New XAttribute("DataType", RdlText.Format(re.DataType)))
                    parent.Add(el)
                End If
            ElseIf TypeOf value Is ReportSize Then
                Dim size = CType(value, ReportSize)
                If size.Type <> SizeTypes.Invalid OrElse size.Value <> 0 Then parent.Add(New XElement(name, size.ToString()))
            ElseIf TypeOf value Is ImageData Then
                Dim b = CType(value, ImageData).Bytes
                If b IsNot Nothing Then parent.Add(New XElement(name, Convert.ToBase64String(b)))
            ElseIf value.GetType().IsGenericType AndAlso value.GetType().GetGenericTypeDefinition() Is GetType(ReportExpression(Of )) Then
                Dim isSet = CBool(value.GetType().GetProperty("IsSet", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(value, Nothing))
                If isSet Then parent.Add(New XElement(name, value.ToString()))
            Else
                parent.Add(New XElement(name, RdlText.Format(value)))
            End If
        End Sub

        ' ------------------------------------------------------------------------------------ reading

        Private Function ReadObject(el As XElement, type As Type) As ReportObject
            Dim o = CType(Activator.CreateInstance(type), ReportObject)
            o.Unknown.Clear()
            Dim all = Props(type).ToList()
            For Each p In all
                If ListItemType(p.PropertyType) IsNot Nothing AndAlso p.GetValue(o, Nothing) IsNot Nothing Then CType(p.GetValue(o, Nothing), IList).Clear()
            Next
            For Each a In el.Attributes()
                Dim p = all.FirstOrDefault(Function(x) x.Name = a.Name.LocalName AndAlso a.Name.Namespace = XNamespace.None AndAlso x.PropertyType Is GetType(String))
                If p IsNot Nothing Then p.SetValue(o, a.Value, Nothing) Else o.Unknown.Add(New XAttribute(a))
            Next
            For Each c In el.Elements()
                Dim isRd = c.Name.NamespaceName = RdlNs.Designer
                Dim p = all.FirstOrDefault(Function(x) x.Name = c.Name.LocalName AndAlso x.IsDefined(GetType(RdlDesignerAttribute), True) = isRd AndAlso (isRd OrElse RdlNs.IsRdl(c.Name.NamespaceName)))
                Dim t As Type = Nothing
                If p Is Nothing AndAlso RdlNs.IsRdl(c.Name.NamespaceName) AndAlso ModelTypes.TryGetValue(c.Name.LocalName, t) Then
                    ' An element named by its class, for a property of an abstract type (CellContents.ReportItem).
                    p = all.FirstOrDefault(Function(x) x.PropertyType.IsAbstract AndAlso x.PropertyType.IsAssignableFrom(t))
                End If
                If p Is Nothing OrElse (p.Name = "Name" AndAlso p.PropertyType Is GetType(String)) Then
                    o.Unknown.Add(New XElement(c))
                    Continue For
                End If
                Dim itemType = ListItemType(p.PropertyType)
                If itemType IsNot Nothing Then
                    Dim list = CType(p.GetValue(o, Nothing), IList)
                    If list Is Nothing Then
                        list = CType(Activator.CreateInstance(p.PropertyType), IList)
                        p.SetValue(o, list, Nothing)
                    End If
                    For Each item In c.Elements()
                        list.Add(ReadItem(item, itemType))
                    Next
                Else
                    p.SetValue(o, ReadValue(c, If(t, p.PropertyType)), Nothing)
                End If
            Next
            Return o
        End Function

        Private Function ReadItem(el As XElement, itemType As Type) As Object
            If itemType Is GetType(TablixCornerRow) Then
                Dim row As New TablixCornerRow()
                For Each cell In el.Elements()
                    row.Add(CType(ReadObject(cell, GetType(TablixCornerCell)), TablixCornerCell))
                Next
                Return row
            End If
            If GetType(ReportObject).IsAssignableFrom(itemType) Then
                Dim t As Type = Nothing
                If Not ModelTypes.TryGetValue(el.Name.LocalName, t) OrElse Not itemType.IsAssignableFrom(t) Then t = itemType
                If t.IsAbstract AndAlso itemType Is GetType(ReportItem) Then
                    ' A kind of report item the model does not cover (Rectangle, Line, Subreport...): kept as written.
                    Return New UnmodelledReportItem With {.Name = CStr(el.Attribute("Name")), .Raw = New XElement(el)}
                End If
                Return ReadObject(el, t)
            End If
            Return ReadValue(el, itemType)
        End Function

        Private Function ReadValue(el As XElement, type As Type) As Object
            Dim under = Nullable.GetUnderlyingType(type)
            If under IsNot Nothing Then
                Dim nilAttr = el.Attribute(XName.Get("nil", RdlNs.Xsi))
                If nilAttr IsNot Nothing AndAlso nilAttr.Value = "true" Then Return Nothing
                type = under
            End If
            If GetType(ReportObject).IsAssignableFrom(type) Then Return ReadObject(el, type)
            Dim text = el.Value
            If type Is GetType(ReportExpression) Then
                Dim re As New ReportExpression(text)
                Dim dt = el.Attribute("DataType")
                If dt IsNot Nothing Then re.DataType = CType(RdlText.Parse(dt.Value, GetType(DataTypes)), DataTypes)
                Return re
            End If
            If type Is GetType(ImageData) Then Return New ImageData With {.Bytes = Convert.FromBase64String(text.Trim())}
            If type.IsGenericType AndAlso type.GetGenericTypeDefinition() Is GetType(ReportExpression(Of )) Then
                Return type.GetMethod("Parse", BindingFlags.Public Or BindingFlags.Static).Invoke(Nothing, New Object() {text})
            End If
            Return RdlText.Parse(text, type)
        End Function

    End Class

End Namespace
