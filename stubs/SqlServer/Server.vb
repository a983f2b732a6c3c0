' Stand-in for SQL Server for SncToSft's tests and runs; it is not SQL Server.
' Start, database files and the catalog of attached databases.
Module Server
    Public mStrDataDir As String = "SqlData"
    Public mObjLock As New Object
    Public mDicDbs As New Dictionary(Of String, SqlDatabase)(StringComparer.OrdinalIgnoreCase)
    Public ReadOnly mCulInv As CultureInfo = CultureInfo.InvariantCulture

    ''' <summary>Opens the databases (BDPdv from BDPdv.sql at first start) and serves the clients.</summary>
    Sub Main(args As String())
        Dim intPort As Integer = 1433
        For intArg = 0 To args.Length - 2
            If args(intArg) = "--port" Then intPort = CInt(args(intArg + 1))
            If args(intArg) = "--data" Then mStrDataDir = args(intArg + 1)
        Next
        Dim strSchema = If(File.Exists("BDPdv.sql"), "BDPdv.sql", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "BDPdv.sql"))
        Directory.CreateDirectory(mStrDataDir)
        mDicDbs("master") = If(OpenDb("master", Nothing), NewDb("master"))
        For Each strName In CStr(If(mDicDbs("master").mDsData.ExtendedProperties("dbs"), "")).Split({"|"c}, StringSplitOptions.RemoveEmptyEntries)
            Dim dbFound = OpenDb(strName, Nothing)
            If dbFound IsNot Nothing Then mDicDbs(strName) = dbFound
        Next
        If Not mDicDbs.ContainsKey("BDPdv") Then
            Dim dbPdv = NewDb("BDPdv")
            Dim sesSchema As New Session(Nothing) With {.mStrCurDb = "BDPdv"}
            mDicDbs("BDPdv") = dbPdv
            For Each strBatch In RegularExpressions.Regex.Split(File.ReadAllText(strSchema), "^\s*GO\s*$", RegularExpressions.RegexOptions.Multiline Or RegularExpressions.RegexOptions.IgnoreCase)
                sesSchema.RunSql(strBatch, False, Nothing)
                If sesSchema.mStrLastErr IsNot Nothing Then
                    Console.Error.WriteLine(strSchema & ": " & sesSchema.mStrLastErr)
                    Environment.Exit(1)
                End If
            Next
            dbPdv.Save()
            SaveCatalog()
        End If
        Dim tcpListener As New TcpListener(IPAddress.Loopback, intPort)
        tcpListener.Start()
        Console.WriteLine("listening on 127.0.0.1:" & intPort)
        Do
            Dim sesClient As New Session(tcpListener.AcceptTcpClient())
            Dim thrClient As New Thread(AddressOf sesClient.Run) With {.IsBackground = True}
            thrClient.Start()
        Loop
    End Sub

    ''' <summary>A new empty database.</summary>
    Function NewDb(strName As String) As SqlDatabase
        Return New SqlDatabase With {.mStrName = strName, .mDsData = New DataSet(strName)}
    End Function

    ''' <summary>Reads a database's file, or the backup strFile; Nothing when it does not exist.</summary>
    Function OpenDb(strName As String, strFile As String) As SqlDatabase
        Dim dbOpened As New SqlDatabase With {.mStrName = strName, .mDsData = New DataSet}
        strFile = If(strFile, dbOpened.FilePath)
        If Not File.Exists(strFile) Then Return Nothing
        Using fsFile As New FileStream(strFile, FileMode.Open, FileAccess.Read)
            dbOpened.mDsData.ReadXml(fsFile, XmlReadMode.ReadSchema)
        End Using
        Return dbOpened
    End Function

    ''' <summary>Writes the names of the attached databases into master.</summary>
    Sub SaveCatalog()
        Dim dbMaster = mDicDbs("master")
        dbMaster.mDsData.ExtendedProperties("dbs") = String.Join("|", mDicDbs.Keys.Where(Function(strName) strName <> "master"))
        dbMaster.Save()
    End Sub

    ''' <summary>The database_id of strName: 1 for master, then 5, 6...; DBNull when not attached.</summary>
    Function DbId(strName As String) As Object
        Dim intIndex = mDicDbs.Keys.ToList().FindIndex(Function(strKey) SameText(strKey, strName))
        Return If(intIndex < 0, DBNull.Value, CObj(If(intIndex = 0, 1, intIndex + 4)))
    End Function

    ''' <summary>True when strA and strB are the same text, ignoring case.</summary>
    Function SameText(strA As String, strB As String) As Boolean
        Return String.Equals(strA, strB, StringComparison.OrdinalIgnoreCase)
    End Function
End Module

''' <summary>A database: its tables in a DataSet, kept in the file DIR/name.mdf.</summary>
Class SqlDatabase
    Public mStrName As String
    Public mDsData As DataSet

    ''' <summary>The database's file.</summary>
    ReadOnly Property FilePath As String
        Get
            Return Path.GetFullPath(Path.Combine(mStrDataDir, mStrName & ".mdf"))
        End Get
    End Property

    ''' <summary>Writes the tables and their schema to the file.</summary>
    Sub Save()
        mDsData.WriteXml(FilePath, XmlWriteMode.WriteSchema)
    End Sub
End Class

''' <summary>An error sent as ERROR tokens: this one, then mErrNext.</summary>
Class SqlErr
    Inherits Exception
    Public mIntNumber As Integer
    Public mErrNext As SqlErr

    ''' <summary>Error intNumber with strMessage, then errNext.</summary>
    Sub New(intNumber As Integer, strMessage As String, Optional errNext As SqlErr = Nothing)
        MyBase.New(strMessage)
        mIntNumber = intNumber
        mErrNext = errNext
    End Sub
End Class
