''' <summary>
''' The POS-B catalogue as ReadPOSB left it: one table at a time, chosen in CboTabla, plus the
''' company name and exchange rate. The tables are read from the module when chosen, because
''' ReadPOSB replaces them with new DataTable objects on every read.
''' </summary>
Public Class CatPOSB

    Private Sub CatPOSB_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LblNombreEmpresa.Text = "Localizacion: " & strPOSBNombreEmpresa
        LblTipoCambio.Text = "Tipo de Cambio: " & strPOSBTipoCambio

        CboTabla.Items.AddRange(New String() {"Plus", "Empleados", "Tax", "Terminales", "Grupos",
                                              "Remotos", "LAN", "Flash Sales", "Flash Adjustments",
                                              "Flash Receipts"})
        CboTabla.SelectedIndex = 0
    End Sub

    Private Sub CboTabla_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboTabla.SelectedIndexChanged
        Select Case CboTabla.SelectedIndex
            Case 0
                DgvPOSB.DataSource = dtPOSBPlus
            Case 1
                DgvPOSB.DataSource = dtPOSBEmp
            Case 2
                DgvPOSB.DataSource = dtPOSBTax
            Case 3
                DgvPOSB.DataSource = dtPOSBTerminales
            Case 4
                DgvPOSB.DataSource = dtPOSBGrupos
            Case 5
                DgvPOSB.DataSource = dtPOSBRemotos
            Case 6
                DgvPOSB.DataSource = dtPOSBLAN
            Case 7
                DgvPOSB.DataSource = dtPOSBFlashSales
            Case 8
                DgvPOSB.DataSource = dtPOSBFlashAdjustments
            Case 9
                DgvPOSB.DataSource = dtPOSBFlashReceipts
        End Select
    End Sub

End Class
