' Stand-in for Microsoft SQL Server (not the real thing): the part of the TDS 7.x protocol that
' Mono's System.Data.SqlClient uses - PRELOGIN (no encryption), LOGIN7, SQL batches, RPC
' sp_executesql, ATTENTION, and replies made of COLMETADATA / ROW / DONE / ERROR / ENVCHANGE tokens.
Imports System.IO
Imports System.Text

' One result set: columns (name and wire type) and rows of .NET values (DBNull for NULL).
Public Class ResultSet
    Public Columns As New List(Of ResultColumn)
    Public Rows As New List(Of Object())
End Class

Public Enum WireType
    Int4
    Int8
    Bit
    Float
    Numeric
    DateTime
    NVarChar
    NText
End Enum

Public Class ResultColumn
    Public Name As String
    Public Type As WireType
    Public Precision As Byte = 38
    Public Scale As Byte = 0
End Class

' A SQL error that goes back to the client as an ERROR token (SqlClient raises SqlException).
Public Class SqlErr
    Inherits Exception
    Public Number As Integer
    Public Sub New(number As Integer, message As String)
        MyBase.New(message)
        Me.Number = number
    End Sub
End Class

Friend Class TokenWriter
    Public ReadOnly Buf As New MemoryStream()
    Public Sub B(v As Byte)
        Buf.WriteByte(v)
    End Sub
    Public Sub U16(v As Integer)
        Buf.WriteByte(CByte(v And &HFF)) : Buf.WriteByte(CByte((v >> 8) And &HFF))
    End Sub
    Public Sub I32(v As Integer)
        Dim b = BitConverter.GetBytes(v) : Buf.Write(b, 0, 4)
    End Sub
    Public Sub I64(v As Long)
        Dim b = BitConverter.GetBytes(v) : Buf.Write(b, 0, 8)
    End Sub
    Public Sub Raw(b As Byte())
        Buf.Write(b, 0, b.Length)
    End Sub
    Public Sub BVarChar(s As String)
        If s Is Nothing Then s = ""
        If s.Length > 255 Then s = s.Substring(0, 255)
        B(CByte(s.Length)) : Raw(Encoding.Unicode.GetBytes(s))
    End Sub
    Public Sub USVarChar(s As String)
        If s Is Nothing Then s = ""
        If s.Length > 32000 Then s = s.Substring(0, 32000)
        U16(s.Length) : Raw(Encoding.Unicode.GetBytes(s))
    End Sub
End Class

Public Class TdsSession
    Implements IDisposable

    Private ReadOnly stream As Stream
    Private tdsVersion As UInteger = &H71000001UI
    Private packetSize As Integer = 4096
    Private session As SqlSession
    Private ReadOnly outTokens As New TokenWriter()
    Private ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}

    Public Sub New(s As Stream)
        stream = s
    End Sub

    Private ReadOnly Property Is72 As Boolean
        Get
            Return (tdsVersion >> 24) >= &H72
        End Get
    End Property

    ' ---------- packet level ----------
    Private Function ReadExact(buf As Byte(), off As Integer, count As Integer) As Boolean
        While count > 0
            Dim n = stream.Read(buf, off, count)
            If n <= 0 Then Return False
            off += n : count -= n
        End While
        Return True
    End Function

    ' Reads one message (all packets up to end-of-message). Returns Nothing at end of stream.
    Private Function ReadMessage(ByRef type As Byte, ByRef status As Byte) As Byte()
        Dim ms As New MemoryStream()
        Dim hdr(7) As Byte
        Dim first = True
        Do
            If Not ReadExact(hdr, 0, 8) Then Return Nothing
            type = hdr(0)
            If first Then status = hdr(1) : first = False
            Dim len = (CInt(hdr(2)) << 8) Or hdr(3)
            Dim body(len - 9) As Byte
            If len > 8 AndAlso Not ReadExact(body, 0, len - 8) Then Return Nothing
            ms.Write(body, 0, len - 8)
            If (hdr(1) And 1) = 1 Then Exit Do
        Loop
        Return ms.ToArray()
    End Function

    Private Sub SendMessage(type As Byte, data As Byte())
        Dim maxBody = packetSize - 8
        Dim off = 0
        Dim id As Byte = 1
        Do
            Dim n = Math.Min(maxBody, data.Length - off)
            Dim last = (off + n >= data.Length)
            Dim pkt(n + 7) As Byte
            pkt(0) = type
            pkt(1) = If(last, CByte(1), CByte(0))
            pkt(2) = CByte(((n + 8) >> 8) And &HFF)
            pkt(3) = CByte((n + 8) And &HFF)
            ' Every packet header in every session carries the same fixed SPID 51 in this stub,
            ' unlike SQL Server, which gives each connection its own SPID.
            pkt(4) = 0 : pkt(5) = 51
            pkt(6) = id : pkt(7) = 0
            Array.Copy(data, off, pkt, 8, n)
            stream.Write(pkt, 0, pkt.Length)
            off += n
            id = CByte((id + 1) And &HFF)
            If last Then Exit Do
        Loop
        stream.Flush()
    End Sub

    Private Sub FlushTokens()
        SendMessage(4, outTokens.Buf.ToArray())
        outTokens.Buf.SetLength(0)
    End Sub

    ' ---------- main loop ----------
    Public Sub Run()
        Do
            Dim type, status As Byte
            Dim msg = ReadMessage(type, status)
            If msg Is Nothing Then Exit Do
            ' RESETCONNECTION / RESETCONNECTIONSKIPTRAN: a pooled connection is being reused
            If (status And &H18) <> 0 AndAlso session IsNot Nothing Then session.ResetConnection()
            Select Case type
                Case &H12 : SendPrelogin()
                Case &H10 : HandleLogin(msg)
                Case &H1 : HandleBatch(msg)
                Case &H3 : HandleRpc(msg)
                Case &H6
                    WriteDone(&H20, 0, 0)
                    FlushTokens()
                Case &HE : HandleTransactionManager(msg)
                Case Else
                    WriteError(New SqlErr(40000, "Unsupported TDS message type " & type))
                    WriteDone(&H2, 0, 0)
                    FlushTokens()
            End Select
        Loop
    End Sub

    Private Sub SendPrelogin()
        ' VERSION(6) ENCRYPTION(1)=NOT_SUP INSTOPT(1) THREADID(4) MARS(1) terminator
        Dim opts As Byte()() = {New Byte() {9, 0, 5, &H77, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {0, 0, 0, 0}, New Byte() {0}}
        Dim w As New TokenWriter()
        Dim offset = opts.Length * 5 + 1
        For i = 0 To opts.Length - 1
            w.B(CByte(i))
            w.B(CByte(offset >> 8)) : w.B(CByte(offset And &HFF))
            w.B(0) : w.B(CByte(opts(i).Length))
            offset += opts(i).Length
        Next
        w.B(&HFF)
        For Each o In opts : w.Raw(o) : Next
        SendMessage(4, w.Buf.ToArray())
    End Sub

    Private Shared Function ReadUcs(msg As Byte(), off As Integer, chars As Integer) As String
        If chars <= 0 OrElse off + chars * 2 > msg.Length Then Return ""
        Return Encoding.Unicode.GetString(msg, off, chars * 2)
    End Function

    Private Sub HandleLogin(msg As Byte())
        ' The login name and password in the LOGIN7 message are never read, so this stub accepts
        ' any credentials, unlike SQL Server, which checks them and fails a bad login with an
        ' error.
        tdsVersion = BitConverter.ToUInt32(msg, 4)
        Dim ps = BitConverter.ToInt32(msg, 8)
        If ps >= 512 AndAlso ps <= 32767 Then packetSize = ps
        Dim db = ReadUcs(msg, BitConverter.ToUInt16(msg, 68), BitConverter.ToUInt16(msg, 70))
        ' An empty database name opens master here, while SQL Server opens the default database
        ' set for the login.
        If db = "" Then db = "master"
        Try
            session = New SqlSession(db)
        Catch ex As SqlErr
            WriteError(New SqlErr(4060, "Cannot open database """ & db & """ requested by the login. The login failed."))
            WriteDone(&H2, 0, 0)
            FlushTokens()
            Return
        End Try
        WriteEnvDatabase(session.DatabaseName, "master")
        ' LOGINACK
        Dim w As New TokenWriter()
        w.B(1)
        Dim v = BitConverter.GetBytes(tdsVersion) : Array.Reverse(v) : w.Raw(v)
        w.BVarChar("Microsoft SQL Server")
        w.Raw(New Byte() {9, 0, 5, &H77})
        Dim body = w.Buf.ToArray()
        outTokens.B(&HAD) : outTokens.U16(body.Length) : outTokens.Raw(body)
        ' packet size and default collation
        WriteEnvChange(4, packetSize.ToString(), packetSize.ToString())
        Dim cw As New TokenWriter()
        cw.B(7) : cw.B(5) : cw.Raw(Collation) : cw.B(0)
        Dim cb = cw.Buf.ToArray()
        outTokens.B(&HE3) : outTokens.U16(cb.Length) : outTokens.Raw(cb)
        WriteDone(0, 0, 0)
        FlushTokens()
    End Sub

    ' ---------- tokens ----------
    Private Sub WriteEnvChange(kind As Byte, newValue As String, oldValue As String)
        Dim w As New TokenWriter()
        w.B(kind) : w.BVarChar(newValue) : w.BVarChar(oldValue)
        Dim body = w.Buf.ToArray()
        outTokens.B(&HE3) : outTokens.U16(body.Length) : outTokens.Raw(body)
    End Sub

    Friend Sub WriteEnvDatabase(newDb As String, oldDb As String)
        WriteEnvChange(1, newDb, oldDb)
    End Sub

    Private Sub WriteDone(status As Integer, curCmd As Integer, count As Long)
        outTokens.B(&HFD) : outTokens.U16(status) : outTokens.U16(curCmd)
        If Is72 Then outTokens.I64(count) Else outTokens.I32(CInt(Math.Min(count, Integer.MaxValue)))
    End Sub

    Private Sub WriteError(e As SqlErr)
        Dim w As New TokenWriter()
        w.I32(e.Number) : w.B(1) : w.B(16)
        w.USVarChar(e.Message)
        w.BVarChar("SQLSTANDIN") : w.BVarChar("")
        ' The class is always 16, the state 1 and the line number 1 here, while SQL Server reports
        ' the error's real severity, its state and the line of the batch where it occurred.
        If Is72 Then w.I32(1) Else w.U16(1)
        Dim body = w.Buf.ToArray()
        outTokens.B(&HAA) : outTokens.U16(body.Length) : outTokens.Raw(body)
    End Sub

    Private Sub WriteResult(rs As ResultSet)
        Dim t = outTokens
        t.B(&H81) : t.U16(rs.Columns.Count)
        For Each c In rs.Columns
            If Is72 Then t.I32(0) Else t.U16(0)
            t.U16(&H9) ' nullable, updatable-unknown
            Select Case c.Type
                Case WireType.Int4 : t.B(&H26) : t.B(4)
                Case WireType.Int8 : t.B(&H26) : t.B(8)
                Case WireType.Bit : t.B(&H68) : t.B(1)
                Case WireType.Float : t.B(&H6D) : t.B(8)
                Case WireType.DateTime : t.B(&H6F) : t.B(8)
                Case WireType.Numeric : t.B(&H6C) : t.B(17) : t.B(c.Precision) : t.B(c.Scale)
                Case WireType.NVarChar
                    ' Every NVarChar column is announced with the same 8000-byte maximum, unlike
                    ' SQL Server, which sends each column's declared length.
                    t.B(&HE7) : t.U16(8000)
                    If tdsVersion >= &H71000000UI Then t.Raw(Collation)
                Case WireType.NText
                    t.B(&H63) : t.I32(&H7FFFFFFE)
                    If tdsVersion >= &H71000000UI Then t.Raw(Collation)
                    If Is72 Then t.B(0) Else t.USVarChar("")
            End Select
            t.BVarChar(c.Name)
        Next
        For Each row In rs.Rows
            t.B(&HD1)
            For i = 0 To rs.Columns.Count - 1
                WriteValue(rs.Columns(i), row(i))
            Next
        Next
    End Sub

    Private Sub WriteValue(c As ResultColumn, v As Object)
        Dim t = outTokens
        Dim isNull = v Is Nothing OrElse TypeOf v Is DBNull
        Select Case c.Type
            Case WireType.Int4
                If isNull Then t.B(0) Else t.B(4) : t.I32(CInt(v))
            Case WireType.Int8
                If isNull Then t.B(0) Else t.B(8) : t.I64(CLng(v))
            Case WireType.Bit
                If isNull Then t.B(0) Else t.B(1) : t.B(If(CBool(v), CByte(1), CByte(0)))
            Case WireType.Float
                If isNull Then t.B(0) Else t.B(8) : t.Raw(BitConverter.GetBytes(CDbl(v)))
            Case WireType.DateTime
                If isNull Then
                    t.B(0)
                Else
                    Dim d = CDate(v)
                    Dim days = CInt((d.Date - New Date(1900, 1, 1)).TotalDays)
                    Dim ticks = CInt(Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3))
                    t.B(8) : t.I32(days) : t.I32(ticks)
                End If
            Case WireType.Numeric
                If isNull Then
                    t.B(0)
                Else
                    Dim d = Math.Round(CDec(v), c.Scale)
                    t.B(17) : t.B(If(d < 0, CByte(0), CByte(1)))
                    Dim scaled = Math.Abs(d) * CDec(Math.Pow(10, c.Scale))
                    Dim bits = Decimal.GetBits(Decimal.Truncate(scaled))
                    t.I32(bits(0)) : t.I32(bits(1)) : t.I32(bits(2)) : t.I32(0)
                End If
            Case WireType.NVarChar
                If isNull Then
                    t.U16(&HFFFF)
                Else
                    Dim b = Encoding.Unicode.GetBytes(CStr(v))
                    t.U16(b.Length) : t.Raw(b)
                End If
            Case WireType.NText
                If isNull Then
                    t.B(0)
                Else
                    ' The text pointer and timestamp are zero bytes in this stub, unlike SQL
                    ' Server, which sends a real text pointer with each value.
                    t.B(16) : t.Raw(New Byte(15) {}) : t.Raw(New Byte(7) {})
                    Dim b = Encoding.Unicode.GetBytes(CStr(v))
                    t.I32(b.Length) : t.Raw(b)
                End If
        End Select
    End Sub

    ' Writes what the executor produced for one batch, then the final DONE.
    Private Sub RunAndReply(sql As String, params As Dictionary(Of String, Object))
        Dim sink As New OutputSink(Me)
        Try
            session.ExecuteBatch(sql, params, sink)
            WriteDone(0, 0, 0)
        Catch ex As SqlErr
            WriteError(ex)
            WriteDone(&H2, 0, 0)
        Catch ex As Exception
            If Environment.GetEnvironmentVariable("SQLSTANDIN_DEBUG") <> "" Then Console.Error.WriteLine(ex.ToString())
            WriteError(New SqlErr(50000, ex.Message))
            WriteDone(&H2, 0, 0)
        End Try
        FlushTokens()
    End Sub

    Public Class OutputSink
        Private ReadOnly s As TdsSession
        Public Sub New(s As TdsSession)
            Me.s = s
        End Sub
        Public Sub Result(rs As ResultSet)
            s.WriteResult(rs)
            s.WriteDone(&H11, &HC1, rs.Rows.Count)
        End Sub
        Public Sub Count(n As Long, withCount As Boolean)
            s.WriteDone(If(withCount, &H11, &H1), &HC3, n)
        End Sub
        Public Sub DatabaseChanged(newDb As String, oldDb As String)
            s.WriteEnvDatabase(newDb, oldDb)
        End Sub
    End Class

    Private Function SkipAllHeaders(msg As Byte()) As Integer
        If Not Is72 OrElse msg.Length < 4 Then Return 0
        Dim total = BitConverter.ToInt32(msg, 0)
        If total >= 4 AndAlso total <= msg.Length Then Return total
        Return 0
    End Function

    Private Sub HandleBatch(msg As Byte())
        Dim off = SkipAllHeaders(msg)
        Dim sql = Encoding.Unicode.GetString(msg, off, msg.Length - off)
        If session Is Nothing Then Return
        RunAndReply(sql, Nothing)
    End Sub

    Private Sub HandleTransactionManager(msg As Byte())
        Dim off = SkipAllHeaders(msg)
        Dim req = BitConverter.ToUInt16(msg, off)
        Dim sql As String = Nothing
        Select Case req
            Case 5 : sql = "begin transaction"
            Case 7 : sql = "commit transaction"
            Case 8 : sql = "rollback transaction"
        End Select
        If sql Is Nothing Then
            WriteError(New SqlErr(40000, "Unsupported transaction manager request " & req))
            WriteDone(&H2, 0, 0)
            FlushTokens()
            Return
        End If
        Try
            session.ExecuteBatch(sql, Nothing, New OutputSink(Me))
            Dim w As New TokenWriter()
            If req = 5 Then
                ' Every begin request gets the same transaction descriptor 1 here, unlike SQL
                ' Server, which hands out a distinct descriptor for each transaction.
                w.B(8) : w.B(8) : w.I64(1) : w.B(0)
            Else
                w.B(If(req = 7, CByte(9), CByte(10))) : w.B(0) : w.B(8) : w.I64(1)
            End If
            Dim body = w.Buf.ToArray()
            outTokens.B(&HE3) : outTokens.U16(body.Length) : outTokens.Raw(body)
            WriteDone(0, 0, 0)
        Catch ex As Exception
            WriteError(If(TryCast(ex, SqlErr), New SqlErr(50000, ex.Message)))
            WriteDone(&H2, 0, 0)
        End Try
        FlushTokens()
    End Sub

    ' ---------- RPC (sp_executesql) ----------
    Private Sub HandleRpc(msg As Byte())
        Dim p = SkipAllHeaders(msg)
        Try
            Dim nameLen = BitConverter.ToUInt16(msg, p) : p += 2
            Dim procName As String
            If nameLen = &HFFFF Then
                Dim id = BitConverter.ToUInt16(msg, p) : p += 2
                procName = If(id = 10, "sp_executesql", "#" & id)
            Else
                procName = ReadUcs(msg, p, nameLen) : p += nameLen * 2
            End If
            p += 2 ' option flags
            Dim values As New List(Of KeyValuePair(Of String, Object))
            While p < msg.Length
                Dim nl = msg(p) : p += 1
                Dim pname = ReadUcs(msg, p, nl) : p += nl * 2
                p += 1 ' status
                values.Add(New KeyValuePair(Of String, Object)(pname, ReadParamValue(msg, p)))
            End While
            Dim pn = procName.ToLowerInvariant()
            If pn.StartsWith("dbo.") Then pn = pn.Substring(4)
            If pn = "sp_executesql" Then
                If values.Count = 0 Then Throw New SqlErr(201, "Procedure or function 'sp_executesql' expects parameter '@statement', which was not supplied.")
                Dim sql = CStr(values(0).Value)
                Dim prm As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                ' Parameters are taken from index 2 onward, so the declaration string in the
                ' second parameter is ignored and values keep the wire types the client sent,
                ' unlike SQL Server, which converts them to the declared types.
                For i = 2 To values.Count - 1
                    prm(values(i).Key.TrimStart("@"c)) = values(i).Value
                Next
                RunAndReply(sql, prm)
            ElseIf pn = "sp_reset_connection" Then
                session.ResetConnection()
                WriteDone(0, 0, 0)
                FlushTokens()
            Else
                ' Only sp_executesql and sp_reset_connection run in this stub, and any other
                ' procedure sent by id or by name is rejected, while SQL Server runs any stored
                ' procedure that exists.
                Throw New SqlErr(2812, "Could not find stored procedure '" & procName & "'.")
            End If
        Catch ex As SqlErr
            WriteError(ex) : WriteDone(&H2, 0, 0) : FlushTokens()
        Catch ex As Exception
            WriteError(New SqlErr(50000, "RPC request not understood: " & ex.Message)) : WriteDone(&H2, 0, 0) : FlushTokens()
        End Try
    End Sub

    Private Function ReadParamValue(m As Byte(), ByRef p As Integer) As Object
        Dim type = m(p) : p += 1
        Dim has71 = tdsVersion >= &H71000000UI
        Select Case type
            Case &H30 : p += 1 : Return CInt(m(p - 1))
            Case &H34 : p += 2 : Return CInt(BitConverter.ToInt16(m, p - 2))
            Case &H38 : p += 4 : Return BitConverter.ToInt32(m, p - 4)
            Case &H7F : p += 8 : Return BitConverter.ToInt64(m, p - 8)
            Case &H32 : p += 1 : Return m(p - 1) <> 0
            Case &H3E : p += 8 : Return BitConverter.ToDouble(m, p - 8)
            Case &H3B : p += 4 : Return CDbl(BitConverter.ToSingle(m, p - 4))
            Case &H3D : Return ReadDateTime(m, p)
            Case &H26, &H68, &H6D, &H6F, &H6E, &H24 ' nullable fixed types: maxlen then len
                p += 1
                Dim l = m(p) : p += 1
                If l = 0 Then Return DBNull.Value
                Dim r As Object
                Select Case type
                    Case &H26
                        r = If(l = 1, CObj(CInt(m(p))), If(l = 2, CObj(CInt(BitConverter.ToInt16(m, p))), If(l = 4, CObj(BitConverter.ToInt32(m, p)), CObj(BitConverter.ToInt64(m, p)))))
                    Case &H68 : r = m(p) <> 0
                    Case &H6D : r = If(l = 4, CDbl(BitConverter.ToSingle(m, p)), BitConverter.ToDouble(m, p))
                    Case &H6F
                        Dim q = p
                        If l = 4 Then
                            r = New Date(1900, 1, 1).AddDays(BitConverter.ToUInt16(m, q)).AddMinutes(BitConverter.ToUInt16(m, q + 2))
                        Else
                            r = ReadDateTime(m, q)
                        End If
                    Case &H6E
                        If l = 4 Then
                            r = CDec(BitConverter.ToInt32(m, p)) / 10000D
                        Else
                            Dim v = (CLng(BitConverter.ToInt32(m, p)) << 32) Or CLng(BitConverter.ToUInt32(m, p + 4))
                            r = CDec(v) / 10000D
                        End If
                    Case Else : r = New Guid(m.Skip(p).Take(16).ToArray()).ToString()
                End Select
                p += l
                Return r
            Case &H6A, &H6C
                p += 1
                p += 1 ' precision
                Dim scale = m(p) : p += 1
                Dim l = m(p) : p += 1
                If l = 0 Then Return DBNull.Value
                Dim sign = m(p)
                Dim mag As Decimal = 0
                For i = l - 1 To 1 Step -1
                    mag = mag * 256D + m(p + i)
                Next
                p += l
                mag = mag / CDec(Math.Pow(10, scale))
                Return If(sign = 0, -mag, mag)
            Case &HE7, &HA7, &HAF, &HEF, &HA5, &HAD
                Dim maxLen = BitConverter.ToUInt16(m, p) : p += 2
                If (type = &HE7 OrElse type = &HA7 OrElse type = &HAF OrElse type = &HEF) AndAlso has71 Then p += 5
                If maxLen = &HFFFF Then Return ReadPlp(m, p, type)
                Dim l = BitConverter.ToUInt16(m, p) : p += 2
                If l = &HFFFF Then Return DBNull.Value
                Dim r = DecodeText(m, p, l, type)
                p += l
                Return r
            Case &H63, &H23, &H22
                p += 4
                If type <> &H22 AndAlso has71 Then p += 5
                Dim l = BitConverter.ToInt32(m, p) : p += 4
                If l = -1 Then Return DBNull.Value
                Dim r = DecodeText(m, p, l, type)
                p += l
                Return r
            Case Else
                Throw New SqlErr(8016, "Parameter type 0x" & type.ToString("X2") & " is not supported by the stand-in.")
        End Select
    End Function

    Private Shared Function DecodeText(m As Byte(), p As Integer, l As Integer, type As Byte) As Object
        Select Case type
            Case &HE7, &HEF, &H63 : Return Encoding.Unicode.GetString(m, p, l)
            Case &HA5, &HAD, &H22 : Return m.Skip(p).Take(l).ToArray()
            ' Single-byte text parameters are decoded with the process default encoding here,
            ' unlike SQL Server, which uses the code page of the parameter's collation.
            Case Else : Return Encoding.Default.GetString(m, p, l)
        End Select
    End Function

    Private Shared Function ReadPlp(m As Byte(), ByRef p As Integer, type As Byte) As Object
        Dim total = BitConverter.ToUInt64(m, p) : p += 8
        If total = &HFFFFFFFFFFFFFFFFUL Then Return DBNull.Value
        Dim ms As New MemoryStream()
        Do
            Dim cl = BitConverter.ToInt32(m, p) : p += 4
            If cl = 0 Then Exit Do
            ms.Write(m, p, cl) : p += cl
        Loop
        Dim b = ms.ToArray()
        Return DecodeText(b, 0, b.Length, type)
    End Function

    Private Shared Function ReadDateTime(m As Byte(), ByRef p As Integer) As Date
        Dim days = BitConverter.ToInt32(m, p)
        Dim ticks = BitConverter.ToUInt32(m, p + 4)
        p += 8
        Return New Date(1900, 1, 1).AddDays(days).AddMilliseconds(Math.Round(ticks / 0.3))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If session IsNot Nothing Then session.Close()
    End Sub
End Class
