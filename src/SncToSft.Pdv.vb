' Totals the point-of-sale tables held by VarSubsFuncsPdv (accounts, item lines, payments and
' corrections) and shows them in this form's labels, and resets those totals and labels to zero.
' It also enables or disables the form's controls while background workers run, and reflects their
' progress through shared fields set outside these handlers. When the read worker finishes, the
' totals are recalculated, and a double-click on GroupBox2 recalculates them on demand. It
' restores SQL Server databases from backup files, either through a file dialog or from a path
' whose underscore-separated name fixes the database name.
Imports System.Data.SqlClient
Imports System.IO

Partial Public Class SncToSft
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sum of PdvCta_Sub over all account rows; it is the subtotal half of decOrdVtaTot.
    ''' </summary>
    Dim decOrdSubT As Decimal
    ''' <summary>
    ''' Sum of PdvCta_Cam over all account rows; it is shown on its own and is also added to the 91
    ''' payment total for CashPaymentLabel.
    ''' </summary>
    Dim decCambio As Decimal

    ''' <summary>
    ''' Recalculates every total from the in-memory tables and writes them to the labels. If PdvCta
    ''' has no rows, nothing is reset or redrawn, so the labels keep whatever they showed before.
    ''' </summary>
    Public Sub LoadChecksPdv()
        Dim drArray As DataRow()
        Dim strFilter As String

        Dim dtRes As DataTable

        Dim objCon As Object
        ' Accumulators are zeroed first because decAbierto is built with += further down and would
        ' otherwise carry over from the previous call.
        If VarSubsFuncsPdv.PdvCta.Rows.Count <> 0 Then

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

            ' Compute returns DBNull when no row contributes to the aggregate, so each result is
            ' tested before CDec and falls back to 0.
            objCon = VarSubsFuncsPdv.PdvCta.Compute("Sum(PdvCta_Sub)", "")
            If IsDBNull(objCon) Then
                decOrdSubT = 0
            Else
                decOrdSubT = CDec(objCon)
            End If

            objCon = VarSubsFuncsPdv.PdvCta.Compute("Sum(PdvCta_Iva)", "")
            If IsDBNull(objCon) Then
                decOrdIva = 0
            Else
                decOrdIva = CDec(objCon)
            End If

            ' Sale total is subtotal plus tax, for example 1,000.00 + 160.00 = 1,160.00, and it is
            ' the numerator of all three averages below.
            decOrdVtaTot = decOrdSubT + decOrdIva

            objCon = VarSubsFuncsPdv.PdvCta.Compute("Sum(PdvCta_Per)", Nothing)
            If IsDBNull(objCon) Then
                decOrdClientes = 0
            Else
                decOrdClientes = CDec(objCon)
            End If

            ' Counts accounts that have either a nonzero folio or a nonzero subtotal; rows with
            ' both at zero are left out of the account count.
            objCon = VarSubsFuncsPdv.PdvCta.Compute("Count(PdvCta_Fol)", "PdvCta_Fol <> 0 OR PdvCta_Sub <> 0")
            If IsDBNull(objCon) Then
                intNumCtas = 0
            Else
                intNumCtas = CInt(objCon)
            End If

            ' Quantity of items over lines not marked 'V'; the LIKE pattern has no wildcard, so it
            ' matches exactly the value V.
            objCon = VarSubsFuncsPdv.PdvCdx.Compute("Sum(PdvCdx_Can)", "PdvCdx_Vod NOT LIKE 'V'")
            If IsDBNull(objCon) Then
                decOrdPlus = 0
            Else
                decOrdPlus = CDec(objCon)
            End If

            ' Average per customer: with a 1,160.00 sale total and 4 customers this gives 290.00.
            If decOrdClientes = 0 Then
                decOrdPromClientes = 0
            Else
                Try
                    decOrdPromClientes = decOrdVtaTot / decOrdClientes
                Catch ex As Exception
                    decOrdPromClientes = 0
                End Try
            End If

            ' No zero guard here: Decimal division by zero throws DivideByZeroException, which the
            ' Catch turns into 0.
            Try
                decOrdPromPlus = decOrdVtaTot / decOrdPlus
            Catch ex As Exception
                decOrdPromPlus = 0
            End Try

            ' Same pattern for the per-account average; with 0 counted accounts the exception path
            ' yields 0.
            Try
                decOrdPromCta = decOrdVtaTot / intNumCtas
            Catch ex As Exception
                decOrdPromCta = 0
            End Try

            objCon = VarSubsFuncsPdv.PdvCta.Compute("Sum(PdvCta_Cam)", Nothing)
            If IsDBNull(objCon) Then
                decCambio = 0
            Else
                decCambio = CDec(objCon)
            End If
            objCon = VarSubsFuncsPdv.PdvCta.Compute("Sum(PdvCta_Pro)", Nothing)
            If IsDBNull(objCon) Then
                decPropinas = 0
            Else
                decPropinas = CDec(objCon)
            End If

            ' Each payment total sums PdvPag_Imp for payment codes starting with the given two
            ' digits, so a code of 91 or any longer code that begins with 91 falls into the 91
            ' bucket.
            objCon = VarSubsFuncsPdv.PdvPag.Compute("Sum(PdvPag_Imp)", "PdvPag_Plu like '91%' ")
            If IsDBNull(objCon) Then
                _pay91Total = 0
            Else
                _pay91Total = CDec(objCon)
            End If

            objCon = VarSubsFuncsPdv.PdvPag.Compute("Sum(PdvPag_Imp)", "PdvPag_Plu like '92%'")
            If IsDBNull(objCon) Then
                _pay92Total = 0
            Else
                _pay92Total = CDec(objCon)
            End If

            objCon = VarSubsFuncsPdv.PdvPag.Compute("Sum(PdvPag_Imp)", "PdvPag_Plu like '93%'")
            If IsDBNull(objCon) Then
                _pay93Total = 0
            Else
                _pay93Total = CDec(objCon)
            End If

            objCon = VarSubsFuncsPdv.PdvPag.Compute("Sum(PdvPag_Imp)", "PdvPag_Plu like '94%'")
            If IsDBNull(objCon) Then
                _pay94Total = 0
            Else
                _pay94Total = CDec(objCon)
            End If

            objCon = VarSubsFuncsPdv.PdvPag.Compute("Sum(PdvPag_Imp)", "PdvPag_Plu like '95%'")
            If IsDBNull(objCon) Then
                _pay95Total = 0
            Else
                _pay95Total = CDec(objCon)
            End If

            objCon = VarSubsFuncsPdv.PdvPag.Compute("Sum(PdvPag_Imp)", "PdvPag_Plu like '96%'")
            If IsDBNull(objCon) Then
                _pay96Total = 0
            Else
                _pay96Total = CDec(objCon)
            End If

            objCon = VarSubsFuncsPdv.PdvPag.Compute("Sum(PdvPag_Imp)", "PdvPag_Plu like '97%'")
            If IsDBNull(objCon) Then
                _pay97Total = 0
            Else
                _pay97Total = CDec(objCon)
            End If

            objCon = VarSubsFuncsPdv.PdvPag.Compute("Sum(PdvPag_Imp)", "PdvPag_Plu like '98%'")
            If IsDBNull(objCon) Then
                _pay98Total = 0
            Else
                _pay98Total = CDec(objCon)
            End If

            objCon = VarSubsFuncsPdv.PdvPag.Compute("Sum(PdvPag_Imp)", "PdvPag_Plu like '99%'")
            If IsDBNull(objCon) Then
                _pay99Total = 0
            Else
                _pay99Total = CDec(objCon)
            End If

            ' Sums lines flagged 'f' in PdvCdx_Fwd that are not voided; the result is shown as
            ' decVtaAnt.
            objCon = VarSubsFuncsPdv.PdvCdx.Compute("Sum(PdvCdx_Sub)", "PdvCdx_Fwd like 'f' AND PdvCdx_Vod not Like 'V'")
            If IsDBNull(objCon) Then
                decVtaAnt = 0
            Else
                decVtaAnt = CDec(objCon)
            End If

            ' Selects accounts whose PdvCta_StaAbi is 0 so that their item lines can be added to
            ' decAbierto.
            strFilter = "PdvCta_StaAbi = 0"
            drArray = VarSubsFuncsPdv.PdvCta.Select(strFilter)
            If drArray.Count > 0 Then
                ' The outer loop walks a copied table, which leaves drArray free to be reassigned
                ' to each account's item lines inside the loop.
                dtRes = drArray.CopyToDataTable
                For Each drCta As DataRow In dtRes.Rows

                    ' Item lines are matched to the account by PdvCdx_Ptr equal to the account's
                    ' PdvCta_Con.
                    strFilter = "PdvCdx_Ptr = '" & drCta("PdvCta_Con") & "'"
                    drArray = VarSubsFuncsPdv.PdvCdx.Select(strFilter)
                    For Each drCdx As DataRow In drArray
                        Dim strFwd As String
                        ' A null forward flag is treated as an empty string so that the comparison
                        ' with "f" below has a string to test.
                        If Not IsDBNull(drCdx("PdvCdx_Fwd")) Then
                            strFwd = drCdx("PdvCdx_Fwd")
                        Else
                            strFwd = ""
                        End If
                        ' Lines that are voided ('V') or forwarded ('f') are skipped; every other
                        ' line's subtotal is added to the open amount.
                        If drCdx("PdvCdx_Vod") = "V" Or strFwd = "f" Then
                        Else
                            decAbierto += drCdx("PdvCdx_Sub")
                        End If
                    Next
                Next
            End If

            ' Corrections total is the sum of PdvCor_Ext over every correction row.
            objCon = VarSubsFuncsPdv.PdvCor.Compute("Sum(PdvCor_Ext)", "")
            If IsDBNull(objCon) Then
                decCorrecciones = 0
            Else
                decCorrecciones = CDec(objCon)
            End If

            ' Cancelled total is the subtotal of voided lines, which is the complement of the
            ' filter used for decOrdPlus.
            objCon = VarSubsFuncsPdv.PdvCdx.Compute("Sum(PdvCdx_Sub)", "PdvCdx_Vod Like 'V'")
            If IsDBNull(objCon) Then
                decCancelado = 0
            Else
                decCancelado = CDec(objCon)
            End If

            ' Counts are formatted without decimals and amounts with two, both with group
            ' separators from the current culture.
            LblPdvCtas.Text = intNumCtas.ToString("#,##0")
            LblPdvSubT.Text = decOrdSubT.ToString("#,##0.00")
            LblPdvIva.Text = decOrdIva.ToString("#,##0.00")
            LblPdvVtaT.Text = decOrdVtaTot.ToString("#,##0.00")
            LblPdvClientes.Text = decOrdClientes.ToString("#,##0")
            LblPdvPlus.Text = decOrdPlus.ToString("#,##0.00")
            LblPdvPromC.Text = decOrdPromClientes.ToString("#,##0.00")
            LblPdvPromP.Text = decOrdPromPlus.ToString("#,##0.00")
            LblPdvPromCta.Text = decOrdPromCta.ToString("#,##0.00")
            LblPdvVtaAnt.Text = decVtaAnt.ToString("#,##0.00")
            LblPdvAbierto.Text = decAbierto.ToString("#,##0.00")
            LblPdvCambio.Text = decCambio.ToString("#,##0.00")
            LblPdvPropinas.Text = decPropinas.ToString("#,##0.00")
            LblPdvCancel.Text = decCancelado.ToString("#,##0.00")
            LblPdvCorrec.Text = decCorrecciones.ToString("#,##0.00")

            ' Cash shown is the 91 payment total plus the change total, for example 500.00 + 20.00
            ' = 520.00.
            CashPaymentLabel.Text = (_pay91Total + decCambio).ToString("#,##0.00")
            Pay91Label.Text = _pay91Total.ToString("#,##0.00")
            Pay92Label.Text = _pay92Total.ToString("#,##0.00")
            Pay93Label.Text = _pay93Total.ToString("#,##0.00")
            Pay94Label.Text = _pay94Total.ToString("#,##0.00")
            Pay95Label.Text = _pay95Total.ToString("#,##0.00")
            Pay96Label.Text = _pay96Total.ToString("#,##0.00")
            Pay97Label.Text = _pay97Total.ToString("#,##0.00")
            Pay98Label.Text = _pay98Total.ToString("#,##0.00")
            Pay99Label.Text = _pay99Total.ToString("#,##0.00")

        End If
    End Sub

    ''' <summary>
    ''' Zeroes every accumulator, including decVtaAnt, then writes the zeros to the same labels with
    ''' the same formats that LoadChecksPdv uses.
    ''' </summary>
    Public Sub CleanChecksLblPdv()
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

        LblPdvCtas.Text = intNumCtas.ToString("#,##0")
        LblPdvSubT.Text = decOrdSubT.ToString("#,##0.00")
        LblPdvIva.Text = decOrdIva.ToString("#,##0.00")
        LblPdvVtaT.Text = decOrdVtaTot.ToString("#,##0.00")
        LblPdvClientes.Text = decOrdClientes.ToString("#,##0")
        LblPdvPlus.Text = decOrdPlus.ToString("#,##0.00")
        LblPdvPromC.Text = decOrdPromClientes.ToString("#,##0.00")
        LblPdvPromP.Text = decOrdPromPlus.ToString("#,##0.00")
        LblPdvPromCta.Text = decOrdPromCta.ToString("#,##0.00")
        LblPdvVtaAnt.Text = decVtaAnt.ToString("#,##0.00")
        LblPdvAbierto.Text = decAbierto.ToString("#,##0.00")
        LblPdvCambio.Text = decCambio.ToString("#,##0.00")
        LblPdvPropinas.Text = decPropinas.ToString("#,##0.00")
        LblPdvCancel.Text = decCancelado.ToString("#,##0.00")
        LblPdvCorrec.Text = decCorrecciones.ToString("#,##0.00")

        ' With both terms zeroed, the cash label reads 0.00.
        CashPaymentLabel.Text = (_pay91Total + decCambio).ToString("#,##0.00")
        Pay91Label.Text = _pay91Total.ToString("#,##0.00")
        Pay92Label.Text = _pay92Total.ToString("#,##0.00")
        Pay93Label.Text = _pay93Total.ToString("#,##0.00")
        Pay94Label.Text = _pay94Total.ToString("#,##0.00")
        Pay95Label.Text = _pay95Total.ToString("#,##0.00")
        Pay96Label.Text = _pay96Total.ToString("#,##0.00")
        Pay97Label.Text = _pay97Total.ToString("#,##0.00")
        Pay98Label.Text = _pay98Total.ToString("#,##0.00")
        Pay99Label.Text = _pay99Total.ToString("#,##0.00")

    End Sub

    ''' <summary>
    ''' Passing False locks every action button, option and selector. The default True unlocks them
    ''' all, including BtnSave.
    ''' </summary>
    Public Sub BtnsEnableDisable(Optional bolT As Boolean = True)
        BtnRead.Enabled = bolT
        BtnSave.Enabled = bolT
        BtnLeeOrd.Enabled = bolT
        BtnPdv.Enabled = bolT
        BtnNque.Enabled = bolT
        BtnBackupDB.Enabled = bolT
        BtnConvert.Enabled = bolT
        ChkAutoSave.Enabled = bolT
        ChkSQLDbBk.Enabled = bolT
        GroupBox1.Enabled = bolT
        GroupBox4.Enabled = bolT
        CboMetod.Enabled = bolT
        CboSource.Enabled = bolT

    End Sub

    ''' <summary>
    ''' Order matters here: BtnSave is disabled after the blanket re-enable, otherwise
    ''' BtnsEnableDisable would leave it enabled after a read.
    ''' </summary>
    Private Sub BgwReadSQL_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BgwReadSQL.RunWorkerCompleted
        BtnsEnableDisable()
        LoadChecksPdv()
        BtnSave.Enabled = False
    End Sub

    Private Sub BgwBackup_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BgwBackup.RunWorkerCompleted
        BtnsEnableDisable()
    End Sub
    Private Sub BgwSave_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BgwSave.RunWorkerCompleted
        BtnsEnableDisable()
    End Sub

    ''' <summary>
    ''' All three workers ignore the event arguments and redraw from the same shared progress
    ''' fields.
    ''' </summary>
    Private Sub BgwReadSQL_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BgwReadSQL.ProgressChanged
        ChangeLabelsProgress()
    End Sub

    Private Sub BgwBackup_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BgwBackup.ProgressChanged
        ChangeLabelsProgress()
    End Sub

    Private Sub BgwSave_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BgwSave.ProgressChanged
        ChangeLabelsProgress()
    End Sub

    ''' <summary>
    ''' Copies the shared progress fields onto the UI. The maximums are set before the values so
    ''' that a value inside the new range is accepted even when it exceeds the old maximum.
    ''' </summary>
    Public Sub ChangeLabelsProgress()
        ProgressBar1.Maximum = pb1Max
        ProgressBar2.Maximum = pb2Max
        ProgressBar1.Value = pb1Val
        ProgressBar2.Value = pb2Val
        LblStep.Text = strStep
        LblStat.Text = strSta

    End Sub

    Private Sub GroupBox2_DoubleClick(sender As Object, e As System.EventArgs) Handles GroupBox2.DoubleClick
        LoadChecksPdv()
    End Sub

    ''' <summary>
    ''' Lets the user pick a backup file. Cancelling produces an empty path and nothing is restored.
    ''' </summary>
    Public Sub RestoreDb()
        Dim ofd As New OpenFileDialog With {
            .InitialDirectory = "C:\SierraBD",
            .Filter = "bak files (*.bak)|*.bak|all files (*.*)|*.*"}

        Dim dg As DialogResult = ofd.ShowDialog()
        Dim strSelectedFilePath As String
        If dg = Windows.Forms.DialogResult.OK Then
            strSelectedFilePath = ofd.FileName
        Else
            strSelectedFilePath = ""
        End If

        If Not strSelectedFilePath = "" Then
            ' The first argument is the part of the file name before its first underscore, for
            ' example X from X_Y.bak, and the full path is passed along with it.
            VarSubsFuncsPdv.DbRestore(Path.GetFileName(strSelectedFilePath.Replace("\"c, "/"c)).Split("_")(0), strSelectedFilePath)
        End If

    End Sub

    ''' <summary>
    ''' Restores a backup on the server named in TxbSQLPdv and returns True only if the whole script
    ''' ran without an exception.
    ''' </summary>
    Public Function RestoreDBRfc(strFile As String) As Boolean
        ' C:\SierraBD\SncActBk\202012\PBD_20201211_122951_S_Result.zip

        Dim strSqlServer As String = TxbSQLPdv.Text.Trim


        Dim strBaseName As String
        Dim strBaseNameTmp As String

        ' The name must have at least five underscore-separated parts; fewer makes the indexing
        ' below throw before the Try, so the exception reaches the caller.
        strBaseNameTmp = Path.GetFileNameWithoutExtension(strFile.Replace("\"c, "/"c))

        strBaseName = strBaseNameTmp.Split("_")(0)

        Dim strYear As String = strBaseNameTmp.Split("_")(1)
        Dim strDate As String = strBaseNameTmp.Split("_")(2)
        Dim strH As String = strBaseNameTmp.Split("_")(3)
        Dim strM As String = strBaseNameTmp.Split("_")(4)

        Dim sqlComTxt, sqlConTxt As String
        Dim bolSuccess As Boolean = False

        ' Single quotes in the path are doubled so that it stays inside the SQL string literal.
        Dim strFileSql As String = strFile.Replace("'", "''")
        ' The database name is the first three name parts joined by underscores and bracketed,
        ' with any ] doubled. For A_B_C_D_E this gives [A_B_C].
        Dim strDbSql As String = "[" & (strBaseName & "_" & strYear & "_" & strDate).Replace("]", "]]") & "]"

        ' The script switches to master, lists the backup's file set, restores it under the
        ' derived name and then makes SA the owner of the restored database.
        sqlComTxt = "
-- Use master
USE master

-- 3 - Check the logical / physical file names
RESTORE FILELISTONLY
FROM DISK = '" & strFileSql & "'

-- 4 - Restore the files change the location and name
RESTORE DATABASE " & strDbSql & "
   FROM DISK = '" & strFileSql & "'
   --WITH RECOVERY, REPLACE,
   --MOVE '" & strBaseName & "_" & strYear & "_" & strDate & "' TO 'C:\SierraBD\" & strBaseName.Replace("BD", "") & "\" & strBaseName & "_" & strYear & "_" & strDate & "_Data.mdf',
   --MOVE '" & strBaseName & "_" & strYear & "_" & strDate & "_Log' TO 'C:\SierraBD\" & strBaseName.Replace("BD", "") & "\" & strBaseName & "_" & strYear & "_" & strDate & "_Log.ldf'
--GO

-- 5 - Switch owner to system admin
ALTER AUTHORIZATION ON DATABASE::" & strDbSql & " TO SA
--GO
"

        ' The connection logs in as the SQL login sa on the server typed into TxbSQLPdv.
        sqlConTxt = "Server=" & strSqlServer & ";uid=sa;pwd=YOUR_SA_PASSWORD;"

        Try

            Using con As New SqlConnection(sqlConTxt)
                con.Open()

                Using cmd As New SqlCommand(sqlComTxt, con)
                    ' A restore takes as long as it takes, so the command has no time limit.
                    cmd.CommandTimeout = 0
                    cmd.ExecuteNonQuery()
                End Using

                con.Close()
            End Using

            bolSuccess = True

        Catch ex As Exception
            ' Failures are written to the error log and shown to the user, and the function
            ' returns False instead of throwing.
            SaveErrLog(ex.Message)
            MsgBox(ex.Message)
            bolSuccess = False
        End Try

        Return bolSuccess


    End Function

End Class
