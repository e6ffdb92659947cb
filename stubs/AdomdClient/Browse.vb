' Stand-in for ADOMD.NET (Microsoft.AnalysisServices.AdomdClient), not the real library.
' Cube metadata (cubes, "$dimension" cubes, dimensions, hierarchies, levels) comes from the
' database definitions that the AMO stand-in stored for the same server (Data Source) and
' database (Initial Catalog). Members of a level are read from the dimension's source table
' through System.Data.SqlClient with the data source's connection string (OLE DB keywords such
' as Provider= dropped). MDX is the OLAP engine's work and is not rebuilt: executing a command
' fails with AdomdErrorResponseException.
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports AMO = Microsoft.AnalysisServices

Public Class AdomdException
    Inherits Exception
    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
    Public Sub New(ByVal message As String, ByVal inner As Exception)
        MyBase.New(message, inner)
    End Sub
End Class

Public Class AdomdConnectionException
    Inherits AdomdException
    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
End Class

Public Class AdomdErrorResponseException
    Inherits AdomdException
    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
End Class

Public Class AdomdConnection
    Private _db As AMO.Database
    Private _cubes As CubeCollection

    Public Sub New()
    End Sub
    Public Sub New(ByVal connectionString As String)
        Me.ConnectionString = connectionString
    End Sub

    Public Property ConnectionString As String
    Public ReadOnly Property State As ConnectionState
        Get
            Return If(_db Is Nothing, ConnectionState.Closed, ConnectionState.Open)
        End Get
    End Property

    ''' <summary>Reads the stored definition of the catalog (the first stored database when none is named).</summary>
    Public Sub Open()
        ' Unlike ADOMD.NET, which opens a session with the server named by Data Source, Open reads
        ' database definitions saved in a folder for that server, and when no catalog is given it
        ' takes the first stored database.
        Dim source As String = AMO.StandInStore.GetValue(ConnectionString, "Data Source")
        If String.IsNullOrEmpty(source) Then Throw New AdomdConnectionException("The connection string has no Data Source.")
        Dim catalog As String = AMO.StandInStore.GetValue(ConnectionString, "Initial Catalog")
        If String.IsNullOrEmpty(catalog) Then catalog = AMO.StandInStore.GetValue(ConnectionString, "Catalog")
        Dim folder As String = AMO.StandInStore.ServerFolder(source)
        If Not IO.Directory.Exists(folder) Then Throw New AdomdConnectionException("A connection cannot be made to '" & source & "': no Analysis Services definitions are stored for it (" & folder & ").")
        Dim dbs As List(Of AMO.Database) = AMO.StandInStore.LoadDatabases(folder)
        Dim found As AMO.Database = Nothing
        For Each d As AMO.Database In dbs
            If String.IsNullOrEmpty(catalog) OrElse String.Equals(d.Name, catalog, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(d.ID, catalog, StringComparison.OrdinalIgnoreCase) Then found = d : Exit For
        Next
        If found Is Nothing AndAlso String.IsNullOrEmpty(catalog) Then Throw New AdomdConnectionException("No database is stored for the server '" & source & "'.")
        If found Is Nothing Then Throw New AdomdConnectionException("The database '" & catalog & "' does not exist on the server '" & source & "'.")
        _db = found
        _cubes = Nothing
    End Sub

    Public Sub Close()
        _db = Nothing
        _cubes = Nothing
    End Sub

    ''' <summary>The cubes, then the database dimensions as the cubes "$name".</summary>
    Public ReadOnly Property Cubes As CubeCollection
        Get
            If _db Is Nothing Then Throw New InvalidOperationException("The connection is not open.")
            If _cubes Is Nothing Then
                Dim list As New List(Of CubeDef), dimCubes As New List(Of CubeDef)
                For Each c As AMO.Cube In _db.Cubes
                    list.Add(New CubeDef(c.Name, c, Nothing))
                Next
                For Each d As AMO.Dimension In _db.Dimensions
                    dimCubes.Add(New CubeDef("$" & d.Name, Nothing, d))
                Next
                _cubes = New CubeCollection(list, dimCubes)
            End If
            Return _cubes
        End Get
    End Property

    Public Function CreateCommand() As AdomdCommand
        Return New AdomdCommand(Nothing, Me)
    End Function
End Class

Public Class AdomdCommand
    Public Sub New(ByVal commandText As String, ByVal connection As AdomdConnection)
        Me.CommandText = commandText
        Me.Connection = connection
    End Sub
    Public Property CommandText As String
    Public Property Connection As AdomdConnection

    ''' <summary>MDX needs the OLAP engine, which this stand-in does not have.</summary>
    Public Function ExecuteCellSet() As CellSet
        ' ADOMD.NET sends CommandText to the server and returns the resulting cell set; here every
        ' call throws, whatever the command text, so no CellSet is ever produced.
        Throw New AdomdErrorResponseException("MDX cannot be executed: the Analysis Services engine is not available (ADOMD.NET stand-in serves stored metadata only).")
    End Function
End Class

''' <summary>Read-only list used by the metadata collections.</summary>
Public Class AdomdList(Of T)
    Implements IEnumerable(Of T)
    Friend ReadOnly Items As List(Of T)
    Friend Sub New(ByVal items As List(Of T))
        Me.Items = items
    End Sub
    Public ReadOnly Property Count As Integer
        Get
            Return Items.Count
        End Get
    End Property
    Default Public ReadOnly Property Item(ByVal index As Integer) As T
        Get
            Return Items(index)
        End Get
    End Property
    Protected Function ByName(ByVal name As String, ByVal getName As Func(Of T, String)) As T
        For Each i As T In Items
            If String.Equals(getName(i), name, StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Throw New ArgumentException("The collection has no item named '" & name & "'.")
    End Function
    Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
        Return Items.GetEnumerator()
    End Function
    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
        Return Items.GetEnumerator()
    End Function
End Class

Public Class CubeCollection
    Inherits AdomdList(Of CubeDef)
    Private ReadOnly _dimensionCubes As List(Of CubeDef)
    ''' <summary>Enumerates the cubes, then the dimension cubes ("$name").</summary>
    Friend Sub New(ByVal items As List(Of CubeDef), ByVal dimensionCubes As List(Of CubeDef))
        MyBase.New(New List(Of CubeDef)(items.Concat(dimensionCubes)))
        _dimensionCubes = dimensionCubes
    End Sub
    Default Public Overloads ReadOnly Property Item(ByVal name As String) As CubeDef
        Get
            For Each c As CubeDef In _dimensionCubes
                If String.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase) Then Return c
            Next
            Return ByName(name, Function(c) c.Name)
        End Get
    End Property
End Class

Public Class DimensionCollection
    Inherits AdomdList(Of Dimension)
    Friend Sub New(ByVal items As List(Of Dimension))
        MyBase.New(items)
    End Sub
    Default Public Overloads ReadOnly Property Item(ByVal name As String) As Dimension
        Get
            Return ByName(name, Function(c) c.Name)
        End Get
    End Property
End Class

Public Class HierarchyCollection
    Inherits AdomdList(Of Hierarchy)
    Friend Sub New(ByVal items As List(Of Hierarchy))
        MyBase.New(items)
    End Sub
    Default Public Overloads ReadOnly Property Item(ByVal name As String) As Hierarchy
        Get
            Return ByName(name, Function(c) c.Name)
        End Get
    End Property
End Class

Public Class LevelCollection
    Inherits AdomdList(Of Level)
    Friend Sub New(ByVal items As List(Of Level))
        MyBase.New(items)
    End Sub
    Default Public Overloads ReadOnly Property Item(ByVal name As String) As Level
        Get
            Return ByName(name, Function(c) c.Name)
        End Get
    End Property
End Class

Public Class MemberCollection
    Inherits AdomdList(Of Member)
    Friend Sub New(ByVal items As List(Of Member))
        MyBase.New(items)
    End Sub
End Class

Public Class CubeDef
    Private ReadOnly _cube As AMO.Cube
    Private ReadOnly _dim As AMO.Dimension
    Private _dims As DimensionCollection

    Friend Sub New(ByVal name As String, ByVal cube As AMO.Cube, ByVal dimension As AMO.Dimension)
        Me.Name = name
        _cube = cube
        _dim = dimension
    End Sub

    Public ReadOnly Property Name As String

    ''' <summary>Measures first, then the cube's dimensions (for a "$" cube: its one dimension).</summary>
    Public ReadOnly Property Dimensions As DimensionCollection
        Get
            If _dims Is Nothing Then
                Dim list As New List(Of Dimension)
                list.Add(New Dimension(Me, "Measures", Nothing, _cube))
                If _cube IsNot Nothing Then
                    For Each cd As AMO.CubeDimension In _cube.Dimensions
                        If cd.Dimension IsNot Nothing Then list.Add(New Dimension(Me, cd.Name, cd.Dimension, Nothing))
                    Next
                Else
                    list.Add(New Dimension(Me, _dim.Name, _dim, Nothing))
                End If
                _dims = New DimensionCollection(list)
            End If
            Return _dims
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return Name
    End Function
End Class

Public Class Dimension
    Private ReadOnly _dim As AMO.Dimension
    Private ReadOnly _measuresOf As AMO.Cube
    Private _hiers As HierarchyCollection

    Friend Sub New(ByVal cube As CubeDef, ByVal name As String, ByVal dimension As AMO.Dimension, ByVal measuresOf As AMO.Cube)
        Me.Name = name
        _dim = dimension
        _measuresOf = measuresOf
    End Sub

    Public ReadOnly Property Name As String
    Public ReadOnly Property UniqueName As String
        Get
            Return "[" & Name & "]"
        End Get
    End Property

    ''' <summary>Measures: one hierarchy. Others: the visible attribute hierarchies, then the user hierarchies.</summary>
    Public ReadOnly Property Hierarchies As HierarchyCollection
        Get
            If _hiers Is Nothing Then
                Dim list As New List(Of Hierarchy)
                If _dim Is Nothing Then
                    list.Add(Hierarchy.ForMeasures(Me, _measuresOf))
                Else
                    For Each a As AMO.DimensionAttribute In _dim.Attributes
                        If a.AttributeHierarchyVisible Then list.Add(Hierarchy.ForAttribute(Me, _dim, a))
                    Next
                    For Each h As AMO.Hierarchy In _dim.Hierarchies
                        list.Add(Hierarchy.ForUser(Me, _dim, h))
                    Next
                End If
                _hiers = New HierarchyCollection(list)
            End If
            Return _hiers
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return Name
    End Function
End Class

Public Class Hierarchy
    Friend Source As MemberSource
    Friend AllName As String
    Friend LevelList As New List(Of Level)

    Private Sub New(ByVal dimension As Dimension, ByVal name As String)
        ParentDimension = dimension
        Me.Name = name
    End Sub

    Public ReadOnly Property ParentDimension As Dimension
    Public ReadOnly Property Name As String
    Public ReadOnly Property UniqueName As String
        Get
            If ParentDimension.Name = "Measures" Then Return "[Measures]"
            Return ParentDimension.UniqueName & ".[" & Name & "]"
        End Get
    End Property
    Public ReadOnly Property Levels As LevelCollection
        Get
            Return New LevelCollection(LevelList)
        End Get
    End Property

    Friend Shared Function ForMeasures(ByVal d As Dimension, ByVal cube As AMO.Cube) As Hierarchy
        Dim h As New Hierarchy(d, "Measures")
        h.LevelList.Add(New Level(h, "MeasuresLevel", 0, LevelKind.Measures, Nothing, cube))
        Return h
    End Function

    Friend Shared Function ForAttribute(ByVal d As Dimension, ByVal amoDim As AMO.Dimension, ByVal a As AMO.DimensionAttribute) As Hierarchy
        Dim h As New Hierarchy(d, a.Name)
        h.Source = New MemberSource(amoDim)
        h.AllName = If(String.IsNullOrEmpty(amoDim.AttributeAllMemberName), "All", amoDim.AttributeAllMemberName)
        h.LevelList.Add(New Level(h, "(All)", 0, LevelKind.All, Nothing, Nothing))
        Dim kind As LevelKind = If(a.Usage = AMO.AttributeUsage.Parent, LevelKind.ParentChild, LevelKind.Attribute)
        h.LevelList.Add(New Level(h, a.Name, 1, kind, a, Nothing))
        Return h
    End Function

    Friend Shared Function ForUser(ByVal d As Dimension, ByVal amoDim As AMO.Dimension, ByVal uh As AMO.Hierarchy) As Hierarchy
        Dim h As New Hierarchy(d, uh.Name)
        h.Source = New MemberSource(amoDim)
        h.AllName = If(String.IsNullOrEmpty(uh.AllMemberName), "All", uh.AllMemberName)
        h.LevelList.Add(New Level(h, "(All)", 0, LevelKind.All, Nothing, Nothing))
        Dim n As Integer = 1
        For Each l As AMO.Level In uh.Levels
            If l.SourceAttribute Is Nothing Then Throw New AdomdException("The level '" & l.Name & "' of hierarchy '" & uh.Name & "' has no source attribute.")
            h.LevelList.Add(New Level(h, l.Name, n, LevelKind.Attribute, l.SourceAttribute, Nothing))
            n += 1
        Next
        Return h
    End Function

    Public Overrides Function ToString() As String
        Return Name
    End Function
End Class

Public Enum LevelTypeEnum
    Regular = 0
    All = 1
End Enum

Friend Enum LevelKind
    All
    Attribute
    ParentChild
    Measures
End Enum

Public Class Level
    Friend ReadOnly Kind As LevelKind
    Friend ReadOnly Attribute As AMO.DimensionAttribute
    Private ReadOnly _cube As AMO.Cube
    Private _childCounts As Dictionary(Of String, Integer)

    Friend Sub New(ByVal h As Hierarchy, ByVal name As String, ByVal number As Integer, ByVal kind As LevelKind, ByVal attribute As AMO.DimensionAttribute, ByVal cube As AMO.Cube)
        ParentHierarchy = h
        Me.Name = name
        LevelNumber = number
        Me.Kind = kind
        Me.Attribute = attribute
        _cube = cube
    End Sub

    Public ReadOnly Property ParentHierarchy As Hierarchy
    Public ReadOnly Property Name As String
    Public ReadOnly Property LevelNumber As Integer
    Public ReadOnly Property LevelType As LevelTypeEnum
        Get
            ' Only All or Regular is reported, where ADOMD.NET also distinguishes time and other
            ' level types set on the dimension.
            Return If(Kind = LevelKind.All, LevelTypeEnum.All, LevelTypeEnum.Regular)
        End Get
    End Property
    Public ReadOnly Property UniqueName As String
        Get
            Return ParentHierarchy.UniqueName & ".[" & Name & "]"
        End Get
    End Property

    Public Function GetMembers() As MemberCollection
        Return New MemberCollection(Members(Nothing))
    End Function

    ''' <summary>Members of this level; parentKey restricts them to the children of a member of the level above.</summary>
    Friend Function Members(ByVal parentKey As Object()) As List(Of Member)
        Dim list As New List(Of Member)
        Select Case Kind
            Case LevelKind.All
                list.Add(New Member(Me, ParentHierarchy.AllName, ParentHierarchy.UniqueName & ".[" & ParentHierarchy.AllName & "]", Nothing))
            Case LevelKind.Measures
                If _cube IsNot Nothing Then
                    For Each n As String In MeasureNames(_cube)
                        list.Add(New Member(Me, n, "[Measures].[" & n & "]", Nothing))
                    Next
                End If
            Case Else
                Dim prefix As String = If(ParentHierarchy.LevelList.Count > 2, UniqueName, ParentHierarchy.UniqueName)
                For Each row As Object() In ParentHierarchy.Source.Members(Me, parentKey)
                    Dim keys(row.Length - 2) As Object
                    Array.Copy(row, keys, keys.Length)
                    Dim memberUniqueName As String = prefix & "."
                    For Each k As Object In keys
                        memberUniqueName &= "&[" & Convert.ToString(k, Globalization.CultureInfo.InvariantCulture) & "]"
                    Next
                    list.Add(New Member(Me, Convert.ToString(row(row.Length - 1), Globalization.CultureInfo.InvariantCulture), memberUniqueName, keys))
                Next
        End Select
        Return list
    End Function

    ''' <summary>The level above this one in the hierarchy (Nothing for the top level).</summary>
    Friend Function ParentLevelOf() As Level
        Dim i As Integer = ParentHierarchy.LevelList.IndexOf(Me)
        If i > 0 Then Return ParentHierarchy.LevelList(i - 1)
        Return Nothing
    End Function

    ''' <summary>The level whose members are the children of this level's members (Nothing at the bottom).</summary>
    Friend Function ChildLevel() As Level
        If Kind = LevelKind.ParentChild Then Return Me
        Dim i As Integer = ParentHierarchy.LevelList.IndexOf(Me)
        If i + 1 < ParentHierarchy.LevelList.Count Then Return ParentHierarchy.LevelList(i + 1)
        Return Nothing
    End Function

    ''' <summary>Child counts of this level's members, keyed by member key (one grouped query per level).</summary>
    Friend Function ChildCount(ByVal key As Object()) As Integer
        Dim cl As Level = ChildLevel()
        If cl Is Nothing OrElse Kind = LevelKind.Measures Then Return 0
        If Kind = LevelKind.All Then Return cl.Members(Nothing).Count
        If _childCounts Is Nothing Then _childCounts = ParentHierarchy.Source.ChildCounts(cl)
        Dim n As Integer
        If _childCounts.TryGetValue(MemberSource.KeyText(key), n) Then Return n
        Return 0
    End Function

    ''' <summary>
    ''' Regular measures come from the measure groups, but calculated measures are found only by
    ''' matching CREATE MEMBER CURRENTCUBE.[MEASURES].[name] in the stored MDX script text, where
    ''' ADOMD.NET lists whatever the server defines after evaluating the script.
    ''' </summary>
    Private Shared Function MeasureNames(ByVal cube As AMO.Cube) As List(Of String)
        Dim names As New List(Of String)
        For Each mg As AMO.MeasureGroup In cube.MeasureGroups
            For Each m As AMO.Measure In mg.Measures
                names.Add(m.Name)
            Next
        Next
        For Each ms As AMO.MdxScript In cube.MdxScripts
            For Each c As AMO.Command In ms.Commands
                If c.Text Is Nothing Then Continue For
                For Each mt As Match In Regex.Matches(c.Text, "CREATE\s+MEMBER\s+CURRENTCUBE\s*\.\s*\[MEASURES\]\s*\.\s*\[([^\]]+)\]", RegexOptions.IgnoreCase)
                    names.Add(mt.Groups(1).Value)
                Next
            Next
        Next
        Return names
    End Function

    Public Overrides Function ToString() As String
        Return Name
    End Function
End Class

Public Class Member
    Friend ReadOnly Key As Object()
    Private _children As List(Of Member)

    Friend Sub New(ByVal level As Level, ByVal name As String, ByVal uniqueName As String, ByVal key As Object())
        ParentLevel = level
        Me.Name = name
        Me.UniqueName = uniqueName
        Me.Key = key
    End Sub

    Public ReadOnly Property ParentLevel As Level
    Public ReadOnly Property Name As String
    Public ReadOnly Property UniqueName As String
    Public ReadOnly Property Caption As String
        Get
            Return Name
        End Get
    End Property

    Public ReadOnly Property ChildCount As Integer
        Get
            If _children IsNot Nothing Then Return _children.Count
            ' Counts come from a grouped SQL query over the source table and are exact distinct
            ' counts, where ADOMD.NET reports the server's estimated child count.
            Return ParentLevel.ChildCount(Key)
        End Get
    End Property

    Public Function GetChildren() As MemberCollection
        If _children Is Nothing Then
            Dim cl As Level = ParentLevel.ChildLevel()
            If cl Is Nothing OrElse ParentLevel.Kind = LevelKind.Measures Then
                _children = New List(Of Member)
            Else
                _children = cl.Members(Key)
            End If
        End If
        Return New MemberCollection(_children)
    End Function

    Public Overrides Function ToString() As String
        Return Name
    End Function
End Class
