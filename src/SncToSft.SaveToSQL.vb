' Moves one order's parsed point-of-sale data into a SQL Server database and then archives that
' database. AddToCor turns fixed-column journal lines into PdvCor rows, and FillType9Payments
' totals the tender lines for one pointer into decLbl and the mPdv91 to mPdv99 fields. SaveToSQL
' then loads the in-memory tables through BulkDbToSQL, stamps the sale date with UpdateDate, and
' detaches and zips the database. BulkDbToSQL and UpdateDate each rebuild the shared
' connectionString field from the mStrSQLPdv settings and strDbName, so those must be set before
' SaveToSQL runs.
Imports System.Data.SqlClient
Imports System.Data.OleDb

Partial Public Class SncToSft
    Inherits Form

    ''' <summary>
    ''' Builds one PdvCor row from a journal line and tags it with the caller's pointer in
    ''' PdvCor_Ptr, so rows from one transaction can be grouped later.
    ''' </summary>
    Sub AddToCor(line As String, strPtr As String)

        ' This is a fixed-column journal line. Any field past the end of a short line throws, and
        ' the catch drops the row and writes the error and the line to err.log.
        Try

            Dim drPdvCor As DataRow = PdvCor.NewRow(), Can As Decimal, Uni As Decimal, Ext As Decimal
            drPdvCor.Item("PdvCor_Ptr") = strPtr
            Try
                ' Turns the HHmm time at columns 4-7 into "HH:mm", so "1435" becomes "14:35".
                drPdvCor.Item("PdvCor_Hor") = line.Substring(4, 4).Insert(2, ":")
            Catch ex As Exception
                drPdvCor.Item("PdvCor_Hor") = "00:00"
            End Try
            ' Date MMddyy at 9-14 and time HHmm at 4-7. A bad date throws and the whole line is
            ' skipped and logged.
            drPdvCor.Item("PdvCor_Fec") = DateTime.ParseExact(line.Substring(9, 6) & " " & line.Substring(4, 4), "MMddyy HHmm", Nothing)
            drPdvCor.Item("PdvCor_Pos") = line.Substring(16, 2)
            drPdvCor.Item("PdvCor_Loc") = line.Substring(110, 1)
            drPdvCor.Item("PdvCor_Cta") = line.Substring(20, 6)
            drPdvCor.Item("PdvCor_Not") = line.Substring(26, 1)
            ' The quantity starts as a single digit at column 28, and TryParse leaves Can at 0
            ' when that character is not a digit.
            Decimal.TryParse(line.Substring(28, 1), Can)
            drPdvCor.Item("PdvCor_Can") = Can

            ' A dot at column 65 marks a decimal quantity in columns 60-67, which replaces the
            ' one-digit count when it is nonzero. For example, "   1.500" gives 1.5.
            If line.Substring(65, 1) = "." Then
                Decimal.TryParse(line.Substring(60, 8), Uni)

                If Uni = 0 Then
                    drPdvCor.Item("PdvCor_Can") = Can
                Else
                    drPdvCor.Item("PdvCor_Can") = Uni
                    Can = Uni
                End If
            End If

            ' A zero quantity is treated as 1 so the unit price below never divides by zero.
            ' Extended 12.50 with quantity 0 gives a unit price of 12.50, and with quantity 2 it
            ' gives 6.25.
            If Can = 0 Then Can = 1
            Decimal.TryParse(line.Substring(69, 8), Ext)
            Uni = Ext / Can
            drPdvCor.Item("PdvCor_Uni") = Uni
            Decimal.TryParse(line.Substring(69, 8), Ext)
            drPdvCor.Item("PdvCor_Ext") = Ext
            drPdvCor.Item("PdvCor_Plu") = line.Substring(30, 5)
            drPdvCor.Item("PdvCor_Nol") = line.Substring(45, 24)
            drPdvCor.Item("PdvCor_Noc") = line.Substring(36, 8)
            drPdvCor.Item("PdvCor_Abr") = line.Substring(90, 4)
            drPdvCor.Item("PdvCor_Ord") = line.Substring(94, 4)

            ' The SKU in columns 48-59 is stored only for lines flagged G or R at column 79, and
            ' other lines leave PdvCor_Sku unset.
            If line.Substring(79, 1) = "G" Or line.Substring(79, 1) = "R" Then
                drPdvCor.Item("PdvCor_Sku") = line.Substring(48, 12)
            End If

            PdvCor.Rows.Add(drPdvCor)
        Catch ex As Exception
            SaveErrLog("AddToCor: " & ex.Message, line)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the whole contents of the SQL table named by dt.TableName with dt's rows. The
    ''' empty-and-reseed step and the load are separate Try blocks, so the load is still attempted
    ''' when the first step fails.
    ''' </summary>
    Sub BulkDbToSQL(dt As DataTable)
        Dim strQuery As String

        Try

            connectionString = "Server=" & mStrSQLPdvSvr & ";uid=" & mStrSQLPdvUsr & ";pwd=" & mStrSQLPdvPas &
                                   ";database=" & strDbName
            Using cnn1 As New SqlConnection(connectionString)
                cnn1.Open()
                strQuery = "TRUNCATE Table " & dt.TableName
                Using sqlCommand As New SqlCommand(strQuery, cnn1)
                    sqlCommand.ExecuteNonQuery()
                End Using
                ' The identity seed is reset to 0 for every table except PdvCor and PdvPlu, so
                ' reloaded tables number their rows from the start again.
                If dt.TableName <> "PdvCor" And dt.TableName <> "PdvPlu" Then
                    strQuery = "DBCC CHECKIDENT('" & dt.TableName & "',RESEED,0)"
                    Using sqlCommand1 As New SqlCommand(strQuery, cnn1)
                        sqlCommand1.ExecuteNonQuery()
                    End Using
                End If
                cnn1.Close()
            End Using
        Catch ex As Exception
            MsgBox(dt.TableName & " - " & ex.Message)
        End Try

        Try
            Dim dtaux As DataTable = dt.Copy()
            ' Tables that carry an S column drop rows whose S equals 'd' (LIKE without wildcards
            ' is an equality test), and the column is removed so the table matches the SQL schema.
            ' If no row is left, CopyToDataTable throws and the outer Catch shows the message,
            ' while the table stays empty from the step above.
            If dtaux.Columns.Contains("S") Then
                dtaux = dtaux.Select("S NOT LIKE 'd'", Nothing).CopyToDataTable()
                dtaux.TableName = dt.TableName
                dtaux.Columns.Remove("S")
            End If
            Using CN As New SqlConnection(connectionString)

                CN.Open()
                Dim transactionSql As SqlTransaction = CN.BeginTransaction()

                Try
                    ' The copy runs under a table lock inside a transaction and in a single batch
                    ' of all rows, so a failure rolls back every row and nothing partial is kept.
                    Using bulkCopy As SqlBulkCopy = New SqlBulkCopy(CN, SqlBulkCopyOptions.TableLock, transactionSql)

                        bulkCopy.BatchSize = dtaux.Rows.Count
                        bulkCopy.BulkCopyTimeout = 60
                        bulkCopy.DestinationTableName = dtaux.TableName

                        bulkCopy.WriteToServer(dtaux)
                        transactionSql.Commit()
                    End Using
                Catch ex As Exception
                    transactionSql.Rollback()
                    MsgBox(dt.TableName & " - " & ex.Message)
                End Try

                CN.Close()
            End Using
        Catch ex As Exception
            MsgBox(dt.TableName & " - " & ex.Message)
        End Try


    End Sub

    Sub UpdateDate()
        Dim strQuery As String

        Try

            connectionString = "Server=" & mStrSQLPdvSvr & ";uid=" & mStrSQLPdvUsr & ";pwd=" & mStrSQLPdvPas &
                                   ";database=" & strDbName
            Using cnn1 As New SqlConnection(connectionString)
                cnn1.Open()
                ' There is no WHERE clause, so every row of PdvPrm gets the order date.
                strQuery = "UPDATE PdvPrm Set PdvPrm_FecVta = @FecVta"
                Using cmd As New SqlCommand(strQuery, cnn1)
                    cmd.CommandType = CommandType.Text
                    cmd.Parameters.Add("@FecVta ", SqlDbType.DateTime).Value = mDatFecOrder
                    cmd.ExecuteNonQuery()
                End Using
                cnn1.Close()
            End Using
        Catch ex As Exception
            MsgBox("UpdateDate - " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Sums the amounts of tender lines (PLU starting with 9) that belong to pointer ptr, grouped
    ''' by the PLU's second digit. It also sets mPdvHrc to the time of the last matching line, or
    ''' keeps "99:99" when none matches. intMetod chooses between raw lines in listOrderQ and rows
    ''' of dtOrdQueTrans.
    ''' </summary>
    Sub FillType9Payments(ptr As String)
        Dim strLin As String, decAmo As Decimal, strTen As String
        Try
            mPdvHrc = "99:99"

            ' decLbl is cleared first so totals from an earlier pointer are not carried into this
            ' one.
            Array.Clear(decLbl, 0, decLbl.Length)
            Select Case intMetod
                Case 0
                    For Each strLin In listOrderQ
                        ' A raw line counts only if column 8 is "1", the PLU starts with 9, column
                        ' 29 is not V, column 121 is not f and columns 116-120 equal ptr. Lines
                        ' too short for these columns throw and are skipped by the empty Catch.
                        If strLin.Substring(8, 1) = "1" Then
                            Try
                                If strLin.Substring(30, 5).StartsWith("9") And
                                    strLin.Substring(29, 1) <> "V" And
                                    strLin.Substring(121, 1) <> "f" And
                                    strLin.Substring(116, 5) = ptr Then

                                    Decimal.TryParse(strLin.Substring(69, 8), decAmo)
                                    strTen = strLin.Substring(30, 5)
                                    ' The PLU's second digit picks the bucket: "92001" with amount
                                    ' 15.00 adds 15 to decLbl(2), and any other second digit such
                                    ' as "90" goes to decLbl(10).
                                    If strTen.StartsWith("91") Then
                                        decLbl(1) += decAmo
                                    ElseIf strTen.StartsWith("92") Then
                                        decLbl(2) += decAmo
                                    ElseIf strTen.StartsWith("93") Then
                                        decLbl(3) += decAmo
                                    ElseIf strTen.StartsWith("94") Then
                                        decLbl(4) += decAmo
                                    ElseIf strTen.StartsWith("95") Then
                                        decLbl(5) += decAmo
                                    ElseIf strTen.StartsWith("96") Then
                                        decLbl(6) += decAmo
                                    ElseIf strTen.StartsWith("97") Then
                                        decLbl(7) += decAmo
                                    ElseIf strTen.StartsWith("98") Then
                                        decLbl(8) += decAmo
                                    ElseIf strTen.StartsWith("99") Then
                                        decLbl(9) += decAmo
                                    Else
                                        decLbl(10) += decAmo
                                    End If
                                    mPdvHrc = strLin.Substring(4, 4)
                                    Try
                                        mPdvHrc = mPdvHrc.Insert(2, ":")
                                    Catch ex As Exception
                                        mPdvHrc = strLin.Substring(4, 4)
                                    End Try
                                End If

                            Catch ex As Exception
                            End Try
                        End If
                    Next
                Case 1
                    Dim dtTrns As New DataTable, drs As DataRow(), strsel As String
                    ' LIKE with a ptr that holds no wildcard acts as an equality test, and sorting
                    ' by Pointer makes the last row the latest one for the time taken below.
                    strsel = "LastTransPointer like '" & ptr & "' AND St = '1' AND Plu like '9%'"
                    drs = dtOrdQueTrans.Select(strsel, "Pointer")

                    If drs.Length > 0 Then dtTrns = drs.CopyToDataTable()

                    If drs.Length > 0 Then

                        Try
                            mPdvHrc = dtTrns(dtTrns.Rows.Count - 1)("Time")
                            mPdvHrc = mPdvHrc.Insert(2, ":")
                        Catch ex As Exception

                        End Try

                    End If

                    If drs.Length > 0 Then
                        Try
                            Dim imp
                            For i As Integer = 1 To 9
                                ' Rows flagged V are left out of each per-digit sum, and a digit
                                ' with no rows gives DBNull, which adds nothing.
                                imp = dtTrns.Compute("Sum(Importe)", "PLU like '9" & i & "%' AND V Not Like 'V'")
                                If IsDBNull(imp) Then
                                    decLbl(i) += 0
                                Else
                                    decLbl(i) += imp
                                End If

                            Next
                        Catch ex As Exception

                        End Try
                    End If

                    ' Each row overwrites mPdvHrc in turn, so it ends with the last row's time
                    ' formatted as "HH:mm".
                    For Each drc As DataRow In dtTrns.Rows
                        Try
                            mPdvHrc = drc("Time")
                            Try
                                mPdvHrc = mPdvHrc.Insert(2, ":")
                            Catch ex As Exception
                                mPdvHrc = drc("Time")
                            End Try
                        Catch ex As Exception

                        End Try

                    Next


            End Select


            ' Only buckets 1 to 9 are copied to the output fields.
            mPdv91 = decLbl(1)
            mPdv92 = decLbl(2)
            mPdv93 = decLbl(3)
            mPdv94 = decLbl(4)
            mPdv95 = decLbl(5)
            mPdv96 = decLbl(6)
            mPdv97 = decLbl(7)
            mPdv98 = decLbl(8)
            mPdv99 = decLbl(9)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Loads PdvCta, PdvCdx, PdvPag, PdvCor and PdvPlu in that order. Each load shows its own error
    ''' and does not stop the rest, so the date stamp and archive still run after a failed table.
    ''' </summary>
    Sub SaveToSQL()

        BulkDbToSQL(PdvCta)
        BulkDbToSQL(PdvCdx)
        BulkDbToSQL(PdvPag)
        BulkDbToSQL(PdvCor)

        BulkDbToSQL(PdvPlu)

        UpdateDate()

        ' This runs last, after all five loads and the date stamp. The zip goes into a folder
        ' named by the order year.
        If Not DbDettachZip(strDbName, mStrSierraBDBakPath & mDatFecOrder.ToString("yyyy") & "\" & strDbFile & ".zip", 1) Then
            MsgBox(mStrSQLMsg)
        End If
    End Sub
End Class
