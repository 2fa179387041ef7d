' Builds the main menu for a logged-in user. It reads the user id from the session, then uses the
' CLSSCPE classes to look up the user's municipality, its banner image and the user's profile. On
' the first request it sets each link's target, visibility and enabled state in a fixed order, so
' later checks override earlier ones. Requests without a session user get an expiry message
' instead of the menu.
Imports CLSSCPE
Public Class MenuPrincipal
    Inherits System.Web.UI.Page

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        '
        ' CODEGEN: Este procedimento é requerido pelo Web Form Designer
        ' Não o modifique usando o editor de código.
        '
        InitializeComponent()
    End Sub

#Region " Código gerado pelo Web Form Designer "

    'OBSERVAÇÃO: a chamada do procedimento a seguir é exigida pelo Web Form Designer
    'Não a modifique usando o editor de código.
    Private designerPlaceholderDeclaration As System.Object
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' On a postback with no session user, the controls are cleared and Response.End stops the
        ' request, so nothing below runs.
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If

        If Not Page.IsPostBack Then

            If Not Session("User") Is Nothing Then
                Dim cript As New Criptografia
                ' The label keeps the user id for the lookups below, and Convert.ToInt32 throws if
                ' the session value isn't numeric.
                lblIDUsuario.Text = Session("User")

                Dim prefeitura As New CLSSCPE.Prefeitura
                lblIDPrefeitura.Text = prefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

                ' Convert.ToInt16 limits the municipality id to the Int16 range.
                imgPrefeitura.ImageUrl = prefeitura.PegaCaminhoBannerPrefeitura(Convert.ToInt16(lblIDPrefeitura.Text))

                Dim usuaios As New Usuario
                ' Only the exact profile text "Nível 2" hides these two links.
                If usuaios.PegaPerfilUsuario(Convert.ToInt32(lblIDUsuario.Text)) = "Nível 2" Then '-- usuário simples
                    hplCadastros.Visible = False
                    hplProcessos.Visible = False
                End If

                ' The id is compared as label text, so it must equal "49" exactly.
                If lblIDPrefeitura.Text <> "49" Then '-- líder comunitário

                    hplProcessos.NavigateUrl = "Processos.aspx"
                    hplRemessas.NavigateUrl = "Remessas.aspx"
                    hplLocal.NavigateUrl = "LocalFisico.aspx"

                Else

                    hplProcessos.Visible = False
                    hplRemessas.Visible = False
                    hplLocal.Visible = False


                End If
                hplMeusDados.NavigateUrl = "MeusDados.aspx"
                hplCadastros.NavigateUrl = "Cadastros.aspx"
                hplPesquisa.NavigateUrl = "Pesquisas.aspx"


                ' The exit link carries the municipality id encrypted in its query string.
                hplSair.NavigateUrl = "Acesso.aspx?idpref=" & cript.CriptografarURL(lblIDPrefeitura.Text, "#!$a36?@")

                ' This runs after the profile and municipality checks, so for municipality "2" it
                ' shows the links again for every user except "96".
                If lblIDPrefeitura.Text = "2" And lblIDUsuario.Text <> "96" Then
                    hplCadastros.Visible = True
                    hplProcessos.Visible = True
                    hplRemessas.Visible = True
                    hplPesquisa.Visible = True
                    hplLocal.Visible = True
                End If

                ' Enabled is separate from Visible, so the link stays shown but is disabled unless
                ' the user's department matches one of the two names.
                If lblIDPrefeitura.Text = "2" Then

                    Dim secretaria As String = usuaios.PegaSecretariaUsuario(lblIDUsuario.Text)

                    If secretaria = "SECRETARIA DOS NEGÓCIOS INTERNOS E JURÍDICOS" Or secretaria = "RENTELOR CONSULTORIA E TECNOLOGIA" Then
                        hplLocal.Enabled = True
                    Else
                        hplLocal.Enabled = False
                    End If

                End If

            Else
                ' This branch writes the message without calling Response.End, so the page
                ' lifecycle continues afterwards.
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If

        End If

    End Sub

End Class
