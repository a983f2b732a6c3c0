' Decodes fixed-layout records held as hex text into rows of module DataTables, converts between
' hex text, bytes and numbers in little-endian byte order, reads and patches a four-byte number in
' a binary file, and runs external programs for that patch and for zip archives. Positions given
' to LeerPOStringHex and InsPluString are 1-based byte positions, each byte being two hex
' characters. Numeric fields go through Reverse and ReverseBytes, and ConvertirPOSRHextoDecNoZero
' turns a zero into an empty cell. CargaGruposATabla keeps the flag bRec across calls, so its
' records must arrive in order. Many methods swallow errors into empty strings, False or a message
' box that mBolAuto suppresses.
Imports Microsoft.VisualBasic.FileIO
Imports SncToSft.VarSubsFuncsPdv
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Security.Cryptography
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Partial Module VarsSubsFuncs

    ''' <summary>
    ''' Appends eight group rows from one record. The first six bytes, decoded as text, act as a
    ''' tag: "170000" opens a sequence, "170002" is ignored unless a sequence is open, and "170001"
    ''' closes it once its own rows are loaded.
    ''' </summary>
    Public Sub CargaGruposATabla(strP As String)
        Dim dr As DataRow
        Dim i As Integer
        Dim intHex As Integer
        Dim intHex2 As Integer

        Try
            If HexToStr(LeerPOStringHex(strP, 1, 6)) = "170002" AndAlso Not bRec Then
                Exit Sub
            End If

            If HexToStr(LeerPOStringHex(strP, 1, 6)) = "170000" Then
                bRec = True
            End If

            ' intHex is the byte position of each six-byte name. intHex2 walks the numeric fields,
            ' and each row consumes 20 bytes: Group at 95, C1 at 97 through C9 at 113, then the
            ' next row starts at 115.
            intHex = 23
            intHex2 = 95


            For i = 0 To 7
                dr = dtPOSBGrupos.NewRow
                dr("Name") = HexToStr(LeerPOStringHex(strP, intHex, 6))
                ' Group reads one byte, but intHex2 still advances two, so C1 starts two bytes
                ' after Group.
                dr("Group") = ConvertirPOSRHextoDecNoZero(LeerPOStringHex(strP, intHex2, 1))

                intHex2 += 2
                dr("C1") = ConvertirPOSRHextoDecNoZero(LeerPOStringHex(strP, intHex2, 2))

                intHex2 += 2
                dr("C2") = ConvertirPOSRHextoDecNoZero(LeerPOStringHex(strP, intHex2, 2))

                intHex2 += 2
                dr("C3") = ConvertirPOSRHextoDecNoZero(LeerPOStringHex(strP, intHex2, 2))

                intHex2 += 2
                dr("C4") = ConvertirPOSRHextoDecNoZero(LeerPOStringHex(strP, intHex2, 2))

                intHex2 += 2
                dr("C5") = ConvertirPOSRHextoDecNoZero(LeerPOStringHex(strP, intHex2, 2))

                intHex2 += 2
                dr("C6") = ConvertirPOSRHextoDecNoZero(LeerPOStringHex(strP, intHex2, 2))

                intHex2 += 2
                dr("C7") = ConvertirPOSRHextoDecNoZero(LeerPOStringHex(strP, intHex2, 2))

                intHex2 += 2
                dr("C8") = ConvertirPOSRHextoDecNoZero(LeerPOStringHex(strP, intHex2, 2))

                intHex2 += 2
                dr("C9") = ConvertirPOSRHextoDecNoZero(LeerPOStringHex(strP, intHex2, 2))

                intHex2 += 2

                dtPOSBGrupos.Rows.Add(dr)

                ' Names for rows 0 to 4 are 12 bytes apart, and later rows are 6 apart. Traced:
                ' 23, 35, 47, 59, 71, then 77, 83, 89.
                intHex += 12

                If i > 3 Then
                    intHex -= 6

                End If
            Next

            ' The tag is checked again after loading, so the closing record's rows are still added
            ' before bRec is cleared.
            If HexToStr(LeerPOStringHex(strP, 1, 6)) = "170001" Then
                bRec = False
            End If
        Catch ex As Exception
            ' Rows added before the failure stay in dtPOSBGrupos.
            If Not mBolAuto Then
                MsgBox("CargaGruposATabla - " & ex.Message)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Builds twenty rows from three parallel arrays of two-byte values. Make starts at byte 95,
    ''' Port at 135 and Channel at 175. Location is the 1-based index.
    ''' </summary>
    Public Sub CargaRemotosATabla(strP As String)
        Dim dr As DataRow
        Dim intHex As Integer
        Dim intHex2 As Integer
        Dim intHex3 As Integer

        Try
            intHex = 135
            intHex2 = 175
            intHex3 = 95

            For i = 0 To 19
                dr = dtPOSBRemotos.NewRow
                dr("Location") = (i + 1)
                ' Row i reads each array at base + 2i. For i = 3 that is Port 141, Channel 181 and
                ' Make 101.
                dr("Port") = ConvertirPOSRHextoDecNoZero(LeerPOStringHex(strP, intHex + (i * 2), 2))
                dr("Channel") = ConvertirPOSRHextoDecNoZero(LeerPOStringHex(strP, intHex2 + (i * 2), 2))
                dr("Make") = ConvertirPOSRHextoDecNoZero(LeerPOStringHex(strP, intHex3 + (i * 2), 2))

                dtPOSBRemotos.Rows.Add(dr)

            Next

        Catch ex As Exception
            If Not mBolAuto Then
                MsgBox("CargaRemotosATabla - " & ex.Message)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Builds a single row. Num is two bytes decoded as text, Line1 to Line4 are four contiguous
    ''' 24-byte text blocks at 23, 47, 71 and 95, and IP is the 24 bytes after them at 119. Padding
    ''' bytes in these blocks come through as characters.
    ''' </summary>
    Public Sub CargaLANATabla(strP As String)
        Dim dr As DataRow

        Try

            dr = dtPOSBLAN.NewRow
            dr("Num") = HexToStr(LeerPOStringHex(strP, 15, 2))
            dr("IP") = HexToStr(LeerPOStringHex(strP, 119, 24))
            dr("Line1") = HexToStr(LeerPOStringHex(strP, 23, 24))
            dr("Line2") = HexToStr(LeerPOStringHex(strP, 47, 24))
            dr("Line3") = HexToStr(LeerPOStringHex(strP, 71, 24))
            dr("Line4") = HexToStr(LeerPOStringHex(strP, 95, 24))
            dtPOSBLAN.Rows.Add(dr)

        Catch ex As Exception
            If Not mBolAuto Then
                MsgBox("CargaLANATabla - " & ex.Message)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Gives two uppercase hex digits per byte, so {1, 171} becomes "01AB". If the call fails, for
    ''' example on Nothing, it returns 512 '0' characters.
    ''' </summary>
    Public Function BytesToString(byteArr() As Byte)
        Try
            Return String.Join("", byteArr.Select(Function(b) b.ToString("X2")).ToArray())
        Catch ex As Exception
            Return StrDup(512, "0")
        End Try

    End Function

    ''' <summary>
    ''' Each pair of hex digits becomes one character with that code, so "4142" becomes "AB". An odd
    ''' length or a non-hex pair makes the whole result empty.
    ''' </summary>
    Public Function HexToStr(Data As String) As String
        Dim strRet As String
        Try
            strRet = ""
            For i As Integer = 0 To Data.Length - 1 Step 2
                strRet &= ChrW(CInt("&H" & Data.Substring(i, 2)))
            Next
            Return strRet
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Pads single-digit ANSI codes to two digits, so "A" followed by a line feed gives "410A",
    ''' matching HexToStr's pair layout.
    ''' </summary>
    Public Function StrToHex(Data As String) As String
        Dim strHex As String
        Dim strOP As String

        strOP = ""
        Try
            While Data.Length > 0
                strHex = Hex(Asc(Data.Substring(0, 1)))
                Data = Data.Substring(1)
                If strHex.Length < 2 Then
                    strOP += "0" + strHex
                Else
                    strOP += strHex
                End If
            End While
            Return strOP
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Converts a 1-based byte position and a byte length into character offsets: Pos 23, len 6
    ''' reads Substring(44, 12). A range past the end returns an empty string instead of throwing.
    ''' </summary>
    Public Function LeerPOStringHex(str As String, Pos As Integer, len As Integer) As String
        Try

            Pos = (Pos * 2) - 2
            len = (len * 2)

            Return str.Substring(Pos, len)
        Catch ex As Exception
            Return String.Empty
        End Try

    End Function

    ''' <summary>
    ''' Reads a little-endian hex field as a number. Reverse swaps the byte order first, so a
    ''' leading "F" means the high byte is F0 or above, and Val then reads the hex literal as
    ''' signed: "FEFF" reverses to "FFFE" and gives -2.
    ''' </summary>
    Public Function ConvertPOSRHextoDec(value As String, Optional wrd As Integer = 4, Optional bolDGV As Boolean = False)
        Dim strret As String

        Try

            strret = Reverse(value)

            If strret.StartsWith("F") Then
                strret = CLng(Val("&H" & strret)).ToString
            Else

                Try

                    ' The unreversed text is padded to eight digits and byte-swapped as a 32-bit
                    ' value: "3412" becomes 0x34120000, swapped to 0x1234, which is 4660. An empty
                    ' field from LeerPOStringHex pads to "00000000" and gives 0. Non-hex text also
                    ' gives 0.
                    value = value.PadRight(8, "0")
                    strret = ReverseBytes(Convert.ToUInt32(value, 16), 4)
                Catch
                    strret = 0
                End Try

            End If

            ' With bolDGV set, negative results are multiplied by 100.
            If strret < 0 And bolDGV Then
                strret = strret * 100
            End If

            Return strret
        Catch ex As Exception
            Return String.Empty

        End Try
    End Function

    ''' <summary>
    ''' Zero becomes an empty string. A field read past the end of the record therefore yields an
    ''' empty cell rather than "0".
    ''' </summary>
    Public Function ConvertirPOSRHextoDecNoZero(value As String, Optional wrd As Integer = 4, Optional bolDGV As Boolean = False)
        Dim strret As String

        strret = ConvertPOSRHextoDec(value, wrd, bolDGV)
        If strret = 0 Then
            Return String.Empty
        Else
            Return strret
        End If
    End Function


    ''' <summary>
    ''' With wrd 4 it reverses all four bytes: 0x12345678 becomes 0x78563412. With wrd 2 it keeps
    ''' only the upper two bytes, swapped into the low 16 bits: 0x34120000 becomes 0x1234. Any other
    ''' wrd gives 0.
    ''' </summary>
    Public Function ReverseBytes(value As UInteger, Optional wrd As Integer = 4) As UInteger
        If wrd = 4 Then
            Return ((value And &HFFUI) << 24) Or
                   ((value And &HFF00UI) << 8) Or
                   ((value And &HFF0000UI) >> 8) Or
                   ((value And &HFF000000UI) >> 24)
        ElseIf wrd = 2 Then
            Return ((value And &HFF0000UI) >> 8) Or
                   ((value And &HFF000000UI) >> 24)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Produces little-endian hex with a whole number of bytes, the width picked by magnitude. For
    ''' example, 300 becomes "12C", padded to "012C", then "2C01". Conversion failures return "0".
    ''' </summary>
    Public Function DecToHexPos(value As String)
        Dim bytLow As Byte
        Dim data As Short
        Dim bytHigh As Byte
        Try
            ' Negative values are encoded as 16-bit two's complement: -2 has high byte FF and low
            ' byte FE, giving "FFFE" and then "FEFF". Below -32768, CShort throws and the result
            ' is "0".
            If value < 0 Then
                data = CShort(value)
                bytHigh = CByte(CShort(data >> 8) And &HFF)
                bytLow = CByte(data And &HFF)

                value = Hex(CShort(bytHigh) << 8 Or bytLow)
            ElseIf value > 16777215 Then
                value = Hex(value)
                value = value.PadLeft(8, "0")
            ElseIf value > 65535 Then
                value = Hex(value)
                value = value.PadLeft(6, "0")
            ElseIf value > 255 Then
                value = Hex(value)
                value = value.PadLeft(4, "0")
            Else
                value = Hex(value)
                value = value.PadLeft(2, "0")
            End If

            value = Reverse(value)

        Catch ex As Exception
            value = "0"
        End Try
        Return value
    End Function

    ''' <summary>
    ''' Splits the text into two-character pairs and reverses their order: "12345678" becomes
    ''' "78563412". With an odd length the last pair is a single character, so "123" becomes "312".
    ''' An empty input gives an empty string.
    ''' </summary>
    Public Function Reverse(ByVal theString As String) As String
        Dim hex((Len(theString) - 1) \ 2) As String
        Dim j As Integer

        For k = 1 To Len(theString) Step 2
            hex(j) = Mid(theString, k, 2)
            j = j + 1
        Next
        Array.Reverse(hex)

        Return String.Join("", hex)

    End Function

    ''' <summary>
    ''' Overwrites len bytes at a 1-based byte position. For len 1 to 6, strInsert is right-padded
    ''' with "0" to 2×len characters, which suits little-endian text from DecToHexPos. A longer
    ''' insert is not cut, so the string grows.
    ''' </summary>
    Public Function InsPluString(str As String, strInsert As String, pos As Integer, len As Integer)
        Dim Str2 As String
        Str2 = str
        Select Case len
            Case = 1
                strInsert = strInsert.PadRight(2, "0")
            Case = 2
                strInsert = strInsert.PadRight(4, "0")
            Case = 3
                strInsert = strInsert.PadRight(6, "0")
            Case = 4
                strInsert = strInsert.PadRight(8, "0")
            Case = 5
                strInsert = strInsert.PadRight(10, "0")
            Case = 6
                strInsert = strInsert.PadRight(12, "0")
        End Select

        ' Example: InsPluString("AABBCCDD", "1", 2, 2) pads to "1000", removes "BBCC" at offset 2,
        ' and returns "AA1000DD".
        pos = (pos * 2) - 2
        len = (len * 2)
        Str2 = Str2.Remove(pos, len)
        Str2 = Str2.Insert(pos, strInsert)

        Dim intLen = Str2.Length
        Return Str2
    End Function


    ''' <summary>
    ''' An odd length gets a leading "0": "ABC" becomes "0ABC", which gives {&amp;H0A, &amp;HBC}. An
    ''' empty string gives an empty array.
    ''' </summary>
    Function HexStrToBytes(ByVal hexstring As String) As Byte()
        Dim length As Integer = hexstring.Length
        Dim arraylength As Integer = length \ 2

        If length Mod 2 = 0 Then
            arraylength -= 1
        Else
            hexstring = "0" & hexstring
        End If

        Dim bytes(arraylength) As Byte
        For i = 0 To arraylength
            bytes(i) = Convert.ToByte(hexstring.Substring(i * 2, 2), 16)
        Next

        Return bytes
    End Function

    ''' <summary>
    ''' Formats the reader's current row as "name: value|" for each column, skipping the listed
    ''' columns by lower-cased name. The reader must already be on a row.
    ''' </summary>
    Public Function DReaderToString(dr As SQLite.SQLiteDataReader) As String
        Dim strDR As String
        Dim strColumn As String

        strDR = String.Empty

        For i As Integer = 0 To dr.FieldCount - 1
            strColumn = dr.GetName(i).ToLower
            Select Case strColumn
                Case Is = "lastrun", "mstrfolinicial", "mstrsqlpdvdb", "mlastdate", "mlastuser", "mpctdesc"
                    'NADA
                Case Else
                    strDR &= (dr.GetName(i) & ": " & dr.GetValue(i)) & "|"
            End Select
        Next
        Return strDR

    End Function

    ''' <summary>
    ''' Returns six characters. "qqqqqq" means the file is missing or could not be copied. Otherwise
    ''' it is the 32-bit little-endian number at byte offset 20, zero-padded. It reads a ".Pr" copy,
    ''' not the file itself.
    ''' </summary>
    Public Function LeeNonSetSNC() As String
        Dim strHex As String
        Dim LenReg As Integer
        Dim iter As Integer
        Dim strMyNonSet As String
        Dim bytesSnc() As Byte


        strMyNonSet = String.Empty
        Try
            If Not IO.File.Exists(strPathNonSet) Then
                Return strMyNonSet.PadLeft(6, "q")
            End If

            Try
                File.Copy(strPathNonSet, strPathNonSet & ".Pr", True)
            Catch ex As Exception
                Return strMyNonSet.PadLeft(6, "q")
            End Try

            bytesSnc = IO.File.ReadAllBytes(strPathNonSet & ".Pr")
            strHex = String.Join("", bytesSnc.Select(Function(b) b.ToString("X2")).ToArray())

            LenReg = 256
            ' The hex is cut into 256-character blocks, 128 bytes each, in NonSetSncArr. A file
            ' length that is not a multiple of 128 bytes makes Substring throw, and the result is
            ' "qqqqqq".
            ReDim NonSetSncArr((Len(strHex) - 1) \ LenReg)

            iter = 0
            For i = 1 To Len(strHex) Step LenReg
                NonSetSncArr(iter) = strHex.Substring((i - 1), LenReg)
                iter += 1
            Next

            ' Characters 40 to 47 of block 0 are bytes 20 to 23. "D2040000" reverses to "000004D2"
            ' and becomes "001234". Values above 999999 come out longer than six characters.
            strMyNonSet = Convert.ToInt32(Reverse(NonSetSncArr(0).Substring(40, 8)), 16).ToString.PadLeft(6, "0")

            Try
                File.Delete(strPathNonSet & ".Pr")
            Catch ex As Exception
            End Try

        Catch ex As Exception
            strMyNonSet = strMyNonSet.PadLeft(6, "q")
        End Try

        Return strMyNonSet.PadLeft(6, "0")

    End Function

    ''' <summary>
    ''' ReDim Preserve trims Data, or zero-extends it, to exactly Length bytes before writing them
    ''' at StartOffset. The file must already exist, because of FileMode.Open.
    ''' </summary>
    Public Function EditFile(FileName As String, StartOffset As Long, Length As Long, ByVal Data() As Byte) As Boolean
        Try
            ReDim Preserve Data(Length - 1)
            Dim stream As New FileStream(FileName, FileMode.Open, FileAccess.Write)
            stream.Position = StartOffset
            stream.Write(Data, 0, Data.Length)
            stream.Close()
            Return True
        Catch ex As Exception
            If Not mBolAuto Then
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The array's upper bound CInt(n/2) gives one byte more than the pairs read. With an odd
    ''' length, banker's rounding applies: 5 characters give CInt(2.5) = 2, so 3 bytes, and the last
    ''' character is ignored.
    ''' </summary>
    Public Function Hex_To_Bytes(ByVal strinput As String) As Byte()
        Dim intCharPos As Integer = 0
        Dim intByteIdx As Integer = 0
        Dim newvar(CInt(strinput.Length / 2)) As Byte
        While strinput.Length > (intCharPos + 1)
            Dim oneset As String = strinput.Substring(intCharPos, 2)
            Dim ConvInt As Long = Convert.ToInt32(oneset, 16)
            newvar(intByteIdx) = Convert.ToByte(ConvInt)
            intCharPos = intCharPos + 2
            intByteIdx = intByteIdx + 1
        End While

        Hex_To_Bytes = newvar
    End Function

    ''' <summary>
    ''' Returns False for non-numeric input. On a 64-bit OS it stops the named processes, patches
    ''' the file directly and restarts one program. Otherwise it runs Setinv.exe with the number as
    ''' its argument.
    ''' </summary>
    Public Function SetInv(strI As String)

        If Not IsNumeric(strI) Then
            Return False
        End If

        If Environment.Is64BitOperatingSystem Then

            Dim myProcesses() As Process
            Dim i As Integer
            Dim bolWritten As Boolean
            Try


                ' Both process groups are killed and waited on before EditFile touches the file.
                Dim snc_ts() As Process
                snc_ts = Process.GetProcessesByName("Snc_TS")
                For i = 0 To snc_ts.Count - 1
                    snc_ts(i).Kill()
                    snc_ts(i).WaitForExit()
                Next

                myProcesses = Process.GetProcessesByName("Snc_FS")

                ' in case more than one instance...
                For i = 0 To myProcesses.Count - 1
                    ' make them quit.
                    myProcesses(i).Kill()
                    myProcesses(i).WaitForExit()
                Next

                If IsNumeric(strI) Then
                    ' The number is stored little-endian in 4 bytes at offset 20, which
                    ' LeeNonSetSNC reads back as hex characters 40–47. Example: 1234 → "000004D2"
                    ' → "D2040000". Hex_To_Bytes adds a fifth zero byte, which EditFile trims. A
                    ' failed write still restarts SNC_TS.exe below, and the result is False.
                    bolWritten = EditFile(strPathNonSet, 20, 4, Hex_To_Bytes(Reverse(Hex(strI).PadLeft(8, "0"))))
                Else
                    Return False
                End If

                Try
                    Threading.Thread.Sleep(5)
                    ' Only this program is restarted; processes named Snc_FS stay stopped.
                    Process.Start(New ProcessStartInfo With {.WindowStyle = ProcessWindowStyle.Minimized, .FileName = "C:\Pos\SNC_TS.exe", .Arguments = String.Empty})
                Catch ex As Exception
                    Return False
                End Try

            Catch ex As Exception
                Return False
            End Try
            Return bolWritten
        Else

            Dim pSetInv As Process
            Dim strSalida As String
            Dim strSalidaError As String
            Dim myStreamWriter As StreamWriter
            Dim myStreamReaderStandard As StreamReader
            Dim myStreamReaderError As StreamReader
            Dim Argm As String

            Try
                ' If Setinv.exe is absent, GetResources is called and the file is moved from
                ' CurrentDir. A failed move returns False.
                If Not File.Exists("C:\Pos\Setinv.exe") Then
                    GetResources()
                    Try
                        File.Move(CurrentDir & "\Setinv.exe", "C:\Pos\Setinv.exe")
                    Catch ex As Exception
                        Return False
                    End Try
                End If

                pSetInv = New Process()
                strSalida = String.Empty
                strSalidaError = String.Empty
                Argm = strI
                pSetInv.StartInfo.Arguments = Argm
                pSetInv.StartInfo.WindowStyle = ProcessWindowStyle.Minimized
                pSetInv.StartInfo.RedirectStandardOutput = True
                pSetInv.StartInfo.RedirectStandardError = True
                pSetInv.StartInfo.RedirectStandardInput = True
                pSetInv.StartInfo.UseShellExecute = False
                pSetInv.StartInfo.FileName = ("C:\Pos\SetInv.exe")
                pSetInv.StartInfo.WorkingDirectory = ("C:\Pos")
                pSetInv.StartInfo.Verb = "runas"
                pSetInv.StartInfo.CreateNoWindow = True

                pSetInv.Start()
                myStreamWriter = pSetInv.StandardInput
                myStreamReaderStandard = pSetInv.StandardOutput
                myStreamReaderError = pSetInv.StandardError

                ' Standard output is read to its end first, then standard error, and only then is
                ' the process waited on.
                While Not myStreamReaderStandard.EndOfStream
                    Dim streamStd = myStreamReaderStandard.ReadLine()
                    strSalida &= streamStd & vbNewLine
                End While

                While Not myStreamReaderError.EndOfStream
                    Dim strErr = myStreamReaderError.ReadLine()
                    strSalidaError &= strErr & vbNewLine
                End While
                myStreamWriter.Close()


                pSetInv.WaitForExit()
                ' mExitCode is module state, also set by _7zZip, so it holds whichever call ran
                ' last.
                mExitCode = pSetInv.ExitCode
                pSetInv.Close()


                ' Exit codes 0 and 1 both count as success.
                If mExitCode = 0 Then
                    Return True
                ElseIf mExitCode = 1 Then
                    Return True
                Else

                    Return False
                End If
            Catch ex As Exception
                Return False
            End Try

        End If

    End Function

    ''' <summary>
    ''' Passes through to ExtractPosFilesWith7z, turning any exception into False.
    ''' </summary>
    Public Function ExtractAllFromZip(strZipname As String, strTargetDir As String) As Boolean

        Try

            Return ExtractPosFilesWith7z(strZipname, strTargetDir)

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Passes through to _7zZip, turning any exception into False.
    ''' </summary>
    Public Function AddToZip(strZipname As String, strFiles As String) As Boolean

        Try

            Return _7zZip(strZipname, strFiles)

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Passes through to ExtractFolderTreeWith7z, turning any exception into False.
    ''' </summary>
    Public Function ExtractBKZip(strZipname As String, strTargetDir As String) As Boolean

        Try

            Return ExtractFolderTreeWith7z(strZipname, strTargetDir)

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Runs the bundled 7-Zip console program to add strFiles to a zip archive. It returns True for
    ''' exit code 0 or 1 and keeps the program's text output in mStr7zMsg and mStr7zMsgError.
    ''' </summary>
    Public Function _7zZip(strZipname As String, strFiles As String) As Boolean
        Dim myProcess As Process
        Dim myArg As String

        Try

            If Not File.Exists(CurrentDir & "\z7za.exe") Then
                GetResources()
            End If

            myProcess = New Process()
            mStr7zMsg = String.Empty
            mStr7zMsgError = String.Empty

            ' Quotes are stripped from both paths and each is wrapped in new quotes, so it stays
            ' one argument. For zip "C:\a b.zip" and file "x.txt" the result is: a -tzip -bb2
            ' -mmt30 -mx9 "C:\a b.zip" "x.txt".
            myArg = "a -tzip -bb2 -mmt30 -mx9" & " """ & Replace(strZipname, """", "") & """" & " " & """" & Replace(strFiles, """", "") & """"

            myProcess.StartInfo.Arguments = myArg
            myProcess.StartInfo.WindowStyle = ProcessWindowStyle.Minimized
            myProcess.StartInfo.RedirectStandardOutput = True
            myProcess.StartInfo.RedirectStandardError = True
            myProcess.StartInfo.RedirectStandardInput = True
            myProcess.StartInfo.UseShellExecute = False
            myProcess.StartInfo.FileName = (CurrentDir & "\z7za.exe")
            myProcess.StartInfo.WorkingDirectory = CurrentDir
            myProcess.StartInfo.Verb = "runas"
            myProcess.StartInfo.CreateNoWindow = True
            myProcess.Start()

            Dim myStreamWriter As StreamWriter = myProcess.StandardInput
            Dim myStreamReaderStandard As StreamReader = myProcess.StandardOutput
            Dim myStreamReaderError As StreamReader = myProcess.StandardError

            ' Standard output is read on a task of its own, so 7-Zip is never left blocked on a
            ' full pipe.
            Dim tskOutput As Task = Task.Run(Sub()
                                                 While Not myStreamReaderStandard.EndOfStream
                                                     Dim stream = myStreamReaderStandard.ReadLine()
                                                     ' mStr7zMsg is appended on the task's thread, and
                                                     ' the code reads it only after tskOutput.Wait.
                                                     mStr7zMsg &= stream & vbNewLine
                                                 End While
                                             End Sub)

            While Not myStreamReaderError.EndOfStream
                Dim strErr = myStreamReaderError.ReadLine()
                mStr7zMsgError &= strErr & vbNewLine
            End While
            ' Standard error is drained on this thread, and the code waits for the output task
            ' before closing input and waiting for exit.
            tskOutput.Wait()
            myStreamWriter.Close()

            myProcess.WaitForExit()
            mExitCode = myProcess.ExitCode
            myProcess.Close()


            ' 7-Zip exits with 1 for warnings, such as files it could not read, and this code
            ' treats that as success too.
            If mExitCode = 0 Then
                _7zZip = True
                Exit Function

            ElseIf mExitCode = 1 Then
                _7zZip = True
                Exit Function

            Else

                _7zZip = False
                Exit Function
            End If

        Catch ex As Exception
            If Not mBolAuto Then
                MsgBox("Error Zip: " & ex.Message)
            End If
            Return False
        End Try

    End Function
End Module
