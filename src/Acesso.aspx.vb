Imports CLSSCPE

''' <summary>
''' Login page. The "Sair" link of the main menu comes back here with the encrypted city hall id
''' (idpref), whose banner is shown.
''' </summary>
Public Class Acesso
    Inherits System.Web.UI.Page

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not Page.IsPostBack Then
            ' Opening the login page logs the user out: the session user is dropped before
            ' anything else happens.
            Session.Remove("User")

            Dim cript As New Criptografia
            Dim idPrefeitura As String = cript.DescriptografarURL(Request.QueryString("idpref"), "#!$a36?@")
            ' Whatever idpref decrypts to is used only if IsNumeric accepts it, so a missing or
            ' unreadable value just skips the banner lookup.
            If IsNumeric(idPrefeitura) Then
                Dim prefeitura As New Prefeitura
                imgPrefeitura.ImageUrl = prefeitura.PegaCaminhoBannerPrefeitura(Convert.ToInt32(idPrefeitura))
            End If
            ' The image stays hidden when no banner path was set.
            imgPrefeitura.Visible = imgPrefeitura.ImageUrl <> ""
        End If
    End Sub

    Private Sub btnEntrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEntrar.Click
        ' The login is trimmed but the password is not, so spaces in a password count.
        If txtLogin.Text.Trim = "" Or txtSenha.Text = "" Then
            lblMensagem.Text = "Informe o login e a senha."
            Exit Sub
        End If

        Dim usuario As New Usuario
        Dim idUsuario As Integer = usuario.ValidarAcesso(txtLogin.Text.Trim, txtSenha.Text)
        ' ValidarAcesso returns the user's id, and 0 means the login or password did not match.
        If idUsuario = 0 Then
            lblMensagem.Text = "Login ou senha inválidos."
        Else
            ' The other pages read this id back from Session("User") to know who is logged in.
            Session("User") = idUsuario

            Dim prefeitura As New Prefeitura
            Dim auditoria As New Auditoria
            ' The access is audited under the user's city hall before Redirect, because Redirect
            ' ends the response.
            auditoria.RegistrarAcaoEfetuada(prefeitura.PegaIDPrefeituraPorUsuario(idUsuario), "ACESSO AO SISTEMA", idUsuario)

            Response.Redirect("MenuPrincipal.aspx")
        End If
    End Sub

End Class
