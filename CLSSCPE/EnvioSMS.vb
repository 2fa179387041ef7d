Imports System.Collections.Specialized
Imports System.Configuration
Imports System.Net
Imports System.Net.Mail

''' <summary>
''' Alerts: SMS through the gateway whose address Web.config names ("UrlSMS"), e-mail through the
''' SMTP server of Web.config's system.net/mailSettings, from the address "EmailRemetente".
''' </summary>
Public Class EnvioSMS

    ''' <summary>
    ''' Used only by RegistraProcessoEnviadoPorSMS; the sending methods do not touch the database.
    ''' </summary>
    Private ReadOnly banco As New BancoDados

    Public Sub EnviarCelularHuman(ByVal titulo As String, ByVal mensagem As String, ByVal celular As String, ByVal dataEnvio As String)
        Using cliente As New WebClient
            ' Posts the four values form-encoded to the UrlSMS address. dataEnvio goes as
            ' agendamento unchanged, the response body is discarded, and a failed request throws
            ' WebException to the caller.
            cliente.UploadValues(ConfigurationManager.AppSettings("UrlSMS"), New NameValueCollection From {
                {"celular", celular}, {"titulo", titulo}, {"mensagem", mensagem}, {"agendamento", dataEnvio}})
        End Using
    End Sub

    Public Sub EnviarEmailServidor(ByVal idUsuario As Integer, ByVal assunto As String, ByVal mensagem As String, ByVal emailDestino As String, ByVal dataPrazo As String)
        Enviar(assunto, mensagem, emailDestino, False)
    End Sub

    Public Sub EnviarPublicacao(ByVal mensagem As String, ByVal emailDestino As String)
        ' The body is HTML here, unlike EnviarEmailServidor.
        Enviar("Publicações", mensagem, emailDestino, True)
    End Sub

    Private Sub Enviar(ByVal assunto As String, ByVal mensagem As String, ByVal emailDestino As String, ByVal html As Boolean)
        ' The destination string may list several addresses separated by commas; a malformed one
        ' makes the MailMessage constructor throw FormatException.
        Using email As New MailMessage(ConfigurationManager.AppSettings("EmailRemetente"), emailDestino, assunto, mensagem)
            email.IsBodyHtml = html
            Using cliente As New SmtpClient
                ' Send blocks until the server accepts the message and throws SmtpException on
                ' failure; nothing here catches it.
                cliente.Send(email)
            End Using
        End Using
    End Sub

    ''' <summary>Records that an SMS alert was sent for the process (tipo "ADMIN." or "JUDICIAL").</summary>
    Public Sub RegistraProcessoEnviadoPorSMS(ByVal idPrefeitura As Integer, ByVal tipo As String, ByVal idProcesso As Integer, ByVal numero As String, ByVal idAuditoria As Integer)
        ' Each call inserts a new row; the pairs after the SQL give each @ placeholder its value.
        banco.Executar("INSERT INTO TbEnvioSMSJU (IDPrefeitura, Tipo, IDProcesso, Numero, IDAuditoria) VALUES (@pref, @tipo, @proc, @num, @aud)",
                       "@pref", idPrefeitura, "@tipo", tipo, "@proc", idProcesso, "@num", numero, "@aud", idAuditoria)
    End Sub

End Class
