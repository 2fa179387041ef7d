Imports System.Web.UI.WebControls

Public Class AndamentoCorrespondencia
    Inherits System.Web.UI.Page

#Region "Page Load"

    Private designerPlaceholderDeclaration As System.Object

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' Runs before Load on every request, so the designer initialization happens ahead of the
    ''' session and query-string checks.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' On a postback with no session user, the page clears its controls and writes only the
        ' message, and Response.End stops the rest of the request.
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        ' Data is loaded only on the first request. The hidden labels lblIDUsuario and
        ' lblIDCorresp hold the user and correspondence IDs that CarregaDados and
        ' CarregaDadosAndamento read back from their Text.
        If Not IsPostBack Then
            If Session.Item("User") IsNot Nothing Then
                '******IDENTIFICAO DO USUARIO******
                Dim IDPref As Integer
                Dim objCript As New CLSSCPE.Criptografia
                lblIDUsuario.Text = Session.Item("User").ToString
                ' Without the idcorresp parameter the page stops before decrypting, so both
                ' loaders are skipped.
                If Request.QueryString("idcorresp") Is Nothing Then
                    Controls.Clear()
                    Response.Write("CORRESPONDÊNCIA NÃO INFORMADA")
                    Exit Sub
                End If
                ' The decrypted value must be integer text, because both loaders parse
                ' lblIDCorresp with Convert.ToInt32.
                lblIDCorresp.Text = objCript.DescriptografarURL(Request.QueryString("idcorresp").ToString(), "CHAVE_CRIPTOGRAFIA_URL")
                Dim objPref As New CLSSCPE.Prefeitura
                ' The session value is stored as text, and CInt throws if it is not numeric.
                IDPref = objPref.PegaIDPrefeituraPorUsuario(CInt(lblIDUsuario.Text))
                ' The banner path comes back relative to the site root, so "../" is prefixed to
                ' reach it from this page's folder.
                imgPrefeitura.ImageUrl = "../" & objPref.PegaCaminhoBannerPrefeitura(IDPref)
                '******CARREGA AS INFORMAES REFERENTE A CORRESPONDENCIA******
                CarregaDados()
                ' CarregaDados runs first, and both calls depend on the two ID labels filled
                ' above.
                CarregaDadosAndamento()
                ' The print link calls the browser's print dialog on the client, without a
                ' postback.
                lkbImprimir.Attributes.Add("onclick", "javascript:print();")
            Else
                Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

#End Region

#Region "Carrega as informações referente a correspondência"
    ''' <summary>
    ''' Lists the correspondence for the user's prefeitura and the decrypted ID, so an ID from
    ''' another prefeitura returns zero rows and the page shows "not found".
    ''' </summary>
    Private Sub CarregaDados()
        Dim objCorrespondencia As New CLSSCPE.Correspondencia
        Dim objDsCorrespondencia As New CLSSCPE.DsCorrespondenciaJU
        Dim objParte As CLSSCPE.Parte
        Dim IDPref As Integer
        Dim IDRemetente As Integer
        Dim objPref As New CLSSCPE.Prefeitura
        IDPref = objPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        objDsCorrespondencia = objCorrespondencia.ListarCorrespondencia(IDPref, Convert.ToInt32(lblIDCorresp.Text))
        If objDsCorrespondencia.TbCorrespondenciaJU.Count = 0 Then
            Controls.Clear()
            Response.Write("CORRESPONDÊNCIA NÃO ENCONTRADA")
            Exit Sub
        End If
        ' Only the first returned row is used to fill the labels.
        IDRemetente = Convert.ToInt32(objDsCorrespondencia.TbCorrespondenciaJU(0).IDRemetente)
        objParte = New CLSSCPE.Parte
        lblRemetente.Text = objParte.PegaNomeParte(IDRemetente)
        lblEspecie.Text = objDsCorrespondencia.TbCorrespondenciaJU(0).Especie
        lblNumero.Text = objDsCorrespondencia.TbCorrespondenciaJU(0).Numero
        lblData.Text = CStr(objDsCorrespondencia.TbCorrespondenciaJU(0).Data)
        lblDataReceb.Text = CStr(objDsCorrespondencia.TbCorrespondenciaJU(0).DataRecebimento)
        lblAssunto.Text = objDsCorrespondencia.TbCorrespondenciaJU(0).Assunto
        lblTemProc.Text = objDsCorrespondencia.TbCorrespondenciaJU(0).TemProcAdmin

        ' The process number and year are filled only when TemProcAdmin is exactly "SIM". Any
        ' other value leaves those labels unchanged.
        If lblTemProc.Text = "SIM" Then
            lblNumProc.Text = objDsCorrespondencia.TbCorrespondenciaJU(0).NumProcAdmin
            lblAnoProc.Text = CStr(objDsCorrespondencia.TbCorrespondenciaJU(0).AnoProcAdmin)
        End If

    End Sub
#End Region

#Region "Carregar grid de Providência"

    Private Sub CarregaDadosAndamento()
        Dim objCorrespondencia As New CLSSCPE.Correspondencia
        Dim objDsCorrespondencia As New CLSSCPE.DsDetalhesCJU
        objDsCorrespondencia = objCorrespondencia.ListarDetalhesCorrespondencia(Convert.ToInt32(lblIDCorresp.Text))

        gridProvidencia.DataSource = objDsCorrespondencia
        ' Only the TbRemessaCJU table of the returned dataset is bound to the grid.
        gridProvidencia.DataMember = "TbRemessaCJU"
        gridProvidencia.DataBind()

        ' The total is the number of bound grid rows. For example, 3 rows give "3".
        If gridProvidencia.Items.Count > 0 Then
            lblQtdade.Text = CStr(gridProvidencia.Items.Count)
        Else
            lblQtdade.Text = "0"
        End If

        ' The print timestamp uses the server's clock and its culture date format.
        lblDtImpressao.Text = CStr(DateTime.Now)
        Dim objUsu As New CLSSCPE.Usuario
        lblUsuario.Text = objUsu.PegaLoginUsuario(Convert.ToInt32(lblIDUsuario.Text))
    End Sub

#End Region

End Class
