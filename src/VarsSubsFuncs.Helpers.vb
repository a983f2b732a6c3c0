' Module-level helpers that share global state. GetResources extracts the embedded resources next
' to the executable, records their paths in mlstResourceFiles and copies them into mPathRootBin,
' and CleanResources later deletes most of those files using that same list. Read_regs_email loads
' the SQLite emailCfg row into the mEmail* globals and a snapshot string. Save_regs_email writes
' those globals back and compares the snapshot against a fresh read to log what changed. SendMail
' reloads the settings before each send, and Save_EmailCardex logs each mail under the loaded
' account. Several methods show failures in a message box only when mBolAuto is false.
Imports System.Data.OleDb
Imports Newtonsoft.Json.Linq
Imports System.Collections.Generic
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Web.HttpUtility
Imports System.Security.Cryptography
Imports System.Data.SqlClient
Imports System.DirectoryServices
Imports System.Reflection
Imports System.Threading
Imports System.Security
Imports System.Data.SQLite

Partial Module VarsSubsFuncs
#Region "Vars_Subs_Funcs"
#Region "Email"
#End Region
#Region "Multifile"
    ''' <summary>
    ''' Repeated Mod/\ by 40 builds the digits right to left, each digit mapped to the character at
    ''' code 48 plus its value. For "100", 100 Mod 40 = 20 gives "D", 100 \ 40 = 2 gives "2", so the
    ''' result is "2D", padded to "002D". Unparseable text leaves 0, so the loop runs once and
    ''' returns "0000".
    ''' </summary>
    Public Function ConvertirBase10aBase40(ByVal strBase10 As String)
        Dim Resto As Integer
        Dim BaseOriginal As Integer
        Dim CadenaBase40 As String = String.Empty
        ' Convertir el string a number.
        Int32.TryParse(strBase10, BaseOriginal)
        ' Convertimos el número from base original base
        ' determinada a base 40
        Do
            Resto = BaseOriginal Mod 40
            BaseOriginal = BaseOriginal \ 40
            CadenaBase40 = Chr(Resto + 48) & CadenaBase40
        Loop While BaseOriginal > 0

        Return CadenaBase40.PadLeft(4, "0"c)
    End Function
    Public Function BuildIndex(ByVal table As DataTable, ByVal keyColumnIndex As Integer) As Dictionary(Of String, DataRow)
        ' The dictionary is pre-sized to the row count, and later rows with the same key overwrite
        ' earlier ones.
        Dim index = New Dictionary(Of String, DataRow)(table.Rows.Count)

        For Each row As DataRow In table.Rows
            index(CType(row.Item(keyColumnIndex), String)) = row
        Next

        Return index
    End Function
#End Region
    Public Sub SaveServerNameToFile(ByVal strName As String, ByVal strSt As String)
        Try
            ' The file is overwritten, not appended, with the name on the first line and strSt on
            ' the second.
            Dim sw = New StreamWriter(CurrentDir & "\" & strExeFileName & ".dat", False)
            sw.WriteLine(strName)
            sw.WriteLine(strSt)
            sw.Close()
        Catch ex As Exception
            If Not (mBolAuto) Then
                MsgBox(ex.Message)
            End If
        End Try
    End Sub
    Public Function GroupBy(ByVal i_sGroupByColumn As String, ByVal i_sAggregateColumn As String, ByVal i_dSourceTable As DataTable) As DataTable

        ' ToTable with distinct = True yields one row per group value, and each row is then filled
        ' with a Compute count over the source rows that match it.
        Dim dv As New DataView(i_dSourceTable)

        'getting distinct values for group column 
        Dim dtGroup As DataTable = dv.ToTable(True, New String() {i_sGroupByColumn})

        'adding column for the row count 
        dtGroup.Columns.Add("Count", GetType(Integer))

        'looping thru distinct values for the group, counting 
        For Each dr As DataRow In dtGroup.Rows
            ' Single quotes are doubled so the value stays a valid filter literal, for example
            ' O'Neil becomes 'O''Neil'.
            dr("Count") = i_dSourceTable.Compute("Count(" & i_sAggregateColumn & ")", i_sGroupByColumn & " = '" & dr(i_sGroupByColumn).ToString().Replace("'", "''") & "'")
        Next

        'returning grouped/counted result 
        Return dtGroup
    End Function
    Public Function GetIP(ByVal strP As String) As String
        Try
            If strP = Nothing Then
                Return String.Empty
            End If
            Dim strAux As String = String.Empty
            Dim strIP1 As String = String.Empty
            Dim strIP2 As String = String.Empty
            Dim strIP3 As String = String.Empty
            Dim strIP4 As String = String.Empty

            ' Each octet comes from a two-character field that LeerPOStringHex reads at offsets
            ' 49, 51, 53 and 55, converted by ConvertPOSRHextoDec and zero-padded to three digits,
            ' so 1 becomes "001".
            strIP1 = ConvertPOSRHextoDec(LeerPOStringHex(strP, 49, 2), 4, False).ToString.PadLeft(3, "0"c)

            strIP2 = ConvertPOSRHextoDec(LeerPOStringHex(strP, 51, 2), 4, False).ToString.PadLeft(3, "0"c)
            strIP3 = ConvertPOSRHextoDec(LeerPOStringHex(strP, 53, 2), 4, False).ToString.PadLeft(3, "0"c)
            strIP4 = ConvertPOSRHextoDec(LeerPOStringHex(strP, 55, 2), 4, False).ToString.PadLeft(3, "0"c)


            strAux = strIP1 & "." & strIP2 & "." & strIP3 & "." & strIP4

            ' An all-zero address is treated as no address, so callers get an empty string as they
            ' would on error.
            If strAux = "000.000.000.000" Then
                strAux = String.Empty
            End If

            Return strAux
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function
    Public Sub GetResources()
        Try
            WriteHFSIni()
            mlstResourceFiles.Clear()
            ' The resource set is read for the current culture, creating it if needed and falling
            ' back to parent cultures.
            For Each mEntry As DictionaryEntry In My.Resources.ResourceManager.GetResourceSet(System.Globalization.CultureInfo.CurrentCulture, True, True).OfType(Of Object)()
                ' Resource keys turn underscores into dots to form file names, for example hfs_ini
                ' becomes hfs.ini.
                Dim strName As String = mEntry.Key.ToString.Replace("_", ".")

                ' Existing files are left untouched. Byte resources are written raw and string
                ' resources as UTF-8.
                If (Not File.Exists(CurrentDir + "\" + strName)) Then

                    If TypeOf mEntry.Value Is Byte() Then
                        File.WriteAllBytes(CurrentDir + "\" + strName, DirectCast(mEntry.Value, Byte()))
                    ElseIf TypeOf mEntry.Value Is String Then
                        File.WriteAllText(CurrentDir + "\" + strName, DirectCast(mEntry.Value, String), System.Text.Encoding.UTF8)
                    Else
                        ' This exception reaches the outer Catch, which silently ends the whole
                        ' loop, so resources after an unsupported one are neither extracted nor
                        ' listed.
                        Throw New InvalidOperationException(String.Format("Tipo de recurso no soportado: {0}", mEntry.Value.[GetType]().FullName))
                    End If


                End If
                ' The path is listed even when the file already existed, so CleanResources will
                ' consider it for deletion.
                mlstResourceFiles.Add(CurrentDir + "\" + strName)
                Try
                    ' mPathRootBin is joined with no separator, so it must end in a backslash. A
                    ' copy failure is ignored per file and does not stop the loop.
                    If (Not File.Exists(mPathRootBin + strName)) Then
                        File.Copy(CurrentDir + "\" + strName, mPathRootBin + strName, False)
                    End If
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
        End Try
    End Sub
    Public Sub WriteHFSIni()
    End Sub
    Public Sub CleanResources()
        Dim pR() As System.Diagnostics.Process
        ' Every running z7za process is killed and awaited first, so it cannot hold the extracted
        ' files open when they are deleted below.
        pR = System.Diagnostics.Process.GetProcessesByName("z7za")
        For k As Integer = 0 To pR.Count - 1
            pR(k).Kill()
            pR(k).WaitForExit()
        Next

        For Each res As String In mlstResourceFiles
            If System.IO.File.Exists(res) Then
                ' The extension test is case-sensitive, while the four kept file names are
                ' compared in lower case. Files that fail to delete are skipped, and the list
                ' itself is not cleared.
                If Not System.IO.Path.GetExtension(res) = ".dll" Then
                    'no limpiar hfs,hfs.ini,mansft.vfs - si dejo mansft.vfs y HFS.ini se empiezan a acumular archivos - Se necesita limpiar los archivos debido a que SNC tiene archivos similares
                    If Not System.IO.Path.GetFileName(res).ToLower.Equals("z7za.exe") Then
                        If Not System.IO.Path.GetFileName(res).ToLower.Equals("hfs.exe") Then
                            If Not System.IO.Path.GetFileName(res).ToLower.Equals("hfs.ini") Then
                                If Not System.IO.Path.GetFileName(res).ToLower.Equals("mansft.vfs") Then
                                    Try
                                        System.IO.File.Delete(res)
                                    Catch ex As Exception
                                    End Try
                                End If
                            End If
                        End If
                    End If

                End If

            End If
        Next
    End Sub
    Public Sub EndTSRApp()
        Try
            ' Notifies the web service with the default credentials; the password is decrypted
            ' with mStrEncDecPass before being form-encoded. Only the request body is written, no
            ' response is read, and any failure is ignored.
            Dim rqDel As HttpWebRequest = CType(WebRequest.Create(mStrWSDLSvr & "/sft.asmx/ExitApp"), HttpWebRequest)
            Dim encoding As New UTF8Encoding()

            Dim postData As String = "user=" & UrlEncode(ssUserDef)
            postData += "&password=" & UrlEncode(Decrypt(ssPassDef, mStrEncDecPass))
            Dim byteData As Byte() = encoding.GetBytes(postData)

            rqDel.Method = "POST"
            rqDel.ContentType = "application/x-www-form-urlencoded"
            rqDel.ContentLength = byteData.Length
            rqDel.ContinueTimeout = intReqContinueTimeout
            rqDel.ReadWriteTimeout = intReqReadWriteTimeout
            rqDel.Timeout = intReqTimeout
            rqDel.Proxy = Nothing

            ' Both ServicePointManager settings are process-wide and affect every later request,
            ' not just this one.
            System.Net.ServicePointManager.Expect100Continue = False
            Net.ServicePointManager.DefaultConnectionLimit = 4

            Using postStream As IO.Stream = rqDel.GetRequestStream()
                postStream.Write(byteData, 0, byteData.Length)
            End Using
        Catch ex As Exception
        End Try
    End Sub
    Public Function GetListOrderBlank(ByVal size As Integer) As List(Of String)
        Dim s_listOrderQ As List(Of String) = New List(Of String)
        Dim strRec As String = String.Empty
        ' Each entry is 126 copies of character &H1A, and the same string instance is added each
        ' time.
        strRec = strRec.PadRight(126, ChrW(&H1A))
        ' The count rounds size up to the next whole multiple of 10000, always adding at least one
        ' block. Size 0 gives indices 0 to 9999 (10000 entries), 25000 gives Truncate(2.5) = 2,
        ' hence 30000 entries, and exactly 10000 gives 20000 entries.
        For k As Integer = 0 To Convert.ToInt32((((Math.Truncate(CDec(size / 10000)) + 1) * 10000) - 1))
            s_listOrderQ.Add(strRec)
        Next
        Return s_listOrderQ
    End Function
    Public Sub SaveErrLog(ByVal str As String, Optional ByVal str2 As String = "")
        ' Timestamp to ten-thousandths of a second, with the optional second text separated by two
        ' tabs.
        Dim strErr As String = DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss:ffff") & " - " & str
        If str2 <> "" Then
            strErr = strErr & vbTab & vbTab & str2
        End If
        Try
            ' Opened in append mode, so each call adds one line to strErrLogPath.
            Dim sw As New System.IO.StreamWriter(strErrLogPath, True)
            sw.WriteLine(strErr)
            sw.Close()
        Catch ex As Exception
            If Not mBolAuto Then
                MsgBox(ex.Message)
            End If
        End Try
    End Sub
    Public Sub RegeditExport(ByVal sKey As String, ByVal sFilename As String)
        Try
            ' Without admin rights, regedit is started through the shell with the runas verb,
            ' which asks Windows for elevation. With admin rights, it is launched directly by
            ' name. In both cases /s /e exports the key silently, the file and key are quoted so
            ' paths with spaces survive, and the call does not wait for regedit to finish.
            If Not IsRunAsAdmin() Then
                Dim pi As New ProcessStartInfo
                With pi
                    .UseShellExecute = True
                    .WorkingDirectory = Environment.CurrentDirectory
                    .FileName = System.IO.Path.GetPathRoot(Environment.SystemDirectory) & "Windows\regedit.exe"
                    .Arguments = "/s /e " & Chr(34) & sFilename & Chr(34) & " " & Chr(34) & sKey & Chr(34)
                    .Verb = "runas"
                    .WindowStyle = ProcessWindowStyle.Hidden
                End With
                Try
                    Process.Start(pi)
                Catch ex As Exception
                    If Not mBolAuto Then
                        MsgBox("RegEx PsInfo - " & ex.Message)
                    End If
                End Try
            Else
                Try
                    Shell("regedit.exe /s /e " & Chr(34) & sFilename & Chr(34) & " " & Chr(34) & sKey & Chr(34), AppWinStyle.Hide)
                Catch ex As Exception
                    If Not mBolAuto Then
                        MsgBox("RegEx Shell - " & ex.Message)
                    End If
                End Try
            End If
        Catch
        End Try
    End Sub
    Public Function ChkRec1() As Boolean
        Dim bolReturn As Boolean = False
        ' Looks at the fifth character of the second entry. A list with fewer than two entries or
        ' a shorter string throws rather than returning False.
        If listOrderQ.Item(1).Substring(4, 1) = "." Then
            bolReturn = True
        End If
        Return bolReturn
    End Function
    Private Function FileIsLocked(ByVal filename As String, ByVal file_access As FileAccess) As Boolean
        ' On Error Resume Next lets a failed open fall through with fs left as Nothing, and the
        ' error number is captured before Close can overwrite it. A successful open is closed at
        ' once, so the check leaves no handle behind.
        On Error Resume Next
        Dim fs As New System.IO.FileStream(filename, IO.FileMode.Open, file_access)
        Dim err_num As Integer = Err.Number
        fs.Close()
        On Error GoTo 0

        ' Error 0 means the file opened, 57 is reported as locked, and any other error is raised
        ' again to the caller.
        Select Case err_num
            Case 0
                Return False
            Case 57
                Return True
            Case Else
                Err.Raise(err_num)
        End Select
    End Function
    Public Sub GetBuildDate()
        Dim frVer As String = Assembly.GetExecutingAssembly().Location
        ' The integer build number becomes a string whose first two digits are read as the year
        ' and the next three as the day of year. It therefore needs at least five digits, or
        ' Substring throws.
        Dim fVer As String = FileVersionInfo.GetVersionInfo(frVer).ProductBuildPart
        Dim dayOfYear As Integer = fVer.Substring(2, 3)
        Dim yr As Integer = fVer.Substring(0, 2)
        Dim year_startdate As Date = "1/1/" & yr

        Dim mystrTime As String = File.GetLastWriteTime(frVer).ToLongTimeString()
        Dim mystrDate As String = File.GetLastWriteTime(frVer).ToShortDateString()
        Dim mypacificTime As DateTime = DateTime.Parse(mystrTime)
        Dim myUtcTime As DateTime = mypacificTime.ToUniversalTime()
        mypacificTime = myUtcTime.ToLocalTime()

        Dim strExeFilePath As String = frVer

        '//to get its last modifed date
        Dim dat = year_startdate.AddDays(dayOfYear - 1)
        dat = File.GetLastWriteTime(strExeFilePath).ToShortDateString
        dat = File.GetCreationTime(strExeFilePath).ToShortDateString
        dat = File.GetLastWriteTimeUtc(strExeFilePath).ToShortDateString
        Dim tzi As System.TimeZoneInfo = System.TimeZoneInfo.FindSystemTimeZoneById("Pacific Standard Time")
        ' The final value combines the UTC last-write date with the time of day of myUtcTime and
        ' converts the result from UTC to the Pacific time zone before formatting it with a
        ' 12-hour clock.
        dat = System.TimeZoneInfo.ConvertTimeFromUtc(dat + New System.TimeSpan(0, myUtcTime.Hour, myUtcTime.Minute, myUtcTime.Second, myUtcTime.Millisecond), tzi)
        Dim dateStr As String = dat.ToString("yyyy/MM/dd hh:mm:ss tt")
        Dim strVersion As String = FileVersionInfo.GetVersionInfo(frVer).ProductVersion
        If Not mBolAuto Then
            MsgBox(vbCrLf & "v" & strVersion & vbCrLf & vbCrLf & dateStr & vbCrLf & vbCrLf & vbCrLf & CurrentDir,
            MsgBoxStyle.Information, "Build Date & Info")
        End If
    End Sub
    Public Sub Read_regs_email()
        Dim cn As New SQLiteConnection(SQLiteFuncs.ConnectionStringSQLite)
        Try
            ' Every row is read, and columns 1 to 5 are taken by position, so with several rows
            ' the last one wins.
            Dim sqlQuery As String = "SELECT * FROM emailCfg;"
            Dim cmd As SQLiteCommand = cn.CreateCommand()
            cmd.CommandText = sqlQuery
            cn.Open()
            Dim rd As SQLiteDataReader = cmd.ExecuteReader()
            If rd.HasRows Then
                While rd.Read
                    mEmailAccount = rd.ReadNullAsEmptyString(1)
                    mEmailPassword = crypt.Decrypt(rd.ReadNullAsEmptyString(2), "<CRYPT_KEY_HERE>")
                    mEmailPort = rd.ReadNullAsEmptyString(3)
                    mEmailServer = rd.ReadNullAsEmptyString(4)
                    mEmailSSL = rd.ReadNullAsEmptyString(5)
                    ' This pipe-joined snapshot of the row is what Save_regs_email later compares
                    ' against to log changes, so it must be loaded before saving.
                    mStrPrmEmail = DReaderToString(rd)
                End While
            End If
            rd.Close()
            cn.Close()
        Catch ex As Exception
            If Not mBolAuto Then
                MsgBox("Error Reading Email Cfg", MsgBoxStyle.Exclamation)
            End If
        Finally
            cn.Close()
        End Try
    End Sub
    Public Function Save_regs_email(Optional ByVal strT As String = "0") As Boolean
        Dim bolReturn As Boolean = False
        Dim cn As SQLiteConnection = Nothing
        Try
            Dim cmd As SQLiteCommand
            cmd = New SQLiteCommand
            cn = New SQLiteConnection With {
                .ConnectionString = SQLiteFuncs.ConnectionStringSQLite
            }
            cn.Open()
            cmd.Connection = cn
            ' The UPDATE has no WHERE clause, so every row of emailCfg receives the same values.
            ' The password is encrypted before being stored.
            Dim sqlquery = "
UPDATE emailCfg SET
mEmailAccount = @mEmailAccount,
mEmailPassword = @mEmailPassword,
mEmailPort = @mEmailPort,
mEmailServer = @mEmailServer,
mEmailSSL = @mEmailSSL;"
            cmd.CommandText = sqlquery

            cmd.Parameters.Add("@mEmailAccount", DbType.String)
            cmd.Parameters("@mEmailAccount").Value = mEmailAccount

            cmd.Parameters.Add("@mEmailPassword", DbType.String)
            cmd.Parameters("@mEmailPassword").Value = crypt.Encrypt(mEmailPassword, "<CRYPT_KEY_HERE>")

            cmd.Parameters.Add("@mEmailPort", DbType.String)
            cmd.Parameters("@mEmailPort").Value = mEmailPort

            cmd.Parameters.Add("@mEmailServer", DbType.String)
            cmd.Parameters("@mEmailServer").Value = mEmailServer

            cmd.Parameters.Add("@mEmailSSL", DbType.String)
            cmd.Parameters("@mEmailSSL").Value = mEmailSSL

            cmd.ExecuteNonQuery()
            ' True is set once the UPDATE succeeds, but any later failure in the comparison
            ' reaches the Catch and turns the result back to False.
            bolReturn = True
            If strT = "0" Then
                mStrSucPrm_2 = String.Empty
                sqlquery = "SELECT * FROM emailCfg;"
                cmd.CommandText = sqlquery
                Dim rd As SQLiteDataReader = cmd.ExecuteReader()
                If rd.HasRows Then
                    While rd.Read
                        mStrPrmEmail_2 = DReaderToString(rd)
                    End While
                End If
                rd.Close()
                cn.Close()
                ' Both snapshots are split on "|" and compared as sets in each direction. Old
                ' "a|25|x" and new "a|587|x" give mystrDif "25" and mystrDif_NEW "587".
                Dim mAsso As String() = mStrPrmEmail.Split("|"c)
                Dim mAssoPRM As String() = mStrPrmEmail_2.Split("|"c)

                Dim mystrDif As String = String.Empty
                Dim mystrDif_NEW As String = String.Empty
                For Each strc In mAsso
                    If Array.IndexOf(mAssoPRM, strc) = -1 Then
                        mystrDif = mystrDif & strc & " - "
                    End If
                Next
                For Each strc In mAssoPRM
                    If Array.IndexOf(mAsso, strc) = -1 Then
                        mystrDif_NEW = mystrDif_NEW & strc & " - "
                    End If
                Next
                ' Drops the trailing " - " separator left by the loops above.
                If mystrDif.Length > 3 Then
                    mystrDif = mystrDif.Remove(mystrDif.Length - 3, 3)
                End If
                If mystrDif_NEW.Length > 3 Then
                    mystrDif_NEW = mystrDif_NEW.Remove(mystrDif_NEW.Length - 3, 3)
                End If

                ' An entry is logged only when some old value disappeared, with the branch id
                ' padded to three digits, for example "7" becomes "007".
                If Not String.IsNullOrEmpty(mystrDif) Then
                    SaveSecurity("M", "Sucursal: " & mStrSucursalId.PadLeft(3, "0"c) & ", Cambio Configuracion - De: " & mystrDif & " - A: " & mystrDif_NEW)
                End If
            End If
            cn.Close()
        Catch ex As Exception
            If Not mBolAuto Then
                MsgBox("Error Saving Registry", MsgBoxStyle.Exclamation)
            End If
            bolReturn = False
        Finally
            If cn IsNot Nothing Then cn.Close()
        End Try
        Return bolReturn
    End Function
    Public Function SendMail(ByVal sendTo As String, ByVal subject As String, ByVal body As String, Optional ByVal attach As String = "") As Boolean
        ' Settings are reloaded on every send, so the latest saved configuration is used. CInt and
        ' CBool throw on unconvertible port or SSL text, and this method does not catch that.
        Read_regs_email()
        Dim gmailServer As New GGSMTP_GMAIL(mEmailAccount, mEmailPassword, mEmailServer, CInt(mEmailPort), CBool(mEmailSSL))

        ' Recipients and attachments go into module-level fields, and attachs stays Nothing when
        ' no attachment is given.
        ToAddressies = PrepStringArray(sendTo)
        attachs = Nothing
        If attach <> "" Then
            attachs = PrepStringArray(attach)
        End If
        If gmailServer.SendMail(ToAddressies, subject, body, attachs) Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Function PrepStringArray(ByVal s As String)
        ' Both ", " and "," split entries, and empty pieces are dropped. Sorting happens before
        ' trimming and de-duplication, so "b, a,b" yields "a" and "b".
        Dim separator() As String = {", ", ","}
        Dim files As String() = s.Split(separator, StringSplitOptions.RemoveEmptyEntries)
        Array.Sort(files)
        Return RemoveDuplicates(files)
    End Function
    Public Function RemoveDuplicates(ByVal items As String()) As String()
        Dim noDupes As New ArrayList()

        For i As Integer = 0 To items.Length - 1
            ' Entries are trimmed and compared case-sensitively, keeping the first occurrence.
            If Not noDupes.Contains(items(i).Trim()) Then
                noDupes.Add(items(i).Trim())
            End If
        Next

        ' An empty input gives noDupes.Count 0, so the array bound is -1 and an empty array is
        ' returned.
        Dim uniqueItems As String() = New [String](noDupes.Count - 1) {}
        noDupes.CopyTo(uniqueItems)
        Return uniqueItems
    End Function
    Public Function IsConnectionAvailable() As Boolean
        ' Any response from a fixed public web address counts as online. Any exception, including
        ' an HTTP error status, which GetResponse raises as WebException, counts as offline. No
        ' timeout is set, so the WebRequest default applies.
        Dim objUrl As System.Uri = New System.Uri("http://www.google.com/")
        Dim objWebReq As System.Net.WebRequest
        objWebReq = System.Net.WebRequest.Create(objUrl)
        objWebReq.Proxy = Nothing
        Dim objResp As System.Net.WebResponse
        Dim rValue As Boolean
        Try
            objResp = objWebReq.GetResponse
            objResp.Close()
            objWebReq = Nothing
            rValue = True
        Catch ex As Exception
            objWebReq = Nothing
            rValue = False
        End Try
        Return rValue
    End Function
    Public Function SendWSDLMail(ByVal sendTo As String, ByVal strDbDate As String, Optional ByVal strF As String = "1") As Boolean
        Dim bolReturn As Boolean = False
        Try
            Dim bolRes As Boolean = False
            Dim strResponse As String = String.Empty
            Dim stResFile As Stream
            ' Posts the credentials, recipient, database date, flag, branch name and mBolInvR to
            ' the SendBKSaleFile service. Only a JSON reply whose Status is exactly "200" yields
            ' True, and every exception yields False.
            Dim rqDel As HttpWebRequest = CType(WebRequest.Create(mStrWSDLSvr & "/sft.asmx/SendBKSaleFile"), HttpWebRequest)
            Dim encoding As New UTF8Encoding()

            Dim postData As String = "user=" & UrlEncode(ssUserDef)
            postData += "&password=" & UrlEncode(Decrypt(ssPassDef, mStrEncDecPass))
            postData += "&strEmailTo=" + UrlEncode(sendTo)
            postData += "&strDBDate=" + strDbDate
            postData += "&strF=" + strF
            postData += "&strSucName=" + UrlEncode(mStrSucName)
            postData += "&bolInvR=" + mBolInvR
            Dim byteData As Byte() = encoding.GetBytes(postData)

            rqDel.Method = "POST"
            rqDel.ContentType = "application/x-www-form-urlencoded"
            rqDel.ContentLength = byteData.Length
            rqDel.ContinueTimeout = intReqContinueTimeout
            rqDel.ReadWriteTimeout = intReqReadWriteTimeout
            rqDel.Timeout = intReqTimeout
            rqDel.Proxy = Nothing

            System.Net.ServicePointManager.Expect100Continue = False
            Net.ServicePointManager.DefaultConnectionLimit = 4

            Using postStream As IO.Stream = rqDel.GetRequestStream()
                postStream.Write(byteData, 0, byteData.Length)
            End Using

            Using response As WebResponse = rqDel.GetResponse()
                stResFile = response.GetResponseStream()

                Dim jsonObj = JObject.Parse(New StreamReader(stResFile).ReadToEnd())

                If CType(jsonObj("Status"), String) <> "200" Then
                    bolReturn = False
                Else
                    bolReturn = True
                End If
            End Using

        Catch ex As Exception
        End Try
        Return bolReturn
    End Function
    Public Sub Save_EmailCardex(ByVal status As String, ByVal receptor As String, ByVal asunto As String, ByVal archivos As String)
        Try
            Dim connectionString As String = SQLiteFuncs.ConnectionStringSQLite
            Using conexion As New SQLiteConnection(connectionString)
                conexion.Open()
                Dim comando As New SQLiteCommand(conexion)
                ' The sender is taken from mEmailAccount, so it reflects whichever configuration
                ' Read_regs_email last loaded. Insert failures are ignored.
                comando.CommandText = "INSERT INTO bitacoracorreos (status, emisor, receptor, asunto, archivos) VALUES (@status, @emisor, @receptor, @asunto, @archivos)"
                comando.Parameters.Add("@status", DbType.String)
                comando.Parameters("@status").Value = status
                comando.Parameters.Add("@emisor", DbType.String)
                comando.Parameters("@emisor").Value = mEmailAccount
                comando.Parameters.Add("@receptor", DbType.String)
                comando.Parameters("@receptor").Value = receptor
                comando.Parameters.Add("@asunto", DbType.String)
                comando.Parameters("@asunto").Value = asunto
                comando.Parameters.Add("@archivos", DbType.String)
                comando.Parameters("@archivos").Value = archivos
                comando.ExecuteNonQuery()
                conexion.Close()
            End Using
        Catch ex As Exception
        End Try
    End Sub
#End Region
#Region "Database_Compare"
    Public Sub SaveModFolDatFile(ByVal strDBDate As String, ByVal strComp As String)
        Try
            ' Writes a temporary <date>_fol.dat next to <date>.7z, adds it to that archive and
            ' then deletes it. Each failure is logged with its own number, and the archive step
            ' runs even if writing failed.
            Dim sw = New StreamWriter(mPathRootBDBakDat + strDBDate & "_fol.dat", False)
            sw.Write(strComp)
            sw.Close()
        Catch ex As Exception
            SaveErrLog("SaveModFolDatFile 1 : " & ex.Message)
        End Try

        AddTo7z(mPathRootBDBakDat + strDBDate & ".7z", mPathRootBDBakDat + strDBDate & "_fol.dat")
        Try
            File.Delete(mPathRootBDBakDat + strDBDate & "_fol.dat")
        Catch ex As Exception
            SaveErrLog("SaveModFolDatFile 2 : " & ex.Message)
        End Try
    End Sub
#End Region
End Module
