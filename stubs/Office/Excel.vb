' Stand-in for Microsoft.Office.Interop.Excel (not the real interop; Excel is a host program that
' does not run here). Only what 008 frmmain (export of the field descriptions) and 015
' UpgradeSupport use: a workbook whose first sheet receives the rows of its query tables, and
' SaveAs writes that sheet as comma-separated text (UTF-8, quoted where needed). Nothing is
' rendered and no real .xls is made. Query tables run their SQL through the OLE DB provider that
' the program registers (DbProviderFactories "System.Data.OleDb").
Imports System.Data.Common
Imports System.IO
Imports System.Text

Namespace Global.Microsoft.Office.Interop.Excel

    ' 015 only declares a field of this type.
    Public Interface [Global]
    End Interface

    Public Class GlobalClass
        Implements [Global]
    End Class

    Public Class Application
        Private ReadOnly _books As New Workbooks()
        Public Property Visible As Boolean
        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return _books
            End Get
        End Property
        ''' <summary>
        ''' Quit has an empty body here and closes nothing, whereas Excel's Quit ends the Excel
        ''' application.
        ''' </summary>
        Public Sub Quit()
        End Sub
    End Class

    Public Class Workbooks
        Implements IEnumerable
        Private ReadOnly _list As New List(Of Workbook)
        ''' <summary>
        ''' Template is ignored here and every new workbook gets the same single sheet, whereas
        ''' Excel uses Template to choose a template file or a sheet type for the new workbook.
        ''' </summary>
        Public Function Add(Optional ByVal Template As Object = Nothing) As Workbook
            Dim b As New Workbook()
            _list.Add(b)
            Return b
        End Function
        Public ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _list.GetEnumerator()
        End Function
    End Class

    Public Class Workbook
        Private ReadOnly _sheets As New Sheets()
        Public Sub New()
            _sheets.Add(New Worksheet("Sheet1"))
        End Sub
        Public ReadOnly Property Worksheets As Sheets
            Get
                Return _sheets
            End Get
        End Property
        ' Writes the first sheet as comma-separated text to the given file.
        Public Sub SaveAs(Optional ByVal Filename As Object = Nothing)
            If Filename Is Nothing OrElse Filename.ToString() = "" Then Throw New ArgumentException("SaveAs needs a file name")
            File.WriteAllText(Filename.ToString(), _sheets(1).ToCsv(), New UTF8Encoding(True))
        End Sub
        ''' <summary>
        ''' Close does nothing here and ignores SaveChanges, whereas in Excel a SaveChanges of True
        ''' saves the workbook before closing it.
        ''' </summary>
        Public Sub Close(Optional ByVal SaveChanges As Object = Nothing)
        End Sub
    End Class

    Public Class Sheets
        Private ReadOnly _list As New List(Of Worksheet)
        Friend Sub Add(ByVal s As Worksheet)
            _list.Add(s)
        End Sub
        ' 1-based, as in Excel.
        Default Public ReadOnly Property Item(ByVal index As Object) As Worksheet
            Get
                ' A sheet name passed as the index makes CInt throw here, whereas Excel also looks
                ' sheets up by name.
                Return _list(CInt(index) - 1)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property
    End Class

    Public Class Worksheet
        Private ReadOnly _cells As New SortedDictionary(Of Integer, SortedDictionary(Of Integer, String))
        Private ReadOnly _tables As QueryTables
        Public Property Name As String
        Friend Sub New(ByVal name As String)
            Me.Name = name
            _tables = New QueryTables(Me)
        End Sub
        ' A single cell such as "A1".
        Public Function Range(ByVal Cell1 As Object) As Range
            Return New Range(Me, Cell1.ToString())
        End Function
        Public ReadOnly Property QueryTables As QueryTables
            Get
                Return _tables
            End Get
        End Property

        Friend Sub SetCell(ByVal row As Integer, ByVal col As Integer, ByVal value As String)
            If Not _cells.ContainsKey(row) Then _cells(row) = New SortedDictionary(Of Integer, String)
            _cells(row)(col) = value
        End Sub

        ' Moves rows from "row" on down by "count" rows.
        Friend Sub InsertRows(ByVal row As Integer, ByVal count As Integer)
            Dim moved As New SortedDictionary(Of Integer, SortedDictionary(Of Integer, String))
            For Each kv In _cells
                moved(If(kv.Key >= row, kv.Key + count, kv.Key)) = kv.Value
            Next
            _cells.Clear()
            For Each kv In moved
                _cells(kv.Key) = kv.Value
            Next
        End Sub

        Friend Function ToCsv() As String
            Dim sb As New StringBuilder()
            If _cells.Count = 0 Then Return ""
            Dim lastRow As Integer = _cells.Keys.Max()
            Dim lastCol As Integer = 0
            For Each r In _cells.Values
                If r.Count > 0 Then lastCol = Math.Max(lastCol, r.Keys.Max())
            Next
            For row As Integer = 1 To lastRow
                Dim r As SortedDictionary(Of Integer, String) = Nothing
                _cells.TryGetValue(row, r)
                For col As Integer = 1 To lastCol
                    If col > 1 Then sb.Append(","c)
                    Dim v As String = Nothing
                    If r IsNot Nothing Then r.TryGetValue(col, v)
                    sb.Append(Quote(v))
                Next
                sb.Append(vbCrLf)
            Next
            Return sb.ToString()
        End Function

        Private Shared Function Quote(ByVal v As String) As String
            If v Is Nothing Then Return ""
            If v.IndexOfAny(New Char() {","c, """"c, ControlChars.Cr, ControlChars.Lf}) < 0 Then Return v
            Return """" & v.Replace("""", """""") & """"
        End Function
    End Class

    Public Class Range
        Friend ReadOnly Sheet As Worksheet
        Private ReadOnly _row As Integer
        Private ReadOnly _col As Integer
        Friend Sub New(ByVal sheet As Worksheet, ByVal address As String)
            Me.Sheet = sheet
            Dim a As String = address.Replace("$", "").Trim().ToUpperInvariant()
            Dim i As Integer = 0
            Dim col As Integer = 0
            While i < a.Length AndAlso Char.IsLetter(a(i))
                col = col * 26 + (AscW(a(i)) - AscW("A"c) + 1)
                i += 1
            End While
            If col = 0 OrElse i = a.Length OrElse Not Integer.TryParse(a.Substring(i), _row) OrElse _row < 1 Then
                Throw New ArgumentException("Not a cell address: " & address)
            End If
            _col = col
        End Sub
        Public ReadOnly Property Row As Integer
            Get
                Return _row
            End Get
        End Property
        Public ReadOnly Property Column As Integer
            Get
                Return _col
            End Get
        End Property
    End Class

    Public Class QueryTables
        Private ReadOnly _sheet As Worksheet
        Private ReadOnly _list As New List(Of QueryTable)
        Friend Sub New(ByVal sheet As Worksheet)
            _sheet = sheet
        End Sub
        Public Function Add(ByVal Connection As Object, ByVal Destination As Range, Optional ByVal Sql As Object = Nothing) As QueryTable
            Dim q As New QueryTable(Connection.ToString(), Destination, If(Sql Is Nothing, "", Sql.ToString()))
            _list.Add(q)
            Return q
        End Function
        Public ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property
    End Class

    Public Class QueryTable
        Private ReadOnly _connection As String
        Private ReadOnly _destination As Range
        ' 2 = xlInsertEntireRows: rows below the destination move down to make room.
        Public Property RefreshStyle As Integer = 1
        Public Property Sql As String
        Friend Sub New(ByVal connection As String, ByVal destination As Range, ByVal sql As String)
            _connection = connection
            _destination = destination
            Me.Sql = sql
        End Sub

        ' Runs the query (an "OLEDB;..." connection) and puts a header row and the rows at the
        ' destination cell.
        Public Function Refresh(Optional ByVal BackgroundQuery As Object = Nothing) As Boolean
            ' BackgroundQuery is ignored, so the query always runs to the end before Refresh
            ' returns, whereas in Excel a value of True lets Refresh return while the query runs
            ' in the background.
            Dim cs As String = _connection
            If cs.StartsWith("oledb;", StringComparison.OrdinalIgnoreCase) Then cs = cs.Substring(6)
            Dim rows As New List(Of String())
            Dim factory As DbProviderFactory = DbProviderFactories.GetFactory("System.Data.OleDb")
            Using conn As DbConnection = factory.CreateConnection()
                conn.ConnectionString = cs
                conn.Open()
                Using cmd As DbCommand = conn.CreateCommand()
                    cmd.CommandText = Sql
                    Using rd As DbDataReader = cmd.ExecuteReader()
                        Dim head(rd.FieldCount - 1) As String
                        For i As Integer = 0 To rd.FieldCount - 1
                            head(i) = rd.GetName(i)
                        Next
                        rows.Add(head)
                        While rd.Read()
                            Dim r(rd.FieldCount - 1) As String
                            For i As Integer = 0 To rd.FieldCount - 1
                                r(i) = If(rd.IsDBNull(i), "", Convert.ToString(rd.GetValue(i)))
                            Next
                            rows.Add(r)
                        End While
                    End Using
                End Using
            End Using
            Dim sheet As Worksheet = _destination.Sheet
            If RefreshStyle = 2 Then sheet.InsertRows(_destination.Row, rows.Count)
            For i As Integer = 0 To rows.Count - 1
                For j As Integer = 0 To rows(i).Length - 1
                    sheet.SetCell(_destination.Row + i, _destination.Column + j, rows(i)(j))
                Next
            Next
            Return True
        End Function
    End Class

End Namespace
