''' <summary>
''' Builds a printable, read-only detail sheet for one administrative process, picked by an
''' encrypted idprocesso query value, for the user held in Session("User"). On the first request
''' Page_Load decrypts the id into lblIDProcesso and copies the user id into lblIDUsuario, and each
''' loader then parses those label texts back into numbers, so both must be set before any loader
''' runs. CarregaDadosProcesso runs first because it fills lblTipoProcesso, which decides whether
''' the main-process block is loaded. Postbacks do no loading; the grid and link handlers write a
''' script that opens another page in a popup, encrypting ids taken from the labels and from the
''' first cell of the clicked row.
''' </summary>
Public Class AndamentoAdmin
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Holds the logged-in user id from Session("User"); loaders and handlers convert this text
    ''' back to an integer, so it must hold digits only.
    ''' </summary>
    Protected WithEvents lblIDUsuario As System.Web.UI.WebControls.Label
    Protected WithEvents lblNumero As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Filled by CarregaDadosProcesso; Page_Load compares it with "PRINCIPAL" to decide whether the
    ''' main-process labels are loaded.
    ''' </summary>
    Protected WithEvents lblTipoProcesso As System.Web.UI.WebControls.Label
    Protected WithEvents lblAssunto As System.Web.UI.WebControls.Label
    Protected WithEvents Panel1 As System.Web.UI.WebControls.Panel
    ''' <summary>
    ''' Holds the decrypted process id; loaders parse it with Convert.ToInt32 or ToInt64, so a
    ''' non-numeric decrypted value throws FormatException.
    ''' </summary>
    Protected WithEvents lblIDProcesso As System.Web.UI.WebControls.Label
    Protected WithEvents lblData As System.Web.UI.WebControls.Label
    Protected WithEvents lblVol As System.Web.UI.WebControls.Label
    Protected WithEvents gridInteressado As System.Web.UI.WebControls.DataGrid
    Protected WithEvents gridProvidencia As System.Web.UI.WebControls.DataGrid
    Protected WithEvents lkbImprimir As System.Web.UI.WebControls.LinkButton
    Protected WithEvents imgPrefeitura As System.Web.UI.WebControls.Image
    Protected WithEvents lblClassificacao As System.Web.UI.WebControls.Label
    Protected WithEvents lblNumeroP As System.Web.UI.WebControls.Label
    Protected WithEvents lblDataP As System.Web.UI.WebControls.Label
    Protected WithEvents lblVolP As System.Web.UI.WebControls.Label
    Protected WithEvents lblAssuntoP As System.Web.UI.WebControls.Label
    Protected WithEvents gridApensos As System.Web.UI.WebControls.DataGrid
    Protected WithEvents gridArquivos As System.Web.UI.WebControls.DataGrid
    ''' <summary>
    ''' Shows the number of rows bound into gridProvidencia.
    ''' </summary>
    Protected WithEvents lblQtdade As System.Web.UI.WebControls.Label
    Protected WithEvents lblDtImpressao As System.Web.UI.WebControls.Label
    Protected WithEvents lblUsuario As System.Web.UI.WebControls.Label
    Protected WithEvents lblDtCad As System.Web.UI.WebControls.Label
    Protected WithEvents lblUsuarioCad As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' LinkButton showing the judicial process number; clicking it looks that number up and opens
    ''' the judicial progress page.
    ''' </summary>
    Protected WithEvents Label1 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents lblNumOrdem As System.Web.UI.WebControls.Label
    Protected WithEvents lblOrigem As System.Web.UI.WebControls.Label
    Protected WithEvents lblTextoOrigem As System.Web.UI.WebControls.Label
    Protected WithEvents lblObs As System.Web.UI.WebControls.Label
    Protected WithEvents lblCartorio As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Year of the judicial process; Label1_Click parses it as Int32 together with Label1's number.
    ''' </summary>
    Protected WithEvents lblAnoJudic As System.Web.UI.WebControls.Label
    Protected WithEvents lblArqInterno As System.Web.UI.WebControls.Label
    Protected WithEvents lblAssessorResp As System.Web.UI.WebControls.Label

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: O Designer de Web Forms requer essa chamada de método
        'Não a modifique usando o editor de código.
        InitializeComponent()
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A postback without a session clears the page and Response.End stops processing, so no
        ' click handler runs without a logged-in user.
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        ' Data is loaded only on the first request; postbacks go straight to the click handlers.
        If IsPostBack = False Then 'se for carregar a página pela primeira vez
            If Session("User") IsNot Nothing Then
                Dim idPref As Integer

                Dim objCript As New CLSSCPE.Criptografia
                ' The query value must have been produced by CriptografarURL with the same key, as
                ' the click handlers below do; the decrypted text becomes the process id every
                ' loader reads.
                lblIDProcesso.Text = objCript.DescriptografarURL(Request.QueryString("idprocesso").ToString, "CHAVE_URL_AQUI")
                lblIDUsuario.Text = Session("User").ToString
                Dim objPref As New CLSSCPE.Prefeitura
                ' The prefecture id is derived from the user, not from the process; it selects the
                ' banner and filters the process queries.
                idPref = objPref.PegaIDPrefeituraPorUsuario(lblIDUsuario.Text)
                imgPrefeitura.ImageUrl = "../" & objPref.PegaCaminhoBannerPrefeitura(idPref)

                'Chamada do método que carrega os dados do processo
                CarregaDadosProcesso()

                'Chamada do método que carrega os dados do andamento
                CarregaDadosAndamento()

                'Chamada do método que carrega os dados do grid Interessado
                CarregaDadosInteressados()

                'Chamada do método que carrega os dados do processo principal (MOSTRAR SOMENTE SE O PROCESSO NÃO FOR PRINCIPAL)
                If lblTipoProcesso.Text <> "PRINCIPAL" Then
                    CarregaDadosProcessoPrincipal()
                End If

                'Chamada do método que carrega os dados do grid de processos apensos
                CarregaDadosProcessoApenso()

                'Chamada do método que carrega os dados do grid de Arquivos
                CarregaAnexos()

                'ATRIBUI ONCLICK PARA BOTÃO DE IMPRIMIR
                lkbImprimir.Attributes.Add("onclick", "javascript:print();")
            Else
                ' Unlike the postback case, Response.End is not called here, so the page finishes
                ' with its controls removed and only the message shown.
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

    Private Sub CarregaDadosInteressados()
        Dim ObjProcAdmin As New CLSSCPE.ProcessoAdministrativo
        Dim dsInteressado As New CLSSCPE.DsInteressado

        ' The returned typed dataset replaces the empty one created above; DataMember then picks
        ' its TbInteressadoJU table for binding.
        dsInteressado = ObjProcAdmin.ListarInteressadosDoProcesso(Convert.ToInt32(lblIDProcesso.Text))

        gridInteressado.DataSource = dsInteressado
        gridInteressado.DataMember = "TbInteressadoJU"
        gridInteressado.DataBind()
    End Sub

    Private Sub CarregaDadosAndamento()
        Dim objProcAdmin As New CLSSCPE.ProcessoAdministrativo
        Dim dsAndamento As New CLSSCPE.DsDetalhesAJU
        Dim idPref As Integer
        Dim objPrefe As New CLSSCPE.Prefeitura
        Dim objUsu As New CLSSCPE.Usuario

        'PEGA O ID DA PREFEITURA
        idPref = objPrefe.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        'Lista os detalhes do processo
        dsAndamento = objProcAdmin.ListarDetalhesProcAdmin(Convert.ToInt32(lblIDProcesso.Text))

        gridProvidencia.DataSource = dsAndamento
        gridProvidencia.DataMember = "TbRemessaAJU"
        gridProvidencia.DataBind()

        ' Items.Count is taken after DataBind, so it counts the rows the grid actually rendered
        ' from TbRemessaAJU.
        If gridProvidencia.Items.Count > 0 Then
            Me.lblQtdade.Text = gridProvidencia.Items.Count
        Else
            Me.lblQtdade.Text = "0"
        End If

        ' Print timestamp from the server clock, converted to text with the server's default date
        ' format.
        lblDtImpressao.Text = DateTime.Now
        ' The login of the viewing user, shown as the one who printed the sheet.
        lblUsuario.Text = objUsu.PegaLoginUsuario(Convert.ToInt32(lblIDUsuario.Text))
    End Sub

    Private Sub CarregaDadosProcessoApenso()
        Dim ObjProcAdmin As New CLSSCPE.ProcessoAdministrativo
        Dim dsProcesso As New CLSSCPE.DsProcessoAJU
        Dim idPref As Integer
        Dim IDPrincipal As Integer
        Dim objPref As New CLSSCPE.Prefeitura

        'Chamada do metodo que pega a ID da prefeitura
        idPref = objPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        'Chamada do método que pega o ID do processo principal
        IDPrincipal = ObjProcAdmin.PegaIDProcessoPrincipal(idPref, Convert.ToInt64(lblIDProcesso.Text))

        'Lista os processos apensos do processo
        dsProcesso = ObjProcAdmin.ListarProcessosApensos(idPref, Convert.ToInt64(lblIDProcesso.Text))
        gridApensos.DataSource = dsProcesso
        gridApensos.DataMember = "TbProcessoAJU"
        gridApensos.DataBind()
    End Sub

    Private Sub CarregaDadosProcessoPrincipal()
        Dim ObjProcAdmin As New CLSSCPE.ProcessoAdministrativo
        Dim dsProcesso As New CLSSCPE.DsProcessoAJU
        Dim idPref As Integer
        Dim IDPrincipal As Integer
        Dim objPref As New CLSSCPE.Prefeitura

        'Chamada do metodo que pega a ID da prefeitura
        idPref = objPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        'Chamada do método que pega o ID do processo principal
        IDPrincipal = ObjProcAdmin.PegaIDProcessoPrincipal(idPref, Convert.ToInt32(lblIDProcesso.Text))

        ' A result above zero means this process is attached to a main one; otherwise the
        ' main-process labels keep their markup text.
        If IDPrincipal > 0 Then
            'Lista o processo principal
            dsProcesso = ObjProcAdmin.ListarProcessoAdmin(idPref, IDPrincipal)
            'Carrega os dados do processo principal
            lblNumeroP.Text = dsProcesso.TbProcessoAJU.Item(0).Numero
            ' Item(0) assumes ListarProcessoAdmin returns at least one row for the main process
            ' id.
            lblVolP.Text = dsProcesso.TbProcessoAJU.Item(0).QtdeVolume
            lblAssuntoP.Text = dsProcesso.TbProcessoAJU.Item(0).Assunto
        End If
    End Sub

    Private Sub CarregaDadosProcesso()
        Dim ObjProcAdmin As New CLSSCPE.ProcessoAdministrativo
        Dim dsProcesso As New CLSSCPE.DsProcessoAJU
        Dim idPref As Integer
        Dim objPref As New CLSSCPE.Prefeitura
        Dim vIDUs As Integer
        'Chamada do metodo que pega a ID da prefeitura
        idPref = objPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        'Lista os dados do processo
        dsProcesso = ObjProcAdmin.ListarProcessoAdmin(idPref, Convert.ToInt32(lblIDProcesso.Text))

        ' With no matching row the page is cleared and Exit Sub leaves every label unset,
        ' including lblTipoProcesso, so Page_Load's "PRINCIPAL" test is true and the later loaders
        ' still run.
        If dsProcesso.TbProcessoAJU.Count = 0 Then
            Me.Controls.Clear()
            Response.Write("PROCESSO NÃO LOCALIZADO")
            Exit Sub
        End If

        'Carrega os dados do processo
        lblNumero.Text = dsProcesso.TbProcessoAJU(0).Numero
        ' Reading a null column through a typed-dataset property throws StrongTypingException, so
        ' Data is checked with IsDataNull first and shown as empty.
        If dsProcesso.TbProcessoAJU(0).IsDataNull Then
            lblData.Text = ""
        Else
            lblData.Text = dsProcesso.TbProcessoAJU(0).Data
        End If
        lblVol.Text = dsProcesso.TbProcessoAJU(0).QtdeVolume
        lblTipoProcesso.Text = dsProcesso.TbProcessoAJU(0).Tipo
        lblAssunto.Text = dsProcesso.TbProcessoAJU(0).Assunto
        lblClassificacao.Text = dsProcesso.TbProcessoAJU(0).Classificacao
        lblNumOrdem.Text = dsProcesso.TbProcessoAJU(0).NumOrdem
        lblDtCad.Text = dsProcesso.TbProcessoAJU(0).DataHora
        ' The id of the user who registered the process is turned into a login for display.
        vIDUs = Convert.ToInt32(dsProcesso.TbProcessoAJU(0).IDUsuario)
        Dim usuar As New CLSSCPE.Usuario
        lblUsuarioCad.Text = usuar.PegaLoginUsuario(vIDUs)

        ' Label1_Click treats an empty text or "0" here as no linked judicial process.
        Label1.Text = dsProcesso.TbProcessoAJU(0).NumProcJudicial
        lblAnoJudic.Text = dsProcesso.TbProcessoAJU(0).AnoProcJudicial

        ' The origin labels are shown only when Importado is "SIM"; any other value hides both.
        If dsProcesso.TbProcessoAJU(0).Importado = "SIM" Then
            lblTextoOrigem.Visible = True
            lblOrigem.Visible = True
        Else
            lblTextoOrigem.Visible = False
            lblOrigem.Visible = False
        End If

        lblObs.Text = dsProcesso.TbProcessoAJU(0).Obs
        lblCartorio.Text = ObjProcAdmin.VerificaLocalFisicoProcesso(Convert.ToInt32(lblIDProcesso.Text))
        lblArqInterno.Text = dsProcesso.TbProcessoAJU(0).ArqInterno
        lblAssessorResp.Text = ObjProcAdmin.PegaAssessorResponsavel(idPref, Convert.ToInt32(lblIDProcesso.Text))
        ' lblDataP is filled from AnoProcPrincipal of this process's own row, not by
        ' CarregaDadosProcessoPrincipal.
        lblDataP.Text = dsProcesso.TbProcessoAJU(0).AnoProcPrincipal
    End Sub

    Private Sub CarregaAnexos()
        Dim objArquivo As New CLSSCPE.ArquivoAnexo
        Dim dsArquivos As New CLSSCPE.DsArquivoAnexo

        dsArquivos = objArquivo.ListarArquivosAnexados(1, Convert.ToInt32(lblIDProcesso.Text))

        gridArquivos.DataSource = dsArquivos
        gridArquivos.DataMember = "TbArquivoAnexo"
        gridArquivos.DataBind()
    End Sub

    ''' <summary>
    ''' The grid's edit command serves as an open button; the first cell of the clicked row supplies
    ''' the file value passed as img.
    ''' </summary>
    Private Sub gridArquivos_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles gridArquivos.EditCommand

        Dim script As String
        ' The cell text is URL-encoded and then JavaScript-string-encoded so it fits inside the
        ' single-quoted URL; for example "a b" becomes "a+b".
        script = "<script> window.open('../Processos/ArquivoDaImagemA.aspx?img=" + System.Web.HttpUtility.JavaScriptStringEncode(System.Web.HttpUtility.UrlEncode(e.Item.Cells(0).Text))

        script += "', '', 'height=810, width=750, top=10, left=2, scrollbars=no, resizable=no')</script>"

        ' Response.Write puts the script ahead of the page markup, so the popup opens when the
        ' postback response loads.
        Response.Write(script)
    End Sub

    Private Sub gridApensos_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles gridApensos.EditCommand
        Dim objCript As New CLSSCPE.Criptografia
        Dim script As String

        ' Opens this same page for the attached process, encrypting its id from the first cell;
        ' Page_Load reads only idprocesso and takes the user from the session.
        script = "<script> window.open('AndamentoAdmin.aspx?idprocesso=" & objCript.CriptografarURL(e.Item.Cells(0).Text, "CHAVE_URL_AQUI")

        script += "&iduser=" & objCript.CriptografarURL(lblIDUsuario.Text, "CHAVE_URL_AQUI")

        script += "', '', 'height=810, width=750, top=10, left=2, scrollbars=no, resizable=no')</script>"

        Response.Write(script)
    End Sub


    ''' <summary>
    ''' Opens the party's details in a smaller popup, encrypting both the user id and the party id
    ''' from the row's first cell.
    ''' </summary>
    Private Sub gridInteressado_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles gridInteressado.EditCommand
        Dim objCript As New CLSSCPE.Criptografia
        Dim script As String

        script = "<script> window.open('ConsultaDadosParte.aspx?iduser=" & objCript.CriptografarURL(lblIDUsuario.Text, "CHAVE_URL_AQUI")

        script += "&idparte=" & objCript.CriptografarURL(e.Item.Cells(0).Text, "CHAVE_URL_AQUI")
        script += "', '', 'height=360, width=780, top=10, left=2, scrollbars=no, resizable=no')</script>"


        Response.Write(script)
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        ' Clicks on an empty or "0" judicial number do nothing.
        If Label1.Text <> "" And Label1.Text <> "0" Then
            Dim objProcJud As New CLSSCPE.ProcessoJudicial
            Dim objPref As New CLSSCPE.Prefeitura
            Dim idPref As Integer
            Dim IDProc As Integer

            'Chamada do metodo que pega a ID da prefeitura
            idPref = objPref.PegaIDPrefeituraPorUsuario(lblIDUsuario.Text)

            ' Resolves the judicial process id from prefecture, number and year; an empty year
            ' text makes Convert.ToInt32 throw FormatException.
            IDProc = objProcJud.PegaIDProcessoJudic(idPref, Label1.Text, Convert.ToInt32(lblAnoJudic.Text))
            ' Zero means no judicial process matched the number and year.
            If IDProc <> 0 Then
                Dim objCript As New CLSSCPE.Criptografia
                Dim script As String

                script = "<script> window.open('../Consultas/AndamentoJudicial.aspx?idprocesso=" & objCript.CriptografarURL(IDProc.ToString, "CHAVE_URL_AQUI")

                script += "&iduser=" & objCript.CriptografarURL(lblIDUsuario.Text, "CHAVE_URL_AQUI")
                ' Unlike the other popups, this window is scrollable and resizable.
                script += "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')</script>"


                Response.Write(script)
            Else
                ' On a miss the link text becomes a message and the link is disabled, so it cannot
                ' be clicked to search again.
                Label1.Text = "O PROCESSO JUDIC.: " & Label1.Text & " NÃO FOI LOCALIZADO"
                Label1.Font.Bold = True
                Label1.Enabled = False
            End If

        End If
    End Sub

End Class
