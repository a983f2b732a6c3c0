' Builds the column layouts for order records, order transactions, employees and PLUs, and fills
' or corrects the module-level tables that share those layouts (dtOrderEmps, dtOrderPlus,
' dtOrderTransactions, dtOrderRecs). Order lines are checked for gaps in a numeric pointer read
' from fixed positions with GetOrdDat, which counts positions from 1. Once transactions are
' loaded, Fix97 reverses very large amounts on PLUs starting 971 or 973 and rewrites the matching
' 91101 rows. CalculateTaxTrans then derives each transaction's tax from a rate found by tax code.
' ReadPOSB copies a parameter file to the temp folder, splits it into hex-encoded records through
' CargaPOSBArray, converts them to tables and sorts those tables.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Web
Imports SncToSft.Units


Partial Module VarsSubsFuncs


    ''' <summary>
    ''' Most columns are String. Guests is Integer, and Charges, Tax, Credits and Change are
    ''' Decimal. If any Add throws, the caller gets a table with no columns rather than a partly
    ''' built one.
    ''' </summary>
    Public Function PrepOrderRecsTable() As DataTable
        Dim dtnew As New DataTable

        Try
            dtnew.Columns.Add("Pointer", GetType(String))
            dtnew.Columns.Add("RecPointer", GetType(String))
            dtnew.Columns.Add("Time", GetType(String))
            dtnew.Columns.Add("Date", GetType(String))
            dtnew.Columns.Add("RecPointerExt", GetType(String))
            dtnew.Columns.Add("Terminal", GetType(String))
            dtnew.Columns.Add("OrderSegmentCounter", GetType(String))
            dtnew.Columns.Add("Order", GetType(String))
            dtnew.Columns.Add("Checks", GetType(String))
            dtnew.Columns.Add("Guests", GetType(Integer))
            dtnew.Columns.Add("ServerName", GetType(String))
            dtnew.Columns.Add("Client", GetType(String))
            dtnew.Columns.Add("Tendered", GetType(String))
            dtnew.Columns.Add("DiscFlag", GetType(String))
            dtnew.Columns.Add("NewOrderFlag", GetType(String))
            dtnew.Columns.Add("ServerClass", GetType(String))
            dtnew.Columns.Add("OrderHeaderMod", GetType(String))
            dtnew.Columns.Add("DrwrAccessCnt", GetType(String))
            dtnew.Columns.Add("Charges", GetType(Decimal))
            dtnew.Columns.Add("Tax", GetType(Decimal))
            dtnew.Columns.Add("Credits", GetType(Decimal))
            dtnew.Columns.Add("Change", GetType(Decimal))
            dtnew.Columns.Add("TaxAllOvrdFlag", GetType(String))
            dtnew.Columns.Add("ChargedToHouseFlag", GetType(String))
            dtnew.Columns.Add("TransferOrder", GetType(String))
            dtnew.Columns.Add("Cashier", GetType(String))
            dtnew.Columns.Add("TwoDigLocation", GetType(String))
            dtnew.Columns.Add("PrimaryServer", GetType(String))
            dtnew.Columns.Add("Folio40", GetType(String))
            dtnew.Columns.Add("Folio10", GetType(String))
            dtnew.Columns.Add("TransferSt", GetType(String))
            dtnew.Columns.Add("ModifiedTrans", GetType(String))
            dtnew.Columns.Add("CurrentTrans", GetType(String))
            dtnew.Columns.Add("AddedTrans", GetType(String))
            dtnew.Columns.Add("DiscountCode", GetType(String))
            dtnew.Columns.Add("DayPartCode", GetType(String))
            dtnew.Columns.Add("Location", GetType(String))
            dtnew.Columns.Add("1stTransPointer", GetType(String))
            dtnew.Columns.Add("LastTransPointer", GetType(String))
            dtnew.Columns.Add("TimeTender", GetType(String))
            dtnew.Columns.Add("St", GetType(String))

        Catch ex As Exception
            ' Any column lookup by name on this replacement table fails later, so callers see the
            ' failure at first use, not here.
            dtnew = New DataTable
        End Try

        Return dtnew
    End Function


    ''' <summary>
    ''' Quantity, Amount, Tip, Tax and AmountUndiscounted are Decimal, and Fix97 and
    ''' CalculateTaxTrans do their arithmetic on them. Fix97's filters and sorts rely on the names
    ''' Pointer, PLU and LastTransPointer.
    ''' </summary>
    Public Function PrepOrderTransTable() As DataTable

        Dim dtnew As New DataTable

        Try
            dtnew.Columns.Add("Pointer", GetType(String))
            dtnew.Columns.Add("RecPointer", GetType(String))
            dtnew.Columns.Add("Time", GetType(String))
            dtnew.Columns.Add("Date", GetType(String))
            dtnew.Columns.Add("TimeM", GetType(String))
            dtnew.Columns.Add("DateM", GetType(String))
            dtnew.Columns.Add("RecPointerExt", GetType(String))
            dtnew.Columns.Add("Terminal", GetType(String))
            dtnew.Columns.Add("Order", GetType(String))
            dtnew.Columns.Add("Check", GetType(String))
            dtnew.Columns.Add("Quantity", GetType(Decimal))
            dtnew.Columns.Add("Void", GetType(String))
            dtnew.Columns.Add("PLU", GetType(String))
            dtnew.Columns.Add("UPC", GetType(String))
            dtnew.Columns.Add("UPCDesc", GetType(String))
            dtnew.Columns.Add("DiscCode", GetType(String))
            dtnew.Columns.Add("ItemDesc", GetType(String))
            dtnew.Columns.Add("Open", GetType(String))
            dtnew.Columns.Add("ModDesc", GetType(String))
            dtnew.Columns.Add("ScaledItem", GetType(String))
            dtnew.Columns.Add("Amount", GetType(Decimal))
            dtnew.Columns.Add("Tip", GetType(Decimal))
            dtnew.Columns.Add("Tax", GetType(Decimal))
            dtnew.Columns.Add("TaxCode", GetType(String))
            dtnew.Columns.Add("DisplayStatus", GetType(String))
            dtnew.Columns.Add("TenderCode", GetType(String))
            dtnew.Columns.Add("ArchivalIndicator", GetType(String))
            dtnew.Columns.Add("ModifiedIndicator", GetType(String))
            dtnew.Columns.Add("AmountUndiscounted", GetType(Decimal))
            dtnew.Columns.Add("TransferAccount", GetType(String))
            dtnew.Columns.Add("TypeVoid", GetType(String))
            dtnew.Columns.Add("PrimaryServer", GetType(String))
            dtnew.Columns.Add("CurrentServer", GetType(String))
            dtnew.Columns.Add("DeptCode", GetType(String))
            dtnew.Columns.Add("DiscCodeinProc", GetType(String))
            dtnew.Columns.Add("DayPartCode", GetType(String))
            dtnew.Columns.Add("Location", GetType(String))
            dtnew.Columns.Add("1stTransPointer", GetType(String))
            dtnew.Columns.Add("LastTransPointer", GetType(String))
            dtnew.Columns.Add("VoidSvr", GetType(String))
            dtnew.Columns.Add("NewDay", GetType(String))
            dtnew.Columns.Add("St", GetType(String))

        Catch ex As Exception
            dtnew = New DataTable
        End Try

        Return dtnew
    End Function

    ''' <summary>
    ''' EmpToDtOrderEmp fills these three string columns by name.
    ''' </summary>
    Public Function PrepOrderEmpsTable() As DataTable
        Dim dtnew As New DataTable
        Try
            dtnew.Columns.Add("numEmp", GetType(String))
            dtnew.Columns.Add("Short", GetType(String))
            dtnew.Columns.Add("ClassCode", GetType(String))
        Catch ex As Exception
            dtnew = New DataTable
        End Try

        Return dtnew
    End Function

    ''' <summary>
    ''' Price1 is Decimal, so the string price passed to PlutoDtOrderPlus is converted when it is
    ''' assigned, and a non-numeric price throws there.
    ''' </summary>
    Public Function PrepOrderPlusTable() As DataTable
        Dim dtnew As New DataTable

        Try
            dtnew.Columns.Add("Plu", GetType(String))
            dtnew.Columns.Add("Short", GetType(String))
            dtnew.Columns.Add("Long", GetType(String))
            dtnew.Columns.Add("Price1", GetType(Decimal))
            dtnew.Columns.Add("Tax", GetType(String))
        Catch ex As Exception
            dtnew = New DataTable
        End Try

        Return dtnew

    End Function


    ''' <summary>
    ''' Positions start at 1, as with Mid. GetOrdDat("ABCDEF", 2, 3) gives "BCD". Substring throws
    ''' when str is Nothing or the range runs past the end, and the function then returns an empty
    ''' string. It has no declared return type, so it returns Object.
    ''' </summary>
    Public Function GetOrdDat(ByVal str As String, ByVal intLoc As Integer, ByVal intLen As Integer)

        Try
            GetOrdDat = str.Substring(intLoc - 1, intLen)

        Catch ex As Exception
            GetOrdDat = String.Empty
        End Try

    End Function

    ''' <summary>
    ''' Changes the caller's list in place: it adds a leading sentinel line and a placeholder line
    ''' for each missing pointer. It returns False when any gap was found. Each line's pointer is
    ''' character 16 followed by characters 1 to 4, so a line starting "0012" with "1" at position
    ''' 16 has pointer 10012.
    ''' </summary>
    Public Function CheckOrderPointersLines(ByVal lst As List(Of String)) As Boolean
        Dim bolRes As Boolean = True
        Dim listPointers As New List(Of Integer)
        Dim intPointer As Integer = 0

        ' Cleared first so the error indexes describe only this call.
        ListOrderChkError.Clear()

        'Obtiene los punteros para cada registro
        listPointers.Add(0)
        For Each strRec As String In lst

            ' TryParse leaves intPointer at 0 when the text is not a number, such as a short line,
            ' so that line counts as pointer 0.
            Integer.TryParse(GetOrdDat(strRec, 16, 1) & GetOrdDat(strRec, 1, 4), intPointer)
            listPointers.Add(intPointer)
        Next

        ' After sorting, the last element is the highest pointer, and the walk below runs up to
        ' it.
        listPointers.Sort()

        ' Four zeros, eleven spaces, then "0" in column 16, so index 0 holds pointer 0 and every
        ' later index i should hold pointer i.
        lst.Insert(0, "0000           0")

        ' Example: lines with pointers 1, 2 and 4. After the sentinel, index 3 holds pointer 4.
        ' The walk records 3 and inserts "0003" there, which moves pointer 4 to index 4, where it
        ' matches.
        For i As Integer = 0 To listPointers.Item(listPointers.Count - 1)
            Integer.TryParse(GetOrdDat(lst.Item(i), 16, 1) & GetOrdDat(lst.Item(i), 1, 4), intPointer)
            If intPointer <> i Then
                bolRes = False
                ListOrderChkError.Add(i)
                ' The placeholder keeps indexes and pointers aligned for the rest of the walk. It
                ' is only the padded number, so position 16 reads as empty for it.
                lst.Insert(i, i.ToString.PadLeft(4, "0"))
            End If
        Next

        If ListOrderChkError.Count > 0 Then
            mStrOrderChkError = "Error en Registro(s): " & String.Join(", ", ListOrderChkError.ToArray)
        End If

        Return bolRes
    End Function

    ''' <summary>
    ''' Adds one row to the shared dtOrderEmps. If it fails, no row is added. The error is shown in
    ''' a message box only when mBolAuto is False and is otherwise dropped.
    ''' </summary>
    Public Sub EmpToDtOrderEmp(ByVal strNum As String, ByVal strName As String, ByVal strClass As String)

        Try
            Dim drNew As DataRow = dtOrderEmps.NewRow
            drNew("numEmp") = strNum
            drNew("Short") = strName
            drNew("ClassCode") = strClass
            dtOrderEmps.Rows.Add(drNew)
        Catch ex As Exception
            If Not mBolAuto Then
                MsgBox("CargaOrderEmpaTabla - " & ex.Message)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as EmpToDtOrderEmp, for dtOrderPlus. The "PLU" index finds the "Plu" column
    ''' because DataTable column-name lookup falls back to ignoring case.
    ''' </summary>
    Public Sub PlutoDtOrderPlus(ByVal strNum As String, ByVal strName As String, ByVal strLongName As String, ByVal strPrice As String, ByVal strTax As String)
        Try
            Dim drNew As DataRow = dtOrderPlus.NewRow
            drNew("PLU") = strNum
            drNew("Short") = strName
            drNew("Long") = strLongName
            drNew("Price1") = strPrice
            drNew("Tax") = strTax
            dtOrderPlus.Rows.Add(drNew)
        Catch ex As Exception
            If Not mBolAuto Then
                MsgBox("CargaOrderPlusaTabla - " & ex.Message)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Runs two passes over dtOrderTransactions. It returns True only when both finish. On an
    ''' exception it returns False, but rows already changed stay changed.
    ''' </summary>
    Public Function Fix97() As Boolean
        Fix97 = False
        '971**
        '973**


        Dim dtFix As New DataTable
        Dim strFilter As String

        Dim drFix() As DataRow
        Dim drF As DataRow()

        Try

            ' LIKE '973%' matches PLUs that begin with 973. Select returns the live rows of the
            ' table, ordered by Pointer.
            drFix = dtOrderTransactions.Select("PLU like '973%' AND Amount > 9999.99", "Pointer")

            ' CopyToDataTable throws on an empty array, so when nothing matches, dtFix stays an
            ' empty table and the loop below does nothing.
            If drFix.Count > 0 Then
                dtFix = drFix.CopyToDataTable
            End If

            For Each rw As DataRow In dtFix.Rows

                ' With no wildcard, LIKE works as equality: it finds the order record whose
                ' Pointer equals this transaction's LastTransPointer.
                strFilter = "Pointer like '" & rw("LastTransPointer") & "'"

                drF = dtOrderRecs.Select(strFilter)
                If drF.Count > 0 Then
                    drF(0)("Change") = 0
                    drF(0)("Credits") = 0
                End If

                ' Only the first 91101 row of the same order is changed. Example: a 973 row of
                ' 12000 makes that row's Amount -12000.
                strFilter = "PLU like '91101' AND LastTransPointer like '" & rw("LastTransPointer") & "'"

                drF = dtOrderTransactions.Select(strFilter)
                If drF.Count > 0 Then
                    drF(0)("Amount") = rw("Amount") * -1
                    drF(0)("Open") = "0"
                    drF(0)("TaxCode") = "0"
                    drF(0)("TenderCode") = "0"
                End If

            Next

            ' Reset so the second loop does not run over the 973 rows again when no 971 row
            ' matches.
            dtFix = New DataTable
            drFix = dtOrderTransactions.Select("PLU like '971%' AND Amount > 9999.99", "Pointer")
            If drFix.Count > 0 Then
                For Each rwf As DataRow In drFix
                    ' Negates the live rows before they are copied, so dtOrderTransactions keeps
                    ' the reversed sign and dtFix holds the negative values.
                    rwf("Amount") = rwf("Amount") * -1
                    rwf("AmountUndiscounted") = rwf("AmountUndiscounted") * -1
                    rwf("Quantity") = rwf("Quantity") * -1
                Next
                dtFix = drFix.CopyToDataTable
            End If

            For Each rw As DataRow In dtFix.Rows

                strFilter = "Pointer like '" & rw("LastTransPointer") & "'"

                drF = dtOrderRecs.Select(strFilter)
                If drF.Count > 0 Then
                    drF(0)("Change") = 0
                    drF(0)("Credits") = 0
                End If

                strFilter = "PLU like '91101' AND LastTransPointer like '" & rw("LastTransPointer") & "'"
                drF = dtOrderTransactions.Select(strFilter)
                If drF.Count > 0 Then
                    ' rw("Amount") is already negative here, so Abs gives the positive size.
                    ' Example: a 971 row of 15000 becomes -15000, and its 91101 row gets 15000
                    ' with a positive Quantity.
                    drF(0)("Amount") = Math.Abs(rw("Amount"))
                    drF(0)("Quantity") = Math.Abs(drF(0)("Quantity"))
                    drF(0)("Open") = "0"
                    drF(0)("TaxCode") = "0"
                    drF(0)("TenderCode") = "0"
                End If

            Next

            Fix97 = True
        Catch ex As Exception
            Fix97 = False
        End Try

    End Function


    ''' <summary>
    ''' Sets each transaction's Tax to Amount times the rate divided by 100. For example, Amount 50
    ''' at rate 16 gives 8. The rate is element 1 of the idxTax entry for the row's TaxCode, read
    ''' into the shared rwPlu. Codes not in idxTax get zero tax.
    ''' </summary>
    Public Sub CalculateTaxTrans()
        Dim dcTax As Decimal
        Dim dcDesc As Decimal

        For Each rw As DataRow In dtOrderTransactions.Rows
            dcDesc = rw("Amount")
            If idxTax.TryGetValue(rw("TaxCode"), rwPlu) Then
                dcTax = rwPlu(1)
            Else
                dcTax = 0
            End If

            dcTax = (dcDesc * dcTax) / 100
            rw("Tax") = dcTax

        Next

    End Sub


    ''' <summary>
    ''' When bolBKFile is False, copies pos-r, or pos-b if pos-r is absent, plus its .xxx companion
    ''' into the temp folder as POS-B. Copy errors are ignored, so a POS-B left in the temp folder
    ''' from earlier may be the one that gets read. strSvr must end with a path separator.
    ''' </summary>
    Public Sub ReadPOSB(Optional ByVal strQueName As String = "0")
        '1st REMOTE PARAMETER FILE

        If bolBKFile = False Then
            If File.Exists(strSvr & "pos\pos-r") Then
                Try
                    File.Copy(strSvr & "pos\pos-r", mStrTmpDir & "\" & "POS-B", True)
                Catch ex As Exception

                End Try
                Try
                    File.Copy(strSvr & "pos\pos-r.xxx", mStrTmpDir & "\" & "POS-B.XXX", True)
                Catch ex As Exception

                End Try
            Else
                Try
                    File.Copy(strSvr & "pos\pos-b", mStrTmpDir & "\" & "POS-B", True)
                Catch ex As Exception

                End Try
                Try
                    File.Copy(strSvr & "pos\pos-b.xxx", mStrTmpDir & "\" & "POS-B.XXX", True)
                Catch ex As Exception

                End Try
            End If

        End If

        strPOSBFile = mStrTmpDir & "\" & "POS-B"


        CargaPOSBArray(strPOSBFile)

        If bolReadPOSB Then
            CargaPOSBArrayATabla()

            ' The flag is tested again after the conversion call, so sorting runs only while it is
            ' still set.
            If bolReadPOSB Then
                If dtPOSBPlus.Rows.Count > 0 Then
                    ' DefaultView.ToTable puts a new sorted table in the module field. Anyone
                    ' holding the old reference keeps the unsorted table.
                    dtPOSBPlus.DefaultView.Sort = "PLU ASC"
                    dtPOSBPlus = dtPOSBPlus.DefaultView.ToTable
                End If

                If dtPOSBEmp.Rows.Count > 0 Then
                    dtPOSBEmp.DefaultView.Sort = "numEmp ASC"
                    dtPOSBEmp = dtPOSBEmp.DefaultView.ToTable
                End If

                If dtPOSBTax.Rows.Count > 0 Then
                    dtPOSBTax.DefaultView.Sort = "num ASC"
                    dtPOSBTax = dtPOSBTax.DefaultView.ToTable
                End If
            End If


        End If

    End Sub

    ''' <summary>
    ''' Each byte becomes two hex characters, so a 512-character record is 256 bytes of file.
    ''' mBolNoPos is set first and cleared only when the file exists.
    ''' </summary>
    Public Sub CargaPOSBArray(filepath As String)
        Dim strSource As String
        Dim intRecLen As Integer
        Dim intRecs As Integer

        Try
            mBolNoPos = True
            ' A missing file clears bolReadPOSB, so the tables are not rebuilt from an earlier file.
            If Not File.Exists(filepath) Then
                bolReadPOSB = False
                Exit Sub
            Else
                mBolNoPos = False
            End If

            Dim separator As String = ""

            Dim bytes As Byte() = File.ReadAllBytes(filepath)
            strSource = String.Join(separator, bytes.[Select](Function(b) b.ToString("X2")).ToArray())
            intRecLen = 512
            ' Ceiling division. A 1000-byte file gives 2000 characters, so (1999 \ 512) + 1 = 4
            ' records, the last one 464 characters long. An empty file gives one element that the
            ' loop never fills.
            intRecs = (Len(strSource) - 1) \ intRecLen + 1
            ReDim POSRArray(intRecs - 1)
            'get each record and store it in the array

            Dim i As Integer = 0
            For intPos As Integer = 1 To Len(strSource) Step intRecLen
                ' If the file size is not a multiple of 256 bytes, the last record is the shorter
                ' rest of the file.
                POSRArray(i) = Mid(strSource, intPos, intRecLen)
                i += 1
            Next intPos

            ' Set only after every record is stored. A failure in the Catch below clears the flag
            ' instead.
            bolReadPOSB = True
            Exit Sub
        Catch ex As Exception
            If Not mBolAuto Then
                MsgBox("1 - " & ex.Message)
            End If

            bolReadPOSB = False
        End Try

    End Sub

End Module
