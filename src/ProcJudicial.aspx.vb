Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.IO

''' <summary>
''' Web form for registering judicial processes (processos judiciais) for the user's prefeitura. A
''' validated insert sends the form to CLSSCPE.ProcessoJudicial, then links parties, lawyers and
''' uploaded attachments to the new record. Below the form, a DataGrid lists saved processes,
''' filtered by a search mode kept in lblFiltro. Every method looks up the prefeitura again from the
''' user ID stored in lblIDUsuario; none of them read it from the session.
''' </summary>
Public Class ProcJudicial
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Protected WithEvents txtNumProcesso As System.Web.UI.WebControls.TextBox
    Protected WithEvents RequiredFieldValidator1 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents Requiredfieldvalidator2 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents rbtPrincipal As System.Web.UI.WebControls.RadioButton
    Protected WithEvents rbtApenso As System.Web.UI.WebControls.RadioButton
    Protected WithEvents ddlTemAnexo As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ImageButton1 As System.Web.UI.WebControls.ImageButton
    Protected WithEvents ImageButton2 As System.Web.UI.WebControls.ImageButton
    ''' <summary>
    ''' Results grid. Cells(0) holds the process ID used by every row command, Cells(12) holds the
    ''' delete link and Cells(13) holds the process number written to the audit log.
    ''' </summary>
    Protected WithEvents GridProcessos As System.Web.UI.WebControls.DataGrid
    ''' <summary>
    ''' Holds the logged-in user's ID. It is copied from the session on first load and read back on
    ''' every postback, so all lookups depend on it being filled.
    ''' </summary>
    Protected WithEvents lblIDUsuario As System.Web.UI.WebControls.Label
    Protected WithEvents lblNumProcOrigem As System.Web.UI.WebControls.Label
    Protected WithEvents txtNumProcOrigem As System.Web.UI.WebControls.TextBox
    Protected WithEvents ddlForumComarca As System.Web.UI.WebControls.DropDownList
    Protected WithEvents txtNumOrdemControle As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtNumeroCartorio As System.Web.UI.WebControls.TextBox
    Protected WithEvents ddlCartorioVara As System.Web.UI.WebControls.DropDownList
    Protected WithEvents LinkButton2 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents LinkButton1 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents LinkButton3 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents Linkbutton4 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents txtDataDistrib As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtData As System.Web.UI.WebControls.TextBox
    Protected WithEvents lstRequerente As System.Web.UI.WebControls.ListBox
    Protected WithEvents lkbRetirarRequerente As System.Web.UI.WebControls.LinkButton
    Protected WithEvents lkbRetirarRequerido As System.Web.UI.WebControls.LinkButton
    Protected WithEvents lkbRetirarAssunto As System.Web.UI.WebControls.LinkButton
    Protected WithEvents txtNumProcAdmin As System.Web.UI.WebControls.TextBox
    Protected WithEvents lblNumProcAdmin As System.Web.UI.WebControls.Label
    Protected WithEvents lstRequerido As System.Web.UI.WebControls.ListBox
    Protected WithEvents Linkbutton5 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents txtValor As System.Web.UI.WebControls.TextBox
    Protected WithEvents ddlAdvogados As System.Web.UI.WebControls.DropDownList
    Protected WithEvents Linkbutton6 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents Linkbutton8 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents Linkbutton7 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents lstAdvogRequerente As System.Web.UI.WebControls.ListBox
    Protected WithEvents lstAdvogRequeridos As System.Web.UI.WebControls.ListBox
    Protected WithEvents Linkbutton9 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents Linkbutton10 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents Linkbutton11 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents ddlAdvogados1 As System.Web.UI.WebControls.DropDownList
    Protected WithEvents chkRequerente As System.Web.UI.WebControls.CheckBox
    Protected WithEvents chkRequerido As System.Web.UI.WebControls.CheckBox
    Protected WithEvents ddlProc As System.Web.UI.WebControls.DropDownList
    ''' <summary>
    ''' Client file chooser. Its file is saved to disk only when Linkbutton12 is clicked, not when
    ''' the process is inserted.
    ''' </summary>
    Protected WithEvents txtImagem As System.Web.UI.HtmlControls.HtmlInputFile
    Protected WithEvents Linkbutton12 As System.Web.UI.WebControls.LinkButton
    ''' <summary>
    ''' Names of files already saved under ImagensJ. They are recorded against the process only if
    ''' ddlTemAnexo is "SIM" at insert time.
    ''' </summary>
    Protected WithEvents lstArquivosAnexos As System.Web.UI.WebControls.ListBox
    Protected WithEvents lblAnoPO As System.Web.UI.WebControls.Label
    Protected WithEvents txtAnoPO As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtObs As System.Web.UI.WebControls.TextBox
    Protected WithEvents lblMsg As System.Web.UI.WebControls.Label
    Protected WithEvents txtPesquisa As System.Web.UI.WebControls.TextBox
    Protected WithEvents lkbPesquisar As System.Web.UI.WebControls.LinkButton
    Protected WithEvents txtNossoNumero As System.Web.UI.WebControls.TextBox
    Protected WithEvents Linkbutton13 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents Linkbutton14 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents Linkbutton15 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents Linkbutton16 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents Linkbutton17 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents Linkbutton18 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents Linkbutton19 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents lblAnoProcAdm As System.Web.UI.WebControls.Label
    Protected WithEvents txtAnoProcAdmin As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtQtdadeVolume As System.Web.UI.WebControls.TextBox
    Protected WithEvents Label1 As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Search mode code read by PopulaDataGridProcesso: empty shows the newest process, and "1" to
    ''' "12" select one of the filters. The label's text carries the chosen mode across postbacks,
    ''' so paging and deletes reuse the last search.
    ''' </summary>
    Protected WithEvents lblFiltro As System.Web.UI.WebControls.Label
    Protected WithEvents Linkbutton20 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents txtAnoPesquisa As System.Web.UI.WebControls.TextBox
    Protected WithEvents Linkbutton21 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents txtRequerentePesquisa As System.Web.UI.WebControls.TextBox
    Protected WithEvents Linkbutton22 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents txtRequeridoPesquisa As System.Web.UI.WebControls.TextBox
    Protected WithEvents Linkbutton23 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents txtAssuntoPesquisa As System.Web.UI.WebControls.TextBox
    Protected WithEvents Linkbutton24 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents txtNumeroOrdemPesquisa As System.Web.UI.WebControls.TextBox
    Protected WithEvents Linkbutton25 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents txtForumPesquisa As System.Web.UI.WebControls.TextBox
    Protected WithEvents lblNossoNumero As System.Web.UI.WebControls.Label
    Protected WithEvents lblAnoNovoNumero As System.Web.UI.WebControls.Label
    Protected WithEvents txtAnoNovoNumero As System.Web.UI.WebControls.TextBox
    Protected WithEvents lblIDOrigem As System.Web.UI.WebControls.Label
    Protected WithEvents txtIDOrigem As System.Web.UI.WebControls.TextBox
    Protected WithEvents lblSetor As System.Web.UI.WebControls.Label
    Protected WithEvents ddlSetor As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlClassific As System.Web.UI.WebControls.DropDownList
    Protected WithEvents Linkbutton26 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents txtPartePesquisada As System.Web.UI.WebControls.TextBox
    Protected WithEvents Linkbutton27 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents txtPartePesquisada1 As System.Web.UI.WebControls.TextBox
    Protected WithEvents lstPesquisados As System.Web.UI.WebControls.ListBox
    Protected WithEvents lstPesquisados1 As System.Web.UI.WebControls.ListBox
    Protected WithEvents lstAssunto As System.Web.UI.WebControls.ListBox
    Protected WithEvents txtPesqNossoNumero As System.Web.UI.WebControls.TextBox
    Protected WithEvents Linkbutton28 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents ddlRito As System.Web.UI.WebControls.DropDownList
    Protected WithEvents lkbProcessoJudicial As System.Web.UI.WebControls.LinkButton
    Protected WithEvents Label2 As System.Web.UI.WebControls.Label
    Protected WithEvents txtRitoPesquisa As System.Web.UI.WebControls.TextBox
    Protected WithEvents Linkbutton29 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents ValidationSummary1 As System.Web.UI.WebControls.ValidationSummary
    Protected WithEvents lblPrefeituraTalrefen As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Subject chosen from lstAssunto. The insert refuses to run while it is empty.
    ''' </summary>
    Protected WithEvents lblAssuntoSelecionado As System.Web.UI.WebControls.Label
    Protected WithEvents ddlClassificTalrefen As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlClassificTalrefen1 As System.Web.UI.WebControls.DropDownList
    Protected WithEvents lblPesquisaTalrefen As System.Web.UI.WebControls.Label
    Protected WithEvents Linkbutton30 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents txtConsVara As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtAssuntoPesquisado As System.Web.UI.WebControls.TextBox
    Protected WithEvents Linkbutton31 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents ddlUsuario As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlpesqclassificacao As System.Web.UI.WebControls.DropDownList
    Protected WithEvents Linkbutton32 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents Linkbutton33 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents lblTotal As System.Web.UI.WebControls.Label

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Filled only by PegaArquivo within the same request. A new page instance is built per
    ''' request, so these values never survive a postback.
    ''' </summary>
    Dim sArquivo As String
    Dim nomeArqFinal As String
    Dim sExtensao As String

    ''' <summary>
    ''' Guards the session, and on first load configures the form for the user's prefeitura and
    ''' fills the lookup lists.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A postback after the session has gone renders only the message. Response.End stops the
        ' rest of the page lifecycle, so no event handler runs.
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If Not IsPostBack Then
            If Not Session("User") Is Nothing Then
                ' Later postbacks read the user ID from this label rather than from
                ' Session("User").
                lblIDUsuario.Text = CStr(Session("User"))
                Dim intIDPrefeitura As Integer
                Dim objPrefeitura As New CLSSCPE.Prefeitura
                intIDPrefeitura = objPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

                ' The lists must be bound before the prefeitura-specific branch below, which
                ' preselects a vara by value.
                ListarVara()
                ListarAdvogado()
                ListarForum()
                ' Prefeitura 8 relabels the number field and shows the extra year, origin ID and
                ' sector inputs. It also preselects a vara and pre-fills the requerente list with
                ' a fixed party name.
                If intIDPrefeitura = 8 Then
                    lblNossoNumero.Text = "Novo Nº Processo:"
                    lblAnoNovoNumero.Visible = True
                    txtAnoNovoNumero.Visible = True
                    lblIDOrigem.Visible = True
                    txtIDOrigem.Visible = True
                    lblSetor.Visible = True
                    ddlSetor.Visible = True
                    ' Assigning SelectedValue needs an item with this exact text to come back from
                    ' ListarVara.
                    ddlCartorioVara.SelectedValue = "ANEXO FISCAL"
                    lstRequerente.Items.Add("PREFEITURA DO MUNICÍPIO DE RENNEVIK")
                Else
                    lblNossoNumero.Text = "Nosso Número:"
                    lblAnoNovoNumero.Visible = False
                    txtAnoNovoNumero.Visible = False
                    lblIDOrigem.Visible = False
                    txtIDOrigem.Visible = False
                    lblSetor.Visible = False
                    ddlSetor.Visible = False
                End If

                ' The client-side key and blur handlers are attached once. WebControl attributes
                ' are kept in view state, so they stay on the controls after postbacks.
                txtNumOrdemControle.Attributes.Add("onkeypress", "return ValidaCampoNumerico(event);")
                txtNumProcOrigem.Attributes.Add("onkeypress", "return ValidaCampoNumerico(event);")
                txtNumProcAdmin.Attributes.Add("onkeypress", "return ValidaCampoNumerico(event);")
                txtData.Attributes.Add("onkeypress", "return ValidaCampoNumerico(event);")
                txtAnoPO.Attributes.Add("onkeypress", "return ValidaCampoNumerico(event);")
                txtDataDistrib.Attributes.Add("OnKeyPress", "formatar(this, '##/##/####')")
                txtValor.Attributes.Add("onBlur", "formataValorMonetario(this,'2');")
                txtAnoProcAdmin.Attributes.Add("onkeypress", "return ValidaCampoNumerico(event);")
                txtAnoPesquisa.Attributes.Add("onkeypress", "return ValidaCampoNumerico(event);")
                txtAnoNovoNumero.Attributes.Add("onkeypress", "return ValidaCampoNumerico(event);")
                txtIDOrigem.Attributes.Add("onkeypress", "return ValidaCampoNumerico(event);")
                ' Comparing the Integer to string literals works because VB converts the string to
                ' a number. "3" and 46 behave the same as the numeric tests used elsewhere.
                If intIDPrefeitura = "3" Or intIDPrefeitura = "46" Then
                    ListarClassificacao()
                    lblPrefeituraTalrefen.Visible = True
                    ddlClassificTalrefen.Visible = True
                    lblPesquisaTalrefen.Visible = True
                    ddlClassificTalrefen1.Visible = True
                    Linkbutton30.Visible = True
                End If

                ' Prefeitura 8 does not get the link to the administrative process page.
                If intIDPrefeitura = "8" Then
                    lkbProcessoJudicial.Visible = False
                End If
                ' Column 12 is the delete link. It is shown for every prefeitura except 2, and
                ' ItemDataBound attaches a confirmation prompt to it.
                If intIDPrefeitura <> "2" Then
                    GridProcessos.Columns(12).Visible = True
                End If

                Dim objProcesso As New CLSSCPE.ProcessoJudicial
                ' FormatNumber with 0 decimals shows the count with the current culture's digit
                ' grouping, e.g. 1234 as "1.234" or "1,234".
                lblTotal.Text = FormatNumber(objProcesso.PegaTotalProcessosJudiciaisCadastrados(CInt(lblIDUsuario.Text)).ToString(), 0)
            Else
                ' On a first request with no session, the control tree is emptied and only the
                ' message is written. The page still completes its normal lifecycle here, because
                ' Response.End is not called.
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Splits the uploaded file's client-side name. Path.GetFileName drops any directory the
    ''' browser sent, so "C:\docs\a.pdf" gives "a.pdf" and extension ".pdf".
    ''' </summary>
    Private Sub PegaArquivo()
        sArquivo = txtImagem.PostedFile.FileName
        nomeArqFinal = Path.GetFileName(sArquivo)
        sExtensao = Path.GetExtension(sArquivo)
    End Sub

    '##########################################################################################################################################
    '##########################################################################################################################################
    '#################################################ROTINAS DE POPULAR PAGINA E DATAGRID####################################################
    '##########################################################################################################################################
    '##########################################################################################################################################

    Private Sub PopulaDataGridProcesso()
        ' Builds one SQL WHERE fragment from the lblFiltro code and passes it, with the prefeitura
        ' ID, to ListarProcessoJudicPorFiltro. Only the branch matching the code runs. An unknown
        ' code leaves the new empty dataset, so the grid binds with no rows.
        Try
            Dim objProcesso As New CLSSCPE.ProcessoJudicial
            Dim objListaProcesso As New CLSSCPE.DsProcessoJJU
            Dim filtro As String
            Dim objPrefeitura As New CLSSCPE.Prefeitura
            Dim intIDPrefeitura As Integer

            intIDPrefeitura = objPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

            ' With no search chosen, the subquery selects only the highest IDProcessoJ for this
            ' prefeitura, so the grid shows just the most recently inserted process.
            If lblFiltro.Text = "" Then
                filtro = " IDProcessoJ IN (SELECT MAX(IDProcessoJ) FROM TbProcessoJJU WHERE IDPrefeitura= " + intIDPrefeitura.ToString + ")"
                objListaProcesso = objProcesso.ListarProcessoJudicPorFiltro(intIDPrefeitura, filtro)
            End If
            If lblFiltro.Text = "1" Then
                ' Hyphens are stripped from the search text and written back into the box, so
                ' "0001-23" is searched as "000123". Single quotes are doubled so the text stays
                ' inside the SQL string literal.
                txtPesquisa.Text = txtPesquisa.Text.Replace("-", "")
                filtro = " Numero LIKE '%" + txtPesquisa.Text.Replace("'", "''") + "%'"
                objListaProcesso = objProcesso.ListarProcessoJudicPorFiltro(intIDPrefeitura, filtro)
            End If
            If lblFiltro.Text = "2" Then
                txtAnoPesquisa.Text = txtAnoPesquisa.Text.Replace("-", "")
                ' Val takes the leading numeric part of the text, so "2015x" becomes 2015 and an
                ' empty box becomes 0. The year is inserted unquoted.
                filtro = " YEAR(DataDistribuicao) = " + Val(txtAnoPesquisa.Text).ToString()
                objListaProcesso = objProcesso.ListarProcessoJudicPorFiltro(intIDPrefeitura, filtro)
            End If
            If lblFiltro.Text = "3" Then
                txtRequerentePesquisa.Text = txtRequerentePesquisa.Text.Replace("-", "")
                ' Requerente search goes through two subqueries: matching names in TbParteJU give
                ' party IDs, then TbRequerenteJU maps those to process IDs. The requerido filter
                ' below follows the same pattern with TbRequeridoJU.
                filtro = " IDProcessoJ IN (SELECT IDProcessoJ FROM TbRequerenteJU WHERE IDParte IN (SELECT IDParte FROM TbParteJU WHERE Nome LIKE '%" + txtRequerentePesquisa.Text.Replace("'", "''") + "%'))"
                objListaProcesso = objProcesso.ListarProcessoJudicPorFiltro(intIDPrefeitura, filtro)
            End If
            If lblFiltro.Text = "4" Then
                txtRequeridoPesquisa.Text = txtRequeridoPesquisa.Text.Replace("-", "")
                filtro = " IDProcessoJ IN (SELECT IDProcessoJ FROM TbRequeridoJU WHERE IDParte IN (SELECT IDParte FROM TbParteJU WHERE Nome LIKE '%" + txtRequeridoPesquisa.Text.Replace("'", "''") + "%'))"
                objListaProcesso = objProcesso.ListarProcessoJudicPorFiltro(intIDPrefeitura, filtro)
            End If
            If lblFiltro.Text = "5" Then
                txtAssuntoPesquisa.Text = txtAssuntoPesquisa.Text.Replace("-", "")
                filtro = " Assunto like '%" + txtAssuntoPesquisa.Text.Replace("'", "''") + "%'"
                objListaProcesso = objProcesso.ListarProcessoJudicPorFiltro(intIDPrefeitura, filtro)
            End If
            If lblFiltro.Text = "6" Then
                txtNumeroOrdemPesquisa.Text = txtNumeroOrdemPesquisa.Text.Replace("-", "")
                filtro = " NumOrdem like '%" + txtNumeroOrdemPesquisa.Text.Replace("'", "''") + "%'"
                objListaProcesso = objProcesso.ListarProcessoJudicPorFiltro(intIDPrefeitura, filtro)
            End If
            If lblFiltro.Text = "7" Then
                txtForumPesquisa.Text = txtForumPesquisa.Text.Replace("-", "")
                filtro = " NomeForum like '%" + txtForumPesquisa.Text.Replace("'", "''") + "%'"
                objListaProcesso = objProcesso.ListarProcessoJudicPorFiltro(intIDPrefeitura, filtro)
            End If
            If lblFiltro.Text = "8" Then
                txtPesqNossoNumero.Text = txtPesqNossoNumero.Text.Replace("-", "")
                filtro = " NossoNumero like '%" + txtPesqNossoNumero.Text.Replace("'", "''") + "%'"
                objListaProcesso = objProcesso.ListarProcessoJudicPorFiltro(intIDPrefeitura, filtro)
            End If
            If lblFiltro.Text = "9" Then
                txtRitoPesquisa.Text = txtRitoPesquisa.Text.Replace("-", "")
                filtro = " Rito like '%" + txtRitoPesquisa.Text.Replace("'", "''") + "%'"
                objListaProcesso = objProcesso.ListarProcessoJudicPorFiltro(intIDPrefeitura, filtro)
            End If
            ' Filter 10 takes its value from the classification dropdown rather than a text box,
            ' so there are no hyphens to strip.
            If lblFiltro.Text = "10" Then
                filtro = " Classificacao1 like '%" + ddlClassificTalrefen1.SelectedValue.Replace("'", "''") + "%'"
                objListaProcesso = objProcesso.ListarProcessoJudicPorFiltro(intIDPrefeitura, filtro)
            End If
            If lblFiltro.Text = "11" Then
                txtConsVara.Text = txtConsVara.Text.Replace("-", "")
                filtro = " CartorioVara like '%" + txtConsVara.Text.Replace("'", "''") + "%'"
                objListaProcesso = objProcesso.ListarProcessoJudicPorFiltro(intIDPrefeitura, filtro)
            End If
            If lblFiltro.Text = "12" Then
                ' Filter 12 is the only exact match; every other text filter is a LIKE with
                ' wildcards on both sides.
                filtro = " Classificacao = '" + ddlpesqclassificacao.SelectedValue.Replace("'", "''") + "'"
                objListaProcesso = objProcesso.ListarProcessoJudicPorFiltro(intIDPrefeitura, filtro)
            End If
            ' The DataMember names the table inside the returned dataset that supplies the rows.
            GridProcessos.DataSource = objListaProcesso
            GridProcessos.DataMember = "TbProcessoJJU"
            GridProcessos.DataBind()
        Catch ex As Exception
            ' Only the paging error, recognised by its exact message text, is handled, and it just
            ' resets the page index to 0. Any other exception leaves the grid as it was and shows
            ' no message.
            If ex.Message = "Invalid CurrentPageIndex value. It must be >= 0 and < the PageCount." Then
                'penso que quando chega no final, p.exemplo. faltam 10 para acabar...
                ' e o usuario clica na 2a página novamente, já que o controle que mudou a página
                'fez o grid postar automaticamente, ai todos os dados voltam e o index da
                'página volta a ser zero
                GridProcessos.CurrentPageIndex = 0
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Paging handler with the DataGrid page-changed signature. It rebuilds the data with the
    ''' current lblFiltro, so the active search stays in effect across pages.
    ''' </summary>
    Public Sub AlteraPagina(ByVal sender As Object, ByVal e As DataGridPageChangedEventArgs)
        GridProcessos.CurrentPageIndex = e.NewPageIndex
        PopulaDataGridProcesso()
    End Sub

    ''' <summary>
    ''' Fills both lawyer dropdowns from one dataset. DataBind replaces the existing items, so
    ''' calling this again refreshes the lists after new lawyers are added.
    ''' </summary>
    Private Sub ListarAdvogado()
        Dim objAdvogado As New CLSSCPE.Advogado
        Dim objListaAdvogado As New CLSSCPE.DsAdvogadoJU
        Dim intIDPrefeitura As Integer
        Dim objPrefeitura As New CLSSCPE.Prefeitura

        intIDPrefeitura = objPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        objListaAdvogado = objAdvogado.ListarAdvogado(intIDPrefeitura, 0)
        ddlAdvogados.DataSource = objListaAdvogado
        ddlAdvogados1.DataSource = objListaAdvogado
        ddlAdvogados.DataTextField = "Nome"
        ddlAdvogados1.DataTextField = "Nome"
        ddlAdvogados.DataBind()
        ddlAdvogados1.DataBind()
        ' A blank item is appended and selected in each list. Linkbutton8 and Linkbutton11 treat
        ' this blank value as "nothing chosen", and the post-insert reset selects it again.
        ddlAdvogados.Items.Add("")
        ddlAdvogados.Items(ddlAdvogados.Items.Count - 1).Selected = True
        ddlAdvogados1.Items.Add("")
        ddlAdvogados1.Items(ddlAdvogados1.Items.Count - 1).Selected = True
    End Sub

    ''' <summary>
    ''' Fills both classification dropdowns for the prefeitura: one for the form and one for search
    ''' filter 10. Each gets a trailing blank item so that nothing is chosen by default.
    ''' </summary>
    Private Sub ListarClassificacao()
        Dim objProcesso As New CLSSCPE.ProcessoJudicial
        Dim objListaClassificacao As New CLSSCPE.DsClassificacaoJU
        Dim intIDPrefeitura As Integer
        Dim objPrefeitura As New CLSSCPE.Prefeitura

        intIDPrefeitura = objPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
        objListaClassificacao = objProcesso.ListarClassificacaoTalrefen(intIDPrefeitura)
        ddlClassificTalrefen.DataSource = objListaClassificacao
        ddlClassificTalrefen1.DataSource = objListaClassificacao
        ddlClassificTalrefen.DataTextField = "Classificacao"
        ddlClassificTalrefen1.DataTextField = "Classificacao"
        ddlClassificTalrefen.DataBind()
        ddlClassificTalrefen1.DataBind()
        ddlClassificTalrefen.Items.Add("")
        ddlClassificTalrefen1.Items.Add("")
        ddlClassificTalrefen.Items(ddlClassificTalrefen.Items.Count - 1).Selected = True
        ddlClassificTalrefen1.Items(ddlClassificTalrefen.Items.Count - 1).Selected = True
    End Sub

    ''' <summary>
    ''' Unlike the other list loaders, this one is called with 0 and no prefeitura ID. It ends with
    ''' a selected blank item, which the reset after an insert selects again.
    ''' </summary>
    Private Sub ListarVara()
        Dim objVara As New CLSSCPE.Vara
        Dim objVaras As New CLSSCPE.DsVaraJU
        objVaras = objVara.ListarVara(0)
        ddlCartorioVara.DataSource = objVaras
        ddlCartorioVara.DataTextField = "NomeVara"
        ddlCartorioVara.DataBind()
        ddlCartorioVara.Items.Add("")
        ddlCartorioVara.Items(ddlCartorioVara.Items.Count - 1).Selected = True
    End Sub

    ''' <summary>
    ''' Fills the forum dropdown for the prefeitura, with a selected blank item. The insert requires
    ''' a non-blank choice here.
    ''' </summary>
    Private Sub ListarForum()
        Dim objProcesso As New CLSSCPE.ProcessoJudicial
        Dim objForum As New CLSSCPE.Forum
        Dim objListaForum As New CLSSCPE.DsForumJU
        Dim intIDPrefeitura As Integer
        Dim objPrefeitura As New CLSSCPE.Prefeitura

        intIDPrefeitura = objPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
        objListaForum = objForum.ListarForum(intIDPrefeitura, 0)
        ddlForumComarca.DataSource = objListaForum
        ddlForumComarca.DataTextField = "NomeForum"
        ddlForumComarca.DataBind()
        ddlForumComarca.Items.Add("")
        ddlForumComarca.Items(ddlForumComarca.Items.Count - 1).Selected = True
    End Sub

    ''' <summary>
    ''' Lists subjects matching the typed text. No blank item is added, because clicking an entry
    ''' fires lstAssunto_SelectedIndexChanged to pick it.
    ''' </summary>
    Private Sub ListarAssuntos()
        Dim objAssunto As New CLSSCPE.Assunto
        Dim objListaAssunto As New CLSSCPE.DsAssuntoJU
        Dim intIDPrefeitura As Integer
        Dim objPrefeitura As New CLSSCPE.Prefeitura

        intIDPrefeitura = objPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        objListaAssunto = objAssunto.ListarAssuntoPorFiltro(CStr(intIDPrefeitura), txtAssuntoPesquisado.Text)
        lstAssunto.DataSource = objListaAssunto
        lstAssunto.DataTextField = "Assunto"
        lstAssunto.DataBind()
    End Sub

    ''' <summary>
    ''' Search results for the requerido side. Selecting one appends it to lstRequerido.
    ''' </summary>
    Private Sub ListarPartes1()
        Dim objParte As New CLSSCPE.Parte
        Dim objListaParte As New CLSSCPE.DsParteJU
        Dim intIDPrefeitura As Integer
        Dim objPrefeitura As New CLSSCPE.Prefeitura

        intIDPrefeitura = objPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        objListaParte = objParte.ListarPartePorFiltro(intIDPrefeitura, txtPartePesquisada1.Text)
        lstPesquisados1.DataSource = objListaParte
        lstPesquisados1.DataTextField = "Nome"
        lstPesquisados1.DataBind()
    End Sub

    ''' <summary>
    ''' Search results for the requerente side. Selecting one appends it to lstRequerente.
    ''' </summary>
    Private Sub ListarPartes()
        Dim objParte As New CLSSCPE.Parte
        Dim objListaParte As New CLSSCPE.DsParteJU
        Dim intIDPrefeitura As Integer
        Dim objPrefeitura As New CLSSCPE.Prefeitura

        intIDPrefeitura = objPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        objListaParte = objParte.ListarPartePorFiltro(intIDPrefeitura, txtPartePesquisada.Text)
        lstPesquisados.DataSource = objListaParte
        lstPesquisados.DataTextField = "Nome"
        lstPesquisados.DataBind()
    End Sub

    '##########################################################################################################################################
    '##########################################################################################################################################
    '#########################################################EVENTOS DE TELA##################################################################
    '##########################################################################################################################################
    '##########################################################################################################################################

    Private Sub rbtApenso_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtApenso.CheckedChanged
        ' The two type radios are kept exclusive here. Choosing APENSO shows the origin process
        ' number and year, which are read by the insert.
        If rbtApenso.Checked Then
            rbtPrincipal.Checked = False
            lblNumProcOrigem.Visible = True
            txtNumProcOrigem.Visible = True
            lblAnoPO.Visible = True
            txtAnoPO.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Choosing PRINCIPAL hides the origin fields again. Values already typed in them are still
    ''' read by the insert.
    ''' </summary>
    Private Sub rbtPrincipal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtPrincipal.CheckedChanged
        If rbtPrincipal.Checked Then
            rbtApenso.Checked = False
            lblNumProcOrigem.Visible = False
            txtNumProcOrigem.Visible = False
            lblAnoPO.Visible = False
            txtAnoPO.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Inserts the process. The nested checks run in this order: rito, subject, both parties, both
    ''' lawyers, forum, classification, value, distribution date. Only the first failing check's
    ''' message is shown.
    ''' </summary>
    Private Sub ImageButton1_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton1.Click

        ' "NÃO INFORMADO" is the rito value treated as no choice.
        If ddlRito.SelectedValue <> "NÃO INFORMADO" Then 'rito
            If lblAssuntoSelecionado.Text <> "" Then 'assunto
                If lstRequerente.Items.Count > 0 And lstRequerido.Items.Count > 0 Then 'partes envolvidas
                    If lstAdvogRequerente.Items.Count > 0 And lstAdvogRequeridos.Items.Count > 0 Then 'advogados
                        If ddlForumComarca.SelectedValue <> "" Then 'forum
                            If ddlClassific.SelectedValue <> "" Then 'classificacao
                                If IsNumeric(txtValor.Text) Then 'valor
                                    If IsDate(txtDataDistrib.Text) Then 'data de distribuição
                                        Dim strNumProcesso As String
                                        Dim intIDPrefeitura As Integer
                                        Dim intIDUsuario As Integer
                                        Dim strNumeroProcesso As String
                                        Dim strDistribuicao As String
                                        Dim strTipoProcesso As String
                                        Dim strQtdeVol As String
                                        Dim strNumProcOrigem As String
                                        Dim intAnoProcOrigem As Integer
                                        Dim strNumOrdem As String
                                        Dim intAnoOrdem As Integer
                                        Dim strNomeForum As String
                                        Dim strCartorio As String
                                        Dim strAssunto As String
                                        Dim strObs As String
                                        Dim strClassificacao As String
                                        Dim strTemProcessoAdmin As String
                                        Dim strNumProcAdmin As String
                                        Dim intAnoProcAdmin As Integer
                                        Dim vlrCausa As Double
                                        Dim strTemAnexo As String
                                        Dim strPMI As String
                                        Dim intAnoNovoNumero As Integer
                                        Dim intIDOrigem As Integer
                                        Dim strClassificacao1 As String
                                        Dim intIDParte As Integer
                                        Dim intIDAdvogado As Integer

                                        ' Numbers of 1 to 4 characters are left-padded with zeros
                                        ' to 10 characters, e.g. "123" becomes "0000000123". Empty
                                        ' input and inputs of 5 or more characters are kept as
                                        ' typed. The padded text is written back to the box and
                                        ' used for the insert, the audit text and the post-insert
                                        ' search.
                                        Dim intTamanho As Integer = Len(txtNumProcesso.Text)
                                        If intTamanho < 5 Then
                                            If intTamanho = 1 Then
                                                txtNumProcesso.Text = "000000000" + txtNumProcesso.Text
                                            End If
                                            If intTamanho = 2 Then
                                                txtNumProcesso.Text = "00000000" + txtNumProcesso.Text
                                            End If
                                            If intTamanho = 3 Then
                                                txtNumProcesso.Text = "0000000" + txtNumProcesso.Text
                                            End If
                                            If intTamanho = 4 Then
                                                txtNumProcesso.Text = "000000" + txtNumProcesso.Text
                                            End If
                                        End If

                                        Dim objProcesso As New CLSSCPE.ProcessoJudicial
                                        Dim objParte As New CLSSCPE.Parte
                                        Dim objAdvogado As New CLSSCPE.Advogado
                                        Dim objPrefeitura As New CLSSCPE.Prefeitura
                                        Dim objAnexo As New CLSSCPE.ArquivoAnexo
                                        Dim objAuditoria As New CLSSCPE.Auditoria

                                        Dim intIDProc As Integer
                                        Dim intCont As Integer

                                        intIDPrefeitura = objPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
                                        intIDUsuario = Convert.ToInt32(lblIDUsuario.Text)

                                        strNumeroProcesso = txtNumProcesso.Text
                                        strDistribuicao = txtDataDistrib.Text

                                        strQtdeVol = txtQtdadeVolume.Text
                                        If txtValor.Text <> "" Then
                                            vlrCausa = Convert.ToDouble(txtValor.Text)
                                        Else
                                            vlrCausa = 0
                                        End If

                                        ' Stays empty if neither type radio is checked.
                                        strTipoProcesso = ""
                                        If rbtPrincipal.Checked Then
                                            strTipoProcesso = "PRINCIPAL"
                                        End If
                                        If rbtApenso.Checked Then
                                            strTipoProcesso = "APENSO"
                                        End If
                                        ' With no origin number typed, "0" is stored and the year
                                        ' is 0. The year text is converted to Integer implicitly,
                                        ' so "2015" becomes 2015.
                                        If txtNumProcOrigem.Text <> "" Then
                                            strNumProcOrigem = txtNumProcOrigem.Text
                                            If txtAnoPO.Text <> "" Then
                                                intAnoProcOrigem = txtAnoPO.Text
                                            Else
                                                intAnoProcOrigem = 0
                                            End If
                                        Else
                                            strNumProcOrigem = "0"
                                            intAnoProcOrigem = "0"
                                        End If
                                        ' For prefeitura 2 a blank order number is stored as "0";
                                        ' every other prefeitura stores an empty string.
                                        If intIDPrefeitura = 2 Then
                                            If txtNumOrdemControle.Text = "" Then
                                                strNumOrdem = "0"
                                            Else
                                                strNumOrdem = txtNumOrdemControle.Text
                                            End If
                                        Else
                                            If txtNumOrdemControle.Text = "" Then
                                                strNumOrdem = ""
                                            Else
                                                strNumOrdem = txtNumOrdemControle.Text
                                            End If
                                        End If

                                        If txtData.Text = "" Then
                                            intAnoOrdem = "0"
                                        Else
                                            intAnoOrdem = Convert.ToInt32(txtData.Text)
                                        End If
                                        strNomeForum = ddlForumComarca.SelectedValue
                                        ' Cartório is stored as the typed number, a space and the
                                        ' chosen vara, e.g. "2" and "VARA CÍVEL" give "2 VARA
                                        ' CÍVEL". A blank number leaves a leading space.
                                        strCartorio = txtNumeroCartorio.Text + " " + ddlCartorioVara.SelectedValue
                                        strAssunto = lblAssuntoSelecionado.Text
                                        ' Observations are uppercased, and an empty box is stored
                                        ' as "-".
                                        If txtObs.Text <> "" Then
                                            strObs = txtObs.Text.ToUpper()
                                        Else
                                            strObs = "-"
                                        End If
                                        strClassificacao = ddlClassific.SelectedValue
                                        strTemProcessoAdmin = ddlProc.SelectedValue
                                        If txtNumProcAdmin.Text <> "" Then
                                            strNumProcAdmin = txtNumProcAdmin.Text
                                        Else
                                            strNumProcAdmin = "0"
                                        End If
                                        If txtAnoProcAdmin.Text <> "" Then
                                            intAnoProcAdmin = Convert.ToInt32(txtAnoProcAdmin.Text)
                                        Else
                                            intAnoProcAdmin = 0
                                        End If
                                        ' The prefeitura's role is REQUERENTE only when that box
                                        ' is checked, and REQUERIDA otherwise, including when
                                        ' neither box is checked.
                                        If chkRequerente.Checked Then
                                            strPMI = "REQUERENTE"
                                        Else
                                            strPMI = "REQUERIDA"
                                        End If
                                        strTemAnexo = ddlTemAnexo.SelectedValue
                                        ' Holds the value from the "Nosso Número" box. It is
                                        ' passed to IncluirProcessoJudic, while strNumeroProcesso
                                        ' carries the main process number.
                                        strNumProcesso = txtNossoNumero.Text
                                        If txtAnoNovoNumero.Text <> "" Then
                                            intAnoNovoNumero = Convert.ToInt32(txtAnoNovoNumero.Text)
                                        Else
                                            intAnoNovoNumero = 0
                                        End If
                                        If txtIDOrigem.Text <> "" Then
                                            intIDOrigem = Convert.ToInt32(txtIDOrigem.Text)
                                        Else
                                            intIDOrigem = 0
                                        End If

                                        ' A second classification is sent only for prefeituras 3
                                        ' and 46, which are the ones shown the extra dropdown.
                                        If intIDPrefeitura = 3 Or intIDPrefeitura = 46 Then
                                            strClassificacao1 = ddlClassificTalrefen.SelectedValue
                                        Else
                                            strClassificacao1 = ""
                                        End If

                                        ' The returned ID identifies the new process. A return of
                                        ' 0 means nothing was inserted, and the else branch
                                        ' reports the process as already existing.
                                        intIDProc = objProcesso.IncluirProcessoJudic(intIDPrefeitura, intIDUsuario, strNumeroProcesso, strDistribuicao, strQtdeVol, strTipoProcesso, strNumProcOrigem, intAnoProcOrigem, strNumOrdem, intAnoOrdem, strNomeForum, strCartorio, strAssunto, strObs, strClassificacao, strTemProcessoAdmin, strNumProcAdmin, intAnoProcAdmin, vlrCausa, strTemAnexo, strPMI, strNumProcesso, intAnoNovoNumero, intIDOrigem, ddlSetor.SelectedValue, ddlRito.SelectedValue, strClassificacao1)

                                        '##########################################################################INSERÇÃO DAS PARTES E ADVOGADOS NO PROCESSO##########################################################################################

                                        If intIDProc <> 0 Then
                                            Dim introw As Integer

                                            ' Each listed name is resolved back to a party ID by
                                            ' name and prefeitura before linking. Role 1 is used
                                            ' for the requerente side and role 2 for the requerido
                                            ' side, matching the lookups in CarregaDadosRequerente
                                            ' and CarregaDadosRequerido.
                                            If lstRequerente.Items.Count > 0 Then

                                                For intCont = 0 To lstRequerente.Items.Count - 1
                                                    intIDParte = objParte.PegaIDParte(lstRequerente.Items(intCont).Value, intIDPrefeitura)
                                                    objProcesso.IncluirPartesNoProcesso(intIDProc, 1, intIDParte)
                                                Next intCont
                                            End If
                                            ' Lawyers are linked the same way, resolved by name
                                            ' within the prefeitura. Role 1 goes with the
                                            ' requerente lawyers and role 2 with the requerido
                                            ' lawyers.
                                            If lstAdvogRequerente.Items.Count > 0 Then

                                                For intCont = 0 To lstAdvogRequerente.Items.Count - 1
                                                    intIDAdvogado = objAdvogado.PegaIDAdvogado(intIDPrefeitura, lstAdvogRequerente.Items(intCont).Value)
                                                    objProcesso.IncluirAdvogadosNoProcesso(intIDProc, 1, intIDAdvogado)
                                                Next intCont
                                            End If
                                            If lstRequerido.Items.Count > 0 Then

                                                For intCont = 0 To lstRequerido.Items.Count - 1
                                                    intIDParte = objParte.PegaIDParte(lstRequerido.Items(intCont).Value, intIDPrefeitura)
                                                    objProcesso.IncluirPartesNoProcesso(intIDProc, 2, intIDParte)
                                                Next intCont
                                            End If
                                            If lstAdvogRequeridos.Items.Count > 0 Then

                                                For intCont = 0 To lstAdvogRequeridos.Items.Count - 1
                                                    intIDAdvogado = objAdvogado.PegaIDAdvogado(intIDPrefeitura, lstAdvogRequeridos.Items(intCont).Value)
                                                    objProcesso.IncluirAdvogadosNoProcesso(intIDProc, 2, intIDAdvogado)
                                                Next intCont
                                            End If
                                            ' Each file name saved earlier by Linkbutton12 is
                                            ' recorded against the new process, with the name
                                            ' passed for both name arguments.
                                            If ddlTemAnexo.SelectedValue = "SIM" Then
                                                For introw = 0 To lstArquivosAnexos.Items.Count - 1
                                                    objAnexo.IncluirArquivoAnexo(2, intIDProc, lstArquivosAnexos.Items(introw).Value, lstArquivosAnexos.Items(introw).Value)

                                                Next introw
                                            End If

                                            lblMsg.Text = "Processo incluído com sucesso. Você deve incluir um andamento."
                                            ' The audit entry uses the zero-padded number, which
                                            ' is still in the box at this point.
                                            objAuditoria.RegistrarAcaoEfetuada(intIDPrefeitura, "USUÁRIO INCLUIU PROCESSO JUDICIAL N° " + txtNumProcesso.Text, intIDUsuario)

                                            ' The grid is switched to number search for the
                                            ' process just inserted. txtPesquisa must be set
                                            ' before txtNumProcesso is cleared below, or the
                                            ' search would be empty.
                                            lblFiltro.Text = "1"
                                            txtPesquisa.Text = txtNumProcesso.Text
                                            txtNossoNumero.Text = ""
                                            txtAnoNovoNumero.Text = ""
                                            txtIDOrigem.Text = ""
                                            txtNumProcesso.Text = ""
                                            txtAnoPO.Text = ""
                                            txtQtdadeVolume.Text = ""
                                            txtDataDistrib.Text = ""
                                            txtNumOrdemControle.Text = ""
                                            txtData.Text = ""
                                            txtNumProcOrigem.Text = ""
                                            txtNumeroCartorio.Text = ""
                                            lstRequerente.Items.Clear()
                                            lstRequerido.Items.Clear()
                                            txtObs.Text = ""
                                            txtNumProcAdmin.Text = ""
                                            txtValor.Text = ""
                                            lstAdvogRequerente.Items.Clear()
                                            lstAdvogRequeridos.Items.Clear()
                                            chkRequerente.Checked = False
                                            chkRequerido.Checked = False
                                            ' These SelectedValue resets need a blank item in each
                                            ' list. The loaders append one to the forum, vara and
                                            ' lawyer lists.
                                            ddlSetor.SelectedValue = ""
                                            ddlForumComarca.SelectedValue = ""
                                            ddlCartorioVara.SelectedValue = ""
                                            lstPesquisados.Items.Clear()
                                            lstPesquisados1.Items.Clear()
                                            ddlAdvogados.SelectedValue = ""
                                            ddlAdvogados1.SelectedValue = ""
                                            txtPartePesquisada.Text = ""
                                            txtPartePesquisada1.Text = ""


                                            ' Rebinds with filter 1, so the grid shows the newly
                                            ' inserted process.
                                            PopulaDataGridProcesso()
                                        Else
                                            lblMsg.Text = "ERRO: O Processo já está incluso"
                                        End If
                                    Else
                                        lblMsg.Text = "Favor preencha o campo Data corretamente."
                                    End If
                                Else
                                    lblMsg.Text = "Favor preencha o campo Valor corretamente."
                                End If
                            Else
                                lblMsg.Text = "Favor informe a classificação."
                            End If
                        Else
                            lblMsg.Text = "Favor informe o fórum/comarca"
                        End If
                    Else
                        lblMsg.Text = "Favor informe o advogado das partes (Requerente e Requerido)"
                    End If
                Else
                    lblMsg.Text = "Favor informe as partes (Requerente e Requerido)"
                End If
            Else
                lblMsg.Text = "Favor informe o Assunto corretamente."
            End If
        Else
            lblMsg.Text = "Favor informe o Rito"
        End If
    End Sub

    Private Sub ImageButton2_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
        Response.Redirect("../Processos.aspx")
    End Sub

    ''' <summary>
    ''' Opens the progress (fase) page for the row's process. Prefeituras 3, 17 and 46 get
    ''' FaseProcJudicial1 in a popup window opened by a script written into the response. All others
    ''' are redirected to FaseProcJudicial. Both IDs pass through CriptografarURL before going into
    ''' the query string.
    ''' </summary>
    Private Sub GridProcessos_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridProcessos.EditCommand
        Dim scriptstring As String
        Dim objCriptografia As New CLSSCPE.Criptografia
        Dim objPrefeitura As New CLSSCPE.Prefeitura
        Dim intIDPrefeitura As Integer
        intIDPrefeitura = objPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
        If intIDPrefeitura <> 3 And intIDPrefeitura <> 17 And intIDPrefeitura <> 46 Then
            Response.Redirect("FaseProcJudicial.aspx?iduser=" + objCriptografia.CriptografarURL(lblIDUsuario.Text, "<CHAVE_CRIPTOGRAFIA>") + "&idprocesso=" + objCriptografia.CriptografarURL(e.Item.Cells(0).Text, "<CHAVE_CRIPTOGRAFIA>") + "&lk=1")
        Else
            scriptstring = "<script> window.open('FaseProcJudicial1.aspx?iduser=" + objCriptografia.CriptografarURL(lblIDUsuario.Text, "<CHAVE_CRIPTOGRAFIA>") + "&idprocesso=" + objCriptografia.CriptografarURL(e.Item.Cells(0).Text, "<CHAVE_CRIPTOGRAFIA>")
            scriptstring += "', '','height=1800, width=785, top=100, left=109, scrollbars=yes, resizable=yes')</script>"
            Response.Write(scriptstring)
        End If

    End Sub

    ''' <summary>
    ''' The grid's Update command opens the edit page for the row's process, with both IDs encoded
    ''' by CriptografarURL.
    ''' </summary>
    Private Sub GridProcessos_UpdateCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridProcessos.UpdateCommand
        Dim objCriptografia As New CLSSCPE.Criptografia
        Response.Redirect("AlterarProcJudicial.aspx?iduser=" + objCriptografia.CriptografarURL(lblIDUsuario.Text, "<CHAVE_CRIPTOGRAFIA>") + "&idproc=" + objCriptografia.CriptografarURL(e.Item.Cells(0).Text, "<CHAVE_CRIPTOGRAFIA>"))

    End Sub

    ''' <summary>
    ''' Opens the lawyer registration form in a popup. New lawyers appear in the dropdowns only
    ''' after ListarAdvogado runs again, which Linkbutton14 and Linkbutton16 do.
    ''' </summary>
    Private Sub IncluirAdvogado()
        Dim objCriptografia As New CLSSCPE.Criptografia
        Dim scriptstring As String
        scriptstring = "<script> window.open('CadAdvogadoN.aspx?iduser=" + objCriptografia.CriptografarURL(lblIDUsuario.Text, "<CHAVE_CRIPTOGRAFIA>")
        scriptstring += "', '', 'height=320, width=772, top=10, left=2, scrollbars=no, resizable=no')</script>"
        Response.Write(scriptstring)
    End Sub

    ''' <summary>
    ''' Opens the party registration form in a popup. LinkButton1 and LinkButton2 both use it, one
    ''' for each party side.
    ''' </summary>
    Private Sub IncluirParte()
        Dim objCriptografia As New CLSSCPE.Criptografia
        Dim scriptstring As String
        scriptstring = "<script> window.open('CadParteN.aspx?iduser=" + objCriptografia.CriptografarURL(lblIDUsuario.Text, "<CHAVE_CRIPTOGRAFIA>")
        scriptstring += "', '', 'height=360, width=780, top=10, left=2, scrollbars=no, resizable=no')</script>"
        Response.Write(scriptstring)
    End Sub

    ''' <summary>
    ''' Opens the forum registration popup. Linkbutton18 reloads the forum dropdown afterwards.
    ''' </summary>
    Private Sub Linkbutton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton5.Click
        Dim objCriptografia As New CLSSCPE.Criptografia
        Dim scriptstring As String
        scriptstring = "<script> window.open('CadForumN.aspx?iduser=" + objCriptografia.CriptografarURL(lblIDUsuario.Text, "<CHAVE_CRIPTOGRAFIA>")
        scriptstring += "', '', 'height=178, width=550, top=10, left=2, scrollbars=no, resizable=no')</script>"
        Response.Write(scriptstring)
    End Sub

    ''' <summary>
    ''' Opens the vara registration popup. Linkbutton19 reloads the vara dropdown afterwards.
    ''' </summary>
    Private Sub Linkbutton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton4.Click
        Dim objCriptografia As New CLSSCPE.Criptografia
        Dim scriptstring As String
        scriptstring = "<script> window.open('CadVaraN.aspx?iduser=" + objCriptografia.CriptografarURL(lblIDUsuario.Text, "<CHAVE_CRIPTOGRAFIA>")
        scriptstring += "', '', 'height=148, width=578, top=10, left=2, scrollbars=no, resizable=no')</script>"
        Response.Write(scriptstring)

    End Sub

    Private Sub LinkButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkButton1.Click
        IncluirParte()

    End Sub

    Private Sub LinkButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkButton2.Click
        IncluirParte()

    End Sub

    Private Sub Linkbutton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton7.Click
        IncluirAdvogado()

    End Sub

    Private Sub Linkbutton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton9.Click
        IncluirAdvogado()

    End Sub

    ''' <summary>
    ''' Opens the subject registration popup. New subjects can then be found through the subject
    ''' search.
    ''' </summary>
    Private Sub LinkButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkButton3.Click
        Dim objCriptografia As New CLSSCPE.Criptografia
        Dim scriptstring As String
        scriptstring = "<script> window.open('CadAssuntoN.aspx?iduser=" + objCriptografia.CriptografarURL(lblIDUsuario.Text, "<CHAVE_CRIPTOGRAFIA>")
        scriptstring += "', '', 'height=186, width=550, top=10, left=2, scrollbars=no, resizable=no')</script>"
        Response.Write(scriptstring)
    End Sub

    ''' <summary>
    ''' Removes the highlighted requerente. The requerido and lawyer removals below follow the same
    ''' pattern.
    ''' </summary>
    Private Sub lkbRetirarRequerente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkbRetirarRequerente.Click
        lstRequerente.Items.Remove(lstRequerente.SelectedItem)
    End Sub

    Private Sub lkbRetirarRequerido_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkbRetirarRequerido.Click
        lstRequerido.Items.Remove(lstRequerido.SelectedItem)
    End Sub

    ''' <summary>
    ''' The administrative process number and year are shown only when "SIM" is chosen. The insert
    ''' still reads the boxes whether they are visible or not.
    ''' </summary>
    Private Sub ddlProc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlProc.SelectedIndexChanged
        If ddlProc.SelectedValue = "SIM" Then
            lblNumProcAdmin.Visible = True
            txtNumProcAdmin.Visible = True
            lblAnoProcAdm.Visible = True
            txtAnoProcAdmin.Visible = True
        Else
            lblNumProcAdmin.Visible = False
            txtNumProcAdmin.Visible = False
            lblAnoProcAdm.Visible = False
            txtAnoProcAdmin.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The blank item added by ListarAdvogado is skipped, so only a real lawyer name is appended to
    ''' the requerente lawyers.
    ''' </summary>
    Private Sub Linkbutton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton8.Click
        If ddlAdvogados.SelectedValue <> "" Then
            lstAdvogRequerente.Items.Add(ddlAdvogados.SelectedValue)
        End If
    End Sub

    ''' <summary>
    ''' Same as above, for the requerido lawyers dropdown.
    ''' </summary>
    Private Sub Linkbutton11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton11.Click
        If ddlAdvogados1.SelectedValue <> "" Then
            lstAdvogRequeridos.Items.Add(ddlAdvogados1.SelectedValue)
        End If
    End Sub

    Private Sub Linkbutton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton6.Click
        lstAdvogRequerente.Items.Remove(lstAdvogRequerente.SelectedItem)
    End Sub

    Private Sub Linkbutton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton10.Click
        lstAdvogRequeridos.Items.Remove(lstAdvogRequeridos.SelectedItem)
    End Sub

    ''' <summary>
    ''' Any change to either box, including unchecking, clears the other one. Both can therefore end
    ''' up unchecked, which the insert treats as REQUERIDA.
    ''' </summary>
    Private Sub chkRequerente_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRequerente.CheckedChanged
        chkRequerido.Checked = False
    End Sub

    Private Sub chkRequerido_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRequerido.CheckedChanged
        chkRequerente.Checked = False
    End Sub

    ''' <summary>
    ''' Saves the chosen file under ImagensJ in the page's folder, using the client file name. A
    ''' blocked extension stops before anything is written. An existing file with the same name is
    ''' replaced. Only the name is kept in lstArquivosAnexos until the process is inserted.
    ''' </summary>
    Private Sub Linkbutton12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton12.Click
        If txtImagem.Value <> "" Then
            PegaArquivo()
            If CLSSCPE.ArquivoAnexo.ExtensaoBloqueada(nomeArqFinal) Then
                lblMsg.Text = "Tipo de arquivo não permitido."
                Exit Sub
            End If
            lblMsg.Text = ""
            txtImagem.PostedFile.SaveAs(Server.MapPath(".") & "\ImagensJ\" & nomeArqFinal)
            lstArquivosAnexos.Items.Add(nomeArqFinal)
        End If
    End Sub

    '##########################################################################################################################################
    '##########################################################################################################################################
    '#########################################################EVENTOS DE DATAGRID##############################################################
    '##########################################################################################################################################
    '##########################################################################################################################################
    Private Sub GridProcessos_DeleteCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridProcessos.DeleteCommand
        ' Writes the audit entry first, using the number in cell 13, then deletes by the ID in
        ' cell 0 and rebinds with the current filter. The browser-side confirmation added in
        ' ItemDataBound runs before this postback.
        Dim intIDPrefeitura As Integer
        Dim objProcesso As New CLSSCPE.ProcessoJudicial
        Dim objAuditoria As New CLSSCPE.Auditoria
        Dim objPrefeitura As New CLSSCPE.Prefeitura

        intIDPrefeitura = objPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        objAuditoria.RegistrarAcaoEfetuada(intIDPrefeitura, "USUÁRIO EXCLUIU PROCESSO JUDICIAL N° " + e.Item.Cells(13).Text, Convert.ToInt32(lblIDUsuario.Text))

        objProcesso.ExcluirProcessoJudic(Convert.ToInt32(e.Item.Cells(0).Text))
        Label1.Text = "Processo Judicial excluído com sucesso."
        PopulaDataGridProcesso()
    End Sub

    ''' <summary>
    ''' Linkbutton14 and Linkbutton16 reload the lawyer dropdowns, and the handlers below reload the
    ''' other lookup lists. They are meant to be used after the registration popups add entries.
    ''' </summary>
    Private Sub Linkbutton14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton14.Click
        ListarAdvogado()
    End Sub

    Private Sub Linkbutton15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton15.Click
        ListarPartes()
    End Sub

    Private Sub Linkbutton16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton16.Click
        ListarAdvogado()
    End Sub

    Private Sub Linkbutton17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton17.Click
        ListarAssuntos()
    End Sub

    Private Sub Linkbutton18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton18.Click
        ListarForum()
    End Sub

    Private Sub Linkbutton19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton19.Click
        ListarVara()
    End Sub

    ''' <summary>
    ''' Each search link below checks its box is filled, stores its filter code in lblFiltro and
    ''' rebinds the grid. Label1 is cleared only after the bind, so a search error message is
    ''' replaced by an empty one.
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

    Private Sub Linkbutton20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton20.Click
        If txtAnoPesquisa.Text <> "" Then
            lblFiltro.Text = "2"
            PopulaDataGridProcesso()
            Label1.Text = ""
        Else
            Label1.Text = "Favor preencha o campo Ano."
        End If
    End Sub

    Private Sub Linkbutton21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton21.Click
        If txtRequerentePesquisa.Text <> "" Then
            lblFiltro.Text = "3"
            PopulaDataGridProcesso()
            Label1.Text = ""
        Else
            Label1.Text = "Favor preencha o campo Requerente."
        End If
    End Sub

    Private Sub Linkbutton22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton22.Click
        If txtRequeridoPesquisa.Text <> "" Then
            lblFiltro.Text = "4"
            PopulaDataGridProcesso()
            Label1.Text = ""
        Else
            Label1.Text = "Favor preencha o campo Requerido."
        End If
    End Sub

    Private Sub Linkbutton23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton23.Click
        If txtAssuntoPesquisa.Text <> "" Then
            lblFiltro.Text = "5"
            PopulaDataGridProcesso()
            Label1.Text = ""
        Else
            Label1.Text = "Favor preencha o campo Ação."
        End If
    End Sub

    Private Sub Linkbutton24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton24.Click
        If txtNumeroOrdemPesquisa.Text <> "" Then
            lblFiltro.Text = "6"
            PopulaDataGridProcesso()
            Label1.Text = ""
        Else
            Label1.Text = "Favor preencha o campo Nº de Ordem."
        End If
    End Sub

    Private Sub Linkbutton25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton25.Click
        If txtForumPesquisa.Text <> "" Then
            lblFiltro.Text = "7"
            PopulaDataGridProcesso()
            Label1.Text = ""
        Else
            Label1.Text = "Favor preencha o campo Orgão."
        End If
    End Sub

    ''' <summary>
    ''' Single quotes are removed from the party search text and written back into the box before
    ''' listing.
    ''' </summary>
    Private Sub Linkbutton26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton26.Click
        If txtPartePesquisada.Text <> "" Then
            txtPartePesquisada.Text = Replace(txtPartePesquisada.Text, "'", "")
            ListarPartes()
            lblMsg.Text = ""
        Else
            lblMsg.Text = "Favor digite parte do nome do requerente."
        End If
    End Sub

    Private Sub Linkbutton27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton27.Click
        If txtPartePesquisada1.Text <> "" Then
            txtPartePesquisada1.Text = Replace(txtPartePesquisada1.Text, "'", "")
            ListarPartes1()
            lblMsg.Text = ""
        Else
            lblMsg.Text = "Favor digite parte do nome do requerido."
        End If
    End Sub

    ''' <summary>
    ''' Clicking a found party appends its name to the requerente list. The name is later turned
    ''' back into an ID by PegaIDParte during the insert.
    ''' </summary>
    Private Sub lstPesquisados_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstPesquisados.SelectedIndexChanged
        If lstPesquisados.Items.Count > 0 Then
            lstRequerente.Items.Add(lstPesquisados.SelectedValue)
        End If
    End Sub

    ''' <summary>
    ''' Same as above, appending to the requerido list.
    ''' </summary>
    Private Sub lstPesquisados1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstPesquisados1.SelectedIndexChanged
        If lstPesquisados1.Items.Count > 0 Then
            lstRequerido.Items.Add(lstPesquisados1.SelectedValue)
        End If
    End Sub

    Private Sub Linkbutton28_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton28.Click
        If txtPesqNossoNumero.Text <> "" Then
            lblFiltro.Text = "8"
            PopulaDataGridProcesso()
            Label1.Text = ""
        Else
            Label1.Text = "Favor preencha o campo Nosso Número."
        End If
    End Sub

    ''' <summary>
    ''' Goes to the administrative process page. This link is hidden for prefeitura 8.
    ''' </summary>
    Private Sub lkbProcessoJudicial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkbProcessoJudicial.Click
        Dim objCriptografia As New CLSSCPE.Criptografia

        Response.Redirect("ProcAdmin.aspx?iduser=" + objCriptografia.CriptografarURL(lblIDUsuario.Text, "<CHAVE_CRIPTOGRAFIA>"))
    End Sub

    Private Sub Linkbutton29_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton29.Click
        If txtRitoPesquisa.Text <> "" Then
            lblFiltro.Text = "9"
            PopulaDataGridProcesso()
            Label1.Text = ""
        Else
            Label1.Text = "Favor preencha o campo Rito."
        End If
    End Sub

    ''' <summary>
    ''' Filter 10 needs a classification other than the blank default.
    ''' </summary>
    Private Sub Linkbutton30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton30.Click
        If ddlClassificTalrefen1.SelectedValue <> "" Then
            lblFiltro.Text = "10"
            PopulaDataGridProcesso()
            Label1.Text = ""
        Else
            Label1.Text = "Favor escolha a Classificação."
        End If
    End Sub

    Private Sub Linkbutton31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton31.Click
        If txtConsVara.Text <> "" Then
            lblFiltro.Text = "11"
            PopulaDataGridProcesso()
            Label1.Text = ""
        Else
            Label1.Text = "Favor preencha o campo Vara."
        End If
    End Sub

    ''' <summary>
    ''' The grid's Cancel command duplicates a process: it loads the row's data, parties and lawyers
    ''' into the form so the user can change the number and insert it again. The loaders append to
    ''' the lists without clearing them, so any entries already present are kept.
    ''' </summary>
    Private Sub GridProcessos_CancelCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridProcessos.CancelCommand

        Dim intIDProcAdmin As Integer

        intIDProcAdmin = Convert.ToInt32(e.Item.Cells(0).Text)

        CarregaDados(intIDProcAdmin)
        CarregaDadosRequerente(intIDProcAdmin)
        CarregaDadosRequerido(intIDProcAdmin)
        CarregaDadosAdvogadoRequerente(intIDProcAdmin)
        CarregaDadosAdvogadoRequerido(intIDProcAdmin)
        lblMsg.Text = "Você clicou para duplicar um processo, favor alterar o número e os demais dados que sejam necessários e clique em Incluir."
    End Sub

    ''' <summary>
    ''' Lawyers linked with role 1 (the requerente side) are appended by name, which is the form the
    ''' insert expects.
    ''' </summary>
    Private Sub CarregaDadosAdvogadoRequerente(ByVal IDProcessoJ As Integer)
        Dim objProcesso As New CLSSCPE.ProcessoJudicial
        Dim objAdvogados As New CLSSCPE.DsAdvogadoJU
        Dim intCont As Integer

        objAdvogados = objProcesso.ListarAdvogadosNoProcesso(IDProcessoJ, 1)

        For intCont = 0 To objAdvogados.TbAdvogadoJU.Count - 1
            lstAdvogRequerente.Items.Add(objAdvogados.TbAdvogadoJU(intCont).Nome)
        Next
    End Sub

    Private Sub CarregaDadosAdvogadoRequerido(ByVal IDProcessoJ As Integer)
        Dim objProcesso As New CLSSCPE.ProcessoJudicial
        Dim objAdvogados As New CLSSCPE.DsAdvogadoJU
        Dim intCont As Integer

        objAdvogados = objProcesso.ListarAdvogadosNoProcesso(IDProcessoJ, 2)

        For intCont = 0 To objAdvogados.TbAdvogadoJU.Count - 1
            lstAdvogRequeridos.Items.Add(objAdvogados.TbAdvogadoJU(intCont).Nome)
        Next
    End Sub

    ''' <summary>
    ''' Parties linked with role 2 (the requerido side) are appended by name.
    ''' </summary>
    Private Sub CarregaDadosRequerido(ByVal IDProcessoJ As Integer)
        Dim objProcesso As New CLSSCPE.ProcessoJudicial
        Dim objPartes As New CLSSCPE.DsParteJU
        Dim intCont As Integer

        objPartes = objProcesso.ListarPartesDoProcesso(IDProcessoJ, 2)

        For intCont = 0 To objPartes.TbParteJU.Count - 1
            lstRequerido.Items.Add(objPartes.TbParteJU(intCont).Nome)
        Next
    End Sub

    Private Sub CarregaDadosRequerente(ByVal IDProcessoJ As Integer)
        Dim objProcesso As New CLSSCPE.ProcessoJudicial
        Dim objPartes As New CLSSCPE.DsParteJU
        Dim intCont As Integer

        objPartes = objProcesso.ListarPartesDoProcesso(IDProcessoJ, 1)

        For intCont = 0 To objPartes.TbParteJU.Count - 1
            lstRequerente.Items.Add(objPartes.TbParteJU(intCont).Nome)
        Next

    End Sub

    ''' <summary>
    ''' Copies the first row returned for this prefeitura and ID into the form, so at least one row
    ''' must come back. Every SelectedValue assignment needs the stored text to exist as an item in
    ''' its dropdown.
    ''' </summary>
    Private Sub CarregaDados(ByVal IDProcessoJ As Integer)
        Dim objProcesso As New CLSSCPE.ProcessoJudicial
        Dim objListaProcesso As New CLSSCPE.DsProcessoJJU
        Dim objPrefeitura As New CLSSCPE.Prefeitura
        Dim intIDPrefeitura As Integer
        intIDPrefeitura = objPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
        objListaProcesso = objProcesso.ListarProcessoJudic(intIDPrefeitura, IDProcessoJ)
        txtNumProcesso.Text = objListaProcesso.TbProcessoJJU(0).Numero

        ' Only the distribution date is checked for null. All other columns are assigned directly.
        If objListaProcesso.TbProcessoJJU(0).IsDataDistribuicaoNull Then
            txtDataDistrib.Text = ""
        Else
            txtDataDistrib.Text = objListaProcesso.TbProcessoJJU(0).DataDistribuicao
        End If
        txtQtdadeVolume.Text = objListaProcesso.TbProcessoJJU(0).QtdeVolume
        ' The radios change only when the stored type is exactly PRINCIPAL or APENSO; any other
        ' value leaves them as they were.
        If objListaProcesso.TbProcessoJJU(0).TipoProcesso = "PRINCIPAL" Then
            rbtPrincipal.Checked = True
            rbtApenso.Checked = False
        End If
        If objListaProcesso.TbProcessoJJU(0).TipoProcesso = "APENSO" Then
            rbtApenso.Checked = True
            rbtPrincipal.Checked = False
        End If
        txtNumOrdemControle.Text = objListaProcesso.TbProcessoJJU(0).NumOrdem
        txtData.Text = objListaProcesso.TbProcessoJJU(0).AnoOrdem
        txtNumProcOrigem.Text = objListaProcesso.TbProcessoJJU(0).NumProcessoOrigem
        txtAnoPO.Text = objListaProcesso.TbProcessoJJU(0).AnoProcessoOrigem
        ddlForumComarca.SelectedValue = objListaProcesso.TbProcessoJJU(0).NomeForum
        ' Both boxes are cleared first, so a stored role other than the two known values leaves
        ' both unchecked.
        chkRequerente.Checked = False
        chkRequerido.Checked = False
        If objListaProcesso.TbProcessoJJU(0).PrefeituraComo = "REQUERENTE" Then
            chkRequerente.Checked = True
            chkRequerido.Checked = False
        End If
        If objListaProcesso.TbProcessoJJU(0).PrefeituraComo = "REQUERIDA" Then
            chkRequerido.Checked = True
            chkRequerente.Checked = False
        End If
        txtValor.Text = objListaProcesso.TbProcessoJJU(0).ValorCausa
        ddlClassific.SelectedValue = objListaProcesso.TbProcessoJJU(0).Classificacao
        ddlProc.SelectedValue = objListaProcesso.TbProcessoJJU(0).TemProcAdmin
        txtNumProcAdmin.Text = objListaProcesso.TbProcessoJJU(0).NumProcAdmin
        txtNossoNumero.Text = objListaProcesso.TbProcessoJJU(0).NossoNumero
        ddlTemAnexo.SelectedValue = objListaProcesso.TbProcessoJJU(0).TemAnexos
        txtObs.Text = objListaProcesso.TbProcessoJJU(0).Obs
        txtAnoNovoNumero.Text = objListaProcesso.TbProcessoJJU(0).AnoNovoNumero
        ddlRito.SelectedValue = objListaProcesso.TbProcessoJJU(0).Rito
        ' Origin ID and sector are loaded only for prefeitura 8. The sector is set only when it is
        ' present and not empty.
        If intIDPrefeitura = 8 Then
            txtIDOrigem.Text = objListaProcesso.TbProcessoJJU(0).IDOrigem
            If Not objListaProcesso.TbProcessoJJU(0).IsSetorNull AndAlso objListaProcesso.TbProcessoJJU(0).Setor <> "" Then
                ddlSetor.SelectedValue = objListaProcesso.TbProcessoJJU(0).Setor
            End If
        End If
        ' For prefeitura 3 the classification lists are loaded again and shown before the form is
        ' used.
        If intIDPrefeitura = "3" Then
            ListarClassificacao()
            lblPrefeituraTalrefen.Visible = True
            ddlClassificTalrefen.Visible = True
        End If
        If intIDPrefeitura = 1 Then
            ddlClassificTalrefen.SelectedValue = objListaProcesso.TbProcessoJJU(0).Classificacao1
        End If
    End Sub

    ''' <summary>
    ''' Filter 12 runs without checking for a blank choice, so a blank value searches for an empty
    ''' classification.
    ''' </summary>
    Private Sub Linkbutton32_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton32.Click
        lblFiltro.Text = "12"
        PopulaDataGridProcesso()
        Label1.Text = ""
    End Sub

    ''' <summary>
    ''' DataGrid raises ItemCommand for every row button. Only the custom commands "VER" (audit
    ''' history page) and "EXTRATO" (progress report in a popup) are handled here.
    ''' </summary>
    Private Sub GridProcessos_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridProcessos.ItemCommand
        If e.CommandName = "VER" Then
            Dim objCriptografia As New CLSSCPE.Criptografia

            Response.Redirect("AuditoriaProcJudicial.aspx?iduser=" + objCriptografia.CriptografarURL(lblIDUsuario.Text, "<CHAVE_CRIPTOGRAFIA>") + "&idproc=" + objCriptografia.CriptografarURL(e.Item.Cells(0).Text, "<CHAVE_CRIPTOGRAFIA>"))
        End If
        If e.CommandName = "EXTRATO" Then
            Dim objCriptografia As New CLSSCPE.Criptografia
            Dim scriptstring As String
            scriptstring = "<script> window.open('../Consultas/AndamentoJudicial.aspx?idprocesso=" + objCriptografia.CriptografarURL(e.Item.Cells(0).Text, "<CHAVE_CRIPTOGRAFIA>")
            scriptstring += "&iduser=" + objCriptografia.CriptografarURL(lblIDUsuario.Text, "<CHAVE_CRIPTOGRAFIA>")
            scriptstring += "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
            Response.Write(scriptstring)
        End If
    End Sub

    ''' <summary>
    ''' For every row other than header and footer, the first control in cell 12 is treated as the
    ''' delete link. If the user answers No to the confirm prompt, the browser does not post back,
    ''' so DeleteCommand never fires.
    ''' </summary>
    Private Sub GridProcessos_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridItemEventArgs) Handles GridProcessos.ItemDataBound
        If e.Item.ItemType <> ListItemType.Header And e.Item.ItemType <> ListItemType.Footer Then
            Dim lkbExcluir As LinkButton = DirectCast(e.Item.Cells(12).Controls(0), LinkButton)
            lkbExcluir.Attributes("onclick") = "javascript:return confirm('Tem certeza que deseja excluir o processo judicial?')"
        End If
    End Sub

    ''' <summary>
    ''' Removes single quotes from the typed subject before listing matches. An empty box shows its
    ''' message in Label1, while the party searches use lblMsg.
    ''' </summary>
    Protected Sub Linkbutton33_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Linkbutton33.Click
        If txtAssuntoPesquisado.Text <> "" Then
            txtAssuntoPesquisado.Text = Replace(txtAssuntoPesquisado.Text, "'", "")
            ListarAssuntos()
        Else
            Label1.Text = "Favor digite parte do assunto."
        End If
    End Sub

    ''' <summary>
    ''' Clearing the chosen subject makes the next insert stop at the subject check.
    ''' </summary>
    Protected Sub lkbRetirarAssunto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkbRetirarAssunto.Click
        lblAssuntoSelecionado.Text = ""
    End Sub

    ''' <summary>
    ''' The clicked subject's text becomes the subject sent with the insert.
    ''' </summary>
    Protected Sub lstAssunto_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstAssunto.SelectedIndexChanged
        If lstAssunto.Items.Count > 0 Then
            lblMsg.Text = ""
            lblAssuntoSelecionado.Text = lstAssunto.SelectedValue
        Else
            lblMsg.Text = "Favor pesquise o assunto e clique no nome para adicionar"
        End If
    End Sub
End Class
