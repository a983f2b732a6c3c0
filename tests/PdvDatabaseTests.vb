''' <summary>
''' Jobs 8 to 11 against the SQL Server stand-in: Read (LoadVtaSQL and LoadChecksPdv), Backup,
''' Restore and RFC Restore.
''' </summary>
Public Class PdvDatabaseTests
    Implements IDisposable

    Private ReadOnly sql As New SqlStandIn()

    Public Sub New()
        ' Two accounts and their payments in BDPdv: 150.00 + 24.00 tax, 116.00 cash and 58.00 card.
        sql.Scalar("BDPdv", "INSERT INTO PdvCta (PdvCta_Sub, PdvCta_Iva, PdvCta_Per, PdvCta_Fol, PdvCta_Cam, PdvCta_Pro) VALUES (100, 16, 2, 5, 0, 0), (50, 8, 1, 6, 0, 0)")
        sql.Scalar("BDPdv", "INSERT INTO PdvPag (PdvPag_Plu, PdvPag_Imp) VALUES ('91', 116), ('92', 58)")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        sql.Dispose()
    End Sub

    ' What Backup writes, a literal name in the working folder.
    Private ReadOnly BackupFile As String = "C:\SierraBD\Bak\BDPdv_" & Date.Today.ToString("yyyyMMdd") & ".bak"

    Private Shared Sub AssertPdvTotals(frm As Global.SncToSft.SncToSft)
        Assert.Equal("2", frm.LblPdvCtas.Text)
        Assert.Equal("150.00", frm.LblPdvSubT.Text)
        Assert.Equal("24.00", frm.LblPdvIva.Text)
        Assert.Equal("174.00", frm.LblPdvVtaT.Text)
        Assert.Equal("3", frm.LblPdvClientes.Text)
        Assert.Equal("116.00", frm.Pay91Label.Text)
        Assert.Equal("58.00", frm.Pay92Label.Text)
    End Sub

    <Fact>
    Public Sub Read_Pdv_ShowsTheTablesOfBDPdv()
        Using frm = sql.NewForm()
            Assert.True(frm.LoadVtaSQL("BDPdv"))
            Assert.Equal("PdvCta", VarSubsFuncsPdv.PdvCta.TableName)
            ' Each loaded table but PdvCor gets the S column, "." on every row.
            Assert.Equal(".", VarSubsFuncsPdv.PdvPag.Rows(0)("S"))
            Assert.False(VarSubsFuncsPdv.PdvCor.Columns.Contains("S"))
            frm.LoadChecksPdv()
            AssertPdvTotals(frm)
            ' An item of an earlier day ("f") is Vta Dias Anteriores; clearing the totals zeroes it too.
            sql.Scalar("BDPdv", "INSERT INTO PdvCdx (PdvCdx_Sub, PdvCdx_Fwd, PdvCdx_Vod) VALUES (12.50, 'f', '.')")
            Assert.True(frm.LoadVtaSQL("BDPdv"))
            frm.LoadChecksPdv()
            Assert.Equal("12.50", frm.LblPdvVtaAnt.Text)
            frm.CleanChecksLblPdv()
            Assert.Equal("0.00", frm.LblPdvVtaAnt.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Backup_ThenReadBK_ShowsWhatBDPdvHolds()
        Assert.False(VarSubsFuncsPdv.CheckDatabaseExists("2", "BDPdv_Bk"))
        Assert.True(VarSubsFuncsPdv.DbBackup(True, 1))
        Assert.True(VarSubsFuncsPdv.CheckDatabaseExists("2", "BDPdv_Bk"))
        Using frm = sql.NewForm()
            Assert.True(frm.LoadVtaSQL("BDPdv_Bk"))
            frm.LoadChecksPdv()
            AssertPdvTotals(frm)
        End Using
    End Sub

    <Fact>
    Public Sub Restore_PutsABackupIntoTheDatabaseItsFileNames()
        Assert.True(VarSubsFuncsPdv.DbBackup(False, 1))
        sql.Scalar("BDPdv", "TRUNCATE TABLE PdvCta")
        ' The dialog is answered with the file Backup wrote: BDPdv_<date>.bak goes into BDPdv, the
        ' name up to its first "_".
        Using frm = sql.NewForm(), tmrAnswer = sql.Dir.AnswerDialogs(BackupFile)
            frm.RestoreDb()
        End Using
        Assert.Equal(2, sql.Scalar("BDPdv", "SELECT COUNT(*) FROM PdvCta"))
    End Sub

    <Fact>
    Public Sub RfcRestore_RestoresABakOrItsZipAsTheFirstThreeParts()
        Assert.True(VarSubsFuncsPdv.DbBackup(False, 1))
        Dim rfcBak As String = sql.Dir.File("PBD_20201211_122951_S_Result.bak")
        IO.File.Copy(BackupFile, rfcBak)
        Using frm = sql.NewForm()
            Dim strPosServer As String = VarsSubsFuncs.strServerName
            Assert.True(frm.RestoreDBRfc(rfcBak))
            ' The POS server that Lee saves to NQue.dat stays as it was.
            Assert.Equal(strPosServer, VarsSubsFuncs.strServerName)
            Assert.Equal(2, sql.Scalar("PBD_20201211_122951", "SELECT COUNT(*) FROM PdvCta"))
            ' The same inside a zip under the program's folder, as the RFC Restore button:
            ' extracted into C:\RunDir first.
            Dim strZip As String = "C:\SierraBD\SncActBk\202012\PBD_20201214_100000_S_Result.zip"
            Using z = IO.Compression.ZipFile.Open(sql.Dir.File(strZip), IO.Compression.ZipArchiveMode.Create)
                IO.Compression.ZipFileExtensions.CreateEntryFromFile(z, rfcBak, "PBD_20201214_100000_S_Result.bak")
            End Using
            Using tmrAnswer = sql.Dir.AnswerDialogs(strZip)
                QueFolder.Raise(frm.Button1)
            End Using
            Assert.Equal(2, sql.Scalar("PBD_20201214_100000", "SELECT COUNT(*) FROM PdvCta"))
            ' A name with fewer than five parts fails before anything is sent.
            Assert.Throws(Of IndexOutOfRangeException)(Sub() frm.RestoreDBRfc(sql.Dir.File("PBD_2020.bak")))
        End Using
    End Sub

End Class
