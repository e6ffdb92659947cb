' Stand-in for ADOMD.NET (Microsoft.AnalysisServices.AdomdClient), not the real library: reads
' the members of a level from the dimension's source table (as the stored data source view
' describes it) through System.Data.SqlClient. Values are passed as parameters.
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Text
Imports AMO = Microsoft.AnalysisServices

Friend Class MemberSource
    Private ReadOnly _dim As AMO.Dimension

    Friend Sub New(ByVal dimension As AMO.Dimension)
        _dim = dimension
    End Sub

    Friend Shared Function KeyText(ByVal key As Object()) As String
        If key Is Nothing Then Return ""
        Dim parts(key.Length - 1) As String
        For i As Integer = 0 To key.Length - 1
            parts(i) = Convert.ToString(key(i), CultureInfo.InvariantCulture)
        Next
        Return String.Join(ChrW(1), parts)
    End Function

    ''' <summary>SqlClient form of a data source connection string: keywords SqlClient does not know (Provider=...) are left out.</summary>
    Friend Shared Function SqlConnectionString(ByVal cs As String) As String
        Dim b As New SqlConnectionStringBuilder()
        For Each part As String In cs.Split(";"c)
            Dim i As Integer = part.IndexOf("="c)
            If i <= 0 Then Continue For
            Dim k As String = part.Substring(0, i).Trim()
            If k.Equals("Provider", StringComparison.OrdinalIgnoreCase) Then Continue For
            Try
                b(k) = part.Substring(i + 1).Trim()
            Catch ex As ArgumentException
                ' an OLE DB-only keyword
            Catch ex As FormatException
            End Try
        Next
        Return b.ConnectionString
    End Function

    Private ReadOnly Property View As AMO.DataSourceView
        Get
            Dim v As AMO.DataSourceView = _dim.DataSourceView
            If v Is Nothing OrElse v.Schema Is Nothing Then Throw New AdomdException("The dimension '" & _dim.Name & "' has no data source view.")
            Return v
        End Get
    End Property

    Private Shared Function Binding(ByVal d As AMO.DataItem) As AMO.ColumnBinding
        Dim b As AMO.ColumnBinding = If(d Is Nothing, Nothing, TryCast(d.Source, AMO.ColumnBinding))
        If b Is Nothing Then Throw New AdomdException("A dimension attribute column is not bound to a table column.")
        Return b
    End Function

    Private Function TableOf(ByVal a As AMO.DimensionAttribute) As String
        If a.KeyColumns.Count = 0 Then Throw New AdomdException("The attribute '" & a.Name & "' has no key column.")
        Return Binding(a.KeyColumns(0)).TableID
    End Function

    Private Function Table(ByVal tableId As String) As DataTable
        Dim t As DataTable = View.Schema.Tables(tableId)
        If t Is Nothing Then Throw New AdomdException("The table '" & tableId & "' is not in the data source view '" & View.Name & "'.")
        Return t
    End Function

    Private Function FromClause(ByVal tableId As String) As String
        Dim t As DataTable = Table(tableId)
        If t.ExtendedProperties.ContainsKey("QueryDefinition") Then Return "(" & t.ExtendedProperties("QueryDefinition").ToString() & ") AS " & Quote(tableId)
        Dim name As String = tableId
        If t.ExtendedProperties.ContainsKey("DbTableName") Then name = t.ExtendedProperties("DbTableName").ToString()
        If t.ExtendedProperties.ContainsKey("DbSchemaName") AndAlso t.ExtendedProperties("DbSchemaName").ToString() <> "" Then Return t.ExtendedProperties("DbSchemaName").ToString() & "." & Quote(name)
        Return Quote(name)
    End Function

    Private Shared Function Quote(ByVal name As String) As String
        Return "[" & name.Replace("]", "]]") & "]"
    End Function

    ''' <summary>SQL for one bound column: the column, or the expression of a computed column.</summary>
    Private Function Column(ByVal d As AMO.DataItem) As String
        Dim b As AMO.ColumnBinding = Binding(d)
        Dim c As DataColumn = Table(b.TableID).Columns(b.ColumnID)
        If c IsNot Nothing AndAlso c.ExtendedProperties.ContainsKey("ComputedColumnExpression") Then Return "(" & c.ExtendedProperties("ComputedColumnExpression").ToString() & ")"
        Return Quote(b.ColumnID)
    End Function

    Private Function KeyColumns(ByVal a As AMO.DimensionAttribute) As List(Of String)
        Dim l As New List(Of String)
        For Each d As AMO.DataItem In a.KeyColumns
            If Binding(d).TableID <> TableOf(a) Then Throw New AdomdException("The key columns of attribute '" & a.Name & "' come from more than one table.")
            l.Add(Column(d))
        Next
        Return l
    End Function

    ''' <summary>Columns of the child level's table that hold the key of the parent level's member.</summary>
    Private Function ParentFilter(ByVal parentAttr As AMO.DimensionAttribute, ByVal childAttr As AMO.DimensionAttribute) As List(Of String)
        Dim pt As String = TableOf(parentAttr), ct As String = TableOf(childAttr)
        If pt = ct Then Return KeyColumns(parentAttr)
        For Each r As DataRelation In View.Schema.Relations
            If r.ParentTable.TableName = pt AndAlso r.ChildTable.TableName = ct Then
                Dim l As New List(Of String)
                For Each c As DataColumn In r.ChildColumns
                    l.Add(Column(New AMO.DataItem(ct, c.ColumnName)))
                Next
                Return l
            End If
        Next
        Throw New AdomdException("The data source view '" & View.Name & "' has no relation from table '" & pt & "' to table '" & ct & "'.")
    End Function

    Private Function ParentChildColumns(ByVal level As Level, ByRef pcol As String, ByRef keyCol As String, ByRef nameCol As String) As String
        Dim keyAttr As AMO.DimensionAttribute = _dim.KeyAttribute
        If keyAttr Is Nothing Then Throw New AdomdException("The dimension '" & _dim.Name & "' has no key attribute.")
        If TableOf(keyAttr) <> TableOf(level.Attribute) Then Throw New AdomdException("The parent attribute '" & level.Attribute.Name & "' and the key attribute are in different tables.")
        pcol = KeyColumns(level.Attribute)(0)
        keyCol = KeyColumns(keyAttr)(0)
        nameCol = If(keyAttr.NameColumn Is Nothing, keyCol, Column(keyAttr.NameColumn))
        Return FromClause(TableOf(keyAttr))
    End Function

    ''' <summary>Rows of (key values..., name) for the members of a level, optionally under a parent member.</summary>
    Friend Function Members(ByVal level As Level, ByVal parentKey As Object()) As List(Of Object())
        Dim sql As New StringBuilder()
        Dim params As New List(Of Object)
        If level.Kind = LevelKind.ParentChild Then
            Dim pcol As String = Nothing, keyCol As String = Nothing, nameCol As String = Nothing
            Dim from As String = ParentChildColumns(level, pcol, keyCol, nameCol)
            sql.Append("SELECT DISTINCT " & keyCol & " AS k0, " & nameCol & " AS n FROM " & from & " WHERE " & keyCol & " IS NOT NULL AND ")
            If parentKey Is Nothing Then
                sql.Append("(" & pcol & " IS NULL OR " & pcol & " = " & keyCol & ")")
            Else
                sql.Append(pcol & " = @p0 AND " & pcol & " <> " & keyCol)
                params.Add(parentKey(0))
            End If
            sql.Append(" ORDER BY n")
        Else
            Dim a As AMO.DimensionAttribute = level.Attribute
            Dim keys As List(Of String) = KeyColumns(a)
            Dim nameCol As String = If(a.NameColumn Is Nothing, keys(0), Column(a.NameColumn))
            sql.Append("SELECT DISTINCT ")
            For i As Integer = 0 To keys.Count - 1
                sql.Append(keys(i) & " AS k" & i & ", ")
            Next
            sql.Append(nameCol & " AS n FROM " & FromClause(TableOf(a)) & " WHERE " & keys(0) & " IS NOT NULL")
            Dim pl As Level = level.ParentLevelOf()
            If parentKey IsNot Nothing AndAlso pl IsNot Nothing AndAlso pl.Attribute IsNot Nothing Then
                Dim f As List(Of String) = ParentFilter(pl.Attribute, a)
                For i As Integer = 0 To f.Count - 1
                    sql.Append(" AND " & f(i) & " = @p" & i)
                    params.Add(parentKey(i))
                Next
            End If
            sql.Append(If(a.OrderBy = AMO.OrderBy.Name OrElse a.OrderBy = AMO.OrderBy.AttributeName, " ORDER BY n", " ORDER BY k0"))
        End If
        Return Query(sql.ToString(), params)
    End Function

    ''' <summary>Number of distinct children per parent key, for the members of the level above childLevel.</summary>
    Friend Function ChildCounts(ByVal childLevel As Level) As Dictionary(Of String, Integer)
        Dim inner As String, groupCols As Integer
        If childLevel.Kind = LevelKind.ParentChild Then
            Dim pcol As String = Nothing, keyCol As String = Nothing, nameCol As String = Nothing
            Dim from As String = ParentChildColumns(childLevel, pcol, keyCol, nameCol)
            inner = "SELECT DISTINCT " & pcol & " AS f0, " & keyCol & " AS c0 FROM " & from & " WHERE " & pcol & " IS NOT NULL AND " & pcol & " <> " & keyCol
            groupCols = 1
        Else
            Dim a As AMO.DimensionAttribute = childLevel.Attribute
            Dim f As List(Of String) = ParentFilter(childLevel.ParentLevelOf().Attribute, a)
            Dim keys As List(Of String) = KeyColumns(a)
            Dim sb As New StringBuilder("SELECT DISTINCT ")
            For i As Integer = 0 To f.Count - 1
                sb.Append(f(i) & " AS f" & i & ", ")
            Next
            For i As Integer = 0 To keys.Count - 1
                sb.Append(If(i > 0, ", ", "") & keys(i) & " AS c" & i)
            Next
            sb.Append(" FROM " & FromClause(TableOf(a)) & " WHERE " & keys(0) & " IS NOT NULL")
            inner = sb.ToString()
            groupCols = f.Count
        End If
        Dim g As New StringBuilder()
        For i As Integer = 0 To groupCols - 1
            g.Append(If(i > 0, ", ", "") & "f" & i)
        Next
        Dim counts As New Dictionary(Of String, Integer)
        For Each row As Object() In Query("SELECT " & g.ToString() & ", COUNT(*) AS n FROM (" & inner & ") x GROUP BY " & g.ToString(), New List(Of Object))
            Dim key(groupCols - 1) As Object
            Array.Copy(row, key, groupCols)
            counts(KeyText(key)) = Convert.ToInt32(row(groupCols), CultureInfo.InvariantCulture)
        Next
        Return counts
    End Function

    Private Function Query(ByVal sql As String, ByVal params As List(Of Object)) As List(Of Object())
        Dim ds As AMO.DataSource = View.DataSource
        If ds Is Nothing Then Throw New AdomdException("The data source view '" & View.Name & "' has no data source.")
        ' Only SqlClient data sources are read here; a data source naming another managed provider
        ' fails, where Analysis Services would read it through that provider.
        If Not String.IsNullOrEmpty(ds.ManagedProvider) AndAlso ds.ManagedProvider <> "System.Data.SqlClient" Then Throw New AdomdException("The data source '" & ds.Name & "' uses " & ds.ManagedProvider & ", which this stand-in does not read.")
        Dim rows As New List(Of Object())
        Try
            Using cn As New SqlConnection(SqlConnectionString(ds.ConnectionString))
                cn.Open()
                Using cmd As New SqlCommand(sql, cn)
                    For i As Integer = 0 To params.Count - 1
                        cmd.Parameters.AddWithValue("@p" & i, If(params(i), DBNull.Value))
                    Next
                    Using r As SqlDataReader = cmd.ExecuteReader()
                        While r.Read()
                            Dim row(r.FieldCount - 1) As Object
                            r.GetValues(row)
                            rows.Add(row)
                        End While
                    End Using
                End Using
            End Using
        Catch ex As SqlException
            Throw New AdomdException("Reading members of dimension '" & _dim.Name & "' failed: " & ex.Message & " (SQL: " & sql & ")", ex)
        End Try
        Return rows
    End Function
End Class
