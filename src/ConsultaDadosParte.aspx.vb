Imports CLSSCPE

''' <summary>
''' Read-only page that shows one party's registration data. On the first request it decrypts the
''' party id from the query string and takes the user id from the session, keeping both in labels.
''' PopulaDados then reads those labels to find the user's prefeitura and fills the display labels
''' from the first row returned. Requests with no session user get a plain message instead.
''' </summary>
Public Class ConsultaDadosParte
    Inherits System.Web.UI.Page

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        'CODEGEN: O Controle do WebForm Designer exige essa chamada de método
        InitializeComponent()
    End Sub
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Response.End stops the request here, so nothing below runs without a session user.
        If Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If


        ' Only the first request decrypts and loads the data.
        If Not IsPostBack Then

            Dim objCripto As New Criptografia

            ' The decrypted id is kept in a label so PopulaDados can read it back. A missing
            ' idparte parameter makes ToString fail on Nothing.
            lblIDParte.Text = objCripto.DescriptografarURL(Request.QueryString("idparte").ToString, "CHAVE_CRIPTO_URL")
            lblIDUsuario.Text = CStr(Session("User"))


            PopulaDados()
        End If
    End Sub
    Private Sub PopulaDados()
        Dim objParte As New Parte
        Dim dsParte As DsParteJU
        Dim objPrefeitura As New Prefeitura
        Dim IDPrefeitura As Integer

        ' The user id text is converted back to Integer, and the prefeitura found scopes the party
        ' search below.
        IDPrefeitura = objPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))


        dsParte = New DsParteJU
        dsParte = objParte.ListarParteMesmoInativa(IDPrefeitura, Convert.ToInt32(lblIDParte.Text))

        ' Only row 0 is read, so an empty result makes this index throw.
        lblNome.Text = dsParte.TbParteJU(0).Nome
        lblCNPJ.Text = dsParte.TbParteJU(0).CPF
        lblIERG.Text = dsParte.TbParteJU(0).RG
        lblEndereco.Text = dsParte.TbParteJU(0).Endereco
        lblNumero.Text = dsParte.TbParteJU(0).Numero
        lblComplemento.Text = dsParte.TbParteJU(0).Complemento
        lblCEP.Text = dsParte.TbParteJU(0).CEP
        lblBairro.Text = dsParte.TbParteJU(0).Bairro
        lblCidade.Text = dsParte.TbParteJU(0).Cidade
        lblEstado.Text = dsParte.TbParteJU(0).Estado
        lblFone1.Text = dsParte.TbParteJU(0).Fone
        lblFone2.Text = dsParte.TbParteJU(0).FoneRecado
        lblCelular.Text = dsParte.TbParteJU(0).Celular
        lblEmail.Text = dsParte.TbParteJU(0).Email
        lblObservacao.Text = dsParte.TbParteJU(0).Obs
        lblTipo.Text = dsParte.TbParteJU(0).TipoPessoa
        lblContato.Text = dsParte.TbParteJU(0).NomeContato

    End Sub
End Class
