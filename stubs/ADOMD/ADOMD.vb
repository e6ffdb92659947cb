' Stand-in for the COM library ADOMD (ActiveX Data Objects Multidimensional), not the real
' library: Catalog, CubeDef, Dimension, Hierarchy, Level, Member and their collections as the
' suite's code uses them. They wrap the ADOMD.NET stand-in, so the metadata comes from the
' definitions the AMO stand-in stored, and members from the dimension's source table.
Imports System.Collections.Generic
Imports System.Runtime.InteropServices
Imports Net = Microsoft.AnalysisServices.AdomdClient

''' <summary>Collection with a default Item(index or name), like the COM collections.</summary>
Public Class ComCollection(Of T)
    Implements IEnumerable
    Friend ReadOnly Items As New List(Of T)
    Private ReadOnly _matchesName As Func(Of T, String, Boolean)
    Friend Sub New(ByVal items As IEnumerable, ByVal wrap As Func(Of Object, T), ByVal matchesName As Func(Of T, String, Boolean))
        For Each o As Object In items
            Me.Items.Add(wrap(o))
        Next
        _matchesName = matchesName
    End Sub
    Public ReadOnly Property Count As Integer
        Get
            Return Items.Count
        End Get
    End Property
    Default Public ReadOnly Property Item(ByVal index As Object) As T
        Get
            If TypeOf index Is String Then
                For Each i As T In Items
                    If _matchesName(i, CStr(index)) Then Return i
                Next
                Throw New ArgumentException("Item cannot be found in the collection: " & CStr(index))
            End If
            Return Items(CInt(index))
        End Get
    End Property
    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return Items.GetEnumerator()
    End Function
End Class

<ProgId("ADOMD.Catalog")>
Public Class Catalog
    Private _conn As Net.AdomdConnection
    Private _active As Object

    ''' <summary>An open ADODB.Connection (its ConnectionString and DefaultDatabase are read) or a connection string.</summary>
    Public Property ActiveConnection As Object
        Get
            Return _active
        End Get
        Set(ByVal value As Object)
            Dim cs As String
            If TypeOf value Is String Then
                cs = CStr(value)
            Else
                Dim o As Object = value
                cs = CStr(o.ConnectionString)
                Dim db As String = CStr(o.DefaultDatabase)
                If Not String.IsNullOrEmpty(db) Then cs = cs.TrimEnd(";"c) & ";Initial Catalog=" & db
            End If
            Dim c As New Net.AdomdConnection(cs)
            c.Open()
            _conn = c
            _active = value
        End Set
    End Property

    Public ReadOnly Property CubeDefs As CubeDefs
        Get
            If _conn Is Nothing Then Throw New InvalidOperationException("The catalog has no active connection.")
            Return New CubeDefs(_conn.Cubes)
        End Get
    End Property
End Class

Public Class CubeDefs
    Inherits ComCollection(Of CubeDef)
    Friend Sub New(ByVal cubes As Net.CubeCollection)
        MyBase.New(cubes, Function(o) New CubeDef(CType(o, Net.CubeDef)), Function(c, n) String.Equals(c.Name, n, StringComparison.OrdinalIgnoreCase))
    End Sub
End Class

Public Class CubeDef
    Private ReadOnly _c As Net.CubeDef
    Friend Sub New(ByVal c As Net.CubeDef)
        _c = c
    End Sub
    Public ReadOnly Property Name As String
        Get
            Return _c.Name
        End Get
    End Property
    Public ReadOnly Property Dimensions As Dimensions
        Get
            Return New Dimensions(_c.Dimensions)
        End Get
    End Property
End Class

Public Class Dimensions
    Inherits ComCollection(Of Dimension)
    Friend Sub New(ByVal d As Net.DimensionCollection)
        MyBase.New(d, Function(o) New Dimension(CType(o, Net.Dimension)), Function(x, n) String.Equals(x.Name, n, StringComparison.OrdinalIgnoreCase))
    End Sub
End Class

Public Class Dimension
    Private ReadOnly _d As Net.Dimension
    Friend Sub New(ByVal d As Net.Dimension)
        _d = d
    End Sub
    Public ReadOnly Property Name As String
        Get
            Return _d.Name
        End Get
    End Property
    Public ReadOnly Property UniqueName As String
        Get
            Return _d.UniqueName
        End Get
    End Property
    Public ReadOnly Property Hierarchies As Hierarchies
        Get
            Return New Hierarchies(_d.Hierarchies)
        End Get
    End Property
End Class

Public Class Hierarchies
    Inherits ComCollection(Of Hierarchy)
    Friend Sub New(ByVal h As Net.HierarchyCollection)
        MyBase.New(h, Function(o) New Hierarchy(CType(o, Net.Hierarchy)), Function(x, n) String.Equals(x.Name, n, StringComparison.OrdinalIgnoreCase))
    End Sub
End Class

Public Class Hierarchy
    Private ReadOnly _h As Net.Hierarchy
    Friend Sub New(ByVal h As Net.Hierarchy)
        _h = h
    End Sub
    Public ReadOnly Property Name As String
        Get
            Return _h.Name
        End Get
    End Property
    Public ReadOnly Property UniqueName As String
        Get
            Return _h.UniqueName
        End Get
    End Property
    Public ReadOnly Property Levels As Levels
        Get
            Return New Levels(_h.Levels)
        End Get
    End Property
End Class

Public Class Levels
    Inherits ComCollection(Of Level)
    Friend Sub New(ByVal l As Net.LevelCollection)
        MyBase.New(l, Function(o) New Level(CType(o, Net.Level)), Function(x, n) String.Equals(x.Name, n, StringComparison.OrdinalIgnoreCase))
    End Sub
End Class

Public Class Level
    Private ReadOnly _l As Net.Level
    Friend Sub New(ByVal l As Net.Level)
        _l = l
    End Sub
    Public ReadOnly Property Name As String
        Get
            Return _l.Name
        End Get
    End Property
    Public ReadOnly Property UniqueName As String
        Get
            Return _l.UniqueName
        End Get
    End Property
    ''' <summary>LEVEL_TYPE (1 = the All level, 0 = regular) and LEVEL_NUMBER.</summary>
    Public ReadOnly Property Properties As Properties
        Get
            ' Only these two properties exist here, so asking Properties for any other name
            ' throws, whereas ADOMD fills a level's Properties with the full set from its schema.
            Dim list As New List(Of [Property])
            list.Add(New [Property]("LEVEL_TYPE", CInt(_l.LevelType)))
            list.Add(New [Property]("LEVEL_NUMBER", _l.LevelNumber))
            Return New Properties(list)
        End Get
    End Property
    Public ReadOnly Property Members As Members
        Get
            Return New Members(_l.GetMembers())
        End Get
    End Property
End Class

Public Class Properties
    Inherits ComCollection(Of [Property])
    Friend Sub New(ByVal p As List(Of [Property]))
        MyBase.New(p, Function(o) CType(o, [Property]), Function(x, n) String.Equals(x.Name, n, StringComparison.OrdinalIgnoreCase))
    End Sub
End Class

Public Class [Property]
    Friend Sub New(ByVal name As String, ByVal value As Object)
        Me.Name = name
        Me.Value = value
    End Sub
    Public ReadOnly Property Name As String
    Public ReadOnly Property Value As Object
End Class

Public Class Members
    Inherits ComCollection(Of Member)
    Friend Sub New(ByVal m As IEnumerable)
        MyBase.New(m, Function(o) New Member(CType(o, Net.Member)), Function(x, n) String.Equals(x.Name, n, StringComparison.OrdinalIgnoreCase) OrElse x.UniqueName = n)
    End Sub
End Class

Public Class Member
    Private ReadOnly _m As Net.Member
    Friend Sub New(ByVal m As Net.Member)
        _m = m
    End Sub
    Public ReadOnly Property Name As String
        Get
            Return _m.Name
        End Get
    End Property
    Public ReadOnly Property UniqueName As String
        Get
            Return _m.UniqueName
        End Get
    End Property
    Public ReadOnly Property ChildCount As Integer
        Get
            Return _m.ChildCount
        End Get
    End Property
    Public ReadOnly Property Children As Members
        Get
            Return New Members(_m.GetChildren())
        End Get
    End Property
End Class
