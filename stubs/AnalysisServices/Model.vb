' Stand-in for AMO (Microsoft.AnalysisServices), not the real library: the OLAP object model
' (database, data sources, data source views, dimensions, cubes, measure groups, roles and
' permissions, bindings) with the members the suite's code uses. References by ID are resolved
' through the owning database, as the code expects (Add(name) gives ID = name).
Imports System.Data
Imports System.Data.OleDb

''' <summary>
''' Builds the OLAP object tree, with each major object creating its child collections in its
''' constructor. Navigation properties look up their target by a case-insensitive ID on every read,
''' searching the owning database, dimension or cube. They return Nothing when the object is
''' detached, the ID is unset or no match exists. Processing cascades from the database to its
''' dimensions and cubes, and from cubes to measure groups and partitions, but it only records
''' state.
''' </summary>
Public Class Database
    Inherits ProcessableMajorObject
    Friend IsStored As Boolean

    Public Sub New()
        DataSources = New DataSourceCollection(Me)
        DataSourceViews = New NamedCollection(Of DataSourceView)(Me)
        Dimensions = New NamedCollection(Of Dimension)(Me)
        Cubes = New NamedCollection(Of Cube)(Me)
        Roles = New NamedCollection(Of Role)(Me)
        DatabasePermissions = New PermissionCollection(Of DatabasePermission)(Me)
    End Sub

    Public ReadOnly Property Server As Server
        Get
            Return TryCast(Parent, Server)
        End Get
    End Property

    Public ReadOnly Property DataSources As DataSourceCollection
    Public ReadOnly Property DataSourceViews As NamedCollection(Of DataSourceView)
    Public ReadOnly Property Dimensions As NamedCollection(Of Dimension)
    Public ReadOnly Property Cubes As NamedCollection(Of Cube)
    Public ReadOnly Property Roles As NamedCollection(Of Role)
    Public ReadOnly Property DatabasePermissions As PermissionCollection(Of DatabasePermission)

    ''' <summary>
    ''' Stores the whole database with every child object; in AMO a plain Update() without
    ''' ExpandFull sends only the database's own properties.
    ''' </summary>
    Public Overrides Sub Update()
        If Server Is Nothing OrElse Not Server.Connected Then Throw New AmoException("The database '" & Name & "' is not on a connected server.")
        Server.StoreDatabase(Me)
    End Sub

    Public Overrides Sub Drop()
        If Server Is Nothing OrElse Not Server.Connected Then Throw New AmoException("The database '" & Name & "' is not on a connected server.")
        Server.DropDatabase(Me)
    End Sub

    Friend Overrides Sub MarkProcessed(ByVal type As ProcessType, ByVal time As DateTime)
        MyBase.MarkProcessed(type, time)
        For Each d As Dimension In Dimensions
            d.MarkProcessed(type, time)
        Next
        For Each c As Cube In Cubes
            c.MarkProcessed(type, time)
        Next
    End Sub
End Class

Public Class DataSourceCollection
    Inherits NamedCollection(Of DataSource)
    Friend Sub New(ByVal owner As ModelComponent)
        MyBase.New(owner)
    End Sub
    Protected Overrides Function CreateItem() As DataSource
        Return New RelationalDataSource()
    End Function
End Class

Public MustInherit Class DataSource
    Inherits MajorObject
    Public Sub New()
        DataSourcePermissions = New PermissionCollection(Of DataSourcePermission)(Me)
    End Sub
    Public Property ConnectionString As String
    Public Property ManagedProvider As String
    Public ReadOnly Property DataSourcePermissions As PermissionCollection(Of DataSourcePermission)
End Class

Public Class RelationalDataSource
    Inherits DataSource
End Class

Public Class DataSourceView
    Inherits MajorObject
    Public Property DataSourceID As String
    Public Property Schema As DataSet

    Public ReadOnly Property DataSource As DataSource
        Get
            Dim db As Database = OwningDatabase()
            If db Is Nothing OrElse DataSourceID Is Nothing Then Return Nothing
            Return db.DataSources.Find(DataSourceID)
        End Get
    End Property
End Class

Public MustInherit Class Binding
    Inherits ModelComponent
End Class

Public Class DataSourceViewBinding
    Inherits Binding
    Public Property DataSourceViewID As String
    Public Sub New()
    End Sub
    Public Sub New(ByVal dataSourceViewId As String)
        Me.DataSourceViewID = dataSourceViewId
    End Sub
End Class

Public Class TableBinding
    Inherits Binding
    Public Property DataSourceID As String
    Public Property DbSchemaName As String
    Public Property DbTableName As String
    Public Sub New()
    End Sub
    Public Sub New(ByVal dataSourceId As String, ByVal dbSchemaName As String, ByVal dbTableName As String)
        Me.DataSourceID = dataSourceId
        Me.DbSchemaName = dbSchemaName
        Me.DbTableName = dbTableName
    End Sub
End Class

Public Class ColumnBinding
    Inherits Binding
    Public Property TableID As String
    Public Property ColumnID As String
    Public Sub New()
    End Sub
    Public Sub New(ByVal tableId As String, ByVal columnId As String)
        Me.TableID = tableId
        Me.ColumnID = columnId
    End Sub
    Public Overrides Function ToString() As String
        Return TableID & "." & ColumnID
    End Function
End Class

Public Class DataItem
    Inherits ModelComponent
    Public Property Source As Binding
    Public Property DataType As OleDbType
    Public Sub New()
    End Sub
    Public Sub New(ByVal tableId As String, ByVal columnId As String, ByVal dataType As OleDbType)
        Me.Source = New ColumnBinding(tableId, columnId)
        Me.DataType = dataType
    End Sub
    Public Sub New(ByVal tableId As String, ByVal columnId As String)
        Me.New(tableId, columnId, OleDbType.WChar)
    End Sub
    Public Overrides Function ToString() As String
        If Source Is Nothing Then Return ""
        Return Source.ToString()
    End Function
End Class

Public Class DataItemCollection
    Inherits ModelCollection(Of DataItem)
    Friend Sub New(ByVal owner As ModelComponent)
        MyBase.New(owner)
    End Sub
End Class

Public NotInheritable Class OleDbTypeConverter
    Private Sub New()
    End Sub
    ''' <summary>The OLE DB type that stands for a .NET column type.</summary>
    Public Shared Function GetRestrictedOleDbType(ByVal type As Type) As OleDbType
        Select Case Type.GetTypeCode(type)
            Case TypeCode.Boolean : Return OleDbType.Boolean
            Case TypeCode.Byte : Return OleDbType.UnsignedTinyInt
            Case TypeCode.SByte : Return OleDbType.TinyInt
            Case TypeCode.Int16 : Return OleDbType.SmallInt
            Case TypeCode.UInt16 : Return OleDbType.UnsignedSmallInt
            Case TypeCode.Int32 : Return OleDbType.Integer
            Case TypeCode.UInt32 : Return OleDbType.UnsignedInt
            Case TypeCode.Int64 : Return OleDbType.BigInt
            Case TypeCode.UInt64 : Return OleDbType.UnsignedBigInt
            Case TypeCode.Single : Return OleDbType.Single
            Case TypeCode.Double : Return OleDbType.Double
            Case TypeCode.Decimal : Return OleDbType.Currency
            Case TypeCode.DateTime : Return OleDbType.Date
            Case TypeCode.String, TypeCode.Char : Return OleDbType.WChar
        End Select
        If type Is GetType(Guid) Then Return OleDbType.Guid
        If type Is GetType(Byte()) Then Return OleDbType.Binary
        If type Is GetType(TimeSpan) Then Return OleDbType.DBTime
        Throw New ArgumentException("No OLE DB type for " & type.FullName)
    End Function
End Class

Public Class Translation
    Inherits ModelComponent
    Public Property Language As Integer
    Public Property Caption As String
    Public Sub New()
    End Sub
    Public Sub New(ByVal language As Integer)
        Me.Language = language
    End Sub
End Class

Public Class ErrorConfiguration
    Inherits ModelComponent
    Public Property KeyNotFound As ErrorOption = ErrorOption.ReportAndContinue
End Class

''' <summary>
''' Processing a dimension here changes only its own State; in Analysis Services, a full process of
''' a dimension leaves the cubes that use it unprocessed.
''' </summary>
Public Class Dimension
    Inherits ProcessableMajorObject
    Public Sub New()
        Translations = New TranslationCollection(Me)
        AttributeAllMemberTranslations = New TranslationCollection(Me)
        UnknownMemberTranslations = New TranslationCollection(Me)
        Attributes = New NamedCollection(Of DimensionAttribute)(Me)
        Hierarchies = New NamedCollection(Of Hierarchy)(Me)
        DimensionPermissions = New PermissionCollection(Of DimensionPermission)(Me)
    End Sub
    Public Property Type As DimensionType
    Public Property UnknownMember As UnknownMemberBehavior
    Public Property AttributeAllMemberName As String
    Public Property UnknownMemberName As String
    Public Property StorageMode As DimensionStorageMode
    Public Property Source As Binding
    Public Property ErrorConfiguration As ErrorConfiguration
    Public ReadOnly Property Translations As TranslationCollection
    Public ReadOnly Property AttributeAllMemberTranslations As TranslationCollection
    Public ReadOnly Property UnknownMemberTranslations As TranslationCollection
    Public ReadOnly Property Attributes As NamedCollection(Of DimensionAttribute)
    Public ReadOnly Property Hierarchies As NamedCollection(Of Hierarchy)
    Public ReadOnly Property DimensionPermissions As PermissionCollection(Of DimensionPermission)

    Public ReadOnly Property DataSourceView As DataSourceView
        Get
            Dim b As DataSourceViewBinding = TryCast(Source, DataSourceViewBinding)
            Dim db As Database = OwningDatabase()
            If b Is Nothing OrElse db Is Nothing Then Return Nothing
            Return db.DataSourceViews.Find(b.DataSourceViewID)
        End Get
    End Property

    ''' <summary>The attribute whose usage is Key.</summary>
    Public ReadOnly Property KeyAttribute As DimensionAttribute
        Get
            For Each a As DimensionAttribute In Attributes
                If a.Usage = AttributeUsage.Key Then Return a
            Next
            Return Nothing
        End Get
    End Property
End Class

Public Class DimensionAttribute
    Inherits NamedComponent
    Public Sub New()
        KeyColumns = New DataItemCollection(Me)
        Translations = New TranslationCollection(Me)
        NamingTemplateTranslations = New TranslationCollection(Me)
    End Sub
    Public Property Usage As AttributeUsage
    Public Property Type As AttributeType
    Public Property OrderBy As OrderBy
    Public Property OrderByAttributeID As String
    Public Property AttributeHierarchyVisible As Boolean = True
    Public Property NameColumn As DataItem
    Public Property NamingTemplate As String
    Public Property MembersWithData As MembersWithData
    Public Property MembersWithDataCaption As String
    Public Property UnaryOperatorColumn As DataItem
    Public Property CustomRollupColumn As DataItem
    Public ReadOnly Property KeyColumns As DataItemCollection
    Public ReadOnly Property Translations As TranslationCollection
    Public ReadOnly Property NamingTemplateTranslations As TranslationCollection

    Public ReadOnly Property OrderByAttribute As DimensionAttribute
        Get
            Dim d As Dimension = TryCast(Parent, Dimension)
            If d Is Nothing OrElse String.IsNullOrEmpty(OrderByAttributeID) Then Return Nothing
            Return d.Attributes.Find(OrderByAttributeID)
        End Get
    End Property
End Class

Public Class Hierarchy
    Inherits NamedComponent
    Public Sub New()
        Translations = New TranslationCollection(Me)
        AllMemberTranslations = New TranslationCollection(Me)
        Levels = New NamedCollection(Of Level)(Me)
    End Sub
    Public Property AllMemberName As String
    Public ReadOnly Property Translations As TranslationCollection
    Public ReadOnly Property AllMemberTranslations As TranslationCollection
    Public ReadOnly Property Levels As NamedCollection(Of Level)
End Class

Public Class Level
    Inherits NamedComponent
    Public Sub New()
        Translations = New TranslationCollection(Me)
    End Sub
    Public Property SourceAttributeID As String
    Public ReadOnly Property Translations As TranslationCollection

    Public ReadOnly Property SourceAttribute As DimensionAttribute
        Get
            Dim d As Dimension = Ancestor(Of Dimension)()
            If d Is Nothing OrElse SourceAttributeID Is Nothing Then Return Nothing
            Return d.Attributes.Find(SourceAttributeID)
        End Get
    End Property
End Class

Public Class Cube
    Inherits ProcessableMajorObject
    Public Sub New()
        Translations = New TranslationCollection(Me)
        Dimensions = New CubeDimensionCollection(Me)
        MeasureGroups = New NamedCollection(Of MeasureGroup)(Me)
        MdxScripts = New MdxScriptCollection(Me)
        CubePermissions = New PermissionCollection(Of CubePermission)(Me)
    End Sub
    Public Property Source As Binding
    Public Property StorageMode As StorageMode
    Public Property ErrorConfiguration As ErrorConfiguration
    Public Property DefaultMeasure As String
    Public ReadOnly Property Translations As TranslationCollection
    Public ReadOnly Property Dimensions As CubeDimensionCollection
    Public ReadOnly Property MeasureGroups As NamedCollection(Of MeasureGroup)
    Public ReadOnly Property MdxScripts As MdxScriptCollection
    Public ReadOnly Property CubePermissions As PermissionCollection(Of CubePermission)

    Public ReadOnly Property DataSourceView As DataSourceView
        Get
            Dim b As DataSourceViewBinding = TryCast(Source, DataSourceViewBinding)
            Dim db As Database = OwningDatabase()
            If b Is Nothing OrElse db Is Nothing Then Return Nothing
            Return db.DataSourceViews.Find(b.DataSourceViewID)
        End Get
    End Property

    Friend Overrides Sub MarkProcessed(ByVal type As ProcessType, ByVal time As DateTime)
        MyBase.MarkProcessed(type, time)
        For Each mg As MeasureGroup In MeasureGroups
            mg.MarkProcessed(type, time)
        Next
    End Sub
End Class

Public Class CubeDimensionCollection
    Inherits NamedCollection(Of CubeDimension)
    Friend Sub New(ByVal owner As ModelComponent)
        MyBase.New(owner)
    End Sub
    Public Overloads Function Add(ByVal dimensionId As String, ByVal name As String, ByVal id As String) As CubeDimension
        Dim cd As New CubeDimension()
        cd.DimensionID = dimensionId
        cd.Name = name
        cd.ID = id
        Attach(cd)
        Return cd
    End Function
End Class

Public Class CubeDimension
    Inherits NamedComponent
    Private ReadOnly _attributes As CubeAttributeCollection
    Public Sub New()
        _attributes = New CubeAttributeCollection(Me)
    End Sub
    Public Property DimensionID As String

    Public ReadOnly Property Dimension As Dimension
        Get
            Dim db As Database = OwningDatabase()
            If db Is Nothing OrElse DimensionID Is Nothing Then Return Nothing
            Return db.Dimensions.Find(DimensionID)
        End Get
    End Property

    ''' <summary>One cube attribute per attribute of the dimension (filled from the dimension when empty).</summary>
    Public ReadOnly Property Attributes As CubeAttributeCollection
        Get
            If _attributes.Count = 0 AndAlso Dimension IsNot Nothing Then
                For Each a As DimensionAttribute In Dimension.Attributes
                    _attributes.Add(New CubeAttribute(a.ID))
                Next
            End If
            Return _attributes
        End Get
    End Property
End Class

Public Class CubeAttributeCollection
    Inherits ModelCollection(Of CubeAttribute)
    Friend Sub New(ByVal owner As ModelComponent)
        MyBase.New(owner)
    End Sub
End Class

Public Class CubeAttribute
    Inherits ModelComponent
    Public Property AttributeID As String
    Public Sub New()
    End Sub
    Public Sub New(ByVal attributeId As String)
        Me.AttributeID = attributeId
    End Sub
    Public ReadOnly Property Attribute As DimensionAttribute
        Get
            Dim cd As CubeDimension = TryCast(Parent, CubeDimension)
            If cd Is Nothing OrElse cd.Dimension Is Nothing Then Return Nothing
            Return cd.Dimension.Attributes.Find(AttributeID)
        End Get
    End Property
End Class

Public Class MeasureGroup
    Inherits ProcessableMajorObject
    Public Sub New()
        Translations = New TranslationCollection(Me)
        Measures = New MeasureCollection(Me)
        Dimensions = New MeasureGroupDimensionCollection(Me)
        Partitions = New NamedCollection(Of Partition)(Me)
    End Sub
    Public Property StorageMode As StorageMode
    Public Property ProcessingMode As ProcessingMode
    Public Property Type As MeasureGroupType
    Public ReadOnly Property Translations As TranslationCollection
    Public ReadOnly Property Measures As MeasureCollection
    Public ReadOnly Property Dimensions As MeasureGroupDimensionCollection
    Public ReadOnly Property Partitions As NamedCollection(Of Partition)

    Friend Overrides Sub MarkProcessed(ByVal type As ProcessType, ByVal time As DateTime)
        MyBase.MarkProcessed(type, time)
        For Each p As Partition In Partitions
            p.MarkProcessed(type, time)
        Next
    End Sub
End Class

Public Class MeasureCollection
    Inherits NamedCollection(Of Measure)
    Friend Sub New(ByVal owner As ModelComponent)
        MyBase.New(owner)
    End Sub
End Class

Public Class Measure
    Inherits NamedComponent
    Public Sub New()
        Translations = New TranslationCollection(Me)
    End Sub
    Public Property AggregateFunction As AggregationFunction
    Public Property DataType As MeasureDataType
    Public Property Source As DataItem
    Public ReadOnly Property Translations As TranslationCollection
End Class

Public Class Partition
    Inherits ProcessableMajorObject
    Public Property StorageMode As StorageMode
    Public Property Source As Binding
End Class

Public Class MeasureGroupDimensionCollection
    Inherits ModelCollection(Of MeasureGroupDimension)
    Friend Sub New(ByVal owner As ModelComponent)
        MyBase.New(owner)
    End Sub
    ''' <summary>Finds the measure group dimension by its cube dimension ID.</summary>
    Public Function Find(ByVal cubeDimensionId As String) As MeasureGroupDimension
        For Each d As MeasureGroupDimension In Items
            If String.Equals(d.CubeDimensionID, cubeDimensionId, StringComparison.OrdinalIgnoreCase) Then Return d
        Next
        Return Nothing
    End Function
End Class

Public MustInherit Class MeasureGroupDimension
    Inherits ModelComponent
    Public Property CubeDimensionID As String

    Public ReadOnly Property CubeDimension As CubeDimension
        Get
            Dim c As Cube = Ancestor(Of Cube)()
            If c Is Nothing OrElse CubeDimensionID Is Nothing Then Return Nothing
            Return c.Dimensions.Find(CubeDimensionID)
        End Get
    End Property

    ''' <summary>The database dimension behind the cube dimension.</summary>
    Public ReadOnly Property Dimension As Dimension
        Get
            Dim cd As CubeDimension = CubeDimension
            If cd Is Nothing Then Return Nothing
            Return cd.Dimension
        End Get
    End Property
End Class

Public Class RegularMeasureGroupDimension
    Inherits MeasureGroupDimension
    Public Sub New()
        Attributes = New MeasureGroupAttributeCollection(Me)
    End Sub
    Public Sub New(ByVal cubeDimensionId As String)
        Me.New()
        Me.CubeDimensionID = cubeDimensionId
    End Sub
    Public ReadOnly Property Attributes As MeasureGroupAttributeCollection
End Class

Public Class ReferenceMeasureGroupDimension
    Inherits MeasureGroupDimension
    Public Sub New()
        Attributes = New MeasureGroupAttributeCollection(Me)
    End Sub
    Public Property IntermediateCubeDimensionID As String
    Public Property IntermediateGranularityAttributeID As String
    Public Property Materialization As ReferenceDimensionMaterialization
    Public ReadOnly Property Attributes As MeasureGroupAttributeCollection
End Class

''' <summary>
''' This class has no MeasureGroupID, so the intermediate measure group of a many-to-many relation
''' cannot be recorded, unlike in AMO.
''' </summary>
Public Class ManyToManyMeasureGroupDimension
    Inherits MeasureGroupDimension
End Class

Public Class MeasureGroupAttributeCollection
    Inherits ModelCollection(Of MeasureGroupAttribute)
    Friend Sub New(ByVal owner As ModelComponent)
        MyBase.New(owner)
    End Sub
    Public Overloads Function Add(ByVal attributeId As String) As MeasureGroupAttribute
        Return Add(New MeasureGroupAttribute(attributeId))
    End Function
    Public Function Find(ByVal attributeId As String) As MeasureGroupAttribute
        For Each a As MeasureGroupAttribute In Items
            If String.Equals(a.AttributeID, attributeId, StringComparison.OrdinalIgnoreCase) Then Return a
        Next
        Return Nothing
    End Function
End Class

Public Class MeasureGroupAttribute
    Inherits ModelComponent
    Public Sub New()
        KeyColumns = New DataItemCollection(Me)
    End Sub
    Public Sub New(ByVal attributeId As String)
        Me.New()
        Me.AttributeID = attributeId
    End Sub
    Public Property AttributeID As String
    Public Property Type As MeasureGroupAttributeType
    Public ReadOnly Property KeyColumns As DataItemCollection

    Public ReadOnly Property Attribute As DimensionAttribute
        Get
            Dim mgd As MeasureGroupDimension = TryCast(Parent, MeasureGroupDimension)
            If mgd Is Nothing OrElse mgd.Dimension Is Nothing Then Return Nothing
            Return mgd.Dimension.Attributes.Find(AttributeID)
        End Get
    End Property
End Class

Public Class MdxScriptCollection
    Inherits NamedCollection(Of MdxScript)
    Friend Sub New(ByVal owner As ModelComponent)
        MyBase.New(owner)
    End Sub
    Public Overloads Function Add() As MdxScript
        Dim n As String = "MdxScript"
        Dim i As Integer = 1
        While Find(n) IsNot Nothing
            n = "MdxScript " & i
            i += 1
        End While
        Return Add(n)
    End Function
End Class

Public Class MdxScript
    Inherits MajorObject
    Public Sub New()
        Commands = New ModelCollection(Of Command)(Me)
        CalculationProperties = New ModelCollection(Of CalculationProperty)(Me)
    End Sub
    Public ReadOnly Property Commands As ModelCollection(Of Command)
    Public ReadOnly Property CalculationProperties As ModelCollection(Of CalculationProperty)
End Class

Public Class Command
    Inherits ModelComponent
    Public Property Text As String
    Public Sub New()
    End Sub
    Public Sub New(ByVal text As String)
        Me.Text = text
    End Sub
End Class

Public Class CalculationProperty
    Inherits ModelComponent
    Public Sub New()
        Translations = New TranslationCollection(Me)
    End Sub
    Public Property CalculationReference As String
    Public ReadOnly Property Translations As TranslationCollection
End Class

Public Class Role
    Inherits MajorObject
    Public Sub New()
        Members = New ModelCollection(Of RoleMember)(Me)
    End Sub
    Public ReadOnly Property Members As ModelCollection(Of RoleMember)
End Class

Public Class RoleMember
    Inherits ModelComponent
    Public Property Name As String
    Public Sub New()
    End Sub
    Public Sub New(ByVal name As String)
        Me.Name = name
    End Sub
End Class

Public MustInherit Class Permission
    Inherits MajorObject
    Public Property RoleID As String
    Public Property Read As ReadAccess
    Public Property Write As WriteAccess
    Public Property ReadDefinition As ReadDefinitionAccess

    Public ReadOnly Property Role As Role
        Get
            Dim db As Database = OwningDatabase()
            If db Is Nothing OrElse RoleID Is Nothing Then Return Nothing
            Return db.Roles.Find(RoleID)
        End Get
    End Property
End Class

Public Class DatabasePermission
    Inherits Permission
    Public Property Administer As Boolean
End Class

Public Class DataSourcePermission
    Inherits Permission
End Class

Public Class DimensionPermission
    Inherits Permission
    Public Sub New()
        AttributePermissions = New AttributePermissionCollection(Me)
    End Sub
    Public ReadOnly Property AttributePermissions As AttributePermissionCollection
End Class

Public Class CubePermission
    Inherits Permission
    Public Sub New()
        DimensionPermissions = New CubeDimensionPermissionCollection(Me)
        CellPermissions = New ModelCollection(Of CellPermission)(Me)
    End Sub
    Public ReadOnly Property DimensionPermissions As CubeDimensionPermissionCollection
    Public ReadOnly Property CellPermissions As ModelCollection(Of CellPermission)
End Class

Public Class CellPermission
    Inherits ModelComponent
    Public Property Access As CellPermissionAccess
    Public Property Expression As String
    Public Sub New()
    End Sub
    Public Sub New(ByVal access As CellPermissionAccess, ByVal expression As String)
        Me.Access = access
        Me.Expression = expression
    End Sub
End Class

Public Class CubeDimensionPermissionCollection
    Inherits ModelCollection(Of CubeDimensionPermission)
    Friend Sub New(ByVal owner As ModelComponent)
        MyBase.New(owner)
    End Sub
    Public Overloads Function Add(ByVal cubeDimensionId As String) As CubeDimensionPermission
        Return Add(New CubeDimensionPermission(cubeDimensionId))
    End Function
End Class

Public Class CubeDimensionPermission
    Inherits ModelComponent
    Public Sub New()
        AttributePermissions = New AttributePermissionCollection(Me)
    End Sub
    Public Sub New(ByVal cubeDimensionId As String)
        Me.New()
        Me.CubeDimensionID = cubeDimensionId
    End Sub
    Public Property CubeDimensionID As String
    Public Property Read As ReadAccess
    Public Property Write As WriteAccess
    Public ReadOnly Property AttributePermissions As AttributePermissionCollection

    Public ReadOnly Property CubeDimension As CubeDimension
        Get
            Dim c As Cube = Ancestor(Of Cube)()
            If c Is Nothing OrElse CubeDimensionID Is Nothing Then Return Nothing
            Return c.Dimensions.Find(CubeDimensionID)
        End Get
    End Property
End Class

Public Class AttributePermissionCollection
    Inherits ModelCollection(Of AttributePermission)
    Friend Sub New(ByVal owner As ModelComponent)
        MyBase.New(owner)
    End Sub
    Public Overloads Function Add(ByVal attributeId As String) As AttributePermission
        Return Add(New AttributePermission(attributeId))
    End Function
    Public Function Find(ByVal attributeId As String) As AttributePermission
        For Each p As AttributePermission In Items
            If String.Equals(p.AttributeID, attributeId, StringComparison.OrdinalIgnoreCase) Then Return p
        Next
        Return Nothing
    End Function
End Class

Public Class AttributePermission
    Inherits ModelComponent
    Public Sub New()
    End Sub
    Public Sub New(ByVal attributeId As String)
        Me.AttributeID = attributeId
    End Sub
    Public Property AttributeID As String
    Public Property VisualTotals As String
    Public Property AllowedSet As String
    Public Property DeniedSet As String

    ''' <summary>The dimension attribute, through the dimension permission or the cube dimension permission.</summary>
    Public ReadOnly Property Attribute As DimensionAttribute
        Get
            Dim d As Dimension = Nothing
            If TypeOf Parent Is DimensionPermission Then
                d = Ancestor(Of Dimension)()
            ElseIf TypeOf Parent Is CubeDimensionPermission Then
                Dim cd As CubeDimension = CType(Parent, CubeDimensionPermission).CubeDimension
                If cd IsNot Nothing Then d = cd.Dimension
            End If
            If d Is Nothing Then Return Nothing
            Return d.Attributes.Find(AttributeID)
        End Get
    End Property
End Class
