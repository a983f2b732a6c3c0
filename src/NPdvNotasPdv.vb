' Shows the PdvCta, PdvCdx, PdvPag and PdvCor tables in three grids, taking them either from
' in-memory tables or from SQL Server through a BackgroundWorker. LoadAllDataTables disables the
' form and starts BgwLoad. Its DoWork fills new tables through LoadDataFromSQL and hands each one
' to a binding source that lives as long as the form. RunWorkerCompleted then binds the grids and
' re-enables the controls. FormatoDataGridView styles a grid by column names prefixed with the
' bound table's name, and DGVColors tints rows by their Vod and S values. Entering a PdvCta row
' filters the other two binding sources by its key, and the combo, compute and query boxes filter,
' total or copy each grid's rows.
Imports System.Threading
Imports System.Data.SqlClient
Imports System.ComponentModel

Public Class NPdvNotasPdv

#Region "Globals and declarations"

    ''' <summary>
    ''' The four listPdv lists hold full column names such as "PdvCdx_Uni", which PrepPdvLists
    ''' rebuilds for one table at a time. FormatoDataGridView tests each header against them, so
    ''' their contents always belong to the grid formatted last.
    ''' </summary>
    Private listPdvHide As New List(Of String)()
    Private listPdvN2 As New List(Of String)()
    Private listPdvRight As New List(Of String)()
    Private listPdvWidth As New List(Of String)()

    Private stCols As String

    ''' <summary>
    ''' Each load replaces these four tables with new objects in BgwLoad_DoWork. After a reload,
    ''' reach the rows through these fields or the binding sources, not through references kept from
    ''' an earlier load.
    ''' </summary>
    Private cPdvCta As New DataTable
    Private cPdvCdx As New DataTable
    Private cPdvPag As New DataTable
    Private cPdvCor As New DataTable

    ''' <summary>
    ''' These binding sources live for the form's lifetime; the worker only swaps their DataSource.
    ''' The combo boxes and LoadCtaTrans set their filters, and ComputeRows and QueryDgv reach the
    ''' underlying DataTable through their DataSource.
    ''' </summary>
    Private bsPdvCta As New BindingSource
    Private bsPdvCdx As New BindingSource
    Private bsPdvPag As New BindingSource
    Private bsPdvCor As New BindingSource

    ''' <summary>
    ''' Tells LoadDataFromSQL where to read: 0 copies the in-memory table passed in, 1 reads the
    ''' BDPdv database, and 2 reads the database named by mStrSQLPdvDb.
    ''' CboSource_SelectedIndexChanged copies it from the combo's index.
    ''' </summary>
    Private intCSource As Integer
    ''' <summary>
    ''' BgwLoad_DoWork writes these two fields before each ReportProgress, and
    ''' BgwLoad_ProgressChanged copies them into Pb1 and LblSta on the UI thread. The reported
    ''' percentage itself is never read.
    ''' </summary>
    Private intPb1Val As Integer
    Private strSta As String
    ''' <summary>
    ''' LoadDataFromSQL sets this flag when a SQL read throws, and each worker run clears it first.
    ''' The worker checks it after every table and loads nothing further once it is true.
    ''' </summary>
    Private bolErrorSQL As Boolean = False
    Private bolRun As Boolean = False

    ''' <summary>
    ''' These three lists are used only by FormatoDgv, through ColumnsVisible, ColumnsN2 and
    ''' ColumnsRight. They hold bare column names without a table prefix, and PrepLists fills them.
    ''' </summary>
    Private listVisible As New List(Of String)()
    Private listN2 As New List(Of String)()
    Private listRight As New List(Of String)()

    ''' <summary>
    ''' Holds the constructor's TypeShow. A value of 1 keeps CboSource disabled, both in Load and
    ''' every time EnableDisableControls re-enables the form, so the user cannot switch the data
    ''' source.
    ''' </summary>
    Private intType As Integer

#End Region
    Public Sub New(Optional ByVal TypeShow As Integer = 0)

        Me.Controls.Clear()
        InitializeComponent()
        intType = TypeShow

    End Sub

    Private strSucT As String

    Private Sub NPdvNotasPdv_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Only case 1 changes anything here; every other value leaves CboSource usable.
        Select Case intType
            Case 1
                CboSource.Enabled = False
            Case Else

        End Select

        ' Index 0 is "*", which the handler turns into the filter "S Like '*'". In a DataView
        ' expression that wildcard matches every non-null S value. These filters are set before
        ' the load below starts, so the worker is not changing the binding sources meanwhile.
        CboCta.SelectedIndex = 0
        CboCdx.SelectedIndex = 0
        CboPag.SelectedIndex = 0
        ' When this actually changes the index, it raises CboSource_SelectedIndexChanged at once,
        ' which sets intCSource and calls LoadAllDataTables. The LoadAllDataTables call further
        ' down then starts nothing while that run is still busy.
        CboSource.SelectedIndex = 0

        GetResources()
        strSucT = mStrSucursalId
        ' Pairs with FormClosing, which writes strSucT back to mStrSucursalId and calls Read_regs
        ' with it.
        Read_regs(0)

        cPdvCta.TableName = "PdvCta"
        cPdvCdx.TableName = "PdvCdx"
        cPdvPag.TableName = "PdvPag"

        ' The load runs asynchronously, so Load returns before any table is filled. The grids are
        ' bound only in BgwLoad_RunWorkerCompleted.
        LoadAllDataTables()

    End Sub


    ''' <summary>
    ''' Most callers run this twice. The first call, before binding, finds an empty table name and
    ''' no columns, so only the grid-wide settings take effect. The second call, after binding, sees
    ''' names like "PdvCta_Fol" and sizes, formats and aligns those columns. Any exception silently
    ''' ends the method, so the later steps, including DGVColors, are skipped.
    ''' </summary>
    Public Sub FormatoDataGridView(dgv As DataGridView, colColor As Color, Optional bolarc As Boolean = True)

        Dim txtT As String
        Try

            ' txtT is the prefix of every data column name. When GetBoundTableName cannot resolve
            ' a table it is empty, and only names like "_Fol" would match below.
            txtT = GetBoundTableName(dgv)


            dgv.Font = New Font("Consolas", 8, FontStyle.Regular)
            dgv.ReadOnly = True
            dgv.AllowUserToAddRows = False
            dgv.AllowUserToDeleteRows = True
            dgv.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            dgv.AllowUserToResizeColumns = True
            dgv.AllowUserToResizeRows = False
            dgv.AdvancedCellBorderStyle.Left = DataGridViewAdvancedCellBorderStyle.Single
            dgv.AdvancedCellBorderStyle.Right = DataGridViewAdvancedCellBorderStyle.Single
            dgv.AdvancedCellBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
            dgv.AdvancedCellBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
            dgv.RowTemplate.ReadOnly = True
            dgv.RowTemplate.Height = dgv.Font.Height + 4 ' Mono draws no cell text in less than the line + 4 px
            dgv.RowTemplate.Resizable = DataGridViewTriState.False
            dgv.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
            dgv.ColumnHeadersVisible = True
            dgv.RowHeadersVisible = False

            Dim stColor As New DataGridViewCellStyle
            stColor.BackColor = colColor
            Dim stColor2 As New DataGridViewCellStyle
            stColor2.BackColor = Color.White
            dgv.RowsDefaultCellStyle = stColor
            ' When mBolRunAdj is true, the alternating style is left as an earlier call set it,
            ' not reset; otherwise every second row turns white.
            If Not mBolRunAdj Then dgv.AlternatingRowsDefaultCellStyle = stColor2

            ' This must run before the loop below, because the loop tests headers against the
            ' lists rebuilt here for txtT.
            PrepPdvLists(txtT)


            ' The width lines look up full names: for a grid bound to PdvCdx this first test looks
            ' for "PdvCdx_91". Columns the table lacks are skipped. The lines have the same form
            ' as those SaveColsToText writes, so its output can be pasted here.
            If dgv.Columns.Contains(txtT & "_91") Then dgv.Columns(txtT & "_91").Width = 67
            If dgv.Columns.Contains(txtT & "_92") Then dgv.Columns(txtT & "_92").Width = 67
            If dgv.Columns.Contains(txtT & "_93") Then dgv.Columns(txtT & "_93").Width = 67
            If dgv.Columns.Contains(txtT & "_94") Then dgv.Columns(txtT & "_94").Width = 67
            If dgv.Columns.Contains(txtT & "_95") Then dgv.Columns(txtT & "_95").Width = 67
            If dgv.Columns.Contains(txtT & "_96") Then dgv.Columns(txtT & "_96").Width = 67
            If dgv.Columns.Contains(txtT & "_97") Then dgv.Columns(txtT & "_97").Width = 67
            If dgv.Columns.Contains(txtT & "_98") Then dgv.Columns(txtT & "_98").Width = 67
            If dgv.Columns.Contains(txtT & "_99") Then dgv.Columns(txtT & "_99").Width = 67

            If dgv.Columns.Contains(txtT & "_Abr") Then dgv.Columns(txtT & "_Abr").Width = 50
            If dgv.Columns.Contains(txtT & "_Bono") Then dgv.Columns(txtT & "_Bono").Width = 67
            If dgv.Columns.Contains(txtT & "_Caj") Then dgv.Columns(txtT & "_Caj").Width = 50
            If dgv.Columns.Contains(txtT & "_Cam") Then dgv.Columns(txtT & "_Cam").Width = 63
            If dgv.Columns.Contains(txtT & "_Can") Then dgv.Columns(txtT & "_Can").Width = 50
            If dgv.Columns.Contains(txtT & "_Cla") Then dgv.Columns(txtT & "_Cla").Width = 50
            If dgv.Columns.Contains(txtT & "_Cli") Then dgv.Columns(txtT & "_Cli").Width = 50
            If dgv.Columns.Contains(txtT & "_Con") Then dgv.Columns(txtT & "_Con").Width = 50
            If dgv.Columns.Contains(txtT & "_Cre") Then dgv.Columns(txtT & "_Cre").Width = 67
            If dgv.Columns.Contains(txtT & "_Cta") Then dgv.Columns(txtT & "_Cta").Width = 50
            If dgv.Columns.Contains(txtT & "_Cve") Then dgv.Columns(txtT & "_Cve").Width = 50
            If dgv.Columns.Contains(txtT & "_DscCalc") Then dgv.Columns(txtT & "_DscCalc").Width = 67
            If dgv.Columns.Contains(txtT & "_Dia") Then dgv.Columns(txtT & "_Dia").Width = 50
            If dgv.Columns.Contains(txtT & "_Env") Then dgv.Columns(txtT & "_Env").Width = 50
            If dgv.Columns.Contains(txtT & "_Ext") Then dgv.Columns(txtT & "_Ext").Width = 67
            If dgv.Columns.Contains(txtT & "_Fec") Then dgv.Columns(txtT & "_Fec").Width = 123
            If dgv.Columns.Contains(txtT & "_FecImp") Then dgv.Columns(txtT & "_FecImp").Width = 123
            If dgv.Columns.Contains(txtT & "_Fol") Then dgv.Columns(txtT & "_Fol").Width = 50
            If dgv.Columns.Contains(txtT & "_FolTxt") Then dgv.Columns(txtT & "_FolTxt").Width = 68
            If dgv.Columns.Contains(txtT & "_Fwd") Then dgv.Columns(txtT & "_Fwd").Width = 50
            If dgv.Columns.Contains(txtT & "_GteCanc") Then dgv.Columns(txtT & "_GteCanc").Width = 74
            If dgv.Columns.Contains(txtT & "_Hom") Then dgv.Columns(txtT & "_Hom").Width = 50
            If dgv.Columns.Contains(txtT & "_Hor") Then dgv.Columns(txtT & "_Hor").Width = 50
            If dgv.Columns.Contains(txtT & "_HorCanc") Then dgv.Columns(txtT & "_HorCanc").Width = 74
            If dgv.Columns.Contains(txtT & "_Hrc") Then dgv.Columns(txtT & "_Hrc").Width = 50
            If dgv.Columns.Contains(txtT & "_Imp") Then dgv.Columns(txtT & "_Imp").Width = 67
            If dgv.Columns.Contains(txtT & "_Iva") Then dgv.Columns(txtT & "_Iva").Width = 67
            If dgv.Columns.Contains(txtT & "_IvaCalc") Then dgv.Columns(txtT & "_IvaCalc").Width = 67
            If dgv.Columns.Contains(txtT & "_Loc") Then dgv.Columns(txtT & "_Loc").Width = 50
            If dgv.Columns.Contains(txtT & "_Mca") Then dgv.Columns(txtT & "_Mca").Width = 50
            If dgv.Columns.Contains(txtT & "_NoL") Then dgv.Columns(txtT & "_NoL").Width = 249
            If dgv.Columns.Contains(txtT & "_NoC") Then dgv.Columns(txtT & "_NoC").Width = 249
            If dgv.Columns.Contains(txtT & "_NomC") Then dgv.Columns(txtT & "_NomC").Width = 249
            If dgv.Columns.Contains(txtT & "_NomL") Then dgv.Columns(txtT & "_NomL").Width = 249
            If dgv.Columns.Contains(txtT & "_NomCta") Then dgv.Columns(txtT & "_NomCta").Width = 68
            If dgv.Columns.Contains(txtT & "_Not") Then dgv.Columns(txtT & "_Not").Width = 50
            If dgv.Columns.Contains(txtT & "_Nota") Then dgv.Columns(txtT & "_Nota").Width = 56
            If dgv.Columns.Contains(txtT & "_NumImp") Then dgv.Columns(txtT & "_NumImp").Width = 68
            If dgv.Columns.Contains(txtT & "_NumPro") Then dgv.Columns(txtT & "_NumPro").Width = 68
            If dgv.Columns.Contains(txtT & "_NumVen") Then dgv.Columns(txtT & "_NumVen").Width = 68
            If dgv.Columns.Contains(txtT & "_Ord") Then dgv.Columns(txtT & "_Ord").Width = 50
            If dgv.Columns.Contains(txtT & "_PagCer") Then dgv.Columns(txtT & "_PagCer").Width = 67
            If dgv.Columns.Contains(txtT & "_Per") Then dgv.Columns(txtT & "_Per").Width = 50
            If dgv.Columns.Contains(txtT & "_Plu") Then dgv.Columns(txtT & "_Plu").Width = 50
            If dgv.Columns.Contains(txtT & "_Pos") Then dgv.Columns(txtT & "_Pos").Width = 50
            If dgv.Columns.Contains(txtT & "_Pro") Then dgv.Columns(txtT & "_Pro").Width = 67
            If dgv.Columns.Contains(txtT & "_Ptr") Then dgv.Columns(txtT & "_Ptr").Width = 50
            If dgv.Columns.Contains(txtT & "_Reo") Then dgv.Columns(txtT & "_Reo").Width = 50
            If dgv.Columns.Contains(txtT & "_SalCer") Then dgv.Columns(txtT & "_SalCer").Width = 67
            If dgv.Columns.Contains(txtT & "_SalPun") Then dgv.Columns(txtT & "_SalPun").Width = 67
            If dgv.Columns.Contains(txtT & "_Sku") Then dgv.Columns(txtT & "_Sku").Width = 50
            If dgv.Columns.Contains(txtT & "_Sta") Then dgv.Columns(txtT & "_Sta").Width = 50
            If dgv.Columns.Contains(txtT & "_StaAbi") Then dgv.Columns(txtT & "_StaAbi").Width = 68
            If dgv.Columns.Contains(txtT & "_StaCort") Then dgv.Columns(txtT & "_StaCort").Width = 74
            If dgv.Columns.Contains(txtT & "_StaEnv") Then dgv.Columns(txtT & "_StaEnv").Width = 68
            If dgv.Columns.Contains(txtT & "_StaEsEfe") Then dgv.Columns(txtT & "_StaEsEfe").Width = 80
            If dgv.Columns.Contains(txtT & "_StaMan") Then dgv.Columns(txtT & "_StaMan").Width = 68
            If dgv.Columns.Contains(txtT & "_StaWeb") Then dgv.Columns(txtT & "_StaWeb").Width = 68
            If dgv.Columns.Contains(txtT & "_Sub") Then dgv.Columns(txtT & "_Sub").Width = 67
            If dgv.Columns.Contains(txtT & "_SubCalc") Then dgv.Columns(txtT & "_SubCalc").Width = 67
            If dgv.Columns.Contains(txtT & "_TarCer") Then dgv.Columns(txtT & "_TarCer").Width = 120
            If dgv.Columns.Contains(txtT & "_TarPun") Then dgv.Columns(txtT & "_TarPun").Width = 120
            If dgv.Columns.Contains(txtT & "_Tot") Then dgv.Columns(txtT & "_Tot").Width = 67
            If dgv.Columns.Contains(txtT & "_TabIva") Then dgv.Columns(txtT & "_TabIva").Width = 68
            If dgv.Columns.Contains(txtT & "_Tca") Then dgv.Columns(txtT & "_Tca").Width = 50
            If dgv.Columns.Contains(txtT & "_Tip") Then dgv.Columns(txtT & "_Tip").Width = 50
            If dgv.Columns.Contains(txtT & "_TipVxt") Then dgv.Columns(txtT & "_TipVxt").Width = 68
            If dgv.Columns.Contains(txtT & "_Uni") Then dgv.Columns(txtT & "_Uni").Width = 67
            If dgv.Columns.Contains(txtT & "_Vod") Then dgv.Columns(txtT & "_Vod").Width = 50
            If dgv.Columns.Contains(txtT & "_VodImp") Then dgv.Columns(txtT & "_VodImp").Width = 68


            ' F, S and P are tested without a prefix. S is the column LoadDataFromSQL adds when a
            ' table lacks it.
            If dgv.Columns.Contains("F") Then dgv.Columns("F").Width = 22
            If dgv.Columns.Contains("S") Then dgv.Columns("S").Width = 22
            If dgv.Columns.Contains("P") Then dgv.Columns("P").Width = 22

            For Each dc As DataGridViewColumn In dgv.Columns
                If ColumnsPdvHidden(dc.HeaderText) Then dc.Visible = False
                If ColumnsPdvN2(dc.HeaderText) Then dc.DefaultCellStyle.Format = "N2"
                If ColumnsPdvRight(dc.HeaderText) Then dc.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Next

            ' Fec is in the right-aligned list but not the N2 list, so the loop leaves its format
            ' alone. These lines then give it a four-digit year, two-digit month and day, and
            ' 24-hour time.
            If dgv.Columns.Contains(txtT & "_Fec") Then dgv.Columns(txtT & "_Fec").DefaultCellStyle.Format = "yyyy/MM/dd HH:mm:ss"
            If dgv.Columns.Contains(txtT & "_FecImp") Then dgv.Columns(txtT & "_FecImp").DefaultCellStyle.Format = "yyyy/MM/dd HH:mm:ss"

            If dgv.Columns.Contains("Fecha") Then dgv.Columns("Fecha").Width = 150
            If dgv.Columns.Contains("Fecha") Then dgv.Columns("Fecha").DefaultCellStyle.Format = "yyyy/MM/dd HH:mm:ss"

            ' Colors are applied last, because DGVColors sets per-cell back colors that take
            ' precedence over the row styles set above.
            DGVColors(dgv)
            dgv.ClearSelection()

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Paints whole rows through each cell's Style, in two passes. First, rows whose
    ''' &lt;table&gt;_Vod is "V" turn yellow. Then rows are colored by S: "f" light salmon, "t" and
    ''' "p" sky blue, "d" and "z" khaki, "m" plum. Any other S, such as the "." default, keeps the
    ''' row styles. Because the S pass runs second, a row with Vod "V" and S "f" ends up light
    ''' salmon.
    ''' </summary>
    Public Sub DGVColors(dgvFolios As DataGridView)

        Dim txtT As String

        txtT = GetBoundTableName(dgvFolios)

        ' One Try covers the whole Vod pass, so the first row that throws shows a message and
        ' leaves the later rows unpainted. The S pass below catches per row and carries on.
        Try 'This is for Vods
            If dgvFolios.Columns.Contains(txtT & "_Vod") Then
                For j As Integer = 0 To dgvFolios.Rows.Count - 1
                    If dgvFolios.Rows(j).Cells(txtT & "_Vod").Value.ToString = "V" Then
                        For i As Integer = 0 To dgvFolios.Rows(j).Cells.Count - 1
                            dgvFolios.Rows(j).Cells(i).Style.BackColor = Color.Yellow
                        Next
                    End If
                Next
            End If
        Catch ex As Exception
            MsgBox("DgvColors V - " & ex.Message)
        End Try

        If dgvFolios.Columns.Contains("S") Then
            For j As Integer = 0 To dgvFolios.Rows.Count - 1
                Try
                    ' ToString on a DBNull gives an empty string, which matches none of the
                    ' letters, so such rows keep their row style.
                    If dgvFolios.Rows(j).Cells("S").Value.ToString = "f" Then
                        For i As Integer = 0 To dgvFolios.Rows(j).Cells.Count - 1
                            dgvFolios.Rows(j).Cells(i).Style.BackColor = Color.LightSalmon
                        Next
                    ElseIf dgvFolios.Rows(j).Cells("S").Value.ToString = "t" Then
                        For i As Integer = 0 To dgvFolios.Rows(j).Cells.Count - 1
                            dgvFolios.Rows(j).Cells(i).Style.BackColor = Color.SkyBlue
                        Next
                    ElseIf dgvFolios.Rows(j).Cells("S").Value.ToString = "p" Then
                        For i As Integer = 0 To dgvFolios.Rows(j).Cells.Count - 1
                            dgvFolios.Rows(j).Cells(i).Style.BackColor = Color.SkyBlue
                        Next
                    ElseIf dgvFolios.Rows(j).Cells("S").Value.ToString = "d" Then
                        For i As Integer = 0 To dgvFolios.Rows(j).Cells.Count - 1
                            dgvFolios.Rows(j).Cells(i).Style.BackColor = Color.Khaki
                        Next
                    ElseIf dgvFolios.Rows(j).Cells("S").Value.ToString = "z" Then
                        For i As Integer = 0 To dgvFolios.Rows(j).Cells.Count - 1
                            dgvFolios.Rows(j).Cells(i).Style.BackColor = Color.Khaki
                        Next
                    ElseIf dgvFolios.Rows(j).Cells("S").Value.ToString = "m" Then
                        For i As Integer = 0 To dgvFolios.Rows(j).Cells.Count - 1
                            dgvFolios.Rows(j).Cells(i).Style.BackColor = Color.Plum
                        Next
                    End If
                Catch ex As Exception
                    MsgBox("DgvColors F - " & ex.Message)
                End Try
            Next

        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the N2 and right-aligned lists as full column names for one table. The bare
    ''' suffixes are added first, then each entry is rewritten with the prefix; for example, "Imp"
    ''' becomes "PdvPag_Imp" when txTabla is "PdvPag". Clearing first keeps names from the
    ''' previously formatted table out, and the hide list is prefixed the same way.
    ''' </summary>
    Public Sub PrepPdvLists(txTabla As String)

        listPdvN2.Clear()
        listPdvHide.Clear()
        listPdvRight.Clear()
        listPdvWidth.Clear()

        ' Columns listed here get the "N2" format; for example, 1234.5 shows as 1,234.50 in a
        ' culture that groups with commas.
        listPdvN2.Add("Uni")
        listPdvN2.Add("Sub")
        listPdvN2.Add("Iva")
        listPdvN2.Add("Cam")
        listPdvN2.Add("Cre")
        listPdvN2.Add("Pro")

        listPdvN2.Add("91")
        listPdvN2.Add("92")
        listPdvN2.Add("93")
        listPdvN2.Add("94")
        listPdvN2.Add("95")
        listPdvN2.Add("96")
        listPdvN2.Add("97")
        listPdvN2.Add("98")
        listPdvN2.Add("99")

        listPdvN2.Add("Bono")

        listPdvN2.Add("Can")

        listPdvN2.Add("Imp")
        listPdvN2.Add("Tot")
        listPdvN2.Add("SalCer")
        listPdvN2.Add("SalPun")
        listPdvN2.Add("PagCer")

        listPdvN2.Add("SubCalc")
        listPdvN2.Add("IvaCalc")
        listPdvN2.Add("Ext")
        listPdvN2.Add("DscCalc")

        ' Right alignment also covers Hor, Fol and Fec, which get no N2 format.
        listPdvRight.Add("Uni")
        listPdvRight.Add("Sub")
        listPdvRight.Add("Iva")
        listPdvRight.Add("Cam")
        listPdvRight.Add("Cre")
        listPdvRight.Add("Pro")

        listPdvRight.Add("91")
        listPdvRight.Add("92")
        listPdvRight.Add("93")
        listPdvRight.Add("94")
        listPdvRight.Add("95")
        listPdvRight.Add("96")
        listPdvRight.Add("97")
        listPdvRight.Add("98")
        listPdvRight.Add("99")

        listPdvRight.Add("Bono")

        listPdvRight.Add("Can")
        listPdvRight.Add("Hor")
        listPdvRight.Add("Fol")
        listPdvRight.Add("Fec")

        listPdvRight.Add("Imp")
        listPdvRight.Add("Tot")
        listPdvRight.Add("SalCer")
        listPdvRight.Add("SalPun")
        listPdvRight.Add("PagCer")

        listPdvRight.Add("SubCalc")
        listPdvRight.Add("IvaCalc")
        listPdvRight.Add("Ext")
        listPdvRight.Add("DscCalc")

        ' The prefixing has to follow all the Adds, because an entry added after it would never
        ' match a header.
        For i = 0 To listPdvRight.Count - 1
            listPdvRight(i) = txTabla & "_" & listPdvRight(i)
        Next

        For i = 0 To listPdvN2.Count - 1
            listPdvN2(i) = txTabla & "_" & listPdvN2(i)
        Next

        For i = 0 To listPdvHide.Count - 1
            listPdvHide(i) = txTabla & "_" & listPdvHide(i)
        Next

    End Sub

    ''' <summary>
    ''' Each of these four checks returns True when col equals an entry of its list, ignoring case
    ''' under the current culture. The lists must have been built by PrepPdvLists for the same table
    ''' as the grid being tested.
    ''' </summary>
    Public Function ColumnsPdvHidden(col As String) As Boolean
        Dim res As Boolean
        If listPdvHide.Contains(col, StringComparer.CurrentCultureIgnoreCase) Then res = True Else res = False
        Return res

    End Function
    Public Function ColumnsPdvN2(col As String) As Boolean
        Dim res As Boolean
        If listPdvN2.Contains(col, StringComparer.CurrentCultureIgnoreCase) Then res = True Else res = False
        Return res

    End Function
    Public Function ColumnsPdvRight(col As String) As Boolean
        Dim res As Boolean
        If listPdvRight.Contains(col, StringComparer.CurrentCultureIgnoreCase) Then res = True Else res = False
        Return res

    End Function
    Public Function ColumnsPdvWidth(col As String) As Boolean
        Dim res As Boolean
        If listPdvWidth.Contains(col, StringComparer.CurrentCultureIgnoreCase) Then res = True Else res = False
        Return res

    End Function

    ''' <summary>
    ''' Removes every filter on all three binding sources: the key filter from LoadCtaTrans and the
    ''' S filters from the combo boxes. It then rebinds DgvCta to bsPdvCta, which also replaces a
    ''' QueryDgv copy shown there. The combo boxes keep showing their letters even though their
    ''' filters are gone.
    ''' </summary>
    Private Sub BtnCta_Click(sender As Object, e As EventArgs) Handles BtnCta.Click
        DgvCdx.ClearSelection()
        DgvPag.ClearSelection()
        DgvCta.ClearSelection()
        DgvCta.DataSource = Nothing

        bsPdvCta.Filter = Nothing
        bsPdvCdx.Filter = Nothing
        bsPdvPag.Filter = Nothing

        FormatoDataGridView(DgvCta, Color.GreenYellow)
        DgvCta.DataSource = bsPdvCta
        FormatoDataGridView(DgvCta, Color.GreenYellow)

        ClearCountDgv()
    End Sub

    ''' <summary>
    ''' Same steps as BtnCta_Click, for DgvCdx and bsPdvCdx. It also brings PdvCdx back if
    ''' BtnCor_Click had put PdvCor in this grid.
    ''' </summary>
    Private Sub BtnCdx_Click(sender As Object, e As EventArgs) Handles BtnCdx.Click
        DgvCdx.ClearSelection()
        DgvPag.ClearSelection()
        DgvCta.ClearSelection()
        DgvCdx.DataSource = Nothing

        bsPdvCta.Filter = Nothing
        bsPdvCdx.Filter = Nothing
        bsPdvPag.Filter = Nothing

        FormatoDataGridView(DgvCdx, Color.Cyan)
        DgvCdx.DataSource = bsPdvCdx
        FormatoDataGridView(DgvCdx, Color.Cyan)

        ClearCountDgv()
    End Sub

    ''' <summary>
    ''' Same steps as BtnCta_Click, for DgvPag and bsPdvPag. It also brings PdvPag back after
    ''' BtnF_Click showed RfcFac here.
    ''' </summary>
    Private Sub BtnPag_Click(sender As Object, e As EventArgs) Handles BtnPag.Click
        DgvCdx.ClearSelection()
        DgvPag.ClearSelection()
        DgvCta.ClearSelection()
        DgvPag.DataSource = Nothing

        bsPdvCta.Filter = Nothing
        bsPdvCdx.Filter = Nothing
        bsPdvPag.Filter = Nothing

        FormatoDataGridView(DgvPag, Color.LightGreen)
        DgvPag.DataSource = bsPdvPag
        FormatoDataGridView(DgvPag, Color.LightGreen)

        ClearCountDgv()
    End Sub

    ''' <summary>
    ''' PdvCor has no grid of its own, so it is shown in DgvCdx in light yellow. Unlike the other
    ''' buttons, this one leaves all filters as they are.
    ''' </summary>
    Private Sub BtnCor_Click(sender As Object, e As EventArgs) Handles BtnCor.Click

        DgvCdx.DataSource = Nothing

        FormatoDataGridView(DgvCdx, Color.LightYellow)
        DgvCdx.DataSource = bsPdvCor
        FormatoDataGridView(DgvCdx, Color.LightYellow)

        ClearCountDgv()

    End Sub

    ''' <summary>
    ''' The counts come from the grids, so they reflect the current filter or QueryDgv copy; for
    ''' example, 1234 rows show as "1,234". Passing 1 keeps the DgvCta selection, which LoadCtaTrans
    ''' needs because it runs when a DgvCta row is entered.
    ''' </summary>
    Public Sub ClearCountDgv(Optional ByVal intI As Integer = 0)
        If intI <> 1 Then DgvCta.ClearSelection()
        DgvCdx.ClearSelection()
        DgvPag.ClearSelection()

        LblCountCta.Text = DgvCta.Rows.Count.ToString("#,##0")
        LblCountCdx.Text = DgvCdx.Rows.Count.ToString("#,##0")
        LblCountPag.Text = DgvPag.Rows.Count.ToString("#,##0")
    End Sub

#Region "Old Methods of Filling and DGV"

    ''' <summary>
    ''' Returns a new table named dt.TableName from the source chosen by intCSource. For source 0,
    ''' dt supplies the rows; for sources 1 and 2 it supplies only the name. So New
    ''' DataTable("PdvPrm") reads a real table from SQL but gives an empty copy for source 0. Any
    ''' other intCSource value, or a database CheckDatabaseExists rejects, yields an empty table
    ''' holding only the S column.
    ''' </summary>
    Public Function LoadDataFromSQL(dt As DataTable) As DataTable

        Dim cPdvTable As New DataTable

        Select Case intCSource
            Case 0

                cPdvTable = dt.Copy
                cPdvTable.TableName = dt.TableName


            ' Both SQL cases use the same server and credentials from the mStrSQLPdv values and
            ' differ only in the database: the fixed BDPdv for 1, and mStrSQLPdvDb for 2.
            Case 1, 2

                Dim stSql As String = String.Empty

                Dim cDbToScan As String
                If intCSource = 1 Then
                    connectionString = "Server=" & mStrSQLPdvSvr & ";uid=" & mStrSQLPdvUsr & ";pwd=" & mStrSQLPdvPas & ";database=" & "BDPdv"
                    cDbToScan = "BDPdv"
                Else
                    connectionString = "Server=" & mStrSQLPdvSvr & ";uid=" & mStrSQLPdvUsr & ";pwd=" & mStrSQLPdvPas & ";database=" & mStrSQLPdvDb
                    cDbToScan = mStrSQLPdvDb
                End If

                Try
                    If CheckDatabaseExists("2", cDbToScan) Then
                        Using SCon As New SqlConnection(connectionString)
                            SCon.Open()

                            stSql = "Select Count(*) from " & dt.TableName
                            Using cmdCount As New SqlCommand
                                cmdCount.Connection = SCon
                                cmdCount.CommandText = stSql
                                cmdCount.CommandType = CommandType.Text
                                Try
                                    Dim intL As Int16 = Convert.ToInt16(cmdCount.ExecuteScalar())
                                Catch ex As Exception

                                End Try
                            End Using

                            ' The SQL table must have the same name as the in-memory one; for
                            ' example, "PdvCta" reads dbo.PdvCta. Fill creates the columns and
                            ' rows in the empty cPdvTable.
                            stSql = "SELECT * FROM dbo." & dt.TableName
                            Using daTable As New SqlDataAdapter(stSql, SCon)

                                daTable.Fill(cPdvTable)

                            End Using

                            SCon.Close()
                        End Using
                    End If

                Catch ex As Exception
                    MsgBox(ex.Message)
                    bolErrorSQL = True
                Finally
                End Try
        End Select

        ' The name is reset so that GetBoundTableName and LoadDTableToDGV, which both rely on it,
        ' see the source's name whichever case ran.
        cPdvTable.TableName = dt.TableName
        ' The S filters and computes need the S column that LoadVtaSQL gives the tables in memory.
        If Not cPdvTable.Columns.Contains("S") Then cPdvTable.Columns.Add(New DataColumn("S", GetType(String)) With {.DefaultValue = "."})

        Return cPdvTable

    End Function

    ''' <summary>
    ''' Picks the grid and color from bs.DataSource.ToString, which for a DataTable without a
    ''' DisplayExpression is its TableName; PdvCor goes to DgvCdx. Like the button handlers, it
    ''' unbinds, formats, binds and formats again, but binds through DgvBind. A table name not
    ''' listed here binds nothing.
    ''' </summary>
    Public Function LoadDTableToDGV(bs As BindingSource) As Boolean
        Dim bolRes As Boolean = False

        Select Case bs.DataSource.ToString
            Case "PdvCta"
                DgvBind(Nothing, DgvCta)
                FormatoDataGridView(DgvCta, Color.GreenYellow)
                DgvBind(bs, DgvCta)
                FormatoDataGridView(DgvCta, Color.GreenYellow)
            Case "PdvCdx"
                DgvBind(Nothing, DgvCdx)
                FormatoDataGridView(DgvCdx, Color.Cyan)
                DgvBind(bs, DgvCdx)
                FormatoDataGridView(DgvCdx, Color.Cyan)
            Case "PdvPag"
                DgvBind(Nothing, DgvPag)
                FormatoDataGridView(DgvPag, Color.LightGreen)
                DgvBind(bs, DgvPag)
                FormatoDataGridView(DgvPag, Color.LightGreen)
            Case "PdvCor"
                DgvBind(Nothing, DgvCdx)
                FormatoDataGridView(DgvCdx, Color.LightYellow)
                DgvBind(bs, DgvCdx)
                FormatoDataGridView(DgvCdx, Color.LightYellow)

        End Select

        DgvCta.ClearSelection()
        DgvCdx.ClearSelection()
        DgvPag.ClearSelection()

        Return bolRes
    End Function

    ''' <summary>
    ''' Disables the form except the progress bar and status label, then unbinds the grids so they
    ''' don't follow the binding sources while the worker swaps their DataSource. If the worker is
    ''' already running, nothing new starts. A running load reads intCSource afresh for each table.
    ''' </summary>
    Public Sub LoadAllDataTables()
        EnableDisableControls(Me.Controls, False)

        Pb1.Value = 0
        ' There is one step per table, PdvCta to PdvCor; reading PdvPrm has no step of its own.
        Pb1.Maximum = 4

        DgvCta.DataSource = Nothing
        DgvCdx.DataSource = Nothing
        DgvPag.DataSource = Nothing

        If Not BgwLoad.IsBusy Then
            BgwLoad.RunWorkerAsync()
        Else
        End If
    End Sub

    Private Delegate Sub DgvBindInvoker(dt As BindingSource, dgv As DataGridView) ' Dedicated Thread target for not messing with Form elements directly without Thread checks.
    ''' <summary>
    ''' Off the UI thread, this queues the assignment with BeginInvoke and returns at once, so code
    ''' after the call may run before the grid is bound. On the UI thread, as when called from
    ''' RunWorkerCompleted, it assigns directly.
    ''' </summary>
    Public Sub DgvBind(dt As BindingSource, dgv As DataGridView)
        If dgv.InvokeRequired Then
            dgv.BeginInvoke(New DgvBindInvoker(AddressOf DgvBind), dt, dgv)
        Else
            dgv.DataSource = dt
        End If
    End Sub


#End Region

    ''' <summary>
    ''' Shows the resized column's index, name and width, for example "3,PdvCta_Fol,50", so sizes
    ''' can be read before double-clicking Label1 to save them.
    ''' </summary>
    Private Sub DgvCta_ColumnWidthChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles DgvCta.ColumnWidthChanged

        Label1.Text = e.Column.Index & "," & e.Column.Name & "," & e.Column.Width.ToString

    End Sub

    ''' <summary>
    ''' Writes one VB statement per column of the three grids, in the form of FormatoDataGridView's
    ''' width lines, with each column's current width. Removing the table name from dc.Name leaves
    ''' the suffix; for example, "PdvCta_Fol" becomes "_Fol". The file is overwritten on every call.
    ''' </summary>
    Public Sub SaveColsToText()

        Dim listCols As New List(Of String)
        Dim listLines As New List(Of String)
        Dim listColsN2 As New List(Of String)
        Dim listColsRight As New List(Of String)

        Dim listDgv As New List(Of DataGridView)
        listDgv.Add(DgvCta)
        listDgv.Add(DgvCdx)
        listDgv.Add(DgvPag)
        For Each DgvTemp As DataGridView In listDgv
            For Each dc As DataGridViewColumn In DgvTemp.Columns
                Dim stCol As String
                Dim stTable As String
                Dim intColNum As Integer
                Dim intColWidth As Integer

                stTable = GetBoundTableName(DgvTemp)
                stCol = dc.Name.Replace(stTable, "")

                intColNum = dc.Index
                intColWidth = dc.Width

                ' Padding the index to three digits makes the string sort follow column order:
                ' "007" sorts before "012", whereas unpadded "12" would sort before "7". The three
                ' grids share index values, so columns with equal indices from different grids end
                ' up next to each other.
                listCols.Add(intColNum.ToString _
                             .PadLeft(3, "0") & ",If dgv.Columns.Contains(txtT & " & Chr(34) & stCol & Chr(34) & ") Then dgv.Columns(txtT & " & Chr(34) & stCol & Chr(34) & ").Width = " & intColWidth)

            Next
        Next

        listCols.Sort()

        Dim swCols As System.IO.StreamWriter
        Try
            swCols = New System.IO.StreamWriter(CurrentDir & "\" & stCols & "_Cols.txt", False)
            For Each stLine As String In listCols
                ' Splitting at commas drops the index prefix. The generated statement has no comma
                ' of its own, so element 1 is the whole statement.
                swCols.WriteLine(stLine.Split(","c)(1))
            Next
            swCols.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    Private Sub Label1_DoubleClick(sender As Object, e As EventArgs) Handles Label1.DoubleClick

        SaveColsToText()

    End Sub

    ''' <summary>
    ''' Double-clicking a count label fits that grid's columns to their cell contents, ignoring the
    ''' headers.
    ''' </summary>
    Private Sub LblCountCta_DoubleClick(sender As Object, e As EventArgs) Handles LblCountCta.DoubleClick
        DgvCta.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCellsExceptHeader)
    End Sub

    Private Sub LblCountCdx_DoubleClick(sender As Object, e As EventArgs) Handles LblCountCdx.DoubleClick
        DgvCdx.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCellsExceptHeader)
    End Sub

    Private Sub LblCountPag_DoubleClick(sender As Object, e As EventArgs) Handles LblCountPag.DoubleClick
        DgvPag.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCellsExceptHeader)
    End Sub

    ''' <summary>
    ''' Ignores entries when no row is selected, which happens while binding or after
    ''' ClearSelection, as well as the header index -1. A NULL PdvCta_Con, or any error such as the
    ''' column being missing from the grid's current source, leaves the other grids unchanged.
    ''' </summary>
    Private Sub DgvCta_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DgvCta.RowEnter

        If DgvCta.SelectedRows.Count = 0 Then Exit Sub
        If e.RowIndex < 0 Then Exit Sub

        Try

            Dim objRec As Object = DgvCta.Rows(e.RowIndex).Cells("PdvCta_Con").Value

            If IsDBNull(objRec) Then Exit Sub

            LoadCtaTrans(objRec)

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Filters bsPdvCdx and bsPdvPag to rows whose _Ptr equals strRec; for example, "1234" gives
    ''' "PdvCdx_Ptr = '1234'". This replaces any S filter from CboCdx or CboPag, and a grid showing
    ''' a QueryDgv copy is not affected. With ChkAutoC checked, the compute results are refreshed
    ''' for the new subset. Rows are recolored because the set shown has changed.
    ''' </summary>
    Public Sub LoadCtaTrans(strRec As String)

        Dim dtTableCdx, dtTablePag As New DataTable

        bsPdvCdx.Filter = "PdvCdx_Ptr = '" & strRec & "'"
        bsPdvPag.Filter = "PdvPag_Ptr = '" & strRec & "'"


        If ChkAutoC.Checked Then
            TxbR2.Text = ComputeRows(DgvCdx, TxbCompCdx.Text, TxbCompFiltCdx.Text).ToString("N2")
            TxbR3.Text = ComputeRows(DgvPag, TxbCompPag.Text, TxbCompFiltPag.Text).ToString("N2")
        End If

        DGVColors(DgvCta)
        DGVColors(DgvCdx)
        DGVColors(DgvPag)

        ClearCountDgv(1)

    End Sub

    ''' <summary>
    ''' The combo's index is the intCSource code, and every change reloads all the tables from that
    ''' source.
    ''' </summary>
    Private Sub CboSource_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboSource.SelectedIndexChanged
        intCSource = CboSource.SelectedIndex
        LoadAllDataTables()
    End Sub

    ''' <summary>
    ''' Evaluates strComp with DataTable.Compute on the table behind the grid's BindingSource,
    ''' limited by both strFilt and that BindingSource's own filter, so the result covers the rows
    ''' the grid shows that also pass strFilt. It returns 0 when Compute gives DBNull, as a Sum over
    ''' no rows does, or on any error, including a grid not bound to a BindingSource.
    ''' </summary>
    Public Function ComputeRows(dgv As DataGridView, strComp As String, strFilt As String) As Decimal
        Dim dVal As Decimal

        Dim bs As BindingSource = TryCast(dgv.DataSource, BindingSource)
        Dim res As Object

        Try

            Dim strCombinedFilter As String = bs.Filter

            ' strFilt "S like '*'" with bs.Filter "PdvCdx_Ptr = '12'" gives "S like '*' AND
            ' (PdvCdx_Ptr = '12')". An empty strFilt leaves bs.Filter alone as the filter. An
            ' empty bs.Filter leaves strFilt alone, because a Nothing string compares equal to ""
            ' in VB.
            If (strCombinedFilter <> Nothing Or strCombinedFilter <> "") And strFilt.Trim <> "" Then strCombinedFilter = " AND (" & bs.Filter & ")"

            ' Double quotes are turned into single quotes because DataTable expressions delimit
            ' strings with single quotes.
            res = bs.DataSource.Compute(strComp.Trim.Replace(Chr(34), "'"), strFilt.Trim & strCombinedFilter)

            If IsDBNull(res) Then
                dVal = 0
            Else
                ' A result CDec cannot convert, such as a date, throws, and the catch leaves the 0
                ' default.
                dVal = CDec(res)
            End If
        Catch ex As Exception

        End Try

        Return dVal

    End Function

    Private Sub BtnCompCta_Click(sender As Object, e As EventArgs) Handles BtnCompCta.Click
        TxbR1.Text = ComputeRows(DgvCta, TxbCompCta.Text, TxbCompFiltCta.Text).ToString("N2")
    End Sub

    Private Sub BtnCompCdx_Click(sender As Object, e As EventArgs) Handles BtnCompCdx.Click
        TxbR2.Text = ComputeRows(DgvCdx, TxbCompCdx.Text, TxbCompFiltCdx.Text).ToString("N2")
    End Sub

    Private Sub BtnCompPag_Click(sender As Object, e As EventArgs) Handles BtnCompPag.Click
        TxbR3.Text = ComputeRows(DgvPag, TxbCompPag.Text, TxbCompFiltPag.Text).ToString("N2")
    End Sub

    ''' <summary>
    ''' Runs DataTable.Select on the whole table behind the grid's BindingSource, so that
    ''' BindingSource's filter is not applied. It rebinds the grid to a new BindingSource over a
    ''' copy of the matching rows. From then on, LoadCtaTrans and the combo filters no longer change
    ''' this grid until its button rebinds it, and a second query runs only on the copy.
    ''' </summary>
    Function QueryDgv(dgv As DataGridView, strQry As String, strSort As String) As Boolean

        Dim stColor As Color = Color.GreenYellow

        Dim drOrigin() As DataRow
        Dim dt As New DataTable
        Dim bsNew As New BindingSource

        Dim dgvSource As BindingSource = TryCast(dgv.DataSource, BindingSource)

        ' --- Handling the BindingSource as it is always a DtView.ToTable but will not do a datatype selection

        Try

            Dim res As Object

            res = dgvSource.DataSource.Select(strQry, strSort)
            drOrigin = res
            ' CopyToDataTable throws on an empty array, so a query with no matches leaves the new,
            ' column-less DataTable and the grid shows nothing.
            If drOrigin.Length > 0 Then
                dt = drOrigin.CopyToDataTable
            End If

            ' ToString gives the source table's name. The copy takes it so that the color choice,
            ' FormatoDataGridView's prefixes and a later query keep working.
            dt.TableName = dgvSource.DataSource.ToString

            Select Case dt.TableName
                Case "PdvCta"
                    stColor = Color.GreenYellow

                Case "PdvCdx"
                    stColor = Color.Cyan
                Case "PdvPag"
                    stColor = Color.LightGreen

                Case "PdvCor"
                    stColor = Color.LightYellow
            End Select

            bsNew.DataSource = dt
            dgv.DataSource = Nothing
            FormatoDataGridView(dgv, stColor)
            dgv.DataSource = bsNew
            FormatoDataGridView(dgv, stColor)

            ClearCountDgv(0)
        Catch ex As Exception

        End Try


        Return True

    End Function

    Private Sub BtnQryRecs_Click(sender As Object, e As EventArgs) Handles BtnQryRecs.Click
        QueryDgv(DgvCta, TxbQryCta.Text, TxbQrySortCta.Text)
    End Sub

    Private Sub BtnQryCdx_Click(sender As Object, e As EventArgs) Handles BtnQryCdx.Click
        QueryDgv(DgvCdx, TxbQryCdx.Text, TxbQrySortCdx.Text)
    End Sub

    Private Sub BtxQryPag_Click(sender As Object, e As EventArgs) Handles BtxQryPag.Click
        QueryDgv(DgvPag, TxbQryPag.Text, TxbQrySortPag.Text)
    End Sub

#Region "Background Worker for Loading"

    ''' <summary>
    ''' Runs on a worker thread and loads PdvCta, PdvCdx, PdvPag and PdvCor in that order, each only
    ''' if the earlier reads raised no SQL error. Each table goes to its binding source with the
    ''' filter cleared, sorted on a key column when it has rows. Last, it reads PdvPrm into module
    ''' values. LoadAllDataTables has unbound the grids, so the binding sources have no grid to
    ''' update meanwhile.
    ''' </summary>
    Private Sub BgwLoad_DoWork(sender As Object, e As DoWorkEventArgs) Handles BgwLoad.DoWork

        cPdvCta = New DataTable
        cPdvCdx = New DataTable
        cPdvPag = New DataTable
        cPdvCor = New DataTable

        cPdvCta.TableName = "PdvCta"
        cPdvCdx.TableName = "PdvCdx"
        cPdvPag.TableName = "PdvPag"
        cPdvCor.TableName = "PdvCor"

        bolErrorSQL = False
        intPb1Val = 0
        strSta = "PdvCta"
        BgwLoad.ReportProgress(2)
        ' Copy gives a table separate from the one LoadDataFromSQL returned. For source 0, that
        ' returned table is itself a copy of the in-memory one.
        cPdvCta = LoadDataFromSQL(PdvCta).Copy
        bsPdvCta.DataSource = cPdvCta
        bsPdvCta.Filter = Nothing
        ' With zero rows the sort is skipped. A table from a failed or rejected read has no
        ' PdvCta_Con column, and sorting on a missing column would throw.
        If cPdvCta.Rows.Count > 0 Then bsPdvCta.Sort = "PdvCta_Con ASC"
        If Not bolErrorSQL Then
            intPb1Val = 1
            strSta = "PdvCdx"
            BgwLoad.ReportProgress(2)
            cPdvCdx = LoadDataFromSQL(PdvCdx).Copy
            bsPdvCdx.DataSource = cPdvCdx
            bsPdvCdx.Filter = Nothing
            If cPdvCdx.Rows.Count > 0 Then bsPdvCdx.Sort = "PdvCdx_Cve ASC"
            If Not bolErrorSQL Then
                intPb1Val = 2
                strSta = "PdvPag"
                BgwLoad.ReportProgress(2)
                cPdvPag = LoadDataFromSQL(PdvPag).Copy
                bsPdvPag.DataSource = cPdvPag
                bsPdvPag.Filter = Nothing
                If cPdvPag.Rows.Count > 0 Then bsPdvPag.Sort = "PdvPag_Con ASC"

                If Not bolErrorSQL Then
                    intPb1Val = 3
                    strSta = "PdvCor"
                    BgwLoad.ReportProgress(2)
                    cPdvCor = LoadDataFromSQL(PdvCor).Copy
                    bsPdvCor.DataSource = cPdvCor
                    bsPdvCor.Filter = Nothing
                    ' Each PdvPrm row overwrites the three module values, so with several rows the
                    ' last one wins, and with none they keep their earlier values. An exception
                    ' here ends DoWork; RunWorkerCompleted still runs and binds whatever the
                    ' binding sources hold.
                    For Each drPrm As DataRow In LoadDataFromSQL(New DataTable("PdvPrm")).Rows
                        mDatFechaVta = drPrm("PdvPrm_FecVta")
                        mPdvPrm_Iva = drPrm("PdvPrm_Iva")
                        mPdvPrc_Iva_St = drPrm("PdvPrm_Prc_Iva_St")
                    Next

                    ' Pb1 reaches its maximum of 4 and shows "Loaded!!" only when all four tables
                    ' were read without a SQL error.
                    If Not bolErrorSQL Then
                        intPb1Val = 4
                        strSta = "Loaded!!"
                        BgwLoad.ReportProgress(2)
                    End If
                End If
            End If
        End If
    End Sub
#End Region


    ''' <summary>
    ''' The bar takes intPb1Val, from 0 to 4 against the Maximum set in LoadAllDataTables, not the
    ''' percentage passed to ReportProgress.
    ''' </summary>
    Private Sub BgwLoad_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles BgwLoad.ProgressChanged

        Pb1.Value = intPb1Val
        LblSta.Text = strSta

    End Sub

    ''' <summary>
    ''' Runs on the UI thread and binds the three grids whether or not a read failed, so after an
    ''' error they show the tables loaded before it plus empty ones. PdvCor is not bound here;
    ''' BtnCor_Click shows it. Controls are re-enabled only after the labels show the PdvPrm values.
    ''' </summary>
    Private Sub BgwLoad_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BgwLoad.RunWorkerCompleted

        LoadDTableToDGV(bsPdvCta)
        LoadDTableToDGV(bsPdvCdx)
        LoadDTableToDGV(bsPdvPag)
        ClearCountDgv()

        LblFecVta.Text = mDatFechaVta.ToString("yyyy-MM-dd")
        LblIva.Text = mPdvPrm_Iva.ToString("N2")
        LblIvaSta.Text = mPdvPrc_Iva_St

        EnableDisableControls(Me.Controls, True)

    End Sub

    ''' <summary>
    ''' Formatting, which ends with DGVColors, is applied again after each sort so the row colors
    ''' match the new row order.
    ''' </summary>
    Private Sub DgvCta_Sorted(sender As Object, e As EventArgs) Handles DgvCta.Sorted
        FormatoDataGridView(DgvCta, Color.GreenYellow)
    End Sub

    Private Sub DgvPag_Sorted(sender As Object, e As EventArgs) Handles DgvPag.Sorted
        FormatoDataGridView(DgvPag, Color.LightGreen)
    End Sub

#Region "Cdx comp filter"
    Private Sub DgvCdx_Sorted(sender As Object, e As EventArgs) Handles DgvCdx.Sorted
        FormatoDataGridView(DgvCdx, Color.Cyan)
    End Sub

#End Region

    ''' <summary>
    ''' When the table has S, appends a clause that excludes rows whose S is "d" from the compute
    ''' filters. Each call appends again, which repeats the same test. The combo handlers overwrite
    ''' these boxes completely.
    ''' </summary>
    Public Sub ChangeComputeTxt()
        If cPdvCdx.Columns.Contains("S") Then TxbCompFiltCdx.Text &= " AND S NOT LIKE 'd'"
        If cPdvPag.Columns.Contains("S") Then TxbCompFiltPag.Text &= " AND S NOT LIKE 'd'"
    End Sub

#Region "CboS"
    ''' <summary>
    ''' The chosen letter becomes an S filter on bsPdvCta only. Without a wildcard, Like matches
    ''' just that value, so "f" shows rows whose S is f, while "*" shows every non-null S. The
    ''' compute filter gets the same S test and also skips rows whose PdvCta_Fol is 0.
    ''' </summary>
    Private Sub CboCta_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboCta.SelectedIndexChanged
        DgvCdx.ClearSelection()
        DgvPag.ClearSelection()
        DgvCta.ClearSelection()

        bsPdvCta.Filter = "S Like '" & CboCta.Text & "'"

        DGVColors(DgvCta)
        LblCountCta.Text = DgvCta.Rows.Count.ToString("#,##0")
        TxbCompFiltCta.Text = "PdvCta_Fol <> 0 AND S like '" & CboCta.Text & "'"

        DgvCdx.ClearSelection()
        DgvPag.ClearSelection()
        DgvCta.ClearSelection()
    End Sub

    ''' <summary>
    ''' This replaces the PdvCdx_Ptr filter from LoadCtaTrans, so the grid shows matching rows for
    ''' every PdvCta_Con. The compute filter also leaves out rows whose PdvCdx_Vod is V, the rows
    ''' DGVColors paints yellow.
    ''' </summary>
    Private Sub CboCdx_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboCdx.SelectedIndexChanged
        DgvCdx.ClearSelection()
        DgvPag.ClearSelection()
        DgvCta.ClearSelection()

        bsPdvCdx.Filter = "S Like '" & CboCdx.Text & "'"

        DGVColors(DgvCdx)
        LblCountCdx.Text = DgvCdx.Rows.Count.ToString("#,##0")
        TxbCompFiltCdx.Text = "PdvCdx_Vod NOT LIKE 'V' AND S like '" & CboCdx.Text & "'"

        DgvCdx.ClearSelection()
        DgvPag.ClearSelection()
        DgvCta.ClearSelection()
    End Sub

    ''' <summary>
    ''' As with CboCdx, this replaces the PdvPag_Ptr filter from LoadCtaTrans. Here the compute
    ''' filter tests only S.
    ''' </summary>
    Private Sub CboPag_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboPag.SelectedIndexChanged
        DgvCdx.ClearSelection()
        DgvPag.ClearSelection()
        DgvCta.ClearSelection()

        bsPdvPag.Filter = "S Like '" & CboPag.Text & "'"

        DGVColors(DgvPag)
        LblCountPag.Text = DgvPag.Rows.Count.ToString("#,##0")
        TxbCompFiltPag.Text = "S like '" & CboPag.Text & "'"

        DgvCdx.ClearSelection()
        DgvPag.ClearSelection()
        DgvCta.ClearSelection()
    End Sub
#End Region

#Region "F"
    ''' <summary>
    ''' Binds DgvPag directly to RfcFac in light salmon. GetBoundTableName finds a prefix only when
    ''' RfcFac is a DataTable, DataSet or BindingSource. Filters on bsPdvPag no longer reach DgvPag
    ''' until BtnPag_Click rebinds it.
    ''' </summary>
    Private Sub BtnF_Click(sender As Object, e As EventArgs) Handles BtnF.Click
        Dim dif = ListFoliosF.Select(Function(folios) New With {.ListFoliosF = folios})

        DgvPag.DataSource = Nothing
        FormatoDataGridView(DgvPag, Color.LightSalmon)
        DgvPag.DataSource = RfcFac
        FormatoDataGridView(DgvPag, Color.LightSalmon)

        ClearCountDgv()

    End Sub

#End Region


    ''' <summary>
    ''' Returns the name of the DataTable behind the grid. It follows a DataTable directly, a
    ''' DataSet through the grid's DataMember, or a BindingSource through its own DataSource. No
    ''' source, or any other kind such as a DataView or a list, gives "". The result is the prefix
    ''' every column lookup in FormatoDataGridView and DGVColors uses.
    ''' </summary>
    Public Function GetBoundTableName(dgv As DataGridView) As String
        If dgv.DataSource Is Nothing Then Return ""

        Dim firstDt As DataTable = Nothing
        If TypeOf dgv.DataSource Is DataTable Then
            firstDt = DirectCast(dgv.DataSource, DataTable)
        ElseIf TypeOf dgv.DataSource Is DataSet Then
            firstDt = GetDsDataTable(DirectCast(dgv.DataSource, DataSet), dgv.DataMember)
        ElseIf TypeOf dgv.DataSource Is BindingSource Then
            firstDt = GetBsDataTable(DirectCast(dgv.DataSource, BindingSource))
        End If
        If firstDt Is Nothing Then Return ""
        Return firstDt.TableName
    End Function
    ''' <summary>
    ''' A BindingSource over a DataTable returns it at once. Otherwise the DataSet found by walking
    ''' nested BindingSources is searched by this outer BindingSource's DataMember.
    ''' </summary>
    Private Function GetBsDataTable(bs As BindingSource) As DataTable
        If TypeOf bs.DataSource Is DataTable Then
            Return DirectCast(bs.DataSource, DataTable)
        Else
            Return GetDsDataTable(GetBsDataSet(bs), bs.DataMember)
        End If
    End Function
    ''' <summary>
    ''' The recursion follows BindingSources whose DataSource is another BindingSource. It stops at
    ''' the first DataSet, or returns Nothing for any other kind of source.
    ''' </summary>
    Private Function GetBsDataSet(bs As BindingSource) As DataSet
        If TypeOf bs.DataSource Is DataSet Then
            Return DirectCast(bs.DataSource, DataSet)
        ElseIf TypeOf bs.DataSource Is BindingSource Then
            Return GetBsDataSet(DirectCast(bs.DataSource, BindingSource))
        Else
            Return Nothing
        End If
    End Function
    ' Should not be required if .DataMember is correctly set.
    Private Function GetDsDataTable(ds As DataSet, tableName As String) As DataTable
        ' A DataMember that names a relation, as in a master-detail binding, resolves to that
        ' relation's child table. A missing DataSet or an empty name gives Nothing.
        If ds Is Nothing OrElse tableName = "" Then Return Nothing
        If ds.Tables.Contains(tableName) Then
            Return ds.Tables(tableName)
        ElseIf ds.Relations.Contains(tableName) Then
            Return ds.Relations(tableName).ChildTable
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Formats grids whose columns carry bare names such as Amount or Folio, using fixed widths,
    ''' alignments and formats. Pass font 1 for Courier New; any other value gives Consolas. Unlike
    ''' FormatoDataGridView, it hides every column whose header is not in listVisible, so PrepLists
    ''' must run first or every column disappears.
    ''' </summary>
    Public Sub FormatoDgv(dgv1 As DataGridView, colColor As Color, Optional font As Integer = 0, Optional bolReadOnly As Boolean = True)
        Try
            Select Case font
                Case 1
                    dgv1.Font = New Font("Courier New", 8, FontStyle.Regular)
                Case Else
                    dgv1.Font = New Font("Consolas", 8, FontStyle.Regular)
            End Select

            dgv1.ReadOnly = True
            dgv1.AllowUserToAddRows = False
            dgv1.AllowUserToDeleteRows = False
            ' With bolReadOnly False, only the columns at indexes 10, 11 and 20 become editable; a
            ' 12-column grid, for example, allows edits in its 11th and 12th columns. Neither
            ' setting lets users add or delete rows.
            If Not bolReadOnly Then
                dgv1.ReadOnly = False
                For i = 0 To dgv1.Columns.Count - 1
                    Select Case i
                        Case 10, 11, 20
                            If dgv1.Columns.Count > i Then dgv1.Columns(i).ReadOnly = False
                        Case Else
                            If dgv1.Columns.Count > i Then dgv1.Columns(i).ReadOnly = True
                    End Select
                Next
            End If
            dgv1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            dgv1.AllowUserToResizeColumns = True
            dgv1.AllowUserToResizeRows = False
            dgv1.AdvancedCellBorderStyle.Left = DataGridViewAdvancedCellBorderStyle.Single
            dgv1.AdvancedCellBorderStyle.Right = DataGridViewAdvancedCellBorderStyle.Single
            dgv1.AdvancedCellBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
            dgv1.AdvancedCellBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
            dgv1.RowTemplate.ReadOnly = False
            dgv1.RowTemplate.Height = 16
            dgv1.RowTemplate.Resizable = DataGridViewTriState.False
            dgv1.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv1.ColumnHeadersHeight = 20
            dgv1.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            dgv1.ColumnHeadersVisible = True
            dgv1.RowHeadersVisible = False

            Dim stColor As New DataGridViewCellStyle
            stColor.BackColor = colColor
            ' Only alternating rows get colColor; the other rows keep the grid's default style.
            dgv1.AlternatingRowsDefaultCellStyle = stColor

            If dgv1.Columns.Contains("Pointer") Then dgv1.Columns("Pointer").Width = 40
            If dgv1.Columns.Contains("RecPointer") Then dgv1.Columns("RecPointer").Width = 33
            If dgv1.Columns.Contains("Time") Then dgv1.Columns("Time").Width = 33
            If dgv1.Columns.Contains("Date") Then dgv1.Columns("Date").Width = 45
            If dgv1.Columns.Contains("TimeM") Then dgv1.Columns("TimeM").Width = 45
            If dgv1.Columns.Contains("DateM") Then dgv1.Columns("DateM").Width = 33
            If dgv1.Columns.Contains("RecPointerExt") Then dgv1.Columns("RecPointerExt").Width = 16
            If dgv1.Columns.Contains("Terminal") Then dgv1.Columns("Terminal").Width = 21
            If dgv1.Columns.Contains("Order") Then dgv1.Columns("Order").Width = 45
            If dgv1.Columns.Contains("OrderSegmentCounter") Then dgv1.Columns("OrderSegmentCounter").Width = 21
            If dgv1.Columns.Contains("Guests") Then dgv1.Columns("Guests").Width = 21
            If dgv1.Columns.Contains("Checks") Then dgv1.Columns("Checks").Width = 16
            If dgv1.Columns.Contains("DiscFlag") Then dgv1.Columns("DiscFlag").Width = 16
            If dgv1.Columns.Contains("NewOrderFlag") Then dgv1.Columns("NewOrderFlag").Width = 16
            If dgv1.Columns.Contains("ServerClass") Then dgv1.Columns("ServerClass").Width = 16
            If dgv1.Columns.Contains("OrderHeaderMod") Then dgv1.Columns("OrderHeaderMod").Width = 16
            If dgv1.Columns.Contains("DrwrAccessCnt") Then dgv1.Columns("DrwrAccessCnt").Width = 16
            If dgv1.Columns.Contains("ServerName") Then dgv1.Columns("ServerName").Width = 45
            If dgv1.Columns.Contains("Tendered") Then dgv1.Columns("Tendered").Width = 16
            If dgv1.Columns.Contains("Charges") Then dgv1.Columns("Charges").Width = 68
            If dgv1.Columns.Contains("Tax") Then dgv1.Columns("Tax").Width = 68
            If dgv1.Columns.Contains("Credits") Then dgv1.Columns("Credits").Width = 68
            If dgv1.Columns.Contains("Change") Then dgv1.Columns("Change").Width = 68

            If dgv1.Columns.Contains("TaxAllOvrdFlag") Then dgv1.Columns("TaxAllOvrdFlag").Width = 16

            If dgv1.Columns.Contains("ChargedToHouseFlag") Then dgv1.Columns("ChargedToHouseFlag").Width = 16

            If dgv1.Columns.Contains("PrimaryServer") Then dgv1.Columns("PrimaryServer").Width = 33
            If dgv1.Columns.Contains("Cashier") Then dgv1.Columns("Cashier").Width = 33
            If dgv1.Columns.Contains("Folio40") Then dgv1.Columns("Folio40").Width = 33
            If dgv1.Columns.Contains("TransferSt") Then dgv1.Columns("TransferSt").Width = 16
            If dgv1.Columns.Contains("TransferOrder") Then dgv1.Columns("TransferOrder").Width = 45
            If dgv1.Columns.Contains("1stTransPointer") Then dgv1.Columns("1stTransPointer").Width = 40
            If dgv1.Columns.Contains("LastTransPointer") Then dgv1.Columns("LastTransPointer").Width = 40
            If dgv1.Columns.Contains("DeptCode") Then dgv1.Columns("DeptCode").Width = 33
            If dgv1.Columns.Contains("TimeTender") Then dgv1.Columns("TimeTender").Width = 33
            If dgv1.Columns.Contains("DiscountCode") Then dgv1.Columns("DiscountCode").Width = 16
            If dgv1.Columns.Contains("DiscCodeinProc") Then dgv1.Columns("DiscCodeinProc").Width = 16
            If dgv1.Columns.Contains("DayPartCode") Then dgv1.Columns("DayPartCode").Width = 16
            If dgv1.Columns.Contains("Check") Then dgv1.Columns("Check").Width = 16
            If dgv1.Columns.Contains("Client") Then dgv1.Columns("Client").Width = 58
            If dgv1.Columns.Contains("Quantity") Then dgv1.Columns("Quantity").Width = 40
            If dgv1.Columns.Contains("Void") Then dgv1.Columns("Void").Width = 16
            If dgv1.Columns.Contains("PLU") Then dgv1.Columns("PLU").Width = 40
            If dgv1.Columns.Contains("ItemDesc") Then dgv1.Columns("ItemDesc").Width = 60
            If dgv1.Columns.Contains("Open") Then dgv1.Columns("Open").Width = 16
            If dgv1.Columns.Contains("DiscCode") Then dgv1.Columns("DiscCode").Width = 16
            If dgv1.Columns.Contains("TenderCode") Then dgv1.Columns("TenderCode").Width = 16
            If dgv1.Columns.Contains("ModDesc") Then dgv1.Columns("ModDesc").Width = 154
            If dgv1.Columns.Contains("Amount") Then dgv1.Columns("Amount").Width = 68
            If dgv1.Columns.Contains("Tip") Then dgv1.Columns("Tip").Width = 55
            If dgv1.Columns.Contains("TaxCode") Then dgv1.Columns("TaxCode").Width = 16
            If dgv1.Columns.Contains("PriServer") Then dgv1.Columns("PriServer").Width = 33
            If dgv1.Columns.Contains("CurrentServer") Then dgv1.Columns("CurrentServer").Width = 33
            If dgv1.Columns.Contains("VoidSvr") Then dgv1.Columns("VoidSvr").Width = 40
            If dgv1.Columns.Contains("Percent") Then dgv1.Columns("Percent").Width = 60
            If dgv1.Columns.Contains("Name") Then dgv1.Columns("Name").Width = 161
            If dgv1.Columns.Contains("Sale") Then dgv1.Columns("Sale").Width = 70
            If dgv1.Columns.Contains("Count") Then dgv1.Columns("Count").Width = 45

            If dgv1.Columns.Contains("St") Then dgv1.Columns("St").Width = 16
            If dgv1.Columns.Contains("ModifiedTrans") Then dgv1.Columns("ModifiedTrans").Width = 27
            If dgv1.Columns.Contains("CurrentTrans") Then dgv1.Columns("CurrentTrans").Width = 27
            If dgv1.Columns.Contains("AddedTrans") Then dgv1.Columns("AddedTrans").Width = 27
            If dgv1.Columns.Contains("Location") Then dgv1.Columns("Location").Width = 16
            If dgv1.Columns.Contains("NewDay") Then dgv1.Columns("NewDay").Width = 16
            If dgv1.Columns.Contains("DisplayStatus") Then dgv1.Columns("DisplayStatus").Width = 16
            If dgv1.Columns.Contains("TransferAccount") Then dgv1.Columns("TransferAccount").Width = 45
            If dgv1.Columns.Contains("TypeVoid") Then dgv1.Columns("TypeVoid").Width = 16
            If dgv1.Columns.Contains("ArchivalIndicator") Then dgv1.Columns("ArchivalIndicator").Width = 16
            If dgv1.Columns.Contains("ModifiedIndicator") Then dgv1.Columns("ModifiedIndicator").Width = 16
            If dgv1.Columns.Contains("AmountUndiscounted") Then dgv1.Columns("AmountUndiscounted").Width = 68
            If dgv1.Columns.Contains("ScaledItem") Then dgv1.Columns("ScaledItem").Width = 16
            If dgv1.Columns.Contains("TwoDigLocation") Then dgv1.Columns("TwoDigLocation").Width = 21
            If dgv1.Columns.Contains("ListOrderQ") Then dgv1.Columns("ListOrderQ").Width = 1050
            If dgv1.Columns.Contains("ListQ") Then dgv1.Columns("ListQ").Width = 1050
            If dgv1.Columns.Contains("Folio10") Then dgv1.Columns("Folio10").Width = 45
            If dgv1.Columns.Contains("UPC") Then dgv1.Columns("UPC").Width = 85
            If dgv1.Columns.Contains("UPCDesc") Then dgv1.Columns("UPCDesc").Width = 85
            If dgv1.Columns.Contains("UPCDesc") Then dgv1.Columns("UPCDesc").Width = 85

            If dgv1.Columns.Contains("Percent") Then dgv1.Columns("Percent").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            If dgv1.Columns.Contains("Amount") Then dgv1.Columns("Amount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            If dgv1.Columns.Contains("Tip") Then dgv1.Columns("Tip").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            If dgv1.Columns.Contains("Quantity") Then dgv1.Columns("Quantity").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            If dgv1.Columns.Contains("Sale") Then dgv1.Columns("Sale").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            If dgv1.Columns.Contains("Count") Then dgv1.Columns("Count").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            If dgv1.Columns.Contains("Charges") Then dgv1.Columns("Charges").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            If dgv1.Columns.Contains("Tax") Then dgv1.Columns("Tax").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            If dgv1.Columns.Contains("Credits") Then dgv1.Columns("Credits").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            If dgv1.Columns.Contains("Change") Then dgv1.Columns("Change").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            If dgv1.Columns.Contains("Folio40") Then dgv1.Columns("Folio40").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            If dgv1.Columns.Contains("Checks") Then dgv1.Columns("Checks").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            If dgv1.Columns.Contains("Terminal") Then dgv1.Columns("Terminal").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            If dgv1.Columns.Contains("ModifiedTrans") Then dgv1.Columns("ModifiedTrans").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            If dgv1.Columns.Contains("CurrentTrans") Then dgv1.Columns("CurrentTrans").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            If dgv1.Columns.Contains("AddedTrans") Then dgv1.Columns("AddedTrans").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            If dgv1.Columns.Contains("Tendered") Then dgv1.Columns("Tendered").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            If dgv1.Columns.Contains("Guests") Then dgv1.Columns("Guests").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            If dgv1.Columns.Contains("PrimaryServer") Then dgv1.Columns("PrimaryServer").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            If dgv1.Columns.Contains("1stTransPointer") Then dgv1.Columns("1stTransPointer").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            If dgv1.Columns.Contains("LastTransPointer") Then dgv1.Columns("LastTransPointer").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            If dgv1.Columns.Contains("RecPointer") Then dgv1.Columns("RecPointer").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            If dgv1.Columns.Contains("AmountUndiscounted") Then dgv1.Columns("AmountUndiscounted").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            If dgv1.Columns.Contains("Pointer") Then dgv1.Columns("Pointer").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            ' P2 multiplies by 100, so 0.16 shows as 16.00 % and Percent values must be stored as
            ' fractions.
            If dgv1.Columns.Contains("Percent") Then dgv1.Columns("Percent").DefaultCellStyle.Format = "P2"
            If dgv1.Columns.Contains("Amount") Then dgv1.Columns("Amount").DefaultCellStyle.Format = "N2"
            If dgv1.Columns.Contains("Tip") Then dgv1.Columns("Tip").DefaultCellStyle.Format = "N2"
            If dgv1.Columns.Contains("Quantity") Then dgv1.Columns("Quantity").DefaultCellStyle.Format = "N2"
            If dgv1.Columns.Contains("Sale") Then dgv1.Columns("Sale").DefaultCellStyle.Format = "N2"
            If dgv1.Columns.Contains("Charges") Then dgv1.Columns("Charges").DefaultCellStyle.Format = "N2"
            If dgv1.Columns.Contains("Tax") Then dgv1.Columns("Tax").DefaultCellStyle.Format = "N2"
            If dgv1.Columns.Contains("Credits") Then dgv1.Columns("Credits").DefaultCellStyle.Format = "N2"
            If dgv1.Columns.Contains("Change") Then dgv1.Columns("Change").DefaultCellStyle.Format = "N2"
            If dgv1.Columns.Contains("AmountUndiscounted") Then dgv1.Columns("AmountUndiscounted").DefaultCellStyle.Format = "N2"

            If dgv1.Columns.Contains("RecPointer") Then dgv1.Columns("RecPointer").Visible = False
            If dgv1.Columns.Contains("RecPointerExt") Then dgv1.Columns("RecPointerExt").Visible = False

            If dgv1.Columns.Contains("Folio") Then dgv1.Columns("Folio").Width = 45
            If dgv1.Columns.Contains("Cuenta") Then dgv1.Columns("Cuenta").Width = 45
            If dgv1.Columns.Contains("Hora") Then dgv1.Columns("Hora").Width = 35
            If dgv1.Columns.Contains("Fecha") Then dgv1.Columns("Fecha").Width = 45
            If dgv1.Columns.Contains("L") Then dgv1.Columns("L").Width = 18
            If dgv1.Columns.Contains("Abre") Then dgv1.Columns("Abre").Width = 35
            If dgv1.Columns.Contains("Nombre") Then dgv1.Columns("Nombre").Width = 60
            If dgv1.Columns.Contains("C") Then dgv1.Columns("C").Width = 18
            If dgv1.Columns.Contains("SubTotal") Then dgv1.Columns("SubTotal").Width = 68
            If dgv1.Columns.Contains("Iva") Then dgv1.Columns("Iva").Width = 68
            If dgv1.Columns.Contains("Pagado") Then dgv1.Columns("Pagado").Width = 68
            If dgv1.Columns.Contains("Cambio") Then dgv1.Columns("Cambio").Width = 68
            If dgv1.Columns.Contains("Prop") Then dgv1.Columns("Prop").Width = 57
            If dgv1.Columns.Contains("Total") Then dgv1.Columns("Total").Width = 68
            If dgv1.Columns.Contains("HoraC") Then dgv1.Columns("HoraC").Width = 35

            If dgv1.Columns.Contains("Pos") Then dgv1.Columns("Pos").Width = 22
            If dgv1.Columns.Contains("Plu") Then dgv1.Columns("Plu").Width = 40
            If dgv1.Columns.Contains("Cant") Then dgv1.Columns("Cant").Width = 40
            If dgv1.Columns.Contains("S") Then dgv1.Columns("S").Width = 18
            If dgv1.Columns.Contains("V") Then dgv1.Columns("V").Width = 18
            If dgv1.Columns.Contains("Importe") Then dgv1.Columns("Importe").Width = 68
            If dgv1.Columns.Contains("NombreL") Then dgv1.Columns("NombreL").Width = 155
            If dgv1.Columns.Contains("NombreC") Then dgv1.Columns("NombreC").Width = 75
            If dgv1.Columns.Contains("Orde") Then dgv1.Columns("Orde").Width = 35
            If dgv1.Columns.Contains("Canc") Then dgv1.Columns("Canc").Width = 40
            If dgv1.Columns.Contains("HoraT") Then dgv1.Columns("HoraT").Width = 45
            If dgv1.Columns.Contains("FechaT") Then dgv1.Columns("FechaT").Width = 35
            If dgv1.Columns.Contains("F") Then dgv1.Columns("F").Width = 18
            If dgv1.Columns.Contains("A") Then dgv1.Columns("A").Width = 18

            If dgv1.Columns.Contains("F") Then dgv1.Columns("F").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            If dgv1.Columns.Contains("A") Then dgv1.Columns("A").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' S appears in both listN2 and listRight, so it gets N2 and right alignment here
            ' before the line below centers it.
            For Each dc As DataGridViewColumn In dgv1.Columns
                If Not ColumnsVisible(dc.HeaderText) Then dc.Visible = False
                If ColumnsN2(dc.HeaderText) Then dc.DefaultCellStyle.Format = "N2"
                If ColumnsRight(dc.HeaderText) Then dc.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Next
            ' This has to come after the loop, or listRight's right alignment would replace the
            ' centering of S.
            If dgv1.Columns.Contains("S") Then dgv1.Columns("S").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter


            dgv1.ClearSelection()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Appends without clearing, so repeated calls add duplicate entries, which Contains treats
    ''' like single ones. Entries are bare names, matched against header text ignoring case.
    ''' </summary>
    Public Sub PrepLists()
        listVisible.Add("Folio")
        listVisible.Add("Cuenta")
        listVisible.Add("HoraC")

        listVisible.Add("SubTotal")
        listVisible.Add("Iva")
        listVisible.Add("Total")

        listVisible.Add("F")
        listVisible.Add("A")

        listVisible.Add("Quantity")
        listVisible.Add("ItemDesc")
        listVisible.Add("Amount")
        listVisible.Add("Void")
        listVisible.Add("ModDesc")

        listVisible.Add("TaxCode")
        listVisible.Add("Open")

        listVisible.Add("DiscCodeinProc")

        listN2.Add("SubTotal")
        listN2.Add("Iva")
        listN2.Add("Pagado")
        listN2.Add("Importe")
        listN2.Add("S")
        listN2.Add("Cambio")
        listN2.Add("Cant")
        listN2.Add("Prop")
        listN2.Add("Total")

        listRight.Add("SubTotal")
        listRight.Add("Iva")
        listRight.Add("Pagado")
        listRight.Add("Importe")
        listRight.Add("S")
        listRight.Add("V")

        listRight.Add("Cambio")
        listRight.Add("Folio")
        listRight.Add("Cuenta")
        listRight.Add("Hora")
        listRight.Add("HoraT")
        listRight.Add("Cant")
        listRight.Add("Pointer")
        listRight.Add("Prop")
        listRight.Add("Total")

    End Sub

    ''' <summary>
    ''' These three checks return True when col equals an entry of their list, ignoring case under
    ''' the current culture. The lists are empty until PrepLists runs.
    ''' </summary>
    Public Function ColumnsVisible(col As String) As Boolean
        Dim res As Boolean
        If listVisible.Contains(col, StringComparer.CurrentCultureIgnoreCase) Then res = True Else res = False
        Return res

    End Function
    Public Function ColumnsN2(col As String) As Boolean
        Dim res As Boolean
        If listN2.Contains(col, StringComparer.CurrentCultureIgnoreCase) Then res = True Else res = False
        Return res

    End Function
    Public Function ColumnsRight(col As String) As Boolean
        Dim res As Boolean
        If listRight.Contains(col, StringComparer.CurrentCultureIgnoreCase) Then res = True Else res = False
        Return res

    End Function

    ''' <summary>
    ''' Switches only the controls directly in ctlcol, not their children, although a child still
    ''' becomes unusable while its container is disabled. Pb1 and LblSta are skipped so progress
    ''' stays visible during a load. With intType 1, CboSource is disabled again after everything
    ''' else is enabled.
    ''' </summary>
    Public Sub EnableDisableControls(ctlcol As Control.ControlCollection, bol As Boolean)
        For Each ctl As Control In ctlcol
            If Not ExcludeFromEnabled(ctl.Name) Then
                ctl.Enabled = bol
            End If
        Next

        Select Case intType
            Case 1
                CboSource.Enabled = False
            Case Else

        End Select
    End Sub

    ''' <summary>
    ''' The name is lower-cased before the lookup, so "Pb1" and "LblSta" match the lowercase
    ''' entries.
    ''' </summary>
    Public Function ExcludeFromEnabled(strTxt As String) As Boolean
        Dim lstNames As New List(Of String)
        lstNames.Add("pb1")
        lstNames.Add("lblsta")

        If lstNames.Contains(strTxt.ToLower) Then Return True Else Return False
    End Function

    ''' <summary>
    ''' CInt turns the restored text into the integer Read_regs takes; for example, "3" gives 3.
    ''' </summary>
    Private Sub NPdvNotasPdv_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        mStrSucursalId = strSucT
        Read_regs(CInt(mStrSucursalId))
    End Sub

End Class
