' Stand-in for the ADODB COM library (ADO 2.x), not the real thing: Recordset, Fields and Field as
' this project reads them. The rows of a result are read in full and kept client-side; values keep
' their SqlClient types (bit as Boolean, NULL as DBNull).
Imports System.Data.SqlClient

Namespace ADODB

    Public Class Recordset
        Private _open As Boolean
        Private _names As String() = {}
        Private ReadOnly _rows As New List(Of Object())
        Private _pos As Integer
        Private _fields As Fields

        Friend Shared Function Run(cmd As SqlCommand, ByRef affected As Integer) As Recordset
            Dim rs As New Recordset()
            Using rd As SqlDataReader = cmd.ExecuteReader()
                Do
                    ' The first result that has columns becomes the recordset, even after
                    ' row-count-only results; ADO with SQLOLEDB instead returns a closed recordset
                    ' for a leading INSERT or UPDATE unless SET NOCOUNT ON is set, leaving the
                    ' rows to NextRecordset.
                    If Not rs._open AndAlso rd.FieldCount > 0 Then
                        rs.Load(rd)
                    Else
                        Do While rd.Read()
                        Loop
                    End If
                Loop While rd.NextResult()
                rd.Close()
                affected = rd.RecordsAffected
            End Using
            Return rs
        End Function

        Private Sub Load(rd As SqlDataReader)
            ReDim _names(rd.FieldCount - 1)
            For i As Integer = 0 To rd.FieldCount - 1
                _names(i) = rd.GetName(i)
            Next
            Do While rd.Read()
                Dim row(rd.FieldCount - 1) As Object
                rd.GetValues(row)
                _rows.Add(row)
            Loop
            _pos = 0
            _open = True
        End Sub

        ''' <summary>0 closed, 1 open.</summary>
        Public ReadOnly Property State As Integer
            Get
                Return If(_open, 1, 0)
            End Get
        End Property

        Public ReadOnly Property EOF As Boolean
            Get
                If Not _open Then Throw AdoErrors.IsClosed()
                Return _pos >= _rows.Count
            End Get
        End Property

        Public ReadOnly Property BOF As Boolean
            Get
                If Not _open Then Throw AdoErrors.IsClosed()
                Return _pos < 0 OrElse _rows.Count = 0
            End Get
        End Property

        Public Sub MoveFirst()
            If Not _open Then Throw AdoErrors.IsClosed()
            _pos = 0
        End Sub

        Public Sub MoveNext()
            If EOF Then Throw AdoErrors.NoCurrentRecord()
            _pos += 1
        End Sub

        Public Sub Close()
            If Not _open Then Throw AdoErrors.IsClosed()
            _open = False
            _rows.Clear()
            _names = {}
        End Sub

        Public ReadOnly Property Fields As Fields
            Get
                If Not _open Then Throw AdoErrors.IsClosed()
                If _fields Is Nothing Then _fields = New Fields(Me)
                Return _fields
            End Get
        End Property

        ''' <summary>rs("name") and rs(0) are rs.Fields("name") and rs.Fields(0).</summary>
        Default Public ReadOnly Property Item(Index As Object) As Field
            Get
                Return Fields(Index)
            End Get
        End Property

        Friend ReadOnly Property Names As String()
            Get
                Return _names
            End Get
        End Property

        Friend Function CurrentValue(column As Integer) As Object
            If Not _open Then Throw AdoErrors.IsClosed()
            If _pos < 0 OrElse _pos >= _rows.Count Then Throw AdoErrors.NoCurrentRecord()
            Return _rows(_pos)(column)
        End Function
    End Class

    Public Class RecordsetClass
        Inherits Recordset
    End Class

    Public Class Fields
        Private ReadOnly _rs As Recordset

        Friend Sub New(rs As Recordset)
            _rs = rs
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _rs.Names.Length
            End Get
        End Property

        ''' <summary>By ordinal (from 0) or by name (case-insensitive; the first column of that name).</summary>
        Default Public ReadOnly Property Item(Index As Object) As Field
            Get
                If TypeOf Index Is String Then
                    For i As Integer = 0 To _rs.Names.Length - 1
                        If String.Equals(_rs.Names(i), CStr(Index), StringComparison.OrdinalIgnoreCase) Then Return New Field(_rs, i)
                    Next
                    Throw AdoErrors.NotFound()
                End If
                Dim n As Integer
                Try
                    n = CInt(Index)
                Catch ex As InvalidCastException
                    Throw AdoErrors.NotFound()
                End Try
                If n < 0 OrElse n >= _rs.Names.Length Then Throw AdoErrors.NotFound()
                Return New Field(_rs, n)
            End Get
        End Property
    End Class

    Public Class Field
        Private ReadOnly _rs As Recordset
        Private ReadOnly _col As Integer

        Friend Sub New(rs As Recordset, col As Integer)
            _rs = rs
            _col = col
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return _rs.Names(_col)
            End Get
        End Property

        ''' <summary>The value in the current row.</summary>
        Public ReadOnly Property Value As Object
            Get
                Return _rs.CurrentValue(_col)
            End Get
        End Property

        ''' <summary>A Field used where a String is wanted (Trim(rs.Fields(0))) gives its Value.</summary>
        Public Shared Narrowing Operator CType(f As Field) As String
            Return CStr(f.Value)
        End Operator
    End Class

End Namespace
