' Stand-in for the Integration Services runtime object model (Microsoft.SqlServer.Dts.Runtime), not the real thing.
' Only the members this project's code calls. Packages are kept as plain XML of this object model
' (Application.SaveToXml / LoadPackage, see PackageXml.vb). Package.Execute is a plain stand-in of the
' engine (see PackageEngine.vb): it checks the tasks in precedence order and the connections they use,
' and runs no SQL statement, script or data flow.
Imports System.Collections
Imports System.Collections.Generic
Imports System.Reflection

Namespace Global.Microsoft.SqlServer.Dts.Runtime

    Public Enum DTSExecResult
        Success = 0
        Failure = 1
    End Enum

    Public Enum DTSPackageType
        [Default] = 0
    End Enum

    Public Enum DTSProtectionLevel
        DontSaveSensitive = 0
        EncryptAllWithPassword = 3
    End Enum

    ''' <summary>Base of the collections below: a list reached by position or by name.</summary>
    Public MustInherit Class DtsCollection(Of T)
        Implements IEnumerable(Of T)
        Friend ReadOnly List As New List(Of T)

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        Friend MustOverride Function KeyMatches(item As T, key As String) As Boolean

        Friend Function Find(key As String) As T
            For Each x In List
                If KeyMatches(x, key) Then Return x
            Next
            Return Nothing
        End Function

        Default Public ReadOnly Property Item(index As Object) As T
            Get
                If TypeOf index Is Integer OrElse TypeOf index Is Short OrElse TypeOf index Is Long OrElse TypeOf index Is Byte Then
                    Return List(CInt(index))
                End If
                Dim x = Find(CStr(index))
                If x Is Nothing Then Throw New ArgumentException("The element """ & CStr(index) & """ cannot be found in the collection.")
                Return x
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
            Return List.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.GetEnumerator()
        End Function
    End Class

    Friend Module DtsIds
        Function NewId() As String
            Return "{" & Guid.NewGuid().ToString().ToUpperInvariant() & "}"
        End Function
    End Module

    Public Class Application
        Public Property PackagePassword As String = ""

        ''' <summary>
        ''' The events argument is ignored in this stub, so nothing is reported while saving, unlike
        ''' the real Application, which passes save events to it.
        ''' </summary>
        Public Sub SaveToXml(fileName As String, package As Package, events As Object)
            PackageXml.Save(fileName, package)
        End Sub

        ''' <summary>
        ''' The events argument is ignored here too, unlike the real Application, which reports load
        ''' events to it.
        ''' </summary>
        Public Function LoadPackage(fileName As String, events As Object) As Package
            Return PackageXml.Load(fileName, PackagePassword)
        End Function

        Public ReadOnly Property PipelineComponentInfos As PipelineComponentInfos
            Get
                ' This stub always returns a new list of the same three fixed components, unlike
                ' the real Application, which lists the data-flow components installed on the
                ' machine.
                Return New PipelineComponentInfos()
            End Get
        End Property
    End Class

    Public Class PipelineComponentInfo
        Public ReadOnly Property Name As String
        Public ReadOnly Property CreationName As String

        Friend Sub New(name As String, creationName As String)
            Me.Name = name
            Me.CreationName = creationName
        End Sub
    End Class

    ''' <summary>The data-flow components this stand-in knows (see Pipeline.vb).</summary>
    Public Class PipelineComponentInfos
        Inherits DtsCollection(Of PipelineComponentInfo)

        Friend Sub New()
            List.Add(New PipelineComponentInfo("OLE DB Source", Pipeline.Wrapper.ComponentKinds.OleDbSource))
            List.Add(New PipelineComponentInfo("OLE DB Destination", Pipeline.Wrapper.ComponentKinds.OleDbDestination))
            List.Add(New PipelineComponentInfo("DataReader Source", Pipeline.Wrapper.ComponentKinds.DataReaderSourceName))
        End Sub

        Friend Overrides Function KeyMatches(item As PipelineComponentInfo, key As String) As Boolean
            Return item.CreationName = key OrElse item.Name = key
        End Function
    End Class

    Public Class Package
        Public Property Name As String = "Package"
        Public Property ID As String = NewId()
        Public Property PackageType As DTSPackageType = DTSPackageType.Default
        Public Property ProtectionLevel As DTSProtectionLevel = DTSProtectionLevel.DontSaveSensitive
        Public Property PackagePassword As String = ""
        Public ReadOnly Property Connections As Connections
        Public ReadOnly Property Variables As New Variables()
        Public ReadOnly Property Executables As Executables
        Public ReadOnly Property PrecedenceConstraints As New PrecedenceConstraints()
        Public ReadOnly Property Errors As New DtsErrors()

        Public Sub New()
            Connections = New Connections()
            Executables = New Executables(Me)
        End Sub

        Public Function Execute() As DTSExecResult
            Return PackageEngine.Run(Me)
        End Function

        ''' <summary>A connection manager by name or by ID, or Nothing.</summary>
        Friend Function FindConnection(key As String) As ConnectionManager
            If key Is Nothing Then Return Nothing
            For Each c In Connections
                If c.Name = key OrElse c.ID = key Then Return c
            Next
            Return Nothing
        End Function
    End Class

    Public Class ConnectionManager
        Public Property Name As String
        Public Property ID As String = NewId()
        Public Property ConnectionString As String = ""
        Public ReadOnly Property CreationName As String

        Friend Sub New(creationName As String)
            Me.CreationName = creationName
            Me.Name = creationName
        End Sub
    End Class

    Public Class Connections
        Inherits DtsCollection(Of ConnectionManager)

        Public Function Add(creationName As String) As ConnectionManager
            If String.IsNullOrEmpty(creationName) Then Throw New ArgumentException("A connection manager needs a creation name.")
            Dim cm As New ConnectionManager(creationName)
            List.Add(cm)
            Return cm
        End Function

        Friend Overrides Function KeyMatches(item As ConnectionManager, key As String) As Boolean
            Return item.Name = key OrElse item.ID = key
        End Function
    End Class

    Public Class Variable
        Public Property Name As String
        Public Property [Namespace] As String = "User"
        Public Property ID As String = NewId()
        Public Property [ReadOnly] As Boolean
        Public Property Value As Object

        Public ReadOnly Property QualifiedName As String
            Get
                Return [Namespace] & "::" & Name
            End Get
        End Property

        Public ReadOnly Property DataType As TypeCode
            Get
                If Value Is Nothing Then Return TypeCode.Empty
                Return Type.GetTypeCode(Value.GetType())
            End Get
        End Property
    End Class

    Public Class Variables
        Inherits DtsCollection(Of Variable)

        Public Function Add(name As String, [readOnly] As Boolean, ns As String, val As Object) As Variable
            If ns Is Nothing Then ns = "User"
            For Each x In List
                If x.QualifiedName = ns & "::" & name Then Throw New ArgumentException("The variable """ & ns & "::" & name & """ already exists.")
            Next
            Dim v As New Variable With {.Name = name, .[ReadOnly] = [readOnly], .[Namespace] = ns, .Value = val}
            List.Add(v)
            Return v
        End Function

        Friend Overrides Function KeyMatches(item As Variable, key As String) As Boolean
            Return item.Name = key OrElse item.QualifiedName = key OrElse item.ID = key
        End Function
    End Class

    ''' <summary>Reads and writes one property of a task host or of its inner task by name.</summary>
    Public Class DtsProperty
        Private ReadOnly target As Object
        Private ReadOnly info As PropertyInfo

        Friend Sub New(target As Object, info As PropertyInfo)
            Me.target = target
            Me.info = info
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return info.Name
            End Get
        End Property

        ''' <summary>
        ''' The argument o is ignored. The value is always read from the object captured when the
        ''' property was looked up through the Properties indexer, whereas the real DtsProperty
        ''' reads from the object passed in.
        ''' </summary>
        Public Function GetValue(o As Object) As Object
            Return info.GetValue(target, Nothing)
        End Function

        ''' <summary>
        ''' The argument o is ignored here as well. The value goes to the captured object after
        ''' conversion to the property's type, whereas the real DtsProperty writes to the object
        ''' passed in.
        ''' </summary>
        Public Sub SetValue(o As Object, value As Object)
            info.SetValue(target, ConvertTo(value, info.PropertyType), Nothing)
        End Sub

        Friend Shared Function ConvertTo(value As Object, t As Type) As Object
            If value Is Nothing OrElse TypeOf value Is DBNull Then
                If t.IsValueType Then Return Activator.CreateInstance(t)
                Return Nothing
            End If
            If t.IsInstanceOfType(value) Then Return value
            Return System.Convert.ChangeType(value, t, Globalization.CultureInfo.InvariantCulture)
        End Function
    End Class

    Public Class DtsProperties
        Private ReadOnly host As TaskHost

        Friend Sub New(host As TaskHost)
            Me.host = host
        End Sub

        ''' <summary>The simple (string, number, boolean) writable properties of the host and its task.</summary>
        Friend Shared Function SimpleProperties(o As Object) As List(Of PropertyInfo)
            Dim r As New List(Of PropertyInfo)
            If o Is Nothing Then Return r
            For Each p In o.GetType().GetProperties(BindingFlags.Public Or BindingFlags.Instance)
                If p.CanRead AndAlso p.CanWrite AndAlso p.GetIndexParameters().Length = 0 AndAlso
                   (p.PropertyType Is GetType(String) OrElse p.PropertyType.IsPrimitive) Then r.Add(p)
            Next
            Return r
        End Function

        Default Public ReadOnly Property Item(name As String) As DtsProperty
            Get
                For Each p In SimpleProperties(host)
                    If p.Name = name Then Return New DtsProperty(host, p)
                Next
                For Each p In SimpleProperties(host.InnerObject)
                    If p.Name = name Then Return New DtsProperty(host.InnerObject, p)
                Next
                Throw New ArgumentException("The task """ & host.Name & """ has no property """ & name & """.")
            End Get
        End Property
    End Class

    ''' <summary>A task in a package; InnerObject is the task itself (see Tasks.vb and Pipeline.vb).</summary>
    Public Class TaskHost
        Public Property Name As String
        Public Property Description As String = ""
        Public ReadOnly Property ID As String
        Public ReadOnly Property CreationName As String
        Public ReadOnly Property InnerObject As Object
        Public ReadOnly Property Properties As DtsProperties
        Friend ReadOnly Package As Package

        Friend Sub New(package As Package, creationName As String, inner As Object, id As String)
            Me.Package = package
            Me.CreationName = creationName
            Me.InnerObject = inner
            Me.ID = id
            Me.Properties = New DtsProperties(Me)
            Dim pipe = TryCast(inner, Pipeline.Wrapper.MainPipe)
            If pipe IsNot Nothing Then pipe.Package = package
        End Sub
    End Class

    Public Class Executables
        Inherits DtsCollection(Of TaskHost)
        Private ReadOnly owner As Package

        Friend Sub New(owner As Package)
            Me.owner = owner
        End Sub

        ''' <summary>Stock monikers and the task types they make.</summary>
        Private Shared Function TaskType(moniker As String) As Type
            Select Case moniker
                Case "STOCK:SQLTask" : Return GetType(Tasks.ExecuteSQLTask.ExecuteSQLTask)
                Case "STOCK:ScriptTask" : Return GetType(Tasks.ScriptTask.ScriptTask)
                Case "STOCK:PipelineTask" : Return GetType(Pipeline.Wrapper.MainPipe)
            End Select
            Dim typeName = moniker.Split(","c)(0).Trim()
            For Each t In {GetType(Tasks.ExecuteSQLTask.ExecuteSQLTask), GetType(Tasks.ScriptTask.ScriptTask),
                           GetType(Pipeline.Wrapper.MainPipe),
                           GetType(Global.Microsoft.DataTransformationServices.Tasks.DTSProcessingTask.ASExecuteDDLTask),
                           GetType(Global.Microsoft.DataTransformationServices.Tasks.DTSProcessingTask.DTSProcessingTask)}
                If t.FullName = typeName Then Return t
            Next
            Return Nothing
        End Function

        Public Function Add(moniker As String) As TaskHost
            Dim t = TaskType(moniker)
            If t Is Nothing Then Throw New ArgumentException("The task type """ & moniker & """ is not known to this Integration Services stand-in.")
            Dim creation = If(moniker.StartsWith("STOCK:"), t.FullName & ", " & t.Assembly.GetName().Name, moniker)
            Return AddHost(creation, NewId(), t)
        End Function

        Friend Function AddHost(creationName As String, id As String, Optional t As Type = Nothing) As TaskHost
            If t Is Nothing Then t = TaskType(creationName)
            If t Is Nothing Then Throw New ArgumentException("The task type """ & creationName & """ is not known to this Integration Services stand-in.")
            Dim host As New TaskHost(owner, creationName, Activator.CreateInstance(t), id)
            host.Name = t.Name & " " & (List.Count + 1).ToString()
            List.Add(host)
            Return host
        End Function

        Friend Overrides Function KeyMatches(item As TaskHost, key As String) As Boolean
            Return item.Name = key OrElse item.ID = key
        End Function
    End Class

    Public Class PrecedenceConstraint
        Public Property Name As String
        Public Property Value As DTSExecResult = DTSExecResult.Success
        Public ReadOnly Property PrecedenceExecutable As TaskHost
        Public ReadOnly Property ConstrainedExecutable As TaskHost

        Friend Sub New(fromTask As TaskHost, toTask As TaskHost)
            PrecedenceExecutable = fromTask
            ConstrainedExecutable = toTask
            Name = "Constraint " & fromTask.Name & " -> " & toTask.Name
        End Sub
    End Class

    Public Class PrecedenceConstraints
        Inherits DtsCollection(Of PrecedenceConstraint)

        Public Function Add(fromExecutable As TaskHost, toExecutable As TaskHost) As PrecedenceConstraint
            If fromExecutable Is Nothing OrElse toExecutable Is Nothing Then Throw New ArgumentNullException("executable")
            Dim c As New PrecedenceConstraint(fromExecutable, toExecutable)
            List.Add(c)
            Return c
        End Function

        Friend Overrides Function KeyMatches(item As PrecedenceConstraint, key As String) As Boolean
            Return item.Name = key
        End Function
    End Class

    Public Class DtsError
        Public ReadOnly Property Description As String
        Public ReadOnly Property Source As String

        Friend Sub New(source As String, description As String)
            Me.Source = source
            Me.Description = description
        End Sub
    End Class

    Public Class DtsErrors
        Inherits DtsCollection(Of DtsError)

        Friend Sub Add(source As String, description As String)
            List.Add(New DtsError(source, description))
        End Sub

        Friend Overrides Function KeyMatches(item As DtsError, key As String) As Boolean
            Return item.Source = key
        End Function
    End Class

    Public NotInheritable Class DtsConvert
        Private Sub New()
        End Sub

        ''' <summary>The connection manager as the data-flow components take it.</summary>
        Public Shared Function GetExtendedInterface(connection As ConnectionManager) As ConnectionManager
            ' This stub returns the very same managed object, unlike the real method, which
            ' returns the native connection-manager interface that data-flow components work with.
            Return connection
        End Function
    End Class

End Namespace
