' Stand-in for AMO (Microsoft.AnalysisServices), not the real library: the server is a folder.
' Server.Connect("data source=X;...") uses the folder <root>/<X>, where <root> is the environment
' setting AMO_STANDIN_DATA (default ./olapdata). Each database is stored there as an XMLA-like
' Create document (<database ID>.xmla) that Databases loads back. No OLAP engine runs.
Imports System.Collections.Generic
Imports System.Data
Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Xml

Public Class Server
    Inherits NamedComponent
    Private _folder As String

    Public Sub New()
        Databases = New DatabaseCollection(Me)
    End Sub

    Public ReadOnly Property Databases As DatabaseCollection
    Public ReadOnly Property ConnectionString As String
        Get
            Return _connectionString
        End Get
    End Property
    Private _connectionString As String

    Public ReadOnly Property Connected As Boolean
        Get
            Return _folder IsNot Nothing
        End Get
    End Property

    Public Sub Connect(ByVal connectionString As String)
        Dim source As String = StandInStore.GetValue(connectionString, "data source")
        If String.IsNullOrEmpty(source) Then Throw New AmoException("The connection string has no data source: " & connectionString)
        Dim folder As String = StandInStore.ServerFolder(source)
        Directory.CreateDirectory(folder)
        Databases.Clear()
        For Each db As Database In StandInStore.LoadDatabases(folder)
            Databases.Attach(db)
        Next
        _folder = folder
        _connectionString = connectionString
        Name = source.Trim()
        ID = Name
    End Sub

    Public Sub Disconnect()
        _folder = Nothing
    End Sub

    Friend Sub StoreDatabase(ByVal db As Database)
        If _folder Is Nothing Then Throw New AmoException("The server is not connected.")
        StandInStore.Save(db, _folder)
        db.IsStored = True
    End Sub

    Friend Sub DropDatabase(ByVal db As Database)
        If _folder Is Nothing Then Throw New AmoException("The server is not connected.")
        Dim f As String = StandInStore.DatabaseFile(_folder, db.ID)
        If File.Exists(f) Then File.Delete(f)
        db.IsStored = False
        If Databases.Contains(db) Then Databases.Remove(db)
    End Sub
End Class

Public Class DatabaseCollection
    Inherits NamedCollection(Of Database)
    Friend Sub New(ByVal owner As ModelComponent)
        MyBase.New(owner)
    End Sub
End Class

Public NotInheritable Class Scripter
    Private Sub New()
    End Sub

    ''' <summary>Writes an XMLA Create command holding the full definition of obj.</summary>
    Public Shared Sub WriteCreate(ByVal writer As XmlWriter, ByVal parent As ModelComponent, ByVal obj As MajorObject, ByVal expandChildren As Boolean, ByVal allowOverwrite As Boolean)
        ' The parent and expandChildren arguments are ignored in this stub, so the Create element
        ' never names a parent object and always holds the whole stored tree of obj. AMO's
        ' Scripter uses these arguments to write the parent reference and to decide whether child
        ' major objects are expanded.
        StandInStore.WriteCreate(writer, obj, allowOverwrite)
    End Sub
End Class

''' <summary>The folder store: names, paths and the XML form of the object model.</summary>
Public NotInheritable Class StandInStore
    Private Sub New()
    End Sub
    Public Const EngineNamespace As String = "http://schemas.microsoft.com/analysisservices/2003/engine"

    ''' <summary>Value of a key in a "key=value;..." connection string (case-insensitive), or Nothing.</summary>
    Public Shared Function GetValue(ByVal connectionString As String, ByVal key As String) As String
        If connectionString Is Nothing Then Return Nothing
        For Each part As String In connectionString.Split(";"c)
            Dim i As Integer = part.IndexOf("="c)
            If i > 0 AndAlso String.Equals(part.Substring(0, i).Trim(), key, StringComparison.OrdinalIgnoreCase) Then Return part.Substring(i + 1).Trim()
        Next
        Return Nothing
    End Function

    ''' <summary>The folder that stands for an Analysis Services server name.</summary>
    Public Shared Function ServerFolder(ByVal serverName As String) As String
        Dim root As String = Environment.GetEnvironmentVariable("AMO_STANDIN_DATA")
        If String.IsNullOrEmpty(root) Then root = Path.Combine(Directory.GetCurrentDirectory(), "olapdata")
        Dim n As String = serverName.Trim().ToLowerInvariant()
        If n = "." OrElse n = "(local)" OrElse n = "127.0.0.1" OrElse n = "local" Then n = "localhost"
        Return Path.Combine(root, SafeName(n))
    End Function

    Friend Shared Function SafeName(ByVal s As String) As String
        Dim sb As New Text.StringBuilder()
        For Each c As Char In s
            If Array.IndexOf(Path.GetInvalidFileNameChars(), c) >= 0 OrElse c = "\"c OrElse c = "/"c OrElse c = ":"c OrElse c = "*"c OrElse c = "?"c OrElse c = """"c OrElse c = "<"c OrElse c = ">"c OrElse c = "|"c Then
                sb.Append("_"c)
            Else
                sb.Append(c)
            End If
        Next
        Return sb.ToString()
    End Function

    Friend Shared Function DatabaseFile(ByVal folder As String, ByVal id As String) As String
        Return Path.Combine(folder, SafeName(id) & ".xmla")
    End Function

    ''' <summary>Reads every stored database of a server folder (an absent folder has none).</summary>
    Public Shared Function LoadDatabases(ByVal folder As String) As List(Of Database)
        Dim list As New List(Of Database)
        If Not Directory.Exists(folder) Then Return list
        Dim files As String() = Directory.GetFiles(folder, "*.xmla")
        Array.Sort(files, StringComparer.Ordinal)
        For Each f As String In files
            Dim doc As New XmlDocument()
            Try
                doc.Load(f)
            Catch ex As XmlException
                Throw New AmoException("The stored database definition " & f & " cannot be read: " & ex.Message, ex)
            End Try
            Dim el As XmlElement = Nothing
            For Each od As XmlNode In doc.GetElementsByTagName("ObjectDefinition", EngineNamespace)
                For Each c As XmlNode In od.ChildNodes
                    If TypeOf c Is XmlElement Then el = CType(c, XmlElement) : Exit For
                Next
            Next
            If el Is Nothing OrElse el.LocalName <> "Database" Then Throw New AmoException("The file " & f & " holds no database definition.")
            Dim db As Database = CType(ReadObject(el, GetType(Database)), Database)
            db.IsStored = True
            list.Add(db)
        Next
        Return list
    End Function

    Friend Shared Sub Save(ByVal db As Database, ByVal folder As String)
        Directory.CreateDirectory(folder)
        Dim target As String = DatabaseFile(folder, db.ID)
        Dim temp As String = target & ".tmp"
        Dim settings As New XmlWriterSettings()
        settings.Indent = True
        settings.Encoding = New Text.UTF8Encoding(False)
        Using w As XmlWriter = XmlWriter.Create(temp, settings)
            WriteCreate(w, db, True)
        End Using
        If File.Exists(target) Then File.Delete(target)
        File.Move(temp, target)
    End Sub

    Friend Shared Sub WriteCreate(ByVal w As XmlWriter, ByVal obj As MajorObject, ByVal allowOverwrite As Boolean)
        w.WriteStartElement("Create", EngineNamespace)
        If allowOverwrite Then w.WriteAttributeString("AllowOverwrite", "true")
        w.WriteStartElement("ObjectDefinition", EngineNamespace)
        WriteObject(w, obj.GetType().Name, obj, False)
        w.WriteEndElement()
        w.WriteEndElement()
        w.Flush()
    End Sub

    ' ---- object model <-> XML (each stored property is a child element; collections list their items
    ' ---- by type name; class-typed values carry their type in a "type" attribute)

    Private Shared Function StoredProperties(ByVal t As Type) As List(Of PropertyInfo)
        ' base-class properties (Name, ID, ...) first, then those of each derived class in declaration order
        Dim chain As New List(Of Type)
        Dim b As Type = t
        While b IsNot Nothing AndAlso b IsNot GetType(Object)
            chain.Insert(0, b)
            b = b.BaseType
        End While
        Dim list As New List(Of PropertyInfo)
        For Each ct As Type In chain
            For Each p As PropertyInfo In ct.GetProperties(BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.DeclaredOnly)
                If p.GetIndexParameters().Length > 0 Then Continue For
                If GetType(IModelCollection).IsAssignableFrom(p.PropertyType) OrElse p.GetSetMethod(True) IsNot Nothing Then list.Add(p)
            Next
        Next
        Return list
    End Function

    Private Shared Function IsSimple(ByVal t As Type) As Boolean
        Return t.IsEnum OrElse t.IsPrimitive OrElse t Is GetType(String) OrElse t Is GetType(Decimal) OrElse t Is GetType(DateTime)
    End Function

    Private Shared Sub WriteObject(ByVal w As XmlWriter, ByVal elementName As String, ByVal obj As Object, ByVal withType As Boolean)
        w.WriteStartElement(elementName, EngineNamespace)
        If withType Then w.WriteAttributeString("type", obj.GetType().Name)
        For Each p As PropertyInfo In StoredProperties(obj.GetType())
            Dim v As Object = p.GetValue(obj, Nothing)
            If v Is Nothing Then Continue For
            If TypeOf v Is IModelCollection Then
                Dim c As IModelCollection = CType(v, IModelCollection)
                If c.Count = 0 Then Continue For
                w.WriteStartElement(p.Name, EngineNamespace)
                For Each item As Object In c.AllItems()
                    WriteObject(w, item.GetType().Name, item, False)
                Next
                w.WriteEndElement()
            ElseIf TypeOf v Is DataSet Then
                WriteSchema(w, CType(v, DataSet))
            ElseIf IsSimple(p.PropertyType) Then
                w.WriteElementString(p.Name, EngineNamespace, ToText(v))
            Else
                WriteObject(w, p.Name, v, True)
            End If
        Next
        w.WriteEndElement()
    End Sub

    Private Shared Function ToText(ByVal v As Object) As String
        If TypeOf v Is DateTime Then Return CType(v, DateTime).ToString("o", CultureInfo.InvariantCulture)
        If TypeOf v Is Boolean Then Return If(CBool(v), "true", "false")
        If TypeOf v Is IFormattable Then Return CType(v, IFormattable).ToString(Nothing, CultureInfo.InvariantCulture)
        Return v.ToString()
    End Function

    Private Shared Function FromText(ByVal s As String, ByVal t As Type) As Object
        If t.IsEnum Then Return [Enum].Parse(t, s)
        If t Is GetType(String) Then Return s
        If t Is GetType(DateTime) Then Return DateTime.Parse(s, CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind)
        If t Is GetType(Boolean) Then Return s = "true"
        Return Convert.ChangeType(s, t, CultureInfo.InvariantCulture)
    End Function

    Private Shared Function ModelType(ByVal name As String) As Type
        Dim t As Type = GetType(StandInStore).Assembly.GetType("Microsoft.AnalysisServices." & name)
        If t Is Nothing Then Throw New AmoException("Unknown object type in a stored definition: " & name)
        Return t
    End Function

    Private Shared Function ReadObject(ByVal el As XmlElement, ByVal t As Type) As Object
        Dim obj As Object = Activator.CreateInstance(t, True)
        For Each n As XmlNode In el.ChildNodes
            Dim child As XmlElement = TryCast(n, XmlElement)
            If child Is Nothing Then Continue For
            Dim p As PropertyInfo = t.GetProperty(child.LocalName, BindingFlags.Public Or BindingFlags.Instance)
            If p Is Nothing OrElse p.GetIndexParameters().Length > 0 Then Continue For
            If GetType(IModelCollection).IsAssignableFrom(p.PropertyType) Then
                Dim c As IModelCollection = CType(p.GetValue(obj, Nothing), IModelCollection)
                For Each itemNode As XmlNode In child.ChildNodes
                    Dim itemEl As XmlElement = TryCast(itemNode, XmlElement)
                    If itemEl IsNot Nothing Then c.AddObject(ReadObject(itemEl, ModelType(itemEl.LocalName)))
                Next
            ElseIf p.PropertyType Is GetType(DataSet) Then
                p.SetValue(obj, ReadSchema(child), Nothing)
            ElseIf IsSimple(p.PropertyType) Then
                p.SetValue(obj, FromText(child.InnerText, p.PropertyType), Nothing)
            Else
                Dim tn As String = child.GetAttribute("type")
                Dim vt As Type = If(tn = "", p.PropertyType, ModelType(tn))
                Dim v As Object = ReadObject(child, vt)
                p.SetValue(obj, v, Nothing)
                If TypeOf v Is ModelComponent Then CType(v, ModelComponent).ParentObject = CType(obj, ModelComponent)
            End If
        Next
        Return obj
    End Function

    ' ---- data source view schema: tables, columns, extended properties, primary keys, relations

    Private Shared Sub WriteProps(ByVal w As XmlWriter, ByVal props As PropertyCollection)
        For Each k As Object In props.Keys
            w.WriteStartElement("Property", EngineNamespace)
            w.WriteAttributeString("name", k.ToString())
            w.WriteAttributeString("value", If(props(k) Is Nothing, "", props(k).ToString()))
            w.WriteEndElement()
        Next
    End Sub

    Private Shared Sub ReadProps(ByVal el As XmlElement, ByVal props As PropertyCollection)
        For Each n As XmlNode In el.ChildNodes
            Dim p As XmlElement = TryCast(n, XmlElement)
            If p IsNot Nothing AndAlso p.LocalName = "Property" Then props(p.GetAttribute("name")) = p.GetAttribute("value")
        Next
    End Sub

    Private Shared Sub WriteSchema(ByVal w As XmlWriter, ByVal ds As DataSet)
        w.WriteStartElement("Schema", EngineNamespace)
        w.WriteAttributeString("name", ds.DataSetName)
        WriteProps(w, ds.ExtendedProperties)
        For Each t As DataTable In ds.Tables
            w.WriteStartElement("Table", EngineNamespace)
            w.WriteAttributeString("name", t.TableName)
            WriteProps(w, t.ExtendedProperties)
            For Each c As DataColumn In t.Columns
                w.WriteStartElement("Column", EngineNamespace)
                w.WriteAttributeString("name", c.ColumnName)
                w.WriteAttributeString("type", c.DataType.FullName)
                w.WriteAttributeString("allowNull", If(c.AllowDBNull, "true", "false"))
                If c.MaxLength >= 0 Then w.WriteAttributeString("maxLength", c.MaxLength.ToString(CultureInfo.InvariantCulture))
                If Array.IndexOf(t.PrimaryKey, c) >= 0 Then w.WriteAttributeString("key", "true")
                WriteProps(w, c.ExtendedProperties)
                w.WriteEndElement()
            Next
            w.WriteEndElement()
        Next
        For Each r As DataRelation In ds.Relations
            w.WriteStartElement("Relation", EngineNamespace)
            w.WriteAttributeString("name", r.RelationName)
            w.WriteAttributeString("parent", r.ParentTable.TableName)
            w.WriteAttributeString("child", r.ChildTable.TableName)
            w.WriteAttributeString("constraints", If(r.ChildKeyConstraint IsNot Nothing, "true", "false"))
            For i As Integer = 0 To r.ParentColumns.Length - 1
                w.WriteStartElement("Columns", EngineNamespace)
                w.WriteAttributeString("parent", r.ParentColumns(i).ColumnName)
                w.WriteAttributeString("child", r.ChildColumns(i).ColumnName)
                w.WriteEndElement()
            Next
            w.WriteEndElement()
        Next
        w.WriteEndElement()
    End Sub

    Private Shared Function ReadSchema(ByVal el As XmlElement) As DataSet
        Dim ds As New DataSet(el.GetAttribute("name"))
        ds.Locale = CultureInfo.CurrentCulture
        ReadProps(el, ds.ExtendedProperties)
        For Each n As XmlNode In el.ChildNodes
            Dim te As XmlElement = TryCast(n, XmlElement)
            If te Is Nothing OrElse te.LocalName <> "Table" Then Continue For
            Dim t As DataTable = ds.Tables.Add(te.GetAttribute("name"))
            ReadProps(te, t.ExtendedProperties)
            Dim keys As New List(Of DataColumn)
            For Each cn As XmlNode In te.ChildNodes
                Dim ce As XmlElement = TryCast(cn, XmlElement)
                If ce Is Nothing OrElse ce.LocalName <> "Column" Then Continue For
                Dim ct As Type = Type.GetType(ce.GetAttribute("type"))
                If ct Is Nothing Then ct = GetType(String)
                Dim c As DataColumn = t.Columns.Add(ce.GetAttribute("name"), ct)
                c.AllowDBNull = ce.GetAttribute("allowNull") <> "false"
                If ce.HasAttribute("maxLength") AndAlso ct Is GetType(String) Then c.MaxLength = Integer.Parse(ce.GetAttribute("maxLength"), CultureInfo.InvariantCulture)
                If ce.GetAttribute("key") = "true" Then keys.Add(c)
                ReadProps(ce, c.ExtendedProperties)
            Next
            If keys.Count > 0 Then t.PrimaryKey = keys.ToArray()
        Next
        For Each n As XmlNode In el.ChildNodes
            Dim re As XmlElement = TryCast(n, XmlElement)
            If re Is Nothing OrElse re.LocalName <> "Relation" Then Continue For
            Dim pt As DataTable = ds.Tables(re.GetAttribute("parent"))
            Dim ctab As DataTable = ds.Tables(re.GetAttribute("child"))
            Dim pc As New List(Of DataColumn), cc As New List(Of DataColumn)
            For Each cn As XmlNode In re.ChildNodes
                Dim ce As XmlElement = TryCast(cn, XmlElement)
                If ce Is Nothing Then Continue For
                pc.Add(pt.Columns(ce.GetAttribute("parent")))
                cc.Add(ctab.Columns(ce.GetAttribute("child")))
            Next
            ds.Relations.Add(re.GetAttribute("name"), pc.ToArray(), cc.ToArray(), re.GetAttribute("constraints") = "true")
        Next
        Return ds
    End Function
End Class
