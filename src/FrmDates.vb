''' <summary>
''' The date range of Rango Fec: OK sets mBolFec with the first and last day; Cancel clears it.
''' </summary>
Public Class FrmDates

    Private Sub FrmDates_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        mBolFec = False
    End Sub

    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click
        mDateTimeFecInicial = DtpInicial.Value.Date
        mDateTimeFecFinal = DtpFinal.Value.Date
        mBolFec = True
        Close()
    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles BtnCancel.Click
        mBolFec = False
        Close()
    End Sub

End Class
