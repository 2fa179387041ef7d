Imports System.Web.UI

Partial Public Class AutorizarSolicitacao
    Inherits System.Web.UI.Page

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If Not IsPostBack Then
            If Session.Item("User") IsNot Nothing Then
                Dim criptografia As New CLSSCPE.Criptografia

                lblIDUsuario.Text = Session.Item("User")

                lblIDSolicitacao.Text = criptografia.DescriptografarURL(Request.QueryString("idsolicitacao").ToString, "<CHAVE_URL_PLACEHOLDER>")
                CarregaDados()
            Else
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

    Private Sub CarregaDados()
        Dim solicitacao As New CLSSCPE.Solicitacao
        Dim ds As New CLSSCPE.DsSolicitacaoJU


        '---- Carrega Dados da Solicitacao
        ds = solicitacao.PegaDadosSolicitacao(Convert.ToInt32(lblIDSolicitacao.Text))
        lblObs.Text = ds.TbSolicitacaoJU.Item(0).Motivo
        lblPrazoAtual.Text = ds.TbSolicitacaoJU.Item(0).DiasPrazoAtual
        lblDataAtual.Text = ds.TbSolicitacaoJU.Item(0).DataPrazoAtual
        txtDias.Text = ds.TbSolicitacaoJU.Item(0).DiasNovoPrazo
        lblNovoPrazo.Text = ds.TbSolicitacaoJU.Item(0).DataNovoPrazo

        '---- Carrega Número do Processo
        Dim procAdmin As New CLSSCPE.ProcessoAdministrativo
        lblNumProc.Text = procAdmin.PegaNumeroProcessoAdmin(Convert.ToInt32(ds.TbSolicitacaoJU.Item(0).IDProcessoA))

    End Sub

    Private Sub btnAutorizar_Click(sender As Object, e As ImageClickEventArgs) Handles btnAutorizar.Click
        Dim solicitacao As New CLSSCPE.Solicitacao

        lblNovoPrazo.Text = Convert.ToDateTime(lblDataAtual.Text).AddDays(Convert.ToDouble(txtDias.Text)).ToString
        solicitacao.AutorizarSolicitacao(Convert.ToInt32(lblIDSolicitacao.Text), Convert.ToInt32(txtDias.Text), lblNovoPrazo.Text, txtObs.Text)


        Dim auditoria As New CLSSCPE.Auditoria
        Dim Prefeitura As New CLSSCPE.Prefeitura
        Dim IDPfeitura As Integer = Prefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
        auditoria.RegistrarAcaoEfetuada(IDPfeitura, "USUÁRIO AUTORIZOU SOLICITAÇÃO DE NOVO PRAZO PROC. ADMIN. N° " & lblNumProc.Text, Convert.ToInt32(lblIDUsuario.Text))


        btnAutorizar.Enabled = False
        btnRecusar.Enabled = False

        txtDias.Text = ""
        lblMsg.Text = "Solicitação Autorizada."
    End Sub


    Private Sub btnRecusar_Click(sender As Object, e As ImageClickEventArgs) Handles btnRecusar.Click
        Dim solicitacao As New CLSSCPE.Solicitacao

        solicitacao.RecusarSolicitacao(Convert.ToInt32(lblIDSolicitacao.Text), txtObs.Text)


        Dim auditoria As New CLSSCPE.Auditoria
        Dim Prefeitura As New CLSSCPE.Prefeitura
        Dim IDPfeitura As Integer = Prefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
        auditoria.RegistrarAcaoEfetuada(IDPfeitura, "USUÁRIO RECUSOU SOLICITAÇÃO DE NOVO PRAZO PROC. ADMIN. N° " & lblNumProc.Text, Convert.ToInt32(lblIDUsuario.Text))

        btnAutorizar.Enabled = False
        btnRecusar.Enabled = False

        txtDias.Text = ""
        lblMsg.Text = "Solicitação Recusada."
    End Sub

    Private Sub ImageButton2_Click(sender As Object, e As ImageClickEventArgs) Handles ImageButton2.Click
        Response.Redirect("ConsultaSolicitacao.aspx")
    End Sub

    Private Sub LinkButton1_Click(sender As Object, e As EventArgs) Handles LinkButton1.Click

        If txtDias.Text = "" Then

        Else
            lblNovoPrazo.Text = Convert.ToDateTime(lblDataAtual.Text).AddDays(Convert.ToDouble(txtDias.Text))

        End If
    End Sub

End Class
