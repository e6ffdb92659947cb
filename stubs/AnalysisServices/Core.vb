' Stand-in for AMO (Microsoft.AnalysisServices), not the real library: the base classes, collections,
' enums and exception of the object model that the suite's code builds and reads. The "server" is a
' folder (see Server.vb); no OLAP engine is behind it.
Imports System.Collections.Generic

''' <summary>
''' Models the base layer of the AMO object model. Each component reaches its parent and its owning
''' collection through friend fields that the collections set on attach and clear on remove.
''' NamedCollection rejects duplicate IDs and names, comparing them case-insensitively. Update, Drop
''' and Process do not send commands to an Analysis Services instance; they hand the whole owning
''' database to its Server object to be stored.
''' </summary>
Public Class AmoException
    Inherits Exception
    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
    Public Sub New(ByVal message As String, ByVal inner As Exception)
        MyBase.New(message, inner)
    End Sub
End Class

Public MustInherit Class ModelComponent
    Friend ParentObject As ModelComponent
    Friend OwnerCollection As IModelCollection

    Public ReadOnly Property Parent As ModelComponent
        Get
            Return ParentObject
        End Get
    End Property

    ''' <summary>The database this component belongs to (Nothing when detached).</summary>
    Friend Function OwningDatabase() As Database
        Dim c As ModelComponent = Me
        While c IsNot Nothing
            If TypeOf c Is Database Then Return CType(c, Database)
            c = c.ParentObject
        End While
        Return Nothing
    End Function

    Friend Function Ancestor(Of T As ModelComponent)() As T
        Dim c As ModelComponent = ParentObject
        While c IsNot Nothing
            If TypeOf c Is T Then Return CType(CObj(c), T)
            c = c.ParentObject
        End While
        Return Nothing
    End Function
End Class

Public MustInherit Class NamedComponent
    Inherits ModelComponent
    Public Property Name As String
    Public Property ID As String
    Public Property Description As String
    Public Overrides Function ToString() As String
        Return Name
    End Function
End Class

Public MustInherit Class MajorObject
    Inherits NamedComponent

    ''' <summary>Stores the definition of the owning database in the server folder.</summary>
    Public Overridable Sub Update()
        Dim db As Database = OwningDatabase()
        If db Is Nothing OrElse db.Server Is Nothing Then Throw New AmoException("The object '" & Name & "' does not belong to a database on a server.")
        If Not db.IsStored AndAlso db IsNot Me Then Throw New AmoException("The database '" & db.Name & "' does not exist on the server; update the database first.")
        db.Server.StoreDatabase(db)
    End Sub

    ''' <summary>
    ''' The options argument is ignored, so the whole database is stored whatever is passed; in AMO,
    ''' ExpandFull and AlterDependents change what is sent to the server.
    ''' </summary>
    Public Sub Update(ByVal options As UpdateOptions)
        Update()
    End Sub

    ''' <summary>Removes the object from its collection and stores the database again when it is on the server.</summary>
    Public Overridable Sub Drop()
        Dim db As Database = OwningDatabase()
        If OwnerCollection IsNot Nothing Then OwnerCollection.RemoveObject(Me)
        If db IsNot Nothing AndAlso db.Server IsNot Nothing AndAlso db.IsStored Then db.Server.StoreDatabase(db)
    End Sub
End Class

Public MustInherit Class ProcessableMajorObject
    Inherits MajorObject
    ''' <summary>
    ''' State and LastProcessed can be set here; in AMO both are read-only and report what the
    ''' server holds.
    ''' </summary>
    Public Property State As AnalysisState = AnalysisState.Unprocessed
    Public Property LastProcessed As DateTime

    ''' <summary>Records that the object (and what it contains) was processed; no data is read or aggregated.</summary>
    Public Sub Process(ByVal type As ProcessType)
        Dim db As Database = OwningDatabase()
        If db Is Nothing OrElse db.Server Is Nothing OrElse Not db.IsStored Then Throw New AmoException("The object '" & Name & "' is not on the server and cannot be processed.")
        MarkProcessed(type, DateTime.Now)
        db.Server.StoreDatabase(db)
    End Sub

    Friend Overridable Sub MarkProcessed(ByVal type As ProcessType, ByVal time As DateTime)
        If type = ProcessType.ProcessClear Then
            State = AnalysisState.Unprocessed
        Else
            State = AnalysisState.Processed
            LastProcessed = time
        End If
    End Sub
End Class

Friend Interface IModelCollection
    ReadOnly Property Count As Integer
    Function AllItems() As IEnumerable
    Sub AddObject(ByVal item As Object)
    Sub RemoveObject(ByVal item As Object)
End Interface

''' <summary>Ordered collection of model components owned by one parent.</summary>
Public Class ModelCollection(Of T As ModelComponent)
    Implements IEnumerable(Of T), IModelCollection

    Friend ReadOnly Items As New List(Of T)
    Friend ReadOnly Owner As ModelComponent

    Friend Sub New(ByVal owner As ModelComponent)
        Me.Owner = owner
    End Sub

    Public ReadOnly Property Count As Integer Implements IModelCollection.Count
        Get
            Return Items.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal index As Integer) As T
        Get
            Return Items(index)
        End Get
    End Property

    Public Function Add(ByVal item As T) As T
        Attach(item)
        Return item
    End Function

    Public Sub Remove(ByVal item As T)
        If Not Items.Remove(item) Then Throw New ArgumentException("The item is not in the collection.")
        item.ParentObject = Nothing
        item.OwnerCollection = Nothing
    End Sub

    Public Sub Remove(ByVal index As Integer)
        Remove(Items(index))
    End Sub

    Public Sub Clear()
        For Each i As T In Items
            i.ParentObject = Nothing
            i.OwnerCollection = Nothing
        Next
        Items.Clear()
    End Sub

    Public Function Contains(ByVal item As T) As Boolean
        Return Items.Contains(item)
    End Function

    Protected Overridable Sub Validate(ByVal item As T)
    End Sub

    Friend Sub Attach(ByVal item As T)
        If item Is Nothing Then Throw New ArgumentNullException("item")
        Validate(item)
        item.ParentObject = Owner
        item.OwnerCollection = Me
        Items.Add(item)
    End Sub

    Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
        Return Items.GetEnumerator()
    End Function

    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
        Return Items.GetEnumerator()
    End Function

    Private Function AllItems() As IEnumerable Implements IModelCollection.AllItems
        Return Items.ToArray()
    End Function

    Private Sub AddObject(ByVal item As Object) Implements IModelCollection.AddObject
        Attach(CType(item, T))
    End Sub

    Private Sub RemoveObject(ByVal item As Object) Implements IModelCollection.RemoveObject
        Remove(CType(item, T))
    End Sub
End Class

''' <summary>Collection of named components: Add(name) gives ID = name.</summary>
Public Class NamedCollection(Of T As NamedComponent)
    Inherits ModelCollection(Of T)

    Friend Sub New(ByVal owner As ModelComponent)
        MyBase.New(owner)
    End Sub

    Default Public Overloads ReadOnly Property Item(ByVal id As String) As T
        Get
            Dim r As T = Find(id)
            If r Is Nothing Then Throw New AmoException("The collection has no item with ID '" & id & "'.")
            Return r
        End Get
    End Property

    Protected Overridable Function CreateItem() As T
        Return CType(Activator.CreateInstance(GetType(T)), T)
    End Function

    Public Overloads Function Add(ByVal name As String) As T
        Return Add(name, name)
    End Function

    Public Overloads Function Add(ByVal name As String, ByVal id As String) As T
        Dim item As T = CreateItem()
        item.Name = name
        item.ID = id
        Attach(item)
        Return item
    End Function

    Protected Overrides Sub Validate(ByVal item As T)
        If item.ID Is Nothing Then item.ID = item.Name
        If item.Name Is Nothing Then item.Name = item.ID
        If Find(item.ID) IsNot Nothing Then Throw New AmoException("An item with ID '" & item.ID & "' already exists in the collection.")
        If FindByName(item.Name) IsNot Nothing Then Throw New AmoException("An item with name '" & item.Name & "' already exists in the collection.")
    End Sub

    Public Function Find(ByVal id As String) As T
        For Each i As T In Items
            If String.Equals(i.ID, id, StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Return Nothing
    End Function

    Public Function FindByName(ByVal name As String) As T
        For Each i As T In Items
            If String.Equals(i.Name, name, StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Return Nothing
    End Function

    Public Function GetByName(ByVal name As String) As T
        Dim r As T = FindByName(name)
        If r Is Nothing Then Throw New AmoException("The collection has no item named '" & name & "'.")
        Return r
    End Function

End Class

''' <summary>Permissions keyed by role ID.</summary>
Public Class PermissionCollection(Of T As Permission)
    Inherits NamedCollection(Of T)
    Friend Sub New(ByVal owner As ModelComponent)
        MyBase.New(owner)
    End Sub

    Public Overloads Function Add(ByVal roleId As String) As T
        Dim p As T = CreateItem()
        p.RoleID = roleId
        p.ID = roleId
        p.Name = roleId
        Attach(p)
        Return p
    End Function

    Public Function FindByRole(ByVal roleId As String) As T
        For Each i As T In Items
            If String.Equals(i.RoleID, roleId, StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Return Nothing
    End Function
End Class

Public Class TranslationCollection
    Inherits ModelCollection(Of Translation)
    Friend Sub New(ByVal owner As ModelComponent)
        MyBase.New(owner)
    End Sub
    Public Overloads Function Add(ByVal language As Integer) As Translation
        Return Add(New Translation(language))
    End Function
    Public Function FindByLanguage(ByVal language As Integer) As Translation
        For Each t As Translation In Items
            If t.Language = language Then Return t
        Next
        Return Nothing
    End Function
End Class

Public Enum AnalysisState
    Processed = 0
    PartiallyProcessed = 1
    Unprocessed = 2
End Enum

''' <summary>
''' Only the first eight processing types are defined here; AMO also has ProcessClearStructureOnly,
''' ProcessScriptCache, ProcessRecalc and ProcessDefrag.
''' </summary>
Public Enum ProcessType
    ProcessFull = 0
    ProcessAdd = 1
    ProcessUpdate = 2
    ProcessIndexes = 3
    ProcessData = 4
    ProcessDefault = 5
    ProcessClear = 6
    ProcessStructure = 7
End Enum

Public Enum UpdateOptions
    [Default] = 0
    ExpandFull = 1
    AlterDependents = 2
End Enum

Public Enum ReadAccess
    None = 0
    Allowed = 1
End Enum

Public Enum WriteAccess
    None = 0
    Allowed = 1
End Enum

Public Enum ReadDefinitionAccess
    None = 0
    Basic = 1
    Allowed = 2
End Enum

''' <summary>
''' AMO defines many more dimension types, such as Geography and Accounts; only Regular and Time
''' exist here.
''' </summary>
Public Enum DimensionType
    Regular = 0
    Time = 1
End Enum

Public Enum UnknownMemberBehavior
    Visible = 0
    Hidden = 1
    None = 2
End Enum

Public Enum DimensionStorageMode
    Molap = 0
    Rolap = 1
End Enum

Public Enum StorageMode
    Molap = 0
    Rolap = 1
    Holap = 2
End Enum

Public Enum ProcessingMode
    Regular = 0
    LazyAggregations = 1
End Enum

Public Enum MeasureGroupType
    Regular = 0
End Enum

Public Enum ErrorOption
    IgnoreError = 0
    ReportAndContinue = 1
    ReportAndStop = 2
End Enum

Public Enum AttributeUsage
    Regular = 0
    Key = 1
    Parent = 2
End Enum

''' <summary>Only Regular is named here; other attribute types are kept as their number.</summary>
Public Enum AttributeType
    Regular = 0
End Enum

Public Enum OrderBy
    Key = 0
    Name = 1
    AttributeKey = 2
    AttributeName = 3
End Enum

Public Enum MembersWithData
    NonLeafDataHidden = 0
    NonLeafDataVisible = 1
End Enum

''' <summary>
''' AMO also defines ByAccount, AverageOfChildren, FirstChild and LastChild, which are absent here,
''' so a measure cannot be given those functions.
''' </summary>
Public Enum AggregationFunction
    Sum = 0
    Count = 1
    Min = 2
    Max = 3
    DistinctCount = 4
    None = 5
    FirstNonEmpty = 6
    LastNonEmpty = 7
End Enum

''' <summary>OLE DB type numbers; other numbers (the code stores 131) are kept as they are.</summary>
Public Enum MeasureDataType
    SmallInt = 2
    [Integer] = 3
    [Single] = 4
    [Double] = 5
    Currency = 6
    [Date] = 7
    [Boolean] = 11
    BigInt = 20
    WChar = 130
    Inherited = -1
End Enum

Public Enum CellPermissionAccess
    Read = 0
    ReadContingent = 1
    ReadWrite = 2
End Enum

Public Enum MeasureGroupAttributeType
    Regular = 0
    Granularity = 1
End Enum

Public Enum ReferenceDimensionMaterialization
    Indirect = 0
    Regular = 1
End Enum
