' Stand-in package file format of the Integration Services stand-in, not the real .dtsx format: plain, readable XML
' of this object model (connections, variables, tasks with their settings and parameter bindings, data-flow
' components with properties, connections, columns and mappings, paths, precedence constraints).
' A package saved with a password protection level keeps a SHA-256 check of the password (never the password);
' loading it needs the same Application.PackagePassword. The file itself is not encrypted.
Imports System.Collections.Generic
Imports System.Globalization
Imports System.Xml.Linq
Imports Microsoft.SqlServer.Dts.Pipeline.Wrapper
Imports Microsoft.SqlServer.Dts.Tasks.ExecuteSQLTask

Namespace Global.Microsoft.SqlServer.Dts.Runtime

    Friend Module PackageXml
        Private ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

        Private Function PasswordCheck(pkg As Package, password As String) As String
            Using sha = Security.Cryptography.SHA256.Create()
                Return Convert.ToBase64String(sha.ComputeHash(Text.Encoding.UTF8.GetBytes(pkg.ID & ":" & password)))
            End Using
        End Function

        Private Function UsesPassword(level As DTSProtectionLevel) As Boolean
            Return level = DTSProtectionLevel.EncryptAllWithPassword
        End Function

        ' ---- typed values ----
        Private Function TypeOfValue(v As Object) As String
            If v Is Nothing Then Return "Empty"
            Return Type.GetTypeCode(v.GetType()).ToString()
        End Function

        Private Function TextOf(v As Object) As String
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return ""
            If TypeOf v Is Date Then Return DirectCast(v, Date).ToString("o", Inv)
            If TypeOf v Is IFormattable Then Return DirectCast(v, IFormattable).ToString(Nothing, Inv)
            Return v.ToString()
        End Function

        Private Function ValueOf(typeName As String, text As String) As Object
            Dim tc = CType([Enum].Parse(GetType(TypeCode), typeName), TypeCode)
            Select Case tc
                Case TypeCode.Empty : Return Nothing
                Case TypeCode.DBNull : Return DBNull.Value
                Case TypeCode.DateTime : Return Date.Parse(text, Inv, DateTimeStyles.RoundtripKind)
                Case TypeCode.String : Return text
            End Select
            Return Convert.ChangeType(text, tc, Inv)
        End Function

        Private Function TypedValue(name As String, v As Object, tag As String) As XElement
            Return New XElement(tag, New XAttribute("Name", name), New XAttribute("DataType", TypeOfValue(v)), New XAttribute("Value", TextOf(v)))
        End Function

        Private Function Attr(e As XElement, name As String, Optional def As String = "") As String
            Dim x = e.Attribute(name)
            Return If(x Is Nothing, def, x.Value)
        End Function

        ' ---- save ----
        Sub Save(fileName As String, pkg As Package)
            Dim root As New XElement("Package",
                New XAttribute("Name", If(pkg.Name, "")), New XAttribute("ID", pkg.ID),
                New XAttribute("PackageType", pkg.PackageType.ToString()),
                New XAttribute("ProtectionLevel", pkg.ProtectionLevel.ToString()))
            If UsesPassword(pkg.ProtectionLevel) Then
                If String.IsNullOrEmpty(pkg.PackagePassword) Then Throw New InvalidOperationException("The protection level " & pkg.ProtectionLevel.ToString() & " needs a package password.")
                root.Add(New XAttribute("PasswordCheck", PasswordCheck(pkg, pkg.PackagePassword)))
            End If

            Dim conns As New XElement("Connections")
            For Each c In pkg.Connections
                ' The connection string is written as it stands under every protection level,
                ' passwords included. The real product leaves sensitive values out under
                ' DontSaveSensitive and encrypts them under the Encrypt levels.
                conns.Add(New XElement("ConnectionManager", New XAttribute("Name", If(c.Name, "")), New XAttribute("ID", c.ID),
                    New XAttribute("CreationName", c.CreationName),
                    New XAttribute("ConnectionString", If(c.ConnectionString, ""))))
            Next
            root.Add(conns)

            Dim vars As New XElement("Variables")
            For Each v In pkg.Variables
                Dim e = TypedValue(v.Name, v.Value, "Variable")
                e.Add(New XAttribute("Namespace", v.Namespace), New XAttribute("ID", v.ID),
                      New XAttribute("ReadOnly", v.ReadOnly.ToString()))
                vars.Add(e)
            Next
            root.Add(vars)

            Dim execs As New XElement("Executables")
            For Each t In pkg.Executables
                Dim e As New XElement("Executable", New XAttribute("Name", If(t.Name, "")), New XAttribute("ID", t.ID),
                    New XAttribute("CreationName", t.CreationName), New XAttribute("Description", If(t.Description, "")))
                For Each p In DtsProperties.SimpleProperties(t.InnerObject)
                    Dim v = p.GetValue(t.InnerObject, Nothing)
                    If v IsNot Nothing Then e.Add(New XElement("Property", New XAttribute("Name", p.Name), New XAttribute("Value", TextOf(v))))
                Next
                Dim sqlTask = TryCast(t.InnerObject, ExecuteSQLTask)
                If sqlTask IsNot Nothing Then
                    For Each b As ParameterBinding In sqlTask.ParameterBindings
                        e.Add(New XElement("ParameterBinding", New XAttribute("DtsVariableName", If(b.DtsVariableName, "")),
                            New XAttribute("DataType", b.DataType), New XAttribute("ParameterName", If(b.ParameterName, ""))))
                    Next
                End If
                Dim pipe = TryCast(t.InnerObject, MainPipe)
                If pipe IsNot Nothing Then e.Add(SavePipe(pipe))
                execs.Add(e)
            Next
            root.Add(execs)

            Dim cons As New XElement("PrecedenceConstraints")
            For Each c In pkg.PrecedenceConstraints
                cons.Add(New XElement("PrecedenceConstraint", New XAttribute("Name", If(c.Name, "")),
                    New XAttribute("From", c.PrecedenceExecutable.ID), New XAttribute("To", c.ConstrainedExecutable.ID),
                    New XAttribute("Value", c.Value.ToString())))
            Next
            root.Add(cons)

            Dim doc As New XDocument(New XDeclaration("1.0", "utf-8", Nothing),
                New XComment(" Package file written by the Integration Services stand-in (not the .dtsx format) "), root)
            doc.Save(fileName)
        End Sub

        Private Function SavePipe(pipe As MainPipe) As XElement
            Dim e As New XElement("Pipeline", New XAttribute("NextId", pipe.NextId))
            For Each c In pipe.ComponentMetaDataCollection
                Dim ce As New XElement("Component", New XAttribute("ID", c.ID), New XAttribute("Name", If(c.Name, "")),
                    New XAttribute("ComponentClassID", If(c.ComponentClassID, "")),
                    New XAttribute("ValidateExternalMetadata", c.ValidateExternalMetadata.ToString()))
                For Each p In c.CustomPropertyCollection
                    ce.Add(TypedValue(p.Name, p.Value, "Property"))
                Next
                For Each rc In c.RuntimeConnectionCollection
                    Dim id = If(rc.ConnectionManager IsNot Nothing, rc.ConnectionManager.ID, If(rc.ConnectionManagerID, ""))
                    ce.Add(New XElement("RuntimeConnection", New XAttribute("Name", If(rc.Name, "")), New XAttribute("ConnectionManagerID", id)))
                Next
                For Each i In c.InputCollection
                    Dim ie As New XElement("Input", New XAttribute("ID", i.ID), New XAttribute("Name", If(i.Name, "")))
                    For Each x In i.ExternalMetadataColumnCollection
                        ie.Add(New XElement("ExternalColumn", New XAttribute("ID", x.ID), New XAttribute("Name", x.Name), New XAttribute("DataType", If(x.DataType, ""))))
                    Next
                    For Each x In i.InputColumnCollection
                        ie.Add(New XElement("InputColumn", New XAttribute("ID", x.ID), New XAttribute("LineageID", x.LineageID),
                            New XAttribute("Name", x.Name), New XAttribute("UsageType", x.UsageType.ToString()),
                            New XAttribute("ExternalMetadataColumnID", x.ExternalMetadataColumnID)))
                    Next
                    ce.Add(ie)
                Next
                For Each o In c.OutputCollection
                    Dim oe As New XElement("Output", New XAttribute("ID", o.ID), New XAttribute("Name", If(o.Name, "")))
                    For Each x In o.OutputColumnCollection
                        oe.Add(New XElement("OutputColumn", New XAttribute("ID", x.ID), New XAttribute("LineageID", x.LineageID),
                            New XAttribute("Name", x.Name), New XAttribute("DataType", If(x.DataType, ""))))
                    Next
                    ce.Add(oe)
                Next
                e.Add(ce)
            Next
            For Each p In pipe.PathCollection
                If p.StartPoint Is Nothing OrElse p.EndPoint Is Nothing Then Continue For
                e.Add(New XElement("Path", New XAttribute("ID", p.ID), New XAttribute("Name", If(p.Name, "")),
                    New XAttribute("StartID", p.StartPoint.ID), New XAttribute("EndID", p.EndPoint.ID)))
            Next
            Return e
        End Function

        ' ---- load ----
        Function Load(fileName As String, password As String) As Package
            Dim root As XElement
            Using f = IO.File.OpenRead(fileName) ' a path, not a URI (a "\" in the name stays part of it, as SaveToXml wrote it)
                root = XDocument.Load(f).Root
            End Using
            If root Is Nothing OrElse root.Name.LocalName <> "Package" Then Throw New FormatException("""" & fileName & """ is not a package file of this stand-in.")
            Dim pkg As New Package()
            pkg.ID = Attr(root, "ID", pkg.ID)
            pkg.Name = Attr(root, "Name")
            pkg.PackageType = CType([Enum].Parse(GetType(DTSPackageType), Attr(root, "PackageType", "Default")), DTSPackageType)
            pkg.ProtectionLevel = CType([Enum].Parse(GetType(DTSProtectionLevel), Attr(root, "ProtectionLevel", "DontSaveSensitive")), DTSProtectionLevel)
            Dim check = Attr(root, "PasswordCheck")
            If check <> "" Then
                If check <> PasswordCheck(pkg, If(password, "")) Then
                    Throw New UnauthorizedAccessException("Failed to load package """ & fileName & """: it is protected with a password, and the password was not given or is not correct.")
                End If
                pkg.PackagePassword = password
            End If

            For Each e In root.Element("Connections").Elements("ConnectionManager")
                Dim c As New ConnectionManager(Attr(e, "CreationName"))
                c.Name = Attr(e, "Name") : c.ID = Attr(e, "ID") : c.ConnectionString = Attr(e, "ConnectionString")
                pkg.Connections.List.Add(c)
            Next

            For Each e In root.Element("Variables").Elements("Variable")
                pkg.Variables.List.Add(New Variable With {.Name = Attr(e, "Name"), .[Namespace] = Attr(e, "Namespace"), .ID = Attr(e, "ID"),
                    .[ReadOnly] = Boolean.Parse(Attr(e, "ReadOnly", "False")),
                    .Value = ValueOf(Attr(e, "DataType", "String"), Attr(e, "Value"))})
            Next

            For Each e In root.Element("Executables").Elements("Executable")
                Dim t = pkg.Executables.AddHost(Attr(e, "CreationName"), Attr(e, "ID"))
                t.Name = Attr(e, "Name")
                t.Description = Attr(e, "Description")
                Dim props = DtsProperties.SimpleProperties(t.InnerObject)
                For Each pe In e.Elements("Property")
                    For Each p In props
                        If p.Name = Attr(pe, "Name") Then p.SetValue(t.InnerObject, DtsProperty.ConvertTo(Attr(pe, "Value"), p.PropertyType), Nothing)
                    Next
                Next
                Dim sqlTask = TryCast(t.InnerObject, ExecuteSQLTask)
                If sqlTask IsNot Nothing Then
                    For Each be In e.Elements("ParameterBinding")
                        Dim b = sqlTask.ParameterBindings.Add()
                        b.DtsVariableName = Attr(be, "DtsVariableName")
                        b.DataType = Integer.Parse(Attr(be, "DataType", "0"), Inv)
                        b.ParameterName = Attr(be, "ParameterName")
                    Next
                End If
                Dim pipe = TryCast(t.InnerObject, MainPipe)
                If pipe IsNot Nothing AndAlso e.Element("Pipeline") IsNot Nothing Then LoadPipe(pkg, pipe, e.Element("Pipeline"))
            Next

            For Each e In root.Element("PrecedenceConstraints").Elements("PrecedenceConstraint")
                Dim c = pkg.PrecedenceConstraints.Add(pkg.Executables(Attr(e, "From")), pkg.Executables(Attr(e, "To")))
                c.Name = Attr(e, "Name", c.Name)
                c.Value = CType([Enum].Parse(GetType(DTSExecResult), Attr(e, "Value", "Success")), DTSExecResult)
            Next
            Return pkg
        End Function

        Private Function IntAttr(e As XElement, name As String) As Integer
            Return Integer.Parse(Attr(e, name, "0"), Inv)
        End Function

        Private Sub LoadPipe(pkg As Package, pipe As MainPipe, pe As XElement)
            For Each ce In pe.Elements("Component")
                Dim c = pipe.ComponentMetaDataCollection.AddWithId(IntAttr(ce, "ID"))
                c.Name = Attr(ce, "Name") : c.ComponentClassID = Attr(ce, "ComponentClassID")
                c.ValidateExternalMetadata = Boolean.Parse(Attr(ce, "ValidateExternalMetadata", "True"))
                For Each p In ce.Elements("Property")
                    c.CustomPropertyCollection.SetValue(Attr(p, "Name"), ValueOf(Attr(p, "DataType", "String"), Attr(p, "Value")))
                Next
                For Each r In ce.Elements("RuntimeConnection")
                    Dim rc = c.RuntimeConnectionCollection.Add(Attr(r, "Name"))
                    rc.ConnectionManagerID = Attr(r, "ConnectionManagerID")
                    rc.ConnectionManager = pkg.FindConnection(rc.ConnectionManagerID)
                Next
                For Each ie In ce.Elements("Input")
                    Dim inp As New IDTSInput100 With {.ID = IntAttr(ie, "ID"), .Name = Attr(ie, "Name")}
                    pipe.SeenId(inp.ID)
                    For Each x In ie.Elements("ExternalColumn")
                        inp.ExternalMetadataColumnCollection.Add(New IDTSExternalMetadataColumn100 With {.ID = IntAttr(x, "ID"), .Name = Attr(x, "Name"), .DataType = Attr(x, "DataType")})
                        pipe.SeenId(IntAttr(x, "ID"))
                    Next
                    For Each x In ie.Elements("InputColumn")
                        inp.InputColumnCollection.Add(New IDTSInputColumn100 With {.ID = IntAttr(x, "ID"), .LineageID = IntAttr(x, "LineageID"), .Name = Attr(x, "Name"),
                            .UsageType = CType([Enum].Parse(GetType(DTSUsageType), Attr(x, "UsageType", "UT_READONLY")), DTSUsageType),
                            .ExternalMetadataColumnID = IntAttr(x, "ExternalMetadataColumnID")})
                        pipe.SeenId(IntAttr(x, "ID"))
                    Next
                    c.InputCollection.Add(inp)
                Next
                For Each oe In ce.Elements("Output")
                    Dim o As New IDTSOutput100 With {.ID = IntAttr(oe, "ID"), .Name = Attr(oe, "Name")}
                    pipe.SeenId(o.ID)
                    For Each x In oe.Elements("OutputColumn")
                        o.OutputColumnCollection.Add(New IDTSOutputColumn100 With {.ID = IntAttr(x, "ID"), .LineageID = IntAttr(x, "LineageID"), .Name = Attr(x, "Name"), .DataType = Attr(x, "DataType")})
                        pipe.SeenId(IntAttr(x, "ID"))
                    Next
                    c.OutputCollection.Add(o)
                Next
            Next
            For Each p In pe.Elements("Path")
                Dim path = pipe.PathCollection.AddWithId(IntAttr(p, "ID"))
                path.Name = Attr(p, "Name")
                Dim o = pipe.FindOutput(IntAttr(p, "StartID"))
                Dim inp = pipe.FindInput(IntAttr(p, "EndID"))
                If o Is Nothing OrElse inp Is Nothing Then Throw New FormatException("Path """ & path.Name & """ names an output or input that is not in the data flow.")
                path.AttachPathAndPropagateNotifications(o, inp)
            Next
            pipe.SeenId(IntAttr(pe, "NextId") - 1)
        End Sub
    End Module

End Namespace
