' Stand-in for Microsoft SQL Server (not the real thing): reads T-SQL text into tokens and
' statements, and translates the T-SQL that the suite's own statements use into SQLite SQL.
Imports System.Text

Public Enum TK
    Word
    QName
    Str
    Num
    Var
    Op
    Group
    Raw
End Enum

Public Class Tok
    Public Kind As TK
    Public Text As String
    Public Children As List(Of Tok)

    Public Sub New(kind As TK, text As String, Optional children As List(Of Tok) = Nothing)
        Me.Kind = kind : Me.Text = text : Me.Children = children
    End Sub

    Public Function IsW(ParamArray words As String()) As Boolean
        If Kind <> TK.Word Then Return False
        For Each word In words
            If String.Equals(Text, word, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function

    Public Function IsOp(s As String) As Boolean
        Return Kind = TK.Op AndAlso Text = s
    End Function

    ' A name (plain or bracketed) - its text without quoting.
    Public ReadOnly Property IsName As Boolean
        Get
            Return Kind = TK.Word OrElse Kind = TK.QName
        End Get
    End Property

    Public Shared Function W(s As String) As Tok
        Return New Tok(TK.Word, s)
    End Function
    Public Shared Function O(s As String) As Tok
        Return New Tok(TK.Op, s)
    End Function
    Public Shared Function Raw(s As String) As Tok
        Return New Tok(TK.Raw, s)
    End Function
    Public Shared Function G(items As List(Of Tok)) As Tok
        Return New Tok(TK.Group, "(", items)
    End Function
    Public Shared Function S(v As String) As Tok
        Return New Tok(TK.Str, v)
    End Function
End Class

Public Module Lexer
    ' Splits T-SQL text into tokens, with ( ... ) nested into Group tokens.
    Public Function Tokenize(sql As String) As List(Of Tok)
        Dim flat As New List(Of Tok)
        Dim i = 0, n = sql.Length
        While i < n
            Dim c = sql(i)
            If Char.IsWhiteSpace(c) OrElse c = ChrW(2) Then
                i += 1
            ElseIf c = "-"c AndAlso i + 1 < n AndAlso sql(i + 1) = "-"c Then
                While i < n AndAlso sql(i) <> vbLf(0) : i += 1 : End While
            ElseIf c = "/"c AndAlso i + 1 < n AndAlso sql(i + 1) = "*"c Then
                Dim e = sql.IndexOf("*/", i + 2)
                i = If(e < 0, n, e + 2)
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso i + 1 < n AndAlso sql(i + 1) = "'"c) Then
                If c <> "'"c Then i += 1
                Dim sb As New StringBuilder()
                i += 1
                Do
                    If i >= n Then Throw New SqlErr(105, "Unclosed quotation mark after the character string '" & sb.ToString() & "'.")
                    If sql(i) = "'"c Then
                        If i + 1 < n AndAlso sql(i + 1) = "'"c Then
                            sb.Append("'"c) : i += 2
                        Else
                            i += 1 : Exit Do
                        End If
                    Else
                        sb.Append(sql(i)) : i += 1
                    End If
                Loop
                flat.Add(New Tok(TK.Str, sb.ToString()))
            ElseIf c = "["c OrElse c = """"c Then
                Dim close = If(c = "["c, "]"c, """"c)
                Dim sb As New StringBuilder()
                i += 1
                Do
                    If i >= n Then Throw New SqlErr(105, "Unclosed quotation mark before the character string '" & sb.ToString() & "'.")
                    If sql(i) = close Then
                        If i + 1 < n AndAlso sql(i + 1) = close Then
                            sb.Append(close) : i += 2
                        Else
                            i += 1 : Exit Do
                        End If
                    Else
                        sb.Append(sql(i)) : i += 1
                    End If
                Loop
                flat.Add(New Tok(TK.QName, sb.ToString()))
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < n AndAlso Char.IsDigit(sql(i + 1))) Then
                Dim st = i
                If c = "0"c AndAlso i + 1 < n AndAlso (sql(i + 1) = "x"c OrElse sql(i + 1) = "X"c) Then
                    i += 2
                    While i < n AndAlso Uri.IsHexDigit(sql(i)) : i += 1 : End While
                Else
                    While i < n AndAlso (Char.IsDigit(sql(i)) OrElse sql(i) = "."c) : i += 1 : End While
                    If i < n AndAlso (sql(i) = "e"c OrElse sql(i) = "E"c) AndAlso i + 1 < n AndAlso (Char.IsDigit(sql(i + 1)) OrElse sql(i + 1) = "-"c OrElse sql(i + 1) = "+"c) Then
                        i += 2
                        While i < n AndAlso Char.IsDigit(sql(i)) : i += 1 : End While
                    End If
                End If
                flat.Add(New Tok(TK.Num, sql.Substring(st, i - st)))
            ElseIf c = "@"c Then
                Dim st = i
                i += 1
                If i < n AndAlso sql(i) = "@"c Then i += 1
                While i < n AndAlso IsWordChar(sql(i)) : i += 1 : End While
                flat.Add(New Tok(TK.Var, sql.Substring(st, i - st)))
            ElseIf IsWordStart(c) Then
                Dim st = i
                While i < n AndAlso IsWordChar(sql(i)) : i += 1 : End While
                flat.Add(New Tok(TK.Word, sql.Substring(st, i - st)))
            Else
                Dim two = If(i + 1 < n, sql.Substring(i, 2), "")
                If two = "<>" OrElse two = "!=" OrElse two = "<=" OrElse two = ">=" OrElse two = "!<" OrElse two = "!>" OrElse two = "+=" OrElse two = "-=" OrElse two = "||" Then
                    flat.Add(Tok.O(two)) : i += 2
                Else
                    flat.Add(Tok.O(c.ToString())) : i += 1
                End If
            End If
        End While
        Dim pos = 0
        Return Nest(flat, pos, False)
    End Function

    Private Function Nest(flat As List(Of Tok), ByRef pos As Integer, inner As Boolean) As List(Of Tok)
        Dim list As New List(Of Tok)
        While pos < flat.Count
            Dim t = flat(pos)
            pos += 1
            If t.IsOp("(") Then
                list.Add(Tok.G(Nest(flat, pos, True)))
            ElseIf t.IsOp(")") Then
                If Not inner Then Throw New SqlErr(102, "Incorrect syntax near ')'.")
                Return list
            Else
                list.Add(t)
            End If
        End While
        If inner Then Throw New SqlErr(102, "Incorrect syntax near '('.")
        Return list
    End Function

    Private Function IsWordStart(c As Char) As Boolean
        Return Char.IsLetter(c) OrElse c = "_"c OrElse c = "#"c
    End Function
    Private Function IsWordChar(c As Char) As Boolean
        Return Char.IsLetterOrDigit(c) OrElse c = "_"c OrElse c = "#"c OrElse c = "$"c OrElse c = "@"c
    End Function

    ' Splits a token list at top-level commas.
    Public Function SplitCommas(list As List(Of Tok)) As List(Of List(Of Tok))
        Dim res As New List(Of List(Of Tok))
        Dim cur As New List(Of Tok)
        For Each t In list
            If t.IsOp(",") Then
                res.Add(cur) : cur = New List(Of Tok)
            Else
                cur.Add(t)
            End If
        Next
        res.Add(cur)
        Return res
    End Function

    Public Function QuoteName(s As String) As String
        Return """" & s.Replace("""", """""") & """"
    End Function

    Public Function QuoteStr(s As String) As String
        Return "'" & s.Replace("'", "''") & "'"
    End Function
End Module

' ---------------- statements ----------------
Public MustInherit Class Stmt
End Class

Public Class SimpleStmt
    Inherits Stmt
    Public Tokens As List(Of Tok)
    Public ReadOnly Property First As Tok
        Get
            Return Tokens(0)
        End Get
    End Property
End Class

Public Class IfStmt
    Inherits Stmt
    Public Cond As List(Of Tok)
    Public ThenPart As Stmt
    Public ElsePart As Stmt
End Class

Public Class WhileStmt
    Inherits Stmt
    Public Cond As List(Of Tok)
    Public Body As Stmt
End Class

Public Class BlockStmt
    Inherits Stmt
    Public Items As New List(Of Stmt)
End Class

Public Module Parser
    Private ReadOnly StartWords As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "select", "insert", "update", "delete", "create", "drop", "alter", "declare", "set", "if", "begin", "end",
        "else", "use", "exec", "execute", "print", "truncate", "commit", "rollback", "return", "while", "go", "save", "break", "continue", "raiserror", "grant"}

    Public Function IsStartWord(word As String) As Boolean
        Return StartWords.Contains(word)
    End Function

    Public Function ParseBatch(tokens As List(Of Tok)) As List(Of Stmt)
        Dim i = 0
        Return ParseList(tokens, i, False)
    End Function

    Private Function ParseList(t As List(Of Tok), ByRef i As Integer, untilEnd As Boolean) As List(Of Stmt)
        Dim list As New List(Of Stmt)
        While i < t.Count
            If t(i).IsOp(";") Then
                i += 1
            ElseIf untilEnd AndAlso t(i).IsW("end") Then
                i += 1
                Return list
            Else
                list.Add(ParseStmt(t, i))
            End If
        End While
        If untilEnd Then Throw New SqlErr(102, "Incorrect syntax near 'BEGIN': END expected.")
        Return list
    End Function

    Private Function ParseStmt(t As List(Of Tok), ByRef i As Integer) As Stmt
        Dim f = t(i)
        If f.IsW("if") OrElse f.IsW("while") Then
            i += 1
            Dim cond As New List(Of Tok)
            While i < t.Count AndAlso Not (t(i).Kind = TK.Word AndAlso StartWords.Contains(t(i).Text) AndAlso Not (t(i).IsW("select") AndAlso cond.Count > 0 AndAlso cond(cond.Count - 1).IsOp("=")))
                cond.Add(t(i)) : i += 1
            End While
            If cond.Count = 0 OrElse i >= t.Count Then Throw New SqlErr(102, "Incorrect syntax near '" & f.Text & "'.")
            Dim body = ParseStmt(t, i)
            If f.IsW("while") Then Return New WhileStmt With {.Cond = cond, .Body = body}
            Dim r As New IfStmt With {.Cond = cond, .ThenPart = body}
            While i < t.Count AndAlso t(i).IsOp(";") : i += 1 : End While
            If i < t.Count AndAlso t(i).IsW("else") Then
                i += 1
                If i >= t.Count Then Throw New SqlErr(102, "Incorrect syntax near 'else'.")
                r.ElsePart = ParseStmt(t, i)
            End If
            Return r
        End If
        If f.IsW("begin") AndAlso Not (i + 1 < t.Count AndAlso t(i + 1).IsW("tran", "transaction", "distributed")) Then
            i += 1
            Dim b As New BlockStmt()
            b.Items = ParseList(t, i, True)
            Return b
        End If
        If f.IsW("else", "end") Then Throw New SqlErr(156, "Incorrect syntax near the keyword '" & f.Text & "'.")
        ' simple statement
        Dim st As New SimpleStmt With {.Tokens = New List(Of Tok)}
        st.Tokens.Add(f)
        i += 1
        Dim kind = f.Text.ToLowerInvariant()
        Dim caseDepth = 0
        Dim seenValues = False, seenSelect = False, seenSet = False
        Dim rest = (kind = "create" OrElse kind = "alter") AndAlso i < t.Count AndAlso t(i).IsW("view", "procedure", "proc", "function", "trigger")
        While i < t.Count
            Dim x = t(i)
            If Not rest Then
                If x.IsOp(";") Then Exit While
                If x.IsW("case") Then caseDepth += 1
                If x.IsW("end") Then
                    If caseDepth = 0 Then Exit While
                    caseDepth -= 1
                ElseIf caseDepth = 0 AndAlso x.Kind = TK.Word AndAlso StartWords.Contains(x.Text) Then
                    Dim prev = st.Tokens(st.Tokens.Count - 1)
                    Dim part = False
                    If x.IsW("select") Then
                        If prev.IsW("union", "all", "except", "intersect") Then part = True
                        If kind = "insert" AndAlso Not seenValues AndAlso Not seenSelect Then part = True
                        seenSelect = seenSelect OrElse part
                    ElseIf x.IsW("set") Then
                        If kind = "update" AndAlso Not seenSet Then part = True : seenSet = True
                    ElseIf x.IsW("drop", "alter") AndAlso kind = "alter" AndAlso i + 1 < t.Count AndAlso t(i + 1).IsW("column", "constraint") Then
                        part = True
                    ElseIf x.IsW("if") AndAlso kind = "drop" AndAlso i + 1 < t.Count AndAlso t(i + 1).IsW("exists") Then
                        part = True
                    ElseIf x.IsW("insert", "update", "delete") AndAlso prev.IsW("on", "for", ",") Then
                        part = True
                    End If
                    If Not part Then Exit While
                End If
                If x.IsW("values") Then seenValues = True
            End If
            st.Tokens.Add(x)
            i += 1
        End While
        Return st
    End Function
End Module

' Translates token lists into SQLite SQL for one statement. UsedVars collects the @variables
' the text refers to, so that the executor can bind them as parameters.
Public Class Translator
    Private ReadOnly session As SqlSession
    Public ReadOnly UsedVars As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

    Public Sub New(session As SqlSession)
        Me.session = session
    End Sub

    Private Shared ReadOnly SysNames As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "sysdatabases", "sysobjects", "syscolumns", "systypes", "sys_objects"}

    Private Shared ReadOnly Boundary As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "and", "or", "not", "when", "then", "else", "end", "case", "as", "from", "where", "on", "like", "in", "between",
        "is", "select", "set", "values", "by", "order", "group", "having", "join", "inner", "left", "right", "outer",
        "cross", "full", "union", "all", "distinct", "into", "exists", "escape", "collate", "limit", "asc", "desc", "top",
        "update", "delete", "insert", "with", "over", "partition"}

    Public Function Sql(tokens As List(Of Tok)) As String
        Return Render(Translate(tokens))
    End Function

    ' ---------- rendering ----------
    Public Function Render(list As List(Of Tok)) As String
        Dim sb As New StringBuilder()
        Dim prevDot = True
        For Each t In list
            Dim isDot = t.IsOp(".")
            If Not prevDot AndAlso Not isDot AndAlso sb.Length > 0 Then sb.Append(" "c)
            Select Case t.Kind
                Case TK.Word
                    If t.Text.StartsWith("#") Then sb.Append(QuoteName(t.Text)) Else sb.Append(t.Text)
                Case TK.QName : sb.Append(QuoteName(t.Text))
                Case TK.Str : sb.Append(QuoteStr(t.Text))
                Case TK.Num, TK.Op, TK.Raw : sb.Append(t.Text)
                Case TK.Var
                    Dim name = t.Text.Substring(1)
                    If Not session.HasVar(name) Then Throw New SqlErr(137, "Must declare the scalar variable """ & t.Text & """.")
                    UsedVars.Add(name)
                    sb.Append("@" & name)
                Case TK.Group
                    sb.Append("(").Append(Render(t.Children)).Append(")")
            End Select
            prevDot = isDot
        Next
        Return sb.ToString()
    End Function

    ' ---------- translation passes ----------
    Public Function Translate(input As List(Of Tok), Optional inner As Boolean = False) As List(Of Tok)
        Dim list As New List(Of Tok)
        For Each t In input
            If t.Kind = TK.Group Then list.Add(Tok.G(Translate(t.Children, True))) Else list.Add(t)
        Next
        list = Names(list)
        list = Functions(list)
        list = Top(list)
        list = Plus(list)
        list = Compare(list, inner)
        Return list
    End Function

    Private Function Names(l As List(Of Tok)) As List(Of Tok)
        Dim r As New List(Of Tok)
        Dim i = 0
        While i < l.Count
            Dim t = l(i)
            Dim nx = Function(k As Integer) If(i + k < l.Count, l(i + k), Nothing)
            If t.IsName AndAlso nx(1) IsNot Nothing AndAlso nx(1).IsOp(".") AndAlso nx(2) IsNot Nothing AndAlso nx(2).IsOp(".") AndAlso nx(3) IsNot Nothing AndAlso nx(3).IsName Then
                r.AddRange(DbRef(t.Text, nx(3)))
                i += 4
            ElseIf t.IsName AndAlso nx(1) IsNot Nothing AndAlso nx(1).IsOp(".") AndAlso nx(2) IsNot Nothing AndAlso (nx(2).IsW("dbo") OrElse (nx(2).Kind = TK.QName AndAlso nx(2).Text.ToLower() = "dbo")) AndAlso nx(3) IsNot Nothing AndAlso nx(3).IsOp(".") AndAlso nx(4) IsNot Nothing AndAlso nx(4).IsName Then
                r.AddRange(DbRef(t.Text, nx(4)))
                i += 5
            ElseIf (t.IsW("dbo") OrElse (t.Kind = TK.QName AndAlso t.Text.ToLower() = "dbo")) AndAlso nx(1) IsNot Nothing AndAlso nx(1).IsOp(".") AndAlso nx(2) IsNot Nothing AndAlso nx(2).IsName Then
                i += 2
            ElseIf t.IsW("sys") AndAlso nx(1) IsNot Nothing AndAlso nx(1).IsOp(".") AndAlso nx(2) IsNot Nothing AndAlso nx(2).IsName Then
                Dim n = nx(2).Text.ToLowerInvariant()
                r.Add(Tok.W(If(n = "objects", "sys_objects", If(n = "databases", "sysdatabases", "sys_" & n))))
                i += 3
            Else
                r.Add(t)
                i += 1
            End If
        End While
        Return r
    End Function

    Private Function DbRef(db As String, obj As Tok) As List(Of Tok)
        Dim r As New List(Of Tok)
        If String.Equals(db, session.DatabaseName, StringComparison.OrdinalIgnoreCase) OrElse SysNames.Contains(obj.Text) Then
            r.Add(obj)
        Else
            r.Add(New Tok(TK.QName, session.Attach(db)))
            r.Add(Tok.O("."))
            r.Add(obj)
        End If
        Return r
    End Function

    Private Function ArgSql(args As List(Of Tok)) As String
        Return Render(args)
    End Function

    Private Function Functions(l As List(Of Tok)) As List(Of Tok)
        Dim r As New List(Of Tok)
        Dim i = 0
        While i < l.Count
            Dim t = l(i)
            Dim g = If(i + 1 < l.Count AndAlso l(i + 1).Kind = TK.Group, l(i + 1), Nothing)
            If t.Kind = TK.Var AndAlso t.Text.StartsWith("@@") Then
                r.Add(Tok.Raw(session.GlobalVar(t.Text.Substring(2))))
                i += 1 : Continue While
            End If
            If t.IsW("current_timestamp") Then
                r.Add(Tok.Raw("__getdate()")) : i += 1 : Continue While
            End If
            If t.Kind <> TK.Word OrElse g Is Nothing OrElse (r.Count > 0 AndAlso r(r.Count - 1).IsOp(".")) Then
                r.Add(t) : i += 1 : Continue While
            End If
            Dim args = SplitCommas(g.Children)
            Dim name = t.Text.ToLowerInvariant()
            Dim repl As Tok = Nothing
            Select Case name
                Case "isnull" : repl = Tok.W("ifnull")
                Case "len" : repl = Tok.W("__len")
                ' GETUTCDATE becomes the same call as GETDATE here, while SQL Server returns the
                ' UTC time for it.
                Case "getdate", "getutcdate", "sysdatetime" : repl = Tok.W("__getdate")
                Case "charindex" : repl = Tok.W("__charindex")
                Case "substring" : repl = Tok.W("substr")
                Case "left" : repl = Tok.W("__left")
                Case "right" : repl = Tok.W("__right")
                Case "reverse" : repl = Tok.W("__reverse")
                Case "year", "month", "day" : repl = Tok.W("__" & name)
                Case "space" : repl = Tok.W("__space")
                Case "replicate" : repl = Tok.W("__replicate")
                Case "str" : repl = Tok.W("__str")
                Case "newid" : repl = Tok.W("__newid")
                Case "isnumeric" : repl = Tok.W("__isnumeric")
                Case "nchar" : repl = Tok.W("char")
                Case "count_big" : repl = Tok.W("count")
                Case "datalength" : repl = Tok.W("__datalength")
                Case "objectproperty" : repl = Tok.W("__objprop")
                Case "ceiling" : repl = Tok.W("__ceiling")
                Case "floor" : repl = Tok.W("__floor")
                Case "datediff", "dateadd", "datepart", "datename"
                    If args.Count > 0 AndAlso args(0).Count = 1 AndAlso args(0)(0).Kind = TK.Word Then
                        r.Add(Tok.Raw("__" & name & "(" & QuoteStr(args(0)(0).Text.ToLowerInvariant()) & If(args.Count > 1, ", " & String.Join(", ", args.Skip(1).Select(Function(a) ArgSql(a))), "") & ")"))
                        i += 2 : Continue While
                    End If
                Case "convert"
                    If args.Count >= 2 Then
                        r.Add(Tok.Raw("__convert(" & QuoteStr(TypeText(args(0))) & ", " & String.Join(", ", args.Skip(1).Select(Function(a) ArgSql(a))) & ")"))
                        i += 2 : Continue While
                    End If
                Case "cast"
                    Dim k = g.Children.FindLastIndex(Function(x) x.IsW("as"))
                    If k > 0 Then
                        r.Add(Tok.Raw("__convert(" & QuoteStr(TypeText(g.Children.Skip(k + 1).ToList())) & ", " & ArgSql(g.Children.Take(k).ToList()) & ")"))
                        i += 2 : Continue While
                    End If
                Case "object_id"
                    If args.Count >= 1 Then
                        If args(0).Count = 1 AndAlso args(0)(0).Kind = TK.Str Then
                            r.Add(Tok.Raw("(select id from sysobjects where name = " & QuoteStr(SqlFunctions.ObjName(args(0)(0).Text)) & ")"))
                        Else
                            r.Add(Tok.Raw("(select __o.id from sysobjects __o where __o.name = __objname(" & ArgSql(args(0)) & "))"))
                        End If
                        i += 2 : Continue While
                    End If
                Case "columnproperty"
                    If args.Count = 3 Then
                        Dim prop = If(args(2).Count = 1 AndAlso args(2)(0).Kind = TK.Str, args(2)(0).Text.ToLowerInvariant(), "")
                        Dim col = If(prop = "isidentity", "__c.colstat", If(prop = "allowsnull", "__c.isnullable", If(prop = "precision", "__c.prec", If(prop = "scale", "__c.scale", "NULL"))))
                        r.Add(Tok.Raw("(select " & col & " from syscolumns __c where __c.id = (" & ArgSql(args(0)) & ") and __c.name = (" & ArgSql(args(1)) & "))"))
                        i += 2 : Continue While
                    End If
                Case "ident_seed", "ident_incr"
                    If args.Count = 1 Then
                        r.Add(Tok.Raw("(select __i." & If(name = "ident_seed", "seed", "incr") & " from main.__identity __i where __i.tbl = __objname(" & ArgSql(args(0)) & "))"))
                        i += 2 : Continue While
                    End If
                Case "db_name"
                    ' The argument is dropped, so DB_NAME(id) still gives the current database.
                    ' SQL Server returns the name of the database with that id.
                    r.Add(Tok.S(session.DatabaseName)) : i += 2 : Continue While
                Case "user_name", "suser_sname", "suser_name", "current_user"
                    ' Any argument is dropped and the result is always 'dbo', while SQL Server
                    ' returns the name of the given or current user or login. Bare CURRENT_USER,
                    ' the form SQL Server uses, is not rewritten, because only a word followed by
                    ' a parenthesised group reaches this Select.
                    r.Add(Tok.S("dbo")) : i += 2 : Continue While
                Case "host_name"
                    r.Add(Tok.S(Environment.MachineName)) : i += 2 : Continue While
                Case "scope_identity", "ident_current"
                    ' Both give this session's last identity value, and the table argument of
                    ' IDENT_CURRENT is dropped. SQL Server limits SCOPE_IDENTITY to the current
                    ' scope and makes IDENT_CURRENT return the last value for the named table from
                    ' any session.
                    r.Add(Tok.Raw(session.GlobalVar("identity"))) : i += 2 : Continue While
            End Select
            r.Add(If(repl, t))
            i += 1
        End While
        Return r
    End Function

    ' The text of a type such as nvarchar(50) or decimal(18,2), lower case.
    Public Function TypeText(toks As List(Of Tok)) As String
        Dim sb As New StringBuilder()
        For Each t In toks
            If t.Kind = TK.Group Then
                sb.Append("(").Append(String.Join(",", t.Children.Where(Function(x) Not x.IsOp(",")).Select(Function(x) x.Text))).Append(")")
            Else
                If sb.Length > 0 Then sb.Append(" ")
                sb.Append(t.Text)
            End If
        Next
        Return sb.ToString().ToLowerInvariant()
    End Function

    Private Function Top(l As List(Of Tok)) As List(Of Tok)
        Dim k = -1
        For j = 1 To l.Count - 1
            ' Only a TOP directly after SELECT or SELECT DISTINCT becomes LIMIT. TOP in DELETE,
            ' UPDATE or INSERT, and WITH TIES, pass through unchanged, while SQL Server accepts
            ' all of them.
            If l(j).IsW("top") AndAlso (l(j - 1).IsW("select") OrElse (l(j - 1).IsW("distinct") AndAlso j >= 2 AndAlso l(j - 2).IsW("select"))) Then k = j : Exit For
        Next
        If k < 0 Then Return l
        If k + 1 >= l.Count Then Throw New SqlErr(102, "Incorrect syntax near 'top'.")
        Dim nTok = l(k + 1)
        Dim limit As String
        If nTok.Kind = TK.Num Then
            limit = nTok.Text
        ElseIf nTok.Kind = TK.Group Then
            limit = "(" & Render(nTok.Children) & ")"
        ElseIf nTok.Kind = TK.Raw OrElse nTok.Kind = TK.Var Then
            limit = Render(New List(Of Tok) From {nTok})
        Else
            Throw New SqlErr(102, "Incorrect syntax near '" & nTok.Text & "'.")
        End If
        Dim cut = 2
        If k + 2 < l.Count AndAlso l(k + 2).IsW("percent") Then
            ' Only TOP 100 PERCENT is accepted, and it just drops the limit. SQL Server takes any
            ' percentage from 0 to 100.
            If limit <> "100" Then Throw New SqlErr(40000, "TOP ... PERCENT is not supported by the SQL Server stand-in.")
            limit = Nothing
            cut = 3
        End If
        If k + cut < l.Count AndAlso l(k + cut).IsW("distinct") Then Throw New SqlErr(156, "Incorrect syntax near the keyword 'distinct'.")
        Dim r As New List(Of Tok)(l)
        r.RemoveRange(k, cut)
        Dim e = r.FindIndex(k, Function(x) x.IsW("union", "except", "intersect"))
        If e < 0 Then e = r.Count
        If limit IsNot Nothing Then r.InsertRange(e, {Tok.W("limit"), Tok.Raw(limit)})
        Return Top(r)
    End Function

    ' Rewrites a + b into __add(a, b), which concatenates strings and adds numbers as SQL Server does.
    Private Function Plus(l As List(Of Tok)) As List(Of Tok)
        If Not l.Any(Function(x) x.IsOp("+")) Then Return l
        Dim r As New List(Of Tok)
        Dim i = 0
        While i < l.Count
            If IsBoundary(l(i)) Then
                r.Add(l(i)) : i += 1 : Continue While
            End If
            Dim st = i
            i += 1
            While i < l.Count AndAlso Not IsBoundary(l(i)) AndAlso Not (IsValue(l(i - 1)) AndAlso IsValue(l(i)) AndAlso Not (l(i - 1).Kind = TK.Word AndAlso l(i).Kind = TK.Group))
                i += 1
            End While
            r.AddRange(RewriteRun(l.GetRange(st, i - st)))
        End While
        Return r
    End Function

    ' A character value compared with a number is converted to the number's type, as SQL Server's
    ' data type precedence does (SQLite would compare the number as text): the side facing a
    ' numeric literal becomes __num(side, 'int' or 'float'). An = that assigns (set x = 1,
    ' select x = 1) is left alone: only one after where, and, or, on, when, having, not or an
    ' opening parenthesis compares.
    Private Function Compare(l As List(Of Tok), inner As Boolean) As List(Of Tok)
        Dim r As New List(Of Tok)(l)
        Dim stops = Function(x As Tok, y As Tok) IsBoundary(x) OrElse IsBoundary(y) OrElse (IsValue(x) AndAlso IsValue(y) AndAlso Not (x.Kind = TK.Word AndAlso y.Kind = TK.Group))
        Dim isNum = Function(run As List(Of Tok)) run.Count > 0 AndAlso run(run.Count - 1).Kind = TK.Num AndAlso Not run(run.Count - 1).Text.StartsWith("0x", StringComparison.OrdinalIgnoreCase) AndAlso (run.Count = 1 OrElse (run.Count = 2 AndAlso (run(0).IsOp("-") OrElse run(0).IsOp("+"))))
        Dim j = 1
        While j < r.Count - 1
            j += 1
            If r(j - 1).Kind <> TK.Op OrElse Not {"=", "<>", "!=", "<", ">", "<=", ">="}.Contains(r(j - 1).Text) OrElse IsBoundary(r(j - 2)) OrElse IsBoundary(r(j)) Then Continue While
            Dim op = j - 1, a = op - 1, b = op + 1
            While a > 0 AndAlso Not stops(r(a - 1), r(a)) : a -= 1 : End While
            While b < r.Count - 1 AndAlso Not stops(r(b), r(b + 1)) : b += 1 : End While
            If r(op).Text = "=" AndAlso Not If(a = 0, inner, r(a - 1).IsW("where", "and", "or", "on", "when", "having", "not")) Then Continue While
            Dim left = r.GetRange(a, op - a), right = r.GetRange(op + 1, b - op)
            If isNum(left) = isNum(right) Then Continue While
            Dim numLeft = isNum(left), num = If(numLeft, left, right), other = If(numLeft, right, left), st = If(numLeft, op + 1, a)
            r.RemoveRange(st, other.Count)
            other.AddRange({Tok.O(","), Tok.S(If(num.Last().Text.IndexOfAny({"."c, "e"c, "E"c}) >= 0, "float", "int"))})
            r.InsertRange(st, {Tok.W("__num"), Tok.G(other)})
            j = st + If(numLeft, 2, 3 + num.Count)
        End While
        Return r
    End Function

    ' Two values side by side (no operator between) mean an alias follows: 'x' + 'y' alias
    Private Shared Function IsValue(t As Tok) As Boolean
        Return t.Kind <> TK.Op
    End Function

    Private Function IsBoundary(t As Tok) As Boolean
        If t.Kind = TK.Word Then Return Boundary.Contains(t.Text)
        If t.Kind = TK.Op Then Return t.Text = "," OrElse t.Text = "=" OrElse t.Text = "<>" OrElse t.Text = "!=" OrElse t.Text = "<" OrElse t.Text = ">" OrElse t.Text = "<=" OrElse t.Text = ">=" OrElse t.Text = ";" OrElse t.Text = "!<" OrElse t.Text = "!>"
        Return False
    End Function

    Private Function RewriteRun(run As List(Of Tok)) As List(Of Tok)
        Dim ops As New List(Of Integer)
        For j = 1 To run.Count - 1
            If (run(j).IsOp("+") OrElse run(j).IsOp("-")) AndAlso run(j - 1).Kind <> TK.Op Then ops.Add(j)
        Next
        If Not ops.Any(Function(j) run(j).IsOp("+")) Then Return run
        Dim acc = run.GetRange(0, ops(0))
        For k = 0 To ops.Count - 1
            Dim st = ops(k) + 1
            Dim en = If(k + 1 < ops.Count, ops(k + 1), run.Count)
            Dim operand = run.GetRange(st, en - st)
            If run(ops(k)).IsOp("+") Then
                Dim inner As New List(Of Tok)(acc)
                inner.Add(Tok.O(","))
                inner.AddRange(operand)
                acc = New List(Of Tok) From {Tok.W("__add"), Tok.G(inner)}
            Else
                acc = New List(Of Tok)(acc)
                acc.Add(Tok.O("-"))
                acc.AddRange(operand)
            End If
        Next
        Return acc
    End Function
End Class
