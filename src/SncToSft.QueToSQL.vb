' Builds the in-memory PDV tables from queued POS data in four passes: account rows from the order
' records, detail rows and payment rows from the fixed-width transaction lines, then the PLU
' catalogue. The account pass gives each loaded order a sequence number equal to its index in
' lstCorr. Every later detail and payment row stores that index as its pointer, which is how those
' rows stay linked to their account. The detail and payment passes each rescan the whole line
' queue once per loaded order, matching lines by a five-digit pointer field. Progress is published
' by setting shared fields and then calling BgwQueToSQL.ReportProgress, and exceptions from the
' account pass are gathered in strErr.
Imports System.Data.SqlClient.SqlConnection
Imports System.Data.SqlClient
Imports System.Data.SqlClient.SqlParameter
Imports System.Data.SqlClient.SqlBulkCopy
Imports System.IO.Ports
Imports System.IO

Imports System
Imports Newtonsoft.Json
Imports System.Net.WebRequestMethods
Imports File = System.IO.File
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text


Partial Public Class SncToSft
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the shared tables dtOrderRecs, listOrderQ, idxTax, idxPlus and dtPOSBPlus, so they
    ''' must be filled before this runs; it calls ReportProgress, so it is meant to run on the
    ''' BgwQueToSQL worker.
    ''' </summary>
    Public Sub QueToSQL()

        ' Reused: first for the selected order records, later for PdvCta lookups when a line
        ' carries a forward flag.
        Dim dr As DataRow()
        ' Stays an empty table when no order matches, so the account loop runs zero times and
        ' lstCorr ends empty, which leaves the next two passes with nothing to do.
        Dim dtOrders As New DataTable
        ' Counts loaded accounts in the first pass; the later passes reuse it to hold the current
        ' order's pointer.
        Dim nCons As Integer
        Dim strSelect As String

        ' Holds the pointer of each account that loaded; position i in this list is the PdvCta_Con
        ' of that account and the PdvCdx_Ptr/PdvPag_Ptr of its lines.
        Dim lstCorr As New List(Of String)

        ' Scratch amount shared by the detail and payment passes; each TryParse overwrites it, and
        ' it becomes 0 when parsing fails.
        Dim importe As Decimal

        '********** Clear PDV Tables**********

        VarSubsFuncsPdv.PdvCta.Rows.Clear()
        ' All five output tables are emptied, so each run rebuilds them from scratch rather than
        ' appending to an earlier run.
        VarSubsFuncsPdv.PdvCdx.Rows.Clear()
        VarSubsFuncsPdv.PdvPag.Rows.Clear()
        VarSubsFuncsPdv.PdvCor.Rows.Clear()

        VarSubsFuncsPdv.PdvPlu.Rows.Clear()

        '********************************************************************************
        '*****************Load Accounts**************************************************
        '********************************************************************************
        strSelect = "lasttranspointer <> ' ' AND TransferSt <> 'A' "
        ' Keeps only orders with a non-blank last transaction pointer whose TransferSt is not 'A',
        ' sorted by Pointer so accounts are numbered in pointer order.
        dr = VarsSubsFuncs.dtOrderRecs.Select(strSelect, "Pointer")
        If dr.Length > 0 Then

            ' CopyToDataTable throws on an empty array, which is why it sits behind the length
            ' check.
            dtOrders = dr.CopyToDataTable()
        End If


        ' Account numbering starts at 0 so it lines up with the zero-based lstCorr index.
        nCons = 0

        ' The progress fields are assigned before ReportProgress so the call publishes the new
        ' step name and bar range together.
        pb1Val = 2
        pb2Max = dtOrders.Rows.Count
        strStep = "Loading Accounts..."
        BgwQueToSQL.ReportProgress(pb2Max)

        For Each dw As DataRow In dtOrders.Rows
            Try

                'save current pointer
                lstCorr.Add(dw("Pointer"))

                ' Built from the PdvCta schema, so every column name below must exist in that
                ' table or the assignment throws and the order is dropped through the Catch.
                Dim row = VarSubsFuncsPdv.PdvCta.NewRow

                ' The invariant PdvCta_Con = position in lstCorr holds because a failed order is
                ' removed from lstCorr and its number is reused.
                row("PdvCta_Con") = nCons

                nCons += 1

                ' Called before the row reads mPdvHrc and mPdv91 to mPdv99 below, so whatever it
                ' leaves in those shared fields for this pointer is what the row stores.
                FillType9Payments(dw("Pointer"))

                ' Time "1435" becomes "14:35".
                row("PdvCta_Hor") = dw("Time").ToString.Insert(2, ":")
                Dim strDate As String = dw("Date") & " " & dw("Time")
                ' Date "MMddyy" and time "HHmm" are parsed with the current culture. A bad value
                ' throws, so the account row is skipped, and the Catch takes its pointer back out of
                ' lstCorr.
                Dim newDate As DateTime = DateTime.ParseExact(strDate, "MMddyy HHmm", Nothing)
                row("PdvCta_Fec") = newDate


                row("PdvCta_Pos") = dw("Terminal")
                row("PdvCta_Cta") = dw("Order")
                Dim strGuests As String = dw("Guests")
                ' A guest count of "0" is stored as "1"; any other value passes through unchanged.
                If strGuests = "0" Then strGuests = "1"
                row("PdvCta_Per") = strGuests
                row("PdvCta_Not") = dw("Checks")
                row("PdvCta_Abr") = dw("PrimaryServer")
                row("PdvCta_Cla") = dw("ServerClass")

                ' A client that is empty or only spaces is stored as NULL instead of a blank
                ' string.
                If dw("Client").ToString.Trim = "" Then
                    row("PdvCta_Cli") = DBNull.Value
                Else
                    row("PdvCta_Cli") = dw("Client")
                End If




                row("PdvCta_Sub") = dw("Charges")
                row("PdvCta_Iva") = dw("Tax")
                row("PdvCta_Cam") = dw("Change")

                row("PdvCta_Cre") = dw("Credits")

                ' Only an exactly empty cashier becomes NULL; a cashier made of spaces is kept.
                If dw("Cashier") = "" Then
                    row("PdvCta_Caj") = DBNull.Value
                Else
                    row("PdvCta_Caj") = dw("Cashier")
                End If

                Dim intFolio As Integer

                ' A non-numeric folio leaves intFolio at 0, so PdvCta_Fol is 0 and PdvCta_FolTxt
                ' below becomes NULL.
                Integer.TryParse(dw("Folio10"), intFolio)

                row("PdvCta_Fol") = intFolio
                row("PdvCta_Loc") = "1"

                ' "99:99" in the shared hour value is read as "no hour" and stored as NULL.
                If VarSubsFuncsPdv.mPdvHrc = "99:99" Then
                    row("PdvCta_Hrc") = DBNull.Value
                Else
                    row("PdvCta_Hrc") = VarSubsFuncsPdv.mPdvHrc
                End If

                row("PdvCta_Sta") = "0"
                row("PdvCta_Env") = "1"
                row("PdvCta_NomCta") = DBNull.Value
                row("PdvCta_NumImp") = "1"
                row("PdvCta_TipVxt") = "0"
                row("PdvCta_StaAbi") = "1"

                ' The "1" set just above is always overridden here: tendered orders get "1" and
                ' all others "0".
                If dw("Tendered") = "1" Then
                    row("PdvCta_StaAbi") = "1"
                Else
                    row("PdvCta_StaAbi") = "0"
                End If


                row("PdvCta_Pro") = 0.0
                ' The amount by which credits exceed charges plus tax is recorded in PdvCta_Pro
                ' only when it is positive and no change was given; otherwise PdvCta_Pro stays 0.
                Dim clientProp As Decimal = CDec(dw("Credits")) - CDec(dw("Charges") + dw("Tax"))
                If clientProp > 0 AndAlso dw("Change") = 0 Then
                    row("PdvCta_Pro") = clientProp
                End If


                ' These nine values come from shared state, not from this order record, so they
                ' are only correct for this order because FillType9Payments ran for its pointer
                ' just above.
                row("PdvCta_91") = VarSubsFuncsPdv.mPdv91
                row("PdvCta_92") = VarSubsFuncsPdv.mPdv92
                row("PdvCta_93") = VarSubsFuncsPdv.mPdv93
                row("PdvCta_94") = VarSubsFuncsPdv.mPdv94
                row("PdvCta_95") = VarSubsFuncsPdv.mPdv95
                row("PdvCta_96") = VarSubsFuncsPdv.mPdv96
                row("PdvCta_97") = VarSubsFuncsPdv.mPdv97
                row("PdvCta_98") = VarSubsFuncsPdv.mPdv98
                row("PdvCta_99") = VarSubsFuncsPdv.mPdv99



                Integer.TryParse(dw("Folio10"), intFolio)


                ' A folio that parses to 0 or fails to parse gets a NULL text folio; otherwise the
                ' raw Folio10 string is kept.
                If intFolio = 0 Then
                    row("PdvCta_FolTxt") = DBNull.Value
                Else
                    row("PdvCta_FolTxt") = dw("Folio10")
                End If



                ' The day of the month as text, for example "7" for a date of the 7th, with no
                ' leading zero.
                row("PdvCta_Dia") = newDate.Day.ToString
                row("PdvCta_Tip") = "1"

                ' PdvCta_Hom copies the guest count as stored, where 0 guests became 1.
                row("PdvCta_Hom") = row("PdvCta_Per")

                row("PdvCta_Fwd") = 0
                row("PdvCta_Nota") = 1

                row("PdvCta_StaEsEfe") = 0
                row("PdvCta_NumPro") = DBNull.Value
                row("PdvCta_SubCalc") = 0D
                row("PdvCta_IvaCalc") = 0D
                row("PdvCta_StaWeb") = 0
                ' The print date is the same value as the account date parsed above.
                row("PdvCta_FecImp") = row("PdvCta_Fec")
                row("PdvCta_SalCer") = 0
                row("PdvCta_PagCer") = 0
                row("PdvCta_SalPun") = 0
                row("PdvCta_StaMan") = 0


                ' The row is added only after every column is set, so a throw earlier in the Try
                ' leaves PdvCta without a partial row.
                VarSubsFuncsPdv.PdvCta.Rows.Add(row)

            Catch ex As Exception
                ' A failed order is taken back out of lstCorr and its number reused, so no items
                ' or payments load for it. Its message goes to strErr, and the loop goes on to the
                ' next order.
                lstCorr.RemoveAt(lstCorr.Count - 1)
                ' Undoes the increment so the next order gets this number and PdvCta_Con stays
                ' equal to its lstCorr index.
                nCons -= 1
                strErr += ex.Message & vbCrLf
            End Try

            ' pb2Val follows the count of accounts loaded so far, so failed orders do not advance
            ' the bar.
            pb2Val = nCons
            strSta = "P: " & dw("Pointer")
            BgwQueToSQL.ReportProgress(nCons)
        Next

        '********************************************************************************
        '*****************Load Transactions**********************************************
        '********************************************************************************
        pb1Val = 3
        Dim nConsCdx As Integer = 0
        strStep = "Loading Transactions..."
        BgwQueToSQL.ReportProgress(pb2Max)

        pb2Val = 0
        pb2Max = lstCorr.Count

        ' i is both the lstCorr position and the PdvCta_Con of the account whose lines are being
        ' collected.
        For i = 0 To lstCorr.Count - 1

            ' The pointer string from lstCorr is converted to Integer here and padded back to five
            ' digits for each line comparison.
            nCons = lstCorr(i)

            ' The full line queue is scanned once for every order, so the work grows with orders
            ' times lines.
            For Each strCont As String In VarsSubsFuncs.listOrderQ
                ' Lines whose status character is not "1" match none of the branches and are
                ' skipped without reaching the label.
                If strCont.Substring(8, 1) = "1" Then    'no era void 

                    ' The PLU field is characters 30 to 34; the 973 and 971 codes are left for the
                    ' payments pass, which turns them into detail rows.
                    If strCont.Substring(30, 5).StartsWith("973") Or strCont.Substring(30, 5).StartsWith("971") Then

                        ' move these records to the payments table
                        GoTo nextxmn
                    End If

                    ' All other PLUs starting with 9 belong to the payment rows built in the next
                    ' pass.
                    If strCont.Substring(30, 5).StartsWith("9") Then

                        'if starts with 9 skip
                        GoTo nextxmn

                    End If

                    'validar pointer para detail
                    If strCont.Substring(116, 5) <> nCons.ToString.PadLeft(5, "0") Then
                        ' Reached when the line's pointer field, characters 116 to 120, differs
                        ' from the order's pointer padded to five digits; pointer 42 must read
                        ' "00042".
                        GoTo nextxmn
                    End If

                    ' A voided line goes to AddToCor unless character 78 is "1"; voided lines with
                    ' "1" there carry on and become detail rows marked "V".
                    If strCont.Substring(29, 1) = "V" Then   'porque el nuevo sistema envia el void en la primera linea

                        If strCont.Substring(78, 1) <> "1" Then

                            AddToCor(strCont, i)

                            GoTo nextxmn
                        End If

                    End If


                    'pone detalle***********************************************
                    Dim row = VarSubsFuncsPdv.PdvCdx.NewRow

                    ' PdvCdx_Cve is a running key over all detail rows; the payments pass keeps
                    ' counting from where this pass stops, so keys never repeat.
                    row("PdvCdx_Cve") = nConsCdx
                    nConsCdx += 1
                    ' Links the detail row to its account through PdvCta_Con rather than through
                    ' the raw pointer.
                    row("PdvCdx_Ptr") = i

                    Try
                        row("PdvCdx_Hor") = strCont.Substring(4, 4).Insert(2, ":")
                    Catch ex As Exception
                        row("PdvCdx_Hor") = "00:00"
                    End Try

                    ' The date is built as "MMddyy HHmm"; "031524" and "1435" give "031524 1435".
                    ' A malformed date throws here and, unlike the account pass, nothing inside
                    ' this loop catches it.
                    Dim strDate As String = strCont.Substring(9, 6) & " " & strCont.Substring(4, 4)
                    Dim newDate As DateTime = DateTime.ParseExact(strDate, "MMddyy HHmm", Nothing)

                    row("PdvCdx_Fec") = newDate
                    row("PdvCdx_Pos") = strCont.Substring(16, 2)
                    row("PdvCdx_Cta") = strCont.Substring(20, 6)
                    row("PdvCdx_Not") = strCont.Substring(26, 1)
                    row("PdvCdx_StaEnv") = strCont.Substring(27, 1)

                    Dim precioUno, cantidadOri As Decimal

                    ' The single quantity digit at character 28 is the default; a non-digit gives
                    ' 0.
                    Decimal.TryParse(strCont.Substring(28, 1), cantidadOri)

                    row("PdvCdx_Can") = cantidadOri

                    ' A "." at character 65 marks an eight-character decimal quantity in
                    ' characters 60 to 67, such as "00001.50" for 1.5, which replaces the single
                    ' digit when it is not zero.
                    If strCont.Substring(65, 1) = "." Then
                        Decimal.TryParse(strCont.Substring(60, 8), importe)
                        If importe = 0 Then
                            row("PdvCdx_Can") = cantidadOri
                        Else
                            row("PdvCdx_Can") = importe
                            cantidadOri = importe
                        End If

                    End If

                    ' Zero is replaced only for the division below; the stored PdvCdx_Can keeps 0.
                    If cantidadOri = 0 Then
                        cantidadOri = 1
                    End If

                    Decimal.TryParse(strCont.Substring(69, 8), importe)
                    ' Unit price is line amount over quantity; an amount of 30.00 with quantity 2
                    ' gives 15.
                    precioUno = importe / cantidadOri

                    row("PdvCdx_Uni") = precioUno

                    ' Parsed again so importe is sure to hold the line amount for the subtotal and
                    ' tax below.
                    Decimal.TryParse(strCont.Substring(69, 8), importe)
                    row("PdvCdx_Sub") = importe

                    ' Negative amounts force a negative quantity: -30.00 with quantity 2 stores
                    ' -2, while the unit price was already computed as -15 from the positive
                    ' quantity.
                    If importe < 0 Then
                        If row("PdvCdx_Can") >= 0 Then row("PdvCdx_Can") = row("PdvCdx_Can") * -1
                    End If

                    ' "." marks "not voided" in these three columns; voided lines overwrite them
                    ' below.
                    row("PdvCdx_Vod") = "."
                    row("PdvCdx_GteCanc") = "."
                    row("PdvCdx_HorCanc") = "."

                    ' For voided lines the cancelling server comes from characters 122 to 125, and
                    ' the cancel time is stored as "00:00".
                    If strCont.Substring(29, 1) = "V" Then

                        row("PdvCdx_Vod") = "V"
                        row("PdvCdx_GteCanc") = strCont.Substring(122, 4)
                        row("PdvCdx_HorCanc") = "00:00"

                    End If

                    Dim strPlu As String = strCont.Substring(30, 5)

                    row("PdvCdx_Plu") = strPlu

                    Dim tasaImp As Decimal

                    ' The tax table character at position 77 selects a rate from idxTax, read from
                    ' the shared rwPlu row; an unknown or blank key gives a rate of 0.
                    If VarSubsFuncsPdv.idxTax.TryGetValue(strCont.Substring(77, 1), VarsSubsFuncs.rwPlu) Then

                        tasaImp = VarsSubsFuncs.rwPlu(1)
                    Else

                        tasaImp = 0

                    End If

                    ' Tax is a percentage of the line amount: an amount of 100 with a rate of 10
                    ' gives 10.
                    Dim impIva As Decimal = (importe * tasaImp) / 100


                    row("PdvCdx_Iva") = impIva


                    row("PdvCdx_Abr") = strCont.Substring(90, 4)
                    row("PdvCdx_Ord") = strCont.Substring(94, 4)
                    row("PdvCdx_Loc") = strCont.Substring(110, 1)

                    If strCont.Substring(107, 1) <> " " Then
                        ' A single modifier character is zero-padded to two, "3" becoming "03"; a
                        ' blank becomes ".".
                        row("PdvCdx_Mca") = strCont.Substring(107, 1).PadLeft(2, "0")
                    Else
                        row("PdvCdx_Mca") = "."
                    End If

                    row("Pdvcdx_Reo") = "0"
                    row("PdvCdx_NomL") = strCont.Substring(45, 24)
                    row("PdvCdx_NomC") = strCont.Substring(36, 8)
                    row("PdvCdx_VodImp") = "0"
                    row("PdvCdx_StaAbi") = "1"
                    ' Any non-blank forward flag other than "A" also marks the owning account, the
                    ' PdvCta row with PdvCta_Con = i, with PdvCta_Fwd = "f".
                    If Not strCont.Substring(121, 1) = " " Then
                        row("PdvCdx_Fwd") = strCont.Substring(121, 1)
                        strSelect = "PdvCta_Con = '" & i & "'"
                        dr = VarSubsFuncsPdv.PdvCta.Select(strSelect)
                        If Not row("PdvCdx_Fwd") = "A" Then
                            If dr.Count > 0 Then dr(0).Item("PdvCta_Fwd") = "f"
                        End If
                    Else
                        row("PdvCdx_Fwd") = 0
                    End If
                    ' The twelve-character SKU at 48 to 59 is set only for type "G" or "R"; other
                    ' lines leave the column unassigned.
                    If strCont.Substring(79, 1) = "G" Or strCont.Substring(79, 1) = "R" Then
                        row("PdvCdx_Sku") = strCont.Substring(48, 12)
                    End If
                    row("PdvCdx_NumVen") = DBNull.Value
                    row("PdvCdx_Bono") = 0
                    row("PdvCdx_StaCort") = 0
                    If strCont.Substring(77, 1) <> " " Then
                        ' CInt accepts a digit here; a non-blank character that is not numeric
                        ' throws, and nothing in this loop catches it.
                        row("PdvCdx_TabIva") = CInt(strCont.Substring(77, 1))
                    Else
                        row("PdvCdx_TabIva") = 0
                    End If

                    row("PdvCdx_SubCalc") = 0
                    row("PdvCdx_IvaCalc") = 0
                    row("PdvCdx_DscCalc") = 0


                    '*******************************************************************************
                    VarSubsFuncsPdv.PdvCdx.Rows.Add(row)

' Every skip jumps here to move on to the next queue line.
nextxmn:
                    Continue For

                End If

            Next

            ' Progress is reported once per order after all of its lines are scanned.
            strSta = "P: " & lstCorr(i)
            pb2Val = i
            BgwQueToSQL.ReportProgress(1)
        Next


        '********************************************************************************
        '*****************Load Payments**************************************************
        '********************************************************************************
        pb1Val = 4
        ' Payment keys start at 0 each run and are independent of the detail keys.
        Dim nConsPag As Integer = 0
        strStep = "Loading Payments..."
        BgwQueToSQL.ReportProgress(pb2Max)

        pb2Val = 0
        pb2Max = lstCorr.Count

        ' The same order-by-order rescan as the detail pass, with i again matching PdvCta_Con.
        For i = 0 To lstCorr.Count - 1

            nCons = lstCorr(i)

            For Each strCont As String In VarsSubsFuncs.listOrderQ

                If strCont.Substring(8, 1) = "1" Then    'no era void 

                    'validar pointer para detail
                    If strCont.Substring(116, 5) <> nCons.ToString.PadLeft(5, "0") Then
                        GoTo nextxmnpagos
                    End If

                    ' In this pass voided lines are dropped before any other check, but for 973 and
                    ' 971 lines, whose voids are handled below.
                    If strCont.Substring(29, 1) = "V" AndAlso Not (strCont.Substring(30, 5).StartsWith("973") Or strCont.Substring(30, 5).StartsWith("971")) Then
                        GoTo nextxmnpagos
                    End If

                    ' Non-9 PLUs were already turned into detail rows by the previous pass.
                    If Not strCont.Substring(30, 5).StartsWith("9") Then
                        GoTo nextxmnpagos
                    End If



                    ' 973 and 971 lines become detail rows here, not payment rows, and skip the
                    ' payment code after being added.
                    If strCont.Substring(30, 5).StartsWith("973") Or strCont.Substring(30, 5).StartsWith("971") Then


                        ' The same void rule as the detail pass: AddToCor unless character 78 is
                        ' "1".
                        If strCont.Substring(29, 1) = "V" Then   'porque el nuevo sistema envia el void en la primera linea

                            If strCont.Substring(78, 1) <> "1" Then

                                AddToCor(strCont, i)

                                GoTo nextxmnpagos
                            End If

                        End If


                        'pone detalle***********************************************
                        Dim row = VarSubsFuncsPdv.PdvCdx.NewRow

                        ' Continues the detail key sequence from the previous pass.
                        row("PdvCdx_Cve") = nConsCdx
                        nConsCdx += 1
                        row("PdvCdx_Ptr") = i

                        Try
                            row("PdvCdx_Hor") = strCont.Substring(4, 4).Insert(2, ":")
                        Catch ex As Exception
                            row("PdvCdx_Hor") = "00:00"
                        End Try

                        Dim strDate As String = strCont.Substring(9, 6) & " " & strCont.Substring(4, 4)
                        Dim newDate As DateTime = DateTime.ParseExact(strDate, "MMddyy HHmm", Nothing)


                        row("PdvCdx_Fec") = newDate

                        Dim strPlu As String = strCont.Substring(30, 5)

                        row("PdvCdx_Pos") = strCont.Substring(16, 2)
                        row("PdvCdx_Cta") = strCont.Substring(20, 6)
                        row("PdvCdx_Not") = strCont.Substring(26, 1)
                        row("PdvCdx_StaEnv") = strCont.Substring(27, 1)

                        ' Remaps the PLU by keeping its fifth character: "97312" becomes "88982"
                        ' and "97105" becomes "88975".
                        If strPlu.StartsWith("973") And strPlu.Length = 5 Then
                            strPlu = "8898" & strPlu.Substring(4, 1)
                        ElseIf strPlu.StartsWith("971") And strPlu.Length = 5 Then
                            strPlu = "8897" & strPlu.Substring(4, 1)
                        End If

                        row("PdvCdx_Plu") = strPlu

                        Dim precioUno, cantidadOri As Decimal

                        Decimal.TryParse(strCont.Substring(28, 1), cantidadOri)

                        row("PdvCdx_Can") = cantidadOri

                        If strCont.Substring(65, 1) = "." Then
                            Decimal.TryParse(strCont.Substring(60, 8), importe)
                            If importe = 0 Then
                                row("PdvCdx_Can") = cantidadOri
                            Else
                                row("PdvCdx_Can") = importe
                                cantidadOri = importe
                            End If

                        End If

                        If cantidadOri = 0 Then
                            cantidadOri = 1
                        End If

                        ' From here the quantity, price, sign, void, tax and flag columns follow
                        ' the same rules as the detail pass.
                        Decimal.TryParse(strCont.Substring(69, 8), importe)
                        precioUno = importe / cantidadOri

                        row("PdvCdx_Uni") = precioUno

                        Decimal.TryParse(strCont.Substring(69, 8), importe)
                        row("PdvCdx_Sub") = importe

                        If importe < 0 Then
                            If row("PdvCdx_Can") >= 0 Then row("PdvCdx_Can") = row("PdvCdx_Can") * -1
                        End If


                        row("PdvCdx_Vod") = "."
                        row("PdvCdx_GteCanc") = "."
                        row("PdvCdx_HorCanc") = "."

                        If strCont.Substring(29, 1) = "V" Then

                            row("PdvCdx_Vod") = "V"
                            row("PdvCdx_GteCanc") = strCont.Substring(122, 4)
                            row("PdvCdx_HorCanc") = "00:00"

                        End If


                        Dim tasaImp As Decimal = 0

                        If VarSubsFuncsPdv.idxTax.TryGetValue(strCont.Substring(77, 1), VarsSubsFuncs.rwPlu) Then

                            tasaImp = VarsSubsFuncs.rwPlu(1)
                        Else

                            tasaImp = 0

                        End If

                        Dim impIva As Decimal = (importe * tasaImp) / 100


                        row("PdvCdx_Iva") = impIva

                        row("PdvCdx_Abr") = strCont.Substring(90, 4)
                        row("PdvCdx_Ord") = strCont.Substring(94, 4)
                        row("PdvCdx_Loc") = strCont.Substring(110, 1)

                        If strCont.Substring(107, 1) <> " " Then
                            row("PdvCdx_Mca") = strCont.Substring(107, 1).PadLeft(2, "0")
                        Else
                            row("PdvCdx_Mca") = "."
                        End If

                        row("Pdvcdx_Reo") = "0"
                        row("PdvCdx_NomL") = strCont.Substring(45, 24)
                        row("PdvCdx_NomC") = strCont.Substring(36, 8)
                        row("PdvCdx_VodImp") = "0"
                        row("PdvCdx_StaAbi") = "1"
                        If Not strCont.Substring(121, 1) = " " Then
                            row("PdvCdx_Fwd") = strCont.Substring(121, 1)
                            strSelect = "PdvCta_Con = '" & i & "'"
                            dr = VarSubsFuncsPdv.PdvCta.Select(strSelect)
                            If Not row("PdvCdx_Fwd") = "A" Then
                                If dr.Count > 0 Then dr(0).Item("PdvCta_Fwd") = "f"
                            End If
                        Else
                            row("PdvCdx_Fwd") = 0
                        End If
                        If strCont.Substring(79, 1) = "G" Or strCont.Substring(79, 1) = "R" Then
                            row("PdvCdx_Sku") = strCont.Substring(48, 12)
                        End If
                        row("PdvCdx_NumVen") = DBNull.Value
                        row("PdvCdx_Bono") = 0
                        row("PdvCdx_StaCort") = 0
                        row("PdvCdx_SubCalc") = 0D
                        row("PdvCdx_IvaCalc") = 0D
                        row("PdvCdx_DscCalc") = 0D
                        If strCont.Substring(77, 1) <> " " Then
                            row("PdvCdx_TabIva") = CInt(strCont.Substring(77, 1))
                        Else
                            row("PdvCdx_TabIva") = 0
                        End If

                        VarSubsFuncsPdv.PdvCdx.Rows.Add(row)

                        GoTo nextxmnpagos
                    End If


                    'pone en pagos ********************************************************************
                    Dim strNomPlu As String = String.Empty

                    ' Only non-void 9-prefixed PLUs other than 973 and 971 reach this point.
                    Dim rowPag = VarSubsFuncsPdv.PdvPag.NewRow

                    rowPag("PdvPag_Con") = nConsPag
                    nConsPag += 1

                    ' Links the payment to its account through PdvCta_Con, like the detail rows.
                    rowPag("PdvPag_Ptr") = i

                    Try
                        rowPag("PdvPag_Hor") = strCont.Substring(4, 4).Insert(2, ":")
                    Catch ex As Exception
                        rowPag("PdvPag_Hor") = "00:00"
                    End Try

                    Dim strDatePag As String = strCont.Substring(9, 6) & " " & strCont.Substring(4, 4)
                    Dim newDatePag As DateTime = DateTime.ParseExact(strDatePag, "MMddyy HHmm", Nothing)

                    rowPag("PdvPag_Fec") = newDatePag
                    rowPag("PdvPag_Pos") = strCont.Substring(16, 2)
                    rowPag("PdvPag_Cta") = strCont.Substring(20, 6)
                    rowPag("PdvPag_Not") = strCont.Substring(26, 1)
                    rowPag("PdvPag_StaEnv") = strCont.Substring(27, 1)
                    rowPag("PdvPag_Abr") = strCont.Substring(90, 4)
                    rowPag("PdvPag_Ord") = strCont.Substring(94, 4)
                    rowPag("PdvPag_Loc") = strCont.Substring(110, 1)
                    rowPag("PdvPag_Plu") = strCont.Substring(30, 5)

                    ' The long name comes from the shared PLU index, column 2 of the matched row,
                    ' and falls back to the short name at characters 36 to 43.
                    If VarsSubsFuncs.idxPlus.TryGetValue(strCont.Substring(30, 5), VarsSubsFuncs.rwPlu) Then

                        strNomPlu = VarsSubsFuncs.rwPlu(2)
                    Else

                        strNomPlu = strCont.Substring(36, 8)

                    End If

                    rowPag("PdvPag_NomL") = strNomPlu
                    rowPag("PdvPag_NomC") = strCont.Substring(36, 8)
                    ' The payment amount uses the same field, characters 69 to 76, as a detail
                    ' line amount.
                    Decimal.TryParse(strCont.Substring(69, 8), importe)
                    rowPag("PdvPag_Imp") = importe
                    ' These positions go through GetOrdDat rather than Substring, so they follow
                    ' that method's own indexing.
                    If VarsSubsFuncs.GetOrdDat(strCont, 67, 1) = "." Then
                        Decimal.TryParse(VarsSubsFuncs.GetOrdDat(strCont, 62, 8), importe)
                        rowPag("PdvPag_Pro") = importe
                    Else
                        rowPag("PdvPag_Pro") = 0
                    End If

                    ' Every payment gets the same rate, taken from column 3 of PLU "91102", or 0
                    ' when that PLU is missing; this overwrites importe.
                    If VarsSubsFuncs.idxPlus.TryGetValue("91102", VarsSubsFuncs.rwPlu) Then

                        importe = VarsSubsFuncs.rwPlu(3)
                    Else

                        importe = 0D

                    End If

                    rowPag("PdvPag_Tca") = importe

                    rowPag("PdvPag_Nota") = strCont.Substring(26, 1)
                    ' Computed from the stored PdvPag_Imp, not importe, because importe now holds
                    ' the rate; an amount of 250 gives -250.
                    rowPag("PdvPag_Ext") = rowPag("PdvPag_Imp") * -1


                    ' Payment rows are added only for lines that got this far; all skipped lines
                    ' jump past this to the label.
                    VarSubsFuncsPdv.PdvPag.Rows.Add(rowPag)
                    'end ponepagos


nextxmnpagos:

                    Continue For

                End If

            Next

            ' Same once-per-order progress report as the detail pass.
            strSta = "P: " & lstCorr(i)
            pb2Val = i
            BgwQueToSQL.ReportProgress(1)
        Next


        '********************************************************************************
        '********************************************************************************
        strStep = "Loading Plus..."
        BgwQueToSQL.ReportProgress(pb2Max)
        pb2Val = 0
        ' The bar range switches to the PLU catalogue's row count for the last step.
        pb2Max = VarsSubsFuncs.dtPOSBPlus.Rows.Count

        '*****************Load Plus PDV**************************************************
        '********************************************************************************

        Dim nPlx As Integer = 1

        ' Copies each catalogue row into PdvPlu one to one, with no filtering, so duplicate PLUs
        ' in the source stay duplicated.
        For Each rowplu As DataRow In VarsSubsFuncs.dtPOSBPlus.Rows

            Dim rowPdv = VarSubsFuncsPdv.PdvPlu.NewRow

            rowPdv("PdvPlu_Cve") = rowplu("Plu")
            rowPdv("PdvPlu_NomL") = rowplu("Long")
            rowPdv("PdvPlu_NomC") = rowplu("Short")
            rowPdv("PdvPlu_Pre1") = rowplu("Price1")
            rowPdv("PdvPlu_Pre2") = rowplu("Price2")
            rowPdv("PdvPlu_Pre3") = rowplu("Price3")
            rowPdv("PdvPlu_Pre4") = rowplu("Price4")

            ' A blank tax table is stored as 0.
            If rowplu("Tax") = "" Then
                rowPdv("PdvPlu_TabIva") = 0
            Else
                ' Values above 10 are reset to 0 in the source row itself, so dtPOSBPlus also
                ' holds 0 afterwards; "12" becomes 0 and "3" stays 3.
                If rowplu("Tax") > 10 Then
                    rowplu("Tax") = 0
                End If

                rowPdv("PdvPlu_TabIva") = rowplu("Tax")
            End If

            VarSubsFuncsPdv.PdvPlu.Rows.Add(rowPdv)

            strSta = "Plu: " & rowplu("Plu")
            pb2Val = nPlx
            BgwQueToSQL.ReportProgress(1)
            ' nPlx starts at 1 so the bar shows the count of catalogue rows already copied.
            nPlx += 1

        Next


    End Sub


End Class
