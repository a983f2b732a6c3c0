' Event handlers and helpers for the form that reads order files and moves their data to SQL,
' backs up and restores databases, and opens related forms. Save, backup and read buttons disable
' the buttons and reset the shared progress fields pb1Val, pb2Val, strSta and strStep, then start
' a BackgroundWorker. Each worker's DoWork reports progress, runs its job, clears strStep and
' reports again. LeeOrderQue saves the settings file, loads an order file and renames its columns
' before LoadChecks runs. RangoFechas repeats that load plus SBaseToSQL for each day of a range,
' and Button3 can stop it through bolCancel.
#Region "Imports"

Imports System.ComponentModel
Imports System.IO

#End Region

Partial Public Class SncToSft
    Inherits System.Windows.Forms.Form

#Region "Declaraciones"

#End Region

#Region "Generados"

    ''' <summary>
    ''' RangoFechas also calls SBaseToSQL and then waits while BgwQueToSQL is busy.
    ''' </summary>
    Private Sub BtnConvert_Click(sender As Object, e As EventArgs) Handles BtnConvert.Click

        SBaseToSQL()

    End Sub

    Private Sub BtnNque_Click(sender As Object, e As EventArgs) Handles BtnNque.Click

        ' Show is modeless and returns at once, so mBolReadQue is False only while NotasQuev3 is
        ' built and first shown.
        mBolReadQue = False
        Dim frm1 As New NotasQuev3
        frm1.Show()
        mBolReadQue = True

    End Sub

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        ' Resets the shared progress fields so this run starts from zero with its own step label.
        BtnsEnableDisable(False)
        pb1Val = 0
        pb2Val = 0
        strSta = String.Empty
        strStep = "Writing to SQL..."                    ' muestra el paso actual
        ' RunWorkerAsync throws on a busy worker, so a second click during a save does nothing.
        If Not BgwSave.IsBusy Then BgwSave.RunWorkerAsync()
    End Sub

    Private Sub BtnPdv_Click(sender As Object, e As EventArgs) Handles BtnPdv.Click

        Dim frm1 As New NPdvNotasPdv
        frm1.Show()

    End Sub

    Private Sub BtnBackupDB_Click(sender As Object, e As EventArgs) Handles BtnBackupDB.Click
        BtnsEnableDisable(False)
        pb1Val = 0
        pb2Val = 0
        strSta = String.Empty
        strStep = "Backing Up..."                    ' muestra el paso actual
        If Not BgwBackup.IsBusy Then BgwBackup.RunWorkerAsync()
    End Sub
    Private Sub BtnRead_Click(sender As Object, e As EventArgs) Handles BtnRead.Click
        BtnsEnableDisable(False)
        CleanChecksLblPdv()
        pb1Val = 0
        pb2Val = 0
        strSta = String.Empty
        strStep = "Reading..."                    ' muestra el paso actual
        If Not BgwReadSQL.IsBusy Then BgwReadSQL.RunWorkerAsync()

    End Sub

    Private Sub BgwSave_DoWork(sender As Object, e As DoWorkEventArgs) Handles BgwSave.DoWork
        ' The same progress value is reported twice, and strStep is cleared in between, so the
        ' second report carries an empty step text.
        BgwSave.ReportProgress(2)
        SaveToSQL()
        strStep = String.Empty
        BgwSave.ReportProgress(2)
    End Sub

    ''' <summary>
    ''' Only indexes 0 and 1 map to a database name; any other index, such as -1 when nothing is
    ''' selected, leaves dbPdvName unchanged.
    ''' </summary>
    Private Sub CboSource_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboSource.SelectedIndexChanged

        Select Case CboSource.SelectedIndex
            Case 0
                dbPdvName = "BDPdv"
            Case 1
                dbPdvName = "BDPdv_Bk"
        End Select


    End Sub
    Private Sub BtnRestore_Click(sender As Object, e As EventArgs) Handles BtnRestore.Click

        RestoreDb()

    End Sub

    Private Sub BgwBackup_DoWork(sender As Object, e As DoWorkEventArgs) Handles BgwBackup.DoWork

        BgwBackup.ReportProgress(2)
        DbBackup(True, 1)
        strStep = String.Empty
        BgwBackup.ReportProgress(2)

    End Sub

    Private Sub BgwReadSQL_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BgwReadSQL.DoWork

        BgwReadSQL.ReportProgress(1)
        ' Reads dbPdvName on the worker thread; CboSource_SelectedIndexChanged sets it.
        LoadVtaSQL(dbPdvName)
        strStep = String.Empty
        BgwReadSQL.ReportProgress(1)

    End Sub

    Private Sub TxbSQLPdv_TextChanged(sender As Object, e As EventArgs) Handles TxbSQLPdv.TextChanged
        mStrSQLPdvSvr = TxbSQLPdv.Text
    End Sub
    ''' <summary>
    ''' Lets the user pick a backup. A .7z or .zip file (compared in lower case) is unpacked to
    ''' C:\RunDir, and the restore path becomes that folder plus the archive's base name with .bak,
    ''' e.g. D:\x\Ventas.zip gives C:\RunDir\Ventas.bak. Any other file goes to RestoreDBRfc as
    ''' chosen.
    ''' </summary>
    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles Button1.Click
        Dim openFileDialog1 = New System.Windows.Forms.OpenFileDialog With {
        .InitialDirectory = "C:\",
        .FileName = "",
        .Filter = "bak files |*.7z;*.bk;*.bak;*.zip|all files (*.*)|*.*"
    }
        If openFileDialog1.ShowDialog() = DialogResult.OK Then

            Dim strPath As String = openFileDialog1.FileName

            Dim extension As String = System.IO.Path.GetExtension(strPath)

            If extension.ToLower() = ".7z" Or extension.ToLower() = ".zip" Then
                ExtractAllFrom7z(strPath, "C:\RunDir")
                strPath = "C:\RunDir\" & IO.Path.GetFileNameWithoutExtension(strPath.Replace("\"c, "/"c)) & ".bak"
            End If

            RestoreDBRfc(strPath)
        End If

    End Sub

    Private Sub SncToSft_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' CurDir is the process's current directory, which can differ from the executable's
        ' folder. For SncToSft.exe the files are SncToSft.dat and SncToSft.reg there.
        mStrDatFile = CurDir() & "\" & Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".dat"
        mStrRegFile = CurDir() & "\" & Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".reg"

        CboMetod.SelectedIndex = 0
        ' Setting the index fires CboSource_SelectedIndexChanged, so dbPdvName starts as BDPdv_Bk.
        CboSource.SelectedIndex = 1
        ChkAutoSave.Checked = True
        GetResources()
        LoadSetts()
        ' CInt throws if mStrSucursalId is not numeric text.
        Read_regs(CInt(mStrSucursalId))
        BtnSave.Enabled = False
        ' Assigning these boxes fires TxbSQLPdv_TextChanged, which writes back the same server
        ' value.
        TxbSQLPdv.Text = mStrSQLPdvSvr
        TxbSQLUser.Text = mStrSQLPdvUsr
        TxbSQLPass.Text = mStrSQLPdvPas

        PdvCta.TableName = "PdvCta"
        PdvCdx.TableName = "PdvCdx"
        PdvPag.TableName = "PdvPag"
        PdvCor.TableName = "PdvCor"
        ' Built once at load, so later edits in TxbSQLPdv change mStrSQLPdvSvr but not this
        ' string.
        connectionString = "Server=" & mStrSQLPdvSvr & ";uid=" & mStrSQLPdvUsr & ";pwd=" & mStrSQLPdvPas & ";database=" & mStrSQLPdvDb

    End Sub

    Private Sub BtnLeeOrd_Click(sender As Object, e As EventArgs) Handles BtnLeeOrd.Click
        LeeOrderQue()

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        RangoFechas()
    End Sub

    ''' <summary>
    ''' Settings are saved first so the .dat file matches the screen. PrepDataTables runs only if
    ''' LoadOrderQue returns True, and LoadChecks only if the columns were prepared. The date goes
    ''' as month, day, four-digit year.
    ''' </summary>
    Public Sub LeeOrderQue()
        GuardaSettingsDat()
        CleanChecksLbls()
        If LoadOrderQue(CboOrder.SelectedIndex, TxbServerName.Text.Trim, ChkLocal.Checked, ChkBK.Checked, DtpOrder.Value.ToString("MMddyyyy"), True, False) Then
            If PrepDataTables() Then
                LoadChecks()
            End If
        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Cancels only a busy worker that allows cancellation. bolCancel also ends RangoFechas'
        ' loop after its current day.
        If BgwQueToSQL.IsBusy Then
            If BgwQueToSQL.WorkerSupportsCancellation Then
                bolCancel = True
                BgwQueToSQL.CancelAsync()
            End If

        End If
    End Sub

#End Region

#Region "Funciones y Subs"

    ''' <summary>
    ''' Runs only when mBolFec is True after the modal dialog closes. Days run from the start date
    ''' through the end date inclusive: a start on day 1 and an end on day 3 run three times.
    ''' </summary>
    Public Sub RangoFechas()
        Dim frmRango As New FrmDates

        bolCancel = False
        frmRango.ShowDialog()
        If mBolFec Then
            DtpOrder.Value = mDateTimeFecInicial
            While DtpOrder.Value <= mDateTimeFecFinal
                LeeOrderQue()
                SBaseToSQL()
                While BgwQueToSQL.IsBusy
                    ' Pumps messages so the form stays responsive and a Button3 click can set
                    ' bolCancel while the worker runs.
                    Application.DoEvents()
                End While
                DtpOrder.Value = DtpOrder.Value.AddDays(1)
                ' Checked after the date advances, so a cancel still lets the current day finish.
                If bolCancel Then
                    Exit While
                End If
            End While
        End If

    End Sub
    ''' <summary>
    ''' Fills CboOrder with ten entries and sets date defaults before the .dat file can override
    ''' them.
    ''' </summary>
    Public Sub LoadSetts()

        Dim loopValue As Integer
        For loopValue = 0 To 9
            ' Trim removes zeros from both ends, so Order0 becomes Order while Order1 to Order9
            ' stay as they are; index 1 is Order1.
            CboOrder.Items.Add(("Order" & loopValue).Trim("0"c))
        Next loopValue
        ' Fires CboOrder_SelectedIndexChanged, setting the button text to "Lee Order1.que".
        CboOrder.SelectedIndex = 1
        DtpOrder.Format = DateTimePickerFormat.Custom
        DtpOrder.CustomFormat = "yyyy/MM/dd"
        DtpOrder.Value = DateTime.Now
        LeeSettingsDat()
        TxbServerName.Enabled = Not ChkLocal.Checked
        TxbServerName.Text = strServerName
        DtpOrder.Enabled = ChkBK.Checked

    End Sub

    ''' <summary>
    ''' The .dat file holds five lines: server name, ChkLocal state, CboOrder text, ChkBK state, and
    ''' the date as MMddyyyy. A blank first line becomes the host name. If the file is absent,
    ''' defaults are written and then read back. Any failure, such as fewer than five lines or a bad
    ''' date, shows the message and returns False.
    ''' </summary>
    Public Function LeeSettingsDat() As Boolean

        If File.Exists(strDatFile) Then
            Try
                Dim strArrayValuesSRNC() As String = File.ReadAllLines(strDatFile)
                If strArrayValuesSRNC(0) = String.Empty Then strArrayValuesSRNC(0) = System.Net.Dns.GetHostName()
                strServerName = strArrayValuesSRNC(0)
                ' The text converts implicitly: 0 gives Unchecked, 1 Checked.
                ChkLocal.CheckState = strArrayValuesSRNC(1)
                CboOrder.Text = strArrayValuesSRNC(2)
                ' Runs after CboOrder.Text is set, so a checked ChkBK fires its handler and forces
                ' CboOrder back to index 1, overriding the saved order.
                ChkBK.CheckState = strArrayValuesSRNC(3)
                DtpOrder.Value = DateTime.ParseExact(strArrayValuesSRNC(4), "MMddyyyy", System.Globalization.CultureInfo.InvariantCulture)
                Return True
            Catch ex As Exception
                MsgBox(ex.Message)
                Return False
            End Try
        Else
            Try
                Dim newTextFile As StreamWriter = New StreamWriter(strDatFile, False)
                newTextFile.WriteLine(System.Net.Dns.GetHostName())
                newTextFile.WriteLine("0")
                newTextFile.WriteLine(CboOrder.Text)
                newTextFile.WriteLine("0")
                newTextFile.WriteLine(DateTime.Now.ToString("MMddyyyy"))
                newTextFile.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
                Return False
            End Try

            Try
                Dim strArrayValuesSRNC() As String = File.ReadAllLines(strDatFile)
                If strArrayValuesSRNC(0) = String.Empty Then strArrayValuesSRNC(0) = System.Net.Dns.GetHostName()
                strServerName = strArrayValuesSRNC(0)
                ChkLocal.CheckState = strArrayValuesSRNC(1)
                CboOrder.Text = strArrayValuesSRNC(2)
                ChkBK.CheckState = strArrayValuesSRNC(3)
                DtpOrder.Value = DateTime.ParseExact(strArrayValuesSRNC(4), "MMddyyyy", System.Globalization.CultureInfo.InvariantCulture)
                Return True
            Catch ex As Exception
                MsgBox(ex.Message)
                Return False
            End Try
        End If

    End Function

    ''' <summary>
    ''' Writes the same five-line layout LeeSettingsDat reads. CheckState is stored as an integer
    ''' (0, 1 or 2). Errors only show a message.
    ''' </summary>
    Public Sub GuardaSettingsDat()
        Try
            Dim newTextFile As StreamWriter = New StreamWriter(strDatFile, False)
            newTextFile.WriteLine(strServerName)
            newTextFile.WriteLine(CInt(ChkLocal.CheckState))
            newTextFile.WriteLine(CboOrder.Text)
            newTextFile.WriteLine(CInt(ChkBK.CheckState))
            newTextFile.WriteLine(DtpOrder.Value.ToString("MMddyyyy"))
            newTextFile.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub ChkBK_CheckedChanged(sender As Object, e As EventArgs) Handles ChkBK.CheckedChanged
        ' Backup mode pins the order to index 1 and locks the combo, and enables the date picker
        ' only in that mode.
        If ChkBK.Checked Then CboOrder.SelectedIndex = 1
        CboOrder.Enabled = Not ChkBK.Checked
        DtpOrder.Enabled = ChkBK.Checked

    End Sub

    Private Sub ChkLocal_CheckedChanged(sender As Object, e As EventArgs) Handles ChkLocal.CheckedChanged

        TxbServerName.Enabled = Not ChkLocal.Checked

    End Sub

    Private Sub TxbServerName_TextChanged(sender As Object, e As EventArgs) Handles TxbServerName.TextChanged
        ' Also fires when LoadSetts assigns the box, keeping strServerName in step.
        strServerName = TxbServerName.Text
    End Sub

    Private Sub CboOrder_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboOrder.SelectedIndexChanged
        BtnLeeOrd.Text = "Lee " & CboOrder.Text & ".que"
    End Sub

    ''' <summary>
    ''' Works on copies so dtOrderRecs and dtOrderTransactions keep their original column names.
    ''' Renames must come before SetOrdinal, which looks columns up by the new names. A missing
    ''' column name returns Nothing and throws, and a table with fewer than 41 transaction columns
    ''' fails at the ordinal calls. Both are caught, shown, and return False.
    ''' </summary>
    Public Function PrepDataTables() As Boolean
        Try
            dtOrdQueRec = dtOrderRecs.Copy
            dtOrdQueTrans = dtOrderTransactions.Copy
            dtOrdQueRec.Columns("Folio10").ColumnName = "Folio"
            dtOrdQueRec.Columns("Order").ColumnName = "Cuenta"
            dtOrdQueRec.Columns("Time").ColumnName = "Hora"
            dtOrdQueRec.Columns("Date").ColumnName = "Fecha"
            dtOrdQueRec.Columns("Location").ColumnName = "L"
            dtOrdQueRec.Columns("PrimaryServer").ColumnName = "Abre"
            dtOrdQueRec.Columns("ServerName").ColumnName = "Nombre"
            dtOrdQueRec.Columns("ServerClass").ColumnName = "C"
            dtOrdQueRec.Columns("Charges").ColumnName = "SubTotal"
            dtOrdQueRec.Columns("Tax").ColumnName = "Iva"
            dtOrdQueRec.Columns("Credits").ColumnName = "Pagado"
            dtOrdQueRec.Columns("Terminal").ColumnName = "Pos"
            dtOrdQueRec.Columns("Change").ColumnName = "Cambio"

            ' Applied from 0 upward, each call moves its column into the final position without
            ' disturbing those already placed.
            dtOrdQueRec.Columns("Folio").SetOrdinal(0)
            dtOrdQueRec.Columns("Cuenta").SetOrdinal(1)
            dtOrdQueRec.Columns("Fecha").SetOrdinal(2)
            dtOrdQueRec.Columns("Hora").SetOrdinal(3)
            dtOrdQueRec.Columns("Pos").SetOrdinal(4)
            dtOrdQueRec.Columns("L").SetOrdinal(5)
            dtOrdQueRec.Columns("Abre").SetOrdinal(6)
            dtOrdQueRec.Columns("Nombre").SetOrdinal(7)
            dtOrdQueRec.Columns("C").SetOrdinal(8)
            dtOrdQueRec.Columns("SubTotal").SetOrdinal(9)
            dtOrdQueRec.Columns("Iva").SetOrdinal(10)
            dtOrdQueRec.Columns("Pagado").SetOrdinal(11)
            dtOrdQueRec.Columns("Cambio").SetOrdinal(12)
            dtOrdQueRec.Columns("Pointer").SetOrdinal(13)
            dtOrdQueRec.Columns("1stTransPointer").SetOrdinal(14)
            dtOrdQueRec.Columns("LastTransPointer").SetOrdinal(15)

            dtOrdQueTrans.Columns("TimeM").ColumnName = "HoraT"
            dtOrdQueTrans.Columns("DateM").ColumnName = "FechaT"
            dtOrdQueTrans.Columns("Terminal").ColumnName = "Pos"
            dtOrdQueTrans.Columns("PLU").ColumnName = "Plu"
            dtOrdQueTrans.Columns("Quantity").ColumnName = "Cant"
            dtOrdQueTrans.Columns("Amount").ColumnName = "Importe"
            dtOrdQueTrans.Columns("ModDesc").ColumnName = "NombreL"
            dtOrdQueTrans.Columns("CurrentServer").ColumnName = "Orde"
            dtOrdQueTrans.Columns("Void").ColumnName = "V"
            dtOrdQueTrans.Columns("VoidSvr").ColumnName = "Canc"
            dtOrdQueTrans.Columns("ItemDesc").ColumnName = "NombreC"
            dtOrdQueTrans.Columns("NewDay").ColumnName = "S"
            dtOrdQueTrans.Columns("Tip").ColumnName = "Prop"
            ' Only FechaT moves to the front and the last six columns are pinned; the other
            ' columns keep their relative order.
            dtOrdQueTrans.Columns("FechaT").SetOrdinal(0)
            dtOrdQueTrans.Columns("S").SetOrdinal(35)
            dtOrdQueTrans.Columns("V").SetOrdinal(36)
            dtOrdQueTrans.Columns("Canc").SetOrdinal(37)
            dtOrdQueTrans.Columns("Pointer").SetOrdinal(38)
            dtOrdQueTrans.Columns("1stTransPointer").SetOrdinal(39)
            dtOrdQueTrans.Columns("LastTransPointer").SetOrdinal(40)

            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function

#End Region


End Class
