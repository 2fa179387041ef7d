''' <summary>
''' Works as a menu page for the registration screens. Page_Load requires a user ID in the session
''' and shows it in lblIDUsuario. When the user's prefeitura ID is 2, it hides the prognosis, event
''' and rite sections. Each image button sends the browser to its own page under Cadastros/, and all
''' of them except the users button add lk=1. Only the users button checks the user's profile first.
''' A postback without a session is cut off during Load, so no click handler runs.
''' </summary>
Public Class Cadastros
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Protected WithEvents btnUsuarios As System.Web.UI.WebControls.ImageButton
    Protected WithEvents btnAssuntos As System.Web.UI.WebControls.ImageButton
    Protected WithEvents btnAdvogados As System.Web.UI.WebControls.ImageButton
    Protected WithEvents lblIDUsuario As System.Web.UI.WebControls.Label
    Protected WithEvents btnVara As System.Web.UI.WebControls.ImageButton
    Protected WithEvents btnForum As System.Web.UI.WebControls.ImageButton
    Protected WithEvents btnPartes As System.Web.UI.WebControls.ImageButton
    Protected WithEvents lblMensagem As System.Web.UI.WebControls.Label
    Protected WithEvents orgao1 As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents vara1 As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents advogado1 As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents prognosticos As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents eventos As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents ritos As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents assunto1 As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents parte1 As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents btnRito As System.Web.UI.WebControls.ImageButton
    Protected WithEvents btnEvento As System.Web.UI.WebControls.ImageButton
    Protected WithEvents btnPrognostico As System.Web.UI.WebControls.ImageButton

    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' A postback with an expired session clears the page, writes the message and calls
        ' Response.End. That stops the request before the click events that follow Load can be
        ' raised.
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If Not IsPostBack Then
            If Not Session("User") Is Nothing Then
                ' Session("User") holds the numeric user ID. The label stores it as text, and the
                ' next lines convert it back with Convert.ToInt32, so a non-numeric value throws
                ' there.
                Me.lblIDUsuario.Text = Session("User")

                Dim objPrefeitura As New CLSSCPE.Prefeitura
                Dim idPrefeitura As Integer

                ' The prefeitura ID is looked up from the user ID only on the first request, not
                ' on postbacks.
                idPrefeitura = objPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(Me.lblIDUsuario.Text))
                '*********************************************************************
                '* Colocar a exibicao ou nao dos links aqui
                '*********************************************************************
                If idPrefeitura = 2 Then
                    ' The three sections are hidden only when the ID is exactly 2. With any other
                    ' ID, for example 1, every section stays visible.
                    prognosticos.Visible = False
                    eventos.Visible = False
                    ritos.Visible = False
                End If
            Else
                ' A first request with no session gets the same cleared page and message as an
                ' expired postback. Unlike that branch, it does not call Response.End.
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

    Private Sub btnUsuarios_Click(sender As Object, e As System.Web.UI.ImageClickEventArgs) Handles btnUsuarios.Click
        'Aqui iremos verificar se o usuario tem permissao para acessar esta tela
        Dim objUsuario As New CLSSCPE.Usuario
        Dim Perfil As String

        ' The profile is read from the session value directly, not from the label. The match is
        ' exact and case-sensitive, so "supervisor" or "Supervisor " would be refused.
        Perfil = objUsuario.PegaPerfilUsuario(Convert.ToInt32(Session("User")))
        If Perfil = "Supervisor" Then
            Response.Redirect("Cadastros/CadUsuario.aspx")
        Else
            ' A refused user stays on this page and sees the message in lblMensagem.
            Me.lblMensagem.Text = "Usuário não tem permissão."
        End If
    End Sub

    Private Sub btnAssuntos_Click(sender As Object, e As System.Web.UI.ImageClickEventArgs) Handles btnAssuntos.Click
        ' This button and the ones below redirect without any profile check. Each passes lk=1 in
        ' the query string to its target page.
        Response.Redirect("Cadastros/CadAssunto.aspx?lk=1")
    End Sub

    Private Sub btnPartes_Click(sender As Object, e As System.Web.UI.ImageClickEventArgs) Handles btnPartes.Click
        Response.Redirect("Cadastros/CadParte.aspx?lk=1")
    End Sub

    Private Sub btnAdvogados_Click(sender As Object, e As System.Web.UI.ImageClickEventArgs) Handles btnAdvogados.Click
        Response.Redirect("Cadastros/CadAdvogado.aspx?lk=1")
    End Sub

    Private Sub btnVara_Click(sender As Object, e As System.Web.UI.ImageClickEventArgs) Handles btnVara.Click
        Response.Redirect("Cadastros/CadVara.aspx?lk=1")
    End Sub

    Private Sub btnForum_Click(sender As Object, e As System.Web.UI.ImageClickEventArgs) Handles btnForum.Click
        Response.Redirect("Cadastros/CadForum.aspx?lk=1")
    End Sub

    Protected Sub btnRito_Click(sender As Object, e As System.Web.UI.ImageClickEventArgs) Handles btnRito.Click
        Response.Redirect("Cadastros/CadRito.aspx?lk=1")
    End Sub

    Protected Sub btnEvento_Click(sender As Object, e As System.Web.UI.ImageClickEventArgs) Handles btnEvento.Click
        Response.Redirect("Cadastros/CadEvento.aspx?lk=1")
    End Sub

    Protected Sub btnPrognostico_Click(sender As Object, e As System.Web.UI.ImageClickEventArgs) Handles btnPrognostico.Click
        Response.Redirect("Cadastros/CadPrognostico.aspx?lk=1")
    End Sub

End Class
