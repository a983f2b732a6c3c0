' Computes summary figures for the order queue and shows them on the form's labels. It also drives
' a background job that backs up a SQL Server database, loads its tables and transfers the queue
' into them. LoadChecks reads fixed-position text records from VarsSubsFuncs.listOrderQ and
' aggregates the header table dtOrdQueRec and the line table dtOrdQueTrans with DataTable.Compute,
' keeping each figure in a form field before formatting it; CleanChecksLbls zeroes the same fields
' and labels. SBaseToSQL derives database names from the order date, disables the buttons and
' starts BgwQueToSQL. Its DoWork runs backup, table load, QueToSQL and an optional SaveToSQL in
' that order, and its completion handler calls LoadChecksPdv and re-enables the buttons.
Imports System.Data.SqlClient

Partial Public Class SncToSft
    Inherits System.Windows.Forms.Form

    Public Sub LoadChecks()

        ' Every figure is zeroed first so a repeated call does not add onto the previous run;
        ' decAbierto in particular is only ever added to below. decPropinas and decVtaAnt are not
        ' reset here but are always overwritten further down.
        decOrdSubT = 0
        decOrdIva = 0
        decOrdVtaTot = 0
        decOrdClientes = 0
        decOrdPlus = 0
        decOrdPromClientes = 0
        decOrdPromPlus = 0
        decOrdPromCta = 0
        decCambio = 0
        decCancelado = 0
        decCorrecciones = 0
        decAbierto = 0

        _pay91Total = 0
        _pay92Total = 0
        _pay93Total = 0
        _pay94Total = 0
        _pay95Total = 0
        _pay96Total = 0
        _pay97Total = 0
        _pay98Total = 0
        _pay99Total = 0
        intNumCtas = 0

        Dim i As Integer
        Dim drRws() As DataRow
        Dim strQuery As String
        Dim decImporte As Decimal

        'Totales desde el Queue de ordenes
        i = 1

        ' Each entry is a fixed-position text record, and only those with "0" at index 8
        ' contribute. The index-8 test sits outside the Try, so a record shorter than nine
        ' characters raises out of LoadChecks instead of reaching the message box.
        For Each strRec As String In VarsSubsFuncs.listOrderQ

            If strRec.Substring(8, 1) = "0" Then
                Try
                    ' Subtotal is read from characters 45 to 52 and tax from 53 to 60
                    ' (zero-based); a value TryParse rejects leaves decImporte at 0, so it adds
                    ' nothing.
                    Decimal.TryParse(strRec.Substring(45, 8), decImporte)
                    decOrdSubT += decImporte
                    Decimal.TryParse(strRec.Substring(53, 8), decImporte)
                    decOrdIva += decImporte
                Catch ex As Exception
                    ' i is the 1-based position among all records, padded to five digits, so the
                    ' seventh record is reported as 00007. A record too short for the tax field
                    ' lands here after its subtotal was already added.
                    MsgBox("Error en Registro: " + i.ToString.PadLeft(5, "0"c) + Chr(13) + Chr(10) + ex.Message)
                End Try
            End If

            i += 1

        Next

        ' Example: subtotal 100.00 and tax 16.00 give a sales total of 116.00, which is the
        ' numerator of the three averages below.
        decOrdVtaTot = decOrdSubT + decOrdIva

        Dim objResult As Object
        ' Compute returns DBNull when no row matches the filter, hence the check before each
        ' assignment; guests are summed only over headers with St '1'.
        objResult = dtOrdQueRec.Compute("Sum(Guests)", "St = '1'")
        If IsDBNull(objResult) Then
            decOrdClientes = 0
        Else
            decOrdClientes = objResult
        End If

        ' Item quantities exclude lines whose PLU starts with 9 and lines flagged V; the same V
        ' exclusion applies to tips and payment totals below.
        objResult = dtOrdQueTrans.Compute("Sum(Cant)", "PLU not like '9%' and V not like 'V'")
        If IsDBNull(objResult) Then
            decOrdPlus = 0
        Else
            decOrdPlus = objResult
        End If

        ' A header counts as a check when it has a non-empty Folio or a non-zero Subtotal, so one
        ' with an empty Folio still counts when it carries an amount.
        objResult = dtOrdQueRec.Compute("Count(Folio)", "Folio not Like '' or Subtotal <> 0")
        If IsDBNull(objResult) Then
            intNumCtas = 0
        Else
            intNumCtas = objResult
        End If

        ' Decimal division by zero throws, so each average becomes 0 when its divisor is zero,
        ' through this test or the Catch; e.g. 116.00 over 4 guests gives 29.00.
        If decOrdClientes = 0 Then
            decOrdPromClientes = 0
        Else
            Try
                decOrdPromClientes = decOrdVtaTot / decOrdClientes
            Catch ex As Exception
                decOrdPromClientes = 0
            End Try
        End If

        Try
            ' With zero items the division throws and the Catch leaves 0; e.g. 116.00 over 8 items
            ' gives 14.50.
            decOrdPromPlus = decOrdVtaTot / decOrdPlus
        Catch ex As Exception
            decOrdPromPlus = 0
        End Try

        Try
            ' The Integer count is divided into a Decimal, so the result is Decimal; e.g. 116.00
            ' over 2 checks gives 58.00, and 0 checks falls to the Catch.
            decOrdPromCta = decOrdVtaTot / intNumCtas
        Catch ex As Exception
            decOrdPromCta = 0
        End Try

        ' Change is summed only from headers whose Tendered is '1'; it is later added to the 91
        ' total shown in Lbl9.
        objResult = dtOrdQueRec.Compute("Sum(Cambio)", "Tendered Like '1'")
        If IsDBNull(objResult) Then
            decCambio = 0
        Else
            decCambio = objResult
        End If

        objResult = dtOrdQueTrans.Compute("Sum(Prop)", "V not Like 'V'")
        If IsDBNull(objResult) Then
            decPropinas = 0
        Else
            decPropinas = objResult
        End If

        ' Nine totals follow, one per PLU prefix 91 through 99, each skipping V lines; a prefix
        ' matches any longer PLU, so "915" counts under 91.
        objResult = dtOrdQueTrans.Compute("Sum(Importe)", "PLU like '91%' AND V not Like 'V'")
        If IsDBNull(objResult) Then
            _pay91Total = 0
        Else
            _pay91Total = objResult
        End If

        objResult = dtOrdQueTrans.Compute("Sum(Importe)", "PLU like '92%' AND V not Like 'V'")
        If IsDBNull(objResult) Then
            _pay92Total = 0
        Else
            _pay92Total = objResult
        End If

        objResult = dtOrdQueTrans.Compute("Sum(Importe)", "PLU like '93%' AND V not Like 'V'")
        If IsDBNull(objResult) Then
            _pay93Total = 0
        Else
            _pay93Total = objResult
        End If

        objResult = dtOrdQueTrans.Compute("Sum(Importe)", "PLU like '94%' AND V not Like 'V'")
        If IsDBNull(objResult) Then
            _pay94Total = 0
        Else
            _pay94Total = objResult
        End If

        objResult = dtOrdQueTrans.Compute("Sum(Importe)", "PLU like '95%' AND V not Like 'V'")
        If IsDBNull(objResult) Then
            _pay95Total = 0
        Else
            _pay95Total = objResult
        End If

        objResult = dtOrdQueTrans.Compute("Sum(Importe)", "PLU like '96%' AND V not Like 'V'")
        If IsDBNull(objResult) Then
            _pay96Total = 0
        Else
            _pay96Total = objResult
        End If

        objResult = dtOrdQueTrans.Compute("Sum(Importe)", "PLU like '97%' AND V not Like 'V'")
        If IsDBNull(objResult) Then
            _pay97Total = 0
        Else
            _pay97Total = objResult
        End If

        objResult = dtOrdQueTrans.Compute("Sum(Importe)", "PLU like '98%' AND V not Like 'V'")
        If IsDBNull(objResult) Then
            _pay98Total = 0
        Else
            _pay98Total = objResult
        End If

        objResult = dtOrdQueTrans.Compute("Sum(Importe)", "PLU like '99%' AND V not Like 'V'")
        If IsDBNull(objResult) Then
            _pay99Total = 0
        Else
            _pay99Total = objResult
        End If

        ' Without a wildcard, Like here matches S values equal to 'f'; these lines form decVtaAnt.
        objResult = dtOrdQueTrans.Compute("Sum(Importe)", "S like 'f' AND V not Like 'V'")
        If IsDBNull(objResult) Then
            decVtaAnt = 0
        Else
            decVtaAnt = objResult
        End If

        'Abierto

        strQuery = "Tendered = ' ' and LastTransPointer <> ''"
        ' Open headers are those whose Tendered is a single space and whose LastTransPointer is
        ' not empty.
        drRws = dtOrdQueRec.Select(strQuery)

        ' Clone copies only the schema and ImportRow adds copies of the selected rows, so the loop
        ' iterates a separate table rather than the Select result.
        Dim dtAbierto As DataTable = dtOrdQueRec.Clone

        For Each row As DataRow In drRws
            dtAbierto.ImportRow(row)
        Next

        For Each row As DataRow In dtAbierto.Rows

            ' A line belongs to the header when its LastTransPointer equals RecPointerExt followed
            ' by RecPointer as text, e.g. "A" and "0012" match "A0012".
            strQuery = "LastTransPointer = '" & row.Item("RecPointerExt") & row.Item("RecPointer") & "'"
            drRws = dtOrdQueTrans.Select(strQuery)

            For Each rowTrans As DataRow In drRws
                ' Only lines that are neither flagged V nor in St "0", and whose PLU does not
                ' start with 9, add their Importe to decAbierto.
                If rowTrans.Item("V") = "V" Or rowTrans.Item("St") = "0" Then
                Else
                    If rowTrans.Item("PLU").ToString.StartsWith("9") Then
                        'No incluir PLUs especiales en el calculo de Abierto
                    Else
                        decAbierto += rowTrans.Item("Importe")
                    End If
                End If
            Next
        Next

        'Correciones y Cancelado

        strQuery = "PLU NOT LIKE '9%' AND V = 'V' AND St = '1'"
        ' Corrections and cancellations come from non-9 PLU lines flagged V with St '1'.
        drRws = dtOrdQueTrans.Select(strQuery)
        ' CopyToDataTable throws on an empty row array, hence this guard; with no rows both
        ' figures keep the 0 set at the top.
        If drRws.Count > 0 Then
            dtAbierto = drRws.CopyToDataTable
            ' DisplayStatus '' counts as a correction and '1' as a cancellation; rows with any
            ' other value fall in neither figure.
            objResult = dtAbierto.Compute("Sum(Importe)", "DisplayStatus like ''")
            If IsDBNull(objResult) Then
                decCorrecciones = 0
            Else
                decCorrecciones = objResult
            End If
            objResult = dtAbierto.Compute("Sum(Importe)", "DisplayStatus like '1'")
            If IsDBNull(objResult) Then
                decCancelado = 0
            Else
                decCancelado = objResult
            End If
        End If

        ' Counts show without decimals and amounts with two, using the current culture's
        ' separators, e.g. 1234.5 shows as 1,234.50 in an English culture.
        LblOrdCtas.Text = intNumCtas.ToString("#,##0")
        LblOrdSubT.Text = decOrdSubT.ToString("#,##0.00")
        LblOrdIva.Text = decOrdIva.ToString("#,##0.00")
        LblOrdVtaT.Text = decOrdVtaTot.ToString("#,##0.00")
        LblOrdClientes.Text = decOrdClientes.ToString("#,##0")
        LblOrdPlus.Text = decOrdPlus.ToString("#,##0.00")
        LblOrdPromC.Text = decOrdPromClientes.ToString("#,##0.00")
        LblOrdPromP.Text = decOrdPromPlus.ToString("#,##0.00")
        LblOrdPromCta.Text = decOrdPromCta.ToString("#,##0.00")
        LblOrdVtaAnt.Text = decVtaAnt.ToString("#,##0.00")

        LblOrdAbierto.Text = decAbierto.ToString("#,##0.00")
        LblOrdCambio.Text = decCambio.ToString("#,##0.00")
        LblOrdPropinas.Text = decPropinas.ToString("#,##0.00")
        LblOrdCancel.Text = decCancelado.ToString("#,##0.00")
        LblOrdCorrec.Text = decCorrecciones.ToString("#,##0.00")


        ' Lbl9 shows the 91 total plus change, e.g. 500.00 and 20.00 show as 520.00.
        Lbl9.Text = (_pay91Total + decCambio).ToString("#,##0.00")
        Lbl91.Text = _pay91Total.ToString("#,##0.00")
        Lbl92.Text = _pay92Total.ToString("#,##0.00")
        Lbl93.Text = _pay93Total.ToString("#,##0.00")
        Lbl94.Text = _pay94Total.ToString("#,##0.00")
        Lbl95.Text = _pay95Total.ToString("#,##0.00")
        Lbl96.Text = _pay96Total.ToString("#,##0.00")
        Lbl97.Text = _pay97Total.ToString("#,##0.00")
        Lbl98.Text = _pay98Total.ToString("#,##0.00")
        Lbl99.Text = _pay99Total.ToString("#,##0.00")

        ' The caption shows the order date in yyyy/MM/dd form.
        GroupBox10.Text = "Info Order - " & VarsSubsFuncs.mDatFecOrder.ToString("yyyy/MM/dd")


    End Sub

    ''' <summary>
    ''' Zeroes every figure LoadChecks fills, including tips and previous sales, and writes the
    ''' zeros to the same labels in the same formats; the GroupBox10 caption keeps its last date.
    ''' </summary>
    Public Sub CleanChecksLbls()

        decOrdSubT = 0
        decOrdIva = 0
        decOrdVtaTot = 0
        decOrdClientes = 0
        decOrdPlus = 0
        decOrdPromClientes = 0
        decOrdPromPlus = 0
        decOrdPromCta = 0
        decCambio = 0
        decCancelado = 0
        decCorrecciones = 0
        decAbierto = 0
        decPropinas = 0
        decVtaAnt = 0
        _pay91Total = 0
        _pay92Total = 0
        _pay93Total = 0
        _pay94Total = 0
        _pay95Total = 0
        _pay96Total = 0
        _pay97Total = 0
        _pay98Total = 0
        _pay99Total = 0

        intNumCtas = 0

        LblOrdCtas.Text = intNumCtas.ToString("#,##0")
        LblOrdSubT.Text = decOrdSubT.ToString("#,##0.00")
        LblOrdIva.Text = decOrdIva.ToString("#,##0.00")
        LblOrdVtaT.Text = decOrdVtaTot.ToString("#,##0.00")
        LblOrdClientes.Text = decOrdClientes.ToString("#,##0")
        LblOrdPlus.Text = decOrdPlus.ToString("#,##0.00")
        LblOrdPromC.Text = decOrdPromClientes.ToString("#,##0.00")
        LblOrdPromP.Text = decOrdPromPlus.ToString("#,##0.00")
        LblOrdPromCta.Text = decOrdPromCta.ToString("#,##0.00")
        LblOrdVtaAnt.Text = decVtaAnt.ToString("#,##0.00")

        LblOrdAbierto.Text = decAbierto.ToString("#,##0.00")
        LblOrdCambio.Text = decCambio.ToString("#,##0.00")
        LblOrdPropinas.Text = decPropinas.ToString("#,##0.00")

        LblOrdCancel.Text = decCancelado.ToString("#,##0.00")
        LblOrdCorrec.Text = decCorrecciones.ToString("#,##0.00")

        Lbl9.Text = (_pay91Total + decCambio).ToString("#,##0.00")
        Lbl91.Text = _pay91Total.ToString("#,##0.00")
        Lbl92.Text = _pay92Total.ToString("#,##0.00")
        Lbl93.Text = _pay93Total.ToString("#,##0.00")
        Lbl94.Text = _pay94Total.ToString("#,##0.00")
        Lbl95.Text = _pay95Total.ToString("#,##0.00")
        Lbl96.Text = _pay96Total.ToString("#,##0.00")
        Lbl97.Text = _pay97Total.ToString("#,##0.00")
        Lbl98.Text = _pay98Total.ToString("#,##0.00")
        Lbl99.Text = _pay99Total.ToString("#,##0.00")

    End Sub

    Public Sub SBaseToSQL()

        ' The method index is captured here, on the UI thread, before the worker starts.
        intMetod = CboMetod.SelectedIndex

        CleanChecksLblPdv()
        ProgressBar1.Value = 0
        ProgressBar2.Value = 0

        pb1Max = 4
        pb1Val = 0
        pb2Max = 0
        pb2Val = 0

        ' The buttons stay disabled until BgwQueToSQL_RunWorkerCompleted enables them again.
        Call BtnsEnableDisable(False)

        ' strDbName becomes "BDPdv", the order date as eight yyyyMMdd digits, then "_StP"; DoWork
        ' passes it to DbCopy. strDbFile becomes "BK" followed by the same digits.
        strDbFile = VarsSubsFuncs.mDatFecOrder.ToString("yyyyMMdd")
        strDbName = "BDPdv" & strDbFile & "_StP"
        strDbFile = "BK" & strDbFile

        With BgwQueToSQL
            .WorkerReportsProgress = True
            .WorkerSupportsCancellation = True
            ' RunWorkerAsync throws on a busy worker, so a call during a running job leaves that
            ' job alone; its completion handler still re-enables the buttons.
            If BgwQueToSQL.IsBusy <> True Then
                BgwQueToSQL.RunWorkerAsync()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Reads PdvCta, PdvCdx, PdvPag and PdvCor from the named database into new shared DataTables
    ''' and returns True only when all four load; a missing server name or any exception shows a
    ''' message box and returns False.
    ''' </summary>
    Public Function LoadVtaSQL(ByVal strDbPdvName As String) As Boolean

        Dim bolSuccess As Boolean = False

        If VarSubsFuncsPdv.mStrSQLPdvSvr = "" Then
            MsgBox("Servidor SQL no definido!")
            Return False
        End If

        ' The connection string is built from the stored server, user and password settings and
        ' kept in the shared field.
        VarSubsFuncsPdv.connectionString = "Server=" & VarSubsFuncsPdv.mStrSQLPdvSvr & ";uid=" & VarSubsFuncsPdv.mStrSQLPdvUsr & ";pwd=" & VarSubsFuncsPdv.mStrSQLPdvPas & ";database=" & strDbPdvName

        ' The shared tables are replaced before any query runs, so after a failure they hold new,
        ' possibly partial data rather than the previous contents.
        VarSubsFuncsPdv.PdvCta = New DataTable("PdvCta")
        VarSubsFuncsPdv.PdvCdx = New DataTable("PdvCdx")
        VarSubsFuncsPdv.PdvPag = New DataTable("PdvPag")
        VarSubsFuncsPdv.PdvCor = New DataTable("PdvCor")

        Dim query As String

        Try
            ' One connection serves all four SELECTs, and Using disposes it even when a Fill
            ' throws.
            Using conn As New SqlConnection(VarSubsFuncsPdv.connectionString)
                conn.Open()

                query = "SELECT * FROM dbo.PdvCta"
                Using adapter As New SqlDataAdapter(query, conn)
                    adapter.Fill(VarSubsFuncsPdv.PdvCta)
                End Using

                query = "SELECT * FROM dbo.PdvCdx"
                Using adapter As New SqlDataAdapter(query, conn)
                    adapter.Fill(VarSubsFuncsPdv.PdvCdx)
                End Using

                query = "SELECT * FROM dbo.PdvPag"
                Using adapter As New SqlDataAdapter(query, conn)
                    adapter.Fill(VarSubsFuncsPdv.PdvPag)
                End Using

                query = "SELECT * FROM dbo.PdvCor"
                Using adapter As New SqlDataAdapter(query, conn)
                    adapter.Fill(VarSubsFuncsPdv.PdvCor)
                End Using

                conn.Close()

            End Using

            ' Each table needs its own DataColumn instance, because a column can belong to only
            ' one table and adding it to a second one throws.
            Dim columnNewS As New DataColumn("S", GetType(String))
            columnNewS.DefaultValue = "."
            Dim columnNewO As New DataColumn("S", GetType(String))
            columnNewO.DefaultValue = "."
            Dim columnNewP As New DataColumn("S", GetType(String))
            columnNewP.DefaultValue = "."

            ' The S column, defaulting to ".", is added only where the query did not already
            ' return one; PdvCor never gets it.
            If Not VarSubsFuncsPdv.PdvCta.Columns.Contains("S") Then
                VarSubsFuncsPdv.PdvCta.Columns.Add(columnNewS)
            End If
            If Not VarSubsFuncsPdv.PdvCdx.Columns.Contains("S") Then
                VarSubsFuncsPdv.PdvCdx.Columns.Add(columnNewO)
            End If
            If Not VarSubsFuncsPdv.PdvPag.Columns.Contains("S") Then
                VarSubsFuncsPdv.PdvPag.Columns.Add(columnNewP)
            End If

            VarSubsFuncsPdv.PdvCta.TableName = "PdvCta"
            VarSubsFuncsPdv.PdvCdx.TableName = "PdvCdx"
            VarSubsFuncsPdv.PdvPag.TableName = "PdvPag"
            VarSubsFuncsPdv.PdvCor.TableName = "PdvCor"

            bolSuccess = True

        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try

        Return bolSuccess

    End Function

    ''' <summary>
    ''' Works like LoadVtaSQL but connects to the database named BDPdv and also loads PdvPlu; the S
    ''' column is added only to PdvCta, PdvCdx and PdvPag.
    ''' </summary>
    Public Function LoadVtaSQLFecha(ByVal strDbPdvName As String) As Boolean

        Dim bolSuccess As Boolean = False

        If VarSubsFuncsPdv.mStrSQLPdvSvr = "" Then
            MsgBox("Servidor SQL no definido!")
            Return False
        End If

        ' The database name is fixed to BDPdv in this string.
        VarSubsFuncsPdv.connectionString = "Server=" & VarSubsFuncsPdv.mStrSQLPdvSvr & ";uid=" & VarSubsFuncsPdv.mStrSQLPdvUsr & ";pwd=" & VarSubsFuncsPdv.mStrSQLPdvPas & ";database=" & "BDPdv"

        VarSubsFuncsPdv.PdvCta = New DataTable("PdvCta")
        VarSubsFuncsPdv.PdvCdx = New DataTable("PdvCdx")
        VarSubsFuncsPdv.PdvPag = New DataTable("PdvPag")
        VarSubsFuncsPdv.PdvCor = New DataTable("PdvCor")
        VarSubsFuncsPdv.PdvPlu = New DataTable("PdvPlu")
        Dim query As String

        Try
            Using conn As New SqlConnection(VarSubsFuncsPdv.connectionString)
                conn.Open()

                query = "SELECT * FROM dbo.PdvCta"
                Using adapter As New SqlDataAdapter(query, conn)
                    adapter.Fill(VarSubsFuncsPdv.PdvCta)
                End Using

                query = "SELECT * FROM dbo.PdvCdx"
                Using adapter As New SqlDataAdapter(query, conn)
                    adapter.Fill(VarSubsFuncsPdv.PdvCdx)
                End Using

                query = "SELECT * FROM dbo.PdvPag"
                Using adapter As New SqlDataAdapter(query, conn)
                    adapter.Fill(VarSubsFuncsPdv.PdvPag)
                End Using

                query = "SELECT * FROM dbo.PdvCor"
                Using adapter As New SqlDataAdapter(query, conn)
                    adapter.Fill(VarSubsFuncsPdv.PdvCor)
                End Using

                query = "SELECT * FROM dbo.PdvPlu"
                Using adapter As New SqlDataAdapter(query, conn)
                    adapter.Fill(VarSubsFuncsPdv.PdvPlu)
                End Using

                conn.Close()

            End Using

            Dim columnNewS As New DataColumn("S", GetType(String))
            columnNewS.DefaultValue = "."
            Dim columnNewO As New DataColumn("S", GetType(String))
            columnNewO.DefaultValue = "."
            Dim columnNewP As New DataColumn("S", GetType(String))
            columnNewP.DefaultValue = "."

            If Not VarSubsFuncsPdv.PdvCta.Columns.Contains("S") Then
                VarSubsFuncsPdv.PdvCta.Columns.Add(columnNewS)
            End If
            If Not VarSubsFuncsPdv.PdvCdx.Columns.Contains("S") Then
                VarSubsFuncsPdv.PdvCdx.Columns.Add(columnNewO)
            End If
            If Not VarSubsFuncsPdv.PdvPag.Columns.Contains("S") Then
                VarSubsFuncsPdv.PdvPag.Columns.Add(columnNewP)
            End If

            VarSubsFuncsPdv.PdvCta.TableName = "PdvCta"
            VarSubsFuncsPdv.PdvCdx.TableName = "PdvCdx"
            VarSubsFuncsPdv.PdvPag.TableName = "PdvPag"
            VarSubsFuncsPdv.PdvCor.TableName = "PdvCor"
            VarSubsFuncsPdv.PdvPlu.TableName = "PdvPlu"

            bolSuccess = True

        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try

        Return bolSuccess

    End Function

    ''' <summary>
    ''' Runs on a worker thread: backup, table load, QueToSQL, then an optional save, checking for
    ''' cancellation between steps. Each early Exit Sub ends the work normally, so
    ''' RunWorkerCompleted still runs.
    ''' </summary>
    Private Sub BgwQueToSQL_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BgwQueToSQL.DoWork

        ' With no order records nothing is done, and the completion handler still restores the
        ' buttons.
        If VarsSubsFuncs.dtOrderRecs.Rows.Count <= 0 Then Exit Sub

        pb1Val = 1

        ' strStep holds the message for ChangeLabelsProgress, which ProgressChanged runs on the UI
        ' thread; the value passed is 1 or 2 rather than a percentage.
        strStep = "Backing up DB !!"
        BgwQueToSQL.ReportProgress(1)

        ' If the backup fails, the SQL message is shown and the job stops before any table is
        ' loaded.
        If VarSubsFuncsPdv.DbCopy(strDbName) = False Then
            MsgBox("Copy - " & Chr(13) & Chr(10) & VarSubsFuncsPdv.mStrSQLMsg)
            Exit Sub
        End If

        ' Cancellation is noticed only at these checkpoints; setting e.Cancel marks the result as
        ' cancelled for RunWorkerCompleted.
        If BgwQueToSQL.CancellationPending = True Then
            e.Cancel = True
            Exit Sub
        End If

        strStep = "DB Backed Up!!"
        BgwQueToSQL.ReportProgress(1)
        strStep = "Loading Datatables ..."
        BgwQueToSQL.ReportProgress(1)

        ' LoadVtaSQLFecha shows its own message on failure, so this only stops the job.
        If LoadVtaSQLFecha(VarSubsFuncsPdv.mStrSQLPdvDb) = False Then
            Exit Sub
        End If

        If BgwQueToSQL.CancellationPending = True Then
            e.Cancel = True
            Exit Sub
        End If

        pb1Val = 1

        strStep = "DataTables Loaded"
        BgwQueToSQL.ReportProgress(1)

        ' QueToSQL runs only after the backup and the table load succeed.
        QueToSQL()

        ' SaveToSQL runs only when ChkAutoSave is checked.
        If ChkAutoSave.Checked = True Then
            strStep = "Saving Datatables to SQL ...."
            BgwQueToSQL.ReportProgress(1)

            SaveToSQL()

            If BgwQueToSQL.CancellationPending = True Then
                e.Cancel = True
                Exit Sub
            End If
        End If

        strStep = "Done ...."
        BgwQueToSQL.ReportProgress(2)

        If BgwQueToSQL.CancellationPending = True Then
            e.Cancel = True
            Exit Sub
        End If


    End Sub

    ''' <summary>
    ''' Raised on the UI thread for each ReportProgress, so ChangeLabelsProgress can update
    ''' controls.
    ''' </summary>
    Private Sub BgwQueToSQL_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BgwQueToSQL.ProgressChanged

        ChangeLabelsProgress()

    End Sub

    ''' <summary>
    ''' Runs after every outcome: normal end, early exit, cancellation or exception. It enables
    ''' BtnSave, calls LoadChecksPdv and re-enables the buttons disabled by SBaseToSQL.
    ''' </summary>
    Private Sub BgwQueToSQL_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BgwQueToSQL.RunWorkerCompleted
        BtnSave.Enabled = True
        Call LoadChecksPdv()
        BtnsEnableDisable(True)
    End Sub

End Class
