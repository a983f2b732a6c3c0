' Parses an in-memory POSB configuration dump into a set of DataTables and arrays that the rest of
' the program reads. CargaPOSBArrayATabla rebuilds every table from scratch, then walks POSRArray
' once and passes each hex-encoded record to a loader chosen by the record's hex-encoded ASCII
' prefix. The loaders decode fixed-position fields with LeerPOStringHex, HexToStr and the
' ConvertPOSRHextoDec helpers, then append rows. The employee and terminal loaders also search
' POSRArray again for companion records keyed by the same employee or terminal number. bolReadPOSB
' is False during the load and becomes True only after the whole loop ends without an exception
' reaching its Try.
Imports System.Security.Cryptography
Imports SncToSft.varSubsFuncsSFT
Imports System.Text.RegularExpressions
Imports System.Data.SqlClient
Imports System.Data.Sql
Imports System.Data.OleDb
Imports System.Security.Permissions
Imports System.Data.SQLite

Module VarsSubsFuncs

    ''' <summary>
    ''' Each element is one POSB record as a hex string. It must be filled before
    ''' CargaPOSBArrayATabla runs and must stay intact for the whole load, because CargaEmpaTabla
    ''' and CargaTerminalesATabla search the entire array for related records, not just the current
    ''' one.
    ''' </summary>
    Public POSRArray() As String
    ''' <summary>
    ''' Declared as String, so the numeric assignments below are stored as text. It is reset to "0"
    ''' on every load, keeps "0" when no 001600 record exists, and otherwise holds the value from
    ''' the last such record, since each match overwrites it.
    ''' </summary>
    Public mTrailerDoc As String

    ''' <summary>
    ''' Each table is replaced by a new instance rather than cleared, so calling this again discards
    ''' earlier rows instead of duplicating them; the column names set here are the ones every
    ''' loader below writes to.
    ''' </summary>
    Public Sub CargaPOSBArrayATabla()

        Try
            ' Cleared first so that any code checking the flag sees a failed load if anything
            ' below throws.
            bolReadPOSB = False

            'Inicializa los datatables que contendran la informacion del POSB
            dtPOSBPlus = New DataTable
            dtPOSBPlus.Columns.Add("PLU", GetType(String))
            dtPOSBPlus.Columns.Add("Short", GetType(String))
            dtPOSBPlus.Columns.Add("Long", GetType(String))
            dtPOSBPlus.Columns.Add("Price1", GetType(Decimal))
            dtPOSBPlus.Columns.Add("Price2", GetType(Decimal))
            dtPOSBPlus.Columns.Add("Price3", GetType(Decimal))
            dtPOSBPlus.Columns.Add("Price4", GetType(Decimal))
            dtPOSBPlus.Columns.Add("Tax", GetType(String))
            dtPOSBPlus.Columns.Add("Class", GetType(String))
            dtPOSBPlus.Columns.Add("Call", GetType(String))
            dtPOSBPlus.Columns.Add("Dept", GetType(String))

            dtPOSBEmp = New DataTable
            dtPOSBEmp.Columns.Add("numEmp", GetType(String))
            dtPOSBEmp.Columns.Add("Short", GetType(String))
            dtPOSBEmp.Columns.Add("Long", GetType(String))
            dtPOSBEmp.Columns.Add("ClassCode", GetType(String))
            dtPOSBEmp.Columns.Add("HraEnt", GetType(String))
            dtPOSBEmp.Columns.Add("FecEnt", GetType(String))
            dtPOSBEmp.Columns.Add("HraSal", GetType(String))
            dtPOSBEmp.Columns.Add("FecSal", GetType(String))
            dtPOSBEmp.Columns.Add("Time", GetType(String))
            dtPOSBEmp.Columns.Add("Status", GetType(String))

            dtPOSBTax = New DataTable
            dtPOSBTax.Columns.Add("num", GetType(String))
            dtPOSBTax.Columns.Add("Tax", GetType(Decimal))

            dtPOSBFlashSales = New DataTable
            dtPOSBFlashSales.Columns.Add("Desc", GetType(String))
            dtPOSBFlashSales.Columns.Add("Plus", GetType(String))

            dtPOSBFlashAdjustments = New DataTable
            dtPOSBFlashAdjustments.Columns.Add("Desc", GetType(String))
            dtPOSBFlashAdjustments.Columns.Add("Plus", GetType(String))

            dtPOSBFlashReceipts = New DataTable
            dtPOSBFlashReceipts.Columns.Add("Desc", GetType(String))
            dtPOSBFlashReceipts.Columns.Add("Plus", GetType(String))

            dtPOSBTerminales = New DataTable
            dtPOSBTerminales.Columns.Add("Term", GetType(String))
            dtPOSBTerminales.Columns.Add("Name", GetType(String))
            dtPOSBTerminales.Columns.Add("Location", GetType(String))
            dtPOSBTerminales.Columns.Add("Imp", GetType(String))
            dtPOSBTerminales.Columns.Add("Pto", GetType(String))
            dtPOSBTerminales.Columns.Add("LAN", GetType(String))
            dtPOSBTerminales.Columns.Add("Nota", GetType(String))
            dtPOSBTerminales.Columns.Add("Header", GetType(String))
            dtPOSBTerminales.Columns.Add("Logo", GetType(String))
            dtPOSBTerminales.Columns.Add("Barcode", GetType(String))
            dtPOSBTerminales.Columns.Add("m1", GetType(String))
            dtPOSBTerminales.Columns.Add("l1", GetType(String))
            dtPOSBTerminales.Columns.Add("m2", GetType(String))
            dtPOSBTerminales.Columns.Add("l2", GetType(String))
            dtPOSBTerminales.Columns.Add("m3", GetType(String))
            dtPOSBTerminales.Columns.Add("l3", GetType(String))
            dtPOSBTerminales.Columns.Add("m4", GetType(String))
            dtPOSBTerminales.Columns.Add("l4", GetType(String))
            dtPOSBTerminales.Columns.Add("dfm1", GetType(String))
            dtPOSBTerminales.Columns.Add("dfl1", GetType(String))
            dtPOSBTerminales.Columns.Add("dfm2", GetType(String))
            dtPOSBTerminales.Columns.Add("dfl2", GetType(String))
            dtPOSBTerminales.Columns.Add("dfm3", GetType(String))
            dtPOSBTerminales.Columns.Add("dfl3", GetType(String))
            dtPOSBTerminales.Columns.Add("dfm4", GetType(String))
            dtPOSBTerminales.Columns.Add("dfl4", GetType(String))

            dtPOSBLAN = New DataTable
            dtPOSBLAN.Columns.Add("Num", GetType(String))
            dtPOSBLAN.Columns.Add("IP", GetType(String))
            dtPOSBLAN.Columns.Add("Line1", GetType(String))
            dtPOSBLAN.Columns.Add("Line2", GetType(String))
            dtPOSBLAN.Columns.Add("Line3", GetType(String))
            dtPOSBLAN.Columns.Add("Line4", GetType(String))

            dtPOSBGrupos = New DataTable
            dtPOSBGrupos.Columns.Add("Name", GetType(String))
            dtPOSBGrupos.Columns.Add("Group", GetType(String))
            dtPOSBGrupos.Columns.Add("C1", GetType(String))
            dtPOSBGrupos.Columns.Add("C2", GetType(String))
            dtPOSBGrupos.Columns.Add("C3", GetType(String))
            dtPOSBGrupos.Columns.Add("C4", GetType(String))
            dtPOSBGrupos.Columns.Add("C5", GetType(String))
            dtPOSBGrupos.Columns.Add("C6", GetType(String))
            dtPOSBGrupos.Columns.Add("C7", GetType(String))
            dtPOSBGrupos.Columns.Add("C8", GetType(String))
            dtPOSBGrupos.Columns.Add("C9", GetType(String))

            dtPOSBRemotos = New DataTable
            dtPOSBRemotos.Columns.Add("Location", GetType(String))
            dtPOSBRemotos.Columns.Add("Port", GetType(String))
            dtPOSBRemotos.Columns.Add("Channel", GetType(String))
            dtPOSBRemotos.Columns.Add("Make", GetType(String))

            mTrailerDoc = 0

            'Recorre linea por linea el contenido del POSB y carga las tablas con la informacion
            Try
                ' Dispatch is a single ElseIf chain, so only the first matching prefix handles a
                ' record and order matters; h + 1 is passed as a 1-based record number and is
                ' converted to String for the rec parameter.
                For h = 0 To POSRArray.Length - 1
                    'Busca y carga PLUS
                    If POSRArray(h).StartsWith(StrToHex("18")) Then
                        CargaPLUaTabla(POSRArray(h), h + 1)

                    'Busca y carga Employees
                    ElseIf POSRArray(h).StartsWith(StrToHex("19")) Then
                        CargaEmpaTabla(POSRArray(h), h + 1)

                    'Carga Nombre de la organizacion, y busca y carga Tax
                    ElseIf POSRArray(h).StartsWith(StrToHex("001601                ")) Then
                        ' The company name and exchange rate come from the same 001601 record that
                        ' holds the tax rates. The rate is decoded as an integer number of
                        ' hundredths: a decoded 1795 becomes 17.95 and is stored as "17.95", and
                        ' "#0.00" keeps one integer digit, so 5 becomes "0.05".
                        strPOSBNombreEmpresa = HexToStr(LeerPOStringHex(POSRArray(h), 23, 19))
                        strPOSBTipoCambio = CDec(ConvertPOSRHextoDec(LeerPOStringHex(POSRArray(h), 219, 3), 4, False) / 100).ToString("#0.00")
                        CargaTaxATabla(POSRArray(h), h + 1)

                    'Busca y carga las Ventas Flash
                    ElseIf POSRArray(h).StartsWith(StrToHex("0016011               ")) Then
                        ' The prefix is 0016011 padded with spaces, so it cannot collide with the
                        ' plain 001601 record above, whose seventh character is a space; the same
                        ' holds for 0016012 and 0016014.
                        CargaArrSales(POSRArray(h))

                    'Busca y carga los Ajustes Flash
                    ElseIf POSRArray(h).StartsWith(StrToHex("0016012               ")) Then
                        CargaArrAdjustments(POSRArray(h))

                    'Busca y carga los Recibos Flash
                    ElseIf POSRArray(h).StartsWith(StrToHex("0016014               ")) Then
                        CargaArrReceipts(POSRArray(h))

                    'Busca y carga SAGE Server Info
                    ElseIf POSRArray(h).StartsWith(StrToHex("0017")) Then
                        CargaLANATabla(POSRArray(h))

                    'Busca y carga Grupos de Terminales
                    ElseIf POSRArray(h).StartsWith(StrToHex("170000")) Then
                        ' The 170000, 170002 and 170001 tests must stay ahead of the bare "17"
                        ' test below, because every one of these records also starts with 17 and
                        ' ElseIf takes the first match.
                        CargaGruposATabla(POSRArray(h))

                    'Busca y carga Grupos de Remotos
                    ElseIf POSRArray(h).StartsWith(StrToHex("170002")) Then
                        CargaGruposATabla(POSRArray(h))

                    'Busca y carga Remotos
                    ElseIf POSRArray(h).StartsWith(StrToHex("170001")) Then
                        CargaRemotosATabla(POSRArray(h))

                    'Busca y carga Terminales
                    ElseIf POSRArray(h).StartsWith(StrToHex("17")) Then
                        ' Every other record starting with 17, including the 17991 one, arrives
                        ' here, and CargaTerminalesATabla applies its own filters to decide
                        ' whether to add a row.
                        CargaTerminalesATabla(POSRArray(h))

                    'Busca y carga Secuencia Siguiente Documento
                    ElseIf POSRArray(h).StartsWith(StrToHex("001600")) Then
                        ' Only the field at 233 with length 1 is read here.
                        mTrailerDoc = ConvertPOSRHextoDec(LeerPOStringHex(POSRArray(h), 233, 1), 4, False)
                    End If

                Next

                ' Reached only when the loop finishes. A bad PLU, employee, tax, flash or terminal
                ' record does not block this, because those loaders catch and report their own
                ' errors.
                bolReadPOSB = True

                dtPOSBFlashReceipts = dtPOSBFlashReceipts

            Catch ex As Exception
                ' An exception here stops the loop partway, so the tables stay partly filled while
                ' the flag is False. Typical sources are the inline reads for 001601 and 001600
                ' records or an unset POSRArray. When mBolAuto is set, no message is shown and the
                ' flag is the only sign of failure.
                If Not VarSubsFuncsPdv.mBolAuto Then
                    MsgBox(ex.Message)
                End If
                bolReadPOSB = False
            End Try

        Catch ex As Exception
            ' Covers the table setup before the loop; the same silent-in-automatic-mode rule
            ' applies.
            If Not VarSubsFuncsPdv.mBolAuto Then
                MsgBox(ex.Message)
            End If
            bolReadPOSB = False
        End Try

    End Sub

    ''' <summary>
    ''' Adds one row per PLU record. The row is added only after every field decodes, so any
    ''' exception leaves no row for that item and reports the error with the method name.
    ''' </summary>
    Public Sub CargaPLUaTabla(strP As String, rec As String)

        Dim dr As DataRow

        Try
            dr = dtPOSBPlus.NewRow

            dr("PLU") = HexToStr(LeerPOStringHex(strP, 3, 5))
            dr("Short") = HexToStr(LeerPOStringHex(strP, 47, 8))
            dr("Long") = HexToStr(LeerPOStringHex(strP, 23, 24))

            ' Four consecutive length-4 fields at 123, 127, 131 and 135 are decoded as integer
            ' hundredths; for example, a decoded 1250 becomes a price of 12.50.
            dr("Price1") = CDec(ConvertPOSRHextoDec(LeerPOStringHex(strP, 123, 4), 4, True)) / 100
            dr("Price2") = CDec(ConvertPOSRHextoDec(LeerPOStringHex(strP, 127, 4), 4, True)) / 100
            dr("Price3") = CDec(ConvertPOSRHextoDec(LeerPOStringHex(strP, 131, 4), 4, True)) / 100
            dr("Price4") = CDec(ConvertPOSRHextoDec(LeerPOStringHex(strP, 135, 4), 4, True)) / 100

            ' Tax, Class, Call and Dept use the NoZero conversion and are kept in string columns.
            dr("Tax") = ConvertirPOSRHextoDecNoZero(LeerPOStringHex(strP, 83, 1), 4, False)

            dr("Class") = ConvertirPOSRHextoDecNoZero(LeerPOStringHex(strP, 75, 2), 4, False)
            dr("Call") = ConvertirPOSRHextoDecNoZero(LeerPOStringHex(strP, 85, 1), 4, False)
            dr("Dept") = ConvertirPOSRHextoDecNoZero(LeerPOStringHex(strP, 73, 2), 4, False)


            dtPOSBPlus.Rows.Add(dr)

        Catch ex As Exception
            If Not VarSubsFuncsPdv.mBolAuto Then
                MsgBox("CargaPLUaTabla - " & ex.Message)
            End If
        End Try

    End Sub

    Public Sub CargaEmpaTabla(strP As String, rec As String)

        Dim dr As DataRow

        Try

            'Detecta al primer empleado
            Dim strSubRec As String = HexToStr(LeerPOStringHex(strP, 19, 4))

            If strSubRec = "0002" Or strSubRec = "0003" Then Exit Sub

            Dim CLKTotalStatus As String

            ' Builds the hex prefix of this employee's 0002 sub-record: "19", the employee number
            ' read at 3 with length 4, twelve spaces, then "0002".
            CLKTotalStatus = StrToHex("19" & HexToStr(LeerPOStringHex(strP, 3, 4)) & "            0002")

            ' Array.Find scans the whole array for every employee, so the cost grows with
            ' employees times records. It returns the first matching line, or Nothing when there
            ' is none.
            CLKTotalStatus = Array.Find(POSRArray, Function(linea) linea.StartsWith(CLKTotalStatus))
            ' For a String, = Nothing is also true for "", so an empty line counts as not found
            ' and Status becomes "0".
            If CLKTotalStatus = Nothing Then
                CLKTotalStatus = 0
            Else
                'Determina si esta clocked in/out
                CLKTotalStatus = ConvertPOSRHextoDec(LeerPOStringHex(CLKTotalStatus, 85, 1), 4, False)
            End If

            dr = dtPOSBEmp.NewRow

            dr("numEmp") = HexToStr(LeerPOStringHex(strP, 3, 4))
            dr("Short") = HexToStr(LeerPOStringHex(strP, 47, 12))
            dr("Long") = HexToStr(LeerPOStringHex(strP, 23, 24))

            dr("ClassCode") = ConvertPOSRHextoDec(LeerPOStringHex(strP, 75, 1), 4, False)

            ' The five fields lie at 243 to 251 in steps of 2, but not in column order: Time 243,
            ' HraEnt 245, HraSal 247, FecEnt 249, FecSal 251. PadLeft makes short values four
            ' digits (930 becomes "0930") and leaves longer ones unchanged.
            dr("HraEnt") = ConvertPOSRHextoDec(LeerPOStringHex(strP, 245, 2), 4, False).ToString().PadLeft(4, "0"c)
            dr("FecEnt") = ConvertPOSRHextoDec(LeerPOStringHex(strP, 249, 2), 4, False).ToString().PadLeft(4, "0"c)
            dr("HraSal") = ConvertPOSRHextoDec(LeerPOStringHex(strP, 247, 2), 4, False).ToString().PadLeft(4, "0"c)
            dr("FecSal") = ConvertPOSRHextoDec(LeerPOStringHex(strP, 251, 2), 4, False).ToString().PadLeft(4, "0"c)
            dr("Time") = ConvertPOSRHextoDec(LeerPOStringHex(strP, 243, 2), 4, False).ToString().PadLeft(4, "0"c)

            dr("Status") = CLKTotalStatus

            dtPOSBEmp.Rows.Add(dr)

        Catch ex As Exception
            If Not VarSubsFuncsPdv.mBolAuto Then
                MsgBox("CargaEmpaTabla - " & ex.Message)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Reads five tax rates from consecutive length-2 fields at 181, 183, 185, 187 and 189,
    ''' numbered 1 to 5, each decoded as hundredths (1600 becomes 16.00). Rows are appended on every
    ''' call, so a second 001601 record would add five more.
    ''' </summary>
    Public Sub CargaTaxATabla(strP As String, rec As String)

        Dim dr As DataRow

        Try

            Dim TaxPart As Integer
            Dim inicio As Integer = 181

            For TaxPart = 1 To 5

                'Carga Tax en el dtPOSBTax
                dr = dtPOSBTax.NewRow

                dr("num") = TaxPart
                ' "tax" reaches the "Tax" column because DataColumnCollection name lookup falls
                ' back to a case-insensitive match.
                dr("tax") = CDec(ConvertPOSRHextoDec(LeerPOStringHex(strP, inicio, 2), 4, True)) / 100

                dtPOSBTax.Rows.Add(dr)

                inicio += 2

            Next

            Exit Sub

        Catch ex As Exception
            If Not VarSubsFuncsPdv.mBolAuto Then
                MsgBox("CargaTaxATabla - " & ex.Message)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Reads ten slots. Slot n's description is at 23 + 12*(n-1) with length 10, and its number is
    ''' at 143 + 4*(n-1) with length 4; slot 3, for example, reads 47 and 151. The ten description
    ''' slots end at 142, just before the number fields start at 143.
    ''' </summary>
    Public Sub CargaArrSales(strP As String)

        Dim dr As DataRow

        Try
            Dim inicioAjuste As Integer = 23
            Dim inicioPlusAdd As Integer = 143
            Dim inicioArray As Integer = 1
            While inicioArray <= 10
                dr = dtPOSBFlashSales.NewRow
                dr("Desc") = HexToStr(LeerPOStringHex(strP, inicioAjuste, 10))
                dr("Plus") = ConvertPOSRHextoDec(LeerPOStringHex(strP, inicioPlusAdd, 4), 4, False)
                ' The table keeps only configured slots. A slot is skipped when its description is
                ' ten spaces or its number is "0" or five spaces.
                If dr("Desc") <> "          " AndAlso dr("Plus") <> "0" AndAlso dr("Plus") <> "     " Then
                    dtPOSBFlashSales.Rows.Add(dr)
                End If
                ' The arrays are written for every slot, empty ones included, so they stay indexed
                ' by slot number 1 to 10 while the table is compacted. Each array needs an upper
                ' bound of at least 10, or the exception is caught and the remaining slots are
                ' lost.
                arrSalesDesc(inicioArray) = HexToStr(LeerPOStringHex(strP, inicioAjuste, 10))
                arrSalesPlus(inicioArray) = ConvertPOSRHextoDec(LeerPOStringHex(strP, inicioPlusAdd, 4), 4, False)
                inicioAjuste = inicioAjuste + 12
                inicioPlusAdd = inicioPlusAdd + 4
                inicioArray += 1
            End While
            Exit Sub
        Catch ex As Exception
            If Not VarSubsFuncsPdv.mBolAuto Then
                MsgBox("CargaArrSales - " & ex.Message)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Same layout and filtering as CargaArrSales, but with six slots: descriptions occupy 23 to 94
    ''' and numbers 143 to 166. arrAdjustmDesc and arrAdjustmPlus need indexes up to 6.
    ''' </summary>
    Public Sub CargaArrAdjustments(strP As String)

        Dim dr As DataRow

        Try
            Dim inicioAjuste As Integer = 23
            Dim inicioPlusAdd As Integer = 143
            Dim inicioArray As Integer = 1
            While inicioArray <= 6
                dr = dtPOSBFlashAdjustments.NewRow
                dr("Desc") = HexToStr(LeerPOStringHex(strP, inicioAjuste, 10))
                dr("Plus") = ConvertPOSRHextoDec(LeerPOStringHex(strP, inicioPlusAdd, 4), 4, False)
                If dr("Desc") <> "          " AndAlso dr("Plus") <> "0" AndAlso dr("Plus") <> "     " Then
                    dtPOSBFlashAdjustments.Rows.Add(dr)
                End If
                arrAdjustmDesc(inicioArray) = HexToStr(LeerPOStringHex(strP, inicioAjuste, 10))
                arrAdjustmPlus(inicioArray) = ConvertPOSRHextoDec(LeerPOStringHex(strP, inicioPlusAdd, 4), 4, False)
                inicioAjuste = inicioAjuste + 12
                inicioPlusAdd = inicioPlusAdd + 4
                inicioArray += 1
            End While
            Exit Sub
        Catch ex As Exception
            If Not VarSubsFuncsPdv.mBolAuto Then
                MsgBox("CargaArrAdjustments - " & ex.Message)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Same ten-slot layout and filtering as CargaArrSales, writing to dtPOSBFlashReceipts and the
    ''' arrReceipt arrays.
    ''' </summary>
    Public Sub CargaArrReceipts(strP As String)

        Dim dr As DataRow

        Try
            Dim inicioAjuste As Integer = 23
            Dim inicioPlusAdd As Integer = 143
            Dim inicioArray As Integer = 1
            While inicioArray <= 10
                dr = dtPOSBFlashReceipts.NewRow
                dr("Desc") = HexToStr(LeerPOStringHex(strP, inicioAjuste, 10))
                dr("Plus") = ConvertPOSRHextoDec(LeerPOStringHex(strP, inicioPlusAdd, 4), 4, False)
                If dr("Desc") <> "          " AndAlso dr("Plus") <> "0" AndAlso dr("Plus") <> "     " Then
                    dtPOSBFlashReceipts.Rows.Add(dr)
                End If
                arrReceiptDesc(inicioArray) = HexToStr(LeerPOStringHex(strP, inicioAjuste, 10))
                arrReceiptPlus(inicioArray) = ConvertPOSRHextoDec(LeerPOStringHex(strP, inicioPlusAdd, 4), 4, False)
                inicioAjuste = inicioAjuste + 12
                inicioPlusAdd = inicioPlusAdd + 4
                inicioArray += 1
            End While
            Exit Sub
        Catch ex As Exception
            If Not VarSubsFuncsPdv.mBolAuto Then
                MsgBox("CargaArrReceipts - " & ex.Message)
            End If
        End Try

    End Sub

    Public Sub CargaTerminalesATabla(strP As String)

        Try

            Dim term As String
            Dim pto As String
            Dim m1 As String = String.Empty
            Dim l1 As String = String.Empty
            Dim m2 As String = String.Empty
            Dim l2 As String = String.Empty
            Dim m3 As String = String.Empty
            Dim l3 As String = String.Empty
            Dim m4 As String = String.Empty
            Dim l4 As String = String.Empty
            Dim header As String = String.Empty
            Dim logo As String
            Dim barcode As String
            Dim m1df As String = String.Empty
            Dim l1df As String = String.Empty
            Dim m2df As String = String.Empty
            Dim l2df As String = String.Empty
            Dim m3df As String = String.Empty
            Dim l3df As String = String.Empty
            Dim m4df As String = String.Empty
            Dim l4df As String = String.Empty

            logo = String.Empty
            barcode = String.Empty
            pto = String.Empty

            'Solo cargas los tipo register
            If HexToStr(LeerPOStringHex(strP, 6, 1)) <> " " Then Exit Sub
            'Si el registro es un TCP/IP COMM ON no carga la info
            If HexToStr(LeerPOStringHex(strP, 1, 5)) = "17991" Then Exit Sub

            ' Lookups use only the last two characters of the three-character field, so " 07"
            ' becomes "07"; the row still stores all three characters under Term.
            term = HexToStr(LeerPOStringHex(strP, 3, 3)).Substring(1, 2)

            ' Companion record key: "001602", eight spaces, then the two-character terminal
            ' number.
            Dim TerminalPuerto As String = StrToHex("001602        " & term)

            TerminalPuerto = Array.Find(POSRArray, Function(linea) linea.StartsWith(TerminalPuerto))

            ' <> Nothing on a String is False for both Nothing and "", so a missing companion
            ' leaves header, port, logo, barcode and messages as empty strings.
            If TerminalPuerto <> Nothing Then
                header = HexToStr(LeerPOStringHex(TerminalPuerto, 119, 19))
                pto = ConvertirPOSRHextoDecNoZero(LeerPOStringHex(TerminalPuerto, 175, 1), 4, False)
                logo = ConvertirPOSRHextoDecNoZero(LeerPOStringHex(TerminalPuerto, 157, 1), 4, False)
                barcode = ConvertirPOSRHextoDecNoZero(LeerPOStringHex(TerminalPuerto, 201, 1), 4, False)

                ' Four message lines, each 24 long, sit at 23, 47, 71 and 95; their paired values
                ' sit at 143 to 149 in steps of 2.
                m1 = HexToStr(LeerPOStringHex(TerminalPuerto, 23, 24))
                l1 = ConvertPOSRHextoDec(LeerPOStringHex(TerminalPuerto, 143, 1), 4, False)
                m2 = HexToStr(LeerPOStringHex(TerminalPuerto, 47, 24))
                l2 = ConvertPOSRHextoDec(LeerPOStringHex(TerminalPuerto, 145, 1), 4, False)
                m3 = HexToStr(LeerPOStringHex(TerminalPuerto, 71, 24))
                l3 = ConvertPOSRHextoDec(LeerPOStringHex(TerminalPuerto, 147, 1), 4, False)
                m4 = HexToStr(LeerPOStringHex(TerminalPuerto, 95, 24))
                l4 = ConvertPOSRHextoDec(LeerPOStringHex(TerminalPuerto, 149, 1), 4, False)
            End If

            Dim TerminalLAN As String = StrToHex("001609        " & term)

            TerminalLAN = Array.Find(POSRArray, Function(linea) linea.StartsWith(TerminalLAN))

            ' The raw 001609 record, or Nothing when none matches, goes to GetIP, and the result
            ' is stored in the LAN column.
            TerminalLAN = GetIP(TerminalLAN)

            ' Recomputed from the same field, so it equals the value from the first lookup.
            term = HexToStr(LeerPOStringHex(strP, 3, 3)).Substring(1, 2)

            ' The 001606 record holds a second message set with the same text positions as 001602,
            ' but its paired values are at 163 to 169.
            TerminalPuerto = StrToHex("001606        " & term)

            TerminalPuerto = Array.Find(POSRArray, Function(linea) linea.StartsWith(TerminalPuerto))

            If TerminalPuerto <> Nothing Then
                m1df = HexToStr(LeerPOStringHex(TerminalPuerto, 23, 24))
                l1df = ConvertPOSRHextoDec(LeerPOStringHex(TerminalPuerto, 163, 1), 4, False)
                m2df = HexToStr(LeerPOStringHex(TerminalPuerto, 47, 24))
                l2df = ConvertPOSRHextoDec(LeerPOStringHex(TerminalPuerto, 165, 1), 4, False)
                m3df = HexToStr(LeerPOStringHex(TerminalPuerto, 71, 24))
                l3df = ConvertPOSRHextoDec(LeerPOStringHex(TerminalPuerto, 167, 1), 4, False)
                m4df = HexToStr(LeerPOStringHex(TerminalPuerto, 95, 24))
                l4df = ConvertPOSRHextoDec(LeerPOStringHex(TerminalPuerto, 169, 1), 4, False)
            End If

            Dim dr As DataRow
            dr = dtPOSBTerminales.NewRow

            ' Name, Location, Imp and Nota come straight from the terminal record itself, not from
            ' the companion records.
            dr("Term") = HexToStr(LeerPOStringHex(strP, 3, 3))
            dr("Name") = HexToStr(LeerPOStringHex(strP, 23, 24))
            dr("Location") = ConvertPOSRHextoDec(LeerPOStringHex(strP, 149, 1), 4, False)
            dr("Imp") = HexToStr(LeerPOStringHex(strP, 89, 1))
            dr("Pto") = pto
            dr("LAN") = TerminalLAN
            dr("Nota") = ConvertPOSRHextoDec(LeerPOStringHex(strP, 167, 1), 4, False)
            dr("Header") = header
            dr("Logo") = logo
            dr("Barcode") = barcode
            dr("m1") = m1
            dr("l1") = l1
            dr("m2") = m2
            dr("l2") = l2
            dr("m3") = m3
            dr("l3") = l3
            dr("m4") = m4
            dr("l4") = l4

            dr("dfm1") = m1df
            dr("dfl1") = l1df
            dr("dfm2") = m2df
            dr("dfl2") = l2df
            dr("dfm3") = m3df
            dr("dfl3") = l3df
            dr("dfm4") = m4df
            dr("dfl4") = l4df


            dtPOSBTerminales.Rows.Add(dr)

        Catch ex As Exception
            If Not VarSubsFuncsPdv.mBolAuto Then
                MsgBox("CargaTerminalesATabla - " & ex.Message)
            End If
        End Try

    End Sub

End Module
