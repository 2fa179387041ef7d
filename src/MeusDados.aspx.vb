''' <summary>
''' The user's own area: the processes and correspondence the user holds (to send or receive), the
''' publications, the messages and the personal agenda; each of them comes back here.
''' </summary>
Public Class MeusDados
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' A postback without a user clears the page and ends the response; a first request without one
    ''' clears the controls and writes the message, but the request carries on.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If Not IsPostBack Then
            If Session("User") Is Nothing Then
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

    ''' <summary>
    ''' The targets are relative paths, so Remessas, Consultas and Cadastros must be subfolders of
    ''' this page's folder.
    ''' </summary>
    Private Sub btnMeusProcessos_Click(sender As Object, e As System.Web.UI.ImageClickEventArgs) Handles btnMeusProcessos.Click
        ' lk=1 is sent to EnviarProc, ReceberProc and Publicacoes; EnviarProc1, Mensagens and
        ' CadAgenda get no query string.
        Response.Redirect("Remessas/EnviarProc.aspx?lk=1")
    End Sub

    Private Sub btnEnviar_Click(sender As Object, e As System.Web.UI.ImageClickEventArgs) Handles btnEnviar.Click
        Response.Redirect("Remessas/EnviarProc1.aspx")
    End Sub

    Private Sub btnReceber_Click(sender As Object, e As System.Web.UI.ImageClickEventArgs) Handles btnReceber.Click
        Response.Redirect("Remessas/ReceberProc.aspx?lk=1")
    End Sub

    Private Sub btnPublicacoes_Click(sender As Object, e As System.Web.UI.ImageClickEventArgs) Handles btnPublicacoes.Click
        Response.Redirect("Consultas/Publicacoes.aspx?lk=1")
    End Sub

    Private Sub btnMensagens_Click(sender As Object, e As System.Web.UI.ImageClickEventArgs) Handles btnMensagens.Click
        Response.Redirect("Remessas/Mensagens.aspx")
    End Sub

    Private Sub btnAgenda_Click(sender As Object, e As System.Web.UI.ImageClickEventArgs) Handles btnAgenda.Click
        Response.Redirect("Cadastros/CadAgenda.aspx")
    End Sub

End Class
