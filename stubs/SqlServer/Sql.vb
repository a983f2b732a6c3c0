' Stand-in for SQL Server for SncToSft's tests and runs; it is not SQL Server.
' The T-SQL subset: lexer, and a parser run twice per batch (syntax check, then execution).
Partial Class Session
    Class Tk
        Public K As Char, T As String, Ln As Integer ' K: w word, q [quoted], s string, n number, p @var, o symbol
    End Class

    Private Toks As List(Of Tk), I As Integer, X As Boolean, Prm As Dictionary(Of String, Object)
    Public FmtOnly As Boolean
    Private BulkTbl As DataTable, BulkDb As String, DSt As Integer, DCmd As Integer, DCnt As Long
    Private Shared ReadOnly Kw As New HashSet(Of String)(("SELECT FROM WHERE TABLE DATABASE ON TO WITH SET UPDATE INSERT INTO VALUES TRUNCATE DBCC USE " &
        "BACKUP RESTORE ALTER EXEC EXECUTE CREATE NULL NOT AND AUTHORIZATION IDENTITY PRIMARY KEY BULK AS").Split(" "c), StringComparer.OrdinalIgnoreCase)

    Sub RunSql(sql As String, rpc As Boolean, p As Dictionary(Of String, Object))
        Dim dt = If(rpc, &HFF, &HFD)
        Prm = p : LastErr = Nothing
        Try
            Toks = Lex(sql)
            For Each X In {False, True}
                I = 0
                Dim pend = False
                While I < Toks.Count
                    If Eat(";") Then Continue While
                    If X AndAlso pend Then Done(dt, DSt Or 1, DCmd, DCnt)
                    DSt = 0 : DCmd = 0 : DCnt = 0 : Stmt() : pend = True
                End While
                If X AndAlso rpc Then
                    If pend Then Done(dt, DSt Or 1, DCmd, DCnt)
                    B(&H79) : W32(0) : Done(&HFE, 0, 0, 0)
                ElseIf X Then
                    Done(dt, DSt, DCmd, DCnt)
                End If
            Next
        Catch e As SqlErr
            ErrTok(e) : Done(If(rpc, &HFE, &HFD), 2, 0, 0)
        End Try
    End Sub

    Shared Function Lex(s As String) As List(Of Tk)
        Dim r As New List(Of Tk), i = 0, ln = 1
        While i < s.Length
            Dim c = s(i), nx = If(i + 1 < s.Length, s(i + 1), " "c), st = i, k As Char = "o"c, t As String = Nothing
            If c = vbLf Then ln += 1
            If Char.IsWhiteSpace(c) Then i += 1 : Continue While
            If c = "-"c AndAlso nx = "-"c Then
                While i < s.Length AndAlso s(i) <> vbLf : i += 1 : End While
                Continue While
            ElseIf c = "/"c AndAlso nx = "*"c Then
                Dim e = s.IndexOf("*/", i + 2) : If e < 0 Then e = s.Length - 2
                ln += s.Substring(i, e - i).Count(Function(ch) ch = vbLf) : i = e + 2 : Continue While
            ElseIf c = "["c OrElse c = """"c OrElse c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso nx = "'"c) Then
                If c = "N"c OrElse c = "n"c Then i += 1
                Dim q = s(i), cl = If(q = "["c, "]"c, q), sb As New StringBuilder
                k = If(q = "'"c, "s"c, "q"c) : i += 1
                Do
                    If i >= s.Length Then Throw New SqlErr(105, "Unclosed quotation mark after the character string '" & sb.ToString() & "'.")
                    If s(i) = cl Then
                        If i + 1 < s.Length AndAlso s(i + 1) = cl Then sb.Append(cl) : i += 2 : Continue Do
                        i += 1 : Exit Do
                    End If
                    sb.Append(s(i)) : i += 1
                Loop
                t = sb.ToString()
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso Char.IsDigit(nx)) Then
                k = "n"c
                While i < s.Length AndAlso (Char.IsDigit(s(i)) OrElse s(i) = "."c) : i += 1 : End While
            ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "#"c OrElse c = "@"c Then
                k = If(c = "@"c, "p"c, "w"c) : i += 1
                While i < s.Length AndAlso (Char.IsLetterOrDigit(s(i)) OrElse "_@#$".Contains(s(i))) : i += 1 : End While
            ElseIf c = ":"c AndAlso nx = ":"c Then
                i += 2
            Else
                i += 1
            End If
            r.Add(New Tk With {.K = k, .T = If(t, s.Substring(st, i - st)), .Ln = ln})
        End While
        Return r
    End Function

    ' ---- parser helpers ----
    Function Cur() As Tk
        Return If(I < Toks.Count, Toks(I), Nothing)
    End Function
    Function IsW(w As String, Optional k As Integer = 0) As Boolean
        Return I + k < Toks.Count AndAlso "wo".Contains(Toks(I + k).K) AndAlso String.Equals(Toks(I + k).T, w, StringComparison.OrdinalIgnoreCase)
    End Function
    Function Eat(w As String) As Boolean
        If Not IsW(w) Then Return False
        I += 1 : Return True
    End Function
    Sub Need(w As String)
        If Not Eat(w) Then Syn()
    End Sub
    Sub Syn()
        Dim t = If(Cur(), Toks.LastOrDefault())
        If t Is Nothing Then Throw New SqlErr(102, "Incorrect syntax near ''.")
        If t.K = "w"c AndAlso Kw.Contains(t.T) Then Throw New SqlErr(156, "Incorrect syntax near the keyword '" & t.T & "'.")
        Throw New SqlErr(102, "Incorrect syntax near '" & t.T & "'.")
    End Sub
    Function Ident() As String
        Dim t = Cur()
        If t Is Nothing OrElse (t.K <> "w"c AndAlso t.K <> "q"c) OrElse (t.K = "w"c AndAlso Kw.Contains(t.T)) Then Syn()
        I += 1 : Return t.T
    End Function
    Function Name() As List(Of String)
        Dim p As New List(Of String)
        Do
            p.Add(If(IsW("."), "", Ident()))
        Loop While Eat(".")
        Return p
    End Function
    Function Int() As Integer
        If Cur() Is Nothing OrElse Cur().K <> "n"c Then Syn()
        I += 1 : Return CInt(Toks(I - 1).T)
    End Function

    Function Value() As Object
        Dim t = Cur()
        If t Is Nothing Then Syn()
        I += 1
        Select Case t.K
            Case "s"c : Return t.T
            Case "n"c : Return Num(t.T)
            Case "p"c
                If t.T.Equals("@@TRANCOUNT", StringComparison.OrdinalIgnoreCase) Then Return If(TxDb Is Nothing, 0, 1)
                If Prm Is Nothing OrElse Not Prm.ContainsKey(t.T) Then Throw New SqlErr(137, "Must declare the scalar variable """ & t.T & """.")
                Return Prm(t.T)
            Case "o"c
                If t.T = "-" AndAlso Cur() IsNot Nothing AndAlso Cur().K = "n"c Then I += 1 : Return -Num(Toks(I - 1).T)
            Case "w"c
                If t.T.Equals("NULL", StringComparison.OrdinalIgnoreCase) Then Return DBNull.Value
                If t.T.Equals("DB_NAME", StringComparison.OrdinalIgnoreCase) Then Need("(") : Need(")") : Return CurDb
                If t.T.Equals("DB_ID", StringComparison.OrdinalIgnoreCase) Then
                    Need("(")
                    Dim v = If(IsW(")"), CurDb, Value())
                    Need(")") : Return If(IsDBNull(v), v, DbId(CStr(v)))
                End If
        End Select
        I -= 1 : Syn() : Return Nothing
    End Function

    Shared Function Num(s As String) As Object
        If s.Contains(".") Then Return Decimal.Parse(s, Inv)
        Dim l = Long.Parse(s, Inv)
        Return If(l >= Integer.MinValue AndAlso l <= Integer.MaxValue, CObj(CInt(l)), l)
    End Function

    ' The parts of a name given as a string, e.g. N'dbo.[PdvCta]'.
    Shared Function Parts(s As Object) As List(Of String)
        Return Lex(CStr(s)).Where(Function(t) t.T <> ".").Select(Function(t) t.T).ToList()
    End Function

    ' A database named by [name], name, 'name' or @param.
    Function DbArg() As String
        Return If(Cur() IsNot Nothing AndAlso "sp".Contains(Cur().K), CStr(Value()), Ident())
    End Function

    Function GetDb(n As String) As Db
        If Not Dbs.ContainsKey(n) Then Throw New SqlErr(911, "Database '" & n & "' does not exist. Make sure that the name is entered correctly.")
        Return Dbs(n)
    End Function

    Function Table(p As List(Of String)) As DataTable
        Dim dn = If(p.Count > 2 AndAlso p(p.Count - 3) <> "", p(p.Count - 3), CurDb)
        Dim t = If(Dbs.ContainsKey(dn), Dbs(dn).Ds.Tables(p.Last()), Nothing)
        If t Is Nothing OrElse (p.Count > 1 AndAlso p(p.Count - 2) <> "" AndAlso Not p(p.Count - 2).Equals("dbo", StringComparison.OrdinalIgnoreCase)) Then
            Throw New SqlErr(208, "Invalid object name '" & String.Join(".", p) & "'.")
        End If
        Return t
    End Function

    Function DbOf(t As DataTable) As Db
        Return Dbs.Values.First(Function(d) d.Ds Is t.DataSet)
    End Function

    Function Cols(t As DataTable) As List(Of Col)
        Return t.Columns.Cast(Of DataColumn).Select(AddressOf Col.FromDc).ToList()
    End Function

    ' Rows and columns of a table, or of the views sys.databases and sys.master_files.
    Function Source(p As List(Of String), ByRef cs As List(Of Col)) As List(Of Object())
        If p.Count > 1 AndAlso p(p.Count - 2).Equals("sys", StringComparison.OrdinalIgnoreCase) Then
            Dim r = Dbs.Values.Select(Function(d) New Object() {d.Name, DbId(d.Name), d.Ds.DataSetName, d.File, "ROWS"}).ToList()
            If p.Last().Equals("databases", StringComparison.OrdinalIgnoreCase) Then
                cs = {Col.ForValue("name", ""), Col.ForValue("database_id", 0)}.ToList()
                Return r.Select(Function(v) New Object() {v(0), v(1)}).ToList()
            ElseIf p.Last().Equals("master_files", StringComparison.OrdinalIgnoreCase) Then
                cs = {Col.ForValue("database_id", 0), Col.ForValue("name", ""), Col.ForValue("physical_name", ""), Col.ForValue("type_desc", "")}.ToList()
                Return r.Select(Function(v) New Object() {v(1), v(2), v(3), v(4)}).ToList()
            End If
        End If
        Dim t = Table(p)
        cs = Cols(t)
        Return t.Rows.Cast(Of DataRow).Select(Function(r) r.ItemArray).ToList()
    End Function

    Shared Function Eq(a As Object, b As Object) As Boolean
        If IsDBNull(a) OrElse IsDBNull(b) Then Return False
        If TypeOf a Is String OrElse TypeOf b Is String Then Return String.Equals(CStr(a).TrimEnd(), CStr(b).TrimEnd(), StringComparison.OrdinalIgnoreCase)
        Return a.Equals(b) OrElse CDec(a) = CDec(b)
    End Function

    Sub Saved(t As DataTable)
        DbOf(t).Save()
    End Sub

    ' ---- statements ----
    Sub Stmt()
        Dim w = Cur().T.ToUpperInvariant()
        If Cur().K <> "w"c Then Syn()
        Select Case w
            Case "SELECT" : DoSelect()
            Case "INSERT"
                I += 1
                If Eat("BULK") Then DoInsertBulk() Else DoInsert()
            Case "UPDATE" : DoUpdate()
            Case "TRUNCATE"
                I += 1 : Need("TABLE")
                Dim p = Name()
                If X Then
                    Dim t = Table(p)
                    t.Rows.Clear() : ResetId(t) : Saved(t)
                End If
            Case "DBCC"
                I += 1 : Need("CHECKIDENT") : Need("(")
                Dim p = If(Cur() IsNot Nothing AndAlso Cur().K = "s"c, Parts(Value()), Name())
                Dim nv As Object = Nothing
                If Eat(",") Then
                    If Not Eat("NORESEED") Then Need("RESEED") : If Eat(",") Then nv = Value()
                End If
                Need(")")
                If Eat("WITH") Then Need("NO_INFOMSGS")
                If X Then
                    Dim t = Table(p), ic = t.Columns.Cast(Of DataColumn).FirstOrDefault(Function(c) c.ExtendedProperties.ContainsKey("id"))
                    If ic Is Nothing Then Throw New SqlErr(7997, "'" & t.TableName & "' does not contain an identity column.")
                    If nv IsNot Nothing Then t.ExtendedProperties("cur") = CLng(nv).ToString(Inv) : Saved(t)
                End If
            Case "USE"
                I += 1
                Dim n = Ident()
                If X Then
                    Dim o = CurDb
                    CurDb = GetDb(n).Name : EnvStr(1, CurDb, o)
                End If
            Case "SET"
                I += 1
                Dim o = Ident(), v = If(Cur(), New Tk).T?.ToUpperInvariant()
                If v <> "ON" AndAlso v <> "OFF" Then Syn()
                I += 1
                If X AndAlso o.Equals("FMTONLY", StringComparison.OrdinalIgnoreCase) Then FmtOnly = v = "ON"
            Case "BACKUP" : DoBackup()
            Case "RESTORE" : DoRestore()
            Case "ALTER"
                I += 1 : Need("AUTHORIZATION") : Need("ON") : Need("DATABASE") : Need("::")
                Dim n = DbArg()
                Need("TO") : Ident()
                If X AndAlso Not Dbs.ContainsKey(n) Then Throw New SqlErr(15151, "Cannot find the database '" & n & "', because it does not exist or you do not have permission.")
            Case "EXEC", "EXECUTE" : DoExec()
            Case "CREATE" : DoCreate()
            Case Else : Syn()
        End Select
    End Sub

    Sub DoSelect()
        I += 1
        Dim its As New List(Of Object()) ' {kind: 0 *, 1 count, 2 column, 3 value; column name; value; label}
        Do
            If Eat("*") Then
                its.Add({0, "", Nothing, ""})
            ElseIf IsW("COUNT") AndAlso IsW("(", 1) Then
                I += 2 : Need("*") : Need(")") : its.Add({1, "", Nothing, ""})
            ElseIf Cur() IsNot Nothing AndAlso "wq".Contains(Cur().K) AndAlso Not IsW("(", 1) AndAlso Not IsW("NULL") Then
                Dim n = Ident() : its.Add({2, n, Nothing, n})
            Else
                its.Add({3, "", Value(), ""})
            End If
            If Eat("AS") Then its.Last()(3) = Ident()
        Loop While Eat(",")
        Dim src As List(Of String) = Nothing, conds As New List(Of Object())
        If Eat("FROM") Then
            src = Name()
            If Eat("WHERE") Then
                Do
                    Dim c = Ident()
                    Need("=") : conds.Add({c, Value()})
                Loop While Eat("AND")
            End If
        End If
        If Not X Then Return
        Dim sc As New List(Of Col), all As New List(Of Object()) From {New Object() {}}
        If src IsNot Nothing Then all = Source(src, sc)
        Dim ix = Function(n As String)
                     Dim k = sc.FindIndex(Function(c) c.Name.Equals(n, StringComparison.OrdinalIgnoreCase))
                     If k < 0 Then Throw New SqlErr(207, "Invalid column name '" & n & "'.")
                     Return k
                 End Function
        For Each c In conds
            Dim k = ix(CStr(c(0))), v = c(1)
            all = all.Where(Function(r) Eq(r(k), v)).ToList()
        Next
        Dim cs As New List(Of Col), sel As New List(Of Integer), rows As New List(Of Object())
        For Each t In its
            Select Case CInt(t(0))
                Case 0 : sel.AddRange(Enumerable.Range(0, sc.Count)) : cs.AddRange(sc)
                Case 1 : sel.Add(-1) : cs.Add(Col.ForValue(CStr(t(3)), 0))
                Case 2 : sel.Add(ix(CStr(t(1)))) : cs.Add(sc(sel.Last()).Named(CStr(t(3))))
                Case 3 : sel.Add(-2 - its.IndexOf(t)) : cs.Add(Col.ForValue(CStr(t(3)), t(2)))
            End Select
        Next
        If sel.Contains(-1) Then
            rows.Add({all.Count})
        Else
            rows = all.Select(Function(r) sel.Select(Function(k) If(k >= 0, r(k), its(-2 - k)(2))).ToArray()).ToList()
        End If
        Result(cs, rows)
        DSt = &H10 : DCmd = &HC1 : DCnt = If(FmtOnly, 0, rows.Count)
    End Sub

    Sub DoInsert()
        Eat("INTO")
        Dim p = Name(), cn As New List(Of String), vals As New List(Of Object())
        If Eat("(") Then
            Do : cn.Add(Ident()) : Loop While Eat(",")
            Need(")")
        End If
        Need("VALUES")
        Do
            Need("(")
            Dim v As New List(Of Object)
            Do : v.Add(Value()) : Loop While Eat(",")
            Need(")") : vals.Add(v.ToArray())
        Loop While Eat(",")
        If Not X Then Return
        Dim t = Table(p)
        Dim dcs = If(cn.Count = 0, t.Columns.Cast(Of DataColumn).Where(Function(c) Not c.ExtendedProperties.ContainsKey("id")).ToList(), cn.Select(Function(n) Column(t, n)).ToList())
        Dim rows As New List(Of DataRow)
        For Each v In vals
            If v.Length <> dcs.Count Then Throw New SqlErr(213, "Column name or number of supplied values does not match table definition.")
            Dim r = t.NewRow()
            For k = 0 To v.Length - 1
                If dcs(k).ExtendedProperties.ContainsKey("id") Then Throw New SqlErr(544, "Cannot insert explicit value for identity column in table '" & t.TableName & "' when IDENTITY_INSERT is set to OFF.")
                SetVal(r, dcs(k), v(k))
            Next
            rows.Add(r)
        Next
        For Each r In rows : SetId(r) : t.Rows.Add(r) : Next
        Saved(t)
        DSt = &H10 : DCmd = &HC3 : DCnt = rows.Count
    End Sub

    Function Column(t As DataTable, n As String) As DataColumn
        Dim c = t.Columns(n)
        If c Is Nothing Then Throw New SqlErr(207, "Invalid column name '" & n & "'.")
        Return c
    End Function

    Sub DoUpdate()
        I += 1
        Dim p = Name(), sets As New List(Of Object()), conds As New List(Of Object())
        Need("SET")
        Do
            Dim c = Ident()
            Need("=") : sets.Add({c, Value()})
        Loop While Eat(",")
        If Eat("WHERE") Then
            Do
                Dim c = Ident()
                Need("=") : conds.Add({c, Value()})
            Loop While Eat("AND")
        End If
        If Not X Then Return
        Dim t = Table(p)
        Dim rows = t.Rows.Cast(Of DataRow).Where(Function(r) conds.All(Function(c) Eq(r(Column(t, CStr(c(0)))), c(1)))).ToList()
        For Each s In sets
            Dim c = Column(t, CStr(s(0)))
            If c.ExtendedProperties.ContainsKey("id") Then Throw New SqlErr(8102, "Cannot update identity column '" & c.ColumnName & "'.")
            For Each r In rows : SetVal(r, c, s(1)) : Next
        Next
        Saved(t)
        DSt = &H10 : DCmd = &HC5 : DCnt = rows.Count
    End Sub

    Sub DoInsertBulk()
        Dim p = Name()
        Need("(")
        Do
            Ident() : Ident()
            If Eat("(") Then
                Do : If Not Eat("MAX") Then Int()
                Loop While Eat(",")
                Need(")")
            End If
            If Eat("COLLATE") Then Ident()
        Loop While Eat(",")
        Need(")")
        If Eat("WITH") Then
            Need("(")
            Do : Ident() : Loop While Eat(",")
            Need(")")
        End If
        If X Then BulkTbl = Table(p) : BulkDb = DbOf(BulkTbl).Name
    End Sub

    Function WithOpts() As HashSet(Of String)
        Dim r As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        If Not Eat("WITH") Then Return r
        Do
            Dim o = Ident()
            r.Add(o)
            If o.Equals("MOVE", StringComparison.OrdinalIgnoreCase) Then
                Value() : Need("TO") : Value()
            ElseIf Eat("=") Then
                Value()
            End If
        Loop While Eat(",")
        Return r
    End Function

    Function Disk() As String
        Need("DISK") : Need("=")
        Return CStr(Value())
    End Function

    Function ReadBak(f As String, what As String) As Db
        Dim d = If(File.Exists(f), OpenDb("", f), Nothing)
        If d Is Nothing Then Throw New SqlErr(3201, "Cannot open backup device '" & f & "'. Operating system error 2(The system cannot find the file specified.).", New SqlErr(3013, what & " is terminating abnormally."))
        Return d
    End Function

    Sub DoBackup()
        I += 1 : Need("DATABASE")
        Dim n = DbArg()
        Need("TO")
        Dim f = Disk()
        WithOpts()
        If Not X Then Return
        If Not Dbs.ContainsKey(n) Then Throw New SqlErr(911, "Database '" & n & "' does not exist. Make sure that the name is entered correctly.", New SqlErr(3013, "BACKUP DATABASE is terminating abnormally."))
        Dim d = Dbs(n)
        d.Save()
        Try
            File.Copy(d.File, f, True)
        Catch e As Exception When TypeOf e Is IOException OrElse TypeOf e Is UnauthorizedAccessException
            Throw New SqlErr(3201, "Cannot open backup device '" & f & "'. Operating system error 3(The system cannot find the path specified.).", New SqlErr(3013, "BACKUP DATABASE is terminating abnormally."))
        End Try
    End Sub

    Sub DoRestore()
        I += 1
        If Eat("FILELISTONLY") Then
            Need("FROM")
            Dim f = Disk()
            WithOpts()
            If Not X Then Return
            Dim d = ReadBak(f, "RESTORE FILELIST")
            Dim n = d.Ds.DataSetName
            Result({Col.ForValue("LogicalName", ""), Col.ForValue("PhysicalName", ""), Col.ForValue("Type", "")}.ToList(),
                   {New Object() {n, Path.GetFullPath(Path.Combine(DataDir, n & ".mdf")), "D"}}.ToList())
            DSt = &H10 : DCmd = &HC1 : DCnt = 1
            Return
        End If
        Need("DATABASE")
        Dim nm = DbArg()
        Need("FROM")
        Dim fl = Disk(), o = WithOpts()
        If Not X Then Return
        Dim b = ReadBak(fl, "RESTORE DATABASE")
        If Dbs.ContainsKey(nm) AndAlso Not o.Contains("REPLACE") Then
            Dim ab = New SqlErr(3013, "RESTORE DATABASE is terminating abnormally.")
            If Not b.Ds.DataSetName.Equals(nm, StringComparison.OrdinalIgnoreCase) Then Throw New SqlErr(3154, "The backup set holds a backup of a database other than the existing '" & nm & "' database.", ab)
            Throw New SqlErr(3159, "The tail of the log for the database """ & nm & """ has not been backed up. Use BACKUP LOG WITH NORECOVERY to backup the log if it contains work you do not want to lose. Use the WITH REPLACE or WITH STOPAT clause of the RESTORE statement to just overwrite the contents of the log.", ab)
        End If
        b.Name = If(Dbs.ContainsKey(nm), Dbs(nm).Name, nm)
        b.Save() : Dbs(b.Name) = b : SaveCatalog()
    End Sub

    Sub DoExec()
        I += 1
        Dim p = Name(), args As New List(Of Object)
        If Cur() IsNot Nothing AndAlso Not IsW(";") AndAlso (Cur().K <> "w"c OrElse Not Kw.Contains(Cur().T)) Then
            Do
                If Cur() IsNot Nothing AndAlso Cur().K = "p"c AndAlso IsW("=", 1) Then I += 2
                args.Add(Value())
            Loop While Eat(",")
        End If
        If Not X Then Return
        Dim pn = p.Last().ToLowerInvariant()
        If pn = "sp_detach_db" AndAlso args.Count > 0 Then
            Detach(CStr(args(0)))
        ElseIf pn.StartsWith("sp_tablecollations") AndAlso args.Count > 0 Then
            If p.Count > 2 AndAlso p(0) <> "" Then GetDb(p(0))
            Dim o = CurDb
            If p.Count > 2 AndAlso p(0) <> "" Then CurDb = Dbs(p(0)).Name
            Try
                Dim t = Table(Parts(args(0)))
                Result({Col.ForValue("colid", 0), Col.ForValue("name", ""), Col.ForValue("tds_collation", ""), Col.ForValue("collation", "")}.ToList(),
                       Cols(t).Select(Function(c, j) New Object() {j + 1, c.Name, DBNull.Value, If(c.Ty = "nvarchar", CObj("SQL_Latin1_General_CP1_CI_AS"), DBNull.Value)}).ToList())
            Finally
                CurDb = o
            End Try
        Else
            Throw New SqlErr(2812, "Could not find stored procedure '" & String.Join(".", p) & "'.")
        End If
    End Sub

    Sub Detach(n As String)
        If Not Dbs.ContainsKey(n) Then Throw New SqlErr(15010, "The database '" & n & "' does not exist. Supply a valid database name. To see available databases, use sys.databases.")
        If n.Equals("master", StringComparison.OrdinalIgnoreCase) Then Throw New SqlErr(3708, "Cannot detach the master database because it is a system database.")
        If n.Equals(CurDb, StringComparison.OrdinalIgnoreCase) Then Throw New SqlErr(3703, "Cannot detach the database '" & n & "' because it is currently in use.")
        Dbs(n).Save() : Dbs.Remove(n) : SaveCatalog()
    End Sub

    Sub DoCreate()
        I += 1 : Need("TABLE")
        Dim p = Name(), cs As New List(Of Col)
        Need("(")
        Do
            Dim c = New Col With {.Name = Ident()}, ty = Ident().ToLowerInvariant(), a As New List(Of Integer)
            If Eat("(") Then
                Do : a.Add(Int()) : Loop While Eat(",")
                Need(")")
            End If
            If ty = "numeric" Then ty = "decimal"
            If Not {"int", "bigint", "decimal", "nvarchar", "datetime", "bit", "float"}.Contains(ty) Then Throw New SqlErr(2715, "Column, parameter, or variable #" & (cs.Count + 1) & ": Cannot find data type " & ty & ".")
            c.Ty = ty : c.N = If(a.Count > 0, a(0), If(ty = "decimal", 18, 1)) : c.S = If(a.Count > 1, a(1), 0)
            Do
                If Eat("IDENTITY") Then
                    c.Id = True : c.Nul = False : c.S = 1 : c.N = 1
                    If Eat("(") Then c.N = CInt(Value()) : Need(",") : c.S = CInt(Value()) : Need(")")
                ElseIf Eat("NOT") Then
                    Need("NULL") : c.Nul = False
                ElseIf Eat("PRIMARY") Then
                    Need("KEY") : c.Nul = False : If Not Eat("CLUSTERED") Then Eat("NONCLUSTERED")
                ElseIf Not Eat("NULL") Then
                    Exit Do
                End If
            Loop
            cs.Add(c)
        Loop While Eat(",")
        Need(")")
        If Not X Then Return
        Dim d = GetDb(If(p.Count > 2 AndAlso p(0) <> "", p(0), CurDb))
        If d.Ds.Tables.Contains(p.Last()) Then Throw New SqlErr(2714, "There is already an object named '" & p.Last() & "' in the database.")
        Dim t = d.Ds.Tables.Add(p.Last())
        For Each c In cs
            Dim dc = t.Columns.Add(c.Name, If(c.Id, GetType(Integer), c.NetType()))
            dc.AllowDBNull = c.Nul
            If c.Ty = "datetime" Then dc.DateTimeMode = DataSetDateTime.Unspecified
            If c.Id Then
                dc.ExtendedProperties("id") = c.N & "," & c.S : c.N = 0 : c.S = 0
                t.ExtendedProperties("seed") = dc.ExtendedProperties("id")
            End If
            dc.ExtendedProperties("t") = c.SpecText()
        Next
        ResetId(t) : d.Save()
    End Sub

    ' ---- identity and values ----
    Sub ResetId(t As DataTable)
        If t.ExtendedProperties.ContainsKey("seed") Then t.ExtendedProperties("cur") = CStr(t.ExtendedProperties("seed")).Split(","c)(0) : t.ExtendedProperties("fresh") = "1"
    End Sub

    Sub SetId(r As DataRow)
        Dim t = r.Table
        If Not t.ExtendedProperties.ContainsKey("seed") Then Return
        Dim cur = CLng(t.ExtendedProperties("cur")), inc = CLng(CStr(t.ExtendedProperties("seed")).Split(","c)(1))
        If CStr(t.ExtendedProperties("fresh")) <> "1" Then cur += inc
        t.ExtendedProperties("cur") = cur.ToString(Inv) : t.ExtendedProperties("fresh") = "0"
        r(t.Columns.Cast(Of DataColumn).First(Function(c) c.ExtendedProperties.ContainsKey("id"))) = CInt(cur)
    End Sub

    Sub SetVal(r As DataRow, dc As DataColumn, v As Object)
        If dc Is Nothing Then Throw New SqlErr(4815, "Received an invalid column length from the bcp client.")
        Dim c = Col.FromDc(dc)
        If v Is Nothing OrElse IsDBNull(v) Then
            If Not c.Nul AndAlso Not c.Id Then Throw New SqlErr(515, "Cannot insert the value NULL into column '" & c.Name & "', table '" & DbOf(r.Table).Name & ".dbo." & r.Table.TableName & "'; column does not allow nulls. INSERT fails.")
            r(dc) = DBNull.Value : Return
        End If
        Dim o As Object
        Try
            Select Case c.Ty
                Case "nvarchar"
                    o = If(TypeOf v Is DateTime, CDate(v).ToString("yyyy-MM-dd HH:mm:ss.fff", Inv), Convert.ToString(v, Inv))
                    If CStr(o).Length > c.N Then Throw New SqlErr(8152, "String or binary data would be truncated.")
                Case "datetime"
                    If TypeOf v Is String Then
                        o = DateTime.ParseExact(CStr(v).Trim(), {"yyyy-MM-dd", "yyyyMMdd", "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm:ss.fff", "yyyy-MM-ddTHH:mm:ss", "yyyy-MM-ddTHH:mm:ss.fff", "yyyyMMdd HH:mm:ss"}, Inv, DateTimeStyles.None)
                    Else
                        o = CDate(v)
                    End If
                Case "decimal"
                    o = Decimal.Round(Convert.ToDecimal(v, Inv), c.S, MidpointRounding.AwayFromZero)
                    If Math.Abs(CDec(o)) >= CDec(10 ^ (c.N - c.S)) Then Throw New SqlErr(8115, "Arithmetic overflow error converting numeric to data type numeric.")
                Case "bit" : o = If(TypeOf v Is String, CStr(v).Trim() = "1" OrElse CStr(v).Trim().ToLower() = "true", Convert.ToBoolean(v, Inv))
                Case Else : o = Convert.ChangeType(If(TypeOf v Is String, CStr(v).Trim(), v), c.NetType(), Inv)
            End Select
        Catch e As Exception When Not TypeOf e Is SqlErr
            Throw New SqlErr(8114, "Error converting data type " & Col.ForValue("", v).Ty & " to " & c.Ty & ".")
        End Try
        r(dc) = o
    End Sub
End Class
