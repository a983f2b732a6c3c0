''' <summary>
''' Jobs 12 and 13: the queue viewer NotasQuev3 driven through its own handlers, and its four
''' screens. The viewer is not shown (its Load reads the test runner's command line), so each
''' test sets up what Load would: the order list, Local and the settings file.
''' </summary>
Public Class NQueTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own QueFolder, and dir.File paths resolve inside it; Dispose releases it
    ''' last, after the shared settings are put back.
    ''' </summary>
    Private ReadOnly dir As New QueFolder()
    ''' <summary>
    ''' VB runs field initializers before the constructor body, so this captures the shared path
    ''' before New replaces it, and Dispose can restore it.
    ''' </summary>
    Private ReadOnly oldDat As String = VarsSubsFuncs.strNQueDatFile
    Private ReadOnly day As Date = QueData.SampleDate

    Public Sub New()
        ' Anything that reads or writes strNQueDatFile during the test now uses a file inside dir.
        VarsSubsFuncs.strNQueDatFile = dir.File("NQue.dat")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        VarsSubsFuncs.strNQueDatFile = oldDat
        ' These shared flags are set back to True after every test, so a value left by one test
        ' does not carry into the next.
        VarsSubsFuncs.mBol97 = True
        VarsSubsFuncs.mBolCantNeg = True
        dir.Dispose()
    End Sub

    Private Shared Function NewViewer() As Global.SncToSft.NotasQuev3
        Dim frm As New Global.SncToSft.NotasQuev3
        frm.CboOrder.Items.AddRange({"Order", "Order1"})
        ' The items must be added first or setting the index throws; index 1 picks "Order1", index
        ' 0 being "Order".
        frm.CboOrder.SelectedIndex = 1
        frm.ChkLocal.Checked = True
        Return frm
    End Function

    Private Shared Function Cells(g As Windows.Forms.DataGridView, col As String) As String
        ' Joins one column of every row in grid order, e.g. three void rows give
        ' "00004,00008,00015"; an empty grid gives "", and every cell must hold a value for
        ' ToString.
        Return String.Join(",", g.Rows.Cast(Of Windows.Forms.DataGridViewRow).Select(Function(r) r.Cells(col).Value.ToString()))
    End Function

    ' The sample day plus one record each of types 2, 3 and 7 (pointers 16 to 18).
    Private Sub WriteDayWithOtherRecords()
        ' Put overwrites position 9 with the record type, so one transaction at pointer p becomes
        ' a record of type 2, 3 or 7.
        Dim other = Function(p As Integer, type As String) QueData.Put(QueData.Trans(day, p, 14, "000104", "10001", "TACOS", 1, 50D), 9, type)
        ' The three records follow the day's 15, so their pointers continue at 16; the header is
        ' unchanged, which is why the last record point still reads 00015.
        QueData.WriteQue(dir.File(QueData.LocalQue), QueData.DayRecords(day).Concat({other(16, "2"), other(17, "3"), other(18, "7")}))
        QueData.WritePosB(dir.File(QueData.LocalPosB))
    End Sub

    <Fact>
    Public Sub Viewer_LoadsTheDayAndEachButtonShowsItsPart()
        WriteDayWithOtherRecords()
        Using frm = NewViewer()
            QueFolder.Raise(frm.Button1) ' Carga OrderX.Que
            ' The 14 records after the header split into 4 orders and 10 transactions; the records
            ' of types 2, 3 and 7 land in neither grid.
            Assert.Equal(4, frm.DgvOrder1.Rows.Count)
            Assert.Equal(10, frm.DgvOrder2.Rows.Count)
            Assert.Equal("Total Cerrado:       205.00", frm.LblOrdTotalCerrado.Text)
            Assert.Equal("Total Abierto:        85.00", frm.LblOrdTotalAbierto.Text)
            ' Venta Total is Total Cerrado plus Total Abierto: 205.00 + 85.00 = 290.00.
            Assert.Equal("Venta Total:       290.00", frm.LblOrdTotalVta.Text)
            Assert.Equal("IVA:        40.80", frm.LblOrdTotalIva.Text)
            Assert.Equal("Cobrado:       271.00", frm.LblOrdTotalCobrado.Text)
            Assert.Equal("Cambio:        26.00", frm.LblOrdTotalCambio.Text)
            ' Registro 1: the queue header.
            Assert.Equal("OPEN |030524|060000|0104|00015", String.Join("|", frm.LblOC.Text, frm.LblFechaOrder.Text, frm.LblHoraOrder.Text, frm.LblLastOrderUsed.Text, frm.LblLastRecPoint.Text))
            Assert.Equal("Tipo de Cambio: 17.50", frm.LblTipoCambio.Text)
            ' Voids yellow, tender lines (9xxxx) green.
            Dim back = Function(i As Integer) frm.DgvOrder2.Rows(i).Cells(0).Style.BackColor
            Assert.Equal({Drawing.Color.Yellow, Drawing.Color.LightGreen, Drawing.Color.Yellow, Drawing.Color.LightGreen, Drawing.Color.Yellow},
                         {back(1), back(2), back(4), back(6), back(9)})

            QueFolder.Raise(frm.BtnCuentas)
            Assert.Equal(4, frm.DgvOrder1.Rows.Count)
            ' The same total as after Load, but this button writes it without the padding.
            Assert.Equal("Venta Total: 290.00", frm.LblOrdTotalVta.Text)
            QueFolder.Raise(frm.BtnPagos)
            Assert.Equal("91101,92101", Cells(frm.DgvOrder2, "PLU"))
            ' The same three pointers come back whether ChkVoids is checked or not.
            For Each all In {True, False}
                frm.ChkVoids.Checked = all
                QueFolder.Raise(frm.BtnCancelaciones)
                Assert.Equal("00004,00008,00015", Cells(frm.DgvOrder2, "Pointer"))
            Next
            ' Registro de Ent/Sal, de Reportes and de ????: the raw records of types 2, 3 and 7.
            For Each c In {(frm.Button6, "0016"), (frm.Button5, "0017"), (frm.Button7, "0018")}
                QueFolder.Raise(c.Item1)
                Assert.Equal(1, frm.DgvOrder1.Rows.Count)
                ' Each button shows the one record of its type, whose raw text starts with its
                ' four-digit pointer.
                Assert.StartsWith(c.Item2, Cells(frm.DgvOrder1, "ListQ"))
            Next

            ' Select and Compute on both grids; a bad expression gives 0.
            QueFolder.Raise(frm.BtnOrderRecord)
            frm.TxbQryRecs.Text = "Tendered = ""1"""
            QueFolder.Raise(frm.BtnQryRecs)
            ' Three of the four orders match, and their Sum(Charges) gives 205.00, the same as
            ' Total Cerrado.
            Assert.Equal("00002,00006,00014", Cells(frm.DgvOrder1, "Pointer"))
            frm.TxbCompRecs.Text = "Sum(Charges)"
            QueFolder.Raise(frm.BtnCompRecs)
            Assert.Equal("205.00", frm.TxbR1.Text)
            ' The unclosed parenthesis makes the expression invalid; the handler writes 0 instead
            ' of throwing.
            frm.TxbCompRecs.Text = "Sum(Charges"
            QueFolder.Raise(frm.BtnCompRecs)
            Assert.Equal("0", frm.TxbR1.Text)
            frm.TxbQryRecs.Text = "Nope ="
            QueFolder.Raise(frm.BtnQryRecs)
            ' An invalid filter leaves the order grid empty rather than raising an error.
            Assert.Equal(0, frm.DgvOrder1.Rows.Count)
            QueFolder.Raise(frm.BtnTransRecord)
            frm.TxbQryTrans.Text = "Void = 'V'"
            QueFolder.Raise(frm.BtnQryTrans)
            ' The three voids are the same pointers that BtnCancelaciones listed.
            Assert.Equal(3, frm.DgvOrder2.Rows.Count)
            ' Reloading the full transaction grid first keeps the earlier void filter from
            ' narrowing the sum.
            QueFolder.Raise(frm.BtnTransRecord)
            frm.TxbCompTrans.Text = "Sum(Amount)"
            frm.TxbCompFiltTrans.Text = "PLU like '9%'"
            QueFolder.Raise(frm.BtnCompTrans)
            ' Only the tender lines match; 245.00 equals Cobrado 271.00 less Cambio 26.00.
            Assert.Equal("245.00", frm.TxbR2.Text)
            frm.TxbCompTrans.Text = "Sum(Nope)"
            QueFolder.Raise(frm.BtnCompTrans)
            Assert.Equal("0", frm.TxbR2.Text)

            ' DGV1ToCsv and DGV2ToCsv write CurDir() & "\DGVn.csv": a header and one line a row. A
            ' value holding a comma is quoted.
            QueFolder.Raise(frm.BtnOrderRecord)
            ' The grid shows dtOrderRecs, so changing the first order's Client here gives the
            ' first data line of DGV1.csv a quoted field.
            VarsSubsFuncs.dtOrderRecs.Rows(0)("Client") = "ANA, B"
            QueFolder.Raise(frm.BtnDGV1ToCSV)
            QueFolder.Raise(frm.BtnDGV2ToCSV)
            Assert.Contains(",""ANA, B"",", File.ReadAllLines(dir.Folder & "\DGV1.csv")(1))
            ' One line per row plus the header: 4 orders give 5 lines and 10 transactions give 11.
            For Each c In {("DGV1.csv", 5), ("DGV2.csv", 11)}
                Dim csv As String = dir.Folder & "\" & c.Item1
                Dim lines = File.ReadAllLines(csv)
                ' The file is deleted before the asserts, so a failing check leaves nothing behind
                ' for the next export.
                File.Delete(csv)
                Assert.Equal(c.Item2, lines.Length)
                Assert.StartsWith("Pointer,", lines(0))
            Next
            ' A file that cannot be written shows its error.
            Directory.CreateDirectory(dir.Folder & "\DGV2.csv")
            ' mBolAuto is cleared only for this click and set back right after, and intBoxesClosed
            ' then counts exactly one closed error dialog.
            Global.SncToSft.VarSubsFuncsPdv.mBolAuto = False
            Using tmrAnswer = dir.AnswerDialogs("")
                QueFolder.Raise(frm.BtnDGV2ToCSV)
            End Using
            Global.SncToSft.VarSubsFuncsPdv.mBolAuto = True
            Directory.Delete(dir.Folder & "\DGV2.csv")
            Assert.Equal(1, dir.intBoxesClosed)

            ' A row of orders shows its transactions and its raw record; a transaction its own.
            frm.DgvOrder1.Rows(1).Selected = True
            ' The handler is non-public, so reflection calls it with row 1, the second order.
            frm.GetType().GetMethod("DgvOrder1_RowEnter", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm, {frm.DgvOrder1, New Windows.Forms.DataGridViewCellEventArgs(0, 1)})
            Assert.Equal("00007,00008,00009,00010", Cells(frm.DgvOrder2, "Pointer"))
            ' listOrderQ holds the header at index 0, so pointer n sits at index n-1 and index 5
            ' is the record starting "0006".
            Assert.Equal(VarsSubsFuncs.listOrderQ(5), frm.TxbRc1.Text)
            Assert.StartsWith("0006", frm.TxbRc1.Text)
            frm.GetType().GetMethod("DgvOrder2_CellClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm, {frm.DgvOrder2, New Windows.Forms.DataGridViewCellEventArgs(0, 3)})
            Assert.StartsWith("0010", frm.TxbRc2.Text)

            ' Reload POSB reads POS-B again.
            QueData.WritePosB(dir.File(QueData.LocalPosB), 10D)
            QueFolder.Raise(frm.Button3)
            ' Button3 rereads the file rewritten with a 10 rate, and the first tax row follows.
            Assert.Equal(10D, CDec(VarsSubsFuncs.dtPOSBTax.Rows(0)("Tax")))

            ' Total Cuentas of a day whose only order has no lines: an empty grid and zeros.
            QueData.WriteQue(dir.File(QueData.LocalQue), {QueData.QueHeader(day, "0201", 2),
                QueData.Order(day, 2, "000201", 1, "0101", "ANA   ", " ", 0D, 0D, 0D, 0D, "    ", 0, 0)})
            QueFolder.Raise(frm.Button1)
            QueFolder.Raise(frm.BtnCuentas)
            Assert.Equal(0, frm.DgvOrder1.Rows.Count)
            Assert.Equal("Venta Total: 0.00", frm.LblOrdTotalVta.Text)
        End Using
    End Sub

    <Fact>
    Public Sub EditEnable_MakesTheLoadedRowsEditableAndBack()
        dir.WriteSampleDay()
        Using frm = NewViewer()
            QueFolder.Raise(frm.Button1)
            Dim cell = Function() frm.DgvOrder1.Rows(0).Cells("Client").ReadOnly
            Assert.True(cell())
            ' Load leaves the button read-only (red); unloaded, the first click makes it so.
            QueFolder.Raise(frm.btnEdit)
            Assert.True(cell())
            QueFolder.Raise(frm.btnEdit)
            ' Green marks the editable state; the second click is the one that changes it, since
            ' Load left the grids read-only.
            Assert.Equal(Drawing.Color.Green, frm.btnEdit.BackColor)
            Assert.False(cell())
            ' Both grids change together.
            Assert.False(frm.DgvOrder2.Rows(0).Cells("Amount").ReadOnly)
            QueFolder.Raise(frm.btnEdit)
            Assert.True(cell())
        End Using
    End Sub

    <Fact>
    Public Sub Fix97AndCantidadesNegativas_ChangeTheNextLoad()
        ' A 973 line above 9999.99 with its cash line, and a refund of two tacos.
        QueData.WriteQue(dir.File(QueData.LocalQue), {QueData.QueHeader(day, "0301", 5),
            QueData.Order(day, 2, "000301", 1, "0101", "ANA   ", "1", 0D, 0D, 100D, 50D, "0001", 3, 5),
            QueData.Trans(day, 3, 2, "000301", "97301", "PROPINA", 1, 12000D, tender:="3"),
            QueData.Trans(day, 4, 2, "000301", "91101", "EFECTIVO", 1, 100D, "1", tender:="1"),
            QueData.Trans(day, 5, 2, "000301", "10001", "TACOS", 2, -100D, "1")})
        QueData.WritePosB(dir.File(QueData.LocalPosB))
        Using frm = NewViewer()
            ' Row 2 is the refund line of two tacos at -100.
            Dim refund = Function() CDec(frm.DgvOrder2.Rows(2).Cells("Quantity").Value)
            QueFolder.Raise(frm.Button1)
            Assert.Equal(-2D, refund())
            ' The checkbox counts only at the next Button1 load; unchecked, the 973 amount above
            ' 9999.99 stays on its line and the cash line keeps 100.
            frm.ChkFix97.Checked = False
            QueFolder.Raise(frm.Button1)
            Assert.Equal("12000,100,-100", Cells(frm.DgvOrder2, "Amount").Replace(".00", ""))
            frm.ChkNoNeg.Checked = False
            QueFolder.Raise(frm.Button1)
            ' With ChkNoNeg cleared the refund's quantity shows as 2, and checking it again
            ' restores -2.
            Assert.Equal(2D, refund())
            frm.ChkNoNeg.Checked = True
            QueFolder.Raise(frm.Button1)
            Assert.Equal(-2D, refund())
        End Using
    End Sub

    <Fact>
    Public Sub Screens_ShowAndSaveWhatTheyShould()
        dir.WriteSampleDay()
        ' Loads the shared lists directly, with the same arguments the form's own load uses,
        ' before any screen opens.
        Assert.True(VarsSubsFuncs.LoadOrderQue(1, "", True, False, "01012001", True, False))

        Using frm As New Global.SncToSft.NQueOrderQue
            QueFolder.Raise(frm, "OnLoad")
            ' The header and the day's 14 records.
            Assert.Equal(15, frm.LstOrderQ.Items.Count)
            Assert.Equal("Registros: 15 - Punteros OK", frm.TxbChk.Text)
        End Using
        ' Removing index 4 drops pointer 5, so index 4 then holds pointer 6 and the check reports
        ' record 5.
        VarsSubsFuncs.listOrderQ.RemoveAt(4)
        Using frm As New Global.SncToSft.NQueOrderQue
            QueFolder.Raise(frm, "OnLoad")
            Assert.Equal("Registros: 14 - Error en Registro(s): 5", frm.TxbChk.Text)
            ' The screen reports the gap but leaves the shared list as it is.
            Assert.Equal(14, VarsSubsFuncs.listOrderQ.Count)
        End Using

        Using frm As New Global.SncToSft.CatPOSB
            QueFolder.Raise(frm, "OnLoad")
            ' The label is padded at the end, hence TrimEnd.
            Assert.Equal("Localizacion: " & QueData.Company, frm.LblNombreEmpresa.Text.TrimEnd())
            Assert.Equal("Tipo de Cambio: 17.50", frm.LblTipoCambio.Text)
            Assert.Same(VarsSubsFuncs.dtPOSBPlus, frm.DgvPOSB.DataSource)
            ' Each CboTabla index binds the grid to one shared POS-B table as its DataSource.
            frm.CboTabla.SelectedIndex = 1
            Assert.Same(VarsSubsFuncs.dtPOSBEmp, frm.DgvPOSB.DataSource)
            frm.CboTabla.SelectedIndex = 2
            Assert.Same(VarsSubsFuncs.dtPOSBTax, frm.DgvPOSB.DataSource)
            ' LAN: the ticket's third line starts where the second ends.
            frm.CboTabla.SelectedIndex = 6
            Assert.Equal("LINEA 3", frm.DgvPOSB.Rows(0).Cells("Line3").Value.ToString.TrimEnd())
        End Using

        ' Cfg reads the ten lines of strNQuePrnFile and Guardar writes the boxes back.
        Dim prn As String = dir.File(VarsSubsFuncs.strNQuePrnFile)
        File.WriteAllLines(prn, {"EPSON", "COM1", "192.168.1.50", "9100", "9600", "N", "1", "8", "", "005"})
        Using frm As New Global.SncToSft.NQuePrintCfg
            QueFolder.Raise(frm, "OnLoad")
            Assert.Equal("EPSON|COM1|192.168.1.50|9100|9600|005", String.Join("|", frm.TxbPrnCfg.Text, frm.TxbPrnPort.Text, frm.TxbPrnTCPIP.Text, frm.TxbPrnTCPPort.Text, frm.TxbPrnBaud.Text, frm.TxbPrnTerminal.Text))
            frm.TxbPrnBaud.Text = "19200"
            QueFolder.Raise(frm.BtnGuardar)
        End Using
        ' Only the baud line changes; the lines with no box shown, the empty ninth included, are
        ' written back as they were read.
        Assert.Equal({"EPSON", "COM1", "192.168.1.50", "9100", "19200", "N", "1", "8", "", "005"}, File.ReadAllLines(prn))
    End Sub

End Class
