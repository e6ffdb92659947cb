' Stand-in for ADOMD.NET (Microsoft.AnalysisServices.AdomdClient), not the real library: the
' cell set types the suite's code reads. No cell set is ever produced here, because MDX needs
' the OLAP engine (AdomdCommand.ExecuteCellSet fails).
Imports System.Collections.Generic

Public Class CellSet
    Private Sub New()
    End Sub
    Public ReadOnly Property Axes As AxisCollection
    Default Public ReadOnly Property Item(ByVal ordinal As Integer) As Cell
        Get
            Throw New NotSupportedException()
        End Get
    End Property
End Class

Public Class AxisCollection
    Inherits AdomdList(Of Axis)
    Friend Sub New(ByVal items As List(Of Axis))
        MyBase.New(items)
    End Sub
End Class

Public Class Axis
    Private Sub New()
    End Sub
    Public ReadOnly Property Positions As PositionCollection
End Class

Public Class PositionCollection
    Inherits AdomdList(Of Position)
    Friend Sub New(ByVal items As List(Of Position))
        MyBase.New(items)
    End Sub
End Class

Public Class Position
    Private Sub New()
    End Sub
    Public ReadOnly Property Members As MemberCollection
End Class

Public Class Cell
    Private Sub New()
    End Sub
    Public ReadOnly Property Value As Object
    Public ReadOnly Property FormattedValue As String
End Class
