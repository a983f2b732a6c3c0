' Stand-in for SQL Server for SncToSft's tests and runs; it is not SQL Server.
' One client connection: TDS 7.4 packets, login, requests and the tokens sent back.
Partial Class Session
    Private ReadOnly Cli As TcpClient, Ns As NetworkStream, O As New MemoryStream
    Public CurDb As String = "master", LoginDb As String = "master", LastErr As String
    Private TxDb As String, TxSnap As Byte(), TxId As Long, PackId As Byte
    Private Shared ReadOnly Coll As Byte() = {9, 4, &HD0, 0, &H34}
    Private Shared ReadOnly U As Encoding = Encoding.Unicode

    Sub New(c As TcpClient)
        Cli = c : If c IsNot Nothing Then Ns = c.GetStream()
    End Sub

    Sub Run()
        Try
            Do
                Dim typ As Byte = 0, st As Byte = 0, m = ReadMsg(typ, st)
                If m Is Nothing Then Exit Do
                O.SetLength(0)
                SyncLock Lk
                    Try
                        If (st And 8) <> 0 Then CurDb = LoginDb : Rollback() : FmtOnly = False : BulkTbl = Nothing
                        If Not Handle(typ, m) Then Exit Do
                    Catch e As Exception
                        O.SetLength(0)
                        ErrTok(If(TryCast(e, SqlErr), New SqlErr(50000, e.Message)))
                        Done(&HFD, 2, 0, 0)
                    End Try
                End SyncLock
                Flush()
            Loop
        Catch e As IOException
        Catch e As SocketException
        End Try
        SyncLock Lk
            Rollback()
        End SyncLock
        Cli.Close()
    End Sub

    Function ReadMsg(ByRef typ As Byte, ByRef st As Byte) As Byte()
        Dim ms As New MemoryStream, h(7) As Byte
        Do
            If Not ReadN(h) Then Return Nothing
            typ = h(0) : st = st Or h(1)
            Dim b(h(2) * 256 + h(3) - 9) As Byte
            If Not ReadN(b) Then Return Nothing
            ms.Write(b, 0, b.Length)
            If (h(1) And 1) <> 0 Then Return ms.ToArray()
        Loop
    End Function

    Function ReadN(b As Byte()) As Boolean
        Dim n = 0
        While n < b.Length
            Dim k = Ns.Read(b, n, b.Length - n)
            If k <= 0 Then Return False
            n += k
        End While
        Return True
    End Function

    Sub Flush()
        Dim d = O.ToArray(), p = 0
        Do
            Dim n = Math.Min(4088, d.Length - p), h As Byte() = {4, CByte(If(p + n >= d.Length, 1, 0)), CByte((n + 8) >> 8), CByte((n + 8) And 255), 0, 51, PackId, 0}
            PackId = CByte((PackId + 1) And 255)
            Ns.Write(h, 0, 8) : Ns.Write(d, p, n) : p += n
        Loop While p < d.Length
    End Sub

    ' Returns False when the connection is to be closed.
    Function Handle(typ As Byte, m As Byte()) As Boolean
        Select Case typ
            Case &H12 ' PRELOGIN: version, encryption NOT_SUP, instance ok, MARS off
                Bs(0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, 255, 11, 0, 12, 56, 0, 0, 2, 0, 0)
            Case &H10 : Return Login(m)
            Case 1 : RunSql(U.GetString(m, I32(m, 0), m.Length - I32(m, 0)), False, Nothing)
            Case 3 : Rpc(m)
            Case 14 : Tm(m)
            Case 7 : Bulk(m)
            Case 6 : Done(&HFD, &H20, 0, 0)
            Case Else : Throw New SqlErr(50000, "Unsupported TDS packet type " & typ & ".")
        End Select
        Return True
    End Function

    Function Login(m As Byte()) As Boolean
        Dim s = Function(o As Integer) U.GetString(m, U16(m, o), U16(m, o + 2) * 2)
        Dim db = s(68), user = s(40)
        If db = "" Then db = "master"
        If Not Dbs.ContainsKey(db) Then
            ErrTok(New SqlErr(4060, "Cannot open database """ & db & """ requested by the login. The login failed.", New SqlErr(18456, "Login failed for user '" & user & "'.")))
            Done(&HFD, 2, 0, 0) : Flush()
            Return False
        End If
        db = Dbs(db).Name : CurDb = db : LoginDb = db
        EnvStr(1, db, "master")
        Env(7, Coll, {})
        Dim pn = "Microsoft SQL Server"
        B(&HAD) : W16(10 + pn.Length * 2) : Bs(1, &H74, 0, 0, 4) : BStr(pn) : Bs(11, 0, 12, 56)
        EnvStr(4, "4096", "4096")
        Done(&HFD, 0, 0, 0)
        Return True
    End Function

    Sub Rpc(m As Byte())
        Dim p = I32(m, 0), n = U16(m, p), proc As String ' p skips ALL_HEADERS
        p += 2
        If n = &HFFFF Then proc = If(U16(m, p) = 10, "sp_executesql", "#" & U16(m, p)) : p += 2 Else proc = U.GetString(m, p, n * 2) : p += n * 2
        p += 2
        Dim names As New List(Of String), vals As New List(Of Object)
        While p < m.Length AndAlso m(p) < &H80
            names.Add(U.GetString(m, p + 1, m(p) * 2).Trim()) : p += 2 + m(p) * 2
            vals.Add(ReadVal(m, p, ReadTi(m, p)))
        End While
        Dim prm As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        For k = 0 To names.Count - 1
            If names(k) <> "" Then prm(names(k)) = vals(k)
        Next
        If proc.EndsWith("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
            For k = 0 To 1 : If names.Count > k AndAlso names(k) <> "" Then prm.Remove(names(k))
            Next
            RunSql(CStr(vals(0)), True, prm)
        ElseIf proc.EndsWith("sp_detach_db", StringComparison.OrdinalIgnoreCase) AndAlso vals.Count > 0 Then
            Detach(CStr(vals(0))) : B(&H79) : W32(0) : Done(&HFE, 0, 0, 0)
        Else
            Throw New SqlErr(2812, "Could not find stored procedure '" & proc & "'.")
        End If
    End Sub

    ' Transaction manager request: begin, commit, rollback.
    Sub Tm(m As Byte())
        Select Case U16(m, I32(m, 0))
            Case 5
                Rollback()
                Dbs(CurDb).Save() : TxDb = CurDb : TxSnap = File.ReadAllBytes(Dbs(CurDb).File) : TxId += 1
                Env(8, BitConverter.GetBytes(TxId), {})
            Case 7
                If TxDb Is Nothing Then Throw New SqlErr(3902, "The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.")
                TxDb = Nothing : Env(9, {}, BitConverter.GetBytes(TxId))
            Case 8
                If TxDb Is Nothing Then Throw New SqlErr(3903, "The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.")
                Rollback() : Env(10, {}, BitConverter.GetBytes(TxId))
        End Select
        Done(&HFD, 0, 0, 0)
    End Sub

    Sub Rollback()
        If TxDb Is Nothing Then Return
        If Dbs.ContainsKey(TxDb) Then
            Dim d = Dbs(TxDb)
            File.WriteAllBytes(d.File, TxSnap)
            d.Ds = OpenDb(d.Name, Nothing).Ds
        End If
        TxDb = Nothing
    End Sub

    ' BulkLoadBCP: COLMETADATA, ROW tokens and DONE, after an INSERT BULK statement.
    Sub Bulk(m As Byte())
        If BulkTbl Is Nothing Then Throw New SqlErr(4804, "While reading current row from host, a premature end-of-message was encountered--an incoming ROW or NBCROW token may have been dropped.")
        Dim t = BulkTbl : BulkTbl = Nothing
        Dim p = 1, n = U16(m, p), tis As New List(Of Integer()), cols As New List(Of DataColumn)
        p += 2
        For k = 1 To n
            p += 6
            tis.Add(ReadTi(m, p))
            Dim nm = U.GetString(m, p + 1, m(p) * 2)
            p += 1 + m(p) * 2
            cols.Add(t.Columns(nm))
        Next
        Dim rows As New List(Of DataRow)
        While m(p) = &HD1
            p += 1
            Dim r = t.NewRow()
            For k = 0 To n - 1
                SetVal(r, cols(k), ReadVal(m, p, tis(k)))
            Next
            rows.Add(r)
        End While
        For Each r In rows
            SetId(r) : t.Rows.Add(r)
        Next
        Dbs(BulkDb).Save()
        Done(&HFD, &H10, 0, rows.Count)
    End Sub

    ' TYPE_INFO: {tds type, length, precision, scale}.
    Shared Function ReadTi(m As Byte(), ByRef p As Integer) As Integer()
        Dim t As Integer = m(p), r = {t, 0, 0, 0}
        p += 1
        Select Case t
            Case &H26, &H68, &H6D, &H6F, &H6E, &H24 : r(1) = m(p) : p += 1
            Case &H6A, &H6C : r(1) = m(p) : r(2) = m(p + 1) : r(3) = m(p + 2) : p += 3
            Case &HE7, &HA7, &HEF, &HAF : r(1) = U16(m, p) : p += 7
            Case &HA5, &HAD : r(1) = U16(m, p) : p += 2
            Case &H63, &H23 : r(1) = I32(m, p) : p += 9
            Case &H2A, &H29 : r(3) = m(p) : p += 1
            Case &H28
            Case &H30, &H32 : r(1) = 1
            Case &H34 : r(1) = 2
            Case &H38, &H3B, &H3A, &H7A : r(1) = 4
            Case &H7F, &H3E, &H3D, &H3C : r(1) = 8
            Case Else : Throw New SqlErr(50000, "Unsupported TDS type 0x" & t.ToString("X2") & ".")
        End Select
        Return r
    End Function

    Shared Function ReadVal(m As Byte(), ByRef p As Integer, ti As Integer()) As Object
        Dim t = ti(0), n As Integer
        Select Case t
            Case &H30, &H32, &H34, &H38, &H3B, &H3A, &H7A, &H7F, &H3E, &H3D, &H3C : n = ti(1)
            Case &HE7, &HA7, &HEF, &HAF, &HA5, &HAD
                If ti(1) = &HFFFF Then
                    If BitConverter.ToInt64(m, p) = -1 Then p += 8 : Return DBNull.Value
                    p += 8
                    Dim ms As New MemoryStream
                    Do
                        Dim k = I32(m, p) : p += 4
                        If k = 0 Then Exit Do
                        ms.Write(m, p, k) : p += k
                    Loop
                    Return Bytes(t, ms.ToArray(), 0, CInt(ms.Length))
                End If
                n = U16(m, p) : p += 2
                If n = &HFFFF Then Return DBNull.Value
            Case &H63, &H23
                n = I32(m, p) : p += 4
                If n < 0 Then Return DBNull.Value
            Case Else
                n = m(p) : p += 1
                If n = 0 Then Return DBNull.Value
        End Select
        Dim v = Bytes(t, m, p, n, ti(3)) : p += n
        Return v
    End Function

    Shared Function Bytes(t As Integer, m As Byte(), p As Integer, n As Integer, Optional scl As Integer = 0) As Object
        Select Case t
            Case &H26, &H30, &H34, &H38, &H7F
                Select Case n
                    Case 1 : Return CInt(m(p))
                    Case 2 : Return CInt(BitConverter.ToInt16(m, p))
                    Case 4 : Return BitConverter.ToInt32(m, p)
                End Select
                Return BitConverter.ToInt64(m, p)
            Case &H68, &H32 : Return m(p) <> 0
            Case &H6D, &H3E, &H3B : Return If(n = 4, CDbl(BitConverter.ToSingle(m, p)), BitConverter.ToDouble(m, p))
            Case &H6F, &H3D, &H3A
                If n = 4 Then Return New DateTime(1900, 1, 1).AddDays(U16(m, p)).AddMinutes(U16(m, p + 2))
                Return New DateTime(1900, 1, 1).AddDays(I32(m, p)).AddMilliseconds(Math.Round(CUInt(I32(m, p + 4) And &H7FFFFFFF) * 10 / 3.0))
            Case &H6E, &H3C, &H7A
                Return If(n = 4, I32(m, p), (CLng(I32(m, p)) << 32) Or CUInt(BitConverter.ToUInt32(m, p + 4))) / 10000D
            Case &H6A, &H6C
                Dim b(15) As Byte : Array.Copy(m, p + 1, b, 0, n - 1)
                Return New Decimal(BitConverter.ToInt32(b, 0), BitConverter.ToInt32(b, 4), BitConverter.ToInt32(b, 8), m(p) = 0, CByte(scl))
            Case &HE7, &HEF, &H63 : Return U.GetString(m, p, n)
            Case &HA7, &HAF, &H23 : Return Encoding.GetEncoding(1252).GetString(m, p, n)
            Case &H24 : Return New Guid(m.Skip(p).Take(16).ToArray())
            Case &H28 : Return New DateTime(1, 1, 1).AddDays(m(p) Or CInt(m(p + 1)) << 8 Or CInt(m(p + 2)) << 16)
            Case &H2A
                Dim tm = 0L
                For k = n - 4 To 0 Step -1 : tm = tm * 256 + m(p + k) : Next
                Dim dp = p + n - 3
                Return New DateTime(1, 1, 1).AddDays(m(dp) Or CInt(m(dp + 1)) << 8 Or CInt(m(dp + 2)) << 16).AddTicks(tm * CLng(10 ^ (7 - scl)))
        End Select
        Return m.Skip(p).Take(n).ToArray()
    End Function

    ' ---- token writers ----
    Sub B(x As Integer)
        O.WriteByte(CByte(x And 255))
    End Sub
    Sub Bs(ParamArray x As Integer())
        For Each v In x : B(v) : Next
    End Sub
    Sub Raw(x As Byte())
        O.Write(x, 0, x.Length)
    End Sub
    Sub W16(x As Integer)
        B(x) : B(x >> 8)
    End Sub
    Sub W32(x As Integer)
        Raw(BitConverter.GetBytes(x))
    End Sub
    Sub BStr(s As String)
        B(s.Length) : Raw(U.GetBytes(s))
    End Sub
    Sub WStr(s As String)
        W16(s.Length) : Raw(U.GetBytes(s))
    End Sub
    Shared Function U16(m As Byte(), p As Integer) As Integer
        Return m(p) Or CInt(m(p + 1)) << 8
    End Function
    Shared Function I32(m As Byte(), p As Integer) As Integer
        Return BitConverter.ToInt32(m, p)
    End Function

    Sub Done(tok As Integer, st As Integer, cmd As Integer, cnt As Long)
        B(tok) : W16(st) : W16(cmd) : Raw(BitConverter.GetBytes(cnt))
    End Sub

    Sub Env(typ As Integer, nv As Byte(), ov As Byte())
        B(&HE3) : W16(3 + nv.Length + ov.Length) : B(typ) : B(nv.Length) : Raw(nv) : B(ov.Length) : Raw(ov)
    End Sub

    Sub EnvStr(typ As Integer, nv As String, ov As String)
        B(&HE3) : W16(3 + 2 * (nv.Length + ov.Length)) : B(typ) : BStr(nv) : BStr(ov)
    End Sub

    Sub ErrTok(e As SqlErr)
        LastErr = e.Message
        Dim sv = Environment.MachineName & "\SQLEXPRESS"
        While e IsNot Nothing
            B(&HAA) : W16(14 + 2 * (e.Message.Length + sv.Length)) : W32(e.Num) : B(1) : B(e.Cls)
            WStr(e.Message) : BStr(sv) : B(0) : W32(1)
            e = e.More
        End While
    End Sub

    Sub ColMeta(cols As List(Of Col))
        B(&H81) : W16(cols.Count)
        For Each c In cols
            W32(0) : W16(If(c.Nul, 1, 0) Or If(c.Id, &H10, 8))
            Dim fx = Array.IndexOf({"int", "bigint", "bit", "float", "datetime"}, c.Ty)
            If fx >= 0 AndAlso Not c.Nul Then
                B({&H38, &H7F, &H32, &H3E, &H3D}(fx))
            ElseIf fx >= 0 Then
                Bs({&H26, &H26, &H68, &H6D, &H6F}(fx), {4, 8, 1, 8, 8}(fx))
            End If
            Select Case c.Ty
                Case "int", "bigint", "bit", "float", "datetime"
                Case "decimal" : Bs(&H6A, 17, c.N, c.S)
                Case Else : B(&HE7) : W16(c.N * 2) : Raw(Coll)
            End Select
            BStr(c.Name)
        Next
    End Sub

    Sub RowTok(cols As List(Of Col), v As Object())
        B(&HD1)
        For k = 0 To cols.Count - 1
            Dim c = cols(k), x = v(k)
            If IsDBNull(x) OrElse x Is Nothing Then
                If c.Ty = "nvarchar" Then W16(&HFFFF) Else B(0)
                Continue For
            End If
            Dim fx = Array.IndexOf({"int", "bigint", "bit", "float", "datetime"}, c.Ty)
            If fx >= 0 AndAlso c.Nul Then B({4, 8, 1, 8, 8}(fx))
            Select Case c.Ty
                Case "int" : W32(CInt(x))
                Case "bigint" : Raw(BitConverter.GetBytes(CLng(x)))
                Case "bit" : B(If(CBool(x), 1, 0))
                Case "float" : Raw(BitConverter.GetBytes(CDbl(x)))
                Case "datetime"
                    Dim d = CDate(x), t = CLng(Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3)), dd = (d.Date - New DateTime(1900, 1, 1)).Days
                    If t >= 25920000 Then dd += 1 : t = 0
                    W32(dd) : W32(CInt(t))
                Case "decimal"
                    Dim dv = Decimal.Round(CDec(x) * CDec(10 ^ c.S), 0), bits = Decimal.GetBits(Math.Abs(dv))
                    B(17) : B(If(dv < 0, 0, 1)) : W32(bits(0)) : W32(bits(1)) : W32(bits(2)) : W32(0)
                Case Else
                    Dim s = CStr(x) : W16(s.Length * 2) : Raw(U.GetBytes(s))
            End Select
        Next
    End Sub

    Sub Result(cols As List(Of Col), rows As List(Of Object()))
        ColMeta(cols)
        If Not FmtOnly Then
            For Each r In rows : RowTok(cols, r) : Next
        End If
    End Sub
End Class
