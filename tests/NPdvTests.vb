''' <summary>
''' Job 14, the Pdv viewer NPdvNotasPdv against the SQL Server stand-in, and the rules it rests on:
''' filters joined in ComputeRows, the sale date and IVA
''' labels from PdvPrm, and PdvCor from the Temporal source.
''' </summary>
Public Class NPdvTests
    Implements IDisposable

    Private ReadOnly sql As New SqlStandIn()

    Public Sub New()
        ' Two accounts in BDPdv; account 1 has two items, a payment and a correction.
        sql.Scalar("BDPdv", "INSERT INTO PdvCta (PdvCta_Sub, PdvCta_Fol) VALUES (100.50, 7), (20, 0)")
        sql.Scalar("BDPdv", "INSERT INTO PdvCdx (PdvCdx_Ptr, PdvCdx_Sub, PdvCdx_Vod) VALUES (1, 60.50, '.'), (1, 40, '.'), (2, 20, '.')")
        sql.Scalar("BDPdv", "INSERT INTO PdvPag (PdvPag_Ptr, PdvPag_Imp) VALUES (1, 116.58)")
        sql.Scalar("BDPdv", "INSERT INTO PdvCor (PdvCor_Ptr, PdvCor_Ext) VALUES (1, 9.50)")
        sql.Scalar("BDPdv", "UPDATE PdvPrm SET PdvPrm_FecVta = '20240305', PdvPrm_Iva = 8, PdvPrm_Prc_Iva_St = '0'")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        sql.Dispose()
    End Sub

    ' BgwLoad reports back through the WinForms context of the test's thread, which WaitFor pumps.
    Private Shared Function NewViewer() As Global.SncToSft.NPdvNotasPdv
        Threading.SynchronizationContext.SetSynchronizationContext(New Windows.Forms.WindowsFormsSynchronizationContext())
        Return New Global.SncToSft.NPdvNotasPdv()
    End Function

    Private Shared Function Counts(frm As Global.SncToSft.NPdvNotasPdv) As String
        Return frm.LblCountCta.Text & "," & frm.LblCountCdx.Text & "," & frm.LblCountPag.Text
    End Function

    ' Read leaves BDPdv's tables in memory, with the S column: the Temporal source.
    Private Sub ReadBDPdv()
        Using main = sql.NewForm()
            Assert.True(main.LoadVtaSQL("BDPdv"))
        End Using
    End Sub

    <Fact>
    Public Sub Viewer_ShowsEachSource_AndRestoresTheBranchOnClose()
        ReadBDPdv()
        Global.SncToSft.VarSubsFuncsPdv.mStrSucursalId = "3"
        Dim svr As String = Global.SncToSft.VarSubsFuncsPdv.mStrSQLPdvSvr
        Using frm = NewViewer()
            frm.Show()
            QueFolder.WaitFor(Function() Not frm.BgwLoad.IsBusy)
            Assert.Equal("2,3,1", Counts(frm))
            frm.CboCta.SelectedIndex = 1
            Assert.Equal("0,3,1", Counts(frm))
            frm.CboCta.SelectedIndex = 0
            ' Account 1: its two items and its payment, C computing them.
            frm.ChkAutoC.Checked = True
            frm.LoadCtaTrans("1")
            Assert.Equal("2,2,1", Counts(frm))
            Assert.Equal("100.50 116.58", frm.TxbR2.Text & " " & frm.TxbR3.Text)
            frm.BtnCompCta.PerformClick()
            Assert.Equal("100.50", frm.TxbR1.Text)
            frm.TxbCompCta.Text = "sum("
            frm.BtnCompCta.PerformClick()
            Assert.Equal("0.00", frm.TxbR1.Text)
            frm.BtnQryRecs.PerformClick()
            Assert.Equal("1", frm.LblCountCta.Text)
            frm.TxbQryCta.Text = "PdvCta_Nope <> 0"
            frm.BtnQryRecs.PerformClick()
            Assert.Equal("1", frm.LblCountCta.Text)
            ' Load read branch 0's settings: point them at the stand-in again. A Read that fails
            ' first (BDPdv_Bk does not exist yet) leaves the viewer able to read.
            Global.SncToSft.VarSubsFuncsPdv.mStrSQLPdvSvr = svr
            Using main = sql.NewForm(), tmrAnswer = sql.Dir.AnswerDialogs("")
                Assert.False(main.LoadVtaSQL("BDPdv_Bk"))
                frm.CboSource.SelectedIndex = 1
                QueFolder.WaitFor(Function() Not frm.BgwLoad.IsBusy)
            End Using
            Assert.Equal("Loaded!! 2,3,1", frm.LblSta.Text & " " & Counts(frm))
            ' Compute keeps its S filter on a database's tables: account 7's subtotal.
            frm.TxbCompCta.Text = "Sum(PdvCta_Sub)"
            frm.BtnCompCta.PerformClick()
            Assert.Equal("100.50", frm.TxbR1.Text)
            ' A database's tables get the S column too, so the S filter works on them.
            frm.CboCdx.SelectedIndex = 1
            Assert.Equal("2,0,1", Counts(frm))
            ' BDPdv_Bk does not exist yet: empty grids.
            frm.CboSource.SelectedIndex = 2
            QueFolder.WaitFor(Function() Not frm.BgwLoad.IsBusy)
            Assert.Equal("Loaded!! 0,0,0", frm.LblSta.Text & " " & Counts(frm))
            frm.Close()
        End Using
        Assert.Equal("3", Global.SncToSft.VarSubsFuncsPdv.mStrSucursalId)
        Assert.NotEqual(svr, Global.SncToSft.VarSubsFuncsPdv.mStrSQLPdvSvr)
    End Sub

    <Fact>
    Public Sub ComputeRows_JoinsTheUserFilterToTheGridFilter()
        Dim t As New DataTable("PdvCta")
        t.Columns.Add("A", GetType(Decimal))
        t.Columns.Add("S", GetType(String))
        t.Rows.Add(1D, "f")
        t.Rows.Add(2D, "t")
        t.Rows.Add(4D, "f")
        Dim bs As New Windows.Forms.BindingSource With {.DataSource = t, .Filter = "S Like 'f'"}
        Using frm As New Global.SncToSft.NPdvNotasPdv(), dgv As New Windows.Forms.DataGridView With {.DataSource = bs}
            ' "A > 1 AND (S Like 'f')".
            Assert.Equal(4D, frm.ComputeRows(dgv, "sum(A)", "A > 1"))
            ' A blank user filter leaves the grid's filter alone.
            Assert.Equal(5D, frm.ComputeRows(dgv, "sum(A)", " "))
            bs.Filter = Nothing
            Assert.Equal(6D, frm.ComputeRows(dgv, "sum(A)", "A > 1"))
            Assert.Equal(7D, frm.ComputeRows(dgv, "sum(A)", ""))
            Assert.Equal(0D, frm.ComputeRows(dgv, "sum(", ""))
        End Using
    End Sub

    <Fact>
    Public Sub SaleDateAndIvaLabels_ComeFromPdvPrmOfTheDatabaseRead()
        Assert.True(Global.SncToSft.VarSubsFuncsPdv.DbBackup(True, 1))
        sql.Scalar("BDPdv_Bk", "UPDATE PdvPrm SET PdvPrm_FecVta = '20240304', PdvPrm_Iva = 16, PdvPrm_Prc_Iva_St = '1'")
        Using frm = NewViewer()
            frm.CboSource.SelectedIndex = 1
            QueFolder.WaitFor(Function() Not frm.BgwLoad.IsBusy)
            Assert.Equal("2024-03-05 8.00 0", frm.LblFecVta.Text & " " & frm.LblIva.Text & " " & frm.LblIvaSta.Text)
            frm.CboSource.SelectedIndex = 2
            QueFolder.WaitFor(Function() Not frm.BgwLoad.IsBusy)
            Assert.Equal("2024-03-04 16.00 1", frm.LblFecVta.Text & " " & frm.LblIva.Text & " " & frm.LblIvaSta.Text)
        End Using
        Assert.Equal(New Date(2024, 3, 4), Global.SncToSft.VarSubsFuncsPdv.mDatFechaVta)
    End Sub

    <Fact>
    Public Sub Cor_ShowsPdvCorOfTheTemporalSource()
        ReadBDPdv()
        Using frm = NewViewer()
            frm.Show()
            QueFolder.WaitFor(Function() Not frm.BgwLoad.IsBusy)
            frm.BtnCor.PerformClick()
            Assert.Equal("PdvCor", frm.GetBoundTableName(frm.DgvCdx))
            Assert.Equal(1, frm.DgvCdx.Rows.Count)
            Assert.Equal(9.5D, CDec(frm.DgvCdx.Rows(0).Cells("PdvCor_Ext").Value))
        End Using
    End Sub

End Class
