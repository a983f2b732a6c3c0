''' <summary>
''' Branch settings, the Pdv tables of the day, and the routines that copy, back up, restore and
''' detach the Pdv databases on the SQL server mStrSQLPdvSvr.
''' </summary>
Public Module VarSubsFuncsPdv

    Public PdvCta As New DataTable
    Public PdvCdx As New DataTable
    Public PdvPag As New DataTable
    Public PdvCor As New DataTable
    Public PdvPlu As New DataTable
    Public connectionString As String
    Public mStrSQLPdvSvr As String
    Public mStrSQLPdvUsr As String
    Public mStrSQLPdvPas As String
    Public mStrSQLPdvDb As String
    Public mStrSQLMsg As String = String.Empty
    Public mBolAuto As Boolean = False
    Public idxTax As Dictionary(Of String, DataRow)
    Public mPdvHrc As String
    Public mPdv91, mPdv92, mPdv93, mPdv94, mPdv95, mPdv96, mPdv97, mPdv98, mPdv99 As Decimal
    ''' <summary>
    ''' The program's working folder, where z7za.exe sits and where 7-Zip runs.
    ''' </summary>
    Public CurrentDir As String = Environment.CurrentDirectory
    Public mPathRootBin As String
    Public mlstResourceFiles As New List(Of String)
    Public mStrSierraBDBakPath As String
    Public mPathRootBDBakDat As String
    Public mStrDatFile As String
    Public mStrRegFile As String
    Public mStrSucursalId As String = "0"
    Public mStrSucName As String
    Public mBolFec As Boolean
    Public mDateTimeFecInicial As DateTime
    Public mDateTimeFecFinal As DateTime
    Public mBolRunAdj As Boolean
    Public mDatFechaVta As DateTime
    Public mPdvPrm_Iva As Decimal
    Public mPdvPrc_Iva_St As String
    Public ListFoliosF As New List(Of String)
    Public RfcFac As New DataTable
    Public mStrWSDLSvr As String
    Public ssUserDef As String
    Public ssPassDef As String
    Public mStrEncDecPass As String
    Public mBolInvR As String = "False"
    Public mStrPrmEmail As String = String.Empty
    Public mStrPrmEmail_2 As String = String.Empty
    Public mStrSucPrm_2 As String

    Private Function SqlConnString(strDb As String) As String
        Return "Server=" & mStrSQLPdvSvr & ";uid=" & mStrSQLPdvUsr & ";pwd=" & mStrSQLPdvPas & ";database=" & strDb
    End Function

    ''' <summary>
    ''' Runs one statement against master. On failure mStrSQLMsg holds the error and the result is
    ''' False.
    ''' </summary>
    Private Function ExecSQL(strSql As String, ParamArray prms() As SqlParameter) As Boolean
        mStrSQLMsg = String.Empty
        Try
            Using conn As New SqlConnection(SqlConnString("master"))
                conn.Open()
                Using cmd As New SqlCommand(strSql, conn)
                    ' A backup or restore takes as long as it takes, so the command has no time limit.
                    cmd.CommandTimeout = 0
                    cmd.Parameters.AddRange(prms)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
            Return True
        Catch ex As Exception
            mStrSQLMsg = ex.Message
            SaveErrLog(ex.Message)
            Return False
        End Try
    End Function

    Public Function CheckDatabaseExists(strKind As String, strDbName As String) As Boolean
        Try
            Using conn As New SqlConnection(SqlConnString("master"))
                conn.Open()
                Using cmd As New SqlCommand("SELECT COUNT(*) FROM sys.databases WHERE name = @name", conn)
                    cmd.Parameters.AddWithValue("@name", strDbName)
                    Return CInt(cmd.ExecuteScalar()) > 0
                End Using
            End Using
        Catch ex As Exception
            mStrSQLMsg = ex.Message
            Return False
        End Try
    End Function

    Private Function BackupBDPdv(strFile As String) As Boolean
        Return ExecSQL("BACKUP DATABASE @db TO DISK = @file WITH INIT", New SqlParameter("@db", "BDPdv"), New SqlParameter("@file", strFile))
    End Function

    ''' <summary>
    ''' Backs up BDPdv to mStrSierraBDBakPath\BDPdv_<yyyyMMdd>.bak and, with bolRestore, restores it as
    ''' mStrSQLPdvDb.
    ''' </summary>
    Public Function DbBackup(bolRestore As Boolean, intOpt As Integer) As Boolean
        Dim strFile As String = mStrSierraBDBakPath & "BDPdv_" & Date.Today.ToString("yyyyMMdd") & ".bak"
        If Not BackupBDPdv(strFile) Then Return False
        Return Not bolRestore OrElse DbRestore(mStrSQLPdvDb, strFile)
    End Function

    Public Function DbRestore(strDbName As String, strFile As String) As Boolean
        Return ExecSQL("RESTORE DATABASE @db FROM DISK = @file WITH REPLACE", New SqlParameter("@db", strDbName), New SqlParameter("@file", strFile))
    End Function

    ''' <summary>
    ''' Makes strDbName a copy of BDPdv, replacing a database of that name.
    ''' </summary>
    Public Function DbCopy(strDbName As String) As Boolean
        Dim strFile As String = mStrSierraBDBakPath & strDbName & ".bak"
        Return BackupBDPdv(strFile) AndAlso DbRestore(strDbName, strFile)
    End Function

    ''' <summary>
    ''' Detaches strDbName and adds its files to the zip strZipFile.
    ''' </summary>
    Public Function DbDettachZip(strDbName As String, strZipFile As String, intOpt As Integer) As Boolean
        Dim lstFiles As New List(Of String)
        mStrSQLMsg = String.Empty
        Try
            Using conn As New SqlConnection(SqlConnString("master"))
                conn.Open()
                Using cmd As New SqlCommand("SELECT physical_name FROM sys.master_files WHERE database_id = DB_ID(@db)", conn)
                    cmd.Parameters.AddWithValue("@db", strDbName)
                    Using rd As SqlDataReader = cmd.ExecuteReader()
                        While rd.Read()
                            lstFiles.Add(rd.GetString(0))
                        End While
                    End Using
                End Using
            End Using
        Catch ex As Exception
            mStrSQLMsg = ex.Message
            Return False
        End Try
        If Not ExecSQL("EXEC sp_detach_db @dbname = @db", New SqlParameter("@db", strDbName)) Then Return False
        For Each strFile As String In lstFiles
            If Not AddToZip(strZipFile, strFile) Then
                mStrSQLMsg = mStr7zMsg & mStr7zMsgError
                Return False
            End If
        Next
        Return True
    End Function

End Module
