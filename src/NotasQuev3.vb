' A Windows Forms window for inspecting order records and their transaction lines. The data lives
' in shared tables: dtOrderRecs, dtOrderTransactions and dtOrderVoids, plus the raw list
' listOrderQ. CargaOrderQuePosB loads them through LoadOrderQue, binds the order grid DgvOrder1
' and the transaction grid DgvOrder2, then has FillTotals work out closed and open totals and IVA.
' Selecting an order row narrows DgvOrder2 to that order's lines, matching its Pointer against
' LastTransPointer, and shows the order's raw line. Every binding is wrapped between two
' FormatoDgvOrder1 calls. The five-line settings file is read on load and rewritten before each
' load or view.
Imports System.IO
Imports System.Net
Public Class NotasQuev3

#Region "Variables"
    Dim decVtaTotal As Decimal
    Dim decIvaTotal As Decimal
    Dim decCambioTotal As Decimal
    Dim decCobradoTotal As Decimal

    ''' <summary>
    ''' Holds LoadOrderQue's Boolean result for the current load, and FillTotals runs only when it
    ''' is True. It is reset to False at the start of each CargaOrderQuePosB so a failed load cannot
    ''' reuse an earlier success.
    ''' </summary>
    Dim bolReadOrder As Boolean = False
    ''' <summary>
    ''' True means both grids are locked, not editable. Load starts it True to match the red button,
    ''' so the first click on btnEdit unlocks the grids.
    ''' </summary>
    Dim bolEdit As Boolean = False

    ''' <summary>
    ''' Shared by BtnQryRecs_Click and BtnQryTrans_Click, which overwrite it on every query.
    ''' GetCuentas, GetPagos, LoadCtaTrans and FillTotals declare their own local foundRows, which
    ''' hides this field inside those methods.
    ''' </summary>
    Dim foundRows() As DataRow
    Dim query As String
    ''' <summary>
    ''' Working values for the two Compute buttons; decC is what is written into TxbR1 or TxbR2
    ''' after each run.
    ''' </summary>
    Dim decC As Decimal

    ''' <summary>
    ''' Results of the last record and transaction queries. They are copies made with
    ''' CopyToDataTable, so edits in the grid do not reach dtOrderRecs or dtOrderTransactions.
    ''' </summary>
    Dim dtRes1 As New DataTable
    Dim dtRes2 As New DataTable
    Dim objDec As Object
#End Region

#Region "Form Level"
    Private Sub NotasQuev3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set before any grid is formatted, so the first FormatoDgvOrder1 call already hides the
        ' pointer columns.
        ChkFilter.Checked = True

        ' Trim strips '0' only from the ends of the text: i = 0 gives "Order0" trimmed to "Order",
        ' while i = 1 gives "Order1". The list index 0 to 9 is what CargaOrderQuePosB later passes
        ' to LoadOrderQue as CboOrder.SelectedIndex.
        For i = 0 To 9 Step 1
            CboOrder.Items.Add(("Order" & i).Trim("0"c))
        Next
        ' Index 0 ("Order") is only the default. LeeSettingsDat and the command line, which run
        ' after this, can replace CboOrder.Text.
        CboOrder.SelectedIndex = 0

        ' The picker shows yyyy/MM/dd, but the settings file, the command line and LoadOrderQue
        ' all use the MMddyyyy text form.
        DtpOrder.Format = DateTimePickerFormat.Custom
        DtpOrder.CustomFormat = "yyyy/MM/dd"
        ' Today is the default until LeeSettingsDat or argument 5 replaces it.
        DtpOrder.Value = Date.Now

        strExeFileName = Path.GetFileNameWithoutExtension(System.Reflection.Assembly.GetExecutingAssembly.Location)
        ' Reads the five saved settings into strServerName and the controls. If the file is
        ' missing, it is first written with defaults. The server box is filled only after this
        ' call so it shows the saved name.
        LeeSettingsDat()
        TxbServerName.Text = strServerName

        ' GetCommandLineArgs always includes the executable path at index 0, so a count of 1 means
        ' no user arguments. In that case the saved settings stay in effect.
        If Environment.GetCommandLineArgs.Count = 1 Then
            'no args
        Else
            ' Slots 1 to 5 receive the user arguments in order: order name, server, local flag,
            ' backup flag and the date as MMddyyyy. Slot 0 stays unused so each slot number
            ' matches the argument position.
            Dim argument_str(0 To 5) As String

            For counter As Integer = 1 To Environment.GetCommandLineArgs.Count - 1 Step 1
                argument_str(counter) = Environment.GetCommandLineArgs(counter)
            Next

            ' Command-line values are applied after LeeSettingsDat, so they override the saved
            ' settings for this run. The next GuardaSettingsDat then saves them.
            CboOrder.Text = argument_str(1)
            TxbServerName.Text = argument_str(2)
            ' The argument strings are turned into Boolean by VB's implicit string conversion, for
            ' example "True" or "False".
            ChkLocal.Checked = argument_str(3)
            ChkBK.Checked = argument_str(4)
            ' ParseExact with the invariant culture accepts only the eight-digit MMddyyyy form;
            ' anything else throws here during Load.
            DtpOrder.Value = Date.ParseExact(argument_str(5), "MMddyyyy", System.Globalization.CultureInfo.InvariantCulture)
        End If

        ' Red with white text is the locked look that BtnEdit_Click also uses whenever bolEdit is
        ' True.
        btnEdit.BackColor = Color.Red
        btnEdit.ForeColor = Color.White
        bolEdit = True

        ' The tooltips show sample filter and aggregate syntax for the DataTable.Select and
        ' Compute text boxes. The double quotes a user types there are turned into single quotes
        ' before use.
        ToolTip1.SetToolTip(TxbCompFiltRecs, "PLU like '91101' AND CurrentServer like '1008'")
        ToolTip1.SetToolTip(TxbCompRecs, "Sum(PLU) - Count(PLU)")
        ToolTip1.SetToolTip(TxbQryRecs, "PLU like '91101' AND CurrentServer like '1008'")
        ToolTip1.SetToolTip(TxbCompFiltTrans, "PLU like '91101' AND CurrentServer like '1008'")
        ToolTip1.SetToolTip(TxbCompTrans, "Sum(PLU) - Count(PLU)")
        ToolTip1.SetToolTip(TxbQryTrans, "PLU like '91101' AND CurrentServer like '1008'")

    End Sub

    ''' <summary>
    ''' Deletes the tmp folder under the current directory, with everything in it, when the window
    ''' closes. Any error, such as a file still in use, is swallowed so closing is never blocked.
    ''' </summary>
    Private Sub NotasQuev3_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If Directory.Exists(CurDir() & "\tmp") Then
                Directory.Delete(CurDir() & "\tmp", True)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Shows order records in DgvOrder1 and fills four total labels from the same rows. By default,
    ''' rows whose LastTransPointer is five spaces are left out; passing True keeps every row. It
    ''' clears DgvOrder2 too, and reports its own elapsed time in LblTimeRead.
    ''' </summary>
    Public Sub GetCuentas(Optional ByVal bolTransOrd As Boolean = False)
        Dim stpw As Stopwatch = Stopwatch.StartNew()

        ' Saves the current settings before anything else, even when the list is empty and the
        ' method returns next.
        GuardaSettingsDat()

        ' An empty listOrderQ means nothing has been loaded, so the grids and labels keep whatever
        ' they showed before.
        If listOrderQ.Count = 0 Then
            Exit Sub
        End If

        DgvOrder1.DataSource = Nothing
        DgvOrder2.DataSource = Nothing

        Dim strFiltro As String = String.Empty
        ' With bolTransOrd True the filter stays empty. Select("") returns every row, so no record
        ' is dropped.
        If bolTransOrd = False Then
            strFiltro = "LastTransPointer <> '     '"
        End If

        Dim foundRows() As DataRow = dtOrderRecs.Select(strFiltro)

        Dim dtTmp3 As DataTable
        ' Clone copies only the columns, so dtTmp3 starts empty. ImportRow then copies each
        ' matched row, which keeps edits in the grid away from dtOrderRecs.
        dtTmp3 = dtOrderRecs.Clone

        Dim row As DataRow
        For Each row In foundRows
            dtTmp3.ImportRow(row)
        Next

        ' Venta Total. With no rows a sum is DBNull, which is shown as 0.
        Dim objSum As Object = dtTmp3.Compute("Sum(Charges)", Nothing)
        Dim sumV As Decimal = If(IsDBNull(objSum), 0, objSum)
        LblOrdTotalVta.Text = "Venta Total: " & sumV.ToString("#,##0.00")
        '### Totales
        'IVA
        objSum = dtTmp3.Compute("Sum(Tax)", Nothing)
        ' The same DBNull-to-zero rule applies to each sum. These labels are also written by
        ' FillTotals with other filters, so whichever of the two ran last is what the user sees.
        sumV = If(IsDBNull(objSum), 0, objSum)
        LblOrdTotalIva.Text = "IVA: " & sumV.ToString("#,##0.00")

        'CAMBIO
        objSum = dtTmp3.Compute("Sum(Change)", Nothing)
        sumV = If(IsDBNull(objSum), 0, objSum)
        LblOrdTotalCambio.Text = "Cambio: " & sumV.ToString("#,##0.00")

        'COBRADO
        objSum = dtTmp3.Compute("Sum(Credits)", Nothing)
        sumV = If(IsDBNull(objSum), 0, objSum)
        LblOrdTotalCobrado.Text = "Cobrado: " & sumV.ToString("#,##0.00")

        ' Called before binding so the font and RowTemplate height exist when the rows are
        ' created. Called again after binding because the column-specific widths, formats and
        ' limits can only be set once the bound columns exist.
        FormatoDgvOrder1(DgvOrder1, Color.GreenYellow, 0)
        DgvOrder1.DataSource = dtTmp3
        FormatoDgvOrder1(DgvOrder1, Color.GreenYellow, 0)
        ' AllowUserToAddRows is turned off in FormatoDgvOrder1, so the count has no blank new-row
        ' line and equals the number of imported records.
        LblDgv1Count.Text = DgvOrder1.Rows.Count.ToString
        stpw.Stop()
        ' Milliseconds divided by 1000 gives seconds as a Double. For example, 1234 ms shows as
        ' "1.234".
        LblTimeRead.Text = (stpw.ElapsedMilliseconds / 1000).ToString("##,##0.000")
    End Sub
    ''' <summary>
    ''' Shows in DgvOrder2 only the transaction lines whose PLU begins with 9. These are the same
    ''' lines painted light green elsewhere and left out of the sale sums in FillTotals. The result
    ''' is a copy, like in GetCuentas.
    ''' </summary>
    Public Sub GetPagos()
        If listOrderQ.Count = 0 Then
            Exit Sub
        End If


        DgvOrder2.DataSource = Nothing

        ' LIKE with '9%' matches any PLU text starting with the character 9, for example "9" or
        ' "91234". A PLU of "19" does not match.
        Dim strFiltro As String = "PLU like '9%'"


        Dim foundRows() As DataRow = dtOrderTransactions.Select(strFiltro)

        Dim dtTmp3 As DataTable
        dtTmp3 = dtOrderTransactions.Clone

        Dim row As DataRow
        For Each row In foundRows
            dtTmp3.ImportRow(row)
        Next

        FormatoDgvOrder1(DgvOrder2, Color.LightGreen, 0)
        DgvOrder2.DataSource = dtTmp3
        FormatoDgvOrder1(DgvOrder2, Color.LightGreen, 0)
        LblDgv2Count.Text = DgvOrder2.Rows.Count.ToString
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        CargaOrderQuePosB()
    End Sub

    ''' <summary>
    ''' Loads the order data and fills the grids and totals. With intR = 1 it shows listOrderQ's raw
    ''' lines in DgvOrder1 instead of the parsed records. The elapsed time goes to LblTimeReadOrder,
    ''' which is separate from GetCuentas's LblTimeRead.
    ''' </summary>
    Public Sub CargaOrderQuePosB(Optional intR As Integer = 0)
        Dim stpw As Stopwatch = Stopwatch.StartNew()
        GuardaSettingsDat()
        bolReadOrder = False
        ' mBolCantNeg is copied from the checkbox before LoadOrderQue runs, so the load sees the
        ' current choice.
        mBolCantNeg = ChkNoNeg.Checked


        ' The mBolReadQue flag picks between two paths. When True, the queue is read through
        ' LoadOrderQue. When False, the tables already in memory get their column names adapted
        ' instead.
        If mBolReadQue = True Then
            ' The arguments are the order list index (0 to 9), the trimmed server name, the local
            ' and backup flags, and the picker date as MMddyyyy. The remaining True and False are
            ' passed as they stand.
            bolReadOrder = LoadOrderQue(CboOrder.SelectedIndex,
                                        TxbServerName.Text.Trim,
                                        ChkLocal.Checked,
                                        ChkBK.Checked,
                                        DtpOrder.Value.ToString("MMddyyyy"), True, False)

            ' Each raw line becomes an anonymous object with one property, ListOrderQ. That
            ' property becomes the grid's only column, which FormatoDgvOrder1 sizes to 1050 px
            ' with the Courier New font (font = 1). The grid then holds a List rather than a
            ' DataTable, so the CSV and Compute buttons find no table.
            If intR = 1 Then
                Dim itemsQLS = From order As String In listOrderQ
                               Select New With {.ListOrderQ = order}

                FormatoDgvOrder1(DgvOrder1, Color.GreenYellow, 1)
                DgvOrder1.DataSource = itemsQLS.ToList
                FormatoDgvOrder1(DgvOrder1, Color.GreenYellow, 1)
                LblDgv1Count.Text = DgvOrder1.Rows.Count.ToString
            Else
                ' Binds the full order table and then the full transaction table, unfiltered;
                ' FillTotals below reads the same tables.
                GetOrderRecords()
                GetTransRecords()
            End If

            ' FillTotals runs only after a successful load, so a failed read leaves the previous
            ' totals on screen.
            If bolReadOrder Then
                FillTotals()
            End If

        Else

            ' Each rename runs only if the old name exists, so calling this again is harmless.
            ' After the renames the table carries the names that FillTotals, the Compute
            ' expressions and FormatoDgvOrder1 look up, such as Charges, Tax, Order and Date.
            If dtOrderRecs.Columns.Contains("Folio") Then
                dtOrderRecs.Columns("Folio").ColumnName = "Folio10"
            End If

            If dtOrderRecs.Columns.Contains("Cuenta") Then
                dtOrderRecs.Columns("Cuenta").ColumnName = "Order"
            End If

            If dtOrderRecs.Columns.Contains("Fecha") Then
                dtOrderRecs.Columns("Fecha").ColumnName = "Date"
            End If

            If dtOrderRecs.Columns.Contains("SubTotal") Then
                dtOrderRecs.Columns("SubTotal").ColumnName = "Charges"
            End If

            If dtOrderRecs.Columns.Contains("Iva") Then
                dtOrderRecs.Columns("Iva").ColumnName = "Tax"
            End If

            ' SetOrdinal(0) moves Pointer to the first column, so it is shown first in DgvOrder1.
            ' DgvOrder1_RowEnter reads that column by name.
            If dtOrderRecs.Columns.Contains("Pointer") Then
                dtOrderRecs.Columns("Pointer").SetOrdinal(0)
            End If

            ' Totals are filled only when there are records. An empty table leaves the labels as
            ' they were.
            If dtOrderRecs.Rows.Count > 0 Then

                FillTotals()
            End If
        End If

        stpw.Stop()
        LblTimeReadOrder.Text = (stpw.ElapsedMilliseconds / 1000).ToString("##,##0.000")
    End Sub
#End Region

#Region "Checkboxes & Buttons"
    ''' <summary>
    ''' The date picker is only editable while the backup box is checked; its value is still saved
    ''' and passed either way.
    ''' </summary>
    Private Sub ChkBK_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkBK.CheckedChanged
        If ChkBK.Checked Then
            DtpOrder.Enabled = True
        Else
            DtpOrder.Enabled = False
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Show opens the order window without blocking, so this form stays usable. The catalog
        ' window below uses ShowDialog and blocks until it closes.
        Dim orderfrm As New NQueOrderQue
        orderfrm.Show()
    End Sub

    Private Sub BtnCatPOSB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCatPOSB.Click
        Dim catpsb As New CatPOSB
        catpsb.ShowDialog()
    End Sub
#End Region

    ''' <summary>
    ''' Takes a 1-based start position and a length. For example, GetOrdDat("ABCDEF", 2, 3) returns
    ''' "BCD". Substring throws if the range runs past the end of the string. The function has no
    ''' declared return type, so the result comes back as Object.
    ''' </summary>
    Public Function GetOrdDat(str As String, intLoc As Integer, intLen As Integer)
        Return str.Substring(intLoc - 1, intLen)
    End Function

    ''' <summary>
    ''' Applies one look to any grid: font, read-only, full-row selection, borders, row and header
    ''' sizes, the alternating row color passed in, and per-column limits, widths, alignment and
    ''' number formats chosen by column name. Each column step checks the name first, so the same
    ''' call fits the order grid, the transaction grid and the raw-line list. Any exception ends the
    ''' call at that step without a message.
    ''' </summary>
    Public Sub FormatoDgvOrder1(dgv1 As DataGridView, colColor As Color, Optional ByVal font As Integer = 0)
        Try
            ' Font 1 selects Courier New, used for the raw-line lists. Any other value selects
            ' Consolas.
            Select Case font
                Case 1
                    dgv1.Font = New Font("Courier New", 8, FontStyle.Regular)
                Case Else
                    dgv1.Font = New Font("Consolas", 8, FontStyle.Regular)
            End Select

            ' Each call makes the grid and its row template read-only whatever bolEdit holds. Only
            ' BtnEdit_Click is shown lifting this, so rebinding a grid locks it again.
            dgv1.ReadOnly = True
            dgv1.AllowUserToAddRows = False
            dgv1.AllowUserToDeleteRows = False
            dgv1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            dgv1.AllowUserToResizeColumns = True
            dgv1.AllowUserToResizeRows = False

            '        ########################################################################
            dgv1.AdvancedCellBorderStyle.Left = DataGridViewAdvancedCellBorderStyle.Single
            dgv1.AdvancedCellBorderStyle.Right = DataGridViewAdvancedCellBorderStyle.Single
            dgv1.AdvancedCellBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
            dgv1.AdvancedCellBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
            '        ########################################################################


            dgv1.RowTemplate.ReadOnly = True

            dgv1.RowTemplate.Height = dgv1.Font.Height + 4 ' Mono draws no cell text in less than the line + 4 px
            dgv1.RowTemplate.Resizable = DataGridViewTriState.False

            dgv1.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv1.ColumnHeadersHeight = 20
            dgv1.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            dgv1.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Sunken

            dgv1.ColumnHeadersVisible = True
            dgv1.RowHeadersVisible = False

            ' Only alternating rows get the color passed in; the other rows keep the grid's
            ' default background.
            Dim dgvCellStyle As New DataGridViewCellStyle
            dgvCellStyle.BackColor = colColor
            dgv1.AlternatingRowsDefaultCellStyle = dgvCellStyle

            ' MaxInputLength caps how many characters can be typed into a cell once the grid is
            ' made editable. The CType fails if a column with that name is not a text box column.
            If dgv1.Columns.Contains("RecPointer") Then
                CType(dgv1.Columns("RecPointer"), DataGridViewTextBoxColumn).MaxInputLength = 4
            End If
            If dgv1.Columns.Contains("Time") Then
                CType(dgv1.Columns("Time"), DataGridViewTextBoxColumn).MaxInputLength = 4
            End If
            If dgv1.Columns.Contains("Date") Then
                CType(dgv1.Columns("Date"), DataGridViewTextBoxColumn).MaxInputLength = 6
            End If
            If dgv1.Columns.Contains("TimeM") Then
                CType(dgv1.Columns("TimeM"), DataGridViewTextBoxColumn).MaxInputLength = 6
            End If
            If dgv1.Columns.Contains("DateM") Then
                CType(dgv1.Columns("DateM"), DataGridViewTextBoxColumn).MaxInputLength = 4
            End If
            If dgv1.Columns.Contains("RecPointerExt") Then
                CType(dgv1.Columns("RecPointerExt"), DataGridViewTextBoxColumn).MaxInputLength = 1
            End If
            If dgv1.Columns.Contains("Terminal") Then
                CType(dgv1.Columns("Terminal"), DataGridViewTextBoxColumn).MaxInputLength = 2
            End If
            If dgv1.Columns.Contains("OrderSegmentCounter") Then
                CType(dgv1.Columns("OrderSegmentCounter"), DataGridViewTextBoxColumn).MaxInputLength = 2
            End If
            If dgv1.Columns.Contains("Order") Then
                CType(dgv1.Columns("Order"), DataGridViewTextBoxColumn).MaxInputLength = 6
            End If
            If dgv1.Columns.Contains("Client") Then
                CType(dgv1.Columns("Client"), DataGridViewTextBoxColumn).MaxInputLength = 8
            End If
            If dgv1.Columns.Contains("Guests") Then
                CType(dgv1.Columns("Guests"), DataGridViewTextBoxColumn).MaxInputLength = 2
            End If
            If dgv1.Columns.Contains("DiscFlag") Then
                CType(dgv1.Columns("DiscFlag"), DataGridViewTextBoxColumn).MaxInputLength = 1
            End If
            If dgv1.Columns.Contains("Checks") Then
                CType(dgv1.Columns("Checks"), DataGridViewTextBoxColumn).MaxInputLength = 1
            End If
            If dgv1.Columns.Contains("ServerName") Then
                CType(dgv1.Columns("ServerName"), DataGridViewTextBoxColumn).MaxInputLength = 8
            End If
            If dgv1.Columns.Contains("Tendered") Then
                CType(dgv1.Columns("Tendered"), DataGridViewTextBoxColumn).MaxInputLength = 1
            End If
            If dgv1.Columns.Contains("Charges") Then
                CType(dgv1.Columns("Charges"), DataGridViewTextBoxColumn).MaxInputLength = 8
            End If
            If dgv1.Columns.Contains("Tax") Then
                CType(dgv1.Columns("Tax"), DataGridViewTextBoxColumn).MaxInputLength = 8
            End If
            If dgv1.Columns.Contains("Credits") Then
                CType(dgv1.Columns("Credits"), DataGridViewTextBoxColumn).MaxInputLength = 8
            End If
            If dgv1.Columns.Contains("Change") Then
                CType(dgv1.Columns("Change"), DataGridViewTextBoxColumn).MaxInputLength = 8
            End If
            If dgv1.Columns.Contains("PrimaryServer") Then
                CType(dgv1.Columns("PrimaryServer"), DataGridViewTextBoxColumn).MaxInputLength = 4
            End If
            If dgv1.Columns.Contains("Cashier") Then
                CType(dgv1.Columns("Cashier"), DataGridViewTextBoxColumn).MaxInputLength = 4
            End If
            If dgv1.Columns.Contains("Folio40") Then
                CType(dgv1.Columns("Folio40"), DataGridViewTextBoxColumn).MaxInputLength = 6
            End If
            If dgv1.Columns.Contains("TransferSt") Then
                CType(dgv1.Columns("TransferSt"), DataGridViewTextBoxColumn).MaxInputLength = 1
            End If
            If dgv1.Columns.Contains("TransferOrder") Then
                CType(dgv1.Columns("TransferOrder"), DataGridViewTextBoxColumn).MaxInputLength = 6
            End If
            If dgv1.Columns.Contains("1stTransPointer") Then
                CType(dgv1.Columns("1stTransPointer"), DataGridViewTextBoxColumn).MaxInputLength = 5
            End If
            If dgv1.Columns.Contains("LastTransPointer") Then
                CType(dgv1.Columns("LastTransPointer"), DataGridViewTextBoxColumn).MaxInputLength = 5
            End If
            If dgv1.Columns.Contains("TimeTender") Then
                CType(dgv1.Columns("TimeTender"), DataGridViewTextBoxColumn).MaxInputLength = 4
            End If
            If dgv1.Columns.Contains("Check") Then
                CType(dgv1.Columns("Check"), DataGridViewTextBoxColumn).MaxInputLength = 1
            End If
            If dgv1.Columns.Contains("Quantity") Then
                CType(dgv1.Columns("Quantity"), DataGridViewTextBoxColumn).MaxInputLength = 4
            End If
            If dgv1.Columns.Contains("Void") Then
                CType(dgv1.Columns("Void"), DataGridViewTextBoxColumn).MaxInputLength = 1
            End If
            If dgv1.Columns.Contains("PLU") Then
                CType(dgv1.Columns("PLU"), DataGridViewTextBoxColumn).MaxInputLength = 5
            End If
            If dgv1.Columns.Contains("ItemDesc") Then
                CType(dgv1.Columns("ItemDesc"), DataGridViewTextBoxColumn).MaxInputLength = 8
            End If
            If dgv1.Columns.Contains("Open") Then
                CType(dgv1.Columns("Open"), DataGridViewTextBoxColumn).MaxInputLength = 1
            End If
            If dgv1.Columns.Contains("DiscCodeinProc") Then
                CType(dgv1.Columns("DiscCodeinProc"), DataGridViewTextBoxColumn).MaxInputLength = 1
            End If
            If dgv1.Columns.Contains("DiscCode") Then
                CType(dgv1.Columns("DiscCode"), DataGridViewTextBoxColumn).MaxInputLength = 1
            End If
            If dgv1.Columns.Contains("TenderCode") Then
                CType(dgv1.Columns("TenderCode"), DataGridViewTextBoxColumn).MaxInputLength = 1
            End If
            If dgv1.Columns.Contains("ModDesc") Then
                CType(dgv1.Columns("ModDesc"), DataGridViewTextBoxColumn).MaxInputLength = 24
            End If
            If dgv1.Columns.Contains("Amount") Then
                CType(dgv1.Columns("Amount"), DataGridViewTextBoxColumn).MaxInputLength = 8
            End If
            If dgv1.Columns.Contains("Tip") Then
                CType(dgv1.Columns("Tip"), DataGridViewTextBoxColumn).MaxInputLength = 8
            End If
            If dgv1.Columns.Contains("TaxCode") Then
                CType(dgv1.Columns("TaxCode"), DataGridViewTextBoxColumn).MaxInputLength = 1
            End If
            If dgv1.Columns.Contains("PriServer") Then
                CType(dgv1.Columns("PriServer"), DataGridViewTextBoxColumn).MaxInputLength = 4
            End If
            If dgv1.Columns.Contains("CurrentServer") Then
                CType(dgv1.Columns("CurrentServer"), DataGridViewTextBoxColumn).MaxInputLength = 4
            End If
            If dgv1.Columns.Contains("DeptCode") Then
                CType(dgv1.Columns("DeptCode"), DataGridViewTextBoxColumn).MaxInputLength = 4
            End If
            If dgv1.Columns.Contains("VoidSvr") Then
                CType(dgv1.Columns("VoidSvr"), DataGridViewTextBoxColumn).MaxInputLength = 4
            End If
            If dgv1.Columns.Contains("Percent") Then
                CType(dgv1.Columns("Percent"), DataGridViewTextBoxColumn).MaxInputLength = 5
            End If
            If dgv1.Columns.Contains("Name") Then
                CType(dgv1.Columns("Name"), DataGridViewTextBoxColumn).MaxInputLength = 10
            End If
            If dgv1.Columns.Contains("Sale") Then
                CType(dgv1.Columns("Sale"), DataGridViewTextBoxColumn).MaxInputLength = 10
            End If
            If dgv1.Columns.Contains("Count") Then
                CType(dgv1.Columns("Count"), DataGridViewTextBoxColumn).MaxInputLength = 3
            End If
            If dgv1.Columns.Contains("St") Then
                CType(dgv1.Columns("St"), DataGridViewTextBoxColumn).MaxInputLength = 1
            End If
            If dgv1.Columns.Contains("Location") Then
                CType(dgv1.Columns("Location"), DataGridViewTextBoxColumn).MaxInputLength = 1
            End If
            If dgv1.Columns.Contains("ModifiedTrans") Then
                CType(dgv1.Columns("ModifiedTrans"), DataGridViewTextBoxColumn).MaxInputLength = 3
            End If
            If dgv1.Columns.Contains("CurrentTrans") Then
                CType(dgv1.Columns("CurrentTrans"), DataGridViewTextBoxColumn).MaxInputLength = 3
            End If
            If dgv1.Columns.Contains("AddedTrans") Then
                CType(dgv1.Columns("AddedTrans"), DataGridViewTextBoxColumn).MaxInputLength = 3
            End If
            If dgv1.Columns.Contains("NewDay") Then
                CType(dgv1.Columns("NewDay"), DataGridViewTextBoxColumn).MaxInputLength = 1
            End If
            If dgv1.Columns.Contains("ScaledItem") Then
                CType(dgv1.Columns("ScaledItem"), DataGridViewTextBoxColumn).MaxInputLength = 1
            End If
            If dgv1.Columns.Contains("DisplayStatus") Then
                CType(dgv1.Columns("DisplayStatus"), DataGridViewTextBoxColumn).MaxInputLength = 1
            End If
            If dgv1.Columns.Contains("TransferAccount") Then
                CType(dgv1.Columns("TransferAccount"), DataGridViewTextBoxColumn).MaxInputLength = 6
            End If
            If dgv1.Columns.Contains("TypeVoid") Then
                CType(dgv1.Columns("TypeVoid"), DataGridViewTextBoxColumn).MaxInputLength = 1
            End If
            If dgv1.Columns.Contains("ArchivalIndicator") Then
                CType(dgv1.Columns("ArchivalIndicator"), DataGridViewTextBoxColumn).MaxInputLength = 1
            End If
            If dgv1.Columns.Contains("ModifiedIndicator") Then
                CType(dgv1.Columns("ModifiedIndicator"), DataGridViewTextBoxColumn).MaxInputLength = 1
            End If
            If dgv1.Columns.Contains("AmountUndiscounted") Then
                CType(dgv1.Columns("AmountUndiscounted"), DataGridViewTextBoxColumn).MaxInputLength = 8
            End If
            If dgv1.Columns.Contains("Pointer") Then
                CType(dgv1.Columns("Pointer"), DataGridViewTextBoxColumn).MaxInputLength = 5
            End If
            If dgv1.Columns.Contains("UPC") Then
                CType(dgv1.Columns("UPC"), DataGridViewTextBoxColumn).MaxInputLength = 12
            End If
            If dgv1.Columns.Contains("UPCDesc") Then
                CType(dgv1.Columns("UPCDesc"), DataGridViewTextBoxColumn).MaxInputLength = 12
            End If
            If dgv1.Columns.Contains("ListOrderQ") Then
                CType(dgv1.Columns("ListOrderQ"), DataGridViewTextBoxColumn).MaxInputLength = 128
            End If
            ' Widths are in pixels and apply only to columns present in the bound source. The
            ' ColumnWidthChanged handlers show live widths in Label2 for comparison.
            If dgv1.Columns.Contains("Pointer") Then
                dgv1.Columns("Pointer").Width = 40
            End If
            If dgv1.Columns.Contains("RecPointer") Then
                dgv1.Columns("RecPointer").Width = 33
            End If
            If dgv1.Columns.Contains("Time") Then
                dgv1.Columns("Time").Width = 33
            End If
            If dgv1.Columns.Contains("Date") Then
                dgv1.Columns("Date").Width = 45
            End If
            If dgv1.Columns.Contains("TimeM") Then
                dgv1.Columns("TimeM").Width = 45
            End If
            If dgv1.Columns.Contains("DateM") Then
                dgv1.Columns("DateM").Width = 33
            End If
            If dgv1.Columns.Contains("RecPointerExt") Then
                dgv1.Columns("RecPointerExt").Width = 16
            End If
            If dgv1.Columns.Contains("Terminal") Then
                dgv1.Columns("Terminal").Width = 21
            End If
            If dgv1.Columns.Contains("Order") Then
                dgv1.Columns("Order").Width = 45
            End If
            If dgv1.Columns.Contains("OrderSegmentCounter") Then
                dgv1.Columns("OrderSegmentCounter").Width = 21
            End If
            If dgv1.Columns.Contains("Guests") Then
                dgv1.Columns("Guests").Width = 21
            End If
            If dgv1.Columns.Contains("Checks") Then
                dgv1.Columns("Checks").Width = 16
            End If
            If dgv1.Columns.Contains("DiscFlag") Then
                dgv1.Columns("DiscFlag").Width = 16
            End If
            If dgv1.Columns.Contains("NewOrderFlag") Then
                dgv1.Columns("NewOrderFlag").Width = 16
            End If
            If dgv1.Columns.Contains("ServerClass") Then
                dgv1.Columns("ServerClass").Width = 16
            End If
            If dgv1.Columns.Contains("OrderHeaderMod") Then
                dgv1.Columns("OrderHeaderMod").Width = 16
            End If
            If dgv1.Columns.Contains("DrwrAccessCnt") Then
                dgv1.Columns("DrwrAccessCnt").Width = 16
            End If
            If dgv1.Columns.Contains("ServerName") Then
                dgv1.Columns("ServerName").Width = 45
            End If
            If dgv1.Columns.Contains("Tendered") Then
                dgv1.Columns("Tendered").Width = 16
            End If
            If dgv1.Columns.Contains("Charges") Then
                dgv1.Columns("Charges").Width = 66
            End If
            If dgv1.Columns.Contains("Tax") Then
                dgv1.Columns("Tax").Width = 60
            End If
            If dgv1.Columns.Contains("Credits") Then
                dgv1.Columns("Credits").Width = 68
            End If
            If dgv1.Columns.Contains("Change") Then
                dgv1.Columns("Change").Width = 68
            End If
            If dgv1.Columns.Contains("TaxAllOvrdFlag") Then
                dgv1.Columns("TaxAllOvrdFlag").Width = 16
            End If
            If dgv1.Columns.Contains("ChargedToHouseFlag") Then
                dgv1.Columns("ChargedToHouseFlag").Width = 16
            End If
            If dgv1.Columns.Contains("PrimaryServer") Then
                dgv1.Columns("PrimaryServer").Width = 33
            End If
            If dgv1.Columns.Contains("Cashier") Then
                dgv1.Columns("Cashier").Width = 33
            End If
            If dgv1.Columns.Contains("Folio40") Then
                dgv1.Columns("Folio40").Width = 33
            End If
            If dgv1.Columns.Contains("TransferSt") Then
                dgv1.Columns("TransferSt").Width = 16
            End If
            If dgv1.Columns.Contains("TransferOrder") Then
                dgv1.Columns("TransferOrder").Width = 45
            End If
            If dgv1.Columns.Contains("1stTransPointer") Then
                dgv1.Columns("1stTransPointer").Width = 40
            End If
            If dgv1.Columns.Contains("LastTransPointer") Then
                dgv1.Columns("LastTransPointer").Width = 40
            End If
            If dgv1.Columns.Contains("DeptCode") Then
                dgv1.Columns("DeptCode").Width = 33
            End If
            If dgv1.Columns.Contains("TimeTender") Then
                dgv1.Columns("TimeTender").Width = 33
            End If
            If dgv1.Columns.Contains("DiscountCode") Then
                dgv1.Columns("DiscountCode").Width = 16
            End If
            If dgv1.Columns.Contains("DiscCodeinProc") Then
                dgv1.Columns("DiscCodeinProc").Width = 16
            End If
            If dgv1.Columns.Contains("DayPartCode") Then
                dgv1.Columns("DayPartCode").Width = 16
            End If
            If dgv1.Columns.Contains("Check") Then
                dgv1.Columns("Check").Width = 16
            End If
            If dgv1.Columns.Contains("Client") Then
                dgv1.Columns("Client").Width = 58
            End If
            If dgv1.Columns.Contains("Quantity") Then
                dgv1.Columns("Quantity").Width = 40
            End If
            If dgv1.Columns.Contains("Void") Then
                dgv1.Columns("Void").Width = 16
            End If
            If dgv1.Columns.Contains("PLU") Then
                dgv1.Columns("PLU").Width = 40
            End If
            If dgv1.Columns.Contains("ItemDesc") Then
                dgv1.Columns("ItemDesc").Width = 60
            End If
            If dgv1.Columns.Contains("Open") Then
                dgv1.Columns("Open").Width = 16
            End If
            If dgv1.Columns.Contains("DiscCode") Then
                dgv1.Columns("DiscCode").Width = 16
            End If
            If dgv1.Columns.Contains("TenderCode") Then
                dgv1.Columns("TenderCode").Width = 16
            End If
            If dgv1.Columns.Contains("ModDesc") Then
                dgv1.Columns("ModDesc").Width = 154
            End If
            If dgv1.Columns.Contains("Amount") Then
                dgv1.Columns("Amount").Width = 68
            End If
            If dgv1.Columns.Contains("Tip") Then
                dgv1.Columns("Tip").Width = 54
            End If
            If dgv1.Columns.Contains("TaxCode") Then
                dgv1.Columns("TaxCode").Width = 16
            End If
            If dgv1.Columns.Contains("PriServer") Then
                dgv1.Columns("PriServer").Width = 33
            End If
            If dgv1.Columns.Contains("CurrentServer") Then
                dgv1.Columns("CurrentServer").Width = 33
            End If
            If dgv1.Columns.Contains("VoidSvr") Then
                dgv1.Columns("VoidSvr").Width = 40
            End If
            If dgv1.Columns.Contains("Percent") Then
                dgv1.Columns("Percent").Width = 60
            End If
            If dgv1.Columns.Contains("Name") Then
                dgv1.Columns("Name").Width = 161
            End If
            If dgv1.Columns.Contains("Sale") Then
                dgv1.Columns("Sale").Width = 70
            End If
            If dgv1.Columns.Contains("Count") Then
                dgv1.Columns("Count").Width = 45
            End If
            If dgv1.Columns.Contains("St") Then
                dgv1.Columns("St").Width = 16
            End If
            If dgv1.Columns.Contains("ModifiedTrans") Then
                dgv1.Columns("ModifiedTrans").Width = 27
            End If
            If dgv1.Columns.Contains("CurrentTrans") Then
                dgv1.Columns("CurrentTrans").Width = 27
            End If
            If dgv1.Columns.Contains("AddedTrans") Then
                dgv1.Columns("AddedTrans").Width = 27
            End If
            If dgv1.Columns.Contains("Location") Then
                dgv1.Columns("Location").Width = 16
            End If
            If dgv1.Columns.Contains("NewDay") Then
                dgv1.Columns("NewDay").Width = 16
            End If
            If dgv1.Columns.Contains("DisplayStatus") Then
                dgv1.Columns("DisplayStatus").Width = 16
            End If
            If dgv1.Columns.Contains("TransferAccount") Then
                dgv1.Columns("TransferAccount").Width = 45
            End If
            If dgv1.Columns.Contains("TypeVoid") Then
                dgv1.Columns("TypeVoid").Width = 16
            End If
            If dgv1.Columns.Contains("ArchivalIndicator") Then
                dgv1.Columns("ArchivalIndicator").Width = 16
            End If
            If dgv1.Columns.Contains("ModifiedIndicator") Then
                dgv1.Columns("ModifiedIndicator").Width = 16
            End If
            If dgv1.Columns.Contains("AmountUndiscounted") Then
                dgv1.Columns("AmountUndiscounted").Width = 55
            End If
            If dgv1.Columns.Contains("ScaledItem") Then
                dgv1.Columns("ScaledItem").Width = 16
            End If
            If dgv1.Columns.Contains("TwoDigLocation") Then
                dgv1.Columns("TwoDigLocation").Width = 21
            End If
            If dgv1.Columns.Contains("ListOrderQ") Then
                dgv1.Columns("ListOrderQ").Width = 1050
            End If
            If dgv1.Columns.Contains("ListQ") Then
                dgv1.Columns("ListQ").Width = 1050
            End If
            If dgv1.Columns.Contains("Folio10") Then
                dgv1.Columns("Folio10").Width = 45
            End If
            If dgv1.Columns.Contains("UPC") Then
                dgv1.Columns("UPC").Width = 85
            End If
            If dgv1.Columns.Contains("UPCDesc") Then
                dgv1.Columns("UPCDesc").Width = 85
            End If
            ' Money, count and pointer columns are right-aligned so their digits line up in the
            ' fixed-width font.
            If dgv1.Columns.Contains("Percent") Then
                dgv1.Columns("Percent").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If

            If dgv1.Columns.Contains("Amount") Then
                dgv1.Columns("Amount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If

            If dgv1.Columns.Contains("Tip") Then
                dgv1.Columns("Tip").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
            If dgv1.Columns.Contains("Quantity") Then
                dgv1.Columns("Quantity").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
            If dgv1.Columns.Contains("Sale") Then
                dgv1.Columns("Sale").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
            If dgv1.Columns.Contains("Count") Then
                dgv1.Columns("Count").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If

            If dgv1.Columns.Contains("Charges") Then
                dgv1.Columns("Charges").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
            If dgv1.Columns.Contains("Tax") Then
                dgv1.Columns("Tax").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
            If dgv1.Columns.Contains("Credits") Then
                dgv1.Columns("Credits").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
            If dgv1.Columns.Contains("Change") Then
                dgv1.Columns("Change").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
            If dgv1.Columns.Contains("Folio40") Then
                dgv1.Columns("Folio40").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
            If dgv1.Columns.Contains("Checks") Then
                dgv1.Columns("Checks").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
            If dgv1.Columns.Contains("Terminal") Then
                dgv1.Columns("Terminal").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
            If dgv1.Columns.Contains("ModifiedTrans") Then
                dgv1.Columns("ModifiedTrans").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
            If dgv1.Columns.Contains("CurrentTrans") Then
                dgv1.Columns("CurrentTrans").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
            If dgv1.Columns.Contains("AddedTrans") Then
                dgv1.Columns("AddedTrans").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
            If dgv1.Columns.Contains("Tendered") Then
                dgv1.Columns("Tendered").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
            If dgv1.Columns.Contains("Guests") Then
                dgv1.Columns("Guests").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
            If dgv1.Columns.Contains("PrimaryServer") Then
                dgv1.Columns("PrimaryServer").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
            If dgv1.Columns.Contains("1stTransPointer") Then
                dgv1.Columns("1stTransPointer").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
            If dgv1.Columns.Contains("LastTransPointer") Then
                dgv1.Columns("LastTransPointer").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If

            If dgv1.Columns.Contains("RecPointer") Then
                dgv1.Columns("RecPointer").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
            If dgv1.Columns.Contains("AmountUndiscounted") Then
                dgv1.Columns("AmountUndiscounted").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
            If dgv1.Columns.Contains("Pointer") Then
                dgv1.Columns("Pointer").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
            '###########

            If dgv1.Columns.Contains("Percent") Then
                ' P2 multiplies by 100 and adds the percent sign under the current culture. For
                ' example, 0.125 is shown as 12.50 % in an English culture.
                dgv1.Columns("Percent").DefaultCellStyle.Format = "P2"
            End If
            If dgv1.Columns.Contains("Amount") Then
                ' N2 shows two decimals with group separators under the current culture, for
                ' example 1234.5 as 1,234.50. Only the display changes, not the stored value.
                dgv1.Columns("Amount").DefaultCellStyle.Format = "N2"
            End If
            If dgv1.Columns.Contains("Tip") Then
                dgv1.Columns("Tip").DefaultCellStyle.Format = "N2"
            End If
            If dgv1.Columns.Contains("Quantity") Then
                dgv1.Columns("Quantity").DefaultCellStyle.Format = "N2"
            End If
            If dgv1.Columns.Contains("Sale") Then
                dgv1.Columns("Sale").DefaultCellStyle.Format = "N2"
            End If
            If dgv1.Columns.Contains("Charges") Then
                dgv1.Columns("Charges").DefaultCellStyle.Format = "N2"
            End If
            If dgv1.Columns.Contains("Tax") Then
                dgv1.Columns("Tax").DefaultCellStyle.Format = "N2"
            End If
            If dgv1.Columns.Contains("Credits") Then
                dgv1.Columns("Credits").DefaultCellStyle.Format = "N2"
            End If
            If dgv1.Columns.Contains("Change") Then
                dgv1.Columns("Change").DefaultCellStyle.Format = "N2"
            End If
            If dgv1.Columns.Contains("AmountUndiscounted") Then
                dgv1.Columns("AmountUndiscounted").DefaultCellStyle.Format = "N2"
            End If

            ' With the filter box checked, the record pointer columns are hidden. That happens
            ' only at format time, so ticking the box takes effect on the next load or query.
            If ChkFilter.Checked Then
                If dgv1.Columns.Contains("RecPointer") Then
                    dgv1.Columns("RecPointer").Visible = False
                End If
                If dgv1.Columns.Contains("RecPointerExt") Then
                    dgv1.Columns("RecPointerExt").Visible = False
                End If
                ' The grids are compared by Name, so Time and Date are hidden only in the
                ' transaction grid. The order grid keeps them.
                If dgv1.Name = DgvOrder2.Name Then
                    If dgv1.Columns.Contains("Time") Then
                        dgv1.Columns("Time").Visible = False
                    End If

                    If dgv1.Columns.Contains("Date") Then
                        dgv1.Columns("Date").Visible = False
                    End If
                End If
                ' UPC columns follow ChkUPC, but only while ChkFilter is checked. Otherwise they
                ' keep whatever visibility they already had.
                If dgv1.Columns.Contains("UPC") Then
                    dgv1.Columns("UPC").Visible = ChkUPC.Checked
                End If
                If dgv1.Columns.Contains("UPCDesc") Then
                    dgv1.Columns("UPCDesc").Visible = ChkUPC.Checked
                End If
            End If

            ' These names come from the adapted (non-queue) tables and are given narrow fixed
            ' widths.
            If dgv1.Columns.Contains("F") Then
                dgv1.Columns("F").Width = 16
            End If
            If dgv1.Columns.Contains("A") Then
                dgv1.Columns("A").Width = 16
            End If
            If dgv1.Columns.Contains("HoraC") Then
                dgv1.Columns("HoraC").Width = 33
            End If

            If dgv1.Columns.Contains("Total") Then
                dgv1.Columns("Total").Width = 68
            End If
            If dgv1.Columns.Contains("Total") Then
                dgv1.Columns("Total").DefaultCellStyle.Format = "N2"
            End If
            If dgv1.Columns.Contains("Total") Then
                dgv1.Columns("Total").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If

            ' Clears the selection that binding creates, so no row starts highlighted.
            ' DgvOrder1_RowEnter also checks for a selection before loading transactions.
            dgv1.ClearSelection()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Clicking a header appends the column name to the record query text. For example, "Void = 'V'
    ''' AND" followed by a click on PLU becomes "Void = 'V' AND PLU".
    ''' </summary>
    Private Sub DgvOrder1_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DgvOrder1.ColumnHeaderMouseClick
        Dim intColumnIndex As Integer = e.ColumnIndex
        Dim strColumnName As String = DgvOrder1.Columns(intColumnIndex).Name
        TxbQryRecs.Text = TxbQryRecs.Text & " " & strColumnName
        ' A start past the end is clamped by the text box, so the caret lands after the appended
        ' name, ready for more typing.
        TxbQryRecs.Select(TxbQryRecs.Text.Length + 1, 1)
    End Sub

    ''' <summary>
    ''' Shows the resized column as name and width, for example "Tax - 60".
    ''' </summary>
    Private Sub DgvOrder1_ColumnWidthChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles DgvOrder1.ColumnWidthChanged
        Label2.Text = e.Column.Name & " - " & e.Column.Width.ToString
    End Sub

    Private Sub BtnCuentas_Click(sender As Object, e As EventArgs) Handles BtnCuentas.Click
        GetCuentas()
    End Sub

    Private Sub Button3_Click_1(sender As Object, e As EventArgs) Handles Button3.Click
        ReadPOSB("0")
    End Sub

    Private Sub BtnTransRecord_Click(sender As Object, e As EventArgs) Handles BtnTransRecord.Click
        GetTransRecords()
    End Sub

#Region "Settings"
    Private Sub DgvOrder1_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DgvOrder1.CellClick

    End Sub

    ''' <summary>
    ''' When local is checked the server name box is disabled. Its text is still saved and passed to
    ''' LoadOrderQue.
    ''' </summary>
    Private Sub ChkLocal_CheckedChanged(sender As Object, e As EventArgs) Handles ChkLocal.CheckedChanged
        If ChkLocal.Checked Then
            TxbServerName.Enabled = False
        Else
            TxbServerName.Enabled = True
        End If
    End Sub
#End Region

    Private Sub BtnOrderRecord_Click(sender As Object, e As EventArgs) Handles BtnOrderRecord.Click
        GetOrderRecords()
    End Sub

    ''' <summary>
    ''' Fills DgvOrder2 with the transaction lines of one order. strRec is compared as text with
    ''' LastTransPointer, so leading zeros and width must match exactly. DgvOrder1_RowEnter passes
    ''' the selected row's Pointer value.
    ''' </summary>
    Public Sub LoadCtaTrans(strRec As String)
        DgvOrder2.DataSource = Nothing

        Dim strFiltro As String = "LastTransPointer = '" & strRec & "'"
        Dim foundRows() As DataRow = dtOrderTransactions.Select(strFiltro)

        Dim dtTmp3 As DataTable
        ' The lines are copied into a clone so sorting or editing in the grid leaves
        ' dtOrderTransactions unchanged.
        dtTmp3 = dtOrderTransactions.Clone

        Dim row As DataRow
        For Each row In foundRows
            dtTmp3.ImportRow(row)
        Next

        FormatoDgvOrder1(DgvOrder2, Color.Cyan, 0)
        DgvOrder2.DataSource = dtTmp3
        FormatoDgvOrder1(DgvOrder2, Color.Cyan, 0)

        ' Row colors must be set after binding and formatting because the cells exist only then. A
        ' void mark wins: a voided line is yellow even when its PLU starts with 9. The "Plu"
        ' lookup finds the PLU column because the grid looks up column names without regard to
        ' case.
        For i = 0 To DgvOrder2.Rows.Count - 1 Step 1
            If DgvOrder2.Rows(i).Cells("Void").Value = "V" Then
                For j = 0 To DgvOrder2.Rows(i).Cells.Count - 1 Step 1
                    DgvOrder2.Rows(i).Cells(j).Style.BackColor = Color.Yellow
                Next
            Else
                ' Lines whose PLU starts with 9 are light green, the same rows GetPagos selects.
                If DgvOrder2.Rows(i).Cells("Plu").Value.ToString.StartsWith("9") Then
                    For j = 0 To DgvOrder2.Rows(i).Cells.Count - 1 Step 1
                        DgvOrder2.Rows(i).Cells(j).Style.BackColor = Color.LightGreen
                    Next
                End If
            End If
        Next

        LblDgv2Count.Text = DgvOrder2.Rows.Count.ToString
    End Sub

    ''' <summary>
    ''' Clicking a transaction line shows its raw line from listOrderQ in TxbRc2. Header clicks have
    ''' RowIndex -1 and are ignored.
    ''' </summary>
    Private Sub DgvOrder2_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DgvOrder2.CellClick
        If e.RowIndex < 0 Then
            Exit Sub
        End If

        ' The pointer is read from the first cell, so it depends on the transaction table's column
        ' order rather than on a column name.
        Dim strPointer As String = DgvOrder2.Rows(e.RowIndex).Cells(0).Value

        If IsDBNull(strPointer) Then
            Exit Sub
        End If

        ' Pointers are 1-based while listOrderQ is 0-based. A pointer of "00012" becomes 12 and
        ' reads element 11.
        TxbRc2.Text = listOrderQ(CDbl(strPointer) - 1)
    End Sub

    Private Sub DgvOrder2_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DgvOrder2.ColumnHeaderMouseClick
        Dim intColumnIndex As Integer = e.ColumnIndex
        Dim strColumnName As String = DgvOrder2.Columns(intColumnIndex).Name
        TxbQryTrans.Text = TxbQryTrans.Text & " " & strColumnName
        TxbQryTrans.Select(TxbQryTrans.Text.Length + 1, 1)
    End Sub

    Private Sub DgvOrder2_ColumnWidthChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles DgvOrder2.ColumnWidthChanged
        Label2.Text = e.Column.Name & " - " & e.Column.Width
    End Sub

    Private Sub BtnDGV1ToCSV_Click(sender As Object, e As EventArgs) Handles BtnDGV1ToCSV.Click
        ' TryCast gives Nothing when the grid holds a raw-line List instead of a DataTable. The
        ' file DGV1.csv in the current directory is written on each click.
        Dim dt As DataTable = TryCast(DgvOrder1.DataSource, DataTable)

        DataTable_To_Text(dt, CurDir() & "\DGV1.csv", True, ",")
    End Sub

    ''' <summary>
    ''' Binds the whole dtOrderTransactions table directly rather than a copy, so changes made in
    ''' the unlocked grid go into the shared table that FillTotals sums.
    ''' </summary>
    Public Sub GetTransRecords()
        GuardaSettingsDat()
        mBolCantNeg = ChkNoNeg.Checked

        DgvOrder2.DataSource = Nothing

        FormatoDgvOrder1(DgvOrder2, Color.Cyan, 0)
        DgvOrder2.DataSource = dtOrderTransactions
        FormatoDgvOrder1(DgvOrder2, Color.Cyan, 0)

        ' Same void-then-PLU coloring as LoadCtaTrans, run over every transaction line.
        For i = 0 To DgvOrder2.Rows.Count - 1 Step 1
            If DgvOrder2.Rows(i).Cells("Void").Value = "V" Then
                For j = 0 To DgvOrder2.Rows(i).Cells.Count - 1 Step 1
                    DgvOrder2.Rows(i).Cells(j).Style.BackColor = Color.Yellow
                Next
            Else
                If DgvOrder2.Rows(i).Cells("Plu").Value.ToString.StartsWith("9") Then
                    For j = 0 To DgvOrder2.Rows(i).Cells.Count - 1 Step 1
                        DgvOrder2.Rows(i).Cells(j).Style.BackColor = Color.LightGreen
                    Next
                End If
            End If
        Next

        LblDgv2Count.Text = DgvOrder2.Rows.Count.ToString
    End Sub

    ''' <summary>
    ''' Binds dtOrderRecs itself, not a copy. Once the grid is unlocked, edits change the records
    ''' FillTotals reads.
    ''' </summary>
    Public Sub GetOrderRecords()
        GuardaSettingsDat()
        mBolCantNeg = ChkNoNeg.Checked

        DgvOrder1.DataSource = Nothing
        FormatoDgvOrder1(DgvOrder1, Color.GreenYellow, 0)
        DgvOrder1.DataSource = dtOrderRecs
        FormatoDgvOrder1(DgvOrder1, Color.GreenYellow, 0)
        LblDgv1Count.Text = DgvOrder1.Rows.Count.ToString

    End Sub

    ''' <summary>
    ''' Shows void lines in DgvOrder2 in one of two ways. With ChkVoids checked they come from the
    ''' transactions marked V, sorted by Pointer. Otherwise they come from the separate dtOrderVoids
    ''' table.
    ''' </summary>
    Public Sub GetVoidsRecs()
        GuardaSettingsDat()

        If listOrderQ.Count = 0 Then
            Exit Sub
        End If

        DgvOrder2.DataSource = Nothing
        FormatoDgvOrder1(DgvOrder2, Color.Yellow, 0)

        If ChkVoids.Checked Then
            Dim dt As New DataTable
            ' Like without wildcards matches only the exact text 'V'.
            Dim filterExpression As String = "Void Like 'V'"
            Dim rows As DataRow() = dtOrderTransactions.Select(filterExpression, "Pointer")
            ' CopyToDataTable throws when there are no rows, so an empty result keeps the new
            ' empty table and the grid shows nothing.
            If rows.Count > 0 Then
                dt = rows.CopyToDataTable()
            End If
            DgvOrder2.DataSource = dt
        Else
            DgvOrder2.DataSource = dtOrderVoids
        End If

        FormatoDgvOrder1(DgvOrder2, Color.Yellow, 0)
        LblDgv2Count.Text = DgvOrder2.Rows.Count.ToString

    End Sub

    Private Sub BtnDGV2ToCSV_Click(sender As Object, e As EventArgs) Handles BtnDGV2ToCSV.Click
        Dim dt As DataTable = TryCast(DgvOrder2.DataSource, DataTable)

        DataTable_To_Text(dt, CurDir() & "\DGV2.csv", True, ",")

    End Sub

    Private Sub BtnCancelaciones_Click(sender As Object, e As EventArgs) Handles BtnCancelaciones.Click
        GetVoidsRecs()
    End Sub

    Private Sub BtnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click
        ' Each click flips the state. Green with black text means editable (bolEdit False); red
        ' with white text means locked (bolEdit True).
        If bolEdit Then
            btnEdit.BackColor = Color.Green
            btnEdit.ForeColor = Color.Black
            bolEdit = False
        Else
            btnEdit.BackColor = Color.Red
            btnEdit.ForeColor = Color.White
            bolEdit = True
        End If

        ' The grid, its rows (bound rows copy the RowTemplate's ReadOnly) and its RowTemplate are
        ' set, so existing rows and rows created later agree.
        DgvOrder1.ReadOnly = bolEdit
        DgvOrder1.RowTemplate.ReadOnly = bolEdit
        DgvOrder2.ReadOnly = bolEdit
        DgvOrder2.RowTemplate.ReadOnly = bolEdit
        For i = 0 To DgvOrder1.Rows.Count - 1 Step 1
            DgvOrder1.Rows(i).ReadOnly = bolEdit
        Next
        For i = 0 To DgvOrder2.Rows.Count - 1 Step 1
            DgvOrder2.Rows(i).ReadOnly = bolEdit
        Next
    End Sub

    Public Function LeeSettingsDat() As Boolean
        If File.Exists(strNQueDatFile) Then
            Try
                ' Fewer than five lines makes a later index throw. The catch reports it and
                ' returns False.
                Dim arySettings As String() = File.ReadAllLines(strNQueDatFile)
                If arySettings(0) = String.Empty Then
                    arySettings(0) = Dns.GetHostName()
                End If
                strServerName = arySettings(0)
                ' The check states are stored as numbers: 0 is unchecked, 1 checked, 2
                ' indeterminate. Setting them raises the CheckedChanged handlers, which enable or
                ' disable the server box and the date picker.
                ChkLocal.CheckState = CInt(arySettings(1))
                CboOrder.Text = arySettings(2)
                ChkBK.CheckState = arySettings(3)
                DtpOrder.Value = Date.ParseExact(arySettings(4), "MMddyyyy", System.Globalization.CultureInfo.InvariantCulture)

                Return True

            Catch ex As Exception
                MsgBox(ex.Message)
                Return False
            End Try
        Else
            Try
                ' A missing file is created with defaults (host name, unchecked, the selected
                ' order, unchecked, today) and is then read back the same way.
                Dim swSettings As New StreamWriter(strNQueDatFile, False)
                swSettings.WriteLine(Dns.GetHostName())
                swSettings.WriteLine("0")
                swSettings.WriteLine(CboOrder.Text)
                swSettings.WriteLine("0")
                swSettings.WriteLine(Date.Now.ToString("MMddyyyy"))
                swSettings.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
                Return False
            End Try

            ' The file just written is read back by the same steps as the branch above, so both
            ' paths fill the controls the same way.
            Try
                Dim arySettings As String() = File.ReadAllLines(strNQueDatFile)
                If arySettings(0) = String.Empty Then
                    arySettings(0) = Dns.GetHostName()
                End If
                strServerName = arySettings(0)
                ChkLocal.CheckState = CInt(arySettings(1))
                CboOrder.Text = arySettings(2)
                ChkBK.CheckState = arySettings(3)
                DtpOrder.Value = Date.ParseExact(arySettings(4), "MMddyyyy", System.Globalization.CultureInfo.InvariantCulture)

                Return True

            Catch ex As Exception
                MsgBox(ex.Message)
                Return False
            End Try
        End If
    End Function

    ''' <summary>
    ''' Writes the same five lines in the same order that LeeSettingsDat reads, so the two must
    ''' change together. It runs at the start of each load and grid view. A write error is shown but
    ''' does not stop the caller.
    ''' </summary>
    Public Sub GuardaSettingsDat()
        Try
            Dim swSettings = New StreamWriter(strNQueDatFile, False)
            swSettings.WriteLine(strServerName)
            swSettings.WriteLine(CInt(ChkLocal.CheckState))
            swSettings.WriteLine(CboOrder.Text)
            swSettings.WriteLine(CInt(ChkBK.CheckState))
            swSettings.WriteLine(DtpOrder.Value.ToString("MMddyyyy"))
            swSettings.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Keeps strServerName in step with the box on every keystroke, so GuardaSettingsDat saves what
    ''' is typed even before a load.
    ''' </summary>
    Private Sub TxbServerName_TextChanged(sender As Object, e As EventArgs) Handles TxbServerName.TextChanged
        strServerName = TxbServerName.Text
    End Sub

    ''' <summary>
    ''' Fills the total labels in three parts. Closed totals are sums over order records whose St is
    ''' not '0'. The sale total sums transaction Amounts. The open total and its IVA come from the
    ''' lines of orders not yet tendered. It also copies header values from shared fields into
    ''' labels.
    ''' </summary>
    Public Sub FillTotals()
        ' Records with St of '0' are left out of the closed sums of Charges, Tax, Change and
        ' Credits.
        Dim strFiltro As String = "St <> '0'"
        Dim dtTmp3 As DataTable
        Dim foundRows() As DataRow = dtOrderRecs.Select(strFiltro)
        dtTmp3 = dtOrderRecs.Clone
        Dim row As DataRow
        For Each row In foundRows
            dtTmp3.ImportRow(row)
        Next

        '### Totales
        'TOTAL CERRADO
        Dim decTotCerrado As Decimal
        Dim decIvaCerrado, dec4 As Decimal


        With dtTmp3
            Dim sum1 = .Compute("Sum(Charges)", Nothing)
            If IsDBNull(sum1) Then
                decTotCerrado = 0
            Else
                decTotCerrado = CDec(sum1)
            End If
            LblOrdTotalCerrado.Text = "Total Cerrado: " & decTotCerrado.ToString("#,##0.00").PadLeft(12, " "c)

            ' The closed Tax sum is not shown by itself. It is added to the open IVA and shown in
            ' the IVA label at the end.
            sum1 = .Compute("Sum(Tax)", Nothing)
            If IsDBNull(sum1) Then
                decIvaCerrado = 0
            Else
                decIvaCerrado = CDec(sum1)
            End If

            sum1 = .Compute("Sum(Change)", Nothing)
            If IsDBNull(sum1) Then
                dec4 = 0
            Else
                dec4 = CDec(sum1)
            End If
            LblOrdTotalCambio.Text = "Cambio: " & dec4.ToString("#,##0.00").PadLeft(12, " "c)

            sum1 = .Compute("Sum(Credits)", Nothing)
            If IsDBNull(sum1) Then
                dec4 = 0
            Else
                dec4 = CDec(sum1)
            End If
            LblOrdTotalCobrado.Text = "Cobrado: " & dec4.ToString("#,##0.00").PadLeft(12, " "c)
        End With
        '##########################
        'TOTAL ABIERTO
        Dim decTotAbierto As Decimal
        Dim decIvaAbierto As Decimal

        ' Sums line Amounts whose PLU does not start with 9, that are not voided, and whose St is
        ' '1'. An empty match gives DBNull and is shown as 0.
        Dim obj = dtOrderTransactions.Compute("Sum(Amount)", "(PLU NOT LIKE '9%' AND Void <> 'V' AND St = '1')")
        If IsDBNull(obj) Then
            dec4 = 0
        Else
            dec4 = CDec(obj)
        End If
        LblOrdTotalVta.Text = "Venta Total: " & dec4.ToString("#,##0.00").PadLeft(12, " "c)

        ' Picks records whose Tendered is a single space and whose LastTransPointer is not empty;
        ' these supply the open total.
        strFiltro = "Tendered = ' ' and LastTransPointer <> ''"
        foundRows = dtOrderRecs.Select(strFiltro)
        dtTmp3 = dtOrderRecs.Clone
        For Each row In foundRows
            dtTmp3.ImportRow(row)
        Next



        For Each row In dtTmp3.Rows
            ' The two record fields are joined as text to match LastTransPointer. For example,
            ' RecPointerExt "1" and RecPointer "0023" give '10023'.
            strFiltro = "LastTransPointer = '" & row("RecPointerExt") & row("RecPointer") & "'"
            Dim foundRows2() As DataRow = dtOrderTransactions.Select(strFiltro)

            For Each row2 In foundRows2

                ' Voided lines and lines with St '0' add nothing. The empty branch skips them, and
                ' only lines that pass go to the else.
                If row2("Void") = "V" Or row2("St") = "0" Then

                Else

                    If Not row2("PLU").ToString.StartsWith("9") Then
                        decTotAbierto = decTotAbierto + row2("Amount")

                        Dim decTasaIva As Decimal
                        Dim decIvaLinea As Decimal

                        ' The IVA rate comes from the shared idxTax dictionary, keyed by the
                        ' line's TaxCode, and is read from element 1 of the row placed in rwPlu. A
                        ' TaxCode not in the dictionary gives a rate of 0, so that line adds no
                        ' IVA.
                        If idxTax.TryGetValue(row2("TaxCode"), rwPlu) Then
                            decTasaIva = rwPlu(1)
                        Else
                            decTasaIva = 0
                        End If

                        ' The rate is taken as a percentage. An Amount of 100.00 with a rate of 16
                        ' adds 16.00. Lines with PLU starting with 9 never reach here.
                        decIvaLinea = row2("Amount") * (decTasaIva / 100)

                        decIvaAbierto = decIvaAbierto + decIvaLinea
                    End If
                End If
            Next
        Next

        LblOrdTotalAbierto.Text = "Total Abierto: " & decTotAbierto.ToString("#,##0.00").PadLeft(12, " "c)

        ' PadLeft(12) right-aligns the figures in a 12-character field so the labels line up. The
        ' IVA label shows closed Tax plus the computed open IVA.
        LblOrdTotalIva.Text = "IVA: " & (decIvaCerrado + decIvaAbierto).ToString("#,##0.00").PadLeft(12, " "c)
        '###

        LblAutoCloseDate.Text = mAutoCloseDate
        ' These header values are only displayed here; they come from shared fields set during
        ' loading.
        LblAutoCloseTime.Text = mAutoCloseTime
        LblFechaOrder.Text = mFechaOrder
        LblHoraOrder.Text = mHoraOrder
        LblLastOrderUsed.Text = mLastOrderUsed
        LblLastRecPoint.Text = mLastRecPoint
        LblFileName.Text = mFileName

        LblOC.Text = mOrdSta
        LblOrderBussinessName.Text = mOrdBussinessName


        ' The exchange rate and location labels show shared strings as they are, without
        ' formatting.
        LblTipoCambio.Text = "Tipo de Cambio: " & strPOSBTipoCambio
        LblPOSRLoc.Text = "Localizacion: " & strPOSBNombreEmpresa

        ToolTip1.SetToolTip(LblAutoCloseDate, "AutoCloseDate")
        ToolTip1.SetToolTip(LblAutoCloseTime, "AutoCloseTime")
        ToolTip1.SetToolTip(LblFechaOrder, "OrderDate")
        ToolTip1.SetToolTip(LblFileName, "OrderFileName")
        ToolTip1.SetToolTip(LblHoraOrder, "OrderTime")
        ToolTip1.SetToolTip(LblLastOrderUsed, "LastOrderUsed")
        ToolTip1.SetToolTip(LblLastRecPoint, "LastRecPoint")
        ToolTip1.SetToolTip(LblOC, "OrderStatus")
        ToolTip1.SetToolTip(LblOrderBussinessName, "BussinessName")



    End Sub

#Region "TextBoxes - QUERIES"
    ''' <summary>
    ''' Runs the record filter and sort over dtOrderRecs and shows a copy of the matches in
    ''' DgvOrder1. The sort box takes text such as "Pointer DESC". An invalid expression is
    ''' swallowed and leaves an empty grid.
    ''' </summary>
    Private Sub BtnQryRecs_Click(sender As Object, e As EventArgs) Handles BtnQryRecs.Click
        dtRes1 = New DataTable
        ' Double quotes become single quotes so string literals typed either way work, for example
        ' PLU like "9%".
        query = TxbQryRecs.Text.Trim.Replace("""", "'")

        Try
            ' Only the filter text has its quotes replaced. The sort text is passed as typed.
            foundRows = dtOrderRecs.Select(query, TxbQryRecsSort.Text.Trim)
            ' CopyToDataTable throws on an empty array, so no matches keep the new empty
            ' DataTable, and the grid is blank with no columns.
            If foundRows.Length > 0 Then
                dtRes1 = foundRows.CopyToDataTable
            End If

        Catch ex As Exception

        End Try

        ' The result is bound as a fresh copy. BtnCompRecs then computes over this result rather
        ' than over dtOrderRecs.
        DgvOrder1.DataSource = Nothing
        FormatoDgvOrder1(DgvOrder1, Color.GreenYellow, 0)
        DgvOrder1.DataSource = dtRes1
        FormatoDgvOrder1(DgvOrder1, Color.GreenYellow, 0)
        LblDgv1Count.Text = DgvOrder1.Rows.Count.ToString
    End Sub

    ''' <summary>
    ''' The same query flow as BtnQryRecs_Click, run over dtOrderTransactions into DgvOrder2 and
    ''' dtRes2.
    ''' </summary>
    Private Sub BtnQryTrans_Click(sender As Object, e As EventArgs) Handles BtnQryTrans.Click
        dtRes2 = New DataTable
        query = TxbQryTrans.Text.Trim.Replace("""", "'")
        Try
            foundRows = dtOrderTransactions.Select(query, TxbQryTransSort.Text.Trim)
            If foundRows.Length > 0 Then
                dtRes2 = foundRows.CopyToDataTable
            End If

        Catch ex As Exception

        End Try

        DgvOrder2.DataSource = Nothing
        FormatoDgvOrder1(DgvOrder2, Color.Cyan, 0)
        DgvOrder2.DataSource = dtRes2
        FormatoDgvOrder1(DgvOrder2, Color.Cyan, 0)
        ' Only voided lines are colored here; lines with PLU starting with 9 are not painted green
        ' after a query.
        For i = 0 To DgvOrder2.Rows.Count - 1 Step 1
            If DgvOrder2.Rows(i).Cells("Void").Value = "V" Then
                For j = 0 To DgvOrder2.Rows(i).Cells.Count - 1 Step 1
                    DgvOrder2.Rows(i).Cells(j).Style.BackColor = Color.Yellow
                Next
            End If
        Next

        LblDgv2Count.Text = DgvOrder2.Rows.Count.ToString

    End Sub

    Private Sub BtnCompRecs_Click(sender As Object, e As EventArgs) Handles BtnCompRecs.Click
        Dim dt As DataTable = TryCast(DgvOrder1.DataSource, DataTable)
        Try
            ' Runs over whatever DataTable the grid currently shows, so it follows the last query.
            ' The expression must be an aggregate such as Sum(Amount), and only the expression has
            ' its quotes converted. When the grid holds a list instead of a DataTable, or the
            ' expression fails, 0 is shown.
            objDec = dt.Compute(TxbCompRecs.Text.Trim.Replace("""", "'"), TxbCompFiltRecs.Text.Trim)
            If IsDBNull(objDec) Then
                decC = 0
            Else
                decC = CDec(objDec)
            End If

        Catch ex As Exception
            decC = 0
        End Try
        TxbR1.Text = decC
    End Sub

    ''' <summary>
    ''' Runs the aggregate from TxbCompTrans over whatever DataTable DgvOrder2 now shows, with the
    ''' same quote and zero rules as BtnCompRecs, and writes the result to TxbR2.
    ''' </summary>
    Private Sub BtnCompTrans_Click(sender As Object, e As EventArgs) Handles BtnCompTrans.Click
        Dim dt As DataTable = TryCast(DgvOrder2.DataSource, DataTable)

        Try
            objDec = dt.Compute(TxbCompTrans.Text.Trim.Replace("""", "'"), TxbCompFiltTrans.Text.Trim)
            If IsDBNull(objDec) Then
                decC = 0
            Else
                decC = CDec(objDec)
            End If
        Catch ex As Exception
            decC = 0
        End Try
        TxbR2.Text = decC
    End Sub

#End Region

    ''' <summary>
    ''' Lists the raw lines whose ninth character (index 8) is "2". A line shorter than nine
    ''' characters makes Substring throw. The matches are shown as a one-column ListQ list in
    ''' Courier New.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Dim list As New List(Of String)
        For Each order As String In listOrderQ
            If order.Substring(8, 1) = "2" Then
                list.Add(order)
            End If
        Next

        ' Wrapping each string in an anonymous type gives the grid a ListQ property to show as a
        ' column. A plain List(Of String) would show only each string's Length.
        Dim itemsQLS = From order As String In list
                       Select New With {.ListQ = order}

        FormatoDgvOrder1(DgvOrder1, Color.GreenYellow, 1)
        DgvOrder1.DataSource = itemsQLS.ToList
        FormatoDgvOrder1(DgvOrder1, Color.GreenYellow, 1)
        LblDgv1Count.Text = DgvOrder1.Rows.Count.ToString
    End Sub

    ''' <summary>
    ''' Same as Button6, but selects lines whose ninth character is "3".
    ''' </summary>
    Private Sub Button5_Click_1(sender As Object, e As EventArgs) Handles Button5.Click
        Dim list As New List(Of String)
        For Each order As String In listOrderQ
            If order.Substring(8, 1) = "3" Then
                list.Add(order)
            End If
        Next

        Dim itemsQLS = From order As String In list
                       Select New With {.ListQ = order}

        FormatoDgvOrder1(DgvOrder1, Color.GreenYellow, 1)
        DgvOrder1.DataSource = itemsQLS.ToList
        FormatoDgvOrder1(DgvOrder1, Color.GreenYellow, 1)
        LblDgv1Count.Text = DgvOrder1.Rows.Count.ToString
    End Sub

    ''' <summary>
    ''' Same as Button6, but selects lines whose ninth character is "7".
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Dim list As New List(Of String)
        For Each order As String In listOrderQ
            If order.Substring(8, 1) = "7" Then
                list.Add(order)
            End If
        Next

        Dim itemsQLS = From order As String In list
                       Select New With {.ListQ = order}

        FormatoDgvOrder1(DgvOrder1, Color.GreenYellow, 1)
        DgvOrder1.DataSource = itemsQLS.ToList
        FormatoDgvOrder1(DgvOrder1, Color.GreenYellow, 1)
        LblDgv1Count.Text = DgvOrder1.Rows.Count.ToString
    End Sub

    ''' <summary>
    ''' Entering an order row loads its transaction lines into DgvOrder2 and shows its raw line in
    ''' TxbRc1.
    ''' </summary>
    Private Sub DgvOrder1_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DgvOrder1.RowEnter
        ' Binding and ClearSelection can raise RowEnter with nothing selected. Returning here
        ' avoids reloading transactions during formatting.
        If DgvOrder1.SelectedRows.Count = 0 Then Exit Sub
        If e.RowIndex < 0 Then
            Exit Sub
        End If

        Dim strPointer As String

        ' When DgvOrder1 holds a raw-line list there is no Pointer column, so the lookup throws
        ' and is ignored here.
        Try
            strPointer = DgvOrder1.Rows(e.RowIndex).Cells("Pointer").Value

            If IsDBNull(strPointer) Then
                Exit Sub
            End If

            LoadCtaTrans(strPointer)
            ' As in DgvOrder2_CellClick, the 1-based pointer is turned into a 0-based index into
            ' listOrderQ.
            TxbRc1.Text = listOrderQ(CDbl(strPointer) - 1)
        Catch ex As Exception

        End Try


    End Sub

    Private Sub Button4_Click_2(sender As Object, e As EventArgs) Handles Button4.Click
        Dim print As New NQueLayout
        print.Show()
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Opens the print settings window without blocking this form.
    ''' </summary>
    Private Sub Button8_Click_1(sender As Object, e As EventArgs) Handles Button8.Click
        Dim print As New NQuePrintCfg
        print.Show()
    End Sub

    Private Sub DgvOrder1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DgvOrder1.CellContentClick

    End Sub

    Private Sub BtnPagos_Click(sender As Object, e As EventArgs) Handles BtnPagos.Click
        GetPagos()
    End Sub

    ''' <summary>
    ''' Sorting reorders the bound rows and drops the per-cell colors. This repaints them by the
    ''' same void-then-PLU rule as LoadCtaTrans.
    ''' </summary>
    Private Sub DgvOrder2_Sorted(sender As Object, e As EventArgs) Handles DgvOrder2.Sorted

        FormatoDgvOrder1(DgvOrder2, Color.Cyan, 0)

        For i = 0 To DgvOrder2.Rows.Count - 1 Step 1
            If DgvOrder2.Rows(i).Cells("Void").Value = "V" Then
                For j = 0 To DgvOrder2.Rows(i).Cells.Count - 1 Step 1
                    DgvOrder2.Rows(i).Cells(j).Style.BackColor = Color.Yellow
                Next
            Else
                If DgvOrder2.Rows(i).Cells("Plu").Value.ToString.StartsWith("9") Then
                    For j = 0 To DgvOrder2.Rows(i).Cells.Count - 1 Step 1
                        DgvOrder2.Rows(i).Cells(j).Style.BackColor = Color.LightGreen
                    Next
                End If
            End If
        Next


    End Sub

    ''' <summary>
    ''' mBol97 is updated each time the box changes, with no reload here; the new value is seen by
    ''' code that reads it later.
    ''' </summary>
    Private Sub ChkFix97_CheckedChanged(sender As Object, e As EventArgs) Handles ChkFix97.CheckedChanged
        mBol97 = ChkFix97.Checked
    End Sub
End Class
