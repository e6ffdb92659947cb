' Stand-in for Microsoft SQL Server (not the real thing): the T-SQL built-in functions that
' SQLite lacks, registered as SQLite functions, plus value conversions shared by the executor.
Imports System.Globalization
Imports Mono.Data.Sqlite

Public Module SqlFunctions
    Private ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

    Public Sub RegisterAll()
        For Each t In GetType(SqlFunctions).Assembly.GetTypes()
            If t.IsSubclassOf(GetType(SqliteFunction)) AndAlso t.GetCustomAttributes(GetType(SqliteFunctionAttribute), False).Length > 0 Then
                SqliteFunction.RegisterFunction(t)
            End If
        Next
    End Sub

    Public Function IsNull(v As Object) As Boolean
        Return v Is Nothing OrElse TypeOf v Is DBNull
    End Function

    ' Object name as OBJECT_ID takes it: "[dbo].[t]" -> "t".
    Public Function ObjName(s As String) As String
        If s Is Nothing Then Return Nothing
        Dim parts = s.Split("."c)
        Dim last = parts(parts.Length - 1).Trim()
        If last.StartsWith("[") AndAlso last.EndsWith("]") Then last = last.Substring(1, last.Length - 2)
        Return last
    End Function

    ''' <summary>
    ''' Unlike SQL Server's OBJECT_ID, the id is computed from a hash of the lowercased name alone,
    ''' so any name gets an id, even one for an object that does not exist; the object kind sits in
    ''' the two low bits (1 table, 2 view, 3 procedure), which __objprop reads back with Mod 4.
    ''' </summary>
    Public Function ObjId(name As String, type As String) As Long
        Dim h As UInteger = 2166136261UI
        For Each c In name.ToLowerInvariant()
            h = (h Xor CUInt(AscW(c))) * 16777619UL And &HFFFFFFFFUL
        Next
        Return CLng(h And &HFFFFFFFUI) * 4 + If(type = "view", 2, If(type = "procedure", 3, 1))
    End Function

    Public Function ToNumber(v As Object, ByRef result As Object) As Boolean
        Select Case True
            Case TypeOf v Is Long, TypeOf v Is Integer, TypeOf v Is Short, TypeOf v Is Byte
                result = CLng(v) : Return True
            Case TypeOf v Is Double, TypeOf v Is Single, TypeOf v Is Decimal
                result = CDbl(v) : Return True
            Case TypeOf v Is Boolean
                result = If(CBool(v), 1L, 0L) : Return True
            Case TypeOf v Is String
                Dim s = CStr(v).Trim()
                Dim l As Long
                If Long.TryParse(s, NumberStyles.Integer, Inv, l) Then result = l : Return True
                Dim d As Double
                If s <> "" AndAlso Double.TryParse(s, NumberStyles.Float, Inv, d) Then result = d : Return True
        End Select
        Return False
    End Function

    Private ReadOnly DateFormats As String() = {"yyyy-MM-dd HH:mm:ss.fff", "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd", "yyyy/MM/dd", "yyyy/M/d", "yyyy-M-d", "yyyyMMdd",
        "yyyy-MM-ddTHH:mm:ss", "yyyy-MM-ddTHH:mm:ss.fff", "yyyy/M/d H:mm:ss", "yyyy-M-d H:mm:ss", "yyyy-MM-dd HH:mm", "yyyy.MM.dd", "MM/dd/yyyy", "M/d/yyyy", "M/d/yyyy H:mm:ss", "yyyy-MM-dd HH:mm:ss.FFFFFFF"}

    Public Function ToDate(v As Object, ByRef d As Date) As Boolean
        If TypeOf v Is Date Then d = CDate(v) : Return True
        If TypeOf v Is String Then
            Dim s = CStr(v).Trim()
            If Date.TryParseExact(s, DateFormats, Inv, DateTimeStyles.AllowWhiteSpaces, d) Then Return True
            Return Date.TryParse(s, Inv, DateTimeStyles.AllowWhiteSpaces, d)
        End If
        If TypeOf v Is Long OrElse TypeOf v Is Double OrElse TypeOf v Is Integer Then
            d = New Date(1900, 1, 1).AddDays(CDbl(v)) : Return True
        End If
        Return False
    End Function

    Public Function DateText(d As Date) As String
        Return d.ToString("yyyy-MM-dd HH:mm:ss.fff", Inv)
    End Function

    ' A .NET value as SQLite stores it.
    Public Function ToSqlite(v As Object) As Object
        If IsNull(v) Then Return DBNull.Value
        Select Case True
            Case TypeOf v Is Boolean : Return If(CBool(v), 1L, 0L)
            Case TypeOf v Is Date : Return DateText(CDate(v))
            Case TypeOf v Is Decimal, TypeOf v Is Single : Return CDbl(v)
            Case TypeOf v Is Integer, TypeOf v Is Short, TypeOf v Is Byte : Return CLng(v)
            Case TypeOf v Is Guid : Return v.ToString()
        End Select
        Return v
    End Function

    Public Function AsText(v As Object) As String
        If TypeOf v Is Double Then Return CDbl(v).ToString("R", Inv)
        If TypeOf v Is Date Then Return DateText(CDate(v))
        If TypeOf v Is Byte() Then Return Text.Encoding.UTF8.GetString(CType(v, Byte()))
        Return Convert.ToString(v, Inv)
    End Function

    ' CONVERT / CAST to a T-SQL type.
    Public Function ConvertTo(type As String, v As Object, style As Integer) As Object
        If IsNull(v) Then Return DBNull.Value
        Dim baseType = type
        Dim size = -1
        Dim p = type.IndexOf("("c)
        If p >= 0 Then
            baseType = type.Substring(0, p).Trim()
            Dim inner = type.Substring(p + 1).TrimEnd(")"c).Split(","c)(0).Trim()
            If inner = "max" OrElse inner = "-1" Then size = Integer.MaxValue Else Integer.TryParse(inner, size)
        End If
        Select Case baseType
            Case "int", "integer", "bigint", "smallint", "tinyint"
                Dim n As Object = Nothing
                If Not ToNumber(v, n) Then Throw New SqlErr(245, "Conversion failed when converting the varchar value '" & AsText(v) & "' to data type int.")
                ' A numeric string with a fraction, such as '1.5', is truncated to 1 here, where
                ' SQL Server fails with error 245. No range check is made for smallint or tinyint
                ' either, where SQL Server raises an overflow error.
                Return If(TypeOf n Is Double, CLng(Math.Truncate(CDbl(n))), n)
            Case "bit"
                If TypeOf v Is String AndAlso String.Equals(CStr(v), "true", StringComparison.OrdinalIgnoreCase) Then Return 1L
                If TypeOf v Is String AndAlso String.Equals(CStr(v), "false", StringComparison.OrdinalIgnoreCase) Then Return 0L
                Dim n As Object = Nothing
                If Not ToNumber(v, n) Then Throw New SqlErr(245, "Conversion failed when converting the varchar value '" & AsText(v) & "' to data type bit.")
                Return If(CDbl(n) <> 0, 1L, 0L)
            Case "float", "real", "decimal", "numeric", "money", "smallmoney"
                Dim n As Object = Nothing
                If Not ToNumber(v, n) Then Throw New SqlErr(8114, "Error converting data type varchar to " & baseType & ".")
                Dim d = CDbl(n)
                If baseType <> "float" AndAlso baseType <> "real" Then
                    Dim sc = 0
                    If p >= 0 Then
                        Dim parts = type.Substring(p + 1).TrimEnd(")"c).Split(","c)
                        If parts.Length > 1 Then Integer.TryParse(parts(1).Trim(), sc)
                    ElseIf baseType.EndsWith("money") Then
                        sc = 4
                    End If
                    d = Math.Round(d, sc, MidpointRounding.AwayFromZero)
                End If
                ' decimal, numeric and money results come back as a Double rounded to the scale,
                ' not as an exact decimal value as in SQL Server.
                Return d
            Case "datetime", "smalldatetime"
                Return DateTimeText(v, baseType = "smalldatetime")
            Case "date", "datetime2", "time"
                Dim d As Date
                ' Numbers are accepted here as days after 1900-01-01 for date, datetime2 and time
                ' too, whereas SQL Server refuses an explicit conversion from int to date.
                If Not ToDate(v, d) Then Throw New SqlErr(241, "Conversion failed when converting date and/or time from character string.")
                If baseType = "date" Then Return d.ToString("yyyy-MM-dd", Inv)
                ' time and datetime2 both give the full date and time text with three fractional
                ' digits, unlike SQL Server, where time has no date part and datetime2 defaults to
                ' seven digits.
                Return DateText(d)
            Case "varchar", "nvarchar", "char", "nchar", "text", "ntext", "sysname"
                Dim s As String
                Dim d As Date
                If TypeOf v Is String AndAlso style > 0 AndAlso ToDate(v, d) AndAlso Not IsNumericText(CStr(v)) Then
                    s = FormatDate(d, style)
                Else
                    s = AsText(v)
                End If
                If size < 0 AndAlso Not baseType.EndsWith("text") Then size = 30
                If size >= 0 AndAlso s.Length > size Then s = s.Substring(0, size)
                If (baseType = "char" OrElse baseType = "nchar") AndAlso size > 0 Then s = s.PadRight(size)
                Return s
        End Select
        Throw New SqlErr(243, "Type " & type & " is not a defined system type.")
    End Function

    Private Function IsNumericText(s As String) As Boolean
        Dim n As Object = Nothing
        Return ToNumber(s, n)
    End Function

    Public Function FormatDate(d As Date, style As Integer) As String
        Select Case style
            Case 111 : Return d.ToString("yyyy/MM/dd", Inv)
            Case 112 : Return d.ToString("yyyyMMdd", Inv)
            Case 102 : Return d.ToString("yyyy.MM.dd", Inv)
            Case 23 : Return d.ToString("yyyy-MM-dd", Inv)
            Case 108, 8 : Return d.ToString("HH:mm:ss", Inv)
            Case 120, 20 : Return d.ToString("yyyy-MM-dd HH:mm:ss", Inv)
            Case 121, 21 : Return d.ToString("yyyy-MM-dd HH:mm:ss.fff", Inv)
            Case 101 : Return d.ToString("MM/dd/yyyy", Inv)
            Case 103 : Return d.ToString("dd/MM/yyyy", Inv)
            Case 110 : Return d.ToString("MM-dd-yyyy", Inv)
            ' Unlisted styles, including valid SQL Server styles such as 104, fall back to this
            ' form. The day and hour are also not space-padded to two characters as in SQL
            ' Server's default style, which writes 'Jan  1 2024 12:00AM'.
            Case Else : Return d.ToString("MMM d yyyy h:mmtt", Inv)
        End Select
    End Function

    Public Function DatePartValue(part As String, d As Date) As Long
        Select Case part
            Case "year", "yy", "yyyy" : Return d.Year
            Case "quarter", "qq", "q" : Return (d.Month - 1) \ 3 + 1
            Case "month", "mm", "m" : Return d.Month
            Case "dayofyear", "dy", "y" : Return d.DayOfYear
            Case "day", "dd", "d" : Return d.Day
            Case "week", "wk", "ww" : Return Inv.Calendar.GetWeekOfYear(d, CalendarWeekRule.FirstDay, DayOfWeek.Sunday)
            Case "weekday", "dw", "w" : Return CInt(d.DayOfWeek) + 1
            Case "hour", "hh" : Return d.Hour
            Case "minute", "mi", "n" : Return d.Minute
            Case "second", "ss", "s" : Return d.Second
            Case "millisecond", "ms" : Return d.Millisecond
        End Select
        Throw New SqlErr(155, "'" & part & "' is not a recognized datepart option.")
    End Function

    Public Function DateAddValue(part As String, n As Double, d As Date) As Date
        ' CInt rounds a fractional number to the nearest integer, ties to even, so 1.7 adds 2
        ' units here where SQL Server's DATEADD truncates it to 1.
        Select Case part
            Case "year", "yy", "yyyy" : Return d.AddYears(CInt(n))
            Case "quarter", "qq", "q" : Return d.AddMonths(CInt(n) * 3)
            Case "month", "mm", "m" : Return d.AddMonths(CInt(n))
            Case "dayofyear", "dy", "y", "day", "dd", "d", "weekday", "dw", "w" : Return d.AddDays(CInt(n))
            Case "week", "wk", "ww" : Return d.AddDays(CInt(n) * 7)
            Case "hour", "hh" : Return d.AddHours(CInt(n))
            Case "minute", "mi", "n" : Return d.AddMinutes(CInt(n))
            Case "second", "ss", "s" : Return d.AddSeconds(CInt(n))
            Case "millisecond", "ms" : Return d.AddMilliseconds(CInt(n))
        End Select
        Throw New SqlErr(155, "'" & part & "' is not a recognized dateadd option.")
    End Function

    Public Function DateDiffValue(part As String, a As Date, b As Date) As Long
        Select Case part
            Case "year", "yy", "yyyy" : Return b.Year - a.Year
            Case "quarter", "qq", "q" : Return (b.Year - a.Year) * 4 + ((b.Month - 1) \ 3 - (a.Month - 1) \ 3)
            Case "month", "mm", "m" : Return (b.Year - a.Year) * 12 + b.Month - a.Month
            Case "dayofyear", "dy", "y", "day", "dd", "d" : Return CLng((b.Date - a.Date).TotalDays)
            Case "week", "wk", "ww" : Return CLng(Math.Floor((b.Date.AddDays(-CInt(b.DayOfWeek)) - a.Date.AddDays(-CInt(a.DayOfWeek))).TotalDays / 7))
            Case "hour", "hh" : Return CLng(Math.Floor((Trunc(b, 3) - Trunc(a, 3)).TotalHours))
            Case "minute", "mi", "n" : Return CLng(Math.Floor((Trunc(b, 2) - Trunc(a, 2)).TotalMinutes))
            Case "second", "ss", "s" : Return CLng(Math.Floor((Trunc(b, 1) - Trunc(a, 1)).TotalSeconds))
            Case "millisecond", "ms" : Return CLng((b - a).TotalMilliseconds)
        End Select
        Throw New SqlErr(155, "'" & part & "' is not a recognized datediff option.")
    End Function

    Private Function Trunc(d As Date, level As Integer) As Date
        Select Case level
            Case 1 : Return New Date(d.Year, d.Month, d.Day, d.Hour, d.Minute, d.Second)
            Case 2 : Return New Date(d.Year, d.Month, d.Day, d.Hour, d.Minute, 0)
            Case Else : Return New Date(d.Year, d.Month, d.Day, d.Hour, 0, 0)
        End Select
    End Function

    ' A value converted to datetime (or smalldatetime) as SQL Server converts it, in the form the
    ' stand-in stores datetime values in. '' is 1900-01-01; an eight-digit number is the yyyymmdd
    ' text that SQLite's numeric column affinity turned into a number.
    Public Function DateTimeText(v As Object, Optional small As Boolean = False) As String
        Dim d As Date
        Dim ok As Boolean
        Try
            If TypeOf v Is String AndAlso CStr(v).Trim() = "" Then
                d = New Date(1900, 1, 1) : ok = True
            ElseIf TypeOf v Is Long AndAlso CLng(v) >= 17530101 AndAlso CLng(v) <= 99991231 Then
                ok = Date.TryParseExact(CLng(v).ToString(Inv), "yyyyMMdd", Inv, DateTimeStyles.None, d)
            Else
                ok = ToDate(v, d)
            End If
        Catch ex As ArgumentException
            ok = False
        End Try
        If Not ok Then Throw New SqlErr(241, "Conversion failed when converting date and/or time from character string.")
        ' smalldatetime is limited here by year only, so dates late in 2079 pass, beyond SQL
        ' Server's smalldatetime range that ends in June 2079. datetime milliseconds are also kept
        ' exactly, not rounded to SQL Server's 1/300-second steps.
        If d.Year < 1753 OrElse (small AndAlso (d.Year < 1900 OrElse d.Year > 2079)) Then Throw New SqlErr(242, "The conversion of a varchar data type to a datetime data type resulted in an out-of-range value.")
        If small Then d = New Date(d.Year, d.Month, d.Day, d.Hour, d.Minute, 0).AddMinutes(If(d.Second * 1000 + d.Millisecond >= 29999, 1, 0))
        Return DateText(d)
    End Function

    Public Function NeedDate(v As Object) As Date
        Dim d As Date
        If Not ToDate(v, d) Then Throw New SqlErr(241, "Conversion failed when converting date and/or time from character string.")
        Return d
    End Function

    ' T-SQL system type ids (systypes.xtype) and sizes for a declared column type.
    Public Function TypeInfo(decl As String, ByRef xtype As Integer, ByRef length As Integer, ByRef prec As Integer, ByRef scale As Integer) As Boolean
        decl = If(decl, "").ToLowerInvariant().Trim()
        Dim baseType = decl, a1 = -1, a2 = -1
        Dim p = decl.IndexOf("("c)
        If p >= 0 Then
            baseType = decl.Substring(0, p).Trim()
            Dim parts = decl.Substring(p + 1).TrimEnd(")"c).Split(","c)
            If parts(0).Trim() = "max" Then a1 = -1 Else Integer.TryParse(parts(0).Trim(), a1)
            If a1 = -1 AndAlso (baseType = "nvarchar" OrElse baseType = "varchar" OrElse baseType = "varbinary") Then
                xtype = If(baseType = "nvarchar", 231, If(baseType = "varchar", 167, 165)) : length = -1 : prec = -1 : scale = 0
                Return True
            End If
            If parts.Length > 1 Then Integer.TryParse(parts(1).Trim(), a2)
        End If
        prec = 0 : scale = 0
        Select Case baseType
            Case "int", "integer" : xtype = 56 : length = 4 : prec = 10
            Case "bigint" : xtype = 127 : length = 8 : prec = 19
            Case "smallint" : xtype = 52 : length = 2 : prec = 5
            Case "tinyint" : xtype = 48 : length = 1 : prec = 3
            Case "bit" : xtype = 104 : length = 1 : prec = 1
            Case "float" : xtype = 62 : length = 8 : prec = 53
            Case "real" : xtype = 59 : length = 4 : prec = 24
            Case "decimal", "numeric"
                xtype = If(baseType = "decimal", 106, 108)
                prec = If(a1 > 0, a1, 18) : scale = If(a2 >= 0, a2, 0)
                length = If(prec <= 9, 5, If(prec <= 19, 9, If(prec <= 28, 13, 17)))
            Case "money" : xtype = 60 : length = 8 : prec = 19 : scale = 4
            Case "smallmoney" : xtype = 122 : length = 4 : prec = 10 : scale = 4
            Case "datetime" : xtype = 61 : length = 8 : prec = 23 : scale = 3
            Case "smalldatetime" : xtype = 58 : length = 4 : prec = 16
            Case "char" : xtype = 175 : length = If(a1 > 0, a1, 1) : prec = length
            Case "varchar" : xtype = 167 : length = If(a1 > 0, a1, If(p >= 0, -1, 1)) : prec = length
            Case "nchar" : xtype = 239 : length = If(a1 > 0, a1, 1) * 2 : prec = length \ 2
            Case "nvarchar" : xtype = 231 : length = If(a1 > 0, a1 * 2, If(p >= 0, -1, 2)) : prec = If(length > 0, length \ 2, -1)
            Case "text" : xtype = 35 : length = 16 : prec = 2147483647
            Case "ntext" : xtype = 99 : length = 16 : prec = 1073741823
            Case "uniqueidentifier" : xtype = 36 : length = 16
            Case "image" : xtype = 34 : length = 16
            Case "varbinary" : xtype = 165 : length = If(a1 > 0, a1, -1)
            Case "binary" : xtype = 173 : length = If(a1 > 0, a1, 1)
            Case "", "blob" : xtype = 231 : length = 8000 : prec = 4000
            Case Else : Return False
        End Select
        Return True
    End Function

    Public ReadOnly SysTypeRows As Object()() = {
        New Object() {"int", 56, 4, 10, 0}, New Object() {"bigint", 127, 8, 19, 0}, New Object() {"smallint", 52, 2, 5, 0},
        New Object() {"tinyint", 48, 1, 3, 0}, New Object() {"bit", 104, 1, 1, 0}, New Object() {"float", 62, 8, 53, 0},
        New Object() {"real", 59, 4, 24, 0}, New Object() {"decimal", 106, 17, 38, 38}, New Object() {"numeric", 108, 17, 38, 38},
        New Object() {"money", 60, 8, 19, 4}, New Object() {"smallmoney", 122, 4, 10, 4}, New Object() {"datetime", 61, 8, 23, 3},
        New Object() {"smalldatetime", 58, 4, 16, 0}, New Object() {"char", 175, 8000, 8000, 0}, New Object() {"varchar", 167, 8000, 8000, 0},
        New Object() {"nchar", 239, 8000, 4000, 0}, New Object() {"nvarchar", 231, 8000, 4000, 0}, New Object() {"text", 35, 16, 0, 0},
        New Object() {"ntext", 99, 16, 0, 0}, New Object() {"uniqueidentifier", 36, 16, 0, 0}, New Object() {"image", 34, 16, 0, 0},
        New Object() {"varbinary", 165, 8000, 8000, 0}, New Object() {"binary", 173, 8000, 8000, 0}, New Object() {"sysname", 231, 256, 128, 0}}
End Module

' ---------------- SQLite functions ----------------
' Base of the scalar functions: an error inside one is kept and raised by the executor after
' the statement, since exceptions must not cross SQLite's native callback.
Public MustInherit Class FnBase
    Inherits SqliteFunction
    <ThreadStatic> Public Shared PendingError As Exception
    Protected MustOverride Function Run(args() As Object) As Object
    Public Overrides Function Invoke(args() As Object) As Object
        Try
            Return Run(args)
        Catch ex As Exception
            If PendingError Is Nothing Then PendingError = ex
            Return DBNull.Value
        End Try
    End Function
End Class

<SqliteFunction(Name:="__add", Arguments:=2, FuncType:=FunctionType.Scalar)>
Public Class FnAdd
    Inherits FnBase
    Protected Overrides Function Run(args() As Object) As Object
        Dim a = args(0), b = args(1)
        If IsNull(a) OrElse IsNull(b) Then Return DBNull.Value
        Dim sa = TypeOf a Is String, sb = TypeOf b Is String
        If sa AndAlso sb Then Return CStr(a) & CStr(b)
        Dim na As Object = Nothing, nb As Object = Nothing
        If ToNumber(a, na) AndAlso ToNumber(b, nb) Then
            If TypeOf na Is Long AndAlso TypeOf nb Is Long Then Return CLng(na) + CLng(nb)
            Return CDbl(na) + CDbl(nb)
        End If
        Dim d As Date
        If sa AndAlso ToNumber(b, nb) AndAlso ToDate(a, d) Then Return DateText(d.AddDays(CDbl(nb)))
        If sb AndAlso ToNumber(a, na) AndAlso ToDate(b, d) Then Return DateText(d.AddDays(CDbl(na)))
        Throw New SqlErr(245, "Conversion failed when converting the varchar value '" & AsText(If(sa, a, b)) & "' to data type int.")
    End Function
End Class

<SqliteFunction(Name:="__len", Arguments:=1, FuncType:=FunctionType.Scalar)>
Public Class FnLen
    Inherits FnBase
    Protected Overrides Function Run(args() As Object) As Object
        If IsNull(args(0)) Then Return DBNull.Value
        Return CLng(AsText(args(0)).TrimEnd(" "c).Length)
    End Function
End Class

<SqliteFunction(Name:="__datalength", Arguments:=1, FuncType:=FunctionType.Scalar)>
Public Class FnDataLength
    Inherits FnBase
    Protected Overrides Function Run(args() As Object) As Object
        If IsNull(args(0)) Then Return DBNull.Value
        If TypeOf args(0) Is Byte() Then Return CLng(CType(args(0), Byte()).Length)
        ' Every character counts as two bytes here, varchar values included, where SQL Server
        ' counts one byte per varchar character.
        Return CLng(AsText(args(0)).Length * 2)
    End Function
End Class

<SqliteFunction(Name:="__charindex", Arguments:=-1, FuncType:=FunctionType.Scalar)>
Public Class FnCharIndex
    Inherits FnBase
    Protected Overrides Function Run(args() As Object) As Object
        If IsNull(args(0)) OrElse IsNull(args(1)) Then Return DBNull.Value
        Dim start = 0
        If args.Length > 2 AndAlso Not IsNull(args(2)) Then start = Math.Max(0, CInt(args(2)) - 1)
        Dim s = AsText(args(1))
        If start > s.Length Then Return 0L
        ' An empty search string gives position start+1 here, for example 1 for CHARINDEX('',
        ' 'abc'), where SQL Server returns 0.
        Return CLng(s.IndexOf(AsText(args(0)), start, StringComparison.OrdinalIgnoreCase) + 1)
    End Function
End Class

<SqliteFunction(Name:="__left", Arguments:=2, FuncType:=FunctionType.Scalar)>
Public Class FnLeft
    Inherits FnBase
    Protected Overrides Function Run(args() As Object) As Object
        If IsNull(args(0)) OrElse IsNull(args(1)) Then Return DBNull.Value
        Dim s = AsText(args(0)), n = CInt(args(1))
        If n < 0 Then Throw New SqlErr(536, "Invalid length parameter passed to the left function.")
        Return If(n >= s.Length, s, s.Substring(0, n))
    End Function
End Class

<SqliteFunction(Name:="__right", Arguments:=2, FuncType:=FunctionType.Scalar)>
Public Class FnRight
    Inherits FnBase
    Protected Overrides Function Run(args() As Object) As Object
        If IsNull(args(0)) OrElse IsNull(args(1)) Then Return DBNull.Value
        Dim s = AsText(args(0)), n = CInt(args(1))
        If n < 0 Then Throw New SqlErr(536, "Invalid length parameter passed to the right function.")
        Return If(n >= s.Length, s, s.Substring(s.Length - n))
    End Function
End Class

<SqliteFunction(Name:="__reverse", Arguments:=1, FuncType:=FunctionType.Scalar)>
Public Class FnReverse
    Inherits FnBase
    Protected Overrides Function Run(args() As Object) As Object
        If IsNull(args(0)) Then Return DBNull.Value
        Dim c = AsText(args(0)).ToCharArray() : Array.Reverse(c)
        Return New String(c)
    End Function
End Class

<SqliteFunction(Name:="__getdate", Arguments:=0, FuncType:=FunctionType.Scalar)>
Public Class FnGetDate
    Inherits FnBase
    Protected Overrides Function Run(args() As Object) As Object
        Return DateText(Date.Now)
    End Function
End Class

<SqliteFunction(Name:="__year", Arguments:=1, FuncType:=FunctionType.Scalar)>
Public Class FnYear
    Inherits FnBase
    Protected Overrides Function Run(args() As Object) As Object
        If IsNull(args(0)) Then Return DBNull.Value
        Return CLng(NeedDate(args(0)).Year)
    End Function
End Class

<SqliteFunction(Name:="__month", Arguments:=1, FuncType:=FunctionType.Scalar)>
Public Class FnMonth
    Inherits FnBase
    Protected Overrides Function Run(args() As Object) As Object
        If IsNull(args(0)) Then Return DBNull.Value
        Return CLng(NeedDate(args(0)).Month)
    End Function
End Class

<SqliteFunction(Name:="__day", Arguments:=1, FuncType:=FunctionType.Scalar)>
Public Class FnDay
    Inherits FnBase
    Protected Overrides Function Run(args() As Object) As Object
        If IsNull(args(0)) Then Return DBNull.Value
        Return CLng(NeedDate(args(0)).Day)
    End Function
End Class

<SqliteFunction(Name:="__datediff", Arguments:=3, FuncType:=FunctionType.Scalar)>
Public Class FnDateDiff
    Inherits FnBase
    Protected Overrides Function Run(args() As Object) As Object
        If IsNull(args(1)) OrElse IsNull(args(2)) Then Return DBNull.Value
        Return DateDiffValue(CStr(args(0)), NeedDate(args(1)), NeedDate(args(2)))
    End Function
End Class

<SqliteFunction(Name:="__dateadd", Arguments:=3, FuncType:=FunctionType.Scalar)>
Public Class FnDateAdd
    Inherits FnBase
    Protected Overrides Function Run(args() As Object) As Object
        If IsNull(args(1)) OrElse IsNull(args(2)) Then Return DBNull.Value
        Dim n As Object = Nothing
        If Not ToNumber(args(1), n) Then Throw New SqlErr(8116, "Argument data type is invalid for argument 2 of dateadd function.")
        Return DateText(DateAddValue(CStr(args(0)), CDbl(n), NeedDate(args(2))))
    End Function
End Class

<SqliteFunction(Name:="__datepart", Arguments:=2, FuncType:=FunctionType.Scalar)>
Public Class FnDatePart
    Inherits FnBase
    Protected Overrides Function Run(args() As Object) As Object
        If IsNull(args(1)) Then Return DBNull.Value
        Return DatePartValue(CStr(args(0)), NeedDate(args(1)))
    End Function
End Class

<SqliteFunction(Name:="__datename", Arguments:=2, FuncType:=FunctionType.Scalar)>
Public Class FnDateName
    Inherits FnBase
    Protected Overrides Function Run(args() As Object) As Object
        If IsNull(args(1)) Then Return DBNull.Value
        ' Every part is returned as its number in text, so month gives '1' rather than SQL
        ' Server's 'January', and weekday gives a digit rather than the day's name.
        Return DatePartValue(CStr(args(0)), NeedDate(args(1))).ToString()
    End Function
End Class

<SqliteFunction(Name:="__convert", Arguments:=-1, FuncType:=FunctionType.Scalar)>
Public Class FnConvert
    Inherits FnBase
    Protected Overrides Function Run(args() As Object) As Object
        Dim style = 0
        If args.Length > 2 AndAlso Not IsNull(args(2)) Then style = CInt(args(2))
        Return ConvertTo(CStr(args(0)), args(1), style)
    End Function
End Class

<SqliteFunction(Name:="__objid", Arguments:=2, FuncType:=FunctionType.Scalar)>
Public Class FnObjId
    Inherits FnBase
    Protected Overrides Function Run(args() As Object) As Object
        Return ObjId(CStr(args(0)), CStr(args(1)))
    End Function
End Class

<SqliteFunction(Name:="__objname", Arguments:=1, FuncType:=FunctionType.Scalar)>
Public Class FnObjName
    Inherits FnBase
    Protected Overrides Function Run(args() As Object) As Object
        If IsNull(args(0)) Then Return DBNull.Value
        Return ObjName(AsText(args(0)))
    End Function
End Class

<SqliteFunction(Name:="__objprop", Arguments:=2, FuncType:=FunctionType.Scalar)>
Public Class FnObjProp
    Inherits FnBase
    Protected Overrides Function Run(args() As Object) As Object
        If IsNull(args(0)) OrElse IsNull(args(1)) Then Return DBNull.Value
        Dim kind = CLng(args(0)) Mod 4
        Select Case AsText(args(1)).ToLowerInvariant()
            Case "isusertable", "istable" : Return If(kind = 1, 1L, 0L)
            Case "isview" : Return If(kind = 2, 1L, 0L)
            Case "isprocedure" : Return If(kind = 3, 1L, 0L)
            Case "istrigger", "isscalarfunction", "istablefunction", "issystemtable" : Return 0L
        End Select
        Return DBNull.Value
    End Function
End Class

<SqliteFunction(Name:="__xtype", Arguments:=1, FuncType:=FunctionType.Scalar)>
Public Class FnXType
    Inherits FnBase
    Protected Overrides Function Run(args() As Object) As Object
        Dim x, l, p, s As Integer
        If Not TypeInfo(AsText(args(0)), x, l, p, s) Then Return 231L
        Return CLng(x)
    End Function
End Class

<SqliteFunction(Name:="__typelen", Arguments:=1, FuncType:=FunctionType.Scalar)>
Public Class FnTypeLen
    Inherits FnBase
    Protected Overrides Function Run(args() As Object) As Object
        Dim x, l, p, s As Integer
        If Not TypeInfo(AsText(args(0)), x, l, p, s) Then Return 8000L
        Return CLng(l)
    End Function
End Class

<SqliteFunction(Name:="__typeprec", Arguments:=1, FuncType:=FunctionType.Scalar)>
Public Class FnTypePrec
    Inherits FnBase
    Protected Overrides Function Run(args() As Object) As Object
        Dim x, l, p, s As Integer
        If Not TypeInfo(AsText(args(0)), x, l, p, s) Then Return 4000L
        Return CLng(p)
    End Function
End Class

<SqliteFunction(Name:="__typescale", Arguments:=1, FuncType:=FunctionType.Scalar)>
Public Class FnTypeScale
    Inherits FnBase
    Protected Overrides Function Run(args() As Object) As Object
        Dim x, l, p, s As Integer
        If Not TypeInfo(AsText(args(0)), x, l, p, s) Then Return 0L
        Return CLng(s)
    End Function
End Class

<SqliteFunction(Name:="__space", Arguments:=1, FuncType:=FunctionType.Scalar)>
Public Class FnSpace
    Inherits FnBase
    Protected Overrides Function Run(args() As Object) As Object
        If IsNull(args(0)) Then Return DBNull.Value
        ' A negative count gives an empty string here, where SQL Server's SPACE returns NULL.
        Return New String(" "c, Math.Max(0, CInt(args(0))))
    End Function
End Class

<SqliteFunction(Name:="__replicate", Arguments:=2, FuncType:=FunctionType.Scalar)>
Public Class FnReplicate
    Inherits FnBase
    Protected Overrides Function Run(args() As Object) As Object
        If IsNull(args(0)) OrElse IsNull(args(1)) Then Return DBNull.Value
        ' A negative count gives an empty string here, where SQL Server's REPLICATE returns NULL.
        Return String.Concat(Enumerable.Repeat(AsText(args(0)), Math.Max(0, CInt(args(1)))))
    End Function
End Class

<SqliteFunction(Name:="__str", Arguments:=-1, FuncType:=FunctionType.Scalar)>
Public Class FnStr
    Inherits FnBase
    Protected Overrides Function Run(args() As Object) As Object
        If IsNull(args(0)) Then Return DBNull.Value
        Dim n As Object = Nothing
        If Not ToNumber(args(0), n) Then Throw New SqlErr(8114, "Error converting data type varchar to float.")
        Dim len = If(args.Length > 1, CInt(args(1)), 10)
        Dim dec = If(args.Length > 2, CInt(args(2)), 0)
        Dim s = Math.Round(CDbl(n), dec, MidpointRounding.AwayFromZero).ToString("F" & dec, Globalization.CultureInfo.InvariantCulture)
        Return If(s.Length > len, New String("*"c, len), s.PadLeft(len))
    End Function
End Class

<SqliteFunction(Name:="__newid", Arguments:=0, FuncType:=FunctionType.Scalar)>
Public Class FnNewId
    Inherits FnBase
    Protected Overrides Function Run(args() As Object) As Object
        Return Guid.NewGuid().ToString().ToUpperInvariant()
    End Function
End Class

<SqliteFunction(Name:="__isnumeric", Arguments:=1, FuncType:=FunctionType.Scalar)>
Public Class FnIsNumeric
    Inherits FnBase
    Protected Overrides Function Run(args() As Object) As Object
        Dim n As Object = Nothing
        ' Only text that Long or Double parsing accepts counts as numeric here, so '$' gives 0,
        ' where SQL Server's ISNUMERIC returns 1.
        Return If(Not IsNull(args(0)) AndAlso ToNumber(args(0), n), 1L, 0L)
    End Function
End Class

<SqliteFunction(Name:="__floor", Arguments:=1, FuncType:=FunctionType.Scalar)>
Public Class FnFloor
    Inherits FnBase
    Protected Overrides Function Run(args() As Object) As Object
        Dim n As Object = Nothing
        ' Text that is not a number gives NULL here, where SQL Server's FLOOR fails with a
        ' conversion error.
        If IsNull(args(0)) OrElse Not ToNumber(args(0), n) Then Return DBNull.Value
        Return If(TypeOf n Is Long, n, Math.Floor(CDbl(n)))
    End Function
End Class

<SqliteFunction(Name:="__ceiling", Arguments:=1, FuncType:=FunctionType.Scalar)>
Public Class FnCeiling
    Inherits FnBase
    Protected Overrides Function Run(args() As Object) As Object
        Dim n As Object = Nothing
        ' As with __floor, non-numeric text gives NULL instead of SQL Server's conversion error.
        If IsNull(args(0)) OrElse Not ToNumber(args(0), n) Then Return DBNull.Value
        Return If(TypeOf n Is Long, n, Math.Ceiling(CDbl(n)))
    End Function
End Class

' A character value compared with a number (the translator's __num(value, 'int' or 'float')): the
' text is converted to the number's type as SQL Server's type precedence does, '' giving 0 and
' text that is no number failing with error 245. Numbers, NULL and stored datetimes pass as they are.
<SqliteFunction(Name:="__num", Arguments:=2, FuncType:=FunctionType.Scalar)>
Public Class FnNum
    Inherits FnBase
    Protected Overrides Function Run(args() As Object) As Object
        If Not TypeOf args(0) Is String OrElse CStr(args(0)) Like "####-##-## ##:##:##.###" Then Return args(0)
        Return If(CStr(args(0)).Trim() = "", 0L, ConvertTo(CStr(args(1)), args(0), 0))
    End Function
End Class

' Text comparison as SQL Server's default collations do it: case-insensitive, trailing spaces ignored.
<SqliteFunction(Name:="SSCI", FuncType:=FunctionType.Collation)>
Public Class CollationSsci
    Inherits SqliteFunction
    Public Overrides Function Compare(a As String, b As String) As Integer
        ' Ordering follows uppercased code points, not the linguistic order of SQL Server's
        ' default collations.
        Return String.Compare(If(a, "").TrimEnd(" "c), If(b, "").TrimEnd(" "c), StringComparison.OrdinalIgnoreCase)
    End Function
End Class

' Value of a datetime column as stored: __dt(value, 'datetime' or 'smalldatetime') is the stored
' text, or NULL (error kept for the trigger's RAISE) when the value is no date.
<SqliteFunction(Name:="__dt", Arguments:=2, FuncType:=FunctionType.Scalar)>
Public Class FnDt
    Inherits SqliteFunction
    Public Overrides Function Invoke(args() As Object) As Object
        If IsNull(args(0)) Then Return DBNull.Value
        Try
            Return DateTimeText(args(0), AsText(args(1)) = "smalldatetime")
        Catch ex As Exception
            If FnBase.PendingError Is Nothing Then FnBase.PendingError = ex
            Return DBNull.Value
        End Try
    End Function
End Class

' Comparison of datetime columns as SQL Server does it: the text on the other side is converted
' to datetime, so '01/31/2024' meets the stored 2024-01-31 00:00:00.000. Text that is no date
' fails the statement with error 241.
<SqliteFunction(Name:="SSDT", FuncType:=FunctionType.Collation)>
Public Class CollationSsdt
    Inherits SqliteFunction
    Public Overrides Function Compare(a As String, b As String) As Integer
        If IsStored(a) AndAlso IsStored(b) Then Return String.CompareOrdinal(a, b)
        Try
            Return String.CompareOrdinal(DateTimeText(a), DateTimeText(b))
        Catch ex As Exception
            If FnBase.PendingError Is Nothing Then FnBase.PendingError = ex
            Return String.CompareOrdinal(a, b)
        End Try
    End Function

    Private Shared Function IsStored(s As String) As Boolean
        Return s IsNot Nothing AndAlso s.Length = 23 AndAlso s(4) = "-"c AndAlso s(10) = " "c
    End Function
End Class
