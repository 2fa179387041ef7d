Imports System.Web.UI
Imports System.Web.UI.WebControls


Partial Class Remessas
    Inherits System.Web.UI.Page

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        'CODEGEN: Esta chamada de método é exigida pelo Web Form Designer.
        'Não a modifique usando o editor de códigos.
        InitializeComponent()
    End Sub


    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If Not IsPostBack Then
            If Session.Item("User") IsNot Nothing Then
                lblIDUsuario.Text = Session.Item("User")
            Else
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

    Private Sub btnEnviar_Click(sender As Object, e As ImageClickEventArgs) Handles btnEnviar.Click
        Response.Redirect("Remessas/EnviarProc.aspx?lk=2")
    End Sub

    Private Sub btnReceber_Click(sender As Object, e As ImageClickEventArgs) Handles btnReceber.Click
        Response.Redirect("Remessas/ReceberProc.aspx?lk=2")
    End Sub

    Private Sub btnSolicitacao_Click(sender As Object, e As ImageClickEventArgs) Handles btnSolicitacao.Click

        Dim usuario As New CLSSCPE.Usuario
        If usuario.PegaPerfilUsuario(lblIDUsuario.Text) = "Supervisor" Then
            Response.Redirect("Remessas/ConsultaSolicitacao.aspx")

        Else
            lblMensagem.Text = "Usuário não tem permissão."
        End If
    End Sub

    Protected Sub btnEnviarLote_Click(sender As Object, e As ImageClickEventArgs) Handles btnEnviarLote.Click
        Response.Redirect("Remessas/EnviarProcEmLote.aspx")
    End Sub
End Class
