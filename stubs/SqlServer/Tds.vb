' SQL Server stand-in: the TDS side. One TdsSession per client connection speaks the part of
' MS-TDS (7.x) that System.Data.SqlClient uses: PRELOGIN (no encryption), LOGIN7, SQL batch,
' RPC sp_executesql, transaction-manager requests and attention. It replaces the network
' side of Microsoft SQL Server; the statements run in Engine (SQLite).
Imports System.Net.Sockets

Public Class TdsSession
    Private ReadOnly client As TcpClient
    Private ReadOnly ns As NetworkStream
    Private packetSize As Integer = 4096
    Private tdsVersion As UInteger = &H74000004UI
    Private eng As Engine
    Private loginDb As String = "master"
    Private spid As Integer
    Private Shared spidCounter As Integer = 50
    Private Shared tranCounter As Long = 0
    Private tranDesc As Long = 0

    Public Sub New(c As TcpClient)
        client = c
        client.NoDelay = True
        ns = c.GetStream()
        spid = System.Threading.Interlocked.Increment(spidCounter)
    End Sub

    Public Sub Run()
        Try
            Do
                Dim status As Integer = 0
                Dim msg = ReadMessage(status)
                If msg Is Nothing Then Exit Do
                Dim type = msg.Item1
                Dim data = msg.Item2
                If (status And &H18) <> 0 AndAlso eng IsNot Nothing Then
                    ' reset connection (pooled connection reused)
                    eng.ResetSession(loginDb)
                    tranDesc = 0
                End If
                Select Case type
                    Case &H12 : HandlePrelogin(data)
                    Case &H10 : HandleLogin(data)
                    Case &H1 : HandleBatch(data)
                    Case &H3 : HandleRpc(data)
                    Case &HE : HandleTransMgr(data)
                    Case &H6
                        Dim w As New TokenWriter
                        w.Done(&H20, 0, 0)
                        Send(w)
                    Case Else
                        Dim w As New TokenWriter
                        w.ErrorToken(102, 1, 16, "Unsupported TDS message type " & type, "")
                        w.Done(2, 0, 0)
                        Send(w)
                End Select
            Loop
        Catch ex As IOException
        Catch ex As ObjectDisposedException
        Catch ex As Exception
            Console.Error.WriteLine("session " & spid & ": " & ex.ToString())
        Finally
            Try : client.Close() : Catch : End Try
            If eng IsNot Nothing Then eng.Close()
        End Try
    End Sub

    Private Function ReadExact(buf As Byte(), off As Integer, count As Integer) As Boolean
        While count > 0
            Dim n = ns.Read(buf, off, count)
            If n <= 0 Then Return False
            off += n : count -= n
        End While
        Return True
    End Function

    Private Function ReadMessage(ByRef firstStatus As Integer) As Tuple(Of Integer, Byte())
        Dim ms As New MemoryStream
        Dim hdr(7) As Byte
        Dim type As Integer = -1
        Dim first = True
        Do
            If Not ReadExact(hdr, 0, 8) Then Return Nothing
            type = hdr(0)
            Dim status = hdr(1)
            If first Then firstStatus = status : first = False
            Dim len = (CInt(hdr(2)) << 8) Or hdr(3)
            Dim body(len - 9) As Byte
            If len > 8 AndAlso Not ReadExact(body, 0, len - 8) Then Return Nothing
            ms.Write(body, 0, len - 8)
            If (status And 1) <> 0 Then Exit Do
        Loop
        Return Tuple.Create(type, ms.ToArray())
    End Function

    Private Sub Send(w As TokenWriter, Optional type As Byte = 4)
        Dim data = w.ToArray()
        Dim maxBody = packetSize - 8
        Dim off = 0
        Dim pid As Byte = 1
        Do
            Dim n = Math.Min(maxBody, data.Length - off)
            Dim last = (off + n >= data.Length)
            Dim pkt(n + 7) As Byte
            pkt(0) = type
            pkt(1) = If(last, CByte(1), CByte(0))
            pkt(2) = CByte(((n + 8) >> 8) And 255)
            pkt(3) = CByte((n + 8) And 255)
            pkt(4) = CByte((spid >> 8) And 255) : pkt(5) = CByte(spid And 255)
            pkt(6) = pid : pkt(7) = 0
            Buffer.BlockCopy(data, off, pkt, 8, n)
            ns.Write(pkt, 0, pkt.Length)
            pid = CByte((pid + 1) And 255)
            off += n
            If last Then Exit Do
        Loop
        ns.Flush()
    End Sub

    Private Sub HandlePrelogin(data As Byte())
        ' options: VERSION, ENCRYPTION (not supported), INSTOPT, THREADID, MARS
        Dim opts As New List(Of Tuple(Of Byte, Byte()))
        opts.Add(Tuple.Create(CByte(0), New Byte() {16, 0, 0, 0, 0, 0}))
        ' Encryption is always answered as not supported, so a client that demands encryption
        ' fails at PRELOGIN, where SQL Server can negotiate TLS.
        opts.Add(Tuple.Create(CByte(1), New Byte() {2}))
        opts.Add(Tuple.Create(CByte(2), New Byte() {0}))
        opts.Add(Tuple.Create(CByte(3), New Byte() {}))
        opts.Add(Tuple.Create(CByte(4), New Byte() {0}))
        Dim w As New TokenWriter
        Dim off = opts.Count * 5 + 1
        For Each o In opts
            w.B(o.Item1) : w.B(CByte(off >> 8)) : w.B(CByte(off And 255))
            w.B(CByte(o.Item2.Length >> 8)) : w.B(CByte(o.Item2.Length And 255))
            off += o.Item2.Length
        Next
        w.B(&HFF)
        For Each o In opts : w.Bytes(o.Item2) : Next
        Send(w)
    End Sub

    Private Shared Function U16(d As Byte(), o As Integer) As Integer
        Return d(o) Or (CInt(d(o + 1)) << 8)
    End Function

    Private Shared Function U32(d As Byte(), o As Integer) As UInteger
        Return BitConverter.ToUInt32(d, o)
    End Function

    Private Sub HandleLogin(data As Byte())
        ' the client's TDS version (0x74000004 for 7.4), sent back big-endian in LOGINACK
        tdsVersion = U32(data, 4)
        Dim ps = CInt(U32(data, 8))
        If ps >= 512 AndAlso ps <= 32767 Then packetSize = ps
        ' The user name and password in LOGIN7 are never read, so every login succeeds as long as
        ' the database opens, where SQL Server authenticates the login first.
        Dim dbOff = U16(data, 68), dbLen = U16(data, 70)
        Dim db = Encoding.Unicode.GetString(data, dbOff, dbLen * 2)
        If db = "" Then db = "master"
        Dim w As New TokenWriter
        Try
            eng = New Engine(Program.DataFolder)
            eng.OpenDatabase(db)
            loginDb = eng.CurrentDb
        Catch ex As Exception
            w.ErrorToken(4060, 1, 11, "Cannot open database """ & db & """ requested by the login. The login failed.", "")
            ' This failure message always names 'sa', whatever login the client sent; SQL Server
            ' names the login that failed.
            w.ErrorToken(18456, 1, 14, "Login failed for user 'sa'.", "")
            w.Done(2, 0, 0)
            Send(w)
            Return
        End Try
        w.EnvChange(1, eng.CurrentDb, "master")
        w.EnvChangeBytes(7, New Byte() {9, 4, &HD0, 0, &H34}, New Byte() {})
        w.EnvChange(4, packetSize.ToString(), "4096")
        ' LOGINACK
        Dim prog = "Microsoft SQL Server"
        Dim body As New TokenWriter
        body.B(1)
        body.B(CByte(tdsVersion >> 24)) : body.B(CByte((tdsVersion >> 16) And 255)) : body.B(CByte((tdsVersion >> 8) And 255)) : body.B(CByte(tdsVersion And 255))
        body.BVarChar(prog)
        body.B(16) : body.B(0) : body.B(0) : body.B(0)
        Dim bb = body.ToArray()
        w.B(&HAD) : w.U16(bb.Length) : w.Bytes(bb)
        w.Done(0, 0, 0)
        Send(w)
    End Sub

    Private Function SkipHeaders(data As Byte()) As Integer
        If data.Length >= 4 Then
            Dim total = CInt(U32(data, 0))
            If total >= 4 AndAlso total <= data.Length AndAlso total < 1000 Then Return total
        End If
        Return 0
    End Function

    Private Sub HandleBatch(data As Byte())
        Dim off = SkipHeaders(data)
        Dim sql = Encoding.Unicode.GetString(data, off, data.Length - off)
        Dim results = eng.ExecuteBatch(sql, Nothing)
        Dim w As New TokenWriter
        WriteResults(w, results, False)
        Send(w)
    End Sub

    Private Sub WriteResults(w As TokenWriter, results As List(Of ExecResult), inProc As Boolean)
        Dim hadError = False
        For i = 0 To results.Count - 1
            Dim r = results(i)
            Dim more = (i < results.Count - 1) OrElse inProc
            Dim st As Integer = If(more, 1, 0)
            Select Case r.Kind
                Case ResultKind.Rows
                    w.WriteResultSet(r.Table)
                    st = st Or &H10
                    If inProc Then w.DoneInProc(st, &HC1, r.Table.Rows.Count) Else w.Done(st, &HC1, r.Table.Rows.Count)
                Case ResultKind.Count
                    st = st Or &H10
                    If inProc Then w.DoneInProc(st, r.CurCmd, r.Count) Else w.Done(st, r.CurCmd, r.Count)
                Case ResultKind.NoCount
                    If inProc Then w.DoneInProc(st, r.CurCmd, 0) Else w.Done(st, r.CurCmd, 0)
                Case ResultKind.Err
                    hadError = True
                    w.ErrorToken(r.ErrNumber, 1, r.ErrClass, r.Message, "")
                    st = st Or 2
                    If inProc Then w.DoneInProc(st, 0, 0) Else w.Done(st, 0, 0)
                Case ResultKind.TranBegin
                    w.EnvChangeBytes(8, BitConverter.GetBytes(NewTran()), New Byte() {})
                    If inProc Then w.DoneInProc(st, 0, 0) Else w.Done(st, 0, 0)
                Case ResultKind.TranEnd
                    Dim old = BitConverter.GetBytes(tranDesc) : tranDesc = 0
                    w.EnvChangeBytes(If(r.Count = 1, 9, 10), New Byte() {}, old)
                    If inProc Then w.DoneInProc(st, 0, 0) Else w.Done(st, 0, 0)
            End Select
        Next
        If results.Count = 0 AndAlso Not inProc Then w.Done(0, 0, 0)
        If inProc Then
            ' The return status is not taken from the procedure: it is 0 unless a statement
            ' failed, where SQL Server sends the value of the procedure's own RETURN.
            w.B(&H79) : w.I32(If(hadError, -6, 0))
            w.DoneProc(If(hadError, 2, 0), &HE0, 0)
        End If
    End Sub

    Private Function NewTran() As Long
        tranDesc = System.Threading.Interlocked.Increment(tranCounter)
        Return tranDesc
    End Function

    Private Sub HandleTransMgr(data As Byte())
        Dim off = SkipHeaders(data)
        Dim req = U16(data, off) : off += 2
        Dim w As New TokenWriter
        Try
            Select Case req
                Case 5 ' begin
                    eng.BeginTran()
                    w.EnvChangeBytes(8, BitConverter.GetBytes(NewTran()), New Byte() {})
                Case 7 ' commit
                    eng.CommitTran()
                    Dim old = BitConverter.GetBytes(tranDesc) : tranDesc = 0
                    w.EnvChangeBytes(9, New Byte() {}, old)
                Case 8 ' rollback (to savepoint when a name is given)
                    Dim nameLen = If(off < data.Length, CInt(data(off)), 0)
                    Dim name = If(nameLen > 0, Encoding.Unicode.GetString(data, off + 1, nameLen * 2), "")
                    If name <> "" AndAlso eng.InTran Then
                        eng.RollbackTo(name)
                    Else
                        eng.RollbackTran()
                        Dim old = BitConverter.GetBytes(tranDesc) : tranDesc = 0
                        w.EnvChangeBytes(10, New Byte() {}, old)
                    End If
                Case 9 ' save
                    Dim nameLen = CInt(data(off))
                    eng.SaveTran(Encoding.Unicode.GetString(data, off + 1, nameLen * 2))
                Case Else
                    ' Only begin, commit, rollback and save requests are handled. Other
                    ' transaction-manager requests that SQL Server supports, such as promoting to
                    ' a distributed transaction, get error 3902 here.
                    Throw New Exception("The transaction request " & req & " is not supported.")
            End Select
            w.Done(0, 0, 0)
        Catch ex As Exception
            w.ErrorToken(3902, 1, 16, ex.Message, "")
            w.Done(2, 0, 0)
        End Try
        Send(w)
    End Sub

    ' ---- RPC ----
    Private Sub HandleRpc(data As Byte())
        Dim w As New TokenWriter
        Dim off = SkipHeaders(data)
        Dim procName As String
        Dim nl = U16(data, off) : off += 2
        If nl = &HFFFF Then
            Dim id = U16(data, off) : off += 2
            procName = If(id = 10, "sp_executesql", If(id = 13, "sp_prepexec", "proc" & id))
        Else
            procName = Encoding.Unicode.GetString(data, off, nl * 2) : off += nl * 2
        End If
        off += 2 ' option flags
        Dim pars As New List(Of KeyValuePair(Of String, Object))
        Try
            While off < data.Length
                If data(off) = &H80 OrElse data(off) = &HFF OrElse data(off) = &HFE Then Exit While
                Dim nameLen = data(off) : off += 1
                Dim pname = Encoding.Unicode.GetString(data, off, nameLen * 2) : off += nameLen * 2
                ' The status byte is skipped, so output parameters are read as plain inputs and no
                ' RETURNVALUE token comes back for them, unlike SQL Server, which returns each
                ' output parameter's value.
                off += 1 ' status
                Dim v = ReadTypedValue(data, off)
                pars.Add(New KeyValuePair(Of String, Object)(pname, v))
            End While
        Catch ex As Exception
            w.ErrorToken(8016, 1, 16, "The incoming RPC request could not be read: " & ex.Message, "")
            w.Done(2, 0, 0)
            Send(w)
            Return
        End Try
        Dim results As List(Of ExecResult)
        If procName.ToLowerInvariant().Contains("sp_executesql") AndAlso pars.Count >= 1 Then
            Dim sql = CStr(pars(0).Value)
            Dim dict As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
            For i = 2 To pars.Count - 1
                Dim n = pars(i).Key
                If Not n.StartsWith("@") Then n = "@" & n
                dict(n) = pars(i).Value
            Next
            results = eng.ExecuteBatch(sql, dict)
        Else
            ' other procedures: EXEC name 'arg', ...
            Dim sb As New StringBuilder("EXEC " & procName)
            Dim first = True
            For Each p In pars
                sb.Append(If(first, " ", ", "))
                first = False
                If p.Value Is Nothing OrElse TypeOf p.Value Is DBNull Then
                    sb.Append("NULL")
                ElseIf TypeOf p.Value Is String Then
                    sb.Append("'" & CStr(p.Value).Replace("'", "''") & "'")
                Else
                    sb.Append(Convert.ToString(p.Value, Globalization.CultureInfo.InvariantCulture))
                End If
            Next
            results = eng.ExecuteBatch(sb.ToString(), Nothing)
        End If
        WriteResults(w, results, True)
        Send(w)
    End Sub

    Private Shared Function ReadTypedValue(d As Byte(), ByRef o As Integer) As Object
        Dim t = d(o) : o += 1
        Select Case t
            Case &H1F : Return DBNull.Value
            Case &H30 : Dim v = d(o) : o += 1 : Return CLng(v)
            Case &H32 : Dim v = d(o) : o += 1 : Return CLng(v)
            Case &H34 : Dim v = BitConverter.ToInt16(d, o) : o += 2 : Return CLng(v)
            Case &H38 : Dim v = BitConverter.ToInt32(d, o) : o += 4 : Return CLng(v)
            Case &H7F : Dim v = BitConverter.ToInt64(d, o) : o += 8 : Return v
            Case &H3B : Dim v = BitConverter.ToSingle(d, o) : o += 4 : Return CDbl(v)
            Case &H3E : Dim v = BitConverter.ToDouble(d, o) : o += 8 : Return v
            Case &H3D : Dim v = ReadDateTime(d, o) : o += 8 : Return v
            Case &H3C : Dim v = ReadMoney8(d, o) : o += 8 : Return v
            Case &H7A : Dim v = BitConverter.ToInt32(d, o) / 10000.0 : o += 4 : Return v
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24
                o += 1 ' max len
                Dim l = d(o) : o += 1
                If l = 0 Then Return DBNull.Value
                Dim start = o : o += l
                Select Case t
                    Case &H26
                        Select Case l
                            Case 1 : Return CLng(d(start))
                            Case 2 : Return CLng(BitConverter.ToInt16(d, start))
                            Case 4 : Return CLng(BitConverter.ToInt32(d, start))
                            Case Else : Return BitConverter.ToInt64(d, start)
                        End Select
                    Case &H68 : Return CLng(If(d(start) <> 0, 1, 0))
                    Case &H6D : If l = 4 Then Return CDbl(BitConverter.ToSingle(d, start)) Else Return BitConverter.ToDouble(d, start)
                    Case &H6E : If l = 4 Then Return BitConverter.ToInt32(d, start) / 10000.0 Else Return ReadMoney8(d, start)
                    Case &H6F
                        If l = 4 Then
                            Dim days = BitConverter.ToUInt16(d, start), mins = BitConverter.ToUInt16(d, start + 2)
                            Return SqlFunctions.Iso(New DateTime(1900, 1, 1).AddDays(days).AddMinutes(mins))
                        End If
                        Return ReadDateTime(d, start)
                    Case Else
                        Dim g(15) As Byte : Buffer.BlockCopy(d, start, g, 0, 16) : Return New Guid(g).ToString()
                End Select
            Case &H6A, &H6C, &H37, &H3F
                o += 1
                Dim prec = d(o) : o += 1
                Dim scale = d(o) : o += 1
                Dim l = d(o) : o += 1
                If l = 0 Then Return DBNull.Value
                Dim sign = d(o)
                Dim mag As New System.Numerics.BigInteger(0)
                For i = l - 1 To 1 Step -1
                    mag = mag * 256 + d(o + i)
                Next
                o += l
                Dim dv = CDbl(mag) / Math.Pow(10, scale)
                If sign = 0 Then dv = -dv
                If scale = 0 AndAlso Math.Abs(dv) < 9.0E+18 Then Return CLng(dv)
                Return dv
            Case &H28
                Dim l = d(o) : o += 1
                If l = 0 Then Return DBNull.Value
                Dim days = d(o) Or (CInt(d(o + 1)) << 8) Or (CInt(d(o + 2)) << 16) : o += 3
                Return SqlFunctions.Iso(New DateTime(1, 1, 1).AddDays(days))
            Case &H29, &H2A, &H2B
                Dim scale = d(o) : o += 1
                Dim l = d(o) : o += 1
                If l = 0 Then Return DBNull.Value
                Dim tl = If(scale <= 2, 3, If(scale <= 4, 4, 5))
                Dim ticks As Long = 0
                For i = tl - 1 To 0 Step -1 : ticks = ticks * 256 + d(o + i) : Next
                Dim tspan = TimeSpan.FromTicks(CLng(ticks * Math.Pow(10, 7 - scale)))
                Dim res As DateTime = New DateTime(1, 1, 1)
                If t <> &H29 Then
                    Dim days = d(o + tl) Or (CInt(d(o + tl + 1)) << 8) Or (CInt(d(o + tl + 2)) << 16)
                    res = res.AddDays(days)
                End If
                o += l
                Return SqlFunctions.Iso(res.Add(tspan))
            Case &HA5, &HA7, &HAD, &HAF, &HE7, &HEF
                Dim maxLen = U16(d, o) : o += 2
                Dim isChar = (t = &HA7 OrElse t = &HAF OrElse t = &HE7 OrElse t = &HEF)
                If isChar Then o += 5
                Dim bytes As Byte()
                If maxLen = &HFFFF Then
                    Dim total = BitConverter.ToUInt64(d, o) : o += 8
                    If total = &HFFFFFFFFFFFFFFFFUL Then Return DBNull.Value
                    Dim ms As New MemoryStream
                    Do
                        Dim cl = CInt(BitConverter.ToUInt32(d, o)) : o += 4
                        If cl = 0 Then Exit Do
                        ms.Write(d, o, cl) : o += cl
                    Loop
                    bytes = ms.ToArray()
                Else
                    Dim l = U16(d, o) : o += 2
                    If l = &HFFFF Then Return DBNull.Value
                    bytes = New Byte(l - 1) {}
                    Buffer.BlockCopy(d, o, bytes, 0, l) : o += l
                End If
                If t = &HE7 OrElse t = &HEF Then Return Encoding.Unicode.GetString(bytes)
                ' char and varchar parameters are decoded as code page 1252, whatever collation
                ' the five bytes skipped above name, where SQL Server uses the code page of the
                ' parameter's collation.
                If isChar Then Return Encoding.GetEncoding(1252).GetString(bytes)
                Return bytes
            Case &H22, &H23, &H63
                o += 4 ' max len
                If t <> &H22 Then o += 5
                Dim l = BitConverter.ToInt32(d, o) : o += 4
                If l = -1 Then Return DBNull.Value
                Dim bytes(l - 1) As Byte
                Buffer.BlockCopy(d, o, bytes, 0, l) : o += l
                If t = &H63 Then Return Encoding.Unicode.GetString(bytes)
                If t = &H23 Then Return Encoding.GetEncoding(1252).GetString(bytes)
                Return bytes
            Case Else
                Throw New Exception("parameter type 0x" & Hex(t) & " is not supported")
        End Select
    End Function

    Private Shared Function ReadMoney8(d As Byte(), o As Integer) As Double
        Dim hi = BitConverter.ToInt32(d, o), lo = BitConverter.ToUInt32(d, o + 4)
        Return ((CLng(hi) << 32) Or lo) / 10000.0
    End Function

    Private Shared Function ReadDateTime(d As Byte(), o As Integer) As String
        Dim days = BitConverter.ToInt32(d, o), ticks = BitConverter.ToUInt32(d, o + 4)
        Return SqlFunctions.Iso(New DateTime(1900, 1, 1).AddDays(days).AddMilliseconds(Math.Round(ticks * 10 / 3.0)))
    End Function
End Class

' Builds the token stream of a reply.
Public Class TokenWriter
    Private ReadOnly ms As New MemoryStream

    Public Function ToArray() As Byte()
        Return ms.ToArray()
    End Function
    Public Sub B(v As Byte)
        ms.WriteByte(v)
    End Sub
    Public Sub Bytes(v As Byte())
        ms.Write(v, 0, v.Length)
    End Sub
    Public Sub U16(v As Integer)
        B(CByte(v And 255)) : B(CByte((v >> 8) And 255))
    End Sub
    Public Sub I32(v As Integer)
        Bytes(BitConverter.GetBytes(v))
    End Sub
    Public Sub I64(v As Long)
        Bytes(BitConverter.GetBytes(v))
    End Sub
    Public Sub BVarChar(s As String)
        If s Is Nothing Then s = ""
        If s.Length > 255 Then s = s.Substring(0, 255)
        B(CByte(s.Length)) : Bytes(Encoding.Unicode.GetBytes(s))
    End Sub
    Public Sub USVarChar(s As String)
        If s Is Nothing Then s = ""
        U16(s.Length) : Bytes(Encoding.Unicode.GetBytes(s))
    End Sub

    Public Sub EnvChange(type As Byte, newV As String, oldV As String)
        Dim nb = Encoding.Unicode.GetBytes(newV), ob = Encoding.Unicode.GetBytes(oldV)
        B(&HE3) : U16(1 + 1 + nb.Length + 1 + ob.Length)
        B(type) : B(CByte(newV.Length)) : Bytes(nb) : B(CByte(oldV.Length)) : Bytes(ob)
    End Sub
    Public Sub EnvChangeBytes(type As Byte, newV As Byte(), oldV As Byte())
        B(&HE3) : U16(1 + 1 + newV.Length + 1 + oldV.Length)
        B(type) : B(CByte(newV.Length)) : Bytes(newV) : B(CByte(oldV.Length)) : Bytes(oldV)
    End Sub

    Public Sub Done(status As Integer, curCmd As Integer, count As Long)
        B(&HFD) : U16(status) : U16(curCmd) : I64(count)
    End Sub
    Public Sub DoneInProc(status As Integer, curCmd As Integer, count As Long)
        B(&HFF) : U16(status) : U16(curCmd) : I64(count)
    End Sub
    Public Sub DoneProc(status As Integer, curCmd As Integer, count As Long)
        B(&HFE) : U16(status) : U16(curCmd) : I64(count)
    End Sub

    Public Sub ErrorToken(number As Integer, state As Byte, cls As Byte, msg As String, proc As String)
        Dim body As New TokenWriter
        body.I32(number) : body.B(state) : body.B(cls)
        ' The server name is a fixed string and the line number is always 1, where SQL Server
        ' reports the line of the batch that failed.
        body.USVarChar(msg) : body.BVarChar("ALNOZA") : body.BVarChar(proc) : body.I32(1)
        Dim bb = body.ToArray()
        B(&HAA) : U16(bb.Length) : Bytes(bb)
    End Sub

    ' COLMETADATA + ROW tokens for a result table
    Public Sub WriteResultSet(t As ResultTable)
        B(&H81) : U16(t.Columns.Count)
        For Each c In t.Columns
            Bytes(BitConverter.GetBytes(0UI)) ' user type
            Dim flags = 1 Or 8 ' nullable, updateable (read/write)
            If c.IsIdentity Then flags = &H10 Or 0
            U16(flags)
            Select Case c.Type
                Case ColType.Int : B(&H26) : B(4)
                Case ColType.BigInt : B(&H26) : B(8)
                Case ColType.Float : B(&H6D) : B(8)
                Case ColType.Bit : B(&H68) : B(1)
                Case ColType.DateTime : B(&H6F) : B(8)
                ' Every decimal column is described with precision 38, whatever precision it was
                ' declared with, where SQL Server sends the declared precision.
                Case ColType.Decimal : B(&H6C) : B(17) : B(38) : B(CByte(c.Scale))
                Case ColType.NVarChar
                    B(&HE7) : U16(If(c.IsMax, &HFFFF, 8000)) : Bytes(New Byte() {9, 4, &HD0, 0, &H34})
                Case ColType.VarBinary
                    B(&HA5) : U16(If(c.IsMax, &HFFFF, 8000))
            End Select
            BVarChar(c.Name)
        Next
        If t.Tables IsNot Nothing Then
            Dim tn As New TokenWriter
            For Each parts In t.Tables
                tn.B(CByte(parts.Length))
                For Each p In parts : tn.USVarChar(p) : Next
            Next
            Dim tb = tn.ToArray()
            B(&HA4) : U16(tb.Length) : Bytes(tb)
            Dim ci As New TokenWriter
            For i = 0 To t.Columns.Count - 1
                Dim c = t.Columns(i)
                Dim st As Integer = 0
                If c.IsExpression OrElse c.TableNum = 0 Then st = st Or 4
                If c.IsKey Then st = st Or 8
                Dim diff = c.TableNum > 0 AndAlso c.BaseName IsNot Nothing AndAlso Not c.BaseName.Equals(c.Name, StringComparison.Ordinal)
                If diff Then st = st Or &H20
                ci.B(CByte(i + 1)) : ci.B(CByte(c.TableNum)) : ci.B(CByte(st))
                If diff Then ci.BVarChar(c.BaseName)
            Next
            Dim cb = ci.ToArray()
            B(&HA5) : U16(cb.Length) : Bytes(cb)
        End If
        For Each row In t.Rows
            B(&HD1)
            For i = 0 To t.Columns.Count - 1
                WriteValue(t.Columns(i), row(i))
            Next
        Next
    End Sub

    Private Sub WriteValue(c As ResultColumn, v As Object)
        Dim isNull = v Is Nothing OrElse TypeOf v Is DBNull
        Select Case c.Type
            Case ColType.Int
                If isNull Then B(0) Else B(4) : I32(CInt(v))
            Case ColType.BigInt
                If isNull Then B(0) Else B(8) : I64(CLng(v))
            Case ColType.Float
                If isNull Then B(0) Else B(8) : Bytes(BitConverter.GetBytes(CDbl(v)))
            Case ColType.Bit
                If isNull Then B(0) Else B(1) : B(If(CBool(v), CByte(1), CByte(0)))
            Case ColType.DateTime
                If isNull Then
                    B(0)
                Else
                    Dim dt = CDate(v)
                    Dim baseD As New DateTime(1900, 1, 1)
                    Dim days = CInt(Math.Floor((dt.Date - baseD).TotalDays))
                    Dim ticks = CUInt(Math.Round(dt.TimeOfDay.TotalMilliseconds * 3 / 10))
                    If ticks >= 25920000UI Then ticks = 25919999UI
                    B(8) : I32(days) : Bytes(BitConverter.GetBytes(ticks))
                End If
            Case ColType.Decimal
                If isNull Then
                    B(0)
                Else
                    Dim dv = CDec(v)
                    Dim scaled = Decimal.Round(dv * CDec(Math.Pow(10, c.Scale)))
                    Dim neg = scaled < 0
                    Dim mag = New System.Numerics.BigInteger(Math.Abs(scaled))
                    Dim mb = mag.ToByteArray()
                    Dim outb(15) As Byte
                    Buffer.BlockCopy(mb, 0, outb, 0, Math.Min(16, mb.Length))
                    B(17) : B(If(neg, CByte(0), CByte(1))) : Bytes(outb)
                End If
            Case ColType.NVarChar
                If c.IsMax Then
                    If isNull Then
                        I64(-1)
                    Else
                        Dim bs = Encoding.Unicode.GetBytes(CStr(v))
                        I64(bs.Length)
                        If bs.Length > 0 Then I32(bs.Length) : Bytes(bs)
                        I32(0)
                    End If
                Else
                    If isNull Then
                        U16(&HFFFF)
                    Else
                        Dim bs = Encoding.Unicode.GetBytes(CStr(v))
                        U16(bs.Length) : Bytes(bs)
                    End If
                End If
            Case ColType.VarBinary
                If c.IsMax Then
                    If isNull Then
                        I64(-1)
                    Else
                        Dim bs = CType(v, Byte())
                        I64(bs.Length)
                        If bs.Length > 0 Then I32(bs.Length) : Bytes(bs)
                        I32(0)
                    End If
                Else
                    If isNull Then
                        U16(&HFFFF)
                    Else
                        Dim bs = CType(v, Byte())
                        U16(bs.Length) : Bytes(bs)
                    End If
                End If
        End Select
    End Sub
End Class
