''' <summary>
''' Sends mail through an SMTP account, such as a Gmail one.
''' </summary>
Public Class GGSMTP_GMAIL

    Private ReadOnly strAccount As String
    Private ReadOnly client As SmtpClient

    Public Sub New(strAccount As String, strPassword As String, strServer As String, intPort As Integer, bolSsl As Boolean)
        Me.strAccount = strAccount
        ' One client is built here and reused by every SendMail call; the account is both the
        ' login name and the From address.
        client = New SmtpClient(strServer, intPort) With {
            .EnableSsl = bolSsl,
            .Credentials = New Net.NetworkCredential(strAccount, strPassword)}
    End Sub

    Public Function SendMail(toAddresses() As String, strSubject As String, strBody As String, attachments() As String) As Boolean
        Try
            Using msg As New MailMessage()
                msg.From = New MailAddress(strAccount)
                ' A malformed address makes Add throw, so the Catch returns False and nothing is
                ' sent.
                For Each strTo As String In toAddresses
                    msg.To.Add(strTo)
                Next
                msg.Subject = strSubject
                msg.Body = strBody
                If attachments IsNot Nothing Then
                    For Each strFile As String In attachments
                        msg.Attachments.Add(New Attachment(strFile))
                    Next
                End If
                ' Send blocks until the server accepts or refuses the message.
                client.Send(msg)
            End Using
            Return True
        Catch ex As Exception
            ' Address, attachment-file and server failures all end here, logged, instead of
            ' raising to the caller.
            SaveErrLog("SendMail: " & ex.Message)
            Return False
        End Try
    End Function

End Class
