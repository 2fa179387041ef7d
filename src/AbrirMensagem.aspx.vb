Imports CLSSCPE

''' <summary>
''' One message, opened in a pop-up from the Mensagens grid (idmensagem encrypted). Mensagens itself
''' marks a received message as read when it opens it.
''' </summary>
Public Class AbrirMensagem
    Inherits System.Web.UI.Page

    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' A postback with no session user ends the response here, so no event handler runs once
        ' the session has expired.
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If Not IsPostBack Then
            If Session("User") IsNot Nothing Then
                Dim objCripto As New Criptografia
                Dim objMensagem As New Mensagem
                ' The query value decrypts back to the message id; if it decrypts to text that is
                ' not a number, Convert.ToInt32 throws.
                Dim objDs As DsMensagemJU = objMensagem.ListarMensagemPorID(Convert.ToInt32(objCripto.DescriptografarURL(Request.QueryString("idmensagem"), "#!$a36?@")))
                ' An id with no matching row leaves every field blank instead of failing.
                If objDs.TbMensagemJU.Count > 0 Then
                    ' The sender and recipient are HTML-encoded because labels render their text
                    ' raw, while text boxes encode their own content.
                    lblRemetente.Text = Server.HtmlEncode(objDs.TbMensagemJU(0).Remetente)
                    lblDestinatario.Text = Server.HtmlEncode(objDs.TbMensagemJU(0).Destinatario)
                    lblData.Text = objDs.TbMensagemJU(0).DataEnvio.ToString("dd/MM/yyyy HH:mm")
                    txtAssunto.Text = objDs.TbMensagemJU(0).Assunto
                    txtMensagem.Text = objDs.TbMensagemJU(0).Mensagem
                End If
            Else
                ' On a first request with no session user, only the expiry notice is written;
                ' unlike the postback branch, the response is not ended here.
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

End Class
