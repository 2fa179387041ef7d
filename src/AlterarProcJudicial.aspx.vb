Imports System.Web

''' <summary>
''' Edit page for an existing judicial process. On the first GET it decrypts the process id from the
''' query string, fills the lookup dropdowns, and loads the stored record, parties, lawyers and
''' attachment names into controls. Later postbacks let the user edit those lists. ImageButton1 then
''' writes everything back. Between requests the state lives only in the controls: lblIDUsuario and
''' lblIDProc keep the user and process ids in view state, and every method reads them back with
''' Convert.ToInt32.
''' </summary>
Public Class AlterarProcJudicial
    Inherits System.Web.UI.Page
    Dim sArquivo As String
    ''' <summary>
    ''' Set in Linkbutton12_Click. A new page instance is built for each request, so this value
    ''' lasts only for the request in which a file is uploaded.
    ''' </summary>
    Dim nomeArqFinal As String
    Dim sExtensao As String


#Region " Código gerado pelo Web Form Designer "

    'Chamada requerida pelo Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: o Web Form Designer requer essa chamada de método
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Handles three cases. A postback without a session clears the page and ends the response. A
    ''' first load with a session builds the whole form. A postback with a session does nothing
    ''' here, so event handlers work on the values restored from view state.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            ' Response.End stops the request here, so no click handler (such as the save in
            ' ImageButton1_Click) runs when the session is gone.
            Response.End()
        End If
        ' Data is loaded only on the first request. Reloading on postbacks would overwrite the
        ' user's edits to the lists and fields before the save handler reads them.
        If Not Page.IsPostBack Then
            If Not Session("User") Is Nothing Then
                Dim objCript As New CLSSCPE.Criptografia
                ' Every later call parses this label with Convert.ToInt32, so the session value
                ' must be numeric text.
                lblIDUsuario.Text = CStr(Session("User"))
                ' If the idproc parameter is absent, QueryString returns Nothing and calling
                ' ToString on it throws.
                lblIDProc.Text = objCript.DescriptografarURL(Request.QueryString("idproc").ToString, "KEY_HERE")
                ' The dropdowns are bound before CarregaDados runs, because CarregaDados sets
                ' SelectedValue on them and the matching items must already exist.
                ListarAdvogado()
                ListarAssuntos()
                ListarForum()
                Dim cPre As New CLSSCPE.Prefeitura
                ' Prefeitura id of the logged-in user. Here it only decides which optional fields
                ' are shown; CarregaDados and the save handler look it up again on their own.
                Dim i As Integer = cPre.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

                ' These keypress filters run only in the browser. The save handler still converts
                ' several of these texts with Convert.ToInt32.
                txtNumOrdemControle.Attributes.Add("onkeypress", "return ValidaCampoNumerico(event);")
                txtNumProcOrigem.Attributes.Add("onkeypress", "return ValidaCampoNumerico(event);")
                txtNumProcAdmin.Attributes.Add("onkeypress", "return ValidaCampoNumerico(event);")
                txtData.Attributes.Add("onkeypress", "return ValidaCampoNumerico(event);")
                txtAnoPO.Attributes.Add("onkeypress", "return ValidaCampoNumerico(event);")
                ' The distribution date gets a mask formatter instead of the numeric filter. On
                ' save it must pass IsDate.
                txtDataDistrib.Attributes.Add("OnKeyPress", "formatar(this, '##/##/####')")
                txtAnoNovoNumero.Attributes.Add("onkeypress", "return ValidaCampoNumerico(event);")
                txtIDOrigem.Attributes.Add("onkeypress", "return ValidaCampoNumerico(event);")

                ' Only prefeitura id 8 gets the "Novo Nº Processo" caption plus the year, origin
                ' id and sector fields. CarregaDados likewise fills IDOrigem and Setor only for id
                ' 8.
                If i = 8 Then
                    lblNossoNumero.Text = "Novo Nº Processo:"
                    lblAnoNovoNumero.Visible = True
                    txtAnoNovoNumero.Visible = True
                    lblIDOrigem.Visible = True
                    txtIDOrigem.Visible = True
                    lblSetor.Visible = True
                    ddlSetor.Visible = True
                Else
                    lblNossoNumero.Text = "Nosso Número:"
                    lblAnoNovoNumero.Visible = False
                    txtAnoNovoNumero.Visible = False
                    lblIDOrigem.Visible = False
                    txtIDOrigem.Visible = False
                    lblSetor.Visible = False
                    ddlSetor.Visible = False
                End If

                ' The main record comes first, then each role's parties and lawyers, each into its
                ' own list box.
                CarregaDados()
                CarregaDadosRequerente()
                CarregaDadosAdvogadoRequerente()
                CarregaDadosRequerido()
                CarregaDadosAdvogadoRequerido()
                ' The attachments are listed, since saving removes them and adds back the ones in the list.
                Dim dsArq As CLSSCPE.DsArquivoAnexo = New CLSSCPE.ArquivoAnexo().ListarArquivosAnexados(2, Convert.ToInt32(lblIDProc.Text))
                ' Clearing first makes the list hold exactly the stored names.
                lstArquivosAnexos.Items.Clear()
                ' Each row's Nome becomes both the text and the value of an item. The save handler
                ' sends Value back as the file name, so the names round-trip unchanged.
                For j As Integer = 0 To dsArq.TbArquivoAnexo.Count - 1
                    lstArquivosAnexos.Items.Add(dsArq.TbArquivoAnexo(j).Nome)
                Next
            Else
                ' Unlike the postback branch above, Response.End is not called here. The page goes
                ' on to render with an empty control tree and only the message.
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If

    End Sub
    ''' <summary>
    ''' Loads parties with role code 1, the same code the save handler uses for lstRequerente. Only
    ''' names are kept; on save each name is turned back into an id with PegaIDParte.
    ''' </summary>
    Private Sub CarregaDadosRequerente()
        Dim objProc As New CLSSCPE.ProcessoJudicial
        Dim ds As New CLSSCPE.DsParteJU

        ds = objProc.ListarPartesDoProcesso(Convert.ToInt32(lblIDProc.Text), 1)
        lstRequerente.Items.Clear()
        Dim i As Integer
        For i = 0 To ds.TbParteJU.Count - 1
            lstRequerente.Items.Add(ds.TbParteJU(i).Nome)
        Next
    End Sub
    ''' <summary>
    ''' Same as CarregaDadosRequerente, but for role code 2, which feeds lstRequerido.
    ''' </summary>
    Private Sub CarregaDadosRequerido()
        Dim objProc As New CLSSCPE.ProcessoJudicial
        Dim ds As New CLSSCPE.DsParteJU

        ds = objProc.ListarPartesDoProcesso(Convert.ToInt32(lblIDProc.Text), 2)
        lstRequerido.Items.Clear()
        Dim i As Integer
        For i = 0 To ds.TbParteJU.Count - 1
            lstRequerido.Items.Add(ds.TbParteJU(i).Nome)
        Next
    End Sub
    ''' <summary>
    ''' Lawyers with role code 1, kept by name only. On save each name is resolved back to an id
    ''' with PegaIDAdvogado.
    ''' </summary>
    Private Sub CarregaDadosAdvogadoRequerente()
        Dim objProc As New CLSSCPE.ProcessoJudicial
        Dim ds As New CLSSCPE.DsAdvogadoJU

        ds = objProc.ListarAdvogadosNoProcesso(Convert.ToInt32(lblIDProc.Text), 1)
        lstAdvogRequerente.Items.Clear()
        Dim i As Integer
        For i = 0 To ds.TbAdvogadoJU.Count - 1
            lstAdvogRequerente.Items.Add(ds.TbAdvogadoJU(i).Nome)
        Next
    End Sub
    ''' <summary>
    ''' Lawyers with role code 2, matching the code used when lstAdvogRequeridos is saved.
    ''' </summary>
    Private Sub CarregaDadosAdvogadoRequerido()
        Dim objProc As New CLSSCPE.ProcessoJudicial
        Dim ds As New CLSSCPE.DsAdvogadoJU

        ds = objProc.ListarAdvogadosNoProcesso(Convert.ToInt32(lblIDProc.Text), 2)
        lstAdvogRequeridos.Items.Clear()
        Dim i As Integer
        For i = 0 To ds.TbAdvogadoJU.Count - 1
            lstAdvogRequeridos.Items.Add(ds.TbAdvogadoJU(i).Nome)
        Next
    End Sub
    ''' <summary>
    ''' Reads the process row for the user's prefeitura and the decrypted process id, then copies
    ''' its columns into the form. Only row 0 is used; if the query returns no row, indexing row 0
    ''' throws.
    ''' </summary>
    Private Sub CarregaDados()
        Dim objProc As New CLSSCPE.ProcessoJudicial
        Dim ds As New CLSSCPE.DsProcessoJJU
        Dim cPre As New CLSSCPE.Prefeitura
        Dim i As Integer = cPre.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
        ds = objProc.ListarProcessoJudic(i, Convert.ToInt32(lblIDProc.Text))
        txtNumProcesso.Text = ds.TbProcessoJJU(0).Numero
        ' DataDistribuicao can be null in the typed row, and reading a null column directly
        ' throws. So IsDataDistribuicaoNull is checked first and a blank text is used instead.
        If ds.TbProcessoJJU(0).IsDataDistribuicaoNull = True Then
            txtDataDistrib.Text = ""
        Else
            txtDataDistrib.Text = CStr(ds.TbProcessoJJU(0).DataDistribuicao)
        End If

        txtQtdadeVolume.Text = ds.TbProcessoJJU(0).QtdeVolume
        ' "PRINCIPAL" and "APENSO" set the radio pair. Any other value leaves both radios as the
        ' markup defines them. The CheckedChanged handlers don't run here, so the visibility of
        ' the origin fields is not adjusted on load.
        If ds.TbProcessoJJU(0).TipoProcesso = "PRINCIPAL" Then
            rbtPrincipal.Checked = True
            rbtApenso.Checked = False
        End If
        If ds.TbProcessoJJU(0).TipoProcesso = "APENSO" Then
            rbtApenso.Checked = True
            rbtPrincipal.Checked = False
        End If
        txtNumOrdemControle.Text = ds.TbProcessoJJU(0).NumOrdem
        txtData.Text = CStr(ds.TbProcessoJJU(0).AnoOrdem)
        txtNumProcOrigem.Text = ds.TbProcessoJJU(0).NumProcessoOrigem
        txtAnoPO.Text = CStr(ds.TbProcessoJJU(0).AnoProcessoOrigem)
        ' The forum and subject lists are bound with DataTextField only, so each item's value
        ' equals its text. The stored name must match one of the bound names exactly.
        ddlForumComarca.SelectedValue = ds.TbProcessoJJU(0).NomeForum
        txtCartorioVara.Text = ds.TbProcessoJJU(0).CartorioVara
        ddlAssunto.SelectedValue = ds.TbProcessoJJU(0).Assunto
        ' Any value other than "REQUERENTE" checks chkRequerido. The save handler writes
        ' "REQUERIDA" whenever chkRequerente is unchecked.
        If ds.TbProcessoJJU(0).PrefeituraComo = "REQUERENTE" Then
            chkRequerente.Checked = True
        Else
            chkRequerido.Checked = True
        End If
        txtValor.Text = CStr(ds.TbProcessoJJU(0).ValorCausa)
        ddlClassific.SelectedValue = ds.TbProcessoJJU(0).Classificacao
        ddlProc.SelectedValue = ds.TbProcessoJJU(0).TemProcAdmin
        txtNumProcAdmin.Text = ds.TbProcessoJJU(0).NumProcAdmin
        txtAnoProcAdmin1.Text = CStr(ds.TbProcessoJJU(0).AnoProcAdmin)
        txtNossoNumero.Text = ds.TbProcessoJJU(0).NossoNumero
        ddlTemAnexo.SelectedValue = ds.TbProcessoJJU(0).TemAnexos
        txtObs.Text = ds.TbProcessoJJU(0).Obs
        ' Loaded for every prefeitura, even though the field is shown only for id 8.
        txtAnoNovoNumero.Text = CStr(ds.TbProcessoJJU(0).AnoNovoNumero)
        ddlRito.SelectedValue = ds.TbProcessoJJU(0).Rito
        ' For id 8 only. Setor is applied only when it is neither null nor empty, so a blank
        ' stored sector leaves ddlSetor at its default item.
        If i = 8 Then
            txtIDOrigem.Text = CStr(ds.TbProcessoJJU(0).IDOrigem)
            If ds.TbProcessoJJU(0).IsSetorNull = False Then
                If Not ds.TbProcessoJJU(0).Setor = "" Then
                    ddlSetor.SelectedValue = ds.TbProcessoJJU(0).Setor
                End If
            End If
        End If
        ' For id 17, the archived checkbox is shown and checked when the stored flag is "SIM".
        If i = 17 Then
            chkArquivado.Visible = True
            If ds.TbProcessoJJU(0).Arquivado = "SIM" Then
                chkArquivado.Checked = True
            Else
                chkArquivado.Checked = False
            End If
        End If
        ' For ids 3 and 46, the extra classification dropdown is bound here instead of in
        ' Page_Load, so it is filled only for these prefeituras. It is then shown with the
        ' archived checkbox, and both get the stored values. On save, ids 3, 17 and 46 read these
        ' two controls.
        If i = 3 Or i = "46" Then
            ListarClassificacao()
            lblPrefeituraDiego.Visible = True
            ddlClassificDiego.Visible = True
            chkArquivado.Visible = True

            ddlClassificDiego.SelectedValue = ds.TbProcessoJJU(0).Classificacao1
            If ds.TbProcessoJJU(0).Arquivado = "SIM" Then
                chkArquivado.Checked = True
            Else
                chkArquivado.Checked = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Binds the prefeitura's forums, then appends an empty item and selects it. The list starts
    ''' blank until CarregaDados picks the stored forum. ListarAssuntos, ListarClassificacao and
    ''' ListarAdvogado follow the same pattern.
    ''' </summary>
    Private Sub ListarForum()
        Dim objProc As New CLSSCPE.ProcessoJudicial
        Dim ForumJU As New CLSSCPE.Forum
        Dim ds As New CLSSCPE.DsForumJU
        Dim cPre As New CLSSCPE.Prefeitura
        Dim i As Integer = cPre.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
        ds = ForumJU.ListarForum(i, 0)
        ddlForumComarca.DataSource = ds
        ddlForumComarca.DataTextField = "NomeForum"
        ddlForumComarca.DataBind()
        ddlForumComarca.Items.Add("")
        ddlForumComarca.Items(ddlForumComarca.Items.Count - 1).Selected = True
    End Sub
    ''' <summary>
    ''' Also called from Linkbutton17 to refresh the list after a subject is added in the popup.
    ''' Rebinding resets the selection to the blank item.
    ''' </summary>
    Private Sub ListarAssuntos()
        Dim cAssunto As New CLSSCPE.Assunto
        Dim ds As New CLSSCPE.DsAssuntoJU
        Dim cPre As New CLSSCPE.Prefeitura
        Dim i As Integer = cPre.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
        ds = cAssunto.ListarAssunto(i, 0)
        ddlAssunto.DataSource = ds
        ddlAssunto.DataTextField = "Assunto"
        ddlAssunto.DataBind()
        ddlAssunto.Items.Add("")
        ddlAssunto.Items(ddlAssunto.Items.Count - 1).Selected = True
    End Sub
    ''' <summary>
    ''' Classification list used only for prefeituras 3 and 46 (see CarregaDados). Values equal the
    ''' Classificacao text because no DataValueField is set.
    ''' </summary>
    Private Sub ListarClassificacao()
        Dim objProc As New CLSSCPE.ProcessoJudicial
        Dim ds As New CLSSCPE.DsClassificacaoJU
        Dim cPre As New CLSSCPE.Prefeitura
        Dim i As Integer = cPre.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
        ds = objProc.ListarClassificacaoDiego(i)
        ddlClassificDiego.DataSource = ds
        ddlClassificDiego.DataTextField = "Classificacao"
        ddlClassificDiego.DataBind()
        ddlClassificDiego.Items.Add("")
        ddlClassificDiego.Items(ddlClassificDiego.Items.Count - 1).Selected = True
    End Sub
    ''' <summary>
    ''' One dataset feeds both lawyer dropdowns, one per role. The blank item added to each is what
    ''' Linkbutton8 and Linkbutton11 ignore. Linkbutton14 and Linkbutton16 call this again to
    ''' refresh after a lawyer is added in the popup.
    ''' </summary>
    Private Sub ListarAdvogado()
        Dim cAdv As New CLSSCPE.Advogado
        Dim ds As New CLSSCPE.DsAdvogadoJU
        Dim cPre As New CLSSCPE.Prefeitura
        Dim i As Integer = cPre.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
        ds = cAdv.ListarAdvogado(i, 0)
        ddlAdvogados.DataSource = ds
        ddlAdvogados1.DataSource = ds
        ddlAdvogados.DataTextField = "Nome"
        ddlAdvogados1.DataTextField = "Nome"
        ddlAdvogados.DataBind()
        ddlAdvogados1.DataBind()
        ddlAdvogados.Items.Add("")
        ddlAdvogados.Items(ddlAdvogados.Items.Count - 1).Selected = True
        ddlAdvogados1.Items.Add("")
        ddlAdvogados1.Items(ddlAdvogados1.Items.Count - 1).Selected = True

    End Sub
    ''' <summary>
    ''' Searches the prefeitura's parties whose names match the requerido search box. Results go to
    ''' lstPesquisados1, where choosing one adds its name to lstRequerido.
    ''' </summary>
    Private Sub ListarPartes1()
        Dim cParte As New CLSSCPE.Parte
        Dim ds As New CLSSCPE.DsParteJU
        Dim cPre As New CLSSCPE.Prefeitura
        Dim i As Integer = cPre.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
        ds = cParte.ListarPartePorFiltro(i, txtPartePesquisada1.Text)
        lstPesquisados1.DataSource = ds
        lstPesquisados1.DataTextField = "Nome"
        lstPesquisados1.DataBind()

    End Sub
    ''' <summary>
    ''' Same search for the requerente side. Results go to lstPesquisados, where a selection adds to
    ''' lstRequerente.
    ''' </summary>
    Private Sub ListarPartes()
        Dim cParte As New CLSSCPE.Parte
        Dim ds As New CLSSCPE.DsParteJU
        Dim cPre As New CLSSCPE.Prefeitura
        Dim i As Integer = cPre.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
        ds = cParte.ListarPartePorFiltro(i, txtPartePesquisada.Text)
        lstPesquisados.DataSource = ds
        lstPesquisados.DataTextField = "Nome"
        lstPesquisados.DataBind()
    End Sub
    ''' <summary>
    ''' Saves the edit. First the date and the value are validated; a failure only sets a message.
    ''' Then the main record is updated. Parties, lawyers and attachments are each replaced by
    ''' deleting every stored row of a role and inserting one row per list item. Finally an audit
    ''' entry is written and most fields are cleared.
    ''' </summary>
    Private Sub ImageButton1_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton1.Click

        ' IsDate and IsNumeric use the server's current culture, so the accepted date and number
        ' formats depend on it.
        If IsDate(txtDataDistrib.Text) Then
            If IsNumeric(txtValor.Text) Then
                Dim objProc As New CLSSCPE.ProcessoJudicial
                Dim npro As String
                Dim anopro As Integer
                Dim idparte As Integer
                Dim idadv As Integer
                Dim ArquivoAnexoPJ As New CLSSCPE.ArquivoAnexo
                Dim cAudit As CLSSCPE.Auditoria
                Dim cParte As New CLSSCPE.Parte
                Dim cAdv As New CLSSCPE.Advogado
                Dim i As Integer
                Dim cPre As New CLSSCPE.Prefeitura
                Dim idpre As Integer = cPre.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
                Dim NumProcesso As String
                Dim DataDistrib As String
                Dim ValorCausa As Double
                Dim Tipo As String
                Dim Classificacao1 As String
                Dim Classificacao As String
                Dim Assunto As String
                Dim Obs As String
                Dim Prefeitura As String
                Dim Procadmin As String
                Dim NumProcAdmin As String
                Dim Anoadmin As Integer
                Dim TemAnexo As String
                Dim NumOrdem As String
                Dim ano As Integer
                Dim NossoNum As String
                Dim AnoNovoNumero As Integer
                Dim IDOrigem As Integer
                Dim Arquivado As String
                Dim QtdVolume As String

                Dim NomeForum As String
                Dim CartorioVara As String

                NumProcesso = Me.txtNumProcesso.Text
                DataDistrib = Me.txtDataDistrib.Text
                QtdVolume = Me.txtQtdadeVolume.Text
                ValorCausa = Convert.ToDouble(Me.txtValor.Text)
                ' Tipo stays empty when neither radio is checked.
                Tipo = ""
                If rbtPrincipal.Checked = True Then
                    Tipo = "PRINCIPAL"
                End If
                If rbtApenso.Checked = True Then
                    Tipo = "APENSO"
                End If
                ' The origin number defaults to "0" with year 0 when blank. A number with a blank
                ' year sends year 0; for example, "123" and "" give npro "123" and anopro 0.
                If Not txtNumProcOrigem.Text = "" Then
                    NPro = Me.txtNumProcOrigem.Text
                    If Not txtAnoPO.Text = "" Then
                        anopro = Convert.ToInt32(Me.txtAnoPO.Text)
                    Else
                        anopro = 0
                    End If
                Else
                    NPro = "0"
                    anopro = 0
                End If
                NumOrdem = Me.txtNumOrdemControle.Text
                ' Blank gives 0. Non-digit text typed past the client filter makes Convert.ToInt32
                ' throw.
                If Not txtData.Text = "" Then
                    ano = Convert.ToInt32(txtData.Text)
                Else
                    ano = 0
                End If
                NomeForum = Me.ddlForumComarca.SelectedValue
                CartorioVara = Me.txtCartorioVara.Text
                Assunto = Me.ddlAssunto.SelectedValue
                ' Notes are stored upper-cased.
                Obs = Me.txtObs.Text.ToUpper
                Classificacao = Me.ddlClassific.SelectedValue
                Procadmin = Me.ddlProc.SelectedValue


                ' Same defaulting as the origin process: no number gives "0" and year 0, and a
                ' number without a year gives year 0.
                If Not txtNumProcAdmin.Text = "" Then
                    NumProcAdmin = Me.txtNumProcAdmin.Text
                    If Not txtAnoProcAdmin1.Text = "" Then
                        anoadmin = Convert.ToInt32(txtAnoProcAdmin1.Text)
                    Else
                        anoadmin = 0
                    End If
                Else
                    NumProcAdmin = "0"
                    anoadmin = "0"
                End If
                If chkRequerente.Checked = True Then
                    Prefeitura = "REQUERENTE"
                Else
                    Prefeitura = "REQUERIDA"
                End If
                TemAnexo = Me.ddlTemAnexo.SelectedValue
                NossoNum = Me.txtNossoNumero.Text
                ' AnoNovoNumero and IDOrigem default to 0 when blank. They are sent for every
                ' prefeitura, even where the fields are hidden.
                If Not txtAnoNovoNumero.Text = "" Then
                    AnoNovoNumero = Convert.ToInt32(Me.txtAnoNovoNumero.Text)
                Else
                    AnoNovoNumero = 0

                End If
                If Not txtIDOrigem.Text = "" Then
                    IDOrigem = Convert.ToInt32(Me.txtIDOrigem.Text)
                Else
                    IDOrigem = 0

                End If
                ' Ids 3, 17 and 46 take the extra classification and the archived flag from the
                ' form. All others always send "" and "NÃO".
                If idpre = 3 Or idpre = 17 Or idpre = 46 Then
                    Classificacao1 = Me.ddlClassificDiego.SelectedValue
                    If chkArquivado.Checked = True Then
                        Arquivado = "SIM"
                    Else
                        Arquivado = "NÃO"
                    End If
                Else
                    Classificacao1 = ""
                    Arquivado = "NÃO"
                End If

                ' Arguments are positional, so their order must follow the AlterarProcessoJudic
                ' signature. Sector and rito are passed straight from their dropdowns.
                objProc.AlterarProcessoJudic(Convert.ToInt32(lblIDUsuario.Text), Convert.ToInt32(lblIDProc.Text), NumProcesso, DataDistrib, _
                QtdVolume, Tipo, npro, anopro, NumOrdem, _
                ano, NomeForum, CartorioVara, Assunto, Obs, _
                Classificacao, Procadmin, NumProcAdmin, _
                anoadmin, ValorCausa, TemAnexo, Prefeitura, NossoNum, AnoNovoNumero, IDOrigem, _
                Me.ddlSetor.SelectedValue, Me.ddlRito.SelectedValue, Classificacao1, Arquivado)
                'remove partes do processo no tipo 1
                objProc.RemoverParteProcesso(Convert.ToInt32(lblIDProc.Text), 1)
                Dim i2 As Integer
                ' Each listed name is resolved to an id within the user's prefeitura and linked
                ' with role 1. Because of the remove above, the stored set ends up equal to the
                ' list. An empty list leaves no requerente, and a name listed twice is linked
                ' twice.
                If Me.lstRequerente.Items.Count > 0 Then
                    For i = 0 To Me.lstRequerente.Items.Count - 1
                        idparte = cParte.PegaIDParte(lstRequerente.Items.Item(i).Value, idpre)
                        objProc.IncluirPartesNoProcesso(Convert.ToInt32(lblIDProc.Text), 1, idparte)
                    Next
                End If

                'remove Advogados do processo no tipo 1
                objProc.RemoverAdvogadosNoProcesso(Convert.ToInt32(lblIDProc.Text), 1)
                ' PegaIDAdvogado takes the prefeitura first and the name second, the reverse of
                ' PegaIDParte.
                If Me.lstAdvogRequerente.Items.Count > 0 Then
                    For i = 0 To Me.lstAdvogRequerente.Items.Count - 1
                        idadv = cAdv.PegaIDAdvogado(idpre, Me.lstAdvogRequerente.Items.Item(i).Value)
                        objProc.IncluirAdvogadosNoProcesso(Convert.ToInt32(lblIDProc.Text), 1, idadv)
                    Next
                End If

                'remove partes do processo no tipo 2
                objProc.RemoverParteProcesso(Convert.ToInt32(lblIDProc.Text), 2)
                ' Same replace pattern for role 2 parties from lstRequerido.
                If Me.lstRequerido.Items.Count > 0 Then
                    For i = 0 To Me.lstRequerido.Items.Count - 1
                        idparte = cParte.PegaIDParte(Me.lstRequerido.Items.Item(i).Value, idpre)
                        objProc.IncluirPartesNoProcesso(Convert.ToInt32(lblIDProc.Text), 2, idparte)
                    Next
                End If

                'remove Advogados do processo no tipo 2
                objProc.RemoverAdvogadosNoProcesso(Convert.ToInt32(lblIDProc.Text), 2)
                ' Same replace pattern for role 2 lawyers from lstAdvogRequeridos.
                If Me.lstAdvogRequeridos.Items.Count > 0 Then
                    For i = 0 To Me.lstAdvogRequeridos.Items.Count - 1
                        idadv = cAdv.PegaIDAdvogado(idpre, Me.lstAdvogRequeridos.Items.Item(i).Value)
                        objProc.IncluirAdvogadosNoProcesso(Convert.ToInt32(lblIDProc.Text), 2, idadv)
                    Next
                End If

                'remover e incluir anexos

                ArquivoAnexoPJ.RemoverArquivoAnexo(2, Convert.ToInt32(lblIDProc.Text))
                ' Attachment rows are added back only when "SIM" is selected. Choosing any other
                ' value leaves the process with no attachment rows after the removal above.
                If Me.ddlTemAnexo.SelectedValue = "SIM" Then
                    For i2 = 0 To Me.lstArquivosAnexos.Items.Count - 1
                        ' The item value (the file name) is passed for both name arguments. Both
                        ' the load and the upload create items whose text and value are the same
                        ' file name.
                        ArquivoAnexoPJ.IncluirArquivoAnexo(2, Convert.ToInt32(lblIDProc.Text), Me.lstArquivosAnexos.Items(i2).Value, Me.lstArquivosAnexos.Items(i2).Value)
                    Next
                End If

                lblMsg.Text = "Processo alterado com sucesso."
                cAudit = New CLSSCPE.Auditoria
                ' The audit text reads txtNumProcesso before it is cleared below, so this call
                ' must stay ahead of the reset.
                cAudit.RegistrarAcaoEfetuada(idpre, "USUÁRIO ALTEROU PROCESSO JUDICIAL N° " & Me.txtNumProcesso.Text, Convert.ToInt32(lblIDUsuario.Text))

                ' Resets text boxes, party and lawyer lists, role checkboxes and search results.
                ' Dropdowns, radios, lstArquivosAnexos and the id labels keep their values.
                Me.txtNumProcesso.Text = ""
                txtNossoNumero.Text = ""
                txtQtdadeVolume.Text = ""
                Me.txtDataDistrib.Text = ""
                Me.txtNumOrdemControle.Text = ""
                Me.txtData.Text = ""
                Me.txtNumProcOrigem.Text = ""
                Me.txtAnoPO.Text = ""
                Me.lstRequerente.Items.Clear()
                Me.lstRequerido.Items.Clear()
                Me.txtObs.Text = ""
                Me.txtNumProcAdmin.Text = ""
                Me.txtAnoProcAdmin1.Text = ""
                txtValor.Text = ""
                Me.lstAdvogRequerente.Items.Clear()
                Me.lstAdvogRequeridos.Items.Clear()
                lstRequerente.Items.Clear()
                lstRequerido.Items.Clear()
                chkRequerente.Checked = False
                chkRequerido.Checked = False

                txtPartePesquisada.Text = ""
                lstPesquisados.Items.Clear()
                txtPartePesquisada1.Text = ""
                lstPesquisados1.Items.Clear()
                txtCartorioVara.Text = ""

            Else
                lblMsg.Text = "Favor preencha o campo Valor corretamente."
            End If
        Else
            lblMsg.Text = "Favor preencha o campo Data corretamente."
        End If
    End Sub
    ''' <summary>
    ''' Writes a script that opens the party registration page in a popup, passing the encrypted
    ''' user id. Response.Write puts the script ahead of the page markup. LinkButton1 and
    ''' LinkButton2 both call it.
    ''' </summary>
    Private Sub IncluirParte()
        Dim objCript As New CLSSCPE.Criptografia
        Dim Str As String
        Str = "<script> window.open('CadParteN.aspx?iduser=" & objCript.CriptografarURL(Me.lblIDUsuario.Text, "KEY_HERE")
        Str = Str & "', '', 'height=360, width=780, top=10, left=2, scrollbars=no, resizable=no')</script>"
        Response.Write(Str)
    End Sub
    ''' <summary>
    ''' Same popup technique for the lawyer registration page, used by Linkbutton7 and Linkbutton9.
    ''' </summary>
    Private Sub IncluirAdvogado()
        Dim objCript As New CLSSCPE.Criptografia
        Dim Str As String
        Str = "<script> window.open('CadAdvogadoN.aspx?iduser=" & objCript.CriptografarURL(Me.lblIDUsuario.Text, "KEY_HERE")
        Str = Str & "', '', 'height=320, width=772, top=10, left=2, scrollbars=no, resizable=no')</script>"
        Response.Write(Str)
    End Sub
    ''' <summary>
    ''' Returns to the process list, passing the encrypted user id.
    ''' </summary>
    Private Sub ImageButton2_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
        Dim objCript As New CLSSCPE.Criptografia
        Response.Redirect("ProcJudicial.aspx?iduser=" & objCript.CriptografarURL(lblIDUsuario.Text, "KEY_HERE"))
    End Sub
    ''' <summary>
    ''' The administrative process number and year are shown only when "SIM" is selected. Hidden
    ''' fields still keep their text, and the save handler reads it either way.
    ''' </summary>
    Private Sub ddlProc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlProc.SelectedIndexChanged
        If Me.ddlProc.SelectedValue = "SIM" Then
            Me.lblNumProcAdmin.Visible = True
            Me.txtNumProcAdmin.Visible = True
            Me.lblAnoProcAdm.Visible = True
            Me.txtAnoProcAdmin1.Visible = True
        Else
            Me.lblNumProcAdmin.Visible = False
            Me.txtNumProcAdmin.Visible = False
            Me.lblAnoProcAdm.Visible = False
            Me.txtAnoProcAdmin1.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' The partner radio is cleared on the server. Choosing Principal hides the origin process
    ''' number and year.
    ''' </summary>
    Private Sub rbtPrincipal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtPrincipal.CheckedChanged
        If Me.rbtPrincipal.Checked = True Then
            Me.rbtApenso.Checked = False
            Me.lblNumProcOrigem.Visible = False
            Me.txtNumProcOrigem.Visible = False
            Me.lblAnoPO.Visible = False
            Me.txtAnoPO.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Choosing Apenso clears Principal and shows the origin process fields.
    ''' </summary>
    Private Sub rbtApenso_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtApenso.CheckedChanged
        If Me.rbtApenso.Checked = True Then
            Me.rbtPrincipal.Checked = False
            Me.lblNumProcOrigem.Visible = True
            Me.txtNumProcOrigem.Visible = True
            Me.lblAnoPO.Visible = True
            Me.txtAnoPO.Visible = True
        End If
    End Sub
    Private Sub lkbRetirarRequerente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkbRetirarRequerente.Click
        lstRequerente.Items.Remove(lstRequerente.SelectedItem)
    End Sub
    ''' <summary>
    ''' Adds the chosen lawyer's name to the requerente lawyers unless the blank item is selected.
    ''' The same name can be added more than once.
    ''' </summary>
    Private Sub Linkbutton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton8.Click
        If Me.ddlAdvogados.SelectedValue <> "" Then
            Me.lstAdvogRequerente.Items.Add(ddlAdvogados.SelectedValue)
        End If
    End Sub
    ''' <summary>
    ''' Same as Linkbutton8, for the requerido lawyers.
    ''' </summary>
    Private Sub Linkbutton11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton11.Click
        If Me.ddlAdvogados1.SelectedValue <> "" Then
            Me.lstAdvogRequeridos.Items.Add(Me.ddlAdvogados1.SelectedValue)
        End If
    End Sub
    Private Sub Linkbutton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton6.Click
        lstAdvogRequerente.Items.Remove(lstAdvogRequerente.SelectedItem)
    End Sub
    Private Sub lkbRetirarRequerido_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkbRetirarRequerido.Click
        lstRequerido.Items.Remove(lstRequerido.SelectedItem)
    End Sub
    Private Sub Linkbutton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton10.Click
        lstAdvogRequeridos.Items.Remove(lstAdvogRequeridos.SelectedItem)
    End Sub
    Private Sub LinkButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkButton1.Click
        IncluirParte()
    End Sub
    Private Sub Linkbutton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton7.Click
        IncluirAdvogado()
    End Sub
    ''' <summary>
    ''' Rebinds both lawyer dropdowns so a lawyer just added in the popup appears.
    ''' </summary>
    Private Sub Linkbutton14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton14.Click
        ListarAdvogado()
    End Sub
    Private Sub LinkButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkButton2.Click
        IncluirParte()
    End Sub
    Private Sub Linkbutton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton9.Click
        IncluirAdvogado()
    End Sub
    Private Sub Linkbutton16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton16.Click
        ListarAdvogado()
    End Sub
    ''' <summary>
    ''' Opens the subject registration popup with the encrypted user id. Linkbutton17 then rebinds
    ''' ddlAssunto.
    ''' </summary>
    Private Sub LinkButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkButton3.Click
        Dim objCript As New CLSSCPE.Criptografia
        Dim Str As String
        Str = "<script> window.open('CadAssuntoN.aspx?iduser=" & objCript.CriptografarURL(Me.lblIDUsuario.Text, "KEY_HERE")
        Str = Str & "', '', 'height=186, width=550, top=10, left=2, scrollbars=no, resizable=no')</script>"
        Response.Write(Str)
    End Sub
    Private Sub Linkbutton17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton17.Click
        ListarAssuntos()
    End Sub
    ''' <summary>
    ''' The search runs only with non-empty text. A successful search clears any earlier message.
    ''' </summary>
    Private Sub Linkbutton26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton26.Click
        If Me.txtPartePesquisada.Text <> "" Then
            ListarPartes()
            lblMsg.Text = ""
        Else
            lblMsg.Text = "Favor digite parte do nome do requerente."
        End If
    End Sub
    Private Sub Linkbutton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton4.Click
        If Me.txtPartePesquisada1.Text <> "" Then
            ListarPartes1()
            lblMsg.Text = ""
        Else
            lblMsg.Text = "Favor digite parte do nome do requerido."
        End If
    End Sub
    ''' <summary>
    ''' Each selection change adds the selected name to lstRequerente, so picking the same result
    ''' again adds a duplicate.
    ''' </summary>
    Private Sub lstPesquisados_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstPesquisados.SelectedIndexChanged
        If lstPesquisados.Items.Count > 0 Then
            lstRequerente.Items.Add(lstPesquisados.SelectedValue)
        End If

    End Sub

    ''' <summary>
    ''' Same as lstPesquisados, adding to lstRequerido.
    ''' </summary>
    Private Sub lstPesquisados1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstPesquisados1.SelectedIndexChanged
        If Me.lstPesquisados1.Items.Count > 0 Then
            Me.lstRequerido.Items.Add(Me.lstPesquisados1.SelectedValue)
        End If
    End Sub
    ''' <summary>
    ''' An empty Value means no file was chosen. The upload writes the file to disk right away, but
    ''' it reaches the database only when the save handler re-adds the list of attachments.
    ''' </summary>
    Private Sub Linkbutton12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton12.Click
        If txtImagem.Value <> "" Then
            ' GetFileName keeps only the name, dropping any client path the browser sent with it.
            nomeArqFinal = System.IO.Path.GetFileName(txtImagem.PostedFile.FileName)
            If CLSSCPE.ArquivoAnexo.ExtensaoBloqueada(nomeArqFinal) Then
                lblMsg.Text = "Tipo de arquivo não permitido."
                Exit Sub
            End If
            lblMsg.Text = ""
            ' The file is saved under ImagensJ in the page's folder with its original name.
            ' HttpPostedFile.SaveAs overwrites an existing file of the same name.
            txtImagem.PostedFile.SaveAs(Server.MapPath(".") & "\ImagensJ\" & nomeArqFinal)
            lstArquivosAnexos.Items.Add(nomeArqFinal)
        End If
    End Sub
    ''' <summary>
    ''' Opens the audit history for this process, passing both the user id and the process id
    ''' encrypted.
    ''' </summary>
    Protected Sub LinkButton27_Click(sender As Object, e As EventArgs) Handles Linkbutton27.Click
        Dim objCript As New CLSSCPE.Criptografia

        Response.Redirect("AuditoriaProcJudicial.aspx?iduser=" & objCript.CriptografarURL(lblIDUsuario.Text, "KEY_HERE") & "&idproc=" & objCript.CriptografarURL(lblIDProc.Text, "KEY_HERE"))

    End Sub
End Class
