Imports System.Data.SqlClient
Imports CLSSCPE
Imports System.Web.UI.WebControls

''' <summary>
''' Shows the text of one publication, selected by an encrypted id in the query string, for the
''' logged-in user. Page_Load checks the session, decrypts the id into a label, shows the
''' municipality banner and calls CarregaCampo. CarregaCampo loads the publication dataset. It binds
''' the text to the grid and fills the header labels from the first row.
''' </summary>
Public Class LerPublicacao
    Inherits System.Web.UI.Page

#Region " Código gerado pelo Web Form Designer "

    'Chamada exigida pelo Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'Declaração exigida pelo Web Form Designer.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: o Web Form Designer requer esta chamada de método
        'Não a modifique usando o editor de códigos.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A missing session user clears the controls and ends the request before anything is
        ' loaded.
        If Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If


        If Not IsPostBack Then
            Dim objDATACRIPTOGRAFA As New CLSSCPE.Criptografia
            Dim idPrefeitura As Integer

            ' The decrypted id is kept in a label for CarregaCampo, which converts it with
            ' Convert.ToInt32, so the decrypted text must be an integer.
            lblIDPublicacao.Text = objDATACRIPTOGRAFA.DescriptografarURL(Request.QueryString("idpublicacao"), "#!$a36?@")
            lblIDUsuario.Text = CStr(Session("User"))

            Dim objPrefeitura As New CLSSCPE.Prefeitura

            idPrefeitura = objPrefeitura.PegaIDPrefeituraPorUsuario(lblIDUsuario.Text)

            imgPrefeitura.ImageUrl = "../" + objPrefeitura.PegaCaminhoBannerPrefeitura(idPrefeitura)

            Call CarregaCampo()

            btnImprimir.Attributes.Add("onclick", "window.print();")

        End If

    End Sub

    Private Sub CarregaCampo()
        Dim ObjDsPublicacao As CLSSCPE.DsPublicacaoJU
        Dim objPublicacao As New CLSSCPE.Publicacao
        ObjDsPublicacao = New CLSSCPE.DsPublicacaoJU

        ObjDsPublicacao = objPublicacao.ListarTextoPublicacao(Convert.ToInt32(lblIDPublicacao.Text))

        DataGrid1.DataSource = ObjDsPublicacao
        DataGrid1.DataMember = "TbPublicacaoJU"
        DataGrid1.DataBind()

        ' The labels read row 0 directly, so the id must match at least one row in TbPublicacaoJU.
        lblProcJudicial.Text = "Processo Judicial: " + ObjDsPublicacao.TbPublicacaoJU(0).Numero.ToString
        lblDataPublicacao.Text = "Data da Publicação: " + ObjDsPublicacao.TbPublicacaoJU(0).Data.ToString
        lblData.Text = "Data de Cadastro: " + ObjDsPublicacao.TbPublicacaoJU(0).DataCadastrado.ToString


    End Sub


End Class
