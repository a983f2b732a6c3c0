''' <summary>
''' Jobs 5 to 7 against the SQL Server stand-in: Convert (SBaseToSQL and its worker), Save, and
''' Rango Fec over days read from their backups; then the rules QueToSQL fills the Pdv tables by.
''' </summary>
Public Class ConvertTests
    Implements IDisposable

    Private ReadOnly sql As New SqlStandIn()
    Private ReadOnly day As Date = QueData.SampleDate

    Public Sub Dispose() Implements IDisposable.Dispose
        sql.Dispose()
    End Sub

    ' What Convert makes of a day: the database and, once saved, the zip (literal names).
    Private Shared Function DbName(d As Date) As String
        Return "BDPdv" & d.ToString("yyyyMMdd") & "_StP"
    End Function

    Private Function ZipOf(d As Date) As String
        Return sql.Dir.File("C:\SierraBD\Bak\" & d.ToString("yyyy") & "\BK" & d.ToString("yyyyMMdd") & ".zip")
    End Function

    ' The main window as Load leaves it, reading Order1 locally (or from its backup with bk).
    Private Function NewForm(Optional bk As Boolean = False, Optional autoSave As Boolean = True) As Global.SncToSft.SncToSft
        Dim frm = sql.NewForm()
        frm.CboMetod.SelectedIndex = 0
        frm.ChkAutoSave.Checked = autoSave
        frm.LoadSetts()
        frm.CboOrder.SelectedIndex = 1
        frm.ChkLocal.Checked = True
        frm.ChkBK.Checked = bk
        frm.TxbServerName.Text = ""
        Return frm
    End Function

    Private Shared Sub Convert(frm As Global.SncToSft.SncToSft)
        frm.SBaseToSQL()
        QueFolder.WaitFor(Function() Not frm.BgwQueToSQL.IsBusy AndAlso frm.BtnConvert.Enabled)
    End Sub

    ' Each row as its columns' values joined by spaces (decimals without trailing zeros), rows by "|".
    Private Shared Function Rows(t As DataTable, ParamArray cols() As String) As String
        Return String.Join("|", t.Rows.Cast(Of DataRow).Select(
            Function(r) String.Join(" ", cols.Select(Function(c) If(TypeOf r(c) Is Decimal, CDec(r(c)).ToString("0.##"), r(c).ToString().Trim())))))
    End Function

    ' The tender columns 91 to 99 of each account that are not zero, e.g. "91=174|92=71||".
    Private Shared Function Payments() As String
        Return String.Join("|", VarSubsFuncsPdv.PdvCta.Rows.Cast(Of DataRow).Select(
            Function(r) String.Join(" ", Enumerable.Range(91, 9).Where(Function(c) CDec(r("PdvCta_" & c)) <> 0).
                                         Select(Function(c) c & "=" & CDec(r("PdvCta_" & c)).ToString("0.##")))))
    End Function

    ' The database file in the day's zip: under the stand-in, a DataSet written as XML with its schema.
    Private Function ZippedDb(d As Date) As DataSet
        Dim ds As New DataSet
        Using z = IO.Compression.ZipFile.OpenRead(ZipOf(d))
            Assert.Equal({DbName(d) & ".mdf"}, z.Entries.Select(Function(e) e.Name).ToArray())
            Using s = z.Entries(0).Open()
                ds.ReadXml(s, XmlReadMode.ReadSchema)
            End Using
        End Using
        Return ds
    End Function

    <Fact>
    Public Sub Convert_AutoSave_SavesDatesDetachesAndZipsTheDay()
        sql.Dir.WriteSampleDay()
        Using frm = NewForm()
            frm.LeeOrderQue()
            Convert(frm)
            Assert.False(VarSubsFuncsPdv.CheckDatabaseExists("2", DbName(day)))
            Dim db = ZippedDb(day)
            Assert.Equal(4, db.Tables("PdvCta").Rows.Count)
            Assert.Equal(day, CDate(db.Tables("PdvPrm").Rows(0)("PdvPrm_FecVta")))
            ' Info Pdv: the day's totals, from the tables Convert filled.
            Assert.Equal(QueData.Checks, QueFolder.Num(frm.LblPdvCtas))
            Assert.Equal(QueData.SubTotal, QueFolder.Num(frm.LblPdvSubT))
            Assert.Equal(QueData.Iva, QueFolder.Num(frm.LblPdvIva))
            Assert.Equal(QueData.Total, QueFolder.Num(frm.LblPdvVtaT))
            ' Guests of all four accounts, open C's 4 included: 2 + 3 + 4 + 1.
            Assert.Equal(10D, QueFolder.Num(frm.LblPdvClientes))
            Assert.Equal(QueData.Items, QueFolder.Num(frm.LblPdvPlus))
            Assert.Equal(QueData.Change, QueFolder.Num(frm.LblPdvCambio))
            Assert.Equal(QueData.Open, QueFolder.Num(frm.LblPdvAbierto))
            Assert.Equal(QueData.Cancelled, QueFolder.Num(frm.LblPdvCancel))
            Assert.Equal(QueData.Corrections, QueFolder.Num(frm.LblPdvCorrec))
            Assert.Equal(QueData.Pay91, QueFolder.Num(frm.Pay91Label))
            Assert.Equal(QueData.Pay92, QueFolder.Num(frm.Pay92Label))
            Assert.Equal(QueData.Pay91 + QueData.Change, QueFolder.Num(frm.CashPaymentLabel))
            ' Accounts A to D: A paid its 174.00 in cash (91), B 61.00 + 10.00 tip by card (92).
            Dim expected = $"91={QueData.Pay91:0.##}|92={QueData.Pay92:0.##}||"
            Assert.Equal(expected, Payments())
            ' MetodoSQL sums the same tender lines from the order tables.
            frm.CboMetod.SelectedIndex = 1
            Convert(frm)
            Assert.Equal(expected, Payments())
            Assert.False(VarSubsFuncsPdv.CheckDatabaseExists("2", DbName(day)))
        End Using
    End Sub

    <Fact>
    Public Sub Convert_WithNoOrders_DoesNothingAndEnablesTheButtons()
        VarsSubsFuncs.listOrderQ = New List(Of String) From {QueData.QueHeader(day, "0000", 1)}
        Assert.True(VarsSubsFuncs.LoadOrdertoDataTables())
        VarsSubsFuncs.mDatFecOrder = day
        Using frm = NewForm()
            Convert(frm)
            Assert.True(frm.BtnSave.Enabled)
            Assert.True(frm.BtnLeeOrd.Enabled)
            Assert.False(VarSubsFuncsPdv.CheckDatabaseExists("2", DbName(day)))
            Assert.False(IO.File.Exists(ZipOf(day)))
        End Using
    End Sub

    <Fact>
    Public Sub Convert_WithoutAutoSave_WritesNothingUntilSave()
        sql.Dir.WriteSampleDay()
        Using frm = NewForm(autoSave:=False)
            frm.LeeOrderQue()
            Convert(frm)
            ' The copy of BDPdv is made, but the day's accounts stay in memory.
            Assert.Equal(4, VarSubsFuncsPdv.PdvCta.Rows.Count)
            Assert.Equal(0, sql.Scalar(DbName(day), "SELECT COUNT(*) FROM PdvCta"))
            Assert.False(IO.File.Exists(ZipOf(day)))
            QueFolder.Raise(frm.BtnSave)
            QueFolder.WaitFor(Function() Not frm.BgwSave.IsBusy AndAlso frm.BtnConvert.Enabled)
            Assert.False(VarSubsFuncsPdv.CheckDatabaseExists("2", DbName(day)))
            Assert.Equal(4, ZippedDb(day).Tables("PdvCta").Rows.Count)
            ' The corrections of A and D are saved too.
            Assert.Equal(2, ZippedDb(day).Tables("PdvCor").Rows.Count)
        End Using
    End Sub

    ' Starts a timer that, once act returns True, stops; the dialog and the range run meanwhile.
    Private Shared Function Every10ms(act As Func(Of Boolean)) As Timer
        Dim t As New Timer With {.Interval = 10}
        AddHandler t.Tick, Sub() If act() Then t.Stop()
        t.Start()
        Return t
    End Function

    ' Answers the open FrmDates with the range first to last, or with Cancel.
    Private Shared Function AnswerDates(first As Date, last As Date, Optional ok As Boolean = True) As Func(Of Boolean)
        Return Function()
                   Dim dlg = Application.OpenForms.OfType(Of Global.SncToSft.FrmDates)().FirstOrDefault()
                   If dlg Is Nothing Then Return False
                   dlg.DtpInicial.Value = first
                   dlg.DtpFinal.Value = last
                   If ok Then dlg.BtnOk.PerformClick() Else dlg.BtnCancel.PerformClick()
                   Return True
               End Function
    End Function

    <Fact>
    Public Sub RangoFechas_ConvertsEachDayOfTheRangeFromItsBackup()
        Dim days = {day, day.AddDays(1), day.AddDays(2)}
        For Each d In days : sql.Dir.WriteBackup(d) : Next
        Using frm = NewForm(bk:=True)
            Using Every10ms(AnswerDates(days(0), days(2), ok:=False))
                frm.RangoFechas()
            End Using
            Assert.False(days.Any(Function(d) IO.File.Exists(ZipOf(d)) OrElse VarSubsFuncsPdv.CheckDatabaseExists("2", DbName(d))))
            Using Every10ms(AnswerDates(days(0), days(2)))
                frm.RangoFechas()
            End Using
            For Each d In days
                Assert.False(VarSubsFuncsPdv.CheckDatabaseExists("2", DbName(d)))
                Dim db = ZippedDb(d)
                Assert.Equal(d, CDate(db.Tables("PdvPrm").Rows(0)("PdvPrm_FecVta")))
            Next
            Assert.Equal(days(2).AddDays(1), frm.DtpOrder.Value.Date)
        End Using
    End Sub

    <Fact>
    Public Sub RangoFechas_C_StopsAfterTheDayInProgress()
        Dim days = {day, day.AddDays(1), day.AddDays(2)}
        For Each d In days : sql.Dir.WriteBackup(d) : Next
        Using frm = NewForm(bk:=True)
            Dim answer = AnswerDates(days(0), days(2))
            Dim answered As Boolean = False
            ' C once the first day's worker has loaded its tables: past the worker's last
            ' cancellation checks before QueToSQL, so that day is still saved, then the range stops.
            Dim loadedSteps = {"DataTables Loaded", "Loading Accounts...", "Loading Transactions...", "Loading Payments...",
                               "Loading Plus...", "Saving Datatables to SQL ....", "Done ...."}
            Using Every10ms(Function()
                                If Not answered Then answered = answer() : Return False
                                If frm.DtpOrder.Value.Date <> days(0) OrElse Not frm.BgwQueToSQL.IsBusy OrElse
                                   Not loadedSteps.Contains(frm.LblStep.Text) Then Return False
                                QueFolder.Raise(frm.Button3)
                                Return True
                            End Function)
                frm.RangoFechas()
            End Using
            Assert.True(IO.File.Exists(ZipOf(days(0))))
            Assert.False(VarSubsFuncsPdv.CheckDatabaseExists("2", DbName(days(0))))
            For Each d In days.Skip(1)
                Assert.False(VarSubsFuncsPdv.CheckDatabaseExists("2", DbName(d)))
                Assert.False(IO.File.Exists(ZipOf(d)))
            Next
            ' The date moved on once, past the day converted.
            Assert.Equal(days(1), frm.DtpOrder.Value.Date)
        End Using
    End Sub

    <Fact>
    Public Sub QueToSQL_FillsAccountsItemsCorrectionsAndPayments()
        ' The sample day and, on A, a 973 line and an item forwarded from the day before ("f" at
        ' 122); on B a 971 line; an order transferred ("A" at 99) and one with no transaction pointers.
        Dim recs = QueData.DayRecords(day)
        recs(0) = QueData.QueHeader(day, "0106", 21)
        recs.AddRange({
            QueData.Trans(day, 16, 2, "000101", "97301", "PROPINA", 1, 15D),
            QueData.Trans(day, 17, 6, "000102", "97102", "DEPOSITO", 1, 5D, server:="0102"),
            QueData.Trans(day, 18, 2, "000101", "10001", "TACOS", 1, 50D, "1", newDay:="f"),
            QueData.Put(QueData.Order(day, 19, "000105", 1, "0101", "PEÑA  ", "1", 10D, 1.6D, 11.6D, 0D, "00NS", 20, 20), 99, "A"),
            QueData.Trans(day, 20, 19, "000105", "10001", "TACOS", 1, 10D, "1"),
            QueData.Order(day, 21, "000106", 1, "0101", "PEÑA  ", "1", 0D, 0D, 0D, 0D, "00NT", 0, 0)})
        QueData.WriteQue(sql.Dir.File(QueData.LocalQue), recs)
        QueData.WritePosB(sql.Dir.File(QueData.LocalPosB))
        Using frm = NewForm(autoSave:=False)
            frm.LeeOrderQue()
            Convert(frm)
            ' Accounts: orders with transaction pointers and not transferred, in pointer order,
            ' numbered from 0; the account of a forwarded item is marked "f"; StaAbi is Tendered.
            Assert.Equal("0 000101 150 24 26 1 f|1 000102 55 6 0 1 0|2 000103 85 10.8 0 0 0|3 000104 0 0 0 1 0",
                         Rows(VarSubsFuncsPdv.PdvCta, "PdvCta_Con", "PdvCta_Cta", "PdvCta_Sub", "PdvCta_Iva", "PdvCta_Cam",
                              "PdvCta_StaAbi", "PdvCta_Fwd"))
            ' The tip: what was paid over the total when no change was given. A got change, B paid
            ' 71 for 61, open C paid nothing yet.
            Assert.Equal("0|10|0|0", Rows(VarSubsFuncsPdv.PdvCta, "PdvCta_Pro"))
            ' Items of both passes, payments and corrections are dated by their line: MMddyy at
            ' 10-15 and HHmm at 5-8.
            Dim datLine As Date = day.Add(New TimeSpan(13, 5, 0))
            Assert.Equal({datLine, datLine, datLine, datLine},
                         {VarSubsFuncsPdv.PdvCdx.Rows(0)("PdvCdx_Fec"), VarSubsFuncsPdv.PdvCdx.Rows(8)("PdvCdx_Fec"),
                          VarSubsFuncsPdv.PdvPag.Rows(0)("PdvPag_Fec"), VarSubsFuncsPdv.PdvCor.Rows(0)("PdvCor_Fec")})
            ' Every 9xxxx line counts in the tender columns, 971 and 973 in 97.
            Assert.Equal("91=174 97=15|92=71 97=5||", Payments())
            ' Items: per account the lines that are neither tenders nor corrections; a void shown
            ' on the check (79 = "1") is an item marked V. Tax is the line's table rate (16 %, 8 %)
            ' of its amount. Then the 973 and 971 lines as items 8898<n> and 8897<n>, untaxed.
            Assert.Equal("0 10001 3 50 150 24 . 0|0 10001 1 50 50 8 . f|1 10003 1 35 35 2.8 . 0|1 10002 1 20 20 3.2 V 0|" &
                         "1 10002 1 20 20 3.2 . 0|2 10001 1 50 50 8 . 0|2 10003 1 35 35 2.8 . 0|0 88981 1 15 15 0 . 0|1 88972 1 5 5 0 . 0",
                         Rows(VarSubsFuncsPdv.PdvCdx, "PdvCdx_Ptr", "PdvCdx_Plu", "PdvCdx_Can", "PdvCdx_Uni", "PdvCdx_Sub",
                              "PdvCdx_Iva", "PdvCdx_Vod", "PdvCdx_Fwd"))
            Assert.Equal("0 1 2 3 4 5 6 7 8", Rows(VarSubsFuncsPdv.PdvCdx, "PdvCdx_Cve").Replace("|", " "))
            ' Corrections: voids not shown on the check (A's REFRESCO, D's TACOS).
            Assert.Equal("0 10002 1 20 20|3 10001 1 50 50",
                         Rows(VarSubsFuncsPdv.PdvCor, "PdvCor_Ptr", "PdvCor_Plu", "PdvCor_Can", "PdvCor_Uni", "PdvCor_Ext"))
            ' Payments: the other tender lines, with POS-B's long name, the tip at 62-69, the
            ' negated amount, and the exchange rate (price of PLU 91102).
            Assert.Equal("0 0 91101 EFECTIVO 174 0 -174 17.5|1 1 92101 TARJETA 71 10 -71 17.5",
                         Rows(VarSubsFuncsPdv.PdvPag, "PdvPag_Con", "PdvPag_Ptr", "PdvPag_Plu", "PdvPag_NomL", "PdvPag_Imp",
                              "PdvPag_Pro", "PdvPag_Ext", "PdvPag_Tca"))
            ' PLUs: POS-B's catalogue with its tax tables.
            Assert.Equal("10001 1|10002 1|10003 2|91101 0|91102 0|92101 0", Rows(VarSubsFuncsPdv.PdvPlu, "PdvPlu_Cve", "PdvPlu_TabIva"))
        End Using
    End Sub

End Class
