' Loads a point-of-sale order queue file into memory and publishes the results through module-wide
' fields that other code reads. LoadOrderQue drives each run. It makes a fresh temporary folder,
' and GetOrderQue copies or unzips the queue file into it and reads the lines into listOrderQ. The
' lines then go to the table loaders, pointer indexes are built, POSB data is read, and
' GetOrder1stRegData parses the header line into the m-prefixed fields. All state lives in shared
' fields, so each call overwrites the previous run and the steps must run in that order; the
' remaining routines read per-branch registry settings, log security events and test for
' administrator rights.
Imports System.Data.SqlClient
Imports System.Xml.XPath
Imports System.Net.Mail
Imports System.ComponentModel
Imports System.IO
Imports Newtonsoft.Json
Imports System.Linq
Imports System.Text
Imports Microsoft.Win32

Partial Friend Module VarsSubsFuncs
    ''' <summary>
    ''' Built from the running assembly's location, so an executable at C:\App\Tool.exe yields
    ''' C:\App\Tool.dat beside it.
    ''' </summary>
    Public strNQueDatFile As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) & "\" & Path.GetFileNameWithoutExtension(System.Reflection.Assembly.GetExecutingAssembly.Location) & ".dat"
    Public strNQuePrnFile As String = "C:\POS\NQuePrn.dat"
    Public strPathReps As String = "C:\SybeDex\Reps\Pos\"
    ''' <summary>
    ''' Local default only; GetOrderQue rewrites this and strPathNonSetBK so they sit under the same
    ''' root as the queue being read.
    ''' </summary>
    Public strPathNonSet As String = "C:\Pos\NonSet.snc"
    Public strPathNonSetBK As String = "C:\Pos\NonSet_SQ.snc"
    Public strErrLogPath As String = "C:\Pos\err.log"
    Public strServerName As String
    Public strExeFileName As String
    ''' <summary>
    ''' Lookup tables keyed on one column, set to Nothing at the start of every LoadOrderQue and
    ''' rebuilt only on its full success path, so they are Nothing whenever the last load stopped
    ''' early.
    ''' </summary>
    Public idxPlus As Dictionary(Of String, DataRow)
    Public idxEmp As Dictionary(Of String, DataRow)
    Public idxOrd As Dictionary(Of String, DataRow)
    Public idxTrans As Dictionary(Of String, DataRow)
    Public idxTransVoids As Dictionary(Of String, DataRow)
    Public idxTerm As Dictionary(Of String, DataRow)
    ''' <summary>
    ''' Lines of the current queue after de-duplication and NUL replacement; row 0 is the header
    ''' record parsed by GetOrder1stRegData.
    ''' </summary>
    Public listOrderQ As New List(Of String)
    Public dtOrderRecs As New DataTable
    Public dtOrderTransactions As New DataTable
    Public dtOrderVoids As New DataTable
    Public dtOrderTimeAttn As New DataTable
    Public dtOrderReps As New DataTable
    Public dtOrderPlus As New DataTable
    Public dtOrderEmps As New DataTable
    Public dtPOSBPlus As New DataTable
    Public dtPOSBEmp As New DataTable
    Public dtPOSBTax As New DataTable
    Public dtPOSBFlashSales As New DataTable
    Public dtPOSBFlashAdjustments As New DataTable
    Public dtPOSBFlashReceipts As New DataTable
    Public dtPOSBTerminales As New DataTable
    Public dtPOSBGrupos As New DataTable
    Public dtPOSBRemotos As New DataTable
    Public dtPOSBLAN As New DataTable
    Public dtSKUdb As New DataTable
    Public dtSKUDec As New DataTable
    Public dtHAdb As New DataTable
    Public dtHADec As New DataTable
    ''' <summary>
    ''' Reset to empty at the start of each LoadOrderQue and copied into mNombreEmpresa and
    ''' mTipoCambio by GetOrder1stRegData, so they must be filled before that call.
    ''' </summary>
    Public strPOSBTipoCambio As String = String.Empty
    Public strPOSBNombreEmpresa As String = String.Empty
    Public mStrPrinterName As String
    Public mTipoCambio As String
    Public mFechaOrder As String
    Public mNombreEmpresa As String
    Public strBKFile As String
    Public mStr7zMsg As String
    Public mStr7zMsgError As String
    Public mExitCode As Integer
    Public mAutoCloseDate As String
    Public mAutoCloseTime As String
    Public mHoraOrder As String
    Public mLastOrderUsed As String
    Public mLastRecPoint As String
    Public mFileName As String
    Public mOrdSta As String
    Public mOrdBussinessName As String
    Public mOrdBussinessName1st As String
    Public mOrdBussinessName2nd As String
    ''' <summary>
    ''' Parsed from the header's MMDDYY start date, or today's date when that text cannot be
    ''' converted.
    ''' </summary>
    Public mDatFecOrder As DateTime
    Public rwPlu As DataRow = Nothing
    Public bolReadPOSB As Boolean = False
    Public strPOSBFile As String = String.Empty
    ''' <summary>
    ''' Working copy of the queue inside mStrTmpDir; GetOrderQue points it at OrderVta.que, or at
    ''' Order1.que after a backup is extracted.
    ''' </summary>
    Public mStrQueFile As String = String.Empty
    ''' <summary>
    ''' A new GUID-named folder under C:\Pos\TMP for each LoadOrderQue call, deleted at the end
    ''' unless the caller passes bolDelTmp False.
    ''' </summary>
    Public mStrTmpDir As String = String.Empty
    ''' <summary>
    ''' LoadOrderQue sets this back to True at the end of every call, whatever the outcome.
    ''' </summary>
    Public mBolCantNeg As Boolean = True
    ''' <summary>
    ''' Elapsed milliseconds of the POSB-reading and order-reading phases, stored as text.
    ''' </summary>
    Public mTimeReadPOS As String
    Public mTimeReadOrder As String
    ''' <summary>
    ''' VB array bounds are inclusive, so (10) gives eleven slots 0 to 10 and (6) gives seven.
    ''' </summary>
    Public arrSalesDesc(10) As String
    Public arrSalesPlus(10) As String
    Public arrAdjustmDesc(6) As String
    Public arrAdjustmPlus(6) As String
    Public arrReceiptDesc(10) As String
    Public arrReceiptPlus(10) As String
    Public bolBKFile As Boolean = False
    Public mBolGuestMin As Boolean = False
    Public NonSetSncArr() As String
    Public ListOrderBlank As New List(Of String)
    Public mStrLastFolioNonSet As String
    ''' <summary>
    ''' When False, GetOrderQue returns True at once without touching listOrderQ, so the lines from
    ''' the previous load are processed again.
    ''' </summary>
    Public mBolReadQue As Boolean = True
    Public ListOrderChkError As New List(Of String)
    Public mStrOrderChkError As String = String.Empty
    ''' <summary>
    ''' Chooses the source of idxPlus and idxEmp: the order's own tables when True; the POSB tables,
    ''' plus tax and terminal indexes and tax calculation, when False.
    ''' </summary>
    Public mBolNoPos As Boolean = False
    Public mBolLocal As Boolean
    Dim bRec As Boolean = False
    ''' <summary>
    ''' Root of the queue source, either C:\ or a \\server\c\ share, set by GetOrderQue before any
    ''' path is built from it.
    ''' </summary>
    Dim strSvr As String = "C:\"
    ''' <summary>
    ''' Source path of the live queue and its _SQ sibling, both derived from the queue name; backup
    ''' reads do not set them.
    ''' </summary>
    Public mStrOrdSourceFile As String = String.Empty
    Public mStrOrdSourceBKFile As String = String.Empty
    Public mStrSQLServer As String
    Public mStrSQLPass As String
    ''' <summary>
    ''' Copies of the last LoadOrderQue arguments; the Boolean ones end up as the text "True" or
    ''' "False" because these fields are String.
    ''' </summary>
    Public mQueStrQueName As String
    Public mQueStrServerName As String
    Public mQueBolLocal As String
    Public mQueBolBK As String
    Public mQueStrBKDate As String
    Private lstOrdEmp As New List(Of String)
    Private lstOrdPlus As New List(Of String)
    ''' <summary>
    ''' While True, LoadOrderQue builds indexes only if Fix97 returns True; when False the Fix97
    ''' call is skipped entirely by OrElse.
    ''' </summary>
    Public mBol97 As Boolean = True
    ''' <summary>
    ''' Two-digit day, month and year of mDatFecOrder, e.g. 5 March 2024 gives "05", "03" and "24".
    ''' </summary>
    Public mda As String
    Public mmo As String
    Public myr As String
    Public IniciaProceso As String
    Public strPrnCfg As String
    Public mPrnPort As String
    Public mPrnTCPIP As String
    Public mPrnTCPPort As String
    Public mPrnBaud As String
    Public mPrnPari As String
    Public mPrnStop As String
    Public mPrnData As String
    Public mPrnConnStr As String
    Private strLongDesc As String
    Private strPlu As String
    Private strTabIva As String
    Private strUnidad As String
    Private strShortDes As String
    Private strUPCAlt As String
    Private strPrecio As String
    Private strDept As String
    Private strInPack As String
    Private strUnits As String
    Private strPrice2 As String
    Private strPrice3 As String
    Private strPrice4 As String
    Private strPrice2Q As String
    Private strPrice3Q As String
    Private strPrice4Q As String
    Public mPrnTerminal As String = "005"
    ''' <summary>
    ''' Text description of the 128-character order record: 1-based column ranges, widths and
    ''' meanings, ending with carriage return and line feed at 127 and 128.
    ''' </summary>
    Public strR01 As String = "   1-4   4  Record Pointer          & Sequence     4321 Chs" + vbNewLine +
                               "   5-8   4  Time of trans             HHMM" + vbNewLine +
                               "     9   1  Type indicator          0=Order rcd" + vbNewLine +
                               "  10-15  6  Date of Order             MMDDYY   " + vbNewLine +
                               "     16  1  Record Pointer extension                5 Ch" + vbNewLine +
                               "  17-18  2  Terminal #                XXX      " + vbNewLine +
                               "  19-20  2  Order Segment Counter              " + vbNewLine +
                               "  21-26  6  Order #                 SSSSNN 000NNN" + vbNewLine +
                               "     27  1  # of Checks                          " + vbNewLine +
                               "  28-29  2  # of Guests                          " + vbNewLine +
                               "  30-35  6  Primary   Server Name                " + vbNewLine +
                               "     36  1  Folio #" + vbNewLine +
                               "  37-39  3  Charge To #   Digits                876   8=MSC" + vbNewLine +
                               "     40  1  Tendered                0=No, 1=Yes" + vbNewLine +
                               "     41  1  Discount flag           0=No, 1=Yes" + vbNewLine +
                               "     42  1  New Order flag          0=No, 1=Yes" + vbNewLine +
                               "     43  1  Server clasification               " + vbNewLine +
                               "     44  1  Order header modified   0=No, 1=Yes" + vbNewLine +
                               "     45  1   1 =  Drawer access count" + vbNewLine +
                               "                  8    Duplicate receipt printed" + vbNewLine +
                               "                  9    Training mode order" + vbNewLine +
                               "" + vbNewLine +
                               "            Charges     Tax Credits  Change" + vbNewLine +
                               "  46-77 32  XXXXX.XXxxxxx.xxXXXXX.XXxxxxx.xx" + vbNewLine +
                               "            678901234567890123456789012345678901" + vbNewLine +
                               "                50        60        70" + vbNewLine +
                               "" + vbNewLine +
                               "     78  1  Tax All override flag  0=No, 1=Yes, 2=Forgive ALL" + vbNewLine +
                               "     79  1  Charged to HOUSE flag  0=No, 1=YES" + vbNewLine +
                               "  80-84  5  Charge  to #   Digits               54321 1=LSC" + vbNewLine +
                               "  85-90  6  Transfer pending       000AAA or SSSSAA   TmpUse" + vbNewLine +
                               "  85-88  4  Cashiers# at tendering" + vbNewLine +
                               "  89-90  2  NOT Posted message     [37] Hotel system" + vbNewLine +
                               "  89-90  2  2 digit LOCATION #                         Retail" + vbNewLine +
                               "  91-94  4  Primary   Server #" + vbNewLine +
                               "  95-98  4  Transfer  Server #" + vbNewLine +
                               "  95-98  4  Folio #  (RAD40 Format)" + vbNewLine +
                               "     99  1  Transfer status  T=Transfer, R=Rejected" + vbNewLine +
                               "                            P=Pending   A=Accepted" + vbNewLine +
                               "100-102  3  Number Modified trans this Segmnt" + vbNewLine +
                               "103-105  3  Current Trans this Order         " + vbNewLine +
                               "106-108  3  Added   Trans this Order Segment " + vbNewLine +
                               "    109  1  Discount code in process        " + vbNewLine +
                               "    110  1  Day part code for price strategy" + vbNewLine +
                               "    111  1  Location of terminal code       " + vbNewLine +
                               "112-116  5  1st  Trans Pointer" + vbNewLine +
                               "117-121  5  Last Trans Pointer" + vbNewLine +
                               "    122  1  Concurrency flag     ^=Release" + vbNewLine +
                               "                                 R=Do not release" + vbNewLine +
                               "123-126  4  Time of Tender               HHMM" + vbNewLine +
                               "    127  1  Carriage Control  [Z'0D']" + vbNewLine +
                               "    128  1  Line Feed         [Z'0A']"
    ''' <summary>
    ''' The same kind of layout text for a transaction record.
    ''' </summary>
    Public strR02 As String = "  01-04   4  Record Pointer  &  Sequence   4321 Chs" + vbNewLine +
                                "  05-08   4  Trans Time               HHMM" + vbNewLine +
                                "     09   1  Trans Type Code              " + vbNewLine +
                                "  10-15   6  Date                     MMDDYY" + vbNewLine +
                                "     16   1  Record pointer extension   5 Ch" + vbNewLine +
                                "  17-18   2  Terminal #                     " + vbNewLine +
                                "  19-20   2  Segment  # This Order          " + vbNewLine +
                                "  21-26   6  Order #                        " + vbNewLine +
                                "     27   1  Check #                        " + vbNewLine +
                                "     28   1  s    Sent indicator            " + vbNewLine +
                                "     28   1  h    Advantage item" + vbNewLine +
                                "     29   1  Quantity                       " + vbNewLine +
                                "     30   1  Void / Hold  Indication  [V / H]" + vbNewLine +
                                "  31-35   5  PLU Code                        " + vbNewLine +
                                "     36   1  Discount code" + vbNewLine +
                                "  37-44   8  Item Description" + vbNewLine +
                                "     45   1  Open" + vbNewLine +
                                "  46-69  24  Modifier Descriptions" + vbNewLine +
                                "  61-68   8  Quantity                 qqqqq.qq  (Retail)" + vbNewLine +
                                "     69   1  '#' = Scaled item " + vbNewLine +
                                "  70-77   8  $ AMT  discounted        $$$$$.$$" + vbNewLine +
                                "     78   1  Tax Code" + vbNewLine +
                                "     79   1  Display Status          0=No,  1 Yes" + vbNewLine +
                                "     80   1  Tender Code             0=No,1-5 Yes" + vbNewLine +
                                vbTab + vbTab + vbTab + "G=Generic Inv trans" + vbNewLine +
                                vbTab + vbTab + vbTab + "f Fuel in process" + vbNewLine +
                                vbTab + vbTab + vbTab + "F Fuel completed" + vbNewLine +
                                vbTab + vbTab + vbTab + "U Open department" + vbNewLine +
                                vbTab + vbTab + vbTab + "R UPC  Scan format" + vbNewLine +
                                vbTab + vbTab + vbTab + "b Banking trans" + vbNewLine +
                                "     81   1  Archival Indicator      0=No,  1 Yes" + vbNewLine +
                                "     82   1  Modified Indicator      0=No,  1 Yes" + vbNewLine +
                                "  83-90   8  $ AMT undiscounted       $$$$$.$$" + vbNewLine +
                                "  91-94   4  Primary  Server#" + vbNewLine +
                                "  95-98   4  Current  Server#" + vbNewLine +
                                " 99-102   4  Department code" + vbNewLine +
                                "103-108   6  Transfer account#       | => Food   version" + vbNewLine +
                                "103-106   4  Expiration date (MMYY)           -- Credit item" + vbNewLine +
                                "    108   1  Mag card use flag (2=Yes)        -- Credit item" + vbNewLine +
                                "    106   1    1 =    Returned item  |" + vbNewLine +
                                "    107   1    1      Refunded item  | => Retail version" + vbNewLine +
                                "    108   1    1,2,3  Type void      |" + vbNewLine +
                                "    109   1  Discount code in process" + vbNewLine +
                                "    110   1  Day part code for price strategy" + vbNewLine +
                                "    111   1  Location of terminal code" + vbNewLine +
                                "112-116   5  POINTER  to previous transaction" + vbNewLine +
                                "117-121   5  POINTER  to order record" + vbNewLine +
                                "122-122   1  NEW DAY cycling code [f=forward trans]" + vbNewLine +
                                "123-126   4  Discount pointer  --  Completed trans" + vbNewLine +
                                "123-126   4  'Void' Server/Manager # at time of void" + vbNewLine +
                                "    127   1  Carriage Control         [Z'0D']" + vbNewLine +
                                "    128   1  Line Feed                [Z'0A']"
    ''' <summary>
    ''' Layout text for the header record; GetOrder1stRegData reads fields at these 1-based start
    ''' positions, such as the start date at 41 and the auto-close date at 81.
    ''' </summary>
    Public strR03 As String = "       01-04   4  Collecter Counter            " + vbNewLine +
                                "          05   1         Open" + vbNewLine +
                                "       06-10   5  OPEN or CLOSE  Field         " + vbNewLine +
                                "       11-21  11  File name                  ORDER   QUE" + vbNewLine +
                                "       22-20   9         Open" + vbNewLine +
                                "       31-36   6  Time of START              HHMMSS" + vbNewLine +
                                "       37-40   4         Open" + vbNewLine +
                                "       41-46   6  Date of START              MMDDYY " + vbNewLine +
                                "       47-50   4         Open" + vbNewLine +
                                "       51-61  11  Name of NEW DAY program    [ARGUS.COM]" + vbNewLine +
                                "       62-80             Open" + vbNewLine +
                                "       81-86   6  Date of Auto Close         MMDDYY" + vbNewLine +
                                "       87-90   4  Time of Auto Close         HHMM" + vbNewLine +
                                "       91-100            Open" + vbNewLine +
                                "      101-104  4   Last Order# Used" + vbNewLine +
                                "      105-120 16         Open" + vbNewLine +
                                "      121-125  5   Last Recorded record pointer (EOF rcd)" + vbNewLine +
                                "          126  1         Open" + vbNewLine +
                                "" + vbNewLine +
                                " End      " + vbNewLine +
                                "        127   1  Carriage Control         [Z'0D']" + vbNewLine +
                                "        128   1  Line Feed                [Z'0A']"
    ''' <summary>
    ''' Fallback for the Ver value when the registry key or value is missing.
    ''' </summary>
    Private regVer As String = "1"
    Private regDat As RegistryKey
    Private regval As RegistryKey
    Public mEmailAccount As String
    Public mEmailPassword As String
    Public mEmailServer As String
    Public mEmailPort As String
    Public mEmailSSL As String
    Public mEmailSendTo As String
    Public mLstEmailSendTo As New List(Of String)
    Public mSendEmail As String
    Public mSendDb As String
    Public mReadRegVer As String
    Public crypt As New SelvinixCryptography()
    Dim attachs() As String
    Dim ToAddressies() As String

    ''' <summary>
    ''' Returns True only when the queue was read, loaded into tables, passed the Fix97 gate and was
    ''' indexed; an earlier failure returns False with every index left as Nothing. With all
    ''' defaults it reads the live order.que on this machine.
    ''' </summary>
    Public Function LoadOrderQue(Optional strQueName As String = "0", Optional strServerName As String = "localhost", Optional bolLocal As Boolean = True, Optional bolBK As Boolean = False, Optional strBKDate As String = "01012001", Optional bolDelTmp As Boolean = True, Optional bolOrderQ As Boolean = False) As Boolean

        'Get Que and load in DataTable dtOrderRecs.
        mQueStrQueName = strQueName
        mQueStrServerName = strServerName
        mQueBolLocal = bolLocal
        mQueBolBK = bolBK
        mQueStrBKDate = strBKDate
        ' Cleared first so a failed load cannot leave indexes pointing at rows from an earlier
        ' queue.
        idxPlus = Nothing
        idxEmp = Nothing
        idxTax = Nothing
        idxOrd = Nothing
        idxTrans = Nothing
        idxTransVoids = Nothing
        idxTerm = Nothing
        strPOSBTipoCambio = String.Empty
        strPOSBNombreEmpresa = String.Empty
        Dim timerReadOrder As New Stopwatch
        Dim timerReadPOSB As New Stopwatch
        Dim bolCanCalThisOrder As Boolean = False
        bolBKFile = False

        ' A unique folder per call keeps this run's copied and extracted files apart from those of
        ' earlier runs.
        mStrTmpDir = "C:\Pos\TMP\" & Guid.NewGuid.ToString.ToUpper
        Directory.CreateDirectory(mStrTmpDir)

        timerReadOrder = Stopwatch.StartNew

        ' A failed read stops the order timer here; the POSB timer is never started, so
        ' mTimeReadPOS reports 0.
        If Not GetOrderQue(strQueName, strServerName, bolLocal, bolBK, strBKDate, bolOrderQ) Then
            timerReadOrder.Stop()
        ElseIf LoadOrdertoDataTables() Then
            If mBol97 = False OrElse Fix97() Then

                '' Build Indexes to improve performance.
                idxOrd = BuildIndex(dtOrderRecs, dtOrderRecs.Columns("Pointer").Ordinal)
                idxTrans = BuildIndex(dtOrderTransactions, dtOrderTransactions.Columns("Pointer").Ordinal)
                idxTransVoids = BuildIndex(dtOrderVoids, dtOrderVoids.Columns("Pointer").Ordinal)

                timerReadOrder.Stop()

                timerReadPOSB = Stopwatch.StartNew
                ' Must come before GetOrder1stRegData, which copies strPOSBNombreEmpresa and
                ' strPOSBTipoCambio into the order fields.
                ReadPOSB(strQueName)

                If mBolNoPos = True Then
                    ' Column 0 of each table serves as the key.
                    idxPlus = BuildIndex(dtOrderPlus, 0)
                    idxEmp = BuildIndex(dtOrderEmps, 0)
                Else
                    idxPlus = BuildIndex(dtPOSBPlus, 0)
                    idxEmp = BuildIndex(dtPOSBEmp, 0)
                    idxTax = BuildIndex(dtPOSBTax, 0)
                    idxTerm = BuildIndex(dtPOSBTerminales, 0)
                    ' Runs only on the POSB path, once all four indexes are in place.
                    CalculateTaxTrans()
                End If

                timerReadPOSB.Stop()

                ' With an empty listOrderQ this returns at once and mDatFecOrder keeps its earlier
                ' value, which the date parts below then use.
                GetOrder1stRegData()
                ' Zero-padded so single digits keep two characters, e.g. day 7 becomes "07"; the
                ' year keeps only its last two digits, so 2024 gives "24".
                mda = mDatFecOrder.Day.ToString.PadLeft(2, "0")
                mmo = mDatFecOrder.Month.ToString.PadLeft(2, "0")
                myr = mDatFecOrder.Year.ToString.Substring(2, 2).PadLeft(2, "0")

                bolCanCalThisOrder = True
            End If
        End If

        ' Cleanup errors are ignored so they cannot change the result; with bolDelTmp False the
        ' folder and its copies remain on disk.
        Try
            If bolDelTmp = True Then
                Directory.Delete(mStrTmpDir, True)
            End If
        Catch ex As Exception
        End Try

        mBolCantNeg = True
        ' The Long millisecond counts are converted implicitly to text.
        mTimeReadOrder = timerReadOrder.ElapsedMilliseconds
        mTimeReadPOS = timerReadPOSB.ElapsedMilliseconds

        Return bolCanCalThisOrder
    End Function

    ''' <summary>
    ''' Places a copy of the queue in mStrTmpDir, either by copying the live order file from the
    ''' server root or by extracting a dated backup archive, then reads it into listOrderQ. Returns
    ''' False when no copy exists or reading fails; returns True when lines were read or when
    ''' reading is switched off through mBolReadQue.
    ''' </summary>
    Public Function GetOrderQue(strQueName As String, strServerName As String, bolLocal As Boolean, bolBK As Boolean, strBKDate As String, bolOrderQ As Boolean) As Boolean

        Dim bolHLoad As Boolean = False

        If Not mBolReadQue Then
            Return True
        End If

        Dim bkZip As String = String.Empty
        ' Default target. For a backup whose archive is missing it stays this way, and because
        ' LoadOrderQue supplies a new empty folder, File.Exists fails below and the method returns
        ' False.
        mStrQueFile = mStrTmpDir & "\OrderVta.que"

        If Uri.IsWellFormedUriString(strServerName.Trim, UriKind.Absolute) Then
            strServerName = strServerName
        Else
            strServerName = strServerName
        End If

        ' A remote server is reached through a share named c on it, e.g. server POS1 gives
        ' \\POS1\c\.
        If bolLocal = False Then
            strSvr = "\\" & strServerName & "\c\"
        Else
            strSvr = "C:\"
        End If

        ' Kept in step with the chosen root so related files are looked for on the same machine as
        ' the queue.
        strPathNonSet = strSvr & "pos\NonSet.snc"
        strPathNonSetBK = strSvr & "pos\NonSet_SQ.snc"

        If bolBK = True Then
            ' strBKDate needs at least eight characters; its first eight are joined in order, so
            ' the default "01012001" names BK01012001.ZIP under BDrive\ZBack. A shorter string
            ' throws here, outside any Try.
            bkZip = strSvr & "BDrive\ZBack\BK" & strBKDate.Substring(0, 2) & strBKDate.Substring(2, 2) & strBKDate.Substring(4, 4) & ".ZIP"

            If File.Exists(bkZip) Then
                Try
                    Directory.CreateDirectory(mStrTmpDir)

                    ' Extraction is expected to yield Order1.que; on failure the text in
                    ' mStr7zMsgError is shown when mBolAuto is False.
                    If ExtractAllFromZip(bkZip, mStrTmpDir) Then
                        mStrQueFile = mStrTmpDir & "\Order1.que"
                        bolBKFile = True
                    Else
                        If mBolAuto = False Then MsgBox("Error en Archivo " & Path.GetFileName(bkZip) & vbCrLf & vbCrLf & mStr7zMsgError)
                        bolBKFile = False
                    End If
                Catch ex As Exception
                    If mBolAuto = False Then MsgBox(ex.Message)
                End Try
            Else
                bkZip = String.Empty
            End If
        Else
            ' Queue name "0" selects the default order.que; any other name is inserted, e.g. "2"
            ' gives order2.que and order2_SQ.que.
            If strQueName = "0" Then
                mStrOrdSourceFile = strSvr & "pos\order.que"
                mStrOrdSourceBKFile = strSvr & "pos\order_SQ.que"
            Else
                mStrOrdSourceFile = strSvr & "pos\order" & strQueName & ".que"
                mStrOrdSourceBKFile = strSvr & "pos\order" & strQueName & "_SQ.que"
            End If
            mStrQueFile = mStrTmpDir & "\OrderVta.que"

            ' Copy errors are swallowed; a missing or locked source then shows up as a missing
            ' working copy below, so the method returns False.
            Try
                File.Copy(mStrOrdSourceFile, mStrQueFile, True)
            Catch ex As Exception
            End Try
        End If

        If File.Exists(mStrQueFile) Then
            Try
                ' Optional extra copy to a fixed path on the local C drive, overwritten each time,
                ' with failures ignored.
                If bolOrderQ Then
                    Try
                        File.Copy(mStrQueFile, "C:\Pos\Order1q1.que", True)
                    Catch ex As Exception
                    End Try
                End If

                ' Cleared before filling so lines from an earlier queue never mix with this one.
                listOrderQ.Clear()
                Dim cont26 As String = New String(ChrW(26), 126)
                ' Read with code page 850, a DOS Western European encoding, so accented characters
                ' decode as single characters.
                Dim oldOrderQ() As String = File.ReadAllLines(mStrQueFile, System.Text.Encoding.GetEncoding(850))

                listOrderQ.AddRange(oldOrderQ)
                ' Distinct drops repeated lines but keeps the first occurrence of each in the
                ' original order, so the header line stays at row 0.
                listOrderQ = listOrderQ.Distinct.ToList

                For x = 0 To listOrderQ.Count - 1
                    ' NUL characters become spaces so fixed-column parsing sees blanks instead of
                    ' control characters.
                    listOrderQ(x) = listOrderQ(x).Replace(Chr(0), Chr(32))
                Next

                ' Removes a filler line made of 126 characters of code 26; after Distinct there is
                ' at most one such line, so a single Remove is enough.
                listOrderQ.Remove(cont26)
                bolHLoad = True
            Catch ex As Exception
                If mBolAuto = False Then MsgBox(ex.Message)
                Return False
            End Try
        Else
            Return False
        End If

        Return bolHLoad
    End Function

    ''' <summary>
    ''' Parses the header record in listOrderQ(0) into the m-prefixed fields, using the 1-based
    ''' start positions and widths given in strR03, and does nothing when the list is empty.
    ''' </summary>
    Public Sub GetOrder1stRegData()

        If listOrderQ.Count = 0 Then
            Exit Sub
        End If

        Dim strHeaderRec As String = listOrderQ(0)

        ' Start date as MMDDYY text, e.g. "031524".
        mFechaOrder = GetOrdDat(strHeaderRec, 41, 6)

        Try
            ' DateSerial takes year, month and day, so "031524" is split into "24", "03" and "15";
            ' the strings convert implicitly, and any short or non-numeric value lands in the
            ' Catch.
            mDatFecOrder = DateSerial(mFechaOrder.Substring(4, 2), mFechaOrder.Substring(0, 2), mFechaOrder.Substring(2, 2))
        Catch ex As Exception
            mDatFecOrder = Date.Today
        End Try

        ' These values come from outside this method, so they are empty unless they were filled
        ' after LoadOrderQue reset them.
        mNombreEmpresa = strPOSBNombreEmpresa
        mTipoCambio = strPOSBTipoCambio

        mAutoCloseDate = GetOrdDat(strHeaderRec, 81, 6)
        mAutoCloseTime = GetOrdDat(strHeaderRec, 87, 4)

        mHoraOrder = GetOrdDat(strHeaderRec, 31, 6)

        ' Taken from positions 91 to 100 and 105 to 120 and joined with no separator; positions
        ' 101 to 104 between them hold the last order number read below.
        mOrdBussinessName1st = GetOrdDat(strHeaderRec, 91, 10)
        mOrdBussinessName2nd = GetOrdDat(strHeaderRec, 105, 16)

        mOrdBussinessName = mOrdBussinessName1st & mOrdBussinessName2nd
        mLastOrderUsed = GetOrdDat(strHeaderRec, 101, 4)
        ' Five-character pointer of the last recorded record.
        mLastRecPoint = GetOrdDat(strHeaderRec, 121, 5)
        mFileName = GetOrdDat(strHeaderRec, 11, 11)
        ' The five-character OPEN or CLOSE field at position 6.
        mOrdSta = GetOrdDat(strHeaderRec, 6, 5)
    End Sub

    ''' <summary>
    ''' Reads the settings of branch intSuc from HKEY_CURRENT_USER\Software\SncToSft\<branch>. A value
    ''' that is absent keeps its default, which points at this machine.
    ''' </summary>
    Public Sub Read_regs(ByVal intSuc As Integer)
        ' The subkey name is padded to three digits, so branch 7 reads subkey 007.
        mStrSucursalId = intSuc.ToString
        regDat = Registry.CurrentUser.OpenSubKey("Software\SncToSft")
        ' A missing parent key leaves regval Nothing too, so every value below falls back to its
        ' default.
        regval = If(regDat Is Nothing, Nothing, regDat.OpenSubKey(mStrSucursalId.PadLeft(3, "0"c)))
        ' Ver is read from the parent key, not from the branch subkey.
        mReadRegVer = RegValue(regDat, "Ver", regVer)
        mStrSQLPdvSvr = RegValue(regval, "SQLPdvSvr", "localhost\sqlexpress,1433")
        mStrSQLPdvUsr = RegValue(regval, "SQLPdvUsr", "sa")
        mStrSQLPdvPas = RegValue(regval, "SQLPdvPas", modPswSql)
        mStrSQLPdvDb = RegValue(regval, "SQLPdvDb", "BDPdv_Bk")
        mStrSucName = RegValue(regval, "SucName", "Sucursal " & mStrSucursalId)
        mStrSierraBDBakPath = RegValue(regval, "SierraBDBakPath", "C:\SierraBD\Bak\")
        mPathRootBDBakDat = RegValue(regval, "BDBakDatPath", "C:\SierraBD\BakDat\")
        mPathRootBin = RegValue(regval, "BinPath", "C:\SierraBD\Bin\")
    End Sub

    ''' <summary>
    ''' Returns strDefault both when the key is Nothing and when the value is absent; ToString turns
    ''' a numeric value such as a DWORD 5 into "5".
    ''' </summary>
    Private Function RegValue(key As RegistryKey, strName As String, strDefault As String) As String
        If key Is Nothing Then Return strDefault
        Return key.GetValue(strName, strDefault).ToString
    End Function

    Public Sub SaveSecurity(ByVal strType As String, ByVal strText As String)
        ' Routes security events through the error log with a prefix, e.g. type "Login" and text
        ' "x" give "Seguridad Login: x".
        SaveErrLog("Seguridad " & strType & ": " & strText)
    End Sub

    Public Function IsRunAsAdmin() As Boolean
        ' Checks the current process token; under UAC, a member of Administrators running without
        ' elevation gets False.
        Return New WindowsPrincipal(WindowsIdentity.GetCurrent()).IsInRole(WindowsBuiltInRole.Administrator)
    End Function

End Module
