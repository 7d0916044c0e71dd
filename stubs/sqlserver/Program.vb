' SQL Server stand-in for tests and local runs: a TDS listener that hands each statement to SQLite.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Module Program
    Sub Main(args As String())
        If args.Length < 3 Then Console.Error.WriteLine("usage: <port> <dbfile> <schema.sql>") : Environment.Exit(2)
        Db.Init(args(1), args(2))
        Dim l As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        l.Start()
        Console.WriteLine("listening 127.0.0.1:" & CType(l.LocalEndpoint, IPEndPoint).Port)
        Console.Out.Flush()
        Do
            Dim c = l.AcceptTcpClient()
            c.NoDelay = True
            Dim s As New Session(c.GetStream())
            Dim th As New Threading.Thread(Sub()
                                               Try
                                                   s.Serve()
                                               Catch ex As Exception
                                               End Try
                                               c.Close()
                                           End Sub) With {.IsBackground = True}
            th.Start()
        Loop
    End Sub
End Module

Class Session
    ReadOnly s As Stream
    Dim pk As Integer = 4096, w As BinaryWriter
    Shared ReadOnly Coll As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    Public Sub New(st As Stream)
        s = st
    End Sub

    Public Sub Serve()
        Do
            Dim ty As Byte, m = ReadMsg(ty)
            If m Is Nothing Then Return
            w = New BinaryWriter(New MemoryStream(), Encoding.Unicode)
            Dim newPk = pk
            Select Case ty
                Case &H12 ' PRELOGIN: VERSION, ENCRYPTION=not supported, INSTOPT, THREADID, MARS
                    Dim opts = {New Byte() {16, 0, 7, &HD0, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {0, 0, 0, 0}, New Byte() {0}}
                    Dim off = opts.Length * 5 + 1
                    For i = 0 To opts.Length - 1
                        w.Write(New Byte() {CByte(i), CByte(off >> 8), CByte(off And 255), 0, CByte(opts(i).Length)}) : off += opts(i).Length
                    Next
                    w.Write(CByte(&HFF))
                    For Each o In opts : w.Write(o) : Next
                Case &H10 ' LOGIN7
                    Dim req = BitConverter.ToInt32(m, 8)
                    If req >= 512 AndAlso req <= 32767 Then newPk = req
                    Dim db = Encoding.Unicode.GetString(m, BitConverter.ToUInt16(m, 68), BitConverter.ToUInt16(m, 70) * 2)
                    Env(1, BV(db), BV("master"))
                    Env(7, {5, &H9, &H4, &HD0, &H0, &H34}, {0})
                    Env(4, BV(newPk.ToString()), BV(pk.ToString()))
                    Dim prog = BV("SQLite")
                    w.Write(CByte(&HAD)) : w.Write(CUShort(10 + prog.Length)) : w.Write(CByte(1))
                    w.Write(New Byte() {&H74, 0, 0, 4}) : w.Write(prog) : w.Write(New Byte() {16, 0, 0, 0})
                    Done(&HFD, 0, 0)
                Case &H1 ' SQL batch
                    Dim h = Headers(m)
                    Respond(Db.Run(Encoding.Unicode.GetString(m, h, m.Length - h), Nothing), False)
                Case &H3 ' RPC: sp_executesql
                    Rpc(m)
                Case &H6 ' attention
                    Done(&HFD, &H20, 0)
                Case Else
                    Respond((New List(Of Result), "request type " & ty & " not supported"), False)
            End Select
            Send(w.BaseStream)
            pk = newPk
        Loop
    End Sub

    Function Headers(m As Byte()) As Integer
        Dim h = If(m.Length >= 4, BitConverter.ToInt32(m, 0), 0)
        Return If(h >= 4 AndAlso h <= m.Length, h, 0)
    End Function

    Function ReadMsg(ByRef ty As Byte) As Byte()
        Dim ms As New MemoryStream, h(7) As Byte
        Do
            If Not Fill(h) Then Return Nothing
            ty = h(0)
            Dim b(h(2) * 256 + h(3) - 9) As Byte
            If Not Fill(b) Then Return Nothing
            ms.Write(b, 0, b.Length)
            If (h(1) And 1) <> 0 Then Return ms.ToArray()
        Loop
    End Function

    Function Fill(b As Byte()) As Boolean
        Dim o = 0
        While o < b.Length
            Dim n = s.Read(b, o, b.Length - o)
            If n <= 0 Then Return False
            o += n
        End While
        Return True
    End Function

    Sub Send(ms As MemoryStream)
        Dim data = ms.ToArray(), off = 0, id = 1
        Do
            Dim n = Math.Min(pk - 8, data.Length - off), p(n + 7) As Byte
            p(0) = 4 : p(1) = If(off + n >= data.Length, 1, 0) : p(2) = (n + 8) >> 8 : p(3) = (n + 8) And 255 : p(6) = id And 255
            Array.Copy(data, off, p, 8, n)
            s.Write(p, 0, p.Length)
            off += n : id += 1
        Loop While off < data.Length
    End Sub

    Shared Function BV(t As String) As Byte()
        Dim b = Encoding.Unicode.GetBytes(t)
        Return New Byte() {CByte(t.Length)}.Concat(b).ToArray()
    End Function

    Sub Env(type As Byte, nv As Byte(), ov As Byte())
        w.Write(CByte(&HE3)) : w.Write(CUShort(1 + nv.Length + ov.Length)) : w.Write(type) : w.Write(nv) : w.Write(ov)
    End Sub

    Sub Done(tok As Byte, status As Integer, count As Long)
        w.Write(tok) : w.Write(CUShort(status)) : w.Write(CUShort(0)) : w.Write(count)
    End Sub

    Sub Respond(r As (List(Of Result), String), proc As Boolean)
        Dim res = r.Item1, err = r.Item2, tok As Byte = If(proc, &HFF, &HFD)
        For i = 0 To res.Count - 1
            Dim x = res(i), more = i < res.Count - 1 OrElse err IsNot Nothing OrElse proc
            If x.Names IsNot Nothing Then Rows(x)
            Done(tok, If(more, 1, 0) Or If(x.Count >= 0, &H10, 0), Math.Max(x.Count, 0))
        Next
        If err IsNot Nothing Then
            If err.Length > 4000 Then err = err.Substring(0, 4000)
            Dim srv = BV("sqlite"), msg = Encoding.Unicode.GetBytes(err)
            w.Write(CByte(&HAA)) : w.Write(CUShort(4 + 1 + 1 + 2 + msg.Length + srv.Length + 1 + 4))
            w.Write(50000) : w.Write(CByte(1)) : w.Write(CByte(16)) : w.Write(CUShort(err.Length)) : w.Write(msg) : w.Write(srv) : w.Write(CByte(0)) : w.Write(1)
        End If
        If proc Then
            w.Write(CByte(&H79)) : w.Write(If(err Is Nothing, 0, 1))
            Done(&HFE, If(err Is Nothing, 0, 2), 0)
        ElseIf err IsNot Nothing OrElse res.Count = 0 Then
            Done(&HFD, If(err Is Nothing, 0, 2), 0)
        End If
    End Sub

    Sub Rows(r As Result)
        w.Write(CByte(&H81)) : w.Write(CUShort(r.Names.Length))
        For i = 0 To r.Names.Length - 1
            w.Write(0) : w.Write(CUShort(1))
            Select Case r.Kinds(i)
                Case "I"c : w.Write(New Byte() {&H26, 4})
                Case "L"c : w.Write(New Byte() {&H26, 8})
                Case "F"c : w.Write(New Byte() {&H6D, 8})
                Case "B"c : w.Write(New Byte() {&H68, 1})
                Case "D"c : w.Write(New Byte() {&H6F, 8})
                Case Else : w.Write(CByte(&HE7)) : w.Write(CUShort(If(r.Kinds(i) = "M"c, &HFFFF, 8000))) : w.Write(Coll)
            End Select
            Dim nm = r.Names(i)
            w.Write(BV(If(nm.Length > 128, nm.Substring(0, 128), nm)))
        Next
        For Each row In r.Rows
            w.Write(CByte(&HD1))
            For i = 0 To row.Length - 1
                Dim v = row(i), k = r.Kinds(i)
                If k = "S"c OrElse k = "M"c Then
                    Dim b = If(v Is Nothing, Nothing, Encoding.Unicode.GetBytes(CStr(v)))
                    If k = "S"c Then
                        w.Write(CUShort(If(b Is Nothing, &HFFFF, b.Length)))
                    Else
                        w.Write(If(b Is Nothing, ULong.MaxValue, CULng(b.Length)))
                        If b IsNot Nothing AndAlso b.Length > 0 Then w.Write(b.Length)
                    End If
                    If b IsNot Nothing Then w.Write(b)
                    If k = "M"c AndAlso b IsNot Nothing Then w.Write(0)
                ElseIf v Is Nothing Then
                    w.Write(CByte(0))
                Else
                    Select Case k
                        Case "I"c : w.Write(CByte(4)) : w.Write(CInt(v))
                        Case "L"c : w.Write(CByte(8)) : w.Write(CLng(v))
                        Case "F"c : w.Write(CByte(8)) : w.Write(CDbl(v))
                        Case "B"c : w.Write(CByte(1)) : w.Write(CByte(If(v, 1, 0)))
                        Case "D"c
                            Dim d As DateTime = v
                            w.Write(CByte(8)) : w.Write((d.Date - #1/1/1900#).Days)
                            w.Write(CUInt(Math.Min(25919999, Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3))))
                    End Select
                End If
            Next
        Next
    End Sub

    ' RPC: only sp_executesql (proc id 10 or by name); parameters become SQLite @name parameters.
    Sub Rpc(m As Byte())
        Dim p = Headers(m), nl = BitConverter.ToUInt16(m, p), proc As String
        p += 2
        If nl = &HFFFF Then
            proc = If(BitConverter.ToUInt16(m, p) = 10, "sp_executesql", "#" & BitConverter.ToUInt16(m, p)) : p += 2
        Else
            proc = Encoding.Unicode.GetString(m, p, nl * 2) : p += nl * 2
        End If
        p += 2
        Dim vals As New List(Of Object), prm As New Dictionary(Of String, Object)
        While p < m.Length AndAlso m(p) <> &H80 AndAlso m(p) < &HFE
            Dim n = Encoding.Unicode.GetString(m, p + 1, m(p) * 2)
            p += 2 + m(p) * 2
            Dim v = Value(m, p)
            vals.Add(v)
            If vals.Count > 2 Then prm(n) = v
        End While
        If Not proc.EndsWith("sp_executesql", StringComparison.OrdinalIgnoreCase) OrElse vals.Count = 0 Then
            Respond((New List(Of Result), "procedure " & proc & " not supported"), True)
        Else
            Respond(Db.Run(CStr(vals(0)), prm), True)
        End If
    End Sub

    Function Value(m As Byte(), ByRef p As Integer) As Object
        Dim t = m(p), ml = 0, sc = 0
        p += 1
        Select Case t
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24 : ml = m(p) : p += 1
            Case &H6A, &H6C : sc = m(p + 2) : p += 3
            Case &H29, &H2A, &H2B : sc = m(p) : p += 1
            Case &HA7, &HAF, &HE7, &HEF : ml = BitConverter.ToUInt16(m, p) : p += 7
            Case &HA5, &HAD : ml = BitConverter.ToUInt16(m, p) : p += 2
            Case &H28
            Case Else : Throw New NotSupportedException("parameter type " & t)
        End Select
        Dim b As Byte()
        If ml = &HFFFF Then
            Dim total = BitConverter.ToUInt64(m, p), ms As New MemoryStream
            p += 8
            If total = ULong.MaxValue Then Return Nothing
            Do
                Dim cl = BitConverter.ToInt32(m, p)
                p += 4
                If cl = 0 Then Exit Do
                ms.Write(m, p, cl) : p += cl
            Loop
            b = ms.ToArray()
        ElseIf t >= &HA5 Then
            Dim l = BitConverter.ToUInt16(m, p)
            p += 2
            If l = &HFFFF Then Return Nothing
            b = m.Skip(p).Take(l).ToArray() : p += l
        Else
            Dim l = m(p)
            p += 1
            If l = 0 Then Return Nothing
            b = m.Skip(p).Take(l).ToArray() : p += l
        End If
        Dim d0 = #1/1/1900#
        Select Case t
            Case &HE7, &HEF
                Dim str = Encoding.Unicode.GetString(b)
                Return If(NormDate(str), str)
            Case &HA7, &HAF : Return Encoding.UTF8.GetString(b)
            Case &HA5, &HAD : Return b
            Case &H24 : Return New Guid(b).ToString()
            Case &H68 : Return CLng(b(0))
            Case &H26 : Return If(b.Length = 1, CLng(b(0)), If(b.Length = 2, CLng(BitConverter.ToInt16(b, 0)), If(b.Length = 4, CLng(BitConverter.ToInt32(b, 0)), BitConverter.ToInt64(b, 0))))
            Case &H6D : Return If(b.Length = 4, CDbl(BitConverter.ToSingle(b, 0)), BitConverter.ToDouble(b, 0))
            Case &H6E : Return If(b.Length = 4, BitConverter.ToInt32(b, 0), (CLng(BitConverter.ToInt32(b, 0)) << 32) Or BitConverter.ToUInt32(b, 4)) / 10000.0
            Case &H6A, &H6C
                Dim mag = New Numerics.BigInteger(b.Skip(1).Concat({CByte(0)}).ToArray())
                Return If(b(0) = 1, 1, -1) * CDbl(mag) / Math.Pow(10, sc)
        End Select
        Dim dt As DateTime
        If t = &H6F Then
            dt = If(b.Length = 4, d0.AddDays(BitConverter.ToUInt16(b, 0)).AddMinutes(BitConverter.ToUInt16(b, 2)), d0.AddDays(BitConverter.ToInt32(b, 0)).AddMilliseconds(BitConverter.ToUInt32(b, 4) / 0.3))
        Else
            Dim tl = b.Length - If(t = &H2B, 5, 3), tm = 0L
            If t = &H29 Then tl = b.Length
            For i = tl - 1 To 0 Step -1 : tm = tm * 256 + b(i) : Next
            Dim days = If(t = &H29, 0, b(tl) Or (CInt(b(tl + 1)) << 8) Or (CInt(b(tl + 2)) << 16))
            If t = &H28 Then tl = 0 : tm = 0 : days = b(0) Or (CInt(b(1)) << 8) Or (CInt(b(2)) << 16)
            dt = New DateTime(1, 1, 1).AddDays(days).AddTicks(CLng(tm * Math.Pow(10, 7 - sc)))
        End If
        Return dt.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
    End Function
End Class
