''' <summary>
''' Code-behind for a web page that registers correspondence records for the municipality tied to
''' the signed-in user, and lists and searches the existing records. Page_Load copies the session
''' user id into lblIDUsuario, and every later handler reads the id from that label to resolve the
''' municipality through CLSSCPE.Prefeitura before calling the CLSSCPE data classes. Registration is
''' a sequence of postbacks: pick the species in ddlEspecie, pick the origin in ddlNovo (which may
''' lock the number and date boxes), search and pick a sender in lstPesquisados, then submit with
''' ImageButton1. The grid's edit, update and cancel commands are used for navigation, not inline
''' editing; they pass encrypted ids to other pages.
''' </summary>
Public Class Correspondenc
    Inherits System.Web.UI.Page

#Region " Código gerado pelo Web Form Designer "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Protected WithEvents txtNumProcesso As System.Web.UI.WebControls.TextBox
    Protected WithEvents ImageButton1 As System.Web.UI.WebControls.ImageButton
    Protected WithEvents ImageButton2 As System.Web.UI.WebControls.ImageButton
    Protected WithEvents lblMsg As System.Web.UI.WebControls.Label
    Protected WithEvents ValidationSummary1 As System.Web.UI.WebControls.ValidationSummary
    Protected WithEvents lblIDUsuario As System.Web.UI.WebControls.Label
    Protected WithEvents ddlEspecie As System.Web.UI.WebControls.DropDownList
    Protected WithEvents txtData As System.Web.UI.WebControls.TextBox
    Protected WithEvents Requiredfieldvalidator2 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents ddlTemAnexo As System.Web.UI.WebControls.DropDownList
    Protected WithEvents txtNumProcOrigem As System.Web.UI.WebControls.TextBox
    Protected WithEvents lblNumProcOrigem As System.Web.UI.WebControls.Label
    Protected WithEvents ddlProcAdmin As System.Web.UI.WebControls.DropDownList
    Protected WithEvents GridCorresp As System.Web.UI.WebControls.DataGrid
    Protected WithEvents txtAssunto As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtDataR As System.Web.UI.WebControls.TextBox
    Protected WithEvents Requiredfieldvalidator5 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents LinkButton1 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents txtNovoDocto As System.Web.UI.WebControls.TextBox
    Protected WithEvents lblAnoProcesso As System.Web.UI.WebControls.Label
    Protected WithEvents txtAnoProcesso As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtImagem As System.Web.UI.HtmlControls.HtmlInputFile
    Protected WithEvents txtAutor As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtDestinatario As System.Web.UI.WebControls.TextBox
    Protected WithEvents Linkbutton2 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents txtPartePesquisada As System.Web.UI.WebControls.TextBox
    Protected WithEvents Linkbutton10 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents lstPesquisados As System.Web.UI.WebControls.ListBox
    Protected WithEvents ddlPesquisa As System.Web.UI.WebControls.DropDownList
    Protected WithEvents txtPesq As System.Web.UI.WebControls.TextBox
    Protected WithEvents ddlOrdenar As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlNovo As System.Web.UI.WebControls.DropDownList
    Protected WithEvents txtAndamento As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtNumProcJud As System.Web.UI.WebControls.TextBox
    Protected WithEvents LinkButton3 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents Requiredfieldvalidator3 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents lblTotal As System.Web.UI.WebControls.Label

    ''' <summary>
    ''' Declared by the designer region; nothing in this class reads or writes it.
    ''' </summary>
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: Esse código é exigido pelo Web Form Designer.
        'Na reformulação usando o editor de códigos, não o modifique.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Set only by PegaArquivo and read right after it in ImageButton1_Click. A new page instance
    ''' serves each request, so these values never carry over from one postback to the next.
    ''' </summary>
    Dim sArquivo, nomeArqFinal, sExtensao As String

    ''' <summary>
    ''' On a postback whose session has expired, the request stops at Response.End, so no event
    ''' handler runs. On a first load without a session, only the message is written and the request
    ''' goes on with an empty control tree.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If Not IsPostBack Then
            If Not Session("User") Is Nothing Then 'é preciso verificar pq a sessão pode expirar
                ' Handlers read the id from this label, which keeps its text across postbacks,
                ' rather than from Session. Session is checked again only at the top of Page_Load.
                lblIDUsuario.Text = Session("User") 'obtém o id do usuário conectado
                ListarEspecie()
                ' Attaches client-side keypress handlers that filter the number and year boxes and
                ' apply a dd/mm/yyyy mask to the two date boxes. They are added only on the first
                ' load and stay on the controls across postbacks.
                txtNumProcOrigem.Attributes.Add("onkeypress", "return ValidaCampoNumerico(event);")
                txtAnoProcesso.Attributes.Add("onkeypress", "return ValidaCampoNumerico(event);")
                txtData.Attributes.Add("OnKeyPress", "formatar(this, '##/##/####')")
                txtDataR.Attributes.Add("OnKeyPress", "formatar(this, '##/##/####')")

                Dim objCorresp As CLSSCPE.Correspondencia
                Dim objUsuario As New CLSSCPE.Usuario

                'caso seja supervisor a coluna de excluir correspondencia será mostrada
                If objUsuario.PegaPerfilUsuario(Convert.ToInt32(lblIDUsuario.Text)) = "Supervisor" Then
                    ' The grid column at index 7 starts hidden in markup and is shown here for
                    ' users whose profile is "Supervisor". Moving grid columns in markup changes
                    ' which column this index reaches.
                    GridCorresp.Columns(7).Visible = True
                End If

                'as pessoas que poderão excluir correspondencias cadastradas
                If lblIDUsuario.Text = "36" Or lblIDUsuario.Text = "40" Or lblIDUsuario.Text = "68" Then
                    ' Shows the same column for three fixed user ids, whatever their profile.
                    ' Either condition is enough.
                    GridCorresp.Columns(7).Visible = True
                End If

                objCorresp = New CLSSCPE.Correspondencia
                ' FormatNumber with 0 digits drops the decimals, so a count of 1234 is shown as a
                ' whole number with the culture's digit grouping.
                lblTotal.Text = FormatNumber(objCorresp.PegaTotalCorrespondenciasCadastradas(lblIDUsuario.Text).ToString, 0)
            Else
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the sender list with the municipality's parties that match the typed name fragment.
    ''' Each item's text is the "Nome" column, and ImageButton1_Click later turns the chosen name
    ''' back into an id with PegaIDParte.
    ''' </summary>
    Private Sub ListarPartes()
        Dim objParte As New CLSSCPE.Parte
        Dim dsParte As New CLSSCPE.DsParteJU
        Dim objPref As New CLSSCPE.Prefeitura
        Dim idPrefeitura As Integer

        idPrefeitura = objPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        dsParte = objParte.ListarPartePorFiltro(idPrefeitura, txtPartePesquisada.Text)
        lstPesquisados.DataSource = dsParte
        lstPesquisados.DataTextField = "Nome"
        lstPesquisados.DataBind()
    End Sub

    ''' <summary>
    ''' Strips the client path from the uploaded file's name, keeping the bare name and its
    ''' extension. For "C:\docs\a.pdf" the name is "a.pdf" and the extension is ".pdf".
    ''' </summary>
    Private Sub PegaArquivo()
        sArquivo = txtImagem.PostedFile.FileName
        nomeArqFinal = System.IO.Path.GetFileName(sArquivo)
        sExtensao = System.IO.Path.GetExtension(sArquivo)
    End Sub

    ''' <summary>
    ''' Rebinds the grid for each search, sort and page change. With an empty search box it lists
    ''' the municipality's correspondence with a 0 argument. Otherwise it filters by the search type
    ''' and text and sorts by the order chosen in ddlOrdenar.
    ''' </summary>
    Sub PopulaDataGridCorresp()
        Dim objCorresp As New CLSSCPE.Correspondencia
        Dim dsCorresp As New CLSSCPE.DsCorrespondenciaJU
        Dim objPref As New CLSSCPE.Prefeitura
        Dim idPrefeitura As Integer
        Dim tipoPesq As Integer

        idPrefeitura = objPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
        tipoPesq = Convert.ToInt16(ddlPesquisa.SelectedValue)

        If txtPesq.Text = "" Then
            dsCorresp = objCorresp.ListarCorrespondencia(idPrefeitura, 0)
        Else
            ' Hyphens are removed and written back to the box, so "123-4" is searched, and shown,
            ' as "1234".
            txtPesq.Text = txtPesq.Text.Replace("-", "")
            dsCorresp = objCorresp.ListarCorrespondenciaPorFiltros(idPrefeitura, Convert.ToInt16(ddlPesquisa.SelectedValue), txtPesq.Text, Convert.ToInt16(ddlOrdenar.SelectedValue))
        End If

        'seta o DS ao DataGrid e popula
        Try
            GridCorresp.DataSource = dsCorresp
            GridCorresp.DataMember = "TbCorrespondenciaJU"
            GridCorresp.DataBind()
        Catch ex As Exception
            ' When a narrower search leaves fewer pages than the current page index, binding
            ' throws with this exact message. The grid then returns to page 0 and binds again. Any
            ' other binding error only sets the message label.
            If ex.Message = "Invalid CurrentPageIndex value. It must be >= 0 and < the PageCount." Then
                GridCorresp.CurrentPageIndex = 0
                GridCorresp.DataBind()
            Else
                lblMsg.Text = "Erro ao listar as correspondências."
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Page-change handler with the DataGrid event signature; it has no Handles clause here. The
    ''' data source is not kept between requests, so setting the new page index must be followed by
    ''' a full rebind.
    ''' </summary>
    Sub AlteraPagina(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs)
        GridCorresp.CurrentPageIndex = e.NewPageIndex
        Call PopulaDataGridCorresp()
    End Sub

    ''' <summary>
    ''' Rebuilds the species list from the municipality's document types. It then adds "OUTROS1",
    ''' which lets the user type a new type, and an empty item that is selected by default.
    ''' Registration and ddlNovo both refuse the empty selection, which forces an explicit choice.
    ''' </summary>
    Private Sub ListarEspecie()
        Dim objCorresp As New CLSSCPE.Correspondencia
        Dim dsEspecie As New CLSSCPE.DsEspecieDocJU
        Dim objPref As New CLSSCPE.Prefeitura
        Dim idPrefeitura As Integer

        idPrefeitura = objPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        dsEspecie = objCorresp.ListarEspecie(idPrefeitura)
        ddlEspecie.Items.Clear()
        ddlEspecie.DataSource = dsEspecie
        ddlEspecie.DataValueField = "EspecieDocto"
        ddlEspecie.DataBind()

        ddlEspecie.Items.Add("OUTROS1")
        ddlEspecie.Items.Add("")
        ddlEspecie.SelectedValue = ""
    End Sub

    ''' <summary>
    ''' Shows the source process number and year fields only when the record is marked as
    ''' administrative ("SIM"). Hidden fields keep their text, and ImageButton1_Click still reads
    ''' them.
    ''' </summary>
    Private Sub ddlProcAdmin_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlProcAdmin.SelectedIndexChanged
        If ddlProcAdmin.SelectedValue = "SIM" Then
            lblNumProcOrigem.Visible = True
            txtNumProcOrigem.Visible = True
            lblAnoProcesso.Visible = True
            txtAnoProcesso.Visible = True
        Else
            lblNumProcOrigem.Visible = False
            txtNumProcOrigem.Visible = False
            lblAnoProcesso.Visible = False
            txtAnoProcesso.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Registers a correspondence record. Each validation failure sets lblMsg and leaves before any
    ''' data is written. Order of work: date, sender, species, year and attachment checks; then
    ''' number choice; then the insert; then the attachment and audit entries, which run only when
    ''' the insert returns a nonzero id.
    ''' </summary>
    Private Sub ImageButton1_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton1.Click
        Dim objCorresp As CLSSCPE.Correspondencia
        Dim objParte As CLSSCPE.Parte
        Dim retClass As Integer
        Dim anop As Integer
        Dim objPrefeitura As CLSSCPE.Prefeitura
        Dim data, dataR, assunto, autor, destino, admin, nAdmin, nAdminOrig, tipoDocto As String
        Dim idPrefeitura, idUsuario, idRemetente As Integer
        Dim andamento, numProcJud As String

        If ddlNovo.SelectedValue = "" Then
            lblMsg.Text = "Favor selecione a origem do documento."
            Exit Sub
        End If

        ' IsDate covers both boxes. The sent date may also be the value ddlNovo wrote with
        ' Now.ToString.
        If Not IsDate(txtData.Text) Or Not IsDate(txtDataR.Text) Then
            lblMsg.Text = "Favor preencha os campos de datas corretamente."
            Exit Sub
        End If

        If lstPesquisados.SelectedValue = "" Then
            lblMsg.Text = "Favor selecione o remetente."
            Exit Sub
        End If

        If ddlEspecie.SelectedValue = "" Then
            lblMsg.Text = "Favor selecione a espécie do documento."
            Exit Sub
        End If

        ' This parse only validates the year. The value is converted again before the insert, with
        ' 0 used for an empty box.
        If txtAnoProcesso.Text <> "" Then
            Try
                anop = Convert.ToInt32(txtAnoProcesso.Text)
            Catch ex As Exception
                lblMsg.Text = "Favor preencha o ano do processo corretamente."
                Exit Sub
            End Try
        End If

        ' The attachment's file name is checked against the blocked extensions before anything is
        ' inserted, so a rejected file leaves no record behind.
        If ddlTemAnexo.SelectedValue = "SIM" AndAlso txtImagem.Value <> "" Then
            If CLSSCPE.ArquivoAnexo.ExtensaoBloqueada(System.IO.Path.GetFileName(txtImagem.PostedFile.FileName)) Then
                lblMsg.Text = "Tipo de arquivo não permitido para anexo."
                Exit Sub
            End If
        End If

        objCorresp = New CLSSCPE.Correspondencia
        objPrefeitura = New CLSSCPE.Prefeitura
        objParte = New CLSSCPE.Parte

        nAdmin = txtNumProcesso.Text
        idPrefeitura = objPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
        idUsuario = Convert.ToInt32(lblIDUsuario.Text)
        idRemetente = objParte.PegaIDParte(lstPesquisados.SelectedValue, idPrefeitura)

        ' For a new document of one of the five numbered species, the next number comes from the
        ' database using a code from 1 to 5. A new "MEMORANDO", for example, uses code 2. Any
        ' other species keeps the number typed in txtNumProcesso, which was already assigned
        ' above.
        If ddlNovo.SelectedValue = "SIM" Then
            select case ddlEspecie.SelectedValue
                case "OFICIO"
                    nAdmin = objCorresp.ProximoNumCorrespondencia(idPrefeitura, 1)
                case "MEMORANDO"
                    nAdmin = objCorresp.ProximoNumCorrespondencia(idPrefeitura, 2)
                case "CIRCULAR"
                    nAdmin = objCorresp.ProximoNumCorrespondencia(idPrefeitura, 3)
                case "REQUISIÇÃO"
                    nAdmin = objCorresp.ProximoNumCorrespondencia(idPrefeitura, 4)
                case "ORDEM DE SERVIÇO"
                    nAdmin = objCorresp.ProximoNumCorrespondencia(idPrefeitura, 5)
            End Select
        Else
            nAdmin = txtNumProcesso.Text
        End If

        autor = txtAutor.Text
        destino = txtDestinatario.Text
        ' With "OUTROS1" the typed name becomes the document type in upper case and is stored as a
        ' new type for the municipality before the record is inserted. That happens even if the
        ' insert then fails.
        If ddlEspecie.SelectedValue <> "OUTROS1" Then
            tipoDocto = ddlEspecie.SelectedValue
        Else
            tipoDocto = txtNovoDocto.Text.ToUpper
            objCorresp.IncluirTipoDeDocumento(idPrefeitura, txtNovoDocto.Text.ToUpper)
        End If

        data = txtData.Text
        dataR = txtDataR.Text
        assunto = txtAssunto.Text.ToUpper

        admin = ddlProcAdmin.SelectedValue
        andamento = txtAndamento.Text

        ' An empty source process number is sent as "0".
        If txtNumProcOrigem.Text = "" Then
            nAdminOrig = "0"
        Else
            nAdminOrig = txtNumProcOrigem.Text
        End If

        numProcJud = "0"

        If txtAnoProcesso.Text <> "" Then
            anop = Convert.ToInt32(txtAnoProcesso.Text)
        Else
            anop = 0
        End If

        'para verificar se a correspondencia foi incluida com sucesso
        retClass = objCorresp.IncluirCorrespondencia(idPrefeitura, idUsuario, idRemetente, tipoDocto, nAdmin, _
                                                     data, dataR, assunto, admin, nAdminOrig, numProcJud, _
                                                     anop, autor, destino, ddlNovo.SelectedValue, andamento, _
                                                     txtNumProcJud.Text)


        If retClass <> Nothing Then
            Dim objArquivo As CLSSCPE.ArquivoAnexo

            If ddlTemAnexo.SelectedValue = "SIM" Then
                If txtImagem.Value <> "" Then
                    PegaArquivo()
                    ' The upload is saved under the page folder's ImagensC directory with the
                    ' client's bare file name. That name is stored twice in the attachment record
                    ' along with the new id.
                    txtImagem.PostedFile.SaveAs(Server.MapPath(".") & "\ImagensC\" & nomeArqFinal)

                    objArquivo = New CLSSCPE.ArquivoAnexo
                    objArquivo.IncluirArquivoAnexo(4, retClass, nomeArqFinal, nomeArqFinal)
                End If
            End If

            lblMsg.Text = "Correspondência Nº " & nAdmin.ToString & " incluída com sucesso."

            Dim objAuditoria As New CLSSCPE.Auditoria
            objAuditoria.RegistrarAcaoEfetuada(idPrefeitura, "USUÁRIO INCLUIU CORRESPONDÊNCIA " & tipoDocto.ToUpper & " N° " & nAdmin.ToString, idUsuario)
            ' A successful insert clears the form and sender list and resets origin and species to
            ' empty, so the next entry must walk the same selection steps again.
            txtNumProcesso.Text = ""
            txtData.Text = ""
            txtDataR.Text = ""
            txtAssunto.Text = ""
            txtNumProcOrigem.Text = ""
            ddlEspecie.SelectedValue = ""
            txtAutor.Text = ""
            txtDestinatario.Text = ""
            lstPesquisados.Items.Clear()
            txtAndamento.Text = ""
            txtNumProcJud.Text = ""
            txtAnoProcesso.Text = ""
            txtPartePesquisada.Text = ""
            ddlNovo.SelectedValue = ""
        Else
            lblMsg.Text = "ERRO: A Correspondência já existe."
        End If
    End Sub

    Private Sub ImageButton2_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
        'retorna para o menu de processos
        Response.Redirect("../Processos.aspx")
    End Sub

    ''' <summary>
    ''' The edit command opens the dispatch page for the row's id, taken from cell 0. Rows that are
    ''' already sent are refused with a message.
    ''' </summary>
    Private Sub GridCorresp_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridCorresp.EditCommand
        Dim objCorresp As New CLSSCPE.Correspondencia

        If objCorresp.VerificaSeCorrespondenciaJaFoiEnviada(Convert.ToInt32(e.Item.Cells(0).Text)) = False Then
            Dim objCripto As New CLSSCPE.Criptografia
            ' The user id and the correspondence id are each encrypted with the same fixed key,
            ' and the target page reads them as iduser and idprocesso.
            Response.Redirect("RemessaCorresp.aspx?iduser=" & objCripto.CriptografarURL(lblIDUsuario.Text, "URL_KEY_PLACEHOLDER") & "&idprocesso=" & objCripto.CriptografarURL(e.Item.Cells(0).Text, "URL_KEY_PLACEHOLDER"))
        Else
            lblMsg.Text = "Esta correspondência já foi enviada."
        End If

    End Sub

    ''' <summary>
    ''' The update command goes to the change page with the same encryption, passing the row id as
    ''' idcorresp.
    ''' </summary>
    Private Sub GridCorresp_UpdateCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridCorresp.UpdateCommand
        Dim objCripto As New CLSSCPE.Criptografia

        Response.Redirect("AlterarCorrespondenc.aspx?iduser=" & objCripto.CriptografarURL(lblIDUsuario.Text, "URL_KEY_PLACEHOLDER") & "&idcorresp=" & objCripto.CriptografarURL(e.Item.Cells(0).Text, "URL_KEY_PLACEHOLDER"))
    End Sub

    ''' <summary>
    ''' Opens the party registration page in a popup. The script is written before the page renders,
    ''' so it appears at the start of the response and the form is still shown.
    ''' </summary>
    Private Sub LinkButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkButton1.Click
        Dim objCripto As New CLSSCPE.Criptografia


        Dim script As String = "<script> window.open('CadParteN.aspx?iduser=" & objCripto.CriptografarURL(lblIDUsuario.Text, "URL_KEY_PLACEHOLDER")
        script += "', '', 'height=360, width=780, top=10, left=2, scrollbars=no, resizable=no')</script>"

        Response.Write(script)
    End Sub

    ''' <summary>
    ''' Shows the free-text type box only for "OUTROS1". The origin choice is reset because its
    ''' number and date locking depend on the species.
    ''' </summary>
    Private Sub ddlEspecie_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlEspecie.SelectedIndexChanged
        If ddlEspecie.SelectedValue = "OUTROS1" Then
            txtNovoDocto.Visible = True
        Else
            txtNovoDocto.Visible = False
        End If

        ddlNovo.SelectedValue = ""
    End Sub

    ''' <summary>
    ''' The cancel command opens the record's progress history in a scrollable popup, passing the
    ''' encrypted row id and user id.
    ''' </summary>
    Private Sub GridCorresp_CancelCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridCorresp.CancelCommand
        Dim objCripto As New CLSSCPE.Criptografia

        Dim script As String = "<script> window.open('../Consultas/AndamentoCorrespondencia.aspx?idcorresp=" & objCripto.CriptografarURL(e.Item.Cells(0).Text, "URL_KEY_PLACEHOLDER")
        script += "&iduser=" & objCripto.CriptografarURL(lblIDUsuario.Text, "URL_KEY_PLACEHOLDER")
        script += "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')</script>"

        Response.Write(script)
    End Sub

    Private Sub Linkbutton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton2.Click
        Call PopulaDataGridCorresp()
    End Sub

    ''' <summary>
    ''' A name fragment is required before the municipality's parties are searched.
    ''' </summary>
    Private Sub Linkbutton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton10.Click
        If txtPartePesquisada.Text <> "" Then
            Call ListarPartes()
        Else
            lblMsg.Text = "Favor digite parte do nome do remetente."
        End If
    End Sub

    ''' <summary>
    ''' After a pick, the list is collapsed to the chosen name alone and kept selected, so that name
    ''' is the sender read at registration.
    ''' </summary>
    Private Sub lstPesquisados_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstPesquisados.SelectedIndexChanged
        If lstPesquisados.Items.Count > 0 Then
            Dim val As String

            val = lstPesquisados.SelectedValue

            lstPesquisados.Items.Clear()
            lstPesquisados.Items.Add(val)
            lstPesquisados.SelectedValue = val
        End If
    End Sub

    ''' <summary>
    ''' Needs a species first because the locking below depends on it. For "SIM", the number and
    ''' date boxes are disabled for the five species numbered by the database, and the date is set
    ''' to the current server time for every species. Any other choice enables and clears both
    ''' boxes.
    ''' </summary>
    Private Sub ddlNovo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlNovo.SelectedIndexChanged
        If ddlEspecie.SelectedValue = "" Then
            lblMsg.Text = "Favor selecione a espécie do documento."
            Exit Sub
        End If

        If ddlNovo.SelectedValue = "SIM" Then
            Dim objPrefeitura As New CLSSCPE.Prefeitura
            Dim objCorresp As CLSSCPE.Correspondencia
            Dim idPrefeitura As Integer
            Dim especieCorresp As String

            idPrefeitura = objPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
            especieCorresp = ddlEspecie.SelectedValue

            objCorresp = New CLSSCPE.Correspondencia

            select case especieCorresp
                case "OFICIO"
                    txtNumProcesso.Enabled = False
                    txtData.Enabled = False
                case "MEMORANDO"
                    txtNumProcesso.Enabled = False
                    txtData.Enabled = False
                case "CIRCULAR"
                    txtNumProcesso.Enabled = False
                    txtData.Enabled = False
                case "REQUISIÇÃO"
                    txtNumProcesso.Enabled = False
                    txtData.Enabled = False
                case "ORDEM DE SERVIÇO"
                    txtNumProcesso.Enabled = False
                    txtData.Enabled = False
            End Select
            txtData.Text = Now.ToString
        Else
            txtNumProcesso.Enabled = True
            txtData.Enabled = True
            txtNumProcesso.Text = ""
            txtData.Text = ""
        End If
        
    End Sub

    ''' <summary>
    ''' Looks up the judicial process number linked to the administrative number and year and puts
    ''' it in txtNumProcJud, which registration sends as the last argument of
    ''' IncluirCorrespondencia. Both boxes must be filled.
    ''' </summary>
    Private Sub LinkButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkButton3.Click
        If txtNumProcOrigem.Text <> "" And txtAnoProcesso.Text <> "" Then
            Dim objCorresp As New CLSSCPE.Correspondencia
            Dim objPrefeitura As New CLSSCPE.Prefeitura
            Dim idPrefeitura As Integer

            idPrefeitura = objPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

            txtNumProcJud.Text = objCorresp.PegaNumeroProcJudicial(idPrefeitura, txtNumProcOrigem.Text, Convert.ToInt32(txtAnoProcesso.Text))
        Else
            lblMsg.Text = "Favor digite o número e ano do processo administrativo."
        End If
    End Sub
End Class
