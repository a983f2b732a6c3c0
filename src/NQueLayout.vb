''' <summary>
''' The reference record layouts strR01 (order), strR02 (transaction) and strR03 (queue
''' header), one per tab, read-only.
''' </summary>
Public Class NQueLayout

    Private Sub NQueLayout_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TxbR01.Text = strR01
        TxbR02.Text = strR02
        TxbR03.Text = strR03
    End Sub

End Class
