' Parses the fixed-width order records held in listOrderQ into the module's order DataTables.
' Header records fill dtOrderRecs; item records fill dtOrderTransactions and, when the character
' at position 30 is "V", are also copied into dtOrderVoids. The character at position 9 of each
' record picks its kind, and kinds 2 and 3 are matched but produce no rows. Alongside the tables,
' each first-seen PrimaryServer and PLU is collected in lstOrdEmp and lstOrdPlus and passed on to
' EmpToDtOrderEmp and PlutoDtOrderPlus. listOrderQ must be filled before the call, and each call
' rebuilds the tables and clears the lists.
Imports Newtonsoft.Json

Partial Module VarsSubsFuncs

#Region "Procesar Tabla"
    ''' <summary>
    ''' Returns True once the loop over listOrderQ finishes, even if some records failed and were
    ''' only logged. It returns False only when an exception escapes the per-record handler, for
    ''' example while preparing the tables.
    ''' </summary>
    Public Function LoadOrdertoDataTables() As Boolean
        ' The result stays False unless the loop runs to its end.
        LoadOrdertoDataTables = False
        Try

            ' Each call replaces the tables with fresh ones from the Prep functions, so rows from
            ' an earlier call are not kept.
            dtOrderRecs = PrepOrderRecsTable()
            dtOrderTransactions = PrepOrderTransTable()
            ' dtOrderVoids is built by the same PrepOrderTransTable as dtOrderTransactions, so a
            ' void row can carry every column a transaction row has.
            dtOrderVoids = PrepOrderTransTable()
            dtOrderEmps = PrepOrderEmpsTable()
            dtOrderPlus = PrepOrderPlusTable()
            ' The lists are cleared together with the tables so that the dedup checks below only
            ' compare against values seen in this call.
            lstOrdEmp.Clear()
            lstOrdPlus.Clear()

            ' Fields are read with GetOrdDat(record, a, b). Here a and b follow a start-and-width
            ' layout, for example RecPointer at 1,4 followed by Time at 5,4.
            For Each strReg As String In listOrderQ
                Try
                    ' Position 9 holds the record kind. Any value other than "0" to "3" falls
                    ' through every branch and is skipped without logging.
                    If GetOrdDat(strReg, 9, 1) = "0" Then 'Registro 0 OrderHeader
                        Dim drReg As DataRow
                        drReg = dtOrderRecs.NewRow()
                        drReg("RecPointer") = GetOrdDat(strReg, 1, 4)
                        drReg("Time") = GetOrdDat(strReg, 5, 4)
                        drReg("Date") = GetOrdDat(strReg, 10, 6)
                        drReg("RecPointerExt") = GetOrdDat(strReg, 16, 1)
                        drReg("Terminal") = GetOrdDat(strReg, 17, 2)
                        drReg("OrderSegmentCounter") = GetOrdDat(strReg, 19, 2)
                        drReg("Order") = GetOrdDat(strReg, 21, 6)
                        drReg("Checks") = GetOrdDat(strReg, 27, 1)
                        Dim i As Integer
                        ' Integer.TryParse leaves i at 0 when the two characters are not a number,
                        ' such as blanks, so Guests becomes 0 in that case.
                        Integer.TryParse(GetOrdDat(strReg, 28, 2), i)
                        drReg("Guests") = i
                        ' And evaluates both sides. The result is the same here because both
                        ' operands are plain Booleans.
                        If i = 0 And mBolGuestMin Then drReg("Guests") = 1 'Para que no se asigne 0 Guestcheck en SFT y vaya todo en 1 de 1
                        drReg("ServerName") = GetOrdDat(strReg, 30, 6)
                        ' Client joins two separate parts of the record: 3 characters from
                        ' position 37 and 5 from position 80, giving an 8-character value.
                        drReg("Client") = GetOrdDat(strReg, 37, 3) & GetOrdDat(strReg, 80, 5)
                        drReg("Tendered") = GetOrdDat(strReg, 40, 1)
                        drReg("DiscFlag") = GetOrdDat(strReg, 41, 1)
                        drReg("NewOrderFlag") = GetOrdDat(strReg, 42, 1)
                        drReg("ServerClass") = GetOrdDat(strReg, 43, 1)
                        drReg("OrderHeaderMod") = GetOrdDat(strReg, 44, 1)
                        drReg("DrwrAccessCnt") = GetOrdDat(strReg, 45, 1)
                        Dim dec As Decimal
                        ' Each money field is 8 characters wide, and dec is reused for all four.
                        ' TryParse sets it to 0 on failure, so a bad field stores 0 and never
                        ' carries over the previous value.
                        Decimal.TryParse(GetOrdDat(strReg, 46, 8), dec)
                        drReg("Charges") = dec
                        Decimal.TryParse(GetOrdDat(strReg, 54, 8), dec)
                        drReg("Tax") = dec
                        Decimal.TryParse(GetOrdDat(strReg, 62, 8), dec)
                        drReg("Credits") = dec
                        Decimal.TryParse(GetOrdDat(strReg, 70, 8), dec)
                        drReg("Change") = dec
                        drReg("TaxAllOvrdFlag") = GetOrdDat(strReg, 78, 1)
                        drReg("ChargedToHouseFlag") = GetOrdDat(strReg, 79, 1)
                        drReg("Cashier") = GetOrdDat(strReg, 85, 4)
                        drReg("TwoDigLocation") = GetOrdDat(strReg, 89, 2)
                        drReg("PrimaryServer") = GetOrdDat(strReg, 91, 4)
                        drReg("Folio40") = GetOrdDat(strReg, 95, 4)
                        drReg("TransferSt") = GetOrdDat(strReg, 99, 1)
                        ' Any non-space character at position 99 takes the transfer branch.
                        ' TransferOrder then reads 6 characters from 85, which covers both the
                        ' Cashier (85,4) and TwoDigLocation (89,2) positions, and Folio10 keeps
                        ' the raw four characters.
                        If drReg("TransferSt").ToString <> " " Then 'Transfer
                            drReg("TransferOrder") = GetOrdDat(strReg, 85, 6)
                            drReg("Folio10") = GetOrdDat(strReg, 95, 4)
                        Else
                            drReg("TransferOrder") = ""
                            drReg("Cashier") = GetOrdDat(strReg, 85, 4)
                            ' Outside a transfer, Folio10 holds the result of
                            ' ConvertirBase40aBase10 applied to the same four characters that
                            ' Folio40 stores unchanged.
                            drReg("Folio10") = ConvertirBase40aBase10(GetOrdDat(strReg, 95, 4))
                        End If
                        drReg("ModifiedTrans") = GetOrdDat(strReg, 100, 3)
                        drReg("CurrentTrans") = GetOrdDat(strReg, 103, 3)
                        drReg("AddedTrans") = GetOrdDat(strReg, 106, 3)
                        drReg("DiscountCode") = GetOrdDat(strReg, 109, 1)
                        drReg("DayPartCode") = GetOrdDat(strReg, 110, 1)
                        drReg("Location") = GetOrdDat(strReg, 111, 1)
                        drReg("1stTransPointer") = GetOrdDat(strReg, 112, 5)
                        drReg("LastTransPointer") = GetOrdDat(strReg, 117, 5)
                        drReg("TimeTender") = GetOrdDat(strReg, 123, 4)
                        ' St starts at "1" and can only be lowered to "0" by the two checks that
                        ' follow.
                        drReg("St") = "1"
                        If GetOrdDat(strReg, 40, 1) <> "1" Then drReg("St") = "0" 'Orden Cerrada
                        ' Both pointer fields being five spaces also forces St to "0", whatever
                        ' the Tendered character says.
                        If drReg("1stTransPointer").ToString = "     " And drReg("LastTransPointer").ToString = "     " Then drReg("St") = "0"
                        ' Pointer is the one-character extension followed by the four-character
                        ' RecPointer. For example, ext "A" and pointer "0123" give "A0123"; item
                        ' rows build the same key.
                        drReg("Pointer") = GetOrdDat(strReg, 16, 1) & GetOrdDat(strReg, 1, 4)
                        dtOrderRecs.Rows.Add(drReg)

                        'meto para luego meter al sft
                        If Not lstOrdEmp.Contains(drReg("PrimaryServer")) Then
                            ' Only the first header with a given PrimaryServer is added to the
                            ' list and passed to EmpToDtOrderEmp. Later headers with the same
                            ' server code skip the call, so their name and class are never
                            ' forwarded.
                            lstOrdEmp.Add(drReg("PrimaryServer"))
                            EmpToDtOrderEmp(drReg("PrimaryServer"), drReg("ServerName"), drReg("ServerClass"))
                        End If

                    ElseIf GetOrdDat(strReg, 9, 1) = "1" Then 'Registro 1 OrderTTL
                        ' Item records share most of the header's leading layout but use their own
                        ' columns from position 29 onward.
                        Dim drReg As DataRow
                        drReg = dtOrderTransactions.NewRow()
                        drReg("RecPointer") = GetOrdDat(strReg, 1, 4)
                        drReg("Time") = GetOrdDat(strReg, 5, 4)
                        drReg("Date") = GetOrdDat(strReg, 10, 6)
                        ' TimeM joins the four Time characters with the last two characters of the
                        ' six-character Date field (positions 14 and 15). For example, "1230" and
                        ' "45" give "123045". DateM keeps only the first four Date characters.
                        drReg("TimeM") = GetOrdDat(strReg, 5, 4) & GetOrdDat(strReg, 14, 2)
                        drReg("DateM") = GetOrdDat(strReg, 10, 4)
                        drReg("RecPointerExt") = GetOrdDat(strReg, 16, 1)
                        drReg("Terminal") = GetOrdDat(strReg, 17, 2)
                        drReg("Order") = GetOrdDat(strReg, 21, 6)
                        drReg("Check") = GetOrdDat(strReg, 27, 1)
                        Dim i As Integer
                        Integer.TryParse(GetOrdDat(strReg, 29, 1), i)
                        ' Quantity starts as the single digit at position 29. A non-digit or blank
                        ' character gives 0.
                        drReg("Quantity") = i
                        ' decIntQty keeps the one-character quantity. It is used when a decimal quantity
                        ' is present but parses to 0.
                        Dim decIntQty As Decimal = i
                        drReg("Void") = GetOrdDat(strReg, 30, 1)
                        drReg("PLU") = GetOrdDat(strReg, 31, 5)
                        drReg("DiscCode") = GetOrdDat(strReg, 36, 1)
                        drReg("ItemDesc") = GetOrdDat(strReg, 37, 8)
                        drReg("Open") = GetOrdDat(strReg, 45, 1)
                        drReg("ModDesc") = GetOrdDat(strReg, 46, 24)
                        ' When the character at position 80 is "G" or "R", a 12-character UPC is
                        ' read from 49, and UPCDesc reads 12 characters from 37. Both overlap
                        ' ItemDesc and ModDesc.
                        If GetOrdDat(strReg, 80, 1) = "G" Or GetOrdDat(strReg, 80, 1) = "R" Then
                            drReg("UPC") = GetOrdDat(strReg, 49, 12)
                            drReg("UPCDesc") = GetOrdDat(strReg, 37, 12)
                        End If
                        ' A tip is taken only for PLUs starting with "9" that are voided or
                        ' unflagged, and only if position 67 holds a decimal point. Otherwise Tip
                        ' is set to 0 inside that case and left unset for other PLUs.
                        If drReg("PLU").ToString.StartsWith("9") Then
                            If drReg("Void").ToString = "V" Or drReg("Void").ToString = " " Then
                                If GetOrdDat(strReg, 67, 1) = "." Then
                                    Dim decTip As Decimal
                                    Decimal.TryParse(GetOrdDat(strReg, 62, 8), decTip)
                                    drReg("Tip") = decTip
                                Else
                                    drReg("Tip") = 0
                                End If
                            End If
                        End If
                        ' A decimal point at position 66 marks an 8-character decimal quantity at
                        ' 61. For example, qty digit "2" with "   1.500" gives 1.5. If the field
                        ' parses to 0, the one-digit quantity stays.
                        If GetOrdDat(strReg, 66, 1) = "." Then
                            Dim dec As Decimal
                            Decimal.TryParse(GetOrdDat(strReg, 61, 8), dec)
                            If dec = 0 Then
                                drReg("Quantity") = decIntQty
                            Else
                                drReg("Quantity") = dec
                            End If
                        End If
                        drReg("ScaledItem") = GetOrdDat(strReg, 69, 1)
                        Dim decAmount As Decimal
                        Decimal.TryParse(GetOrdDat(strReg, 70, 8), decAmount)
                        drReg("Amount") = decAmount
                        ' With mBolCantNeg set, a negative Amount makes a positive Quantity
                        ' negative. For example, Quantity 2 with Amount -5.00 becomes -2. A
                        ' quantity that is already zero or negative is left alone.
                        If decAmount < 0 Then
                            If mBolCantNeg Then
                                If drReg("Quantity") > 0 Then
                                    drReg("Quantity") = drReg("Quantity") * (-1)
                                End If
                            End If
                        End If

                        drReg("TaxCode") = GetOrdDat(strReg, 78, 1)
                        drReg("DisplayStatus") = GetOrdDat(strReg, 79, 1)
                        drReg("TenderCode") = GetOrdDat(strReg, 80, 1)
                        drReg("ArchivalIndicator") = GetOrdDat(strReg, 81, 1)
                        drReg("ModifiedIndicator") = GetOrdDat(strReg, 82, 1)
                        ' decAmount is reused for the undiscounted amount, so Amount must be stored
                        ' before this parse.
                        Decimal.TryParse(GetOrdDat(strReg, 83, 8), decAmount)
                        drReg("AmountUndiscounted") = decAmount
                        drReg("PrimaryServer") = GetOrdDat(strReg, 91, 4)
                        drReg("CurrentServer") = GetOrdDat(strReg, 95, 4)
                        drReg("DeptCode") = GetOrdDat(strReg, 99, 4)
                        ' TransferAccount is filled only when position 122, the same character
                        ' stored as NewDay, is "A". Otherwise the column keeps the table's
                        ' default.
                        If GetOrdDat(strReg, 122, 1) = "A" Then
                            drReg("TransferAccount") = GetOrdDat(strReg, 103, 6)
                        End If
                        ' TypeVoid is set only for voided rows, so other transaction rows keep the
                        ' column default.
                        If GetOrdDat(strReg, 30, 1) = "V" Then drReg("TypeVoid") = GetOrdDat(strReg, 108, 1)
                        drReg("DiscCodeinProc") = GetOrdDat(strReg, 109, 1)
                        drReg("DayPartCode") = GetOrdDat(strReg, 110, 1)
                        drReg("Location") = GetOrdDat(strReg, 111, 1)
                        drReg("1stTransPointer") = GetOrdDat(strReg, 112, 5)
                        drReg("LastTransPointer") = GetOrdDat(strReg, 117, 5)
                        drReg("NewDay") = GetOrdDat(strReg, 122, 1)
                        drReg("VoidSvr") = GetOrdDat(strReg, 123, 4)

                        ' St is cleared to "0" by any one of three rules: a listed PLU code; a
                        ' Memo description, Open "p", tender "?" or "a", or NewDay "f"; or a zero
                        ' Amount with "m" in TenderCode or Open unless position 68 is "_".
                        drReg("St") = "1"
                        If drReg("PLU") = "88702" Or drReg("PLU") = "8897" Or drReg("PLU") = "8898" Or drReg("PLU") = "88992" Then drReg("St") = "0"
                        If (drReg("ItemDesc").ToString.StartsWith("Memo")) Or drReg("Open") = "p" Or drReg("TenderCode") = "?" Or drReg("NewDay") = "f" Or drReg("TenderCode") = "a" Then drReg("St") = "0"
                        ' The Amount check comes first because of AndAlso. The tender and
                        ' underscore tests therefore only run for zero-amount rows.
                        If drReg("Amount") = 0 AndAlso (drReg("TenderCode") = "m" Or drReg("Open") = "m") AndAlso Not GetOrdDat(strReg, 68, 1) = "_" Then drReg("St") = "0"
                        drReg("Pointer") = GetOrdDat(strReg, 16, 1) & GetOrdDat(strReg, 1, 4)
                        dtOrderTransactions.Rows.Add(drReg)

                        ' As with servers, only the first row seen for each PLU sends its
                        ' description, modifier text, amount and tax code to PlutoDtOrderPlus.
                        ' Later rows with the same PLU do not update it.
                        If Not lstOrdPlus.Contains(drReg("PLU")) Then
                            lstOrdPlus.Add(drReg("PLU"))
                            PlutoDtOrderPlus(drReg("PLU"), drReg("ItemDesc"), drReg("ModDesc"), drReg("Amount"), drReg("TaxCode"))
                        End If
                        ' A voided item is stored twice: it stays in dtOrderTransactions and a
                        ' second row with the same fields is built for dtOrderVoids.
                        If GetOrdDat(strReg, 30, 1) = "V" Then
                            drReg = dtOrderVoids.NewRow()
                            drReg("RecPointer") = GetOrdDat(strReg, 1, 4)
                            drReg("Time") = GetOrdDat(strReg, 5, 4)
                            drReg("Date") = GetOrdDat(strReg, 10, 6)
                            drReg("TimeM") = GetOrdDat(strReg, 5, 4) & GetOrdDat(strReg, 14, 2)
                            drReg("DateM") = GetOrdDat(strReg, 10, 4)
                            drReg("RecPointerExt") = GetOrdDat(strReg, 16, 1)
                            drReg("Terminal") = GetOrdDat(strReg, 17, 2)
                            drReg("Order") = GetOrdDat(strReg, 21, 6)
                            drReg("Check") = GetOrdDat(strReg, 27, 1)
                            ' i and decIntQty are filled again from the same field so the void row does
                            ' not depend on values left from the block above.
                            Integer.TryParse(GetOrdDat(strReg, 29, 1), i)
                            drReg("Quantity") = i
                            decIntQty = i
                            drReg("Void") = GetOrdDat(strReg, 30, 1)
                            drReg("PLU") = GetOrdDat(strReg, 31, 5)
                            drReg("DiscCode") = GetOrdDat(strReg, 36, 1)
                            drReg("ItemDesc") = GetOrdDat(strReg, 37, 8)
                            drReg("Open") = GetOrdDat(strReg, 45, 1)
                            drReg("ModDesc") = GetOrdDat(strReg, 46, 24)
                            If GetOrdDat(strReg, 80, 1) = "G" Or GetOrdDat(strReg, 80, 1) = "R" Then
                                drReg("UPC") = GetOrdDat(strReg, 49, 12)
                                drReg("UPCDesc") = GetOrdDat(strReg, 37, 12)
                            End If

                            If drReg("PLU").ToString.StartsWith("9") Then
                                If drReg("Void").ToString = "V" Or drReg("Void").ToString = " " Then
                                    If GetOrdDat(strReg, 67, 1) = "." Then
                                        Dim decTip As Decimal
                                        Decimal.TryParse(GetOrdDat(strReg, 62, 8), decTip)
                                        drReg("Tip") = decTip
                                    Else
                                        drReg("Tip") = 0
                                    End If
                                End If
                            End If

                            If GetOrdDat(strReg, 66, 1) = "." Then
                                Dim dec As Decimal
                                Decimal.TryParse(GetOrdDat(strReg, 61, 8), dec)
                                If dec = 0 Then
                                    drReg("Quantity") = decIntQty
                                Else
                                    drReg("Quantity") = dec
                                End If
                            End If
                            drReg("ScaledItem") = GetOrdDat(strReg, 69, 1)
                            ' decAmount is parsed again here, so the void row's Amount and
                            ' AmountUndiscounted come from the record itself and not from the
                            ' values left by the transaction row.
                            Decimal.TryParse(GetOrdDat(strReg, 70, 8), decAmount)
                            drReg("Amount") = decAmount
                            If decAmount < 0 Then
                                If mBolCantNeg Then
                                    If drReg("Quantity") > 0 Then
                                        drReg("Quantity") = drReg("Quantity") * (-1)
                                    End If
                                End If
                            End If
                            drReg("TaxCode") = GetOrdDat(strReg, 78, 1)
                            drReg("DisplayStatus") = GetOrdDat(strReg, 79, 1)
                            drReg("TenderCode") = GetOrdDat(strReg, 80, 1)
                            drReg("ArchivalIndicator") = GetOrdDat(strReg, 81, 1)
                            drReg("ModifiedIndicator") = GetOrdDat(strReg, 82, 1)
                            Decimal.TryParse(GetOrdDat(strReg, 83, 8), decAmount)
                            drReg("AmountUndiscounted") = decAmount
                            drReg("PrimaryServer") = GetOrdDat(strReg, 91, 4)
                            drReg("CurrentServer") = GetOrdDat(strReg, 95, 4)
                            drReg("DeptCode") = GetOrdDat(strReg, 99, 4)
                            If GetOrdDat(strReg, 122, 1) = "A" Then
                                drReg("TransferAccount") = GetOrdDat(strReg, 103, 6)
                            End If
                            If GetOrdDat(strReg, 30, 1) = "V" Then drReg("TypeVoid") = GetOrdDat(strReg, 108, 1)
                            drReg("DiscCodeinProc") = GetOrdDat(strReg, 109, 1)
                            drReg("DayPartCode") = GetOrdDat(strReg, 110, 1)
                            drReg("Location") = GetOrdDat(strReg, 111, 1)
                            drReg("1stTransPointer") = GetOrdDat(strReg, 112, 5)
                            drReg("LastTransPointer") = GetOrdDat(strReg, 117, 5)
                            drReg("NewDay") = GetOrdDat(strReg, 122, 1)
                            drReg("VoidSvr") = GetOrdDat(strReg, 123, 4)

                            ' The void row applies the same St rules as the transaction row, so
                            ' both copies of a voided item end up with the same St value.
                            drReg("St") = "1"
                            If drReg("PLU") = "88702" Or drReg("PLU") = "8897" Or drReg("PLU") = "8898" Or drReg("PLU") = "88992" Then drReg("St") = "0"
                            If (drReg("ItemDesc").ToString.StartsWith("Memo")) Or drReg("Open") = "p" Or drReg("TenderCode") = "?" Or drReg("NewDay") = "f" Or drReg("TenderCode") = "a" Then drReg("St") = "0"
                            If drReg("Amount") = 0 AndAlso (drReg("TenderCode") = "m" Or drReg("Open") = "m") AndAlso Not GetOrdDat(strReg, 68, 1) = "_" Then drReg("St") = "0"
                            drReg("Pointer") = GetOrdDat(strReg, 16, 1) & GetOrdDat(strReg, 1, 4)
                            ' Only the void table receives this row. The PLU and server lists are
                            ' not touched a second time.
                            dtOrderVoids.Rows.Add(drReg)
                        End If

                    ElseIf GetOrdDat(strReg, 9, 1) = "2" Then 'Registro 2 Tender
                        'Por ahora no me sirve

                    ElseIf GetOrdDat(strReg, 9, 1) = "3" Then 'Registro 3 Tax informacion
                        'Por ahora no me sirve

                    End If
                Catch ex As Exception
                    ' A failing record is logged with its raw text and the loop moves on. Rows
                    ' already added for earlier records stay in the tables.
                    SaveErrLog(ex.Message, strReg)
                End Try
            Next

            ' Reaching this point means every record was attempted, not that every record parsed.
            LoadOrdertoDataTables = True

        Catch ex As Exception
            ' Any exception caught here leaves the tables and lists in whatever state they reached
            ' before it.
            LoadOrdertoDataTables = False
        End Try
    End Function

#End Region

End Module
