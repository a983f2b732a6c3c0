' Stand-in for SQL Server for SncToSft's tests and runs; it is not SQL Server.
' One client connection: TDS 7.4 packets, login, requests and the tokens sent back.
Partial Class Session
    Private ReadOnly mTcpClient As TcpClient
    Private ReadOnly mStream As NetworkStream
    Private ReadOnly mBrIn As BinaryReader
    Private ReadOnly mMsOut As New MemoryStream
    Public mStrCurDb As String = "master"
    Public mStrLastErr As String
    Private mStrLoginDb As String = "master"
    Private mStrTxDb As String
    Private mBytTxSnapshot As Byte()
    Private mLngTxId As Long
    Private mBytPacketId As Byte
    Private Shared ReadOnly mBytCollation As Byte() = {9, 4, &HD0, 0, &H34}
    Private Shared ReadOnly mEncUni As Encoding = Encoding.Unicode

    ''' <summary>A session on tcpClient; Nothing for the schema run at first start.</summary>
    Sub New(tcpClient As TcpClient)
        mTcpClient = tcpClient
        If tcpClient Is Nothing Then Return
        mStream = tcpClient.GetStream()
        mBrIn = New BinaryReader(mStream)
    End Sub

    ''' <summary>Answers the client's messages until the connection closes.</summary>
    Sub Run()
        Try
            Do
                Dim bytType As Byte = 0
                Dim bytStatus As Byte = 0
                Dim bytMsg = ReadMessage(bytType, bytStatus)
                If bytMsg Is Nothing Then Exit Do
                mMsOut.SetLength(0)
                ' One lock is held across every session for the whole request, so requests from
                ' different clients run one at a time, where SQL Server runs sessions
                ' concurrently.
                SyncLock mObjLock
                    Try
                        If (bytStatus And 8) <> 0 Then
                            ' RESETCONNECTION: a pooled connection starts over.
                            mStrCurDb = mStrLoginDb
                            RollbackTransaction()
                            mBolFmtOnly = False
                            mDtBulk = Nothing
                        End If
                        If Not HandleMessage(bytType, bytMsg) Then Exit Do
                    Catch ex As Exception
                        mMsOut.SetLength(0)
                        ' Any exception other than SqlErr is reported as error 50000 with its .NET
                        ' message.
                        WriteError(If(TryCast(ex, SqlErr), New SqlErr(50000, ex.Message)))
                        WriteDone(&HFD, 2, 0, 0)
                    End Try
                End SyncLock
                SendMessage()
            Loop
        Catch ex As IOException
        Catch ex As SocketException
        End Try
        SyncLock mObjLock
            RollbackTransaction()
        End SyncLock
        mTcpClient.Close()
    End Sub

    ''' <summary>The client's next message; Nothing when the connection closed.</summary>
    Function ReadMessage(ByRef bytType As Byte, ByRef bytStatus As Byte) As Byte()
        Dim msMessage As New MemoryStream
        Do
            Dim bytHeader = mBrIn.ReadBytes(8)
            If bytHeader.Length < 8 Then Return Nothing
            bytType = bytHeader(0)
            bytStatus = bytStatus Or bytHeader(1)
            Dim intLen = bytHeader(2) * 256 + bytHeader(3) - 8
            Dim bytData = mBrIn.ReadBytes(intLen)
            If bytData.Length < intLen Then Return Nothing
            msMessage.Write(bytData, 0, intLen)
            If (bytHeader(1) And 1) <> 0 Then Return msMessage.ToArray()
        Loop
    End Function

    ''' <summary>Sends the tokens written so far in 4096-byte packets.</summary>
    Sub SendMessage()
        Dim bytData = mMsOut.ToArray()
        Dim intPos = 0
        Do
            ' Replies are always split into 4096-byte packets, whatever packet size the client
            ' asked for at login.
            Dim intLen = Math.Min(4088, bytData.Length - intPos)
            ' Bytes 4 and 5 give SPID 51 to every session, where SQL Server gives each session its
            ' own SPID.
            Dim bytHeader As Byte() = {4, CByte(If(intPos + intLen >= bytData.Length, 1, 0)), CByte((intLen + 8) >> 8), CByte((intLen + 8) And 255), 0, 51, mBytPacketId, 0}
            mBytPacketId = CByte((mBytPacketId + 1) And 255)
            mStream.Write(bytHeader, 0, 8)
            mStream.Write(bytData, intPos, intLen)
            intPos += intLen
        Loop While intPos < bytData.Length
    End Sub

    ''' <summary>Answers a message by its type; False to close the connection.</summary>
    Function HandleMessage(bytType As Byte, bytMsg As Byte()) As Boolean
        Select Case bytType
            Case &H12
                ' PRELOGIN: version, encryption NOT_SUP, instance ok, MARS off.
                WriteBytes(0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, 255, 11, 0, 12, 56, 0, 0, 2, 0, 0)
            Case &H10
                Return Login(bytMsg)
            Case 1
                Dim intStart = ReadInt32(bytMsg, 0)
                RunSql(mEncUni.GetString(bytMsg, intStart, bytMsg.Length - intStart), False, Nothing)
            Case 3
                RunRpc(bytMsg)
            Case 14
                RunTransaction(bytMsg)
            Case 7
                RunBulkLoad(bytMsg)
            Case 6
                ' ATTENTION: the request is cancelled.
                WriteDone(&HFD, &H20, 0, 0)
        End Select
        Return True
    End Function

    ''' <summary>LOGIN7: opens the login's database; False when it is not attached.</summary>
    Function Login(bytMsg As Byte()) As Boolean
        ' Only the database is checked; the user name is read just for the error text and the
        ' password is never looked at, where SQL Server authenticates the login.
        Dim readText = Function(intOffset As Integer) mEncUni.GetString(bytMsg, ReadUInt16(bytMsg, intOffset), ReadUInt16(bytMsg, intOffset + 2) * 2)
        Dim strDb = readText(68)
        If strDb = "" Then strDb = "master"
        If Not mDicDbs.ContainsKey(strDb) Then
            WriteError(New SqlErr(4060, "Cannot open database """ & strDb & """ requested by the login. The login failed.", New SqlErr(18456, "Login failed for user '" & readText(40) & "'.")))
            WriteDone(&HFD, 2, 0, 0)
            SendMessage()
            Return False
        End If
        strDb = mDicDbs(strDb).mStrName
        mStrCurDb = strDb
        mStrLoginDb = strDb
        WriteEnvString(1, strDb, "master")
        WriteEnv(7, mBytCollation, {})
        Dim strProduct = "Microsoft SQL Server"
        WriteBytes(&HAD)
        WriteUInt16(10 + strProduct.Length * 2)
        WriteBytes(1, &H74, 0, 0, 4)
        WriteBString(strProduct)
        WriteBytes(11, 0, 12, 56)
        WriteEnvString(4, "4096", "4096")
        WriteDone(&HFD, 0, 0, 0)
        Return True
    End Function

    ''' <summary>An RPC request: sp_executesql with the statement and its parameters.</summary>
    Sub RunRpc(bytMsg As Byte())
        ' Skips ALL_HEADERS, the procedure's name or id and the option flags.
        Dim intPos = ReadInt32(bytMsg, 0)
        Dim intNameLen = ReadUInt16(bytMsg, intPos)
        ' The procedure's name or id is skipped without being read, so every RPC runs as
        ' sp_executesql; SQL Server runs the procedure it names.
        intPos += If(intNameLen = &HFFFF, 6, 4 + intNameLen * 2)
        Dim lstNames As New List(Of String)
        Dim lstValues As New List(Of Object)
        While intPos < bytMsg.Length AndAlso bytMsg(intPos) < &H80
            lstNames.Add(mEncUni.GetString(bytMsg, intPos + 1, bytMsg(intPos) * 2).Trim())
            intPos += 2 + bytMsg(intPos) * 2
            lstValues.Add(ReadValue(bytMsg, intPos, ReadTypeInfo(bytMsg, intPos)))
        End While
        Dim dicParams As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        For intParam = 2 To lstNames.Count - 1
            dicParams(lstNames(intParam)) = lstValues(intParam)
        Next
        RunSql(CStr(lstValues(0)), True, dicParams)
    End Sub

    ''' <summary>A transaction manager request: begin, commit or rollback.</summary>
    Sub RunTransaction(bytMsg As Byte())
        Select Case ReadUInt16(bytMsg, ReadInt32(bytMsg, 0))
            ' The snapshot covers only the current database's file, so a rollback restores only
            ' that database, unlike a SQL Server transaction, which spans databases.
            Case 5
                RollbackTransaction()
                mDicDbs(mStrCurDb).Save()
                mStrTxDb = mStrCurDb
                mBytTxSnapshot = File.ReadAllBytes(mDicDbs(mStrCurDb).FilePath)
                mLngTxId += 1
                WriteEnv(8, BitConverter.GetBytes(mLngTxId), {})
            Case 7
                mStrTxDb = Nothing
                WriteEnv(9, {}, BitConverter.GetBytes(mLngTxId))
            Case 8
                RollbackTransaction()
                WriteEnv(10, {}, BitConverter.GetBytes(mLngTxId))
        End Select
        WriteDone(&HFD, 0, 0, 0)
    End Sub

    ''' <summary>Undoes the open transaction: puts back its database's file.</summary>
    Sub RollbackTransaction()
        If mStrTxDb Is Nothing Then Return
        Dim dbTx = mDicDbs(mStrTxDb)
        File.WriteAllBytes(dbTx.FilePath, mBytTxSnapshot)
        dbTx.mDsData = OpenDb(dbTx.mStrName, Nothing).mDsData
        mStrTxDb = Nothing
    End Sub

    ''' <summary>BulkLoadBCP after INSERT BULK: COLMETADATA, ROW tokens and DONE.</summary>
    Sub RunBulkLoad(bytMsg As Byte())
        Dim dtTable = mDtBulk
        mDtBulk = Nothing
        Dim intCount = ReadUInt16(bytMsg, 1)
        Dim intPos = 3
        Dim lstTypes As New List(Of Integer())
        Dim lstColumns As New List(Of DataColumn)
        For intCol = 1 To intCount
            intPos += 6
            lstTypes.Add(ReadTypeInfo(bytMsg, intPos))
            lstColumns.Add(dtTable.Columns(mEncUni.GetString(bytMsg, intPos + 1, bytMsg(intPos) * 2)))
            intPos += 1 + bytMsg(intPos) * 2
        Next
        Dim lstRows As New List(Of DataRow)
        While bytMsg(intPos) = &HD1
            intPos += 1
            Dim drRow = dtTable.NewRow()
            For intCol = 0 To intCount - 1
                SetValue(drRow, lstColumns(intCol), ReadValue(bytMsg, intPos, lstTypes(intCol)))
            Next
            lstRows.Add(drRow)
        End While
        AddRows(dtTable, lstRows)
        WriteDone(&HFD, &H10, 0, lstRows.Count)
    End Sub

    ''' <summary>The TYPE_INFO of int, decimal, datetime or nvarchar: {type, length, scale}.</summary>
    Shared Function ReadTypeInfo(bytMsg As Byte(), ByRef intPos As Integer) As Integer()
        Dim intInfo As Integer() = {bytMsg(intPos), bytMsg(intPos + 1), 0}
        ' Only int, decimal, datetime and nvarchar are handled; any other type leaves intPos where
        ' it was, where SQL Server accepts every type.
        Select Case intInfo(0)
            Case &H26, &H6F
                intPos += 2
            Case &H6C
                intInfo(2) = bytMsg(intPos + 3)
                intPos += 4
            Case &HE7
                intInfo(1) = ReadUInt16(bytMsg, intPos + 1)
                intPos += 8
        End Select
        Return intInfo
    End Function

    ''' <summary>A value of the type intInfo; DBNull for NULL.</summary>
    Shared Function ReadValue(bytMsg As Byte(), ByRef intPos As Integer, intInfo As Integer()) As Object
        Dim bolWide = intInfo(0) = &HE7
        Dim intLen As Integer = If(bolWide, ReadUInt16(bytMsg, intPos), bytMsg(intPos))
        intPos += If(bolWide, 2, 1)
        If intLen = If(bolWide, &HFFFF, 0) Then Return DBNull.Value
        Dim intStart = intPos
        intPos += intLen
        Select Case intInfo(0)
            Case &H26
                Return ReadInt32(bytMsg, intStart)
            Case &H6F
                Return New DateTime(1900, 1, 1).AddDays(ReadInt32(bytMsg, intStart)).AddMilliseconds(Math.Round(CUInt(ReadInt32(bytMsg, intStart + 4) And &H7FFFFFFF) * 10 / 3.0))
            Case &HE7
                Return mEncUni.GetString(bytMsg, intStart, intLen)
        End Select
        ' decimal: a sign byte, then the digits as an integer.
        Dim bytDigits(15) As Byte
        Array.Copy(bytMsg, intStart + 1, bytDigits, 0, intLen - 1)
        Return New Decimal(ReadInt32(bytDigits, 0), ReadInt32(bytDigits, 4), ReadInt32(bytDigits, 8), bytMsg(intStart) = 0, CByte(intInfo(2)))
    End Function

    ''' <summary>The 16-bit little-endian number at intPos.</summary>
    Shared Function ReadUInt16(bytMsg As Byte(), intPos As Integer) As Integer
        Return bytMsg(intPos) Or CInt(bytMsg(intPos + 1)) << 8
    End Function

    ''' <summary>The 32-bit little-endian number at intPos.</summary>
    Shared Function ReadInt32(bytMsg As Byte(), intPos As Integer) As Integer
        Return BitConverter.ToInt32(bytMsg, intPos)
    End Function

    ''' <summary>Writes bytes to the reply.</summary>
    Sub WriteBytes(ParamArray intValues As Integer())
        For Each intValue In intValues
            mMsOut.WriteByte(CByte(intValue And 255))
        Next
    End Sub

    ''' <summary>Writes bytData to the reply.</summary>
    Sub WriteRaw(bytData As Byte())
        mMsOut.Write(bytData, 0, bytData.Length)
    End Sub

    ''' <summary>Writes a 16-bit little-endian number.</summary>
    Sub WriteUInt16(intValue As Integer)
        WriteBytes(intValue, intValue >> 8)
    End Sub

    ''' <summary>Writes a 32-bit little-endian number.</summary>
    Sub WriteInt32(intValue As Integer)
        WriteRaw(BitConverter.GetBytes(intValue))
    End Sub

    ''' <summary>Writes a string after its length in one byte.</summary>
    Sub WriteBString(strText As String)
        WriteBytes(strText.Length)
        WriteRaw(mEncUni.GetBytes(strText))
    End Sub

    ''' <summary>Writes a DONE, DONEPROC or DONEINPROC token.</summary>
    Sub WriteDone(intToken As Integer, intStatus As Integer, intCommand As Integer, lngCount As Long)
        WriteBytes(intToken)
        WriteUInt16(intStatus)
        WriteUInt16(intCommand)
        WriteRaw(BitConverter.GetBytes(lngCount))
    End Sub

    ''' <summary>Writes an ENVCHANGE token with binary values.</summary>
    Sub WriteEnv(intType As Integer, bytNew As Byte(), bytOld As Byte())
        WriteBytes(&HE3)
        WriteUInt16(3 + bytNew.Length + bytOld.Length)
        WriteBytes(intType, bytNew.Length)
        WriteRaw(bytNew)
        WriteBytes(bytOld.Length)
        WriteRaw(bytOld)
    End Sub

    ''' <summary>Writes an ENVCHANGE token with string values.</summary>
    Sub WriteEnvString(intType As Integer, strNew As String, strOld As String)
        WriteBytes(&HE3)
        WriteUInt16(3 + 2 * (strNew.Length + strOld.Length))
        WriteBytes(intType)
        WriteBString(strNew)
        WriteBString(strOld)
    End Sub

    ''' <summary>Writes an ERROR token for errSql and each error after it.</summary>
    Sub WriteError(errSql As SqlErr)
        mStrLastErr = errSql.Message
        Dim strServer = Environment.MachineName & "\SQLEXPRESS"
        While errSql IsNot Nothing
            WriteBytes(&HAA)
            WriteUInt16(14 + 2 * (errSql.Message.Length + strServer.Length))
            WriteInt32(errSql.mIntNumber)
            ' Every error goes out with state 1 and severity 16, and with line number 1, where SQL
            ' Server's values depend on the error.
            WriteBytes(1, 16)
            WriteUInt16(errSql.Message.Length)
            WriteRaw(mEncUni.GetBytes(errSql.Message))
            WriteBString(strServer)
            WriteBytes(0)
            WriteInt32(1)
            errSql = errSql.mErrNext
        End While
    End Sub

    ''' <summary>Writes COLMETADATA and, unless FMTONLY is on, a ROW token per row.</summary>
    Sub WriteResult(lstCols As List(Of SqlColumn), lstRows As List(Of Object()))
        WriteBytes(&H81)
        WriteUInt16(lstCols.Count)
        For Each colSql In lstCols
            WriteInt32(0)
            WriteUInt16(If(colSql.mBolNullable, 1, 0) Or If(colSql.mBolIdentity, &H10, 8))
            Select Case colSql.mStrType
                Case "int"
                    If colSql.mBolNullable Then WriteBytes(&H26, 4) Else WriteBytes(&H38)
                Case "datetime"
                    WriteBytes(&H6F, 8)
                Case "decimal"
                    ' The maximum length is always 17 bytes whatever the precision, where SQL
                    ' Server sends 5, 9, 13 or 17 according to the precision.
                    WriteBytes(&H6A, 17, colSql.mIntSize, colSql.mIntScale)
                ' Every type other than int, datetime and decimal is sent as nvarchar.
                Case Else
                    WriteBytes(&HE7)
                    WriteUInt16(colSql.mIntSize * 2)
                    WriteRaw(mBytCollation)
            End Select
            WriteBString(colSql.mStrName)
        Next
        If mBolFmtOnly Then Return
        For Each objRow In lstRows
            WriteBytes(&HD1)
            For intCol = 0 To lstCols.Count - 1
                WriteField(lstCols(intCol), objRow(intCol))
            Next
        Next
    End Sub

    ''' <summary>Writes objValue as a field of a ROW token, in the type of colSql.</summary>
    Sub WriteField(colSql As SqlColumn, objValue As Object)
        If IsDBNull(objValue) Then
            If colSql.mStrType = "nvarchar" Then WriteUInt16(&HFFFF) Else WriteBytes(0)
            Return
        End If
        Select Case colSql.mStrType
            Case "int"
                If colSql.mBolNullable Then WriteBytes(4)
                WriteInt32(CInt(objValue))
            Case "datetime"
                WriteBytes(8)
                Dim datValue = CDate(objValue)
                Dim lngTicks = CLng(Math.Round(datValue.TimeOfDay.TotalMilliseconds * 0.3))
                Dim intDays = (datValue.Date - New DateTime(1900, 1, 1)).Days
                If lngTicks >= 25920000 Then
                    intDays += 1
                    lngTicks = 0
                End If
                WriteInt32(intDays)
                WriteInt32(CInt(lngTicks))
            Case "decimal"
                Dim decValue = Decimal.Round(CDec(objValue) * CDec(10 ^ colSql.mIntScale), 0)
                Dim intBits = Decimal.GetBits(Math.Abs(decValue))
                WriteBytes(17, If(decValue < 0, 0, 1))
                WriteInt32(intBits(0))
                WriteInt32(intBits(1))
                WriteInt32(intBits(2))
                WriteInt32(0)
            Case Else
                Dim strValue = CStr(objValue)
                WriteUInt16(strValue.Length * 2)
                WriteRaw(mEncUni.GetBytes(strValue))
        End Select
    End Sub
End Class

''' <summary>A column's SQL type: mStrType is int, decimal, nvarchar or datetime.</summary>
Class SqlColumn
    Public mStrName As String
    Public mStrType As String
    Public mIntSize As Integer
    Public mIntScale As Integer
    Public mBolNullable As Boolean = True
    Public mBolIdentity As Boolean

    ''' <summary>The SQL column of a table's DataColumn.</summary>
    Shared Function FromDataColumn(dcColumn As DataColumn) As SqlColumn
        Dim colSql = FromSpec(dcColumn.ColumnName, CStr(dcColumn.ExtendedProperties("t")))
        colSql.mBolNullable = dcColumn.AllowDBNull
        colSql.mBolIdentity = dcColumn.ExtendedProperties.ContainsKey("id")
        Return colSql
    End Function

    ''' <summary>A column of type strSpec, e.g. int, nvarchar(5) or decimal(18,2).</summary>
    Shared Function FromSpec(strName As String, strSpec As String) As SqlColumn
        Dim strParts = strSpec.Split("("c, ","c, ")"c)
        Return New SqlColumn With {.mStrName = strName, .mStrType = strParts(0), .mIntSize = If(strParts.Length > 1, CInt(strParts(1)), 0), .mIntScale = If(strParts.Length > 2 AndAlso strParts(2) <> "", CInt(strParts(2)), 0)}
    End Function

    ''' <summary>The column a computed value is sent in: int for an Integer, else nvarchar.</summary>
    Shared Function ForValue(strName As String, objValue As Object) As SqlColumn
        Return FromSpec(strName, If(TypeOf objValue Is Integer, "int", "nvarchar(4000)"))
    End Function

    ''' <summary>The .NET type of the column's values.</summary>
    Function NetType() As Type
        Select Case mStrType
            Case "int"
                Return GetType(Integer)
            Case "decimal"
                Return GetType(Decimal)
            Case "datetime"
                Return GetType(DateTime)
        End Select
        Return GetType(String)
    End Function
End Class
