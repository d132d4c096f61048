' SQL Server stand-in: one TDS session (PRELOGIN, LOGIN7, SQL batch, RPC sp_executesql, transaction manager, attention).
Imports System.Net.Sockets

Namespace SqlServerStandIn
    Public Enum Kind
        Int
        BigInt
        Float
        Bit
        DateTime
        [String]
        [Decimal]
        Binary
        Guid
    End Enum

    ''' <summary>SQL Server type of a result column or parameter.</summary>
    Public Class SqlType
        Public Kind As Kind
        Public Length As Integer = 4000   ' characters for strings; -1 = max
        Public Precision As Byte = 18
        Public Scale As Byte = 0
        Public Sub New(k As Kind, Optional len As Integer = 4000, Optional prec As Byte = 18, Optional sc As Byte = 0)
            Kind = k : Length = len : Precision = prec : Scale = sc
        End Sub
        Public Overrides Function ToString() As String
            Return Kind.ToString()
        End Function
    End Class

    Public Class ResultSet
        Public Names As New List(Of String)
        Public Types As New List(Of SqlType)
        Public Rows As New List(Of Object())
    End Class

    Public Class StmtResult
        Public Data As ResultSet
        Public Count As Long = -1
        Public ErrorNumber As Integer
        Public ErrorMessage As String
    End Class

    Public Class TdsSession
        Private ReadOnly client As TcpClient
        Private ReadOnly server As TdsServer
        Private stream As NetworkStream
        Private packetSize As Integer = 4096
        Private eng As Engine
        Private tranId As Long = 0
        Private Shared nextTran As Long = 1

        Public Sub New(c As TcpClient, s As TdsServer)
            client = c : server = s
        End Sub

        Public Sub Run()
            Try
                stream = client.GetStream()
                Do
                    Dim type As Byte
                    Dim msg = ReadMessage(type)
                    If msg Is Nothing Then Exit Do
                    Select Case type
                        Case &H12 : SendPrelogin()
                        Case &H10 : Login(msg)
                        Case 1 : SqlBatch(msg)
                        Case 3 : Rpc(msg)
                        Case &HE : TransactionRequest(msg)
                        ' Replies to an attention with a DONE that carries only the attention
                        ' flag. Each request runs to completion before the next message is read,
                        ' so nothing is cancelled, whereas SQL Server stops the batch that is
                        ' running.
                        Case 6 : Send(Done(&H20, 0, False))
                    End Select
                Loop
            Catch ex As IOException
            Catch ex As SocketException
            Catch ex As ObjectDisposedException
            Finally
                If eng IsNot Nothing Then eng.Dispose()
                client.Close()
            End Try
        End Sub

        Private Function ReadExact(n As Integer) As Byte()
            Dim b(n - 1) As Byte
            Dim off = 0
            While off < n
                Dim r = stream.Read(b, off, n - off)
                If r <= 0 Then Return Nothing
                off += r
            End While
            Return b
        End Function

        Private Function ReadMessage(ByRef type As Byte) As Byte()
            Dim ms As New MemoryStream
            Do
                Dim h = ReadExact(8)
                If h Is Nothing Then Return Nothing
                type = h(0)
                If (h(1) And &H8) <> 0 AndAlso eng IsNot Nothing Then eng.ResetConnection() : tranId = 0
                Dim len = (CInt(h(2)) << 8) Or h(3)
                Dim body = ReadExact(len - 8)
                If body Is Nothing Then Return Nothing
                ms.Write(body, 0, body.Length)
                If (h(1) And 1) <> 0 Then Exit Do
            Loop
            Return ms.ToArray()
        End Function

        Private Sub Send(payload As Byte())
            Dim max = packetSize - 8
            Dim off = 0
            Dim id As Byte = 1
            Do
                Dim n = Math.Min(max, payload.Length - off)
                Dim last = off + n >= payload.Length
                Dim p(n + 7) As Byte
                p(0) = 4 : p(1) = If(last, CByte(1), CByte(0))
                p(2) = CByte((n + 8) >> 8) : p(3) = CByte((n + 8) And &HFF)
                p(6) = id : id = CByte((id + 1) And &HFF)
                Buffer.BlockCopy(payload, off, p, 8, n)
                stream.Write(p, 0, p.Length)
                off += n
                If last Then Exit Do
            Loop
        End Sub

        ''' <summary>
        ''' The client's PRELOGIN options are never read, and encryption is always reported as not
        ''' supported, so no TLS handshake follows. SQL Server instead negotiates encryption from
        ''' the client's request and can require it.
        ''' </summary>
        Private Sub SendPrelogin()
            ' VERSION, ENCRYPTION (2 = not supported), INSTOPT, THREADID, MARS
            Dim opts = {New Byte() {14, 0, 12, 0, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {0, 0, 0, 0}, New Byte() {0}}
            Dim ms As New MemoryStream
            Dim off = opts.Length * 5 + 1
            For i = 0 To opts.Length - 1
                ms.WriteByte(CByte(i)) : ms.WriteByte(CByte(off >> 8)) : ms.WriteByte(CByte(off And &HFF))
                ms.WriteByte(0) : ms.WriteByte(CByte(opts(i).Length))
                off += opts(i).Length
            Next
            ms.WriteByte(&HFF)
            For Each o In opts : ms.Write(o, 0, o.Length) : Next
            Send(ms.ToArray())
        End Sub

        Private Shared Function LoginString(m As Byte(), pos As Integer) As String
            Dim off = BitConverter.ToUInt16(m, pos), len = BitConverter.ToUInt16(m, pos + 2)
            Return Encoding.Unicode.GetString(m, off, len * 2)
        End Function

        Private Sub Login(m As Byte())
            Dim w As New TdsWriter
            Try
                packetSize = Math.Max(512, Math.Min(32767, BitConverter.ToInt32(m, 8)))
                ' Only the packet size and database name are taken from LOGIN7; the user name and
                ' password are never checked. Any login is accepted as long as the engine opens,
                ' unlike SQL Server, which authenticates the client.
                Dim db = LoginString(m, 68)
                eng = New Engine(server.DatabaseFile(db), db, server)
                w.EnvChange(1, If(db = "", "master", db), "master")
                w.CollationChange()
                w.EnvChange(2, "Deutsch", "us_english")
                w.LoginAck()
                w.EnvChange(4, packetSize.ToString(), "4096")
                w.Done(0, 0, False)
            Catch ex As Exception
                w = New TdsWriter
                w.ErrorToken(4060, "Die von der Anmeldung angeforderte Datenbank kann nicht geöffnet werden. " & ex.Message, 11)
                w.Done(2, 0, False)
            End Try
            Send(w.ToArray())
        End Sub

        Private Shared Function SkipHeaders(m As Byte()) As Integer
            Return BitConverter.ToInt32(m, 0)
        End Function

        Private Sub SqlBatch(m As Byte())
            Dim p = SkipHeaders(m)
            Dim sql = Encoding.Unicode.GetString(m, p, m.Length - p)
            Respond(eng.Execute(sql, New Dictionary(Of String, ParamValue)(StringComparer.OrdinalIgnoreCase)))
        End Sub

        Private Sub Respond(results As List(Of StmtResult), Optional rpc As Boolean = False)
            Dim w As New TdsWriter With {.DoneToken = If(rpc, &HFF, &HFD)}
            For i = 0 To results.Count - 1
                Dim r = results(i)
                Dim more = i < results.Count - 1
                If r.ErrorMessage IsNot Nothing Then
                    w.ErrorToken(r.ErrorNumber, r.ErrorMessage, 16)
                    w.Done(&H2 Or If(more OrElse w.DoneToken = &HFF, 1, 0), 0, False)
                ElseIf r.Data IsNot Nothing Then
                    w.Result(r.Data)
                    w.Done(&H10 Or If(more OrElse w.DoneToken = &HFF, 1, 0), r.Data.Rows.Count, True)
                Else
                    w.Done(If(r.Count >= 0, &H10, 0) Or If(more OrElse w.DoneToken = &HFF, 1, 0), Math.Max(0, r.Count), r.Count >= 0, &HC3)
                End If
            Next
            If rpc Then
                w.DoneToken = &HFE
                ' The return status written here is always 0, whatever the executed statements
                ' did.
                w.ReturnStatus()
                w.Done(If(results.Any(Function(x) x.ErrorMessage IsNot Nothing), 2, 0), 0, False)
            ElseIf results.Count = 0 Then
                w.Done(0, 0, False)
            End If
            Send(w.ToArray())
        End Sub

        Private Sub Rpc(m As Byte())
            Dim rd As New TdsReader(m, SkipHeaders(m))
            Dim nameLen = rd.U16()
            Dim procName As String
            If nameLen = &HFFFF Then
                procName = "#" & rd.U16()
            Else
                procName = rd.Str(nameLen)
            End If
            rd.U16() ' option flags
            Dim ps As New List(Of ParamValue)
            While rd.Pos < m.Length
                Dim b = m(rd.Pos)
                If b = &H80 OrElse b = &HFF Then Exit While
                ps.Add(rd.Param())
            End While
            ' Only sp_executesql, named or given as procedure id 10, is run. Every other procedure
            ' gets error 2812, whereas SQL Server runs any existing procedure, including
            ' sp_prepare and sp_execute.
            If procName = "#10" OrElse procName.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
                Dim sql = CStr(ps(0).Value)
                Dim d As New Dictionary(Of String, ParamValue)(StringComparer.OrdinalIgnoreCase)
                For Each p In ps.Skip(2) : d(p.Name) = p : Next
                Respond(eng.Execute(sql, d), True)
            Else
                Respond(New List(Of StmtResult) From {New StmtResult With {.ErrorNumber = 2812, .ErrorMessage = "Die gespeicherte Prozedur '" & procName & "' wurde nicht gefunden."}})
            End If
        End Sub

        Private Sub TransactionRequest(m As Byte())
            Dim rd As New TdsReader(m, SkipHeaders(m))
            Dim req = rd.U16()
            Dim w As New TdsWriter
            Try
                ' Only begin, commit and rollback have an effect. The isolation level and
                ' transaction name in the request are never read. Any other request type, such as
                ' save, gets a plain DONE and does nothing, unlike SQL Server.
                Select Case req
                    Case 5
                        eng.Begin()
                        tranId = Threading.Interlocked.Increment(nextTran)
                        w.TranChange(8, tranId, 0)
                    Case 7
                        eng.Commit()
                        w.TranChange(9, 0, tranId) : tranId = 0
                    Case 8
                        eng.Rollback()
                        w.TranChange(10, 0, tranId) : tranId = 0
                End Select
                w.Done(0, 0, False)
            Catch ex As Exception
                w.ErrorToken(3902, ex.Message, 16)
                w.Done(2, 0, False)
            End Try
            Send(w.ToArray())
        End Sub

        Private Shared Function Done(status As Integer, count As Long, hasCount As Boolean) As Byte()
            Dim w As New TdsWriter
            w.Done(status, count, hasCount)
            Return w.ToArray()
        End Function
    End Class

    Public Class ParamValue
        Public Name As String
        Public Type As SqlType
        Public Value As Object  ' in SQLite storage form: Long, Double, String (dates as ISO text), Byte(), or DBNull
    End Class

    Public Class TdsReader
        Private ReadOnly m As Byte()
        Public Pos As Integer
        Public Sub New(data As Byte(), p As Integer)
            m = data : Pos = p
        End Sub
        Public Function Bt() As Byte
            Pos += 1 : Return m(Pos - 1)
        End Function
        Public Function U16() As Integer
            Pos += 2 : Return BitConverter.ToUInt16(m, Pos - 2)
        End Function
        Public Function Int() As Integer
            Pos += 4 : Return BitConverter.ToInt32(m, Pos - 4)
        End Function
        Public Function Bytes(n As Integer) As Byte()
            Dim b(n - 1) As Byte
            Buffer.BlockCopy(m, Pos, b, 0, n) : Pos += n
            Return b
        End Function
        Public Function Str(chars As Integer) As String
            Pos += chars * 2 : Return Encoding.Unicode.GetString(m, Pos - chars * 2, chars * 2)
        End Function

        Private Function Plp() As Byte()
            Dim total = BitConverter.ToUInt64(m, Pos) : Pos += 8
            If total = &HFFFFFFFFFFFFFFFFUL Then Return Nothing
            Dim ms As New MemoryStream
            Do
                Dim n = Int()
                If n = 0 Then Exit Do
                ms.Write(m, Pos, n) : Pos += n
            Loop
            Return ms.ToArray()
        End Function

        Public Function Param() As ParamValue
            Dim p As New ParamValue With {.Name = Str(Bt())}
            ' This byte holds the by-reference flag of output parameters and is dropped. No
            ' RETURNVALUE token is ever written, so output parameters never come back to the
            ' client as they would from SQL Server.
            Bt() ' status
            Dim t = Bt()
            Dim v As Object = DBNull.Value
            Select Case t
                Case &H26, &H68, &H6D, &H6E, &H6F, &H24, &H30, &H32, &H34, &H38, &H7F, &H3E, &H3B, &H3D, &H3A, &H3C, &H7A
                    Dim fixedLen = 0
                    Select Case t
                        Case &H30, &H32 : fixedLen = 1
                        Case &H34 : fixedLen = 2
                        Case &H38, &H3B, &H3A, &H7A : fixedLen = 4
                        Case &H7F, &H3E, &H3D, &H3C : fixedLen = 8
                    End Select
                    Dim kind As Kind
                    Select Case t
                        Case &H26, &H30, &H34, &H38, &H7F : kind = Kind.Int
                        Case &H68, &H32 : kind = Kind.Bit
                        Case &H6D, &H3E, &H3B, &H6E, &H3C, &H7A : kind = Kind.Float
                        Case &H24 : kind = Kind.Guid
                        Case Else : kind = Kind.DateTime
                    End Select
                    Dim len As Integer
                    If fixedLen > 0 Then
                        len = fixedLen
                    Else
                        Bt() : len = Bt()
                    End If
                    p.Type = New SqlType(kind)
                    If len > 0 Then
                        Dim b = Bytes(len)
                        Select Case t
                            Case &H6E, &H3C, &H7A
                                ' Money and smallmoney values become Double and Float, so they
                                ' lose SQL Server's exact four-decimal arithmetic.
                                If len = 4 Then v = BitConverter.ToInt32(b, 0) / 10000.0 Else v = ((CLng(BitConverter.ToInt32(b, 0)) << 32) Or BitConverter.ToUInt32(b, 4)) / 10000.0
                            Case Else
                                Select Case kind
                                    Case Kind.Int
                                        v = If(len = 1, CLng(b(0)), If(len = 2, CLng(BitConverter.ToInt16(b, 0)), If(len = 4, CLng(BitConverter.ToInt32(b, 0)), BitConverter.ToInt64(b, 0))))
                                        If len = 8 Then p.Type = New SqlType(Kind.BigInt)
                                    Case Kind.Bit : v = CLng(If(b(0) <> 0, 1, 0))
                                    Case Kind.Float : v = If(len = 4, CDbl(BitConverter.ToSingle(b, 0)), BitConverter.ToDouble(b, 0))
                                    Case Kind.Guid : v = New System.Guid(b).ToString()
                                    Case Kind.DateTime
                                        Dim d As Date
                                        If len = 4 Then
                                            d = New Date(1900, 1, 1).AddDays(BitConverter.ToUInt16(b, 0)).AddMinutes(BitConverter.ToUInt16(b, 2))
                                        Else
                                            d = New Date(1900, 1, 1).AddDays(BitConverter.ToInt32(b, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(b, 4) / 0.3))
                                        End If
                                        v = Engine.IsoDate(d)
                                End Select
                        End Select
                    End If
                Case &H6A, &H6C
                    Bt() : Dim prec = Bt() : Dim sc = Bt()
                    p.Type = New SqlType(Kind.Decimal, 0, prec, sc)
                    Dim len = Bt()
                    If len > 0 Then
                        Dim sign = Bt()
                        Dim b = Bytes(len - 1)
                        Dim lo = BitConverter.ToInt32(b, 0), mid = If(b.Length >= 8, BitConverter.ToInt32(b, 4), 0), hi = If(b.Length >= 12, BitConverter.ToInt32(b, 8), 0)
                        ' Decimal and numeric parameters are turned into Double, so digits beyond
                        ' Double precision are lost, unlike SQL Server, which keeps exact values
                        ' up to 38 digits.
                        v = CDbl(New Decimal(lo, mid, hi, sign = 0, sc))
                    End If
                Case &H28, &H2A, &H29, &H2B
                    Dim sc = If(t <> &H28, Bt(), CByte(0))
                    p.Type = New SqlType(Kind.DateTime)
                    Dim len = Bt()
                    If len > 0 Then
                        Dim b = Bytes(len)
                        Dim tlen = If(t = &H28, 0, If(sc <= 2, 3, If(sc <= 4, 4, 5)))
                        Dim ticks As Long = 0
                        For i = tlen - 1 To 0 Step -1 : ticks = (ticks << 8) Or b(i) : Next
                        For i = sc To 6 : ticks *= 10 : Next
                        If t = &H29 Then
                            v = Engine.IsoDate(New Date(1900, 1, 1).AddTicks(ticks))
                        Else
                            Dim days = b(tlen) Or (CInt(b(tlen + 1)) << 8) Or (CInt(b(tlen + 2)) << 16)
                            v = Engine.IsoDate(New Date(1, 1, 1).AddDays(days).AddTicks(ticks))
                        End If
                    End If
                Case &HA7, &HAF, &HE7, &HEF, &HA5, &HAD
                    Dim maxLen = U16()
                    Dim isText = t = &HA7 OrElse t = &HAF OrElse t = &HE7 OrElse t = &HEF
                    If isText Then Bytes(5)
                    Dim raw As Byte()
                    If maxLen = &HFFFF Then
                        raw = Plp()
                    Else
                        Dim len = U16()
                        raw = If(len = &HFFFF, Nothing, Bytes(len))
                    End If
                    Dim uni = t = &HE7 OrElse t = &HEF
                    p.Type = New SqlType(If(isText, Kind.String, Kind.Binary), If(maxLen = &HFFFF, -1, If(uni, maxLen \ 2, maxLen)))
                    If raw IsNot Nothing Then
                        If Not isText Then
                            v = raw
                        Else
                            ' Single-byte text is always decoded as code page 1252. The collation
                            ' sent with the parameter was skipped unread, whereas SQL Server
                            ' decodes with that collation.
                            v = If(uni, Encoding.Unicode.GetString(raw), Encoding.GetEncoding(1252).GetString(raw))
                        End If
                    End If
                Case &H23, &H63, &H22
                    Int()
                    If t <> &H22 Then Bytes(5)
                    Dim len = Int()
                    p.Type = New SqlType(If(t = &H22, Kind.Binary, Kind.String), -1)
                    If len >= 0 AndAlso len <> &HFFFFFFFF Then
                        Dim raw = Bytes(len)
                        v = If(t = &H22, CObj(raw), If(t = &H63, Encoding.Unicode.GetString(raw), Encoding.GetEncoding(1252).GetString(raw)))
                    End If
                Case &H1F
                    p.Type = New SqlType(Kind.String)
                Case Else
                    Throw New NotSupportedException("Parametertyp 0x" & Hex(t) & " wird nicht unterstützt.")
            End Select
            p.Value = v
            Return p
        End Function
    End Class

    Public Class TdsWriter
        Private ReadOnly ms As New MemoryStream
        Private Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}

        Public Function ToArray() As Byte()
            Return ms.ToArray()
        End Function
        Private Sub B(v As Integer)
            ms.WriteByte(CByte(v And &HFF))
        End Sub
        Private Sub Raw(b As Byte())
            ms.Write(b, 0, b.Length)
        End Sub
        Private Sub U16(v As Integer)
            B(v) : B(v >> 8)
        End Sub
        Private Sub I32(v As Integer)
            Raw(BitConverter.GetBytes(v))
        End Sub
        Private Sub BVarChar(s As String)
            B(s.Length) : Raw(Encoding.Unicode.GetBytes(s))
        End Sub
        Private Sub UsVarChar(s As String)
            U16(s.Length) : Raw(Encoding.Unicode.GetBytes(s))
        End Sub

        Public Sub EnvChange(type As Integer, newValue As String, oldValue As String)
            B(&HE3) : U16(3 + 2 * (newValue.Length + oldValue.Length))
            B(type) : BVarChar(newValue) : BVarChar(oldValue)
        End Sub
        Public Sub CollationChange()
            B(&HE3) : U16(8) : B(7) : B(5) : Raw(Collation) : B(0)
        End Sub
        Public Sub TranChange(type As Integer, newId As Long, oldId As Long)
            B(&HE3)
            U16(3 + If(newId <> 0, 8, 0) + If(oldId <> 0, 8, 0))
            B(type)
            If newId <> 0 Then B(8) : Raw(BitConverter.GetBytes(newId)) Else B(0)
            If oldId <> 0 Then B(8) : Raw(BitConverter.GetBytes(oldId)) Else B(0)
        End Sub
        Public Sub LoginAck()
            Dim prog = "Microsoft SQL Server"
            B(&HAD) : U16(1 + 4 + 1 + prog.Length * 2 + 4)
            B(1) : Raw(New Byte() {&H74, 0, 0, 4}) : BVarChar(prog) : Raw(New Byte() {14, 0, 12, 0})
        End Sub
        Public DoneToken As Integer = &HFD
        Public Sub Done(status As Integer, count As Long, hasCount As Boolean, Optional curCmd As Integer = &HC1)
            B(DoneToken) : U16(status) : U16(curCmd) : Raw(BitConverter.GetBytes(count))
        End Sub
        Public Sub ReturnStatus()
            B(&H79) : I32(0)
        End Sub
        Public Sub ErrorToken(number As Integer, message As String, severity As Integer)
            If message.Length > 2000 Then message = message.Substring(0, 2000)
            Dim srv = "IXRERA-SQL"
            B(&HAA) : U16(4 + 1 + 1 + 2 + message.Length * 2 + 1 + srv.Length * 2 + 1 + 4)
            ' The state and line number are always 1, the procedure name is always empty and the
            ' server name is fixed. SQL Server reports the real line and procedure of the failing
            ' statement.
            I32(number) : B(1) : B(severity) : UsVarChar(message) : BVarChar(srv) : B(0) : I32(1)
        End Sub

        Private Shared Function IsPlp(t As SqlType) As Boolean
            Return t.Kind = Kind.Binary OrElse (t.Kind = Kind.String AndAlso (t.Length < 0 OrElse t.Length > 4000))
        End Function

        Public Sub Result(rs As ResultSet)
            B(&H81) : U16(rs.Names.Count)
            For i = 0 To rs.Names.Count - 1
                Dim t = rs.Types(i)
                I32(0) : U16(&H9)
                Select Case t.Kind
                    Case Kind.Int : B(&H26) : B(4)
                    Case Kind.BigInt : B(&H26) : B(8)
                    Case Kind.Float : B(&H6D) : B(8)
                    Case Kind.Bit : B(&H68) : B(1)
                    Case Kind.DateTime : B(&H6F) : B(8)
                    Case Kind.Guid : B(&H24) : B(16)
                    Case Kind.Decimal : B(&H6A) : B(17) : B(t.Precision) : B(t.Scale)
                    Case Kind.Binary : B(&HA5) : U16(&HFFFF)
                    Case Else
                        B(&HE7) : U16(If(IsPlp(t), &HFFFF, 8000)) : Raw(Collation)
                End Select
                BVarChar(If(rs.Names(i), ""))
            Next
            For Each row In rs.Rows
                B(&HD1)
                For i = 0 To rs.Names.Count - 1
                    Value(rs.Types(i), row(i))
                Next
            Next
        End Sub

        Private Sub Value(t As SqlType, v As Object)
            Dim isNull = v Is Nothing OrElse TypeOf v Is DBNull
            Select Case t.Kind
                Case Kind.Int, Kind.BigInt, Kind.Float, Kind.Bit, Kind.DateTime, Kind.Guid, Kind.Decimal
                    If isNull Then B(0) : Return
            End Select
            Select Case t.Kind
                Case Kind.Int : B(4) : I32(CInt(Engine.ToLong(v)))
                Case Kind.BigInt : B(8) : Raw(BitConverter.GetBytes(Engine.ToLong(v)))
                Case Kind.Float : B(8) : Raw(BitConverter.GetBytes(Engine.ToDouble(v)))
                Case Kind.Bit : B(1) : B(If(Engine.ToBit(v), 1, 0))
                Case Kind.DateTime
                    Dim d = Engine.ToDate(v)
                    Dim days = CInt((d.Date - New Date(1900, 1, 1)).TotalDays)
                    B(8) : I32(days) : Raw(BitConverter.GetBytes(CUInt(Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3))))
                Case Kind.Guid : B(16) : Raw(New System.Guid(v.ToString()).ToByteArray())
                Case Kind.Decimal
                    ' Outgoing decimals also pass through Double before scaling, so large or very
                    ' precise values lose digits that SQL Server would keep.
                    Dim d = Math.Round(CDec(Engine.ToDouble(v)), t.Scale)
                    Dim scaled = Math.Abs(d)
                    For i = 1 To t.Scale : scaled *= 10 : Next
                    Dim bits = Decimal.GetBits(Decimal.Truncate(scaled))
                    B(17) : B(If(d < 0, 0, 1)) : I32(bits(0)) : I32(bits(1)) : I32(bits(2)) : I32(0)
                Case Kind.Binary
                    If isNull Then Raw(BitConverter.GetBytes(&HFFFFFFFFFFFFFFFFUL)) : Return
                    Dim b = If(TypeOf v Is Byte(), CType(v, Byte()), Encoding.UTF8.GetBytes(v.ToString()))
                    Plp(b)
                Case Else
                    Dim s = If(isNull, Nothing, Engine.ToText(v))
                    If IsPlp(t) Then
                        If s Is Nothing Then Raw(BitConverter.GetBytes(&HFFFFFFFFFFFFFFFFUL)) Else Plp(Encoding.Unicode.GetBytes(s))
                    Else
                        If s Is Nothing Then U16(&HFFFF) : Return
                        If s.Length > 4000 Then s = s.Substring(0, 4000)
                        U16(s.Length * 2) : Raw(Encoding.Unicode.GetBytes(s))
                    End If
            End Select
        End Sub

        Private Sub Plp(b As Byte())
            Raw(BitConverter.GetBytes(CULng(b.Length)))
            If b.Length > 0 Then I32(b.Length) : Raw(b)
            I32(0)
        End Sub
    End Class
End Namespace
