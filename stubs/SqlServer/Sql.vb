' Stand-in for SQL Server for SncToSft's tests and runs; it is not SQL Server.
' The T-SQL the program and SqlClient send: tokens, and a parser run twice per batch (syntax check, then execution).
Partial Class Session
    ''' <summary>A token: mChrKind is w word, q [name], s string, n number, p @variable or o symbol.</summary>
    Class Token
        Public mChrKind As Char
        Public mStrText As String
    End Class

    Private mBolFmtOnly As Boolean
    Private mLstTokens As List(Of Token)
    Private mIntPos As Integer
    Private mBolExecute As Boolean
    Private mDicParams As Dictionary(Of String, Object)
    Private mDtBulk As DataTable
    Private mIntDoneStatus As Integer
    Private mIntDoneCommand As Integer
    Private mLngDoneCount As Long

    ''' <summary>Runs a batch: a syntax check, then each statement, ended by a DONE token.</summary>
    Sub RunSql(strSql As String, bolRpc As Boolean, dicParams As Dictionary(Of String, Object))
        Dim intDoneToken = If(bolRpc, &HFF, &HFD)
        mDicParams = dicParams
        mStrLastErr = Nothing
        Try
            mLstTokens = SplitTokens(strSql)
            For Each mBolExecute In {False, True}
                mIntPos = 0
                Dim bolPending = False
                While mIntPos < mLstTokens.Count
                    If TakeWord(";") Then Continue While
                    If mBolExecute AndAlso bolPending Then WriteDone(intDoneToken, mIntDoneStatus Or 1, mIntDoneCommand, mLngDoneCount)
                    SetDone(0, 0, 0)
                    RunStatement()
                    bolPending = True
                End While
                If mBolExecute AndAlso bolRpc Then
                    ' An RPC ends with a return status and DONEPROC.
                    If bolPending Then WriteDone(intDoneToken, mIntDoneStatus Or 1, mIntDoneCommand, mLngDoneCount)
                    WriteBytes(&H79)
                    WriteInt32(0)
                    WriteDone(&HFE, 0, 0, 0)
                ElseIf mBolExecute Then
                    WriteDone(intDoneToken, mIntDoneStatus, mIntDoneCommand, mLngDoneCount)
                End If
            Next
        Catch ex As SqlErr
            WriteError(ex)
            WriteDone(If(bolRpc, &HFE, &HFD), 2, 0, 0)
        End Try
    End Sub

    ''' <summary>Sets the DONE token that ends the statement.</summary>
    Sub SetDone(intStatus As Integer, intCommand As Integer, lngCount As Long)
        mIntDoneStatus = intStatus
        mIntDoneCommand = intCommand
        mLngDoneCount = lngCount
    End Sub

    ''' <summary>The tokens of strSql, without white space and -- comments.</summary>
    Shared Function SplitTokens(strSql As String) As List(Of Token)
        Dim lstTokens As New List(Of Token)
        For Each mtToken As RegularExpressions.Match In RegularExpressions.Regex.Matches(strSql, "--.*|(?<s>[Nn]?'(?:[^']|'')*')|(?<q>\[(?:[^\]]|]])*])|(?<n>\.?\d[\d.]*)|(?<w>[\p{L}_#@][\p{L}\p{Nd}_@#$]*)|(?<o>::|\S)")
            Dim strKind = {"s", "q", "n", "w", "o"}.FirstOrDefault(Function(strGroup) mtToken.Groups(strGroup).Success)
            Dim strText = mtToken.Value
            If strKind Is Nothing Then Continue For
            If strKind = "s" OrElse strKind = "q" Then
                ' Without N and the quotes; a doubled closing quote stands for itself.
                Dim intStart = If(strText(0) = "'"c OrElse strText(0) = "["c, 1, 2)
                Dim chrClose = strText.Last()
                strText = strText.Substring(intStart, strText.Length - intStart - 1).Replace(chrClose & chrClose, chrClose)
            End If
            lstTokens.Add(New Token With {.mChrKind = If(strKind = "w" AndAlso strText(0) = "@"c, "p", strKind), .mStrText = strText})
        Next
        Return lstTokens
    End Function

    ''' <summary>True when the next token is of a kind in strKinds.</summary>
    Function IsKind(strKinds As String) As Boolean
        Return mIntPos < mLstTokens.Count AndAlso strKinds.Contains(mLstTokens(mIntPos).mChrKind)
    End Function

    ''' <summary>True when the token intAhead on is the word or symbol strWord.</summary>
    Function IsWord(strWord As String, Optional intAhead As Integer = 0) As Boolean
        Return mIntPos + intAhead < mLstTokens.Count AndAlso "wo".Contains(mLstTokens(mIntPos + intAhead).mChrKind) AndAlso SameText(mLstTokens(mIntPos + intAhead).mStrText, strWord)
    End Function

    ''' <summary>Passes strWord when it comes next; True when it did.</summary>
    Function TakeWord(strWord As String) As Boolean
        If Not IsWord(strWord) Then Return False
        mIntPos += 1
        Return True
    End Function

    ''' <summary>Passes strWord, which must come next.</summary>
    Sub ExpectWord(strWord As String)
        If Not TakeWord(strWord) Then ThrowSyntax()
    End Sub

    ''' <summary>Throws the syntax error near the next token.</summary>
    Sub ThrowSyntax()
        Dim tkNear = If(mIntPos < mLstTokens.Count, mLstTokens(mIntPos), mLstTokens.LastOrDefault())
        Throw New SqlErr(102, "Incorrect syntax near '" & tkNear?.mStrText & "'.")
    End Sub

    ''' <summary>Passes a token of a kind in strKinds and returns its text.</summary>
    Function ReadToken(strKinds As String) As String
        If Not IsKind(strKinds) Then ThrowSyntax()
        mIntPos += 1
        Return mLstTokens(mIntPos - 1).mStrText
    End Function

    ''' <summary>Passes a name, a word or [quoted], and returns it.</summary>
    Function ReadIdent() As String
        Return ReadToken("wq")
    End Function

    ''' <summary>Passes a dotted name, e.g. dbo.PdvCta; a part left out is "".</summary>
    Function ReadName() As List(Of String)
        Dim lstParts As New List(Of String)
        Do
            lstParts.Add(If(IsWord("."), "", ReadIdent()))
        Loop While TakeWord(".")
        Return lstParts
    End Function

    ''' <summary>Passes a value: a string, a number, a parameter, @@TRANCOUNT or DB_ID(value).</summary>
    Function ParseValue() As Object
        If IsKind("s") Then Return ReadToken("s")
        If IsKind("n") Then
            Dim strNumber = ReadToken("n")
            If strNumber.Contains(".") Then Return Decimal.Parse(strNumber, mCulInv)
            Return Integer.Parse(strNumber, mCulInv)
        End If
        If TakeWord("DB_ID") Then
            ExpectWord("(")
            Dim objDb = DbId(CStr(ParseValue()))
            ExpectWord(")")
            Return objDb
        End If
        Dim strParam = ReadToken("p")
        If SameText(strParam, "@@TRANCOUNT") Then Return If(mStrTxDb Is Nothing, 0, 1)
        Return mDicParams(strParam)
    End Function

    ''' <summary>The parts of a name given as a string, e.g. N'.[PdvCta]'.</summary>
    Shared Function NameParts(objName As Object) As List(Of String)
        Return SplitTokens(CStr(objName)).Where(Function(tkPart) tkPart.mStrText <> ".").Select(Function(tkPart) tkPart.mStrText).ToList()
    End Function

    ''' <summary>Passes a database, [name], name or @param, and returns its name.</summary>
    Function ReadDbArg() As String
        Return If(IsKind("p"), CStr(ParseValue()), ReadIdent())
    End Function

    ''' <summary>The table lstName, [dbo.]table, of the current database.</summary>
    Function FindTable(lstName As List(Of String)) As DataTable
        Dim dtTable = mDicDbs(mStrCurDb).mDsData.Tables(lstName.Last())
        If dtTable Is Nothing Then Throw New SqlErr(208, "Invalid object name '" & String.Join(".", lstName) & "'.")
        Return dtTable
    End Function

    ''' <summary>Writes the file of the database that holds dtTable.</summary>
    Sub SaveTable(dtTable As DataTable)
        mDicDbs.Values.First(Function(dbHolder) dbHolder.mDsData Is dtTable.DataSet).Save()
    End Sub

    ''' <summary>The rows and columns of a table, sys.databases or sys.master_files.</summary>
    Function ReadSource(lstName As List(Of String), ByRef lstCols As List(Of SqlColumn)) As List(Of Object())
        Dim lstDbs = mDicDbs.Values.ToList()
        If SameText(lstName(0), "sys") AndAlso SameText(lstName.Last(), "databases") Then
            lstCols = {SqlColumn.ForValue("name", ""), SqlColumn.ForValue("database_id", 0)}.ToList()
            Return lstDbs.Select(Function(dbRow) New Object() {dbRow.mStrName, DbId(dbRow.mStrName)}).ToList()
        ElseIf SameText(lstName(0), "sys") Then
            lstCols = {SqlColumn.ForValue("database_id", 0), SqlColumn.ForValue("name", ""), SqlColumn.ForValue("physical_name", ""), SqlColumn.ForValue("type_desc", "")}.ToList()
            Return lstDbs.Select(Function(dbRow) New Object() {DbId(dbRow.mStrName), dbRow.mDsData.DataSetName, dbRow.FilePath, "ROWS"}).ToList()
        End If
        Dim dtTable = FindTable(lstName)
        lstCols = dtTable.Columns.Cast(Of DataColumn).Select(AddressOf SqlColumn.FromDataColumn).ToList()
        Return dtTable.Rows.Cast(Of DataRow).Select(Function(drRow) drRow.ItemArray).ToList()
    End Function

    ''' <summary>Passes one statement and, in the execution pass, runs it.</summary>
    Sub RunStatement()
        Select Case ReadToken("w").ToUpperInvariant()
            Case "SELECT"
                RunSelect()
            Case "INSERT"
                If TakeWord("BULK") Then RunInsertBulk() Else RunInsert()
            Case "UPDATE"
                RunUpdate()
            Case "TRUNCATE"
                ExpectWord("TABLE")
                Dim lstName = ReadName()
                If Not mBolExecute Then Return
                Dim dtTable = FindTable(lstName)
                dtTable.Rows.Clear()
                ResetIdentity(dtTable)
                SaveTable(dtTable)
            Case "DBCC"
                RunCheckIdent()
            Case "USE"
                Dim strDb = ReadIdent()
                If Not mBolExecute Then Return
                Dim strOldDb = mStrCurDb
                mStrCurDb = mDicDbs(strDb).mStrName
                WriteEnvString(1, mStrCurDb, strOldDb)
            Case "SET"
                ExpectWord("FMTONLY")
                Dim bolOn = TakeWord("ON")
                If Not bolOn Then ExpectWord("OFF")
                If mBolExecute Then mBolFmtOnly = bolOn
            Case "BACKUP"
                RunBackup()
            Case "RESTORE"
                RunRestore()
            Case "ALTER"
                ' ALTER AUTHORIZATION ON DATABASE::db TO login: the owner is not kept.
                ExpectWord("AUTHORIZATION")
                ExpectWord("ON")
                ExpectWord("DATABASE")
                ExpectWord("::")
                ReadDbArg()
                ExpectWord("TO")
                ReadIdent()
            Case "EXEC"
                RunExec()
            Case "CREATE"
                RunCreateTable()
            Case Else
                mIntPos -= 1
                ThrowSyntax()
        End Select
    End Sub

    ''' <summary>SELECT *, COUNT(*), columns or values [FROM table or view [WHERE col = value]].</summary>
    Sub RunSelect()
        ' Each item: {"*"}, {"COUNT"}, {"col", name} or {"value", value}.
        Dim lstItems As New List(Of Object())
        Do
            If TakeWord("*") Then
                lstItems.Add({"*"})
            ElseIf TakeWord("COUNT") Then
                ExpectWord("(")
                ExpectWord("*")
                ExpectWord(")")
                lstItems.Add({"COUNT"})
            ElseIf IsKind("wq") Then
                lstItems.Add({"col", ReadIdent()})
            Else
                lstItems.Add({"value", ParseValue()})
            End If
        Loop While TakeWord(",")
        Dim lstSource As List(Of String) = Nothing
        Dim strCondCol As String = Nothing
        Dim objCondValue As Object = Nothing
        If TakeWord("FROM") Then
            lstSource = ReadName()
            If TakeWord("WHERE") Then
                strCondCol = ReadIdent()
                ExpectWord("=")
                objCondValue = ParseValue()
            End If
        End If
        If Not mBolExecute Then Return
        Dim lstSourceCols As New List(Of SqlColumn)
        Dim lstAll As New List(Of Object()) From {New Object() {}}
        If lstSource IsNot Nothing Then lstAll = ReadSource(lstSource, lstSourceCols)
        Dim indexOf = Function(objCol As Object) lstSourceCols.FindIndex(Function(colSql) SameText(colSql.mStrName, CStr(objCol)))
        If strCondCol IsNot Nothing Then
            ' Compared as text without case and trailing blanks; NULL equals nothing.
            Dim intCondCol = indexOf(strCondCol)
            lstAll = lstAll.Where(Function(objRow) Not IsDBNull(objCondValue) AndAlso SameText(CStr(objRow(intCondCol)).TrimEnd(), CStr(objCondValue).TrimEnd())).ToList()
        End If
        ' Each column's index in the source row; -1 for COUNT(*), -2 - n for the value of item n.
        Dim lstSelected As New List(Of Integer)
        For intItem = 0 To lstItems.Count - 1
            Select Case lstItems(intItem)(0)
                Case "*"
                    lstSelected.AddRange(Enumerable.Range(0, lstSourceCols.Count))
                Case "COUNT"
                    lstSelected.Add(-1)
                Case "col"
                    lstSelected.Add(indexOf(lstItems(intItem)(1)))
                Case Else
                    lstSelected.Add(-2 - intItem)
            End Select
        Next
        Dim lstCols = lstSelected.Select(Function(intCol) If(intCol >= 0, lstSourceCols(intCol), SqlColumn.ForValue("", If(intCol = -1, 0, lstItems(-2 - intCol)(1))))).ToList()
        Dim lstRows As New List(Of Object()) From {New Object() {lstAll.Count}}
        If Not lstSelected.Contains(-1) Then lstRows = lstAll.Select(Function(objRow) lstSelected.Select(Function(intCol) If(intCol >= 0, objRow(intCol), lstItems(-2 - intCol)(1))).ToArray()).ToList()
        WriteResult(lstCols, lstRows)
        SetDone(&H10, &HC1, If(mBolFmtOnly, 0, lstRows.Count))
    End Sub

    ''' <summary>INSERT INTO table (columns) VALUES (values) [, (values) ...].</summary>
    Sub RunInsert()
        ExpectWord("INTO")
        Dim lstName = ReadName()
        Dim lstColNames As New List(Of String)
        Dim lstValues As New List(Of Object())
        ExpectWord("(")
        Do
            lstColNames.Add(ReadIdent())
        Loop While TakeWord(",")
        ExpectWord(")")
        ExpectWord("VALUES")
        Do
            ExpectWord("(")
            Dim lstRow As New List(Of Object)
            Do
                lstRow.Add(ParseValue())
            Loop While TakeWord(",")
            ExpectWord(")")
            lstValues.Add(lstRow.ToArray())
        Loop While TakeWord(",")
        If Not mBolExecute Then Return
        Dim dtTable = FindTable(lstName)
        Dim lstRows As New List(Of DataRow)
        For Each objValues In lstValues
            Dim drRow = dtTable.NewRow()
            For intCol = 0 To objValues.Length - 1
                SetValue(drRow, dtTable.Columns(lstColNames(intCol)), objValues(intCol))
            Next
            lstRows.Add(drRow)
        Next
        AddRows(dtTable, lstRows)
        SetDone(&H10, &HC3, lstRows.Count)
    End Sub

    ''' <summary>Adds lstRows to dtTable with their identity values, and writes the file.</summary>
    Sub AddRows(dtTable As DataTable, lstRows As List(Of DataRow))
        Dim dicProps = dtTable.ExtendedProperties
        For Each drRow In lstRows
            If dicProps.ContainsKey("seed") Then
                ' The next identity value: the seed or the DBCC value after a reset, else cur plus the increment.
                Dim lngCur = CLng(dicProps("cur"))
                If CStr(dicProps("fresh")) <> "1" Then lngCur += CLng(CStr(dicProps("seed")).Split(","c)(1))
                dicProps("cur") = lngCur.ToString(mCulInv)
                dicProps("fresh") = "0"
                drRow(dtTable.Columns.Cast(Of DataColumn).First(Function(dcColumn) dcColumn.ExtendedProperties.ContainsKey("id"))) = CInt(lngCur)
            End If
            dtTable.Rows.Add(drRow)
        Next
        SaveTable(dtTable)
    End Sub

    ''' <summary>UPDATE table SET col = value [, ...]: every row.</summary>
    Sub RunUpdate()
        Dim lstName = ReadName()
        Dim lstSets As New List(Of Object())
        ExpectWord("SET")
        Do
            Dim strCol = ReadIdent()
            ExpectWord("=")
            lstSets.Add({strCol, ParseValue()})
        Loop While TakeWord(",")
        If Not mBolExecute Then Return
        Dim dtTable = FindTable(lstName)
        For Each objSet In lstSets
            For Each drRow As DataRow In dtTable.Rows
                SetValue(drRow, dtTable.Columns(CStr(objSet(0))), objSet(1))
            Next
        Next
        SaveTable(dtTable)
        SetDone(&H10, &HC5, dtTable.Rows.Count)
    End Sub

    ''' <summary>DBCC CHECKIDENT('table', RESEED, value): the next identity value follows value.</summary>
    Sub RunCheckIdent()
        ExpectWord("CHECKIDENT")
        ExpectWord("(")
        Dim lstName = NameParts(ReadToken("s"))
        ExpectWord(",")
        ExpectWord("RESEED")
        ExpectWord(",")
        Dim objSeed = ParseValue()
        ExpectWord(")")
        If Not mBolExecute Then Return
        Dim dtTable = FindTable(lstName)
        dtTable.ExtendedProperties("cur") = CLng(objSeed).ToString(mCulInv)
        SaveTable(dtTable)
    End Sub

    ''' <summary>INSERT BULK table (columns) WITH (options), sent by SqlBulkCopy before its rows.</summary>
    Sub RunInsertBulk()
        Dim lstName = ReadName()
        ExpectWord("(")
        Do
            ReadIdent()
            ReadIdent()
            If TakeWord("(") Then
                Do
                    ReadToken("n")
                Loop While TakeWord(",")
                ExpectWord(")")
            End If
            If TakeWord("COLLATE") Then ReadIdent()
        Loop While TakeWord(",")
        ExpectWord(")")
        ExpectWord("WITH")
        ExpectWord("(")
        Do
            ReadIdent()
        Loop While TakeWord(",")
        ExpectWord(")")
        If mBolExecute Then mDtBulk = FindTable(lstName)
    End Sub

    ''' <summary>Passes DISK = file [WITH options] and returns the file; bolReplace tells REPLACE.</summary>
    Function ReadDisk(ByRef bolReplace As Boolean) As String
        ExpectWord("DISK")
        ExpectWord("=")
        Dim strFile = CStr(ParseValue())
        If TakeWord("WITH") Then
            Do
                bolReplace = bolReplace Or SameText(ReadIdent(), "REPLACE")
            Loop While TakeWord(",")
        End If
        Return strFile
    End Function

    ''' <summary>The database in the backup strFile; the error names strStatement.</summary>
    Function ReadBackup(strFile As String, strStatement As String) As SqlDatabase
        Dim dbBackup = OpenDb("", strFile)
        If dbBackup Is Nothing Then Throw New SqlErr(3201, "Cannot open backup device '" & strFile & "'. Operating system error 2(The system cannot find the file specified.).", New SqlErr(3013, strStatement & " is terminating abnormally."))
        Return dbBackup
    End Function

    ''' <summary>BACKUP DATABASE db TO DISK = file [WITH options]: copies the database's file.</summary>
    Sub RunBackup()
        ExpectWord("DATABASE")
        Dim strDb = ReadDbArg()
        ExpectWord("TO")
        Dim strFile = ReadDisk(False)
        If Not mBolExecute Then Return
        Dim dbBackup = mDicDbs(strDb)
        dbBackup.Save()
        File.Copy(dbBackup.FilePath, strFile, True)
    End Sub

    ''' <summary>RESTORE FILELISTONLY FROM DISK = file, or RESTORE DATABASE db FROM DISK = file.</summary>
    Sub RunRestore()
        Dim bolList = TakeWord("FILELISTONLY")
        Dim strDb As String = Nothing
        Dim bolReplace = False
        If Not bolList Then
            ExpectWord("DATABASE")
            strDb = ReadDbArg()
        End If
        ExpectWord("FROM")
        Dim strFile = ReadDisk(bolReplace)
        If Not mBolExecute Then Return
        If bolList Then
            Dim strName = ReadBackup(strFile, "RESTORE FILELIST").mDsData.DataSetName
            WriteResult({SqlColumn.ForValue("LogicalName", ""), SqlColumn.ForValue("PhysicalName", ""), SqlColumn.ForValue("Type", "")}.ToList(),
                        {New Object() {strName, Path.GetFullPath(Path.Combine(mStrDataDir, strName & ".mdf")), "D"}}.ToList())
            SetDone(&H10, &HC1, 1)
            Return
        End If
        Dim dbBackup = ReadBackup(strFile, "RESTORE DATABASE")
        If mDicDbs.ContainsKey(strDb) AndAlso Not bolReplace Then
            Dim errAbort = New SqlErr(3013, "RESTORE DATABASE is terminating abnormally.")
            If Not SameText(dbBackup.mDsData.DataSetName, strDb) Then Throw New SqlErr(3154, "The backup set holds a backup of a database other than the existing '" & strDb & "' database.", errAbort)
            Throw New SqlErr(3159, "The tail of the log for the database """ & strDb & """ has not been backed up. Use BACKUP LOG WITH NORECOVERY to backup the log if it contains work you do not want to lose. Use the WITH REPLACE or WITH STOPAT clause of the RESTORE statement to just overwrite the contents of the log.", errAbort)
        End If
        dbBackup.mStrName = If(mDicDbs.ContainsKey(strDb), mDicDbs(strDb).mStrName, strDb)
        dbBackup.Save()
        mDicDbs(dbBackup.mStrName) = dbBackup
        SaveCatalog()
    End Sub

    ''' <summary>EXEC sp_detach_db @dbname = db, or the sp_tablecollations_100 SqlBulkCopy sends.</summary>
    Sub RunExec()
        Dim strProc = ReadName().Last()
        If IsWord("=", 1) Then mIntPos += 2
        Dim objArg = ParseValue()
        If Not mBolExecute Then Return
        If SameText(strProc, "sp_detach_db") Then
            Dim strDb = CStr(objArg)
            If Not mDicDbs.ContainsKey(strDb) Then Throw New SqlErr(15010, "The database '" & strDb & "' does not exist. Supply a valid database name. To see available databases, use sys.databases.")
            mDicDbs(strDb).Save()
            mDicDbs.Remove(strDb)
            SaveCatalog()
            Return
        End If
        ' sp_tablecollations_100 N'.[table]': the collation of each column.
        Dim lstCols As List(Of SqlColumn) = Nothing
        ReadSource(NameParts(objArg), lstCols)
        WriteResult({SqlColumn.ForValue("colid", 0), SqlColumn.ForValue("name", ""), SqlColumn.ForValue("tds_collation", ""), SqlColumn.ForValue("collation", "")}.ToList(),
                    lstCols.Select(Function(colSql, intCol) New Object() {intCol + 1, colSql.mStrName, DBNull.Value, If(colSql.mStrType = "nvarchar", CObj("SQL_Latin1_General_CP1_CI_AS"), DBNull.Value)}).ToList())
    End Sub

    ''' <summary>CREATE TABLE name (column type [IDENTITY(seed, increment)] NOT NULL | NULL, ...).</summary>
    Sub RunCreateTable()
        ExpectWord("TABLE")
        Dim lstName = ReadName()
        ' Each column: {name, type as written, "seed,increment" of the identity column, nullable}.
        Dim lstCols As New List(Of Object())
        ExpectWord("(")
        Do
            Dim strName = ReadIdent()
            Dim strType = ReadIdent().ToLowerInvariant()
            If TakeWord("(") Then
                strType &= "(" & ReadToken("n")
                If TakeWord(",") Then strType &= "," & ReadToken("n")
                ExpectWord(")")
                strType &= ")"
            End If
            Dim strIdentity As String = Nothing
            If TakeWord("IDENTITY") Then
                ExpectWord("(")
                strIdentity = ParseValue() & ","
                ExpectWord(",")
                strIdentity &= ParseValue()
                ExpectWord(")")
            End If
            Dim bolNullable = Not TakeWord("NOT")
            ExpectWord("NULL")
            lstCols.Add({strName, strType, strIdentity, bolNullable})
        Loop While TakeWord(",")
        ExpectWord(")")
        If Not mBolExecute Then Return
        Dim dtTable = mDicDbs(mStrCurDb).mDsData.Tables.Add(lstName.Last())
        For Each objCol In lstCols
            Dim colSql = SqlColumn.FromSpec(objCol(0), objCol(1))
            Dim dcColumn = dtTable.Columns.Add(colSql.mStrName, colSql.NetType())
            dcColumn.AllowDBNull = objCol(3)
            If colSql.mStrType = "datetime" Then dcColumn.DateTimeMode = DataSetDateTime.Unspecified
            If objCol(2) IsNot Nothing Then
                dcColumn.ExtendedProperties("id") = objCol(2)
                dtTable.ExtendedProperties("seed") = objCol(2)
            End If
            dcColumn.ExtendedProperties("t") = objCol(1)
        Next
        ResetIdentity(dtTable)
        SaveTable(dtTable)
    End Sub

    ''' <summary>Makes the seed the next identity value of dtTable.</summary>
    Sub ResetIdentity(dtTable As DataTable)
        If Not dtTable.ExtendedProperties.ContainsKey("seed") Then Return
        dtTable.ExtendedProperties("cur") = CStr(dtTable.ExtendedProperties("seed")).Split(","c)(0)
        dtTable.ExtendedProperties("fresh") = "1"
    End Sub

    ''' <summary>Stores objValue in drRow's column dcColumn, in the column's type.</summary>
    Sub SetValue(drRow As DataRow, dcColumn As DataColumn, objValue As Object)
        Dim colSql = SqlColumn.FromDataColumn(dcColumn)
        If IsDBNull(objValue) Then
            drRow(dcColumn) = objValue
        ElseIf colSql.mStrType = "datetime" AndAlso TypeOf objValue Is String Then
            drRow(dcColumn) = DateTime.ParseExact(CStr(objValue), "yyyyMMdd", mCulInv)
        ElseIf colSql.mStrType = "decimal" Then
            drRow(dcColumn) = Decimal.Round(CDec(objValue), colSql.mIntScale, MidpointRounding.AwayFromZero)
        Else
            drRow(dcColumn) = Convert.ChangeType(objValue, colSql.NetType(), mCulInv)
        End If
    End Sub
End Class
