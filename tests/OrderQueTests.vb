''' <summary>
''' Jobs 1 and 2: the main window's start with its settings file, "Lee OrderN.que" with Local
''' checked, and the rules it rests on: how records are classified, Fix97, tax from POS-R, the
''' base-40 folio and the pointer columns.
''' </summary>
Public Class OrderQueTests
    Implements IDisposable

    Private ReadOnly dir As New QueFolder()
    Private ReadOnly day As Date = QueData.SampleDate

    Public Sub Dispose() Implements IDisposable.Dispose
        dir.Dispose()
    End Sub

    ' As the form's LeeOrderQue calls it: Order1, local, no backup.
    Private Shared Function LoadOrder1() As Boolean
        Return VarsSubsFuncs.LoadOrderQue(1, "", True, False, "01012001", True, False)
    End Function

    ' Loads records as if read from a queue (header first) into the order tables.
    Private Shared Sub LoadRecords(ParamArray records() As String)
        VarsSubsFuncs.listOrderQ = records.ToList()
        Assert.True(VarsSubsFuncs.LoadOrdertoDataTables())
    End Sub

    Private Shared Function Col(t As DataTable, name As String) As String
        Return String.Join(",", t.Rows.Cast(Of DataRow).Select(Function(r) r(name).ToString()))
    End Function

    <Fact>
    Public Sub Load_MakesTheSettingsFile_AndLeeSavesWhatTheWindowHolds()
        Dim strHost As String = Net.Dns.GetHostName()
        Using frm As New Global.SncToSft.SncToSft()
            QueFolder.Raise(frm, "OnLoad")
            ' No C:\POS\NQue.dat yet: its defaults are written and read back into the window.
            Assert.Equal({strHost, "0", "Order1", "0", Date.Now.ToString("MMddyyyy")}, File.ReadAllLines(dir.File("C:\POS\NQue.dat")))
            Assert.Equal(strHost, frm.TxbServerName.Text)
            Assert.False(frm.ChkLocal.Checked)
            ' A server name typed in the box is saved by Lee, which reads that server's share.
            QueData.WriteDay(dir.Folder, "\\POS1\c\pos\order1.que", day)
            QueData.WritePosB(dir.File("\\POS1\c\pos\pos-b"))
            frm.TxbServerName.Text = "POS1"
            QueFolder.Raise(frm.BtnLeeOrd)
            Assert.Equal({"POS1", "0", "Order1", "0", Date.Now.ToString("MMddyyyy")}, File.ReadAllLines(dir.File("C:\POS\NQue.dat")))
            Assert.Equal("330.80", frm.LblOrdVtaT.Text)
        End Using
    End Sub

    <Fact>
    Public Sub LeeOrderQue_Local_ShowsTheDayTotals()
        dir.WriteSampleDay()
        Using frm As New Global.SncToSft.SncToSft()
            frm.LoadSetts()
            frm.ChkLocal.Checked = True
            frm.CboOrder.SelectedIndex = 1
            frm.LeeOrderQue()
            ' Header and 14 records; the Ctrl-Z fillers are dropped.
            Assert.Equal(15, VarsSubsFuncs.listOrderQ.Count)
            ' Read in code page 850: the Ñ of the first server's name survives.
            Assert.Equal("PEÑA  ,LUIS  ", Col(VarsSubsFuncs.dtOrderEmps, "Short"))
            Assert.Equal("Info Order - 2024/03/05", frm.GroupBox10.Text)
            Assert.Equal("330.80", frm.LblOrdVtaT.Text)
            Assert.Equal(QueData.Total, QueFolder.Num(frm.LblOrdVtaT))
            Assert.Equal(QueData.SubTotal, QueFolder.Num(frm.LblOrdSubT))
            Assert.Equal(QueData.Iva, QueFolder.Num(frm.LblOrdIva))
            Assert.Equal(QueData.Checks, QueFolder.Num(frm.LblOrdCtas))
            Assert.Equal(QueData.Guests, QueFolder.Num(frm.LblOrdClientes))
            Assert.Equal(QueData.Items, QueFolder.Num(frm.LblOrdPlus))
            ' Averages per guest, item and check: 330.80 / 6, / 7, / 3.
            Assert.Equal(55.13D, QueFolder.Num(frm.LblOrdPromC))
            Assert.Equal(47.26D, QueFolder.Num(frm.LblOrdPromP))
            Assert.Equal(110.27D, QueFolder.Num(frm.LblOrdPromCta))
            Assert.Equal(QueData.Change, QueFolder.Num(frm.LblOrdCambio))
            Assert.Equal(QueData.Tips, QueFolder.Num(frm.LblOrdPropinas))
            Assert.Equal(QueData.Open, QueFolder.Num(frm.LblOrdAbierto))
            Assert.Equal(QueData.Cancelled, QueFolder.Num(frm.LblOrdCancel))
            Assert.Equal(QueData.Corrections, QueFolder.Num(frm.LblOrdCorrec))
            Assert.Equal(0D, QueFolder.Num(frm.LblOrdVtaAnt))
            Assert.Equal(QueData.Pay91, QueFolder.Num(frm.Lbl91))
            ' Lbl9 is cash received: the 91 lines plus the change given back.
            Assert.Equal(QueData.Pay91 + QueData.Change, QueFolder.Num(frm.Lbl9))
            Assert.Equal(QueData.Pay92, QueFolder.Num(frm.Lbl92))
            For Each l In {frm.Lbl93, frm.Lbl94, frm.Lbl95, frm.Lbl96, frm.Lbl97, frm.Lbl98, frm.Lbl99}
                Assert.Equal(0D, QueFolder.Num(l))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub LoadOrderQue_WithoutQueueFile_ReturnsFalseAndLoadsNothing()
        dir.WriteSampleDay()
        Assert.True(LoadOrder1())
        IO.File.Delete(dir.File(QueData.LocalQue))
        Assert.False(LoadOrder1())
        Assert.Null(VarsSubsFuncs.idxOrd)
        Assert.Null(VarsSubsFuncs.idxTrans)
        Assert.Null(VarsSubsFuncs.idxPlus)
        Assert.Null(VarSubsFuncsPdv.idxTax)
        Assert.Equal("", VarsSubsFuncs.strPOSBNombreEmpresa)
        Assert.Equal("", VarsSubsFuncs.strPOSBTipoCambio)
    End Sub

    <Fact>
    Public Sub LoadOrdertoDataTables_ClassifiesRecordsAndSetsSt()
        ' St of an order: "1" only when tendered (40) and it has transaction pointers.
        Dim orders = {
            ("1", QueData.Order(day, 2, "000201", 2, "0101", "PEÑA  ", "1", 0D, 0D, 0D, 0D, "0001", 5, 19)),
            ("0", QueData.Order(day, 3, "000202", 1, "0101", "ANA   ", " ", 0D, 0D, 0D, 0D, "0002", 20, 20)),
            ("0", QueData.Order(day, 4, "000203", 1, "0101", "ANA   ", "1", 0D, 0D, 0D, 0D, "0003", 0, 0))}
        Dim T = Function(p As Integer, plu As String, desc As String, amount As Decimal) _
                    QueData.Trans(day, p, 2, "000201", plu, desc, 1, amount, "1")
        ' St of a line: "0" for PLUs 88702 and 88992, memo items, Open "p", tender "?" or "a",
        ' NewDay "f", and a zero amount marked "m" (tender or Open) unless 68 is "_".
        Dim lines = {
            ("1", T(5, "10001", "TACOS", 50D)),
            ("1", QueData.Trans(day, 6, 2, "000201", "10002", "REFRESCO", 1, 20D, void:=True)),
            ("0", T(7, "88702", "X", 1D)),
            ("0", T(8, "88992", "X", 1D)),
            ("0", T(9, "10001", "Memo 1", 1D)),
            ("0", QueData.Put(T(10, "10001", "TACOS", 1D), 45, "p")),
            ("0", QueData.Trans(day, 11, 2, "000201", "10001", "TACOS", 1, 1D, tender:="?")),
            ("0", QueData.Trans(day, 12, 2, "000201", "10001", "TACOS", 1, 1D, tender:="a")),
            ("0", QueData.Trans(day, 13, 2, "000201", "10001", "TACOS", 1, 1D, newDay:="f")),
            ("0", QueData.Trans(day, 14, 2, "000201", "10001", "TACOS", 1, 0D, tender:="m")),
            ("1", QueData.Put(QueData.Trans(day, 15, 2, "000201", "10001", "TACOS", 1, 0D, tender:="m"), 68, "_")),
            ("0", QueData.Put(T(16, "10001", "TACOS", 0D), 45, "m")),
            ("1", T(17, "10001", "TACOS", 0D)),
            ("1", QueData.Trans(day, 18, 2, "000201", "10001", "TACOS", 1, 1D, tender:="1", newDay:="A"))}
        ' Types other than 0 and 1 add no rows.
        Dim others = {QueData.Put(T(21, "10001", "TACOS", 1D), 9, "2"), QueData.Put(T(22, "10001", "TACOS", 1D), 9, "3"),
                      QueData.Put(T(23, "10001", "TACOS", 1D), 9, "9")}
        LoadRecords({QueData.QueHeader(day, "0203", 23)}.Concat(orders.Select(Function(c) c.Item2)) _
                    .Concat(lines.Select(Function(c) c.Item2)).Concat(others).ToArray())
        Assert.Equal(String.Join(",", orders.Select(Function(c) c.Item1)), Col(VarsSubsFuncs.dtOrderRecs, "St"))
        Assert.Equal(String.Join(",", lines.Select(Function(c) c.Item1)), Col(VarsSubsFuncs.dtOrderTransactions, "St"))
        ' A void is kept among the transactions and also copied to dtOrderVoids.
        Assert.Equal("00006", Col(VarsSubsFuncs.dtOrderVoids, "Pointer"))
    End Sub

    <Fact>
    Public Sub Fix97_MovesOversized97AmountsOntoTheCashLine()
        LoadRecords(QueData.QueHeader(day, "0303", 10),
            QueData.Order(day, 2, "000301", 1, "0101", "ANA   ", "1", 0D, 0D, 100D, 50D, "0001", 3, 4),
            QueData.Trans(day, 3, 2, "000301", "97301", "PROPINA", 1, 12000D, tender:="3"),
            QueData.Trans(day, 4, 2, "000301", "91101", "EFECTIVO", 1, 100D, "1", tender:="1"),
            QueData.Order(day, 5, "000302", 1, "0101", "ANA   ", "1", 0D, 0D, 80D, 20D, "0002", 6, 7),
            QueData.Trans(day, 6, 5, "000302", "97101", "DEPOSITO", 1, 15000D, tender:="3"),
            QueData.Trans(day, 7, 5, "000302", "91101", "EFECTIVO", 2, -30D, "1", tender:="1"),
            QueData.Order(day, 8, "000303", 1, "0101", "ANA   ", "1", 0D, 0D, 60D, 10D, "0003", 9, 10),
            QueData.Trans(day, 9, 8, "000303", "97301", "PROPINA", 1, 9999.99D, tender:="3"),
            QueData.Trans(day, 10, 8, "000303", "91101", "EFECTIVO", 1, 60D, "1", tender:="1"))
        For pass = 1 To 2 ' a second run changes nothing more
            Assert.True(VarsSubsFuncs.Fix97())
            ' Orders 2 and 5 lose credits and change; order 8 (9999.99 is not above) keeps them.
            Assert.Equal("0,0,60", Col(VarsSubsFuncs.dtOrderRecs, "Credits").Replace(".00", ""))
            Assert.Equal("0,0,10", Col(VarsSubsFuncs.dtOrderRecs, "Change").Replace(".00", ""))
            ' 973: the cash line takes the amount negated. 971: the 971 line is negated and the
            ' cash line takes it back positive, quantity too. Both cash lines lose their codes.
            Assert.Equal("12000,-12000,-15000,15000,9999.99,60", Col(VarsSubsFuncs.dtOrderTransactions, "Amount").Replace(".00", ""))
            Assert.Equal("1,1,-1,2,1,1", Col(VarsSubsFuncs.dtOrderTransactions, "Quantity"))
            Assert.Equal("12000,100,-15000,-30,9999.99,60", Col(VarsSubsFuncs.dtOrderTransactions, "AmountUndiscounted").Replace(".00", ""))
            Assert.Equal(" ,0, ,0, ,1", Col(VarsSubsFuncs.dtOrderTransactions, "TaxCode"))
            Assert.Equal("3,0,3,0,3,1", Col(VarsSubsFuncs.dtOrderTransactions, "TenderCode"))
            Assert.Equal(" ,0, ,0, , ", Col(VarsSubsFuncs.dtOrderTransactions, "Open"))
        Next
    End Sub

    <Fact>
    Public Sub LoadOrderQue_TakesTaxRatesFromPosR_WhenPresent()
        ' pos-r, when present, is read instead of pos-b: a line's tax is its amount at table 1's 10 %.
        dir.WriteSampleDay()
        QueData.WritePosB(dir.File(QueData.LocalPosR), 10D)
        Assert.True(LoadOrder1())
        Assert.Equal(15D, CDec(VarsSubsFuncs.idxTrans("00003")("Tax")))
        ' A file whose length is not a multiple of 256 bytes is read too, its last record short.
        QueData.WritePosB(dir.File(QueData.LocalPosR), 20D)
        Using fs As New FileStream(dir.File(QueData.LocalPosR), FileMode.Append)
            fs.Write(New Byte(99) {}, 0, 100)
        End Using
        Assert.True(LoadOrder1())
        Assert.Equal(30D, CDec(VarsSubsFuncs.idxTrans("00003")("Tax")))
    End Sub

    <Fact>
    Public Sub Folio_IsBase40()
        For Each c In {("000000", "0000"), ("000039", "000W"), ("000040", "0010"), ("001234", "00NR"),
                       ("064000", "1000"), ("2559999", "WWWW")}
            Assert.Equal(c.Item2, VarsSubsFuncs.ConvertirBase10aBase40(c.Item1))
            Assert.Equal(c.Item1, VarsSubsFuncs.ConvertirBase40aBase10(c.Item2))
        Next
        ' The header's folio (95-98) is read through it, blank gives "", and a transfer (99 not
        ' blank) keeps it as it is.
        LoadRecords(QueData.QueHeader(day, "0503", 4),
                    QueData.Order(day, 2, "000501", 1, "0101", "ANA   ", "1", 1D, 0D, 1D, 0D, "00NR", 0, 0),
                    QueData.Put(QueData.Order(day, 3, "000502", 1, "0101", "ANA   ", "1", 1D, 0D, 1D, 0D, "00NR", 0, 0), 99, "T"),
                    QueData.Order(day, 4, "000503", 1, "0101", "ANA   ", "1", 1D, 0D, 1D, 0D, "    ", 0, 0))
        Assert.Equal("001234,00NR,", Col(VarsSubsFuncs.dtOrderRecs, "Folio10"))
    End Sub

    <Fact>
    Public Sub Pointers_JoinPosition16WithPositions1To4()
        LoadRecords(QueData.QueHeader(day, "0401", 10004),
                    QueData.Order(day, 10002, "000401", 1, "0101", "ANA   ", " ", 70D, 11.2D, 0D, 0D, "0001", 10003, 10004),
                    QueData.Trans(day, 10003, 10002, "000401", "10001", "TACOS", 1, 50D, "1"),
                    QueData.Trans(day, 10004, 10002, "000401", "10002", "REFRESCO", 1, 20D, "1"))
        Dim o = VarsSubsFuncs.dtOrderRecs
        Assert.Equal("10002|0002|1|10003|10004", String.Join("|", {"Pointer", "RecPointer", "RecPointerExt", "1stTransPointer", "LastTransPointer"}.Select(Function(c) Col(o, c))))
        ' A line's 1stTransPointer is the record before it, its LastTransPointer is its order.
        Dim t = VarsSubsFuncs.dtOrderTransactions
        Assert.Equal("10003,10004|10002,10003|10002,10002", String.Join("|", {"Pointer", "1stTransPointer", "LastTransPointer"}.Select(Function(c) Col(t, c))))
        ' The open amount joins the order's RecPointerExt and RecPointer to the lines'.
        Using frm As New Global.SncToSft.SncToSft()
            Assert.True(frm.PrepDataTables())
            frm.LoadChecks()
            Assert.Equal(70D, QueFolder.Num(frm.LblOrdAbierto))
        End Using
    End Sub

End Class
