Imports CLSSCPE
Imports System.Web.UI.WebControls
Imports System.Web.UI


''' <summary>
''' Registers administrative processes and lists them. The user id is copied from Session into
''' lblIDUsuario on first load, and every handler reads it from that label to look up the prefeitura
''' id through CLSSCPE.Prefeitura. The save button runs a chain of validations and inserts the
''' process through ProcessoAdministrativo. The non-zero id it returns is then used to link the
''' chosen interested parties and uploaded attachments, write an audit entry and show the new record
''' in the grid. The search buttons store a filter code from 1 to 6 in lblFiltro, which
''' PopulaDataGridProcesso reads to build its WHERE fragment, so paging reruns the same search. Grid
''' commands and links open other pages, passing the user and process ids encrypted with
''' CLSSCPE.Criptografia under the same key string.
''' </summary>
Public Class ProcAdmin
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' PegaArquivo fills these three upload values. Page fields are recreated on every request, so
    ''' they only hold data within the request where PegaArquivo ran.
    ''' </summary>
    Dim sArquivo As String
    Dim nomeArqFinal As String
    Dim sExtensao As String

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'A declaração abaixo é exigida pelo Web Form Designer.
    Private designerPlaceholderDeclaration As System.Object

#End Region

    ''' <summary>
    ''' On a postback with no session user the request is stopped. On first load with a user, the
    ''' label, the lists, the client-side key filters and the total counter are set up once; view
    ''' state carries them across later postbacks.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
        If IsPostBack AndAlso Session("User") Is Nothing Then
            ' Removing every control first means the response holds only the expiry message.
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            ' Ending the response here stops the postback event handlers, which run after Load,
            ' from parsing an empty lblIDUsuario.
            Response.End()
        End If

        If Not IsPostBack Then
            ' In this branch the session check is not followed by Response.End, so the page still
            ' completes with its controls removed.
            If Not Session("User") Is Nothing Then  'se nao estiver nula, que seria uma sessão existente

                'captura o id do usuário
                lblIDUsuario.Text = Session("User")
                ' ListarUsuarios parses lblIDUsuario, so it has to run after the label is filled
                ' on the line above.
                ListarUsuarios()
                ' These handlers only filter keys in the browser. On the server, only
                ' txtNumProcesso (IsNumeric), txtAnoPP (Short.TryParse) and txtAnoProcJudic
                ' (Convert.ToInt32) are converted or checked when saving.
                txtNumProcesso.Attributes.Add("onkeypress", "return ValidaCampoNumerico(event);")
                txtNumProcPrincipal.Attributes.Add("onkeypress", "return ValidaCampoNumerico(event);")
                txtPesquisa.Attributes.Add("onkeypress", "return ValidaCampoNumerico(event);")
                txtAnoPP.Attributes.Add("onkeypress", "return ValidaCampoNumerico(event);")
                txtAnoProcJudic.Attributes.Add("onkeypress", "return ValidaCampoNumerico(event);")
                txtAnoPesquisa.Attributes.Add("onkeypress", "return ValidaCampoNumerico(event);")

                ' The mask formats the date while it is typed; ImageButton1_Click still requires
                ' IsDate to accept the text.
                txtData.Attributes.Add("OnKeyPress", "formatar(this, '##/##/####')")
                txtNumOrdem.Attributes.Add("onkeypress", "return ValidaCampoNumerico(event);")

                Dim proc As CLSSCPE.ProcessoAdministrativo = New CLSSCPE.ProcessoAdministrativo

                ' FormatNumber with zero decimals groups digits by the current culture; for
                ' example, a count of 12345 is shown as 12,345 under an English culture.
                lblTotal.Text = FormatNumber(proc.PegaTotalProcessosAdministrativosCadastrados(CInt(lblIDUsuario.Text)).ToString, 0)

            Else

                Me.Controls.Clear() 'limpa os controles da tela
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
                Exit Sub

            End If
        End If

    End Sub
    ''' <summary>
    ''' GetFileName drops any client path the browser sent, so "C:\docs\a.pdf" gives nomeArqFinal
    ''' "a.pdf" and sExtensao ".pdf". Callers must first make sure PostedFile is not Nothing.
    ''' </summary>
    Private Sub PegaArquivo()
        'procura arquivo informado
        sArquivo = txtImagem.PostedFile.FileName

        'retorna nome e extensao
        nomeArqFinal = System.IO.Path.GetFileName(sArquivo)

        'retorna qual o tipo de extensao
        sExtensao = System.IO.Path.GetExtension(sArquivo)


    End Sub
    ''' <summary>
    ''' Chooses the query by the code in lblFiltro and binds the result to GridProcessos. If the
    ''' label holds none of the codes 1 to 6, dsProc stays the new empty dataset and the grid binds
    ''' with no rows. Every branch calls the same ListarProcessoAdminPorNumero with a different
    ''' WHERE fragment.
    ''' </summary>
    Private Sub PopulaDataGridProcesso()
        Dim proc As CLSSCPE.ProcessoAdministrativo = New CLSSCPE.ProcessoAdministrativo
        Dim dsProc As CLSSCPE.DsProcessoAJU = New CLSSCPE.DsProcessoAJU
        Dim Prefeitura As CLSSCPE.Prefeitura = New CLSSCPE.Prefeitura
        Dim IDPrefeitura As Integer
        Dim filtro As String


        ' The Try covers the data calls and the bind, so the page-index handler below also catches
        ' an index left too high by a search that returns fewer pages.
        Try
            'pega id da prefeitura
            IDPrefeitura = Prefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

            ' Hyphens are stripped and written back to the box, and single quotes are doubled
            ' inside the SQL literal. For example, "12-34" becomes "1234" and gives the filter "
            ' TbProcessoAJU.Numero LIKE '%1234%'".
            If lblFiltro.Text = "1" Then 'caso tenha sido pesquisado pelo numero do processo judicial
                txtPesquisa.Text = txtPesquisa.Text.Replace("-", "") 'retira os hifens caso tenha sido informado
                filtro = " TbProcessoAJU.Numero LIKE '%" & txtPesquisa.Text.Replace("'", "''") & "%'"
                dsProc = proc.ListarProcessoAdminPorNumero(IDPrefeitura, filtro)
            End If

            If lblFiltro.Text = "2" Then 'caso tenha sido pesquisado pelo ano do processo judicial
                ' Val reads only the leading digits, so "2023" or "2023x" gives " YEAR (Data) =
                ' 2023", and text with no leading digit gives 0.
                filtro = " YEAR (Data) = " & CInt(Val(txtAnoPesquisa.Text)).ToString
                dsProc = proc.ListarProcessoAdminPorNumero(IDPrefeitura, filtro)
            End If

            If lblFiltro.Text = "3" Then 'caso tenha sido pesquisado pelo interessado do processo judicial
                txtInteressadoPesquisa.Text = txtInteressadoPesquisa.Text.Replace("-", "") 'retira os hifens caso tenha sido informado
                ' The nested IN subqueries match processes that have an interested-party row whose
                ' party name contains the typed text.
                filtro = " TbProcessoAJU.IDProcessoA IN (SELECT IDProcessoA FROM TbInteressadoJU WHERE IDParte IN "
                filtro = filtro & "(SELECT IDParte FROM TbParteJU WHERE Nome LIKE '%" & txtInteressadoPesquisa.Text.Replace("'", "''") & "%'))"
                dsProc = proc.ListarProcessoAdminPorNumero(IDPrefeitura, filtro)
            End If

            If lblFiltro.Text = "4" Then 'caso tenha sido pesquisado pelo assunto do processo judicial
                txtAssuntoPesquisa.Text = txtAssuntoPesquisa.Text.Replace("-", "") 'retira os hifens caso tenha sido informado
                filtro = " Assunto LIKE '%" & txtAssuntoPesquisa.Text.Replace("'", "''") & "%'"
                dsProc = proc.ListarProcessoAdminPorNumero(IDPrefeitura, filtro)
            End If

            If lblFiltro.Text = "5" Then 'caso tenha sido pesquisado pela observação do processo judicial
                txtObservacaoPesquisa.Text = txtObservacaoPesquisa.Text.Replace("-", "") 'retira os hifens caso tenha sido informado
                filtro = " TbProcessoAJU.Obs LIKE '%" & txtObservacaoPesquisa.Text.Replace("'", "''") & "%'"
                dsProc = proc.ListarProcessoAdminPorNumero(IDPrefeitura, filtro)
            End If

            If lblFiltro.Text = "6" Then 'caso tenha sido pesquisado pela classificação do processo judicial
                ' Classification is matched exactly to the dropdown value, not with LIKE as the
                ' text searches are.
                filtro = " TbProcessoAJU.Classificacao = '" & ddlPesquisaClassif.SelectedValue.Replace("'", "''") & "'"
                dsProc = proc.ListarProcessoAdminPorNumero(IDPrefeitura, filtro)
            End If

            GridProcessos.DataSource = dsProc
            ' DataMember names the table inside the typed dataset that the grid reads its rows
            ' from.
            GridProcessos.DataMember = "TbProcessoAJU"
            GridProcessos.DataBind()
        Catch ex As Exception
            ' The DataGrid exception is recognised by its message text. It occurs when
            ' CurrentPageIndex, kept from an earlier search, is past the new page count; for
            ' example, page 3 is open and the new result has one page. DataSource is already set,
            ' so resetting to page 0 and binding again shows the first page.
            If ex.Message = "Invalid CurrentPageIndex value. It must be >= 0 and < the PageCount." Then
                GridProcessos.CurrentPageIndex = 0
                GridProcessos.DataBind()
            Else
                ' Any other error is rethrown unchanged to the caller.
                Throw
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Sets the page index before rebinding, because PopulaDataGridProcesso reapplies the filter
    ''' saved in lblFiltro and the grid shows that page of the same result.
    ''' </summary>
    Public Sub AlteraPagina(ByVal sender As Object, ByVal e As DataGridPageChangedEventArgs)
        GridProcessos.CurrentPageIndex = e.NewPageIndex
        PopulaDataGridProcesso()
    End Sub
    ''' <summary>
    ''' The prefeitura id is passed as a string here. No DataValueField is set, so each item's value
    ''' equals its Assunto text, and lstAssuntos_SelectedIndexChanged copies that text as the chosen
    ''' subject.
    ''' </summary>
    Private Sub ListarAssuntos()
        Dim Assunto As CLSSCPE.Assunto = New CLSSCPE.Assunto
        Dim dsAssunto As CLSSCPE.DsAssuntoJU = New CLSSCPE.DsAssuntoJU
        Dim Prefeitura As CLSSCPE.Prefeitura = New CLSSCPE.Prefeitura
        Dim IDPrefeitura As Integer

        'pega o id da prefeitura
        IDPrefeitura = Prefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        dsAssunto = Assunto.ListarAssuntoPorFiltro(CStr(IDPrefeitura), txtAssuntoPesquisado.Text)

        lstAssuntos.DataSource = dsAssunto
        lstAssuntos.DataTextField = "Assunto"
        lstAssuntos.DataBind()
    End Sub
    ''' <summary>
    ''' With only DataTextField set, each item's value is the party name. That name is copied to
    ''' lstinteressado and turned back into an id by Parte.PegaIDParte when the process is saved.
    ''' </summary>
    Private Sub ListarPartes()
        Dim parte As CLSSCPE.Parte = New CLSSCPE.Parte
        Dim ds As CLSSCPE.DsParteJU = New CLSSCPE.DsParteJU
        Dim Prefeitura As CLSSCPE.Prefeitura = New CLSSCPE.Prefeitura
        Dim IDPrefeitura As Integer


        'pega o id da prefeitura
        IDPrefeitura = Prefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        ds = parte.ListarPartePorFiltro(IDPrefeitura, txtPartePesquisada.Text)

        lstPesquisados.DataSource = ds
        lstPesquisados.DataTextField = "Nome"
        lstPesquisados.DataBind()

    End Sub
    ''' <summary>
    ''' Fills the responsible-user dropdown with the prefeitura's logins. Each value equals the
    ''' login, and it reaches IncluirProcessoAdmin as AssessorResp.
    ''' </summary>
    Private Sub ListarUsuarios()
        Dim user As CLSSCPE.Usuario = New CLSSCPE.Usuario
        Dim dsusu As CLSSCPE.DsUsuarioJU = New CLSSCPE.DsUsuarioJU
        Dim prefeitura As CLSSCPE.Prefeitura = New CLSSCPE.Prefeitura
        Dim id As Int32

        'pega id da prefeitura
        id = prefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        'chama método para conectar com o banco e popular o dataset
        dsusu = user.ListarUsuariosAssessores(id)

        ' The empty item added after binding and selected last makes "" the default responsible
        ' user.
        ddlUsuario.DataSource = dsusu
        ddlUsuario.DataTextField = "Login"
        ddlUsuario.DataBind()
        'adiciona um item vazio para ficar como default
        ddlUsuario.Items.Add("")
        'deixa o último item selecionado
        ddlUsuario.Items.Item(ddlUsuario.Items.Count - 1).Selected = True
    End Sub
    ''' <summary>
    ''' Returns True for a principal process. For an apenso it returns False when either the
    ''' principal number or its year is blank. It checks for blank text only; the year is parsed
    ''' later in ImageButton1_Click.
    ''' </summary>
    Public Function ValidaApenso() As Boolean
        Dim blnOK As Boolean

        blnOK = True

        If Me.rbtApenso.Checked Then    'se for marcado como apenso
            If Me.txtNumProcPrincipal.Text = "" Or Me.txtAnoPP.Text = "" Then
                blnOK = False
            End If
        End If

        ValidaApenso = blnOK

    End Function
    ''' <summary>
    ''' Saves a new process. The checks run in order: interested parties, subject, date, numeric
    ''' number, apenso data. The first one that fails sets its message in lblMsg and nothing is
    ''' saved.
    ''' </summary>
    Private Sub ImageButton1_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton1.Click
        Dim IDPrefeitura, i, IDParte, IDUsuario_, ok, tamanho As Integer
        Dim Num, Data, Obs, TemAnexo, ExpAviso, Assunto2, NumProcPrincipal, NumProcJudic, TipPro, ProApenso As String
        Dim IDClassific As String
        Dim AnoProcJudic As Int32
        Dim AnoProcPrincipal As Integer
        Dim NumOrdem As String
        Dim AssessorResp As String

        If lstinteressado.Items.Count > 0 Then  'se tiver o interessado

            If Me.lblAssuntoSelecionado.Text <> "" Then 'verifica se o assunto foi selecionado

                If IsDate(Me.txtData.Text) = True Then  'se data é válida
                    If IsNumeric(Me.txtNumProcesso.Text) = True Then    'se numero do processo é válido

                        If ValidaApenso() Then  'se estiver com os dados do processo principal (alimentados caso seja apenso) de forma válida
                            ' Numbers shorter than five characters are left-padded with zeros and
                            ' written back to the box, so "42" becomes "00042". Five or more
                            ' characters are kept as typed, and the padded text is what gets
                            ' saved, searched and audited.
                            tamanho = Len(txtNumProcesso.Text)
                            'se o número do processo for menor que 5
                            If tamanho < 5 Then

                                If tamanho = 1 Then
                                    txtNumProcesso.Text = "0000" & txtNumProcesso.Text
                                End If

                                If tamanho = 2 Then
                                    txtNumProcesso.Text = "000" & txtNumProcesso.Text
                                End If

                                If tamanho = 3 Then
                                    txtNumProcesso.Text = "00" & txtNumProcesso.Text
                                End If

                                If tamanho = 4 Then
                                    txtNumProcesso.Text = "0" & txtNumProcesso.Text
                                End If




                            End If

                            Dim proc As CLSSCPE.ProcessoAdministrativo = New CLSSCPE.ProcessoAdministrativo
                            Dim parte As CLSSCPE.Parte = New CLSSCPE.Parte
                            Dim arquivoAnexo As CLSSCPE.ArquivoAnexo = New CLSSCPE.ArquivoAnexo
                            Dim audit As CLSSCPE.Auditoria = New CLSSCPE.Auditoria
                            Dim Prefeitura As CLSSCPE.Prefeitura = New CLSSCPE.Prefeitura

                            'pega o id da prefeitura
                            IDPrefeitura = Prefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
                            ' Both the prefeitura lookup above and this line parse the same label,
                            ' so a non-numeric label would fail before any insert.
                            IDUsuario_ = Convert.ToInt32(lblIDUsuario.Text)
                            Num = txtNumProcesso.Text
                            Data = txtData.Text
                            Dim QtdeVol As String = txtQtdeVol.Text
                            ' TipPro stays "" if neither radio button is checked.
                            TipPro = ""
                            If rbtPrincipal.Checked Then
                                TipPro = "PRINCIPAL"
                            End If
                            If rbtApenso.Checked Then
                                TipPro = "APENSO"
                            End If
                            ' A blank principal number is stored as "0" with year 0. Otherwise the
                            ' year must fit a Short; for example, "2023" passes, while "abc" or
                            ' "40000" stops the save with a message.
                            If txtNumProcPrincipal.Text = "" Then
                                NumProcPrincipal = "0"
                                AnoProcPrincipal = 0
                            Else
                                NumProcPrincipal = txtNumProcPrincipal.Text
                                Dim anoPP As Short
                                If Not Short.TryParse(txtAnoPP.Text, anoPP) Then
                                    lblMsg.Text = "Favor informe os dados do Processo Principal (Número e Ano)."
                                    Exit Sub
                                End If
                                AnoProcPrincipal = anoPP
                            End If
                            Assunto2 = lblAssuntoSelecionado.Text
                            ' Observations are stored in upper case, and a blank one is stored as
                            ' "-".
                            If txtObs.Text <> "" Then
                                Obs = txtObs.Text.ToUpper
                            Else
                                Obs = "-"
                            End If
                            IDClassific = ddlClassific.SelectedValue
                            ProApenso = ddlProc.SelectedValue
                            TemAnexo = ddlTemAnexo.SelectedValue
                            If txtNumProcJudicial.Text = "" Then
                                NumProcJudic = "0"
                            Else
                                NumProcJudic = txtNumProcJudicial.Text
                            End If
                            ' A blank judicial year becomes 0. Any other text goes through
                            ' Convert.ToInt32, which throws a FormatException for non-numeric
                            ' input.
                            If txtAnoProcJudic.Text = "" Then
                                AnoProcJudic = 0
                            Else
                                AnoProcJudic = Convert.ToInt32(txtAnoProcJudic.Text)
                            End If
                            If txtNumOrdem.Text = "" Then
                                NumOrdem = CStr(0)
                            Else
                                NumOrdem = txtNumOrdem.Text
                            End If

                            ' The notice flag is always saved as "0" from this page.
                            ExpAviso = "0"

                            AssessorResp = ddlUsuario.SelectedValue


                            ' The return value serves two purposes: 0 means the process already
                            ' exists, and any other value is the new process id used for the links
                            ' below.
                            ok = proc.IncluirProcessoAdmin(IDPrefeitura, IDUsuario_, Num, Data, QtdeVol, TipPro, NumProcPrincipal, AnoProcPrincipal, Assunto2, Obs, IDClassific, ProApenso, NumProcJudic, AnoProcJudic, TemAnexo, ExpAviso, NumOrdem, AssessorResp)

                            If ok = 0 Then  'se o processo já estiver cadastrado
                                lblMsg.Text = "ERRO: O Processo já está incluso"
                            Else



                                ' Each list value is a party name. PegaIDParte resolves it within
                                ' the same prefeitura before linking. Num is reused here, which is
                                ' why the audit text below reads txtNumProcesso instead.
                                If lstinteressado.Items.Count > 0 Then

                                    For i = 0 To lstinteressado.Items.Count - 1   'pega todos os interessados e associa ao processo judicial
                                        Num = lstinteressado.Items(i).Value
                                        IDParte = parte.PegaIDParte(Num, IDPrefeitura)
                                        proc.IncluirInteressadoProcesso(ok, IDParte)
                                    Next

                                End If
                                'Se tiver anexo
                                If ddlTemAnexo.SelectedValue = "SIM" Then
                                    'adiciona arquivo anexo
                                    For i = 0 To lstArquivosAnexos.Items.Count - 1
                                        ' The stored file name is passed for both name arguments.
                                        ' The first argument is 1, the same type value that
                                        ' GridProcessos_CancelCommand sends as idtipo. Files are
                                        ' linked only when ddlTemAnexo is "SIM".
                                        arquivoAnexo.IncluirArquivoAnexo(1, ok, lstArquivosAnexos.Items(i).Value, lstArquivosAnexos.Items(i).Value)
                                    Next
                                End If

                                lblMsg.Text = "Processo incluído com sucesso."
                                ' The audit text must read the padded number before the box is
                                ' cleared a few lines below.
                                audit.RegistrarAcaoEfetuada(IDPrefeitura, "USUÁRIO INCLUIU PROCESSO ADMIN. N° " & txtNumProcesso.Text, IDUsuario_)
                                ' Setting filter 1 and copying the number into the search box
                                ' makes the PopulaDataGridProcesso call at the end list the new
                                ' record; for example, "00042" searches LIKE '%00042%'.
                                lblFiltro.Text = "1"
                                txtPesquisa.Text = txtNumProcesso.Text

                                'limpa todos os dados
                                txtNumProcesso.Text = ""
                                ' Clears the form inputs for the next entry. The dropdowns and
                                ' radio buttons keep their current selection.
                                txtQtdeVol.Text = ""
                                txtData.Text = ""
                                txtNumProcPrincipal.Text = ""
                                txtAnoPP.Text = ""
                                txtObs.Text = ""
                                txtNumProcJudicial.Text = ""
                                txtAnoProcJudic.Text = ""
                                lstinteressado.Items.Clear()
                                lstArquivosAnexos.Items.Clear()
                                lstAssuntos.Items.Clear()
                                lstPesquisados.Items.Clear()
                                txtNumOrdem.Text = ""

                                lblAssuntoSelecionado.Text = ""
                                txtPartePesquisada.Text = ""
                                txtAssuntoPesquisado.Text = ""

                                'insere os dados da tela em um datagrid
                                PopulaDataGridProcesso()
                            End If
                        Else
                            lblMsg.Text = "Favor informe os dados do Processo Principal (Número e Ano)."
                        End If
                    Else
                        lblMsg.Text = "Favor informe só números no campo Número Processo."
                    End If
                Else
                    lblMsg.Text = "Favor informe a Data corretamente."
                End If
            Else
                lblMsg.Text = "Favor informe o Assunto corretamente."
            End If
        Else
            lblMsg.Text = "Favor adicione o(s) Interessado(s)"
        End If
    End Sub
    ''' <summary>
    ''' Returns to the processes page one folder up.
    ''' </summary>
    Private Sub ImageButton2_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
        Response.Redirect("../Processos.aspx")
    End Sub
    ''' <summary>
    ''' Cell 0 of the grid row holds the process id and cell 3 holds the process type. Dispatch is
    ''' allowed only when the logged-in user holds the process, the process is PRINCIPAL and it is
    ''' not in the cartório. Each failing case sets its own message.
    ''' </summary>
    Private Sub GridProcessos_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridProcessos.EditCommand
        Dim proc As CLSSCPE.ProcessoAdministrativo = New CLSSCPE.ProcessoAdministrativo
        Dim IDUsuario As Integer

        'verifica se o usuario logado possui o processo, se não tiver não permite alterar
        IDUsuario = proc.PegaIDUsuarioQueEstaComOProcesso(Convert.ToInt32(e.Item.Cells(0).Text))

        'caso ele esteja com o processo permite o despacho
        If IDUsuario = Convert.ToInt32(lblIDUsuario.Text) Then


            If e.Item.Cells(3).Text = "PRINCIPAL" Then 'se for processo apenso não pode receber despacho

                Dim cart As CLSSCPE.Cartorio = New CLSSCPE.Cartorio
                'verifica se o processo está no cartório, caso não esteja permite alterar
                If cart.VerificaSeProcessoEstaNoCartorio(Convert.ToInt32(e.Item.Cells(0).Text)) = False Then
                    'criptografa
                    Dim cript As CLSSCPE.Criptografia = New CLSSCPE.Criptografia
                    ' Every query value is encrypted separately with the same key string.
                    ' receberpor is always "0" from this page.
                    Response.Redirect("RemessaProcAdmin.aspx?iduser=" & cript.CriptografarURL(lblIDUsuario.Text, "CHAVEURL") & "&idprocesso=" & cript.CriptografarURL(e.Item.Cells(0).Text, "CHAVEURL") & "&receberpor=" & cript.CriptografarURL("0", "CHAVEURL"))
                Else
                    lblMsg.Text = "Este processo está no cartório."
                End If
            Else
                lblMsg.Text = "ATENÇÃO: Não é possível despachar o Processo Apenso, despache o Principal."
            End If
        Else
            Dim user As CLSSCPE.Usuario = New CLSSCPE.Usuario
            ' IDUsuario holds the user returned by the holder lookup above, so the message names
            ' that user's login.
            lblMsg.Text = "Este processo está com o usuário: " & user.PegaLoginUsuario(IDUsuario) & " ou aguardando o seu recebimento."
        End If
    End Sub

    ''' <summary>
    ''' The Update command is used to open the edit page for the row's process. It redirects
    ''' directly, without the holder and cartório checks that GridProcessos_EditCommand applies.
    ''' </summary>
    Private Sub GridProcessos_UpdateCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridProcessos.UpdateCommand
        Dim cript As CLSSCPE.Criptografia = New CLSSCPE.Criptografia

        Response.Redirect("AlterarProcAdmin.aspx?iduser=" & cript.CriptografarURL(lblIDUsuario.Text, "CHAVEURL") & "&idproc=" & cript.CriptografarURL(e.Item.Cells(0).Text, "CHAVEURL"))

    End Sub

    ''' <summary>
    ''' Keeps the two radio buttons exclusive and hides the principal-process fields. ValidaApenso
    ''' requires those fields only for an apenso.
    ''' </summary>
    Private Sub rbtPrincipal_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtPrincipal.CheckedChanged
        If rbtPrincipal.Checked Then    'se o radio estiver checado
            rbtApenso.Checked = False
            lblNumProcPrincipal.Visible = False
            txtNumProcPrincipal.Visible = False
            lblAnoPP.Visible = False
            txtAnoPP.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Shows the principal-process number and year fields, which ValidaApenso requires while this
    ''' option is checked.
    ''' </summary>
    Private Sub rbtApenso_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtApenso.CheckedChanged

        If rbtApenso.Checked Then    'se o radio estiver checado
            rbtPrincipal.Checked = False
            lblNumProcPrincipal.Visible = True
            txtNumProcPrincipal.Visible = True
            lblAnoPP.Visible = True
            txtAnoPP.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Response.Write puts the script ahead of the page markup, so the browser opens the party
    ''' registration popup as the page loads. The user id is passed encrypted.
    ''' </summary>
    Private Sub LinkButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkButton1.Click
        'cadastro de interessado
        Dim Script As String
        Dim cript As CLSSCPE.Criptografia = New CLSSCPE.Criptografia
        Script = "<script> window.open('CadParteN.aspx?iduser=" & cript.CriptografarURL(lblIDUsuario.Text, "CHAVEURL")
        Script = Script & "', '', 'height=360, width=780, top=10, left=2, scrollbars=no, resizable=no')</script>"

        Response.Write(Script)

    End Sub

    ''' <summary>
    ''' Opens the subject registration popup in the same way as the party popup, with a smaller
    ''' window.
    ''' </summary>
    Private Sub Linkbutton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton2.Click
        'cadastro de assunto

        Dim Script As String
        Dim cript As CLSSCPE.Criptografia = New CLSSCPE.Criptografia
        Script = "<script> window.open('CadAssuntoN.aspx?iduser=" & cript.CriptografarURL(lblIDUsuario.Text, "CHAVEURL")
        Script = Script & "', '', 'height=186, width=550, top=10, left=2, scrollbars=no, resizable=no')</script>"

        Response.Write(Script)


    End Sub

    ''' <summary>
    ''' Shows the judicial process number, year and order fields only when "SIM" is chosen. The
    ''' dropdown value itself is saved as ProApenso.
    ''' </summary>
    Private Sub ddlProc_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlProc.SelectedIndexChanged


        If ddlProc.SelectedValue = "SIM" Then   'se o processo admin tiver processo judicial ele pede o número do mesmo

            lblNumProcJudic.Visible = True
            txtNumProcJudicial.Visible = True
            lblAnoProcJudic.Visible = True
            txtAnoProcJudic.Visible = True
            lblNumOrdem.Visible = True
            txtNumOrdem.Visible = True
        Else
            lblNumProcJudic.Visible = False
            txtNumProcJudicial.Visible = False
            lblAnoProcJudic.Visible = False
            txtAnoProcJudic.Visible = False
            lblNumOrdem.Visible = False
            txtNumOrdem.Visible = False

        End If

    End Sub

    ''' <summary>
    ''' Only the chosen item is removed from the list that ImageButton1_Click reads when linking
    ''' parties.
    ''' </summary>
    Private Sub lkbRetirarRequerente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkbRetirarRequerente.Click
        'botão que retira o interessado da lista
        lstinteressado.Items.Remove(lstinteressado.SelectedItem)
    End Sub

    ''' <summary>
    ''' Uploads one attachment at a time. The file is saved right away under ImagensA in this page's
    ''' folder, named by its bare file name. The list keeps the name until the process is saved and
    ''' the names are linked.
    ''' </summary>
    Private Sub Linkbutton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton3.Click
        If txtImagem.PostedFile Is Nothing OrElse txtImagem.PostedFile.FileName = "" Then
            lblMsg.Text = "Favor selecione o arquivo a anexar."
            Exit Sub
        End If
        PegaArquivo()
        ' The full file name, not sExtensao, is what ExtensaoBloqueada is given to check.
        If ArquivoAnexo.ExtensaoBloqueada(nomeArqFinal) Then
            lblMsg.Text = "Tipo de arquivo não permitido."
            Exit Sub
        End If
        lblMsg.Text = ""
        'Salva anexo na pasta
        txtImagem.PostedFile.SaveAs(Server.MapPath(".") & "\ImagensA\" & nomeArqFinal)

        'adiciona o nome do arquivo na lista de anexos
        lstArquivosAnexos.Items.Add(nomeArqFinal)

    End Sub

    ''' <summary>
    ''' The Cancel command is used to open the attachments page for the row's process, with type
    ''' "1".
    ''' </summary>
    Private Sub GridProcessos_CancelCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridProcessos.CancelCommand
        'cancel é usado para abrir a janela de anexo

        Dim cript As CLSSCPE.Criptografia = New CLSSCPE.Criptografia
        Response.Redirect("ConsultaAnexos.aspx?iduser=" & cript.CriptografarURL(lblIDUsuario.Text, "CHAVEURL") & "&idprocesso=" & cript.CriptografarURL(e.Item.Cells(0).Text, "CHAVEURL") & "&idtipo=" & cript.CriptografarURL("1", "CHAVEURL"))


    End Sub

    ''' <summary>
    ''' The Delete command deletes nothing. It opens the progress history of the row's process in a
    ''' popup.
    ''' </summary>
    Private Sub GridProcessos_DeleteCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridProcessos.DeleteCommand

        'deleteCommand é usado para abrir a tela de andamentos

        Dim Script As String
        Dim cript As CLSSCPE.Criptografia = New CLSSCPE.Criptografia
        Script = "<script> window.open('../Consultas/AndamentoAdmin.aspx?idprocesso=" & cript.CriptografarURL(e.Item.Cells(0).Text, "CHAVEURL")
        Script = Script & "&iduser=" & cript.CriptografarURL(lblIDUsuario.Text, "CHAVEURL")
        Script = Script & "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')</script>"

        Response.Write(Script)

    End Sub

    Private Sub Linkbutton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton4.Click
        'pesquisa parte
        ListarPartes()
    End Sub

    Private Sub Linkbutton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton5.Click
        'assunto
        ListarAssuntos()
    End Sub

    ''' <summary>
    ''' This handler and the five after it follow one pattern. When the field is not blank, each
    ''' stores its filter code (1 to 6) in lblFiltro and reloads the grid; otherwise it shows a
    ''' message in Label1. The stored code is what paging reuses.
    ''' </summary>
    Private Sub lkbPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkbPesquisar.Click
        If txtPesquisa.Text <> "" Then
            lblFiltro.Text = "1"
            PopulaDataGridProcesso()
            Label1.Text = ""
        Else
            Label1.Text = "Favor preencha o campo Número."
        End If
    End Sub

    Private Sub Linkbutton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton6.Click
        If txtAnoPesquisa.Text <> "" Then
            lblFiltro.Text = "2"
            PopulaDataGridProcesso()
            Label1.Text = ""
        Else
            Label1.Text = "Favor preencha o campo Ano."
        End If
    End Sub

    Private Sub Linkbutton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton7.Click
        If txtInteressadoPesquisa.Text <> "" Then
            lblFiltro.Text = "3"
            PopulaDataGridProcesso()
            Label1.Text = ""
        Else
            Label1.Text = "Favor preencha o campo Interessado."
        End If
    End Sub

    Private Sub Linkbutton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton8.Click
        If txtAssuntoPesquisa.Text <> "" Then
            lblFiltro.Text = "4"
            PopulaDataGridProcesso()
            Label1.Text = ""
        Else
            Label1.Text = "Favor preencha o campo Assunto."
        End If
    End Sub

    Private Sub Linkbutton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton9.Click
        If txtObservacaoPesquisa.Text <> "" Then
            lblFiltro.Text = "5"
            PopulaDataGridProcesso()
            Label1.Text = ""
        Else
            Label1.Text = "Favor preencha o campo Observação."
        End If
    End Sub

    ''' <summary>
    ''' Checks the classification dropdown value instead of a text box and stores code 6.
    ''' </summary>
    Private Sub LinkButton11_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkButton11.Click
        If ddlPesquisaClassif.SelectedValue <> "" Then
            lblFiltro.Text = "6"
            PopulaDataGridProcesso()
            Label1.Text = ""
        Else
            Label1.Text = "Favor digite a classificação."
        End If
    End Sub

    ''' <summary>
    ''' Single quotes are removed from the typed name before ListarPartes sends it.
    ''' </summary>
    Private Sub Linkbutton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton10.Click
        If txtPartePesquisada.Text <> "" Then
            txtPartePesquisada.Text = Replace(txtPartePesquisada.Text, "'", "")
            ListarPartes()
        Else
            Label1.Text = "Favor digite parte do nome do interessado."
        End If
    End Sub

    ''' <summary>
    ''' The selected party name is copied into the interested list that is linked on save.
    ''' </summary>
    Private Sub lstPesquisados_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstPesquisados.SelectedIndexChanged
        If lstPesquisados.Items.Count > 0 Then
            lstinteressado.Items.Add(lstPesquisados.SelectedValue)
        End If
    End Sub

    Private Sub lkbProcessoJudicial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkbProcessoJudicial.Click
        'redireciona para a página de cadastro de Processo Judicial

        Dim cript As CLSSCPE.Criptografia = New CLSSCPE.Criptografia
        Response.Redirect("ProcJudicial.aspx?iduser=" & cript.CriptografarURL(lblIDUsuario.Text, "CHAVEURL"))
    End Sub

    ''' <summary>
    ''' The DataGrid raises ItemCommand for every button in a row, so only the "VER" command name is
    ''' acted on here. The row's process id comes from cell 0.
    ''' </summary>
    Private Sub GridProcessos_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridProcessos.ItemCommand
        'Redireciona para a auditoria do processo
        If e.CommandName = "VER" Then
            Dim cript As CLSSCPE.Criptografia = New CLSSCPE.Criptografia
            Response.Redirect("AuditoriaProcAdmin.aspx?iduser=" & cript.CriptografarURL(lblIDUsuario.Text, "CHAVEURL") & "&idproc=" & cript.CriptografarURL(e.Item.Cells(0).Text, "CHAVEURL"))
        End If
    End Sub

    ''' <summary>
    ''' The chosen subject text goes into lblAssuntoSelecionado, which is the field
    ''' ImageButton1_Click checks and saves.
    ''' </summary>
    Protected Sub lstAssuntos_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstAssuntos.SelectedIndexChanged
        If lstAssuntos.Items.Count > 0 Then
            lblMsg.Text = ""
            lblAssuntoSelecionado.Text = lstAssuntos.SelectedValue
        Else
            lblMsg.Text = "Favor pesquise o assunto e clique no nome para adicionar"
        End If

    End Sub

    ''' <summary>
    ''' Single quotes are removed from the typed subject before ListarAssuntos sends it.
    ''' </summary>
    Protected Sub Linkbutton12_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Linkbutton12.Click
        If txtAssuntoPesquisado.Text <> "" Then
            txtAssuntoPesquisado.Text = Replace(txtAssuntoPesquisado.Text, "'", "")
            ListarAssuntos()
        Else
            Label1.Text = "Favor digite parte do assunto."
        End If
    End Sub

    ''' <summary>
    ''' Clearing the label makes the next save fail the subject check until another subject is
    ''' chosen.
    ''' </summary>
    Protected Sub lkbRetirarAssunto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkbRetirarAssunto.Click
        lblAssuntoSelecionado.Text = ""
    End Sub
End Class
