' Stand-in for CDO.Message of the CDO COM library (DetalheArquivoPublicacoes): an HTML e-mail sent
' through the SMTP server of the site's Web.config (system.net/mailSettings).
Imports System.Net.Mail

Public Class Message

    Public Property From As String
    Public Property [To] As String
    Public Property Subject As String
    Public Property HTMLBody As String

    Public Sub Send()
        Using email As New MailMessage(From, [To], Subject, HTMLBody)
            email.IsBodyHtml = True
            Using cliente As New SmtpClient
                cliente.Send(email)
            End Using
        End Using
    End Sub

End Class
