Imports System.Web

Public Class LerPublicacaoImportada
    Inherits System.Web.UI.Page

#Region "Código gerado pelo Web Form Designer"

    'Esta chamada é exigida pelo Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Protected WithEvents Label2 As System.Web.UI.WebControls.Label
    Protected WithEvents lblProcJudicial As System.Web.UI.WebControls.Label
    Protected WithEvents lblDataPublicacao As System.Web.UI.WebControls.Label
    Protected WithEvents lblIDUsuario As System.Web.UI.WebControls.Label
    Protected WithEvents imgPrefeitura As System.Web.UI.WebControls.Image
    Protected WithEvents Label1 As System.Web.UI.WebControls.Label
    Protected WithEvents lblIDArquivo As System.Web.UI.WebControls.Label
    Protected WithEvents Label3 As System.Web.UI.WebControls.Label
    Protected WithEvents btnImprimir As System.Web.UI.WebControls.ImageButton
    Protected WithEvents DataGrid1 As System.Web.UI.WebControls.DataGrid
    Protected WithEvents lkbAlterar As System.Web.UI.WebControls.LinkButton
    Protected WithEvents Label4 As System.Web.UI.WebControls.Label
    Protected WithEvents txtNovoNumero As System.Web.UI.WebControls.TextBox
    Protected WithEvents lblIDPrefeitura As System.Web.UI.WebControls.Label
    Protected WithEvents btnXLS As System.Web.UI.WebControls.ImageButton
    Protected WithEvents btnDOC As System.Web.UI.WebControls.ImageButton

    'OBSERVAÇÃO: A declaração de espaço reservado a seguir é exigida pelo Web Form Designer.
    'Não a exclua nem a mova.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: A chamada do Web Form Designer é exigida pela ASP.NET
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If IsPostBack = False Then

            Dim c As New CLSSCPE.Criptografia

            Me.lblIDArquivo.Text = c.DescriptografarURL(Request.QueryString("iddetalhe"), "CHAVE_URL_PLACEHOLDER")
            Me.lblIDUsuario.Text = CStr(Session("User"))
            Me.lblProcJudicial.Text = c.DescriptografarURL(Request.QueryString("processo"), "CHAVE_URL_PLACEHOLDER")


            '**************************************************************************************
            'Aqui, eu trato se permite ou não, que o usuário possa alterar o número do processo
            Dim objUsuario As New CLSSCPE.Usuario
            If objUsuario.PegaPerfilUsuario(Convert.ToInt32(Me.lblIDUsuario.Text)) = "Supervisor" Then
                Me.lkbAlterar.Visible = True
            Else
                Me.lkbAlterar.Visible = False
            End If
            '**************************************************************************************


            'Recupera o ID da prefeitura para poder exibir o Logo na tela
            Dim objPref As New CLSSCPE.Prefeitura
            Me.lblIDPrefeitura.Text = objPref.PegaIDPrefeituraPorUsuario(Me.lblIDUsuario.Text).ToString()

            'Exibe a imagem do cabecalho
            Me.imgPrefeitura.ImageUrl = "../" & objPref.PegaCaminhoBannerPrefeitura(Me.lblIDPrefeitura.Text)

            '*****Carrega a tela inicial
            Call CarregaCampo()
            'Configura o botão Imprimir
            Me.btnImprimir.Attributes.Add("onclick", "window.print();")

        End If
    End Sub

    Private Sub CarregaCampo()
        'Carrega os registros relativos ao cabeçalho do texto da publicação
        Dim objXml As New CLSSCPE.ImportaPublicacao
        Dim dsDetalheArquivo As New CLSSCPE.DsDetalheArquivo
        dsDetalheArquivo = objXml.ListarTeorPublicacao(Convert.ToInt32(Me.lblIDArquivo.Text))

        'Aqui, eu estou trazendo apenas os dados do cabecalho do conteudo da publicação.
        Me.DataGrid1.DataSource = dsDetalheArquivo
        Me.DataGrid1.DataMember = "TbDetalhesArquivoPublicacaoJU"
        Me.DataGrid1.DataBind()

        'Aqui, vou somente exibir a data de publicação
        Me.lblDataPublicacao.Text = "Data da Disponibilização: " & dsDetalheArquivo.TbDetalhesArquivoPublicacaoJU(0).DataPublicacao

        'Aqui, vou incluir o registro como sendo LIDO, pois o usuário chegou na parte mais profunda da publicação
        objXml.LerPublicacaoImportada(Convert.ToInt32(Me.lblIDArquivo.Text))
    End Sub

    Private Sub lkbAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkbAlterar.Click
        If Me.txtNovoNumero.Text <> "" Then
            Dim objDb As New CLSSCPE.ImportaPublicacao
            Dim resp As Integer

            'Trato aqui a remoção de carcteres especiais como . , /, -
            Dim s As String
            s = Replace(Me.txtNovoNumero.Text, ".", "")
            s = Replace(s, ",", "")
            s = Replace(s, "/", "")
            s = Replace(s, "-", "")

            '####################################################################
            '1- Atualizar as tabelas DetalhesArquivoProcesso Publicação (com o numero do Processo Arquivado 
            'e o iddetelhes no qual a ediçãofoi feita) e TbDetalhesArquivoPublicacaoJU (com o numero de processo errado, o processo aqual a publicação corresponde)
            resp = objDb.AlterarNumeroProcessoPublicacao(Me.lblIDArquivo.Text, s)

            '2- Criar um aviso para o usuário de que o número foi atualizado com sucesso ou não.
            Dim strJs As String
            If resp = 1 Then
                strJs = "<script> window.open('AvisoVinculo.aspx?msg=1" 'Único processo encontrado
            Else
                strJs = "<script> window.open('AvisoVinculo.aspx?msg=2" 'Existe mais de um processo com este mesmo cadastro ou nenhum
            End If
            strJs += "', '', 'height=98, width=640, top=10, left=2, scrollbars=no, resizable=no')</script>"
            Response.Write(strJs)

            '****************************************************************************
            'Chamar a auditoria pra caso aja mais de uma ocorrencia de veinculos de processos a esta publicação,
            'Poderemos saber quem/quando fez a altercao de processo correto.
            Dim objAuditoria As New CLSSCPE.Auditoria
            objAuditoria.RegistrarAcaoEfetuada(Me.lblIDPrefeitura.Text, "USUÁRIO ALTEROU NÚMERO DE PROCESSO NA PUBLICAÇÃO DE: " & Me.lblProcJudicial.Text & " PARA: " & Me.txtNovoNumero.Text, Me.lblIDUsuario.Text)
            '****************************************************************************
            Me.Label4.Visible = False
            Me.txtNovoNumero.Visible = False
            Me.lkbAlterar.Text = "Alterar Número"
            Me.lblProcJudicial.Text = Me.txtNovoNumero.Text
        Else
            Me.Label4.Visible = True
            Me.txtNovoNumero.Visible = True
            Me.lkbAlterar.Text = "Salvar"
        End If
    End Sub

    Protected Sub btnXLS_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnXLS.Click
        Response.Clear()
        Response.AddHeader("content-disposition", "attachment;filename=ArquivoPublicacao.xls")
        Response.Charset = ""
        Response.Cache.SetCacheability(HttpCacheability.NoCache)
        Response.ContentType = "application/vnd.ms-excel"
        Dim stringWrite As New System.IO.StringWriter()
        Dim htmlWrite As New System.Web.UI.HtmlTextWriter(stringWrite)
        Me.DataGrid1.RenderControl(htmlWrite)
        Response.Write(stringWrite.ToString())
        Response.End()
    End Sub

    Protected Sub btnDOC_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnDOC.Click
        Response.Clear()
        Response.AddHeader("content-disposition", "attachment;filename=ArquivoPublicacao.doc")
        Response.Charset = ""
        Response.Cache.SetCacheability(HttpCacheability.NoCache)
        Response.ContentType = "application/msword"
        Dim stringWrite As New System.IO.StringWriter()
        Dim htmlWrite As New System.Web.UI.HtmlTextWriter(stringWrite)
        Me.DataGrid1.RenderControl(htmlWrite)
        Response.Write(stringWrite.ToString())
        Response.End()

    End Sub

End Class
