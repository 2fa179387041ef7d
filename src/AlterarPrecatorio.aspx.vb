Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.OleDb

''' <summary>
''' Lets a user edit one existing precatório record belonging to their prefeitura, whose id arrives
''' encrypted in the query string. On the first request Page_Load keeps the user id and the
''' decrypted record id in two labels, fills the lookup lists and then loads the record, its linked
''' parties and its installments into the form. Later postbacks read both ids back from those
''' labels. Saving the main record rewrites its fields and replaces all of its party links at once.
''' Adding or deleting installments calls the backend straight away and rebinds the grid.
''' </summary>
Public Class AlterarPrecatorio
    Inherits System.Web.UI.Page

#Region " VB.NET Web Form Designer Generated Code "

    'This call is required by the VB.NET Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Protected WithEvents lblMsg As System.Web.UI.WebControls.Label
    Protected WithEvents txtNumOrdem As System.Web.UI.WebControls.TextBox
    Protected WithEvents RequiredFieldValidator1 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents txtNumOrdemTrib As System.Web.UI.WebControls.TextBox
    Protected WithEvents Requiredfieldvalidator2 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents txtAnoOrdemTrib As System.Web.UI.WebControls.TextBox
    Protected WithEvents Requiredfieldvalidator3 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents txtNumExecucao As System.Web.UI.WebControls.TextBox
    Protected WithEvents Requiredfieldvalidator4 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents txtAnoExec As System.Web.UI.WebControls.TextBox
    Protected WithEvents Requiredfieldvalidator5 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents txtNumProcJudicial As System.Web.UI.WebControls.TextBox
    Protected WithEvents Requiredfieldvalidator6 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents txtAnoProcJudic As System.Web.UI.WebControls.TextBox
    Protected WithEvents Requiredfieldvalidator13 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents txtNumOrdemProcJudicial As System.Web.UI.WebControls.TextBox
    Protected WithEvents Requiredfieldvalidator7 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents txtAnoOrdemProcJudic As System.Web.UI.WebControls.TextBox
    Protected WithEvents Requiredfieldvalidator14 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents txtNumProcAdmin As System.Web.UI.WebControls.TextBox
    Protected WithEvents Requiredfieldvalidator8 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents txtAnoProcAdmin As System.Web.UI.WebControls.TextBox
    Protected WithEvents Requiredfieldvalidator15 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents ddlPartes As System.Web.UI.WebControls.DropDownList
    Protected WithEvents lkbAdicionarRequerente As System.Web.UI.WebControls.LinkButton
    Protected WithEvents lkbRetirarRequerente As System.Web.UI.WebControls.LinkButton
    ''' <summary>
    ''' Holds the names of the parties to link on save; each item's value is the party name as
    ''' shown, which the save handler cuts at its first "-".
    ''' </summary>
    Protected WithEvents lstinteressado As System.Web.UI.WebControls.ListBox
    Protected WithEvents txtObs As System.Web.UI.WebControls.TextBox
    Protected WithEvents Requiredfieldvalidator12 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents txtValorCondenacao As System.Web.UI.WebControls.TextBox
    Protected WithEvents Requiredfieldvalidator9 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents txtValorRequisitado As System.Web.UI.WebControls.TextBox
    Protected WithEvents Requiredfieldvalidator10 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents txtValorAtualizado As System.Web.UI.WebControls.TextBox
    Protected WithEvents Requiredfieldvalidator11 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents txtData As System.Web.UI.WebControls.TextBox
    Protected WithEvents Requiredfieldvalidator16 As System.Web.UI.WebControls.RequiredFieldValidator
    ''' <summary>
    ''' Installment grid; the delete handler reads the installment id from cell 0, and the
    ''' data-bound handler expects a link button as the first control of cell 7.
    ''' </summary>
    Protected WithEvents DgItensServicos As System.Web.UI.WebControls.DataGrid
    Protected WithEvents ImageButton1 As System.Web.UI.WebControls.ImageButton
    Protected WithEvents ImageButton2 As System.Web.UI.WebControls.ImageButton
    Protected WithEvents ValidationSummary1 As System.Web.UI.WebControls.ValidationSummary
    ''' <summary>
    ''' Holds the session user id, set once on the first request; every handler converts it back to
    ''' an integer.
    ''' </summary>
    Protected WithEvents lblIDUsuario As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Only LimpaLista writes this, setting it to "1".
    ''' </summary>
    Protected WithEvents lblNumItens As System.Web.UI.WebControls.Label
    Protected WithEvents lblTentativa As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Holds the decrypted record id that every backend call here is keyed on, so it must contain
    ''' integer text.
    ''' </summary>
    Protected WithEvents lblIDPrecatorio As System.Web.UI.WebControls.Label
    Protected WithEvents lkbExcluirTodos As System.Web.UI.WebControls.LinkButton
    Protected WithEvents txtAnoPag As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtValorPago As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtDataPgto As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtValorDep As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtNumDocto As System.Web.UI.WebControls.TextBox
    Protected WithEvents lkbIncluir As System.Web.UI.WebControls.LinkButton
    Protected WithEvents txtNumParc As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtAssunto As System.Web.UI.WebControls.TextBox
    Protected WithEvents Requiredfieldvalidator17 As System.Web.UI.WebControls.RequiredFieldValidator
    ''' <summary>
    ''' ddlM1, ddlM2 and ddlM3 hold the currency types for the condemnation, requested and
    ''' updated-due values.
    ''' </summary>
    Protected WithEvents ddlM1 As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlM2 As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlM3 As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlQuitado As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlNatureza As System.Web.UI.WebControls.DropDownList

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the VB.NET Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        ' Everything below runs only on the first request, because the labels, list items and
        ' client attributes set here are carried across postbacks.
        If Not IsPostBack Then
            If Not Session("User") Is Nothing Then
                Dim objCrip As New CLSSCPE.Criptografia
                lblIDUsuario.Text = CStr(Session("User"))
                ' The decrypted text must parse as an integer, because CarregaDados, the grid and
                ' every handler apply Convert.ToInt32 to it.
                lblIDPrecatorio.Text = objCrip.DescriptografarURL(Request.QueryString("idprocesso").ToString, "URL_KEY_PLACEHOLDER")
                ' The lists must be bound before CarregaDados, which sets SelectedValue on them; a
                ' value missing from a list's items makes that assignment throw.
                ListarPartes()
                PopulaComboMoeda()
                ' These attributes attach client-side key filters, date masks and money
                ' formatters; the script functions they call must come from the page markup.
                txtNumOrdem.Attributes.Add("onkeypress", "return ValidaCampoNumerico(event);")
                txtNumOrdemProcJudicial.Attributes.Add("onkeypress", "return ValidaCampoNumerico(event);")
                txtNumExecucao.Attributes.Add("onkeypress", "return ValidaCampoNumerico(event);")
                txtNumOrdemTrib.Attributes.Add("onkeypress", "return ValidaCampoNumerico(event);")
                txtAnoOrdemTrib.Attributes.Add("onkeypress", "return ValidaCampoNumerico(event);")
                txtAnoExec.Attributes.Add("onkeypress", "return ValidaCampoNumerico(event);")
                txtNumProcJudicial.Attributes.Add("onkeypress", "return ValidaCampoNumerico(event);")
                txtNumProcAdmin.Attributes.Add("onkeypress", "return ValidaCampoNumerico(event);")
                txtAnoOrdemProcJudic.Attributes.Add("onkeypress", "return ValidaCampoNumerico(event);")
                txtAnoProcAdmin.Attributes.Add("onkeypress", "return ValidaCampoNumerico(event);")
                txtAnoProcJudic.Attributes.Add("onkeypress", "return ValidaCampoNumerico(event);")
                txtAnoPag.Attributes.Add("onkeypress", "return ValidaCampoNumerico(event);")
                txtData.Attributes.Add("OnKeyPress", "formatar(this, '##/##/####')")
                txtDataPgto.Attributes.Add("OnKeyPress", "formatar(this, '##/##/####')")
                txtValorCondenacao.Attributes.Add("onBlur", "formataValorMonetario(this,'2');")
                txtValorAtualizado.Attributes.Add("onBlur", "formataValorMonetario(this,'2');")
                txtValorRequisitado.Attributes.Add("onBlur", "formataValorMonetario(this,'2');")
                txtValorDep.Attributes.Add("onBlur", "formataValorMonetario(this,'2');")
                txtValorPago.Attributes.Add("onBlur", "formataValorMonetario(this,'2');")
                ' If Confirmar returns false, the browser cancels the click and the delete-all
                ' postback never happens.
                lkbExcluirTodos.Attributes.Add("onclick", "return Confirmar()")
                txtNumParc.Attributes.Add("onkeypress", "return ValidaCampoNumerico(event);")
                CarregaDados()
            Else
                ' On a first request with no session, the controls are removed and a message is
                ' written, but the request is not ended, so the empty page still renders.
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

    ''' <summary>
    ''' A single currency dataset is bound to all three currency lists.
    ''' </summary>
    Private Sub PopulaComboMoeda()

        Dim objProcessoJU As New CLSSCPE.ProcessoPrecatorio
        Dim dsProcessoJU As New CLSSCPE.DsMoedaJU

        dsProcessoJU = objProcessoJU.ListarMoedas()

        Me.ddlM1.DataSource = dsProcessoJU
        Me.ddlM2.DataSource = dsProcessoJU
        Me.ddlM3.DataSource = dsProcessoJU

        ' Only DataTextField is set, so each item's value equals its TipoMoeda text; the stored
        ' currency codes have to match that text exactly for CarregaDados to select them.
        Me.ddlM1.DataTextField = "TipoMoeda"
        Me.ddlM2.DataTextField = "TipoMoeda"
        Me.ddlM3.DataTextField = "TipoMoeda"

        Me.ddlM1.DataBind()
        Me.ddlM2.DataBind()
        Me.ddlM3.DataBind()


    End Sub

    ''' <summary>
    ''' Fills the form from the record's first row, then loads its linked parties and installments.
    ''' If the query returns no row, indexing row 0 throws.
    ''' </summary>
    Private Sub CarregaDados()

        Dim intCont As Integer
        Dim intIDPrefeitura As Integer
        Dim objPref As New CLSSCPE.Prefeitura
        Dim dsProcessoJU As CLSSCPE.DsProcessoPrecatorioJU
        Dim dsParte As CLSSCPE.DsParteJU
        Dim objParte As CLSSCPE.Parte

        ' The prefeitura is derived from the user, so both the record lookup and the party lookup
        ' only see data for the user's own prefeitura.
        intIDPrefeitura = objPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
        Dim objProcesso As New CLSSCPE.ProcessoPrecatorio
        dsProcessoJU = New CLSSCPE.DsProcessoPrecatorioJU

        dsProcessoJU = objProcesso.ListarProcessoPrecatorio(intIDPrefeitura, Convert.ToInt32(lblIDPrecatorio.Text))

        Me.txtNumOrdem.Text = dsProcessoJU.TbPrecatorioJU(0).NumOrdem
        Me.txtNumOrdemTrib.Text = dsProcessoJU.TbPrecatorioJU(0).NumOrdemTribunal
        Me.txtNumExecucao.Text = dsProcessoJU.TbPrecatorioJU(0).NumExecucao
        Me.txtNumProcJudicial.Text = dsProcessoJU.TbPrecatorioJU(0).NumProcJudicial
        Me.txtNumOrdemProcJudicial.Text = dsProcessoJU.TbPrecatorioJU(0).NumOrdemProcJudicial
        Me.txtNumProcAdmin.Text = dsProcessoJU.TbPrecatorioJU(0).NumProcAdmin
        ' ddlNatureza is not bound here, so its items must already exist and include the stored
        ' Natureza value, or the assignment throws.
        Me.ddlNatureza.SelectedValue = dsProcessoJU.TbPrecatorioJU(0).Natureza

        Me.txtAnoOrdemTrib.Text = dsProcessoJU.TbPrecatorioJU(0).AnoOrdemTribunal
        Me.txtAnoExec.Text = dsProcessoJU.TbPrecatorioJU(0).AnoExecucao
        Me.txtAnoProcJudic.Text = dsProcessoJU.TbPrecatorioJU(0).AnoProcJudicial
        Me.txtAnoOrdemProcJudic.Text = dsProcessoJU.TbPrecatorioJU(0).AnoOrdemProcJudicial
        Me.txtAnoProcAdmin.Text = dsProcessoJU.TbPrecatorioJU(0).AnoProcAdmin

        Me.txtObs.Text = dsProcessoJU.TbPrecatorioJU(0).Obs

        Me.txtValorCondenacao.Text = dsProcessoJU.TbPrecatorioJU(0).ValorCondenacao
        Me.txtValorRequisitado.Text = dsProcessoJU.TbPrecatorioJU(0).ValorRequisitado
        Me.txtValorAtualizado.Text = dsProcessoJU.TbPrecatorioJU(0).ValorDevidoAtualizado

        Me.txtData.Text = dsProcessoJU.TbPrecatorioJU(0).DataValorAtualizado


        Me.txtAssunto.Text = dsProcessoJU.TbPrecatorioJU(0).Assunto

        Me.ddlM1.SelectedValue = dsProcessoJU.TbPrecatorioJU(0).TipoMoedaCond
        Me.ddlM2.SelectedValue = dsProcessoJU.TbPrecatorioJU(0).TipoMoedaReq
        Me.ddlM3.SelectedValue = dsProcessoJU.TbPrecatorioJU(0).TipoMoedaDev
        ' ddlQuitado also keeps its items outside this code, so the stored Quitado value must be
        ' one of them.
        Me.ddlQuitado.SelectedValue = dsProcessoJU.TbPrecatorioJU(0).Quitado


        objParte = New CLSSCPE.Parte
        dsParte = New CLSSCPE.DsParteJU

        dsParte = objParte.ListarPartesPorProcessoPrecatorio(intIDPrefeitura, Convert.ToInt32(lblIDPrecatorio.Text))

        ' Each linked party is added by name, so the item's text and value are both the name,
        ' which is the form the save handler resolves back to an id.
        For intCont = 0 To dsParte.TbParteJU.Count - 1
            lstinteressado.Items.Add(dsParte.TbParteJU(intCont).Nome)
        Next

        ' The installment grid is filled last, from its own query keyed only on the record id.
        PopulaDatagridParcela()
    End Sub


    ''' <summary>
    ''' Rebinds the installment grid from the backend. Callers use it after each insert or delete so
    ''' the grid matches the stored rows.
    ''' </summary>
    Private Sub PopulaDatagridParcela()
        Dim objParcela As New CLSSCPE.ProcessoPrecatorio
        Dim dsParcela As New CLSSCPE.DsParcelaPrecatorioJU
        dsParcela = objParcela.ListarParcelasPrecatorio(Convert.ToInt32(lblIDPrecatorio.Text))
        DgItensServicos.DataSource = dsParcela
        ' DataMember picks the installment table inside the typed dataset, since a DataSet can
        ' hold several tables.
        DgItensServicos.DataMember = "TbParcelaPrecatorioJU"
        DgItensServicos.DataBind()
    End Sub

    ''' <summary>
    ''' Fills the party picker with the prefeitura's parties. The value 0 is passed as the second
    ''' lookup argument.
    ''' </summary>
    Private Sub ListarPartes()

        Dim intIDPrefeitura As Integer
        Dim objParte As New CLSSCPE.Parte
        Dim dsParte As New CLSSCPE.DsParteJU
        Dim objPref As New CLSSCPE.Prefeitura

        intIDPrefeitura = objPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
        dsParte = objParte.ListarParte(intIDPrefeitura, 0)
        Me.ddlPartes.DataSource = dsParte
        Me.ddlPartes.DataTextField = "Nome"
        Me.ddlPartes.DataBind()
        ' A blank item is appended and selected, so an empty SelectedValue means nothing is
        ' chosen; lkbAdicionarRequerente tests for exactly that.
        Me.ddlPartes.Items.Add("")
        Me.ddlPartes.SelectedValue = ""
    End Sub

    ''' <summary>
    ''' Saves the edited record. The checks run in order (parties, nature, date, values), and only
    ''' the first failing one sets lblMsg.
    ''' </summary>
    Private Sub ImageButton1_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton1.Click
        Dim intCont As Integer
        If lstinteressado.Items.Count > 0 Then
            If Me.ddlNatureza.SelectedValue <> "" Then
                If IsDate(txtData.Text) Then
                    ' The five year fields are not checked here. Convert.ToInt32 below throws
                    ' FormatException if any of them is empty or not an integer.
                    If IsNumeric(txtValorAtualizado.Text) And IsNumeric(txtValorCondenacao.Text) And IsNumeric(txtValorRequisitado.Text) Then
                        Dim objParte As New CLSSCPE.Parte
                        Dim objAuditoria As New CLSSCPE.Auditoria
                        Dim objPrecatorioJU As CLSSCPE.ProcessoPrecatorio
                        Dim objPref As New CLSSCPE.Prefeitura
                        Dim intIDPrefeitura As Integer
                        Dim usu As Integer
                        Dim assuntoJU As String
                        Dim dataValor As String
                        Dim auxNome As String
                        Dim auxPos As Integer
                        Dim idParte As Integer
                        Dim idPrecatorio As Integer
                        Dim TipoMoedaCond As String
                        Dim TipoMoedaReq As String
                        Dim TipoMoedaDev As String
                        Dim strQuitado As String

                        intIDPrefeitura = objPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
                        usu = Convert.ToInt32(lblIDUsuario.Text)
                        Dim strNumOrdem As String = txtNumOrdem.Text
                        Dim strNumOrdemTrib As String = txtNumOrdemTrib.Text
                        Dim strNumExec As String = txtNumExecucao.Text
                        Dim strNumProcJudici As String = txtNumProcJudicial.Text
                        Dim anoOrdemTrib As Integer = Convert.ToInt32(txtAnoOrdemTrib.Text)
                        Dim AnoExec As Integer = Convert.ToInt32(txtAnoExec.Text)
                        Dim AnoProcJudicial As Integer = Convert.ToInt32(txtAnoProcJudic.Text)
                        Dim ANoOrdemProcJudic As Integer = Convert.ToInt32(txtAnoOrdemProcJudic.Text)
                        Dim AnoProcAdmin As Integer = Convert.ToInt32(txtAnoProcAdmin.Text)
                        Dim strNumOrdemProcJudicial As String = txtNumOrdemProcJudicial.Text
                        Dim strNumProcAdmin As String = txtNumProcAdmin.Text
                        Dim strNatureza As String = Me.ddlNatureza.SelectedValue
                        ' Only the observation text is upper-cased before it is stored.
                        Dim obs As String = txtObs.Text.ToUpper
                        Dim valorCondenado As Double = Convert.ToDouble(txtValorCondenacao.Text)
                        Dim valorRequisitado As Double = Convert.ToDouble(txtValorRequisitado.Text)
                        Dim valorAtualizado As Double = Convert.ToDouble(txtValorAtualizado.Text)
                        dataValor = txtData.Text

                        idPrecatorio = Convert.ToInt32(lblIDPrecatorio.Text)
                        assuntoJU = Me.txtAssunto.Text
                        TipoMoedaCond = Me.ddlM1.SelectedValue
                        TipoMoedaReq = Me.ddlM2.SelectedValue
                        TipoMoedaDev = Me.ddlM3.SelectedValue
                        strQuitado = Me.ddlQuitado.SelectedValue
                        objPrecatorioJU = New CLSSCPE.ProcessoPrecatorio

                        ' The argument order must match the backend method's parameters exactly.
                        ' Ids, years and amounts go as numbers, and the date and currency fields
                        ' go as text.
                        objPrecatorioJU.AlterarProcessoPrecatorio(idPrecatorio, strNumOrdem, strNatureza, strNumOrdemTrib, anoOrdemTrib, strNumExec, AnoExec, strNumProcJudici, AnoProcJudicial, strNumOrdemProcJudicial, ANoOrdemProcJudic, strNumProcAdmin, AnoProcAdmin, obs, valorCondenado, valorRequisitado, valorAtualizado, dataValor, assuntoJU, TipoMoedaCond, TipoMoedaReq, TipoMoedaDev, strQuitado)

                        ' All existing party links are removed first and then rebuilt from the
                        ' list. Running the inserts without this delete would duplicate the links
                        ' that were already there.
                        objPrecatorioJU.ExcluirInteressadoProcesso(idPrecatorio)

                        If lstinteressado.Items.Count > 0 Then
                            For intCont = 0 To lstinteressado.Items.Count - 1
                                ' The name is cut at the first hyphen. For "ABC-12", InStr returns
                                ' 4, so Left takes 3 characters and gives "ABC". A value without a
                                ' hyphen is used whole.
                                auxPos = InStr(lstinteressado.Items(intCont).Value, "-")
                                If auxPos > 0 Then
                                    auxNome = Left(lstinteressado.Items(intCont).Value, auxPos - 1)
                                Else
                                    auxNome = lstinteressado.Items(intCont).Value
                                End If
                                ' The party id is looked up by name within the user's prefeitura,
                                ' since the list keeps only names.
                                idParte = objParte.PegaIDParte(auxNome, intIDPrefeitura)
                                objPrecatorioJU.IncluirInteressadoProcesso(idPrecatorio, idParte)
                            Next
                        End If

                        Me.lblMsg.Text = "Precatório alterado com sucesso."
                        ' The audit text reads txtNumOrdem and ddlNatureza, so it has to be built
                        ' before the fields are cleared below.
                        objAuditoria.RegistrarAcaoEfetuada(intIDPrefeitura, "USUÁRIO ALTEROU DADOS DO PRECATÓRIO N° " & Me.txtNumOrdem.Text & " DE NATUREZA " & Me.ddlNatureza.SelectedValue, usu)
                        ' After a successful save the form is emptied, including the party list.
                        ' Saving again without reloading the page then fails the first check.
                        Me.txtNumOrdem.Text = ""
                        Me.txtNumOrdemProcJudicial.Text = ""
                        Me.txtNumExecucao.Text = ""
                        Me.txtNumOrdemTrib.Text = ""
                        Me.txtAnoOrdemTrib.Text = ""
                        Me.txtAnoExec.Text = ""
                        Me.txtNumProcJudicial.Text = ""
                        Me.txtNumProcAdmin.Text = ""
                        Me.txtAnoOrdemProcJudic.Text = ""
                        Me.txtAnoProcAdmin.Text = ""
                        Me.txtAnoProcJudic.Text = ""
                        Me.txtData.Text = ""
                        Me.txtObs.Text = ""
                        Me.txtValorAtualizado.Text = ""
                        Me.txtValorCondenacao.Text = ""
                        Me.txtValorRequisitado.Text = ""
                        Me.lstinteressado.Items.Clear()
                        Me.txtAssunto.Text = ""
                        LimpaLista()
                    Else
                        lblMsg.Text = "Favor preencha os campos de valores corretamente."
                    End If
                Else
                    lblMsg.Text = "Favor preencha o campo Data corretamente."
                End If
            Else
                lblMsg.Text = "Favor selecione a Natureza."
            End If
        Else
            lblMsg.Text = "Favor adicione ao menos um Credor/Parte/Interessado."
        End If
    End Sub

    ''' <summary>
    ''' Returns to the list page, passing the user id encrypted with the same fixed key string used
    ''' for decryption in Page_Load.
    ''' </summary>
    Private Sub ImageButton2_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
        Dim obj As New CLSSCPE.Criptografia
        Response.Redirect("Precatorio.aspx?iduser=" & obj.CriptografarURL(Me.lblIDUsuario.Text, "URL_KEY_PLACEHOLDER"))
    End Sub

    ''' <summary>
    ''' Deletes one installment, identified by the record id plus the integer in cell 0 of the
    ''' clicked row, then reloads the grid.
    ''' </summary>
    Private Sub DgItensServicos_DeleteCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DgItensServicos.DeleteCommand
        Dim objParcela As New CLSSCPE.ProcessoPrecatorio
        objParcela.ExcluirParcelaProcessoPrecatorio(Convert.ToInt32(lblIDPrecatorio.Text), Convert.ToInt32(e.Item.Cells(0).Text))
        PopulaDatagridParcela()
    End Sub

    ''' <summary>
    ''' Adds a browser confirmation to each data row's delete link, naming the installment by the
    ''' row's "Item" field.
    ''' </summary>
    Private Sub DgItensServicos_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridItemEventArgs) Handles DgItensServicos.ItemDataBound
        ' Header and footer rows have no bound data item, so they are skipped before
        ' DataBinder.Eval is called.
        If Not e.Item.ItemType = ListItemType.Header And Not e.Item.ItemType = ListItemType.Footer Then
            Dim lk As LinkButton = e.Item.Cells(7).Controls(0)
            lk.Attributes("onclick") = "javascript:return confirm('Tem certeza que deseja excluir a parcela : " & DataBinder.Eval(e.Item.DataItem, "Item") & "?')"
        End If
    End Sub

    ''' <summary>
    ''' Checks the installment's paid value, payment date and deposit value together and collects
    ''' every failing field. For example, bad text in both money fields with a valid date gives
    ''' "Valor Pago Valor Depósito " in the message. It clears lblMsg when all three pass.
    ''' </summary>
    Public Function Validacampos() As Boolean
        'Valida campos
        Dim Cont As Boolean = True
        Dim str As String = ""

        If Not IsNumeric(Me.txtValorPago.Text) Then
            Cont = False
            str = "Valor Pago "
        End If
        If Not IsDate(Me.txtDataPgto.Text) Then
            Cont = False
            str = str & "Data Pgto. "
        End If
        If Not IsNumeric(Me.txtValorDep.Text) Then
            Cont = False
            str = str & "Valor Depósito "
        End If
        If Cont = False Then
            Me.lblMsg.Text = "Favor preencha o(s) campo(s) " & str & " corretamente."
        Else
            Me.lblMsg.Text = ""
        End If
        ' Assigning to the function name sets the return value: True only when none of the three
        ' checks failed.
        Validacampos = Cont
    End Function

    ''' <summary>
    ''' Adds an installment. The six fields must all be non-empty before the format checks in
    ''' Validacampos run.
    ''' </summary>
    Private Sub lkbIncluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkbIncluir.Click
        If Me.txtNumParc.Text <> "" And Me.txtAnoPag.Text <> "" And Me.txtValorPago.Text <> "" And Me.txtDataPgto.Text <> "" And Me.txtValorDep.Text <> "" And Me.txtNumDocto.Text <> "" Then
            Dim objProc As New CLSSCPE.ProcessoPrecatorio
            If Validacampos() = True Then

                ' Installment number and payment year go through Convert.ToInt32 without a format
                ' check here. They rely on the client key filter, so non-integer text throws.
                objProc.IncluirParcelaProcessoPrecatorio(Convert.ToInt32(lblIDPrecatorio.Text), Convert.ToInt32(Me.txtNumParc.Text), Convert.ToInt32(Me.txtAnoPag.Text), Convert.ToDouble(Me.txtValorPago.Text), Me.txtDataPgto.Text, Convert.ToDouble(Me.txtValorDep.Text), Me.txtNumDocto.Text)

                ' The inputs are cleared only after a successful insert, so a rejected entry stays
                ' in place for correction.
                Me.txtAnoPag.Text = ""
                Me.txtValorPago.Text = ""
                Me.txtDataPgto.Text = ""
                Me.txtValorDep.Text = ""
                Me.txtNumDocto.Text = ""
                Me.txtNumParc.Text = ""
                PopulaDatagridParcela()
            End If
        Else
            Me.lblMsg.Text = "Favor preencha os 5 campos referente a(s) parcela(s)"
        End If
    End Sub

    ''' <summary>
    ''' No data source is assigned in this request, so DataBind leaves the grid with no rows after a
    ''' save. lblNumItens is reset to "1".
    ''' </summary>
    Private Sub LimpaLista()
        Me.DgItensServicos.DataBind()
        Me.lblNumItens.Text = "1"
    End Sub

    Private Sub lkbAdicionarRequerente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkbAdicionarRequerente.Click
        If Me.ddlPartes.SelectedValue <> "" Then
            ' The selected value is the party name, since ddlPartes has no DataValueField. Nothing
            ' stops the same name from being added twice.
            Me.lstinteressado.Items.Add(Me.ddlPartes.SelectedValue)
        Else
            Me.lblMsg.Text = "Favor selecione o(s) Interessado(s)"
        End If
    End Sub

    Private Sub lkbRetirarRequerente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkbRetirarRequerente.Click
        ' SelectedItem is the first selected entry, so only one item is removed per click.
        lstinteressado.Items.Remove(lstinteressado.SelectedItem)
    End Sub

    ''' <summary>
    ''' Deletes every installment of the record once the client confirmation attached in Page_Load
    ''' passes, then reloads the now empty grid.
    ''' </summary>
    Private Sub lkbExcluirTodos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkbExcluirTodos.Click
        Dim objProc As New CLSSCPE.ProcessoPrecatorio
        objProc.ExcluirTodasParcelasProcessoPrecatorio(Convert.ToInt32(lblIDPrecatorio.Text))
        PopulaDatagridParcela()

    End Sub
End Class
