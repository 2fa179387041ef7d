' Code-behind for a web form that registers precatório processes for the municipality tied to the
' logged-in user, lists the ones already registered, and opens related pages. Before saving, the
' user builds two things. One is a list of interested parties, found by name in one list box and
' moved into another. The other is a grid of payment parcels, kept in Session between postbacks.
' Saving checks the form and inserts the process through CLSSCPE.ProcessoPrecatorio. It then
' inserts each party and each parcel row against the returned key, records an audit entry and
' clears the form. The user ID is copied from Session into lblIDUsuario on the first request, and
' the listing, search and save paths resolve the municipality from it.
Imports System.Web.UI.WebControls
Imports System.Web.UI

Public Class Precatorio
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'Esta chamada é exigida pelo Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Protected WithEvents ImageButton1 As System.Web.UI.WebControls.ImageButton
    Protected WithEvents ImageButton2 As System.Web.UI.WebControls.ImageButton
    Protected WithEvents ValidationSummary1 As System.Web.UI.WebControls.ValidationSummary
    ''' <summary>
    ''' Holds the logged-in user's ID, copied from Session("User") only on the first request; later
    ''' postbacks read it back from this label, and Convert.ToInt32 turns it into the numeric ID
    ''' wherever one is needed.
    ''' </summary>
    Protected WithEvents lblIDUsuario As System.Web.UI.WebControls.Label
    Protected WithEvents lblMsg As System.Web.UI.WebControls.Label
    Protected WithEvents RequiredFieldValidator1 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents lstinteressado As System.Web.UI.WebControls.ListBox
    Protected WithEvents txtObs As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtNumOrdem As System.Web.UI.WebControls.TextBox
    Protected WithEvents ddlNatureza As System.Web.UI.WebControls.DropDownList
    Protected WithEvents txtNumOrdemTrib As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtAnoOrdemTrib As System.Web.UI.WebControls.TextBox
    Protected WithEvents Requiredfieldvalidator2 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents Requiredfieldvalidator3 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents txtNumExecucao As System.Web.UI.WebControls.TextBox
    Protected WithEvents Requiredfieldvalidator4 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents txtAnoExec As System.Web.UI.WebControls.TextBox
    Protected WithEvents Requiredfieldvalidator5 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents lkbRetirarRequerente As System.Web.UI.WebControls.LinkButton
    Protected WithEvents txtValorCondenacao As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtValorRequisitado As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtValorAtualizado As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtNumProcJudicial As System.Web.UI.WebControls.TextBox
    Protected WithEvents Requiredfieldvalidator6 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents Requiredfieldvalidator7 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents Requiredfieldvalidator8 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents txtNumOrdemProcJudicial As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtNumProcAdmin As System.Web.UI.WebControls.TextBox
    Protected WithEvents Requiredfieldvalidator9 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents Requiredfieldvalidator10 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents Requiredfieldvalidator11 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents Requiredfieldvalidator12 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents txtAnoProcJudic As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtAnoOrdemProcJudic As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtAnoProcAdmin As System.Web.UI.WebControls.TextBox
    Protected WithEvents Requiredfieldvalidator13 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents Requiredfieldvalidator14 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents Requiredfieldvalidator15 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents txtData As System.Web.UI.WebControls.TextBox
    Protected WithEvents Requiredfieldvalidator16 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents GridProcessos As System.Web.UI.WebControls.DataGrid
    Protected WithEvents txtPesquisa As System.Web.UI.WebControls.TextBox
    Protected WithEvents lkbPesquisar As System.Web.UI.WebControls.LinkButton
    Protected WithEvents Label1 As System.Web.UI.WebControls.Label
    Protected WithEvents DgItensServicos As System.Web.UI.WebControls.DataGrid
    ''' <summary>
    ''' Counter of the next parcel row, kept as text; the value "1" tells CarregaGrid to start a new
    ''' parcel table, and LimpaLista puts it back to "1".
    ''' </summary>
    Protected WithEvents lblNumItens As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Its text is the Session key under which CarregaGrid stores and reloads the parcel DataSet,
    ''' so it has to keep the same value across the postbacks that add parcels.
    ''' </summary>
    Protected WithEvents lblTentativa As System.Web.UI.WebControls.Label
    Protected WithEvents txtAnoPag As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtValorPago As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtDataPgto As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtValorDep As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtNumDocto As System.Web.UI.WebControls.TextBox
    Protected WithEvents lkbIncluir As System.Web.UI.WebControls.LinkButton
    Protected WithEvents txtNumParc As System.Web.UI.WebControls.TextBox
    Protected WithEvents LinkButton1 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents txtAssunto As System.Web.UI.WebControls.TextBox
    Protected WithEvents Requiredfieldvalidator17 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents ddlM1 As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlM2 As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlM3 As System.Web.UI.WebControls.DropDownList
    Protected WithEvents txtPartePesquisada As System.Web.UI.WebControls.TextBox
    Protected WithEvents Linkbutton10 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents lstPesquisados As System.Web.UI.WebControls.ListBox
    Protected WithEvents ddlQuitado As System.Web.UI.WebControls.DropDownList
    Protected WithEvents lblTotal As System.Web.UI.WebControls.Label

    'A declaração a seguir é exigida pelo Web Form Designer.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: Esta chamada de método é exigida pelo Web Form Designer
        'Não a modifique usando o editor de códigos.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Page fields filled by CarregaGrid; a new page instance serves each request, so the parcel
    ''' rows outlive a postback only through the Session entry.
    ''' </summary>
    Dim DsItens As DataSet
    Dim TbItens As DataTable

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' On a postback with no session the control tree is emptied and Response.End stops the
        ' request, so no event handler below runs without a user ID.
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        ' Set-up runs only on the first request: binding the process grid and currency lists,
        ' attaching client-side handlers, and showing the registered total.
        If Not IsPostBack Then
            If Not Session("User") Is Nothing Then
                lblIDUsuario.Text = Session("User")
                PopulaDataGridProcesso()
                PopulaComboMoeda()

                ' Returning ValidaCampoNumerico's result from the keypress handler lets the
                ' browser drop a keystroke the function rejects.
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
                ' Date boxes get a typing mask of two digits, two digits and four digits separated
                ' by slashes.
                txtData.Attributes.Add("OnKeyPress", "formatar(this, '##/##/####')")
                txtDataPgto.Attributes.Add("OnKeyPress", "formatar(this, '##/##/####')")
                txtValorCondenacao.Attributes.Add("onBlur", "formataValorMonetario(this,'2');")
                txtValorAtualizado.Attributes.Add("onBlur", "formataValorMonetario(this,'2');")
                txtValorRequisitado.Attributes.Add("onBlur", "formataValorMonetario(this,'2');")
                txtValorDep.Attributes.Add("onBlur", "formataValorMonetario(this,'2');")
                txtValorPago.Attributes.Add("onBlur", "formataValorMonetario(this,'2');")
                txtNumParc.Attributes.Add("onkeypress", "return ValidaCampoNumerico(event);")

                ' The count of precatórios registered for this user is shown through FormatNumber
                ' with zero decimal places.
                Dim ObjProcessoPrecatorio As New CLSSCPE.ProcessoPrecatorio
                'PEGA OS TOTAIS DE PROCESSOS CADASTRADOS
                lblTotal.Text = FormatNumber(ObjProcessoPrecatorio.PegaTotalProcessosPrecatoriosCadastrados(lblIDUsuario.Text).ToString, 0)
            Else
                ' On a first request without a session only the message is written; Response.End
                ' is not called in this branch, so the page lifecycle carries on with an empty
                ' control tree.
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the three currency drop-downs from one ListarMoedas DataSet. No DataValueField is set,
    ''' so each item's value equals its TipoMoeda text, and that text is what the save handler sends
    ''' as Moeda1 to Moeda3.
    ''' </summary>
    Private Sub PopulaComboMoeda()
        Dim ObjProcesso As New CLSSCPE.ProcessoPrecatorio
        Dim DsM As New CLSSCPE.DsMoedaJU

        DsM = ObjProcesso.ListarMoedas

        ddlM1.DataSource = DsM
        ddlM2.DataSource = DsM
        ddlM3.DataSource = DsM

        ddlM1.DataTextField = "TipoMoeda"
        ddlM2.DataTextField = "TipoMoeda"
        ddlM3.DataTextField = "TipoMoeda"

        ddlM1.DataBind()
        ddlM2.DataBind()
        ddlM3.DataBind()
    End Sub

#Region " Processos "
    ''' <summary>
    ''' Binds GridProcessos to the municipality's precatórios. When the search box is empty it lists
    ''' them all, passing 0 as the second argument. Otherwise it lists those matching the typed
    ''' order number with hyphens removed, so "123-4" is searched as "1234". The grid's
    ''' CurrentPageIndex decides which page of the result shows.
    ''' </summary>
    Private Sub PopulaDataGridProcesso()
        Dim ObjProcesso As New CLSSCPE.ProcessoPrecatorio
        Dim ObjDsProcesso As New CLSSCPE.DsProcessoPrecatorioJU

        Dim objDtPrefeitura As New CLSSCPE.Prefeitura
        Dim IdentPref As Integer
        ' The municipality is looked up from the user ID on every call rather than kept on the
        ' page.
        IdentPref = objDtPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        If txtPesquisa.Text = "" Then
            ObjDsProcesso = ObjProcesso.ListarProcessoPrecatorio(IdentPref, 0)
        Else
            ' The replacement is written back to the text box, so the user sees it after the
            ' postback. The typed text is the precatório's order number.
            txtPesquisa.Text = txtPesquisa.Text.Replace("-", "")
            ObjDsProcesso = ObjProcesso.ListarPrecatoriosPorNumero(IdentPref, txtPesquisa.Text)
        End If

        GridProcessos.DataSource = ObjDsProcesso
        ' The returned DataSet may hold several tables; the grid shows the one named
        ' TbPrecatorioJU.
        GridProcessos.DataMember = "TbPrecatorioJU"
        GridProcessos.DataBind()

    End Sub

    ''' <summary>
    ''' The new index has to be set before rebinding, because PopulaDataGridProcesso binds whatever
    ''' page CurrentPageIndex names; the search box text is reused, so paging stays inside the
    ''' current search result.
    ''' </summary>
    Public Sub AlteraPagina(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs)
        ' Alterar a página atual do DataGrid para a página selecionada pelo usuário
        GridProcessos.CurrentPageIndex = e.NewPageIndex
        PopulaDataGridProcesso()
    End Sub
#End Region

    ''' <summary>
    ''' Fills lstPesquisados with the municipality's parties whose names match the typed fragment.
    ''' Only DataTextField is set, so each item's value is the name itself, and that name is what
    ''' lstPesquisados_SelectedIndexChanged copies into the list to be saved.
    ''' </summary>
    Private Sub ListarPartes()
        Dim ObjParte As New CLSSCPE.Parte
        Dim ObjDsParte As New CLSSCPE.DsParteJU

        Dim objDtPrefeitura As New CLSSCPE.Prefeitura
        Dim IdentPref As Integer
        IdentPref = objDtPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        ObjDsParte = ObjParte.ListarPartePorFiltro(IdentPref, txtPartePesquisada.Text)

        lstPesquisados.DataSource = ObjDsParte
        lstPesquisados.DataTextField = "Nome"

        lstPesquisados.DataBind()
    End Sub

#Region "Inserções"
    ''' <summary>
    ''' Builds the empty parcel table with six typed columns. CarregaGrid finds it by the name
    ''' TbItens and fills it by column position, so the name and the column order must stay as they
    ''' are.
    ''' </summary>
    Function CriaTabela() As DataTable
        Dim Tabela As New DataTable("TbItens")
        '1Coluna
        Dim Coluna As DataColumn
        Coluna = New DataColumn("Item", GetType(Int32))
        Tabela.Columns.Add(Coluna)
        '2Coluna
        Coluna = New DataColumn("AnoPgto", GetType(Int32))
        Tabela.Columns.Add(Coluna)
        '3Coluna
        Coluna = New DataColumn("ValorPago", GetType(Double))
        Tabela.Columns.Add(Coluna)
        '4Coluna
        Coluna = New DataColumn("DataPgto", GetType(DateTime))
        Tabela.Columns.Add(Coluna)
        '5Coluna
        Coluna = New DataColumn("ValorDep", GetType(Double))
        Tabela.Columns.Add(Coluna)
        '6Coluna
        Coluna = New DataColumn("NumDocto", GetType(String))
        Tabela.Columns.Add(Coluna)

        Return Tabela
    End Function
    ''' <summary>
    ''' Appends one parcel row and rebinds DgItensServicos, then saves the whole DataSet back to
    ''' Session so the next click keeps every earlier row. It returns True on every path that
    ''' completes.
    ''' </summary>
    Function CarregaGrid(ByVal Campo1 As Integer, ByVal Campo2 As Integer, ByVal Campo3 As Double, ByVal Campo4 As String, ByVal Campo5 As Double, ByVal Campo6 As String) As Boolean
        ' lblNumItens acts as a row counter that starts at "1", and a fresh table is built only at
        ' that value. It must be reset to "1" whenever the Session entry is abandoned. If it is
        ' not "1" and the Session entry has expired, a fresh table is built as well.
        If lblNumItens.Text = "1" Then
            TbItens = CriaTabela()
            DsItens = New DataSet
            DsItens.Tables.Add(TbItens)
        Else
            ' Reload the rows collected on earlier postbacks; the cast assumes whatever sits under
            ' this key is a DataSet containing TbItens.
            DsItens = Session(lblTentativa.Text)
            If DsItens Is Nothing Then
                TbItens = CriaTabela()
                DsItens = New DataSet
                DsItens.Tables.Add(TbItens)
            End If
        End If
        Dim NovaLinha As DataRow
        ' Values are set by column index, so Campo1 to Campo6 must come in CriaTabela's order:
        ' item, year, paid value, date text, deposited value, document number.
        NovaLinha = DsItens.Tables("TbItens").NewRow
        NovaLinha(0) = Campo1
        NovaLinha(1) = Campo2
        NovaLinha(2) = Campo3
        NovaLinha(3) = Campo4
        NovaLinha(4) = Campo5
        NovaLinha(5) = Campo6

        ' DataSource is set before the row is added, but DataBind runs after Rows.Add, so the new
        ' row is part of what the grid shows.
        DgItensServicos.DataSource = DsItens
        DsItens.Tables("TbItens").Rows.Add(NovaLinha)
        DgItensServicos.DataBind()

        ' VB adds the label text and the number numerically, so "1" becomes "2" after the first
        ' parcel and "2" becomes "3" after the second; CarregaGrid starts a new table again only
        ' once LimpaLista resets the counter to "1".
        lblNumItens.Text = lblNumItens.Text + 1
        Session(lblTentativa.Text) = DsItens
        Return True
    End Function

    ''' <summary>
    ''' Saves a new precatório. It checks, in order, for at least one interested party, a chosen
    ''' nature, a valid registration date and three numeric values, then for numeric years. The
    ''' first check that fails sets lblMsg and nothing is written.
    ''' </summary>
    Private Sub ImageButton1_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton1.Click
        If lstinteressado.Items.Count > 0 Then
            If ddlNatureza.SelectedValue <> "" Then
                If IsDate(txtData.Text) Then
                    ' And evaluates all three IsNumeric calls, so any one non-numeric value
                    ' rejects the save.
                    If IsNumeric(txtValorAtualizado.Text) And IsNumeric(txtValorCondenacao.Text) And IsNumeric(txtValorRequisitado.Text) Then

                        Dim ObjParte As New CLSSCPE.Parte
                        Dim ObjAuditoria As New CLSSCPE.Auditoria

                        Dim ObjDtPrefeitura As New CLSSCPE.Prefeitura

                        Dim TipoNatureza As String
                        Dim NumOrdemTrib As String
                        Dim AnoOrdemTrib As Integer
                        Dim AnoProcExecucao As Integer
                        Dim NumExecucao As String
                        Dim AnoProcJudic As Integer
                        Dim NumProcJudicial As String
                        Dim AnoOrdemProcJudic As Integer
                        Dim NumOrdemProcJudicial As String
                        Dim AnoProcAdmin As Integer
                        Dim NumProcAdmin As String
                        Dim Usuario As Integer
                        Dim Assunto As String
                        Dim DataCadastro As String
                        Dim NumOrdem As String
                        Dim Moeda1 As String
                        Dim Moeda2 As String
                        Dim Moeda3 As String

                        Dim Ident As Integer
                        Dim Ident2 As Integer
                        Dim prefeitura As Integer

                        ' The process is filed under the municipality of the current user,
                        ' resolved once and reused for the party lookups below.
                        prefeitura = ObjDtPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

                        Usuario = Convert.ToInt32(lblIDUsuario.Text)

                        NumOrdem = txtNumOrdem.Text 'Campo Obrigatorio
                        NumOrdemTrib = txtNumOrdemTrib.Text
                        ' Year fields are checked here first, so Convert.ToInt32 below does not
                        ' meet empty or non-numeric text.
                        If Not (Integer.TryParse(txtAnoOrdemTrib.Text, AnoOrdemTrib) And Integer.TryParse(txtAnoExec.Text, AnoProcExecucao) And Integer.TryParse(txtAnoProcJudic.Text, AnoProcJudic) And Integer.TryParse(txtAnoOrdemProcJudic.Text, AnoOrdemProcJudic) And Integer.TryParse(txtAnoProcAdmin.Text, AnoProcAdmin)) Then
                            lblMsg.Text = "Favor preencha os campos de ano corretamente."
                            Exit Sub
                        End If
                        AnoOrdemTrib = Convert.ToInt32(txtAnoOrdemTrib.Text)
                        NumExecucao = txtNumExecucao.Text
                        AnoProcExecucao = Convert.ToInt32(txtAnoExec.Text)
                        NumProcJudicial = txtNumProcJudicial.Text
                        AnoProcJudic = Convert.ToInt32(txtAnoProcJudic.Text)
                        NumOrdemProcJudicial = txtNumOrdemProcJudicial.Text
                        AnoOrdemProcJudic = Convert.ToInt32(txtAnoOrdemProcJudic.Text)
                        NumProcAdmin = txtNumProcAdmin.Text
                        AnoProcAdmin = Convert.ToInt32(txtAnoProcAdmin.Text)
                        TipoNatureza = ddlNatureza.SelectedValue

                        ' Observations are stored upper-cased whatever the user typed.
                        Dim Observacao As String = txtObs.Text.ToUpper

                        Dim ValorCondenacao As Double 'Campo Obrigatorio
                        ValorCondenacao = Convert.ToDouble(txtValorCondenacao.Text)
                        Dim ValorRequisitado As Double 'Campo Obrigatorio
                        ValorRequisitado = Convert.ToDouble(txtValorRequisitado.Text)
                        Dim ValorAtualizado As Double 'Campo Obrigatorio
                        ValorAtualizado = Convert.ToDouble(txtValorAtualizado.Text)

                        DataCadastro = txtData.Text 'Campo Obrigatorio
                        Assunto = txtAssunto.Text

                        Moeda1 = ddlM1.SelectedValue
                        Moeda2 = ddlM2.SelectedValue
                        Moeda3 = ddlM3.SelectedValue

                        Dim Quitado As String
                        Quitado = ddlQuitado.SelectedValue

                        'Insere Processo Precatório
                        Dim ObjProcessoPrecatorio As New CLSSCPE.ProcessoPrecatorio
                        Dim Result As Integer
                        ' The returned integer is treated as the new process's key: zero means the
                        ' insert failed, and any other value is passed as the key to every party
                        ' and parcel insert below.
                        Result = ObjProcessoPrecatorio.IncluirProcessoPrecatorio(prefeitura, Usuario, NumOrdem, TipoNatureza, NumOrdemTrib, AnoOrdemTrib, NumExecucao, AnoProcExecucao, NumProcJudicial, AnoProcJudic, NumOrdemProcJudicial, AnoOrdemProcJudic, NumProcAdmin, AnoProcAdmin, Observacao, ValorCondenacao, ValorRequisitado, ValorAtualizado, DataCadastro, Assunto, Moeda1, Moeda2, Moeda3, Quitado)

                        If Result <> 0 Then
                            Dim Identificador As String

                            '******************** INCLUI INTERESSADOS *************************
                            If lstinteressado.Items.Count > 0 Then
                                For Ident = 0 To lstinteressado.Items.Count - 1
                                    ' Each item's value is the party name copied from the search
                                    ' list, so the party ID is looked up by that name within the
                                    ' municipality.
                                    Identificador = lstinteressado.Items(Ident).Value
                                    Ident2 = ObjParte.PegaIDParte(Identificador, prefeitura)
                                    Dim Resultado1 As Boolean
                                    Resultado1 = ObjProcessoPrecatorio.IncluirInteressadoProcesso(Result, Ident2)
                                Next
                            End If

                            'INCLUI PARCELA
                            For Ident = 0 To DgItensServicos.Items.Count - 1
                                Dim resultado6 As Boolean
                                ' Parcels are read back from the rendered rows of DgItensServicos,
                                ' not from Session. Cells 0 to 5 are passed in the same order as
                                ' CarregaGrid's six fields, and the year goes through
                                ' Convert.ToInt16. Only rows shown in the grid on this postback
                                ' are saved.
                                resultado6 = ObjProcessoPrecatorio.IncluirParcelaProcessoPrecatorio(Result, Convert.ToInt32(DgItensServicos.Items(Ident).Cells(0).Text), Convert.ToInt16(DgItensServicos.Items(Ident).Cells(1).Text), Convert.ToDouble(DgItensServicos.Items(Ident).Cells(2).Text), DgItensServicos.Items(Ident).Cells(3).Text, Convert.ToDouble(DgItensServicos.Items(Ident).Cells(4).Text), DgItensServicos.Items(Ident).Cells(5).Text)
                            Next


                            ' The audit text below reads txtNumOrdem and ddlNatureza, so it has to
                            ' run before the fields are cleared; clearing first would log an empty
                            ' order number.
                            lblMsg.Text = "Precatório incluído com sucesso."
                            'REGISTRA AÇÃO DE INCLUSÃO
                            ObjAuditoria.RegistrarAcaoEfetuada(prefeitura, "USUÁRIO INCLUIU PRECATÓRIO N° " & txtNumOrdem.Text & " DE NATUREZA " & ddlNatureza.SelectedValue, Usuario)

                            'Limpa Campos
                            txtNumOrdem.Text = ""
                            txtNumOrdemProcJudicial.Text = ""
                            txtNumExecucao.Text = ""
                            txtNumOrdemTrib.Text = ""
                            txtAnoOrdemTrib.Text = ""
                            txtAnoExec.Text = ""
                            txtNumProcJudicial.Text = ""
                            txtNumProcAdmin.Text = ""
                            txtAnoOrdemProcJudic.Text = ""
                            txtAnoProcAdmin.Text = ""
                            txtAnoProcJudic.Text = ""
                            txtData.Text = ""
                            txtObs.Text = ""
                            txtValorAtualizado.Text = ""
                            txtValorCondenacao.Text = ""
                            txtValorRequisitado.Text = ""
                            lstinteressado.Items.Clear()
                            txtAssunto.Text = ""

                            txtPartePesquisada.Text = ""
                            lstPesquisados.Items.Clear()

                            ' Empties the parcel grid and resets the counter, so the next parcel
                            ' added starts a new table instead of joining this process's rows in
                            ' Session.
                            LimpaLista()

                            ' Rebinds the process list so the new record can appear in it.
                            PopulaDataGridProcesso()
                        Else
                            ' A zero key means no parties, parcels or audit entry were written,
                            ' and the form keeps its contents for another try.
                            lblMsg.Text = "ERRO: O Precatório não está incluso."
                        End If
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
#End Region

    Private Sub ImageButton2_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
        ' Leaves for the processes page one folder up; nothing entered on this form is saved.
        Response.Redirect("../Processos.aspx")
    End Sub

    Private Sub lkbRetirarRequerente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkbRetirarRequerente.Click
        ' Only the selected party leaves the list to be saved; the search results in
        ' lstPesquisados stay as they are.
        lstinteressado.Items.Remove(lstinteressado.SelectedItem)
    End Sub

    Private Sub lkbPesquisar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkbPesquisar.Click
        ' Rebinds with the current search text; an empty box lists all of the municipality's
        ' precatórios.
        PopulaDataGridProcesso()
    End Sub

    ''' <summary>
    ''' The grid's Update command opens the edit page. The user ID and the process ID from the row's
    ''' first cell are each encrypted with CriptografarURL and the same key string before they go
    ''' into the query string.
    ''' </summary>
    Private Sub GridProcessos_UpdateCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridProcessos.UpdateCommand
        Dim Crip As New CLSSCPE.Criptografia
        Response.Redirect("AlterarPrecatorio.aspx?iduser=" & Crip.CriptografarURL(lblIDUsuario.Text, "CHAVE_CRIPTOGRAFIA_URL") & "&idprocesso=" & Crip.CriptografarURL(e.Item.Cells(0).Text, "CHAVE_CRIPTOGRAFIA_URL"))
    End Sub

    ''' <summary>
    ''' Checks the paid value, payment date and deposited value, and names every field that fails in
    ''' one message. For example, a paid value of "abc" and an empty deposit build Msg as "Valor
    ''' Pago Valor Depósito " and return False. On success lblMsg is cleared.
    ''' </summary>
    Function Validacampos() As Boolean
        Dim resultado As Boolean
        resultado = True
        Dim Msg As String
        Msg = ""

        If IsNumeric(txtValorPago.Text) = False Then
            resultado = False
            Msg = "Valor Pago "
        End If
        If IsDate(txtDataPgto.Text) = False Then
            resultado = False
            Msg = Msg & "Data Pgto. "
        End If
        If IsNumeric(txtValorDep.Text) = False Then
            resultado = False
            Msg = Msg & "Valor Depósito "
        End If

        If resultado = False Then
            lblMsg.Text = "Favor preencha o(s) campo(s) " & Msg & " corretamente."
        Else
            lblMsg.Text = ""
        End If

        Return resultado

    End Function

    Private Sub lkbIncluir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkbIncluir.Click
        ' All six fields must be non-empty. Validacampos checks only the value and date fields;
        ' the parcel number and year are checked below before Convert.ToInt32.
        If (txtNumParc.Text <> "") And (txtAnoPag.Text <> "") And (txtValorPago.Text <> "") And (txtDataPgto.Text <> "") And (txtValorDep.Text <> "") And (txtNumDocto.Text <> "") Then
            If Validacampos() Then
                Dim NumParc As Integer
                Dim AnoPag As Integer
                If Not (Integer.TryParse(txtNumParc.Text, NumParc) And Integer.TryParse(txtAnoPag.Text, AnoPag)) Then
                    lblMsg.Text = "Favor preencha os campos Parcela e Ano corretamente."
                    Exit Sub
                End If
                ' The fields are cleared only after the row is added; when any check fails they
                ' keep their text so the user can correct it.
                CarregaGrid(Convert.ToInt32(txtNumParc.Text), Convert.ToInt32(txtAnoPag.Text), Convert.ToDouble(txtValorPago.Text), txtDataPgto.Text, Convert.ToDouble(txtValorDep.Text), txtNumDocto.Text)

                'LIMPA
                txtNumParc.Text = ""
                txtAnoPag.Text = ""
                txtValorPago.Text = ""
                txtDataPgto.Text = ""
                txtValorDep.Text = ""
                txtNumDocto.Text = ""

            End If
        Else
            lblMsg.Text = "Favor preencha os 6 campos referente a(s) parcela(s)"
        End If

    End Sub

    ''' <summary>
    ''' DgItensServicos has no DataSource set on this postback, so DataBind shows an empty grid; the
    ''' reset to "1" makes the next CarregaGrid start from a new table.
    ''' </summary>
    Private Sub LimpaLista()
        DgItensServicos.DataBind()
        lblNumItens.Text = "1"
    End Sub

    ''' <summary>
    ''' Opens the party registration page in a pop-up by writing a script block straight into the
    ''' response, which runs when the browser loads the returned page; the user ID travels
    ''' encrypted.
    ''' </summary>
    Private Sub LinkButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkButton1.Click
        Dim Crip As New CLSSCPE.Criptografia
        Dim Splash As String = "<script> window.open('CadParteN.aspx?iduser=" & Crip.CriptografarURL(lblIDUsuario.Text, "CHAVE_CRIPTOGRAFIA_URL")
        Splash = Splash & "', '', 'height=360, width=780, top=10, left=2, scrollbars=no, resizable=no')</script>"
        Response.Write(Splash)
    End Sub

    Private Sub Linkbutton4_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ListarPartes()
    End Sub

    ''' <summary>
    ''' The grid's Edit command opens the progress view of the row's precatório in a scrollable
    ''' pop-up, with the process ID from the first cell and the user ID both encrypted in the query
    ''' string.
    ''' </summary>
    Private Sub GridProcessos_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridProcessos.EditCommand
        Dim Crip As New CLSSCPE.Criptografia
        Dim Splash As String = "<script> window.open('../Consultas/AndamentoPrecatorio.aspx?idprocesso=" & Crip.CriptografarURL(e.Item.Cells(0).Text, "CHAVE_CRIPTOGRAFIA_URL")
        Splash = Splash & "&iduser=" & Crip.CriptografarURL(lblIDUsuario.Text, "CHAVE_CRIPTOGRAFIA_URL")
        Splash = Splash & "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        Response.Write(Splash)
    End Sub

    Private Sub Linkbutton10_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Linkbutton10.Click
        ' A name fragment is required before searching; the prompt goes to Label1, not to lblMsg.
        If txtPartePesquisada.Text <> "" Then
            ListarPartes()
        Else
            Label1.Text = "Favor digite parte do nome do interessado."
        End If
    End Sub

    ''' <summary>
    ''' Nothing checks whether the party is already in lstinteressado, so each selection adds one
    ''' more entry; the item added has the name as both text and value.
    ''' </summary>
    Private Sub lstPesquisados_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstPesquisados.SelectedIndexChanged
        If lstPesquisados.Items.Count > 0 Then
            lstinteressado.Items.Add(lstPesquisados.SelectedValue)
        End If
    End Sub
End Class
