Imports CLSSCPE

''' <summary>
''' Pop-up with one lawyer's data, opened from AndamentoJudicial with the encrypted user and
''' lawyer ids.
''' </summary>
Public Class ConsultaDadosAdvogado
    Inherits System.Web.UI.Page

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        'CODEGEN: O Controle do WebForm Designer exige essa chamada de método
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' With no session, the page is cleared and Response.End stops the request before anything is
    ''' decrypted.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If Not IsPostBack Then

            Dim objCripto As New Criptografia

            ' idadvogado must be present and must decrypt to an integer, because PopulaDados
            ' converts it with Convert.ToInt32.
            lblIDAdvogado.Text = objCripto.DescriptografarURL(Request.QueryString("idadvogado").ToString, "#!$a36?@")
            lblIDUsuario.Text = CStr(Session("User"))

            PopulaDados()
        End If
    End Sub
    Private Sub PopulaDados()
        Dim objAdvogado As New Advogado
        Dim dsAdvogado As DsAdvogadoJU
        Dim objPrefeitura As New Prefeitura
        Dim IDPrefeitura As Integer

        ' The lookup receives both the municipality resolved from the logged-in user and the
        ' lawyer id.
        IDPrefeitura = objPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        dsAdvogado = objAdvogado.ListarApenas1Advogado(IDPrefeitura, Convert.ToInt32(lblIDAdvogado.Text))

        ' Every label comes from row 0 of TbAdvogadoJU; if no lawyer matches, indexing row 0
        ' throws.
        lblNome.Text = dsAdvogado.TbAdvogadoJU(0).Nome
        lblOAB.Text = dsAdvogado.TbAdvogadoJU(0).OAB
        lblCPF.Text = dsAdvogado.TbAdvogadoJU(0).CPF
        lblRG.Text = dsAdvogado.TbAdvogadoJU(0).RG
        lblEndereco.Text = dsAdvogado.TbAdvogadoJU(0).Endereco
        lblNumero.Text = dsAdvogado.TbAdvogadoJU(0).Numero
        lblComplemento.Text = dsAdvogado.TbAdvogadoJU(0).Complemento
        lblCEP.Text = dsAdvogado.TbAdvogadoJU(0).CEP
        lblBairro.Text = dsAdvogado.TbAdvogadoJU(0).Bairro
        lblCidade.Text = dsAdvogado.TbAdvogadoJU(0).Cidade
        lblEstado.Text = dsAdvogado.TbAdvogadoJU(0).Estado
        lblFone1.Text = dsAdvogado.TbAdvogadoJU(0).Fone
        lblFone2.Text = dsAdvogado.TbAdvogadoJU(0).FoneRecado
        lblCelular.Text = dsAdvogado.TbAdvogadoJU(0).Celular
        lblEmail.Text = dsAdvogado.TbAdvogadoJU(0).Email
        lblAdvogadoPrefeitura.Text = dsAdvogado.TbAdvogadoJU(0).AdvogadoPrefeitura
    End Sub
End Class
