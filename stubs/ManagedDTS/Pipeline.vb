' Stand-in for the Integration Services data-flow object model (Microsoft.SqlServer.Dts.Pipeline.Wrapper), not the
' real thing. Only the members this project's code calls, as classes. Three components are known: the OLE DB source,
' the OLE DB destination and a DataReader source. ReinitializeMetaData reads column lists from the database
' (the source's query / table, the destination's table) through the connection manager; no data is ever moved.
Imports System.Collections.Generic
Imports System.Data
Imports Microsoft.SqlServer.Dts.Runtime

Namespace Global.Microsoft.SqlServer.Dts.Pipeline.Wrapper

    Public Enum DTSUsageType
        UT_READONLY = 0
        UT_READWRITE = 1
        UT_IGNORED = 2
    End Enum

    Friend Module ComponentKinds
        Public Const OleDbSource As String = "{BCEFE59B-6819-47F7-A125-63753B33ABB7}"
        Public Const OleDbDestination As String = "{5A0B62E8-D91D-49F5-94A5-7BE58DE508F0}"
        ''' <summary>Class ID that managed components (the DataReader source) carry once instantiated.</summary>
        Public Const ManagedHost As String = "{2E42D45B-F83C-400F-8D77-61DDE6A7DF29}"
        Public Const DataReaderSourceName As String = "Microsoft.SqlServer.Dts.Pipeline.DataReaderSourceAdapter, Microsoft.SqlServer.ManagedDTS"
    End Module

    ''' <summary>The data-flow task.</summary>
    Public Class MainPipe
        Friend Package As Package
        Friend NextId As Integer = 1
        Public ReadOnly Property ComponentMetaDataCollection As IDTSComponentMetaDataCollection100
        Public ReadOnly Property PathCollection As IDTSPathCollection100

        Public Sub New()
            ComponentMetaDataCollection = New IDTSComponentMetaDataCollection100(Me)
            PathCollection = New IDTSPathCollection100(Me)
        End Sub

        Friend Function TakeId() As Integer
            NextId += 1
            Return NextId - 1
        End Function

        Friend Sub SeenId(id As Integer)
            If id >= NextId Then NextId = id + 1
        End Sub

        Friend Function FindOutput(id As Integer) As IDTSOutput100
            For Each c In ComponentMetaDataCollection
                For Each o In c.OutputCollection
                    If o.ID = id Then Return o
                Next
            Next
            Return Nothing
        End Function

        Friend Function FindInput(id As Integer) As IDTSInput100
            For Each c In ComponentMetaDataCollection
                For Each i In c.InputCollection
                    If i.ID = id Then Return i
                Next
            Next
            Return Nothing
        End Function
    End Class

    Public Class IDTSComponentMetaDataCollection100
        Inherits DtsCollection(Of IDTSComponentMetaData100)
        Private ReadOnly pipe As MainPipe

        Friend Sub New(pipe As MainPipe)
            Me.pipe = pipe
        End Sub

        Public Function [New]() As IDTSComponentMetaData100
            Return AddWithId(pipe.TakeId())
        End Function

        Friend Function AddWithId(id As Integer) As IDTSComponentMetaData100
            pipe.SeenId(id)
            Dim c As New IDTSComponentMetaData100(pipe, id)
            List.Add(c)
            Return c
        End Function

        Friend Overrides Function KeyMatches(item As IDTSComponentMetaData100, key As String) As Boolean
            Return item.Name = key
        End Function
    End Class

    Public Class IDTSComponentMetaData100
        Friend ReadOnly Pipe As MainPipe
        Public ReadOnly Property ID As Integer
        Public Property Name As String = ""
        Public Property ComponentClassID As String = ""
        Public Property ValidateExternalMetadata As Boolean = True
        Public ReadOnly Property CustomPropertyCollection As New IDTSCustomPropertyCollection100()
        Public ReadOnly Property RuntimeConnectionCollection As New IDTSRuntimeConnectionCollection100()
        Public ReadOnly Property InputCollection As New IDTSInputCollection100()
        Public ReadOnly Property OutputCollection As New IDTSOutputCollection100()

        Friend Sub New(pipe As MainPipe, id As Integer)
            Me.Pipe = pipe
            Me.ID = id
        End Sub

        ''' <summary>OLE DB source / destination class ID, or the managed component's type name.</summary>
        Friend ReadOnly Property Kind As String
            Get
                If ComponentClassID = ComponentKinds.ManagedHost Then
                    Dim p = CustomPropertyCollection.Find("UserComponentTypeName")
                    Return If(p Is Nothing, "", CStr(p.Value))
                End If
                Return ComponentClassID
            End Get
        End Property

        Friend ReadOnly Property IsSource As Boolean
            Get
                Return Kind = ComponentKinds.OleDbSource OrElse Kind = ComponentKinds.DataReaderSourceName
            End Get
        End Property

        Public Function Instantiate() As CManagedComponentWrapper
            Select Case ComponentClassID
                Case ComponentKinds.OleDbSource, ComponentKinds.OleDbDestination
                Case ComponentKinds.ManagedHost
                    If Kind <> ComponentKinds.DataReaderSourceName Then Throw New InvalidOperationException("The managed component """ & Kind & """ is not known to this stand-in.")
                Case ComponentKinds.DataReaderSourceName
                    ComponentClassID = ComponentKinds.ManagedHost
                    CustomPropertyCollection.SetValue("UserComponentTypeName", ComponentKinds.DataReaderSourceName)
                Case Else
                    Throw New Global.System.Runtime.InteropServices.COMException("Class not registered: component """ & ComponentClassID & """.", &H80040154)
            End Select
            Return New CManagedComponentWrapper(Me)
        End Function
    End Class

    Public Class IDTSCustomProperty100
        Public Property Name As String
        Public Property Value As Object
    End Class

    Public Class IDTSCustomPropertyCollection100
        Inherits DtsCollection(Of IDTSCustomProperty100)

        Friend Function SetValue(name As String, value As Object) As IDTSCustomProperty100
            Dim p = Find(name)
            If p Is Nothing Then
                p = New IDTSCustomProperty100 With {.Name = name}
                List.Add(p)
            End If
            p.Value = value
            Return p
        End Function

        Friend Overrides Function KeyMatches(item As IDTSCustomProperty100, key As String) As Boolean
            Return item.Name = key
        End Function
    End Class

    Public Class IDTSRuntimeConnection100
        Public Property Name As String = ""
        Public Property ConnectionManagerID As String = ""
        Public Property ConnectionManager As ConnectionManager
    End Class

    Public Class IDTSRuntimeConnectionCollection100
        Inherits DtsCollection(Of IDTSRuntimeConnection100)

        Friend Function Add(name As String) As IDTSRuntimeConnection100
            Dim r As New IDTSRuntimeConnection100 With {.Name = name}
            List.Add(r)
            Return r
        End Function

        Friend Overrides Function KeyMatches(item As IDTSRuntimeConnection100, key As String) As Boolean
            Return item.Name = key
        End Function
    End Class

    Public Class IDTSOutputColumn100
        Public Property ID As Integer
        Public Property LineageID As Integer
        Public Property Name As String
        ''' <summary>
        ''' DataType holds the type name the database reports through GetDataTypeName, such as a
        ''' server type name. The real column's DataType is a value of the Integration Services
        ''' DataType enumeration.
        ''' </summary>
        Public Property DataType As String = ""
    End Class

    Public Class IDTSOutputColumnCollection100
        Inherits DtsCollection(Of IDTSOutputColumn100)

        Friend Sub Add(c As IDTSOutputColumn100)
            List.Add(c)
        End Sub

        Friend Sub Clear()
            List.Clear()
        End Sub

        Friend Overrides Function KeyMatches(item As IDTSOutputColumn100, key As String) As Boolean
            Return item.Name = key
        End Function
    End Class

    Public Class IDTSOutput100
        Public Property ID As Integer
        Public Property Name As String = ""
        Public ReadOnly Property OutputColumnCollection As New IDTSOutputColumnCollection100()
    End Class

    Public Class IDTSOutputCollection100
        Inherits DtsCollection(Of IDTSOutput100)

        Friend Sub Add(o As IDTSOutput100)
            List.Add(o)
        End Sub

        Friend Overrides Function KeyMatches(item As IDTSOutput100, key As String) As Boolean
            Return item.Name = key
        End Function
    End Class

    Public Class IDTSExternalMetadataColumn100
        Public Property ID As Integer
        Public Property Name As String
        Public Property DataType As String = ""
    End Class

    Public Class IDTSExternalMetadataColumnCollection100
        Inherits DtsCollection(Of IDTSExternalMetadataColumn100)

        Friend Sub Add(c As IDTSExternalMetadataColumn100)
            List.Add(c)
        End Sub

        Friend Sub Clear()
            List.Clear()
        End Sub

        Friend Overrides Function KeyMatches(item As IDTSExternalMetadataColumn100, key As String) As Boolean
            Return item.Name = key
        End Function
    End Class

    Public Class IDTSInputColumn100
        Public Property ID As Integer
        Public Property LineageID As Integer
        Public Property Name As String
        Public Property UsageType As DTSUsageType
        Public Property ExternalMetadataColumnID As Integer
    End Class

    Public Class IDTSInputColumnCollection100
        Inherits DtsCollection(Of IDTSInputColumn100)

        Friend Sub Add(c As IDTSInputColumn100)
            List.Add(c)
        End Sub

        Friend Sub Remove(c As IDTSInputColumn100)
            List.Remove(c)
        End Sub

        Friend Sub Clear()
            List.Clear()
        End Sub

        Friend Overrides Function KeyMatches(item As IDTSInputColumn100, key As String) As Boolean
            Return item.Name = key
        End Function
    End Class

    Public Class IDTSInput100
        Public Property ID As Integer
        Public Property Name As String = ""
        Public ReadOnly Property ExternalMetadataColumnCollection As New IDTSExternalMetadataColumnCollection100()
        Public ReadOnly Property InputColumnCollection As New IDTSInputColumnCollection100()
        ''' <summary>The output a path feeds this input from.</summary>
        Friend Upstream As IDTSOutput100

        Public Function GetVirtualInput() As IDTSVirtualInput100
            Dim v As New IDTSVirtualInput100()
            If Upstream IsNot Nothing Then
                For Each oc In Upstream.OutputColumnCollection
                    Dim usage = DTSUsageType.UT_IGNORED
                    For Each ic In InputColumnCollection
                        If ic.LineageID = oc.LineageID Then usage = ic.UsageType
                    Next
                    v.VirtualInputColumnCollection.Add(New IDTSVirtualInputColumn100 With {
                        .Name = oc.Name, .LineageID = oc.LineageID, .DataType = oc.DataType, .UsageType = usage})
                Next
            End If
            Return v
        End Function
    End Class

    Public Class IDTSInputCollection100
        Inherits DtsCollection(Of IDTSInput100)

        Friend Sub Add(i As IDTSInput100)
            List.Add(i)
        End Sub

        Friend Overrides Function KeyMatches(item As IDTSInput100, key As String) As Boolean
            Return item.Name = key
        End Function
    End Class

    Public Class IDTSVirtualInputColumn100
        Public Property Name As String
        Public Property LineageID As Integer
        Public Property DataType As String = ""
        Public Property UsageType As DTSUsageType
    End Class

    Public Class IDTSVirtualInputColumnCollection100
        Inherits DtsCollection(Of IDTSVirtualInputColumn100)

        Friend Sub Add(c As IDTSVirtualInputColumn100)
            List.Add(c)
        End Sub

        Friend Overrides Function KeyMatches(item As IDTSVirtualInputColumn100, key As String) As Boolean
            Return item.Name = key
        End Function
    End Class

    Public Class IDTSVirtualInput100
        Public ReadOnly Property VirtualInputColumnCollection As New IDTSVirtualInputColumnCollection100()
    End Class

    Public Class IDTSPath100
        Public ReadOnly Property ID As Integer
        Public Property Name As String = ""
        Public ReadOnly Property StartPoint As IDTSOutput100
        Public ReadOnly Property EndPoint As IDTSInput100

        Friend Sub New(id As Integer)
            Me.ID = id
        End Sub

        Public Sub AttachPathAndPropagateNotifications(output As IDTSOutput100, input As IDTSInput100)
            If output Is Nothing OrElse input Is Nothing Then Throw New ArgumentNullException("output/input")
            If input.Upstream IsNot Nothing Then Throw New InvalidOperationException("The input """ & input.Name & """ is already attached to a path.")
            _StartPoint = output
            _EndPoint = input
            ' Only the link between output and input is recorded and no component is told about
            ' it. The real method also notifies the downstream component through its
            ' OnInputPathAttached.
            input.Upstream = output
            If Name = "" Then Name = output.Name & " -> " & input.Name
        End Sub
    End Class

    Public Class IDTSPathCollection100
        Inherits DtsCollection(Of IDTSPath100)
        Private ReadOnly pipe As MainPipe

        Friend Sub New(pipe As MainPipe)
            Me.pipe = pipe
        End Sub

        Public Function [New]() As IDTSPath100
            Return AddWithId(pipe.TakeId())
        End Function

        Friend Function AddWithId(id As Integer) As IDTSPath100
            pipe.SeenId(id)
            Dim p As New IDTSPath100(id)
            List.Add(p)
            Return p
        End Function

        Friend Overrides Function KeyMatches(item As IDTSPath100, key As String) As Boolean
            Return item.Name = key
        End Function
    End Class

    ''' <summary>Design-time interface of a component.</summary>
    Public Class CManagedComponentWrapper
        Private ReadOnly comp As IDTSComponentMetaData100
        Private conn As IDbConnection

        Public Sub New()
        End Sub

        Friend Sub New(comp As IDTSComponentMetaData100)
            Me.comp = comp
        End Sub

        Private ReadOnly Property BoundComponent As IDTSComponentMetaData100
            Get
                If comp Is Nothing Then Throw New InvalidOperationException("The component wrapper is not bound to a component; use Instantiate().")
                Return comp
            End Get
        End Property

        Public Sub ProvideComponentProperties()
            Dim m = BoundComponent
            Dim kind = m.Kind
            m.CustomPropertyCollection.List.Clear()
            m.RuntimeConnectionCollection.List.Clear()
            m.InputCollection.List.Clear()
            m.OutputCollection.List.Clear()
            If kind = ComponentKinds.DataReaderSourceName Then
                m.CustomPropertyCollection.SetValue("UserComponentTypeName", kind)
                m.CustomPropertyCollection.SetValue("SqlCommand", "")
                m.RuntimeConnectionCollection.Add("IDbConnection")
                m.OutputCollection.Add(New IDTSOutput100 With {.ID = m.Pipe.TakeId(), .Name = "DataReader Output"})
                Return
            End If
            m.CustomPropertyCollection.SetValue("AccessMode", 0)
            m.CustomPropertyCollection.SetValue("OpenRowset", "")
            m.CustomPropertyCollection.SetValue("OpenRowsetVariable", "")
            m.CustomPropertyCollection.SetValue("SqlCommand", "")
            m.CustomPropertyCollection.SetValue("SqlCommandVariable", "")
            m.RuntimeConnectionCollection.Add("OleDbConnection")
            ' Each component gets just its one regular output or input here, which
            ' ReinitializeMetaData later reaches as index 0. The real OLE DB source and
            ' destination also get an error output and further custom properties such as
            ' CommandTimeout.
            If kind = ComponentKinds.OleDbSource Then
                m.CustomPropertyCollection.SetValue("ParameterMapping", "")
                m.OutputCollection.Add(New IDTSOutput100 With {.ID = m.Pipe.TakeId(), .Name = "OLE DB Source Output"})
            Else
                m.InputCollection.Add(New IDTSInput100 With {.ID = m.Pipe.TakeId(), .Name = "OLE DB Destination Input"})
            End If
        End Sub

        Public Function SetComponentProperty(propertyName As String, propertyValue As Object) As IDTSCustomProperty100
            If TypeOf propertyValue Is DBNull Then propertyValue = Nothing
            Return BoundComponent.CustomPropertyCollection.SetValue(propertyName, propertyValue)
        End Function

        Public Sub AcquireConnections(transaction As Object)
            ReleaseConnections()
            If BoundComponent.RuntimeConnectionCollection.Count = 0 Then Return
            Dim rc = BoundComponent.RuntimeConnectionCollection(0)
            Dim cm = rc.ConnectionManager
            If cm Is Nothing AndAlso BoundComponent.Pipe.Package IsNot Nothing Then cm = BoundComponent.Pipe.Package.FindConnection(rc.ConnectionManagerID)
            If cm Is Nothing Then Throw New InvalidOperationException("Component """ & BoundComponent.Name & """: the runtime connection """ & rc.Name & """ has no connection manager.")
            Try
                conn = DataAccess.Open(cm)
            Catch ex As Exception
                Throw New InvalidOperationException("Component """ & BoundComponent.Name & """: connection manager """ & cm.Name & """ could not be opened: " & ex.Message, ex)
            End Try
        End Sub

        Public Sub ReleaseConnections()
            If conn IsNot Nothing Then conn.Dispose()
            conn = Nothing
        End Sub

        Private Function Prop(name As String) As String
            Dim p = BoundComponent.CustomPropertyCollection.Find(name)
            If p Is Nothing OrElse p.Value Is Nothing Then Return ""
            Return CStr(p.Value)
        End Function

        Private Function VariableValue(qualifiedName As String) As String
            Dim v As Variable = Nothing
            If BoundComponent.Pipe.Package IsNot Nothing Then v = BoundComponent.Pipe.Package.Variables.Find(qualifiedName)
            If v Is Nothing Then Throw New InvalidOperationException("Component """ & BoundComponent.Name & """: variable """ & qualifiedName & """ not found.")
            Return CStr(v.Value)
        End Function

        ''' <summary>Reads the column list from the database: output columns of a source, external columns of a destination.</summary>
        Public Sub ReinitializeMetaData()
            Dim m = BoundComponent
            If conn Is Nothing Then Throw New InvalidOperationException("Component """ & m.Name & """: connections are not acquired.")
            Dim mode = If(Prop("AccessMode") = "", 0, CInt(Prop("AccessMode")))
            Dim sql As String
            If m.Kind = ComponentKinds.DataReaderSourceName Then
                sql = Prop("SqlCommand")
            ElseIf mode = 2 Then
                sql = Prop("SqlCommand")
            ElseIf mode = 3 Then
                sql = VariableValue(Prop("SqlCommandVariable"))
            ElseIf mode = 1 Then
                sql = "select * from " & VariableValue(Prop("OpenRowsetVariable")) & " where 1=0"
            Else
                sql = "select * from " & Prop("OpenRowset") & " where 1=0"
            End If
            Dim cols As List(Of String())
            Try
                cols = DataAccess.DescribeColumns(conn, sql)
            Catch ex As Exception
                If m.IsSource Then Throw New InvalidOperationException("Component """ & m.Name & """: the source statement could not be described: " & ex.Message, ex)
                Throw New Global.System.Runtime.InteropServices.COMException("Exception from HRESULT: 0xC02020E8 (component """ & m.Name & """: table " & Prop("OpenRowset") & " could not be opened: " & ex.Message & ")", &HC02020E8)
            End Try
            ' A source's output gets only its regular columns here, with no external metadata
            ' columns and no error-output columns. The real OLE DB source fills those as well,
            ' alongside the output columns.
            If m.IsSource Then
                Dim o = m.OutputCollection(0)
                o.OutputColumnCollection.Clear()
                For Each col In cols
                    Dim id = m.Pipe.TakeId()
                    o.OutputColumnCollection.Add(New IDTSOutputColumn100 With {.ID = id, .LineageID = id, .Name = col(0), .DataType = col(1)})
                Next
            Else
                Dim i = m.InputCollection(0)
                i.ExternalMetadataColumnCollection.Clear()
                i.InputColumnCollection.Clear()
                For Each col In cols
                    i.ExternalMetadataColumnCollection.Add(New IDTSExternalMetadataColumn100 With {.ID = m.Pipe.TakeId(), .Name = col(0), .DataType = col(1)})
                Next
            End If
        End Sub

        Private Function InputById(inputID As Integer) As IDTSInput100
            For Each i In BoundComponent.InputCollection
                If i.ID = inputID Then Return i
            Next
            Throw New ArgumentException("Component """ & BoundComponent.Name & """ has no input with ID " & inputID & ".")
        End Function

        Public Function SetUsageType(inputID As Integer, virtualInput As IDTSVirtualInput100, lineageID As Integer, usageType As DTSUsageType) As IDTSInputColumn100
            Dim input = InputById(inputID)
            For Each ic In input.InputColumnCollection
                If ic.LineageID = lineageID Then
                    If usageType = DTSUsageType.UT_IGNORED Then
                        input.InputColumnCollection.Remove(ic)
                        Return Nothing
                    End If
                    ic.UsageType = usageType
                    Return ic
                End If
            Next
            For Each vc In virtualInput.VirtualInputColumnCollection
                If vc.LineageID = lineageID Then
                    If usageType = DTSUsageType.UT_IGNORED Then Return Nothing
                    Dim ic As New IDTSInputColumn100 With {.ID = BoundComponent.Pipe.TakeId(), .LineageID = lineageID, .Name = vc.Name, .UsageType = usageType}
                    input.InputColumnCollection.Add(ic)
                    Return ic
                End If
            Next
            Throw New ArgumentException("No virtual input column has lineage ID " & lineageID & ".")
        End Function

        Public Sub MapInputColumn(inputID As Integer, inputColumnID As Integer, externalMetadataColumnID As Integer)
            Dim input = InputById(inputID)
            Dim found As Boolean = False
            For Each ec In input.ExternalMetadataColumnCollection
                If ec.ID = externalMetadataColumnID Then found = True
            Next
            If Not found Then Throw New ArgumentException("No external metadata column has ID " & externalMetadataColumnID & ".")
            For Each ic In input.InputColumnCollection
                If ic.ID = inputColumnID Then
                    ic.ExternalMetadataColumnID = externalMetadataColumnID
                    Return
                End If
            Next
            Throw New ArgumentException("No input column has ID " & inputColumnID & ".")
        End Sub
    End Class

End Namespace
