''' <summary>
''' Printable extract of one precatório (pop-up opened from Precatorio, RelatoriosPrec and
''' NovoRelat13 with the encrypted idprocesso and iduser): its data, its creditors and its
''' instalments. Like AndamentoAdmin, the viewer is the session user.
''' </summary>
Public Class AndamentoPrecatorio
    Inherits System.Web.UI.Page

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: O Designer de Web Forms requer essa chamada de método
        'Não a modifique usando o editor de código.
        InitializeComponent()
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If IsPostBack = False Then 'se for carregar a página pela primeira vez
            If Session("User") IsNot Nothing Then
                Dim idPref As Integer

                Dim objCript As New CLSSCPE.Criptografia
                lblIDProcesso.Text = objCript.DescriptografarURL(Request.QueryString("idprocesso").ToString, "#!$a36?@")
                lblIDUsuario.Text = Session("User").ToString
                Dim objPref As New CLSSCPE.Prefeitura
                idPref = objPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
                imgPrefeitura.ImageUrl = "../" & objPref.PegaCaminhoBannerPrefeitura(idPref)

                'Chamada do método que carrega os dados do precatório
                CarregaDadosPrecatorio(idPref)

                'Chamada do método que carrega os credores
                CarregaDadosInteressados(idPref)

                'Chamada do método que carrega as parcelas
                CarregaDadosParcelas()

                'ATRIBUI ONCLICK PARA BOTÃO DE IMPRIMIR
                lkbImprimir.Attributes.Add("onclick", "javascript:print();")
            Else
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

    Private Sub CarregaDadosPrecatorio(ByVal idPref As Integer)
        Dim objPrecatorio As New CLSSCPE.ProcessoPrecatorio
        Dim dsPrecatorio As CLSSCPE.DsProcessoPrecatorioJU
        Dim objUsu As New CLSSCPE.Usuario

        dsPrecatorio = objPrecatorio.ListarProcessoPrecatorio(idPref, Convert.ToInt32(lblIDProcesso.Text))

        With dsPrecatorio.TbPrecatorioJU(0)
            lblNumOrdem.Text = .NumOrdem
            lblNatureza.Text = .Natureza
            lblOrdemTribunal.Text = .NumOrdemTribunal & "/" & .AnoOrdemTribunal
            lblExecucao.Text = .NumExecucao & "/" & .AnoExecucao
            lblProcJudicial.Text = .NumProcJudicial & "/" & .AnoProcJudicial
            lblOrdemProcJudicial.Text = .NumOrdemProcJudicial & "/" & .AnoOrdemProcJudicial
            lblProcAdmin.Text = .NumProcAdmin & "/" & .AnoProcAdmin
            lblAssunto.Text = .Assunto
            lblValorCondenacao.Text = .TipoMoedaCond & " " & FormatNumber(.ValorCondenacao, 2)
            lblValorRequisitado.Text = .TipoMoedaReq & " " & FormatNumber(.ValorRequisitado, 2)
            lblValorAtualizado.Text = .TipoMoedaDev & " " & FormatNumber(.ValorDevidoAtualizado, 2)
            lblDataValor.Text = .DataValorAtualizado.ToString("dd/MM/yyyy")
            lblQuitado.Text = .Quitado
            lblObs.Text = .Obs
            lblDtCad.Text = .DataHora
            lblUsuarioCad.Text = objUsu.PegaLoginUsuario(.IDUsuario)
        End With
    End Sub

    Private Sub CarregaDadosInteressados(ByVal idPref As Integer)
        Dim objParte As New CLSSCPE.Parte

        gridInteressado.DataSource = objParte.ListarPartesPorProcessoPrecatorio(idPref, Convert.ToInt32(lblIDProcesso.Text))
        gridInteressado.DataMember = "TbParteJU"
        gridInteressado.DataBind()
    End Sub

    Private Sub CarregaDadosParcelas()
        Dim objPrecatorio As New CLSSCPE.ProcessoPrecatorio
        Dim objUsu As New CLSSCPE.Usuario

        gridParcelas.DataSource = objPrecatorio.ListarParcelasPrecatorio(Convert.ToInt32(lblIDProcesso.Text))
        gridParcelas.DataMember = "TbParcelaPrecatorioJU"
        gridParcelas.DataBind()

        lblQtdade.Text = gridParcelas.Items.Count
        lblDtImpressao.Text = DateTime.Now
        lblUsuario.Text = objUsu.PegaLoginUsuario(Convert.ToInt32(lblIDUsuario.Text))
    End Sub

End Class
