''' <summary>
''' The loaded queue lines (listOrderQ) and the result of CheckOrderPointersLines on them.
''' </summary>
Public Class NQueOrderQue

    Private Sub NQueOrderQue_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LstOrderQ.Items.AddRange(listOrderQ.ToArray)

        ' CheckOrderPointersLines inserts a sentinel and a placeholder for every gap into the list
        ' it is given, so it gets a copy and listOrderQ stays as loaded. mStrOrderChkError is only
        ' set when a gap is found, so it is shown only when the check fails.
        Dim lstChk As New List(Of String)(listOrderQ)
        If CheckOrderPointersLines(lstChk) Then
            TxbChk.Text = "Registros: " & listOrderQ.Count & " - Punteros OK"
        Else
            TxbChk.Text = "Registros: " & listOrderQ.Count & " - " & mStrOrderChkError
        End If
    End Sub

End Class
