Imports System.Web
Imports System.Web.UI.WebControls
Imports CLSSCPE

''' <summary>
''' Search page for registered processes. Each search button checks its own input, stores a filter
''' code from "1" to "11" in lblIDFiltro and calls PopulaDataGridProcesso. Because a Label keeps its
''' Text in view state across postbacks, paging through AlteraPagina reruns the last chosen search
''' without the user choosing it again.
''' </summary>
Public Class Extrato
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' The selected text picks the process table. "PROCESSO ADMINISTRATIVO" maps to 1, and any
    ''' other value, judicial included, maps to 2 in PopulaDataGridProcesso.
    ''' </summary>
    Protected WithEvents ddlProcessos As System.Web.UI.WebControls.DropDownList
    ''' <summary>
    ''' Holds the logged-in user's ID copied from Session("User"). Every lookup of the user's
    ''' prefeitura converts this text back to an Integer.
    ''' </summary>
    Protected WithEvents lblIDUsuario As System.Web.UI.WebControls.Label
    Protected WithEvents ImageButton2 As System.Web.UI.WebControls.ImageButton
    Protected WithEvents txtNumero As System.Web.UI.WebControls.TextBox
    Protected WithEvents lblMensagem As System.Web.UI.WebControls.Label
    Protected WithEvents txtAno As System.Web.UI.WebControls.TextBox
    Protected WithEvents GridProcessos As System.Web.UI.WebControls.DataGrid
    Protected WithEvents ddlTipo As System.Web.UI.WebControls.DropDownList
    Protected WithEvents txtAssuntoPesquisa As System.Web.UI.WebControls.TextBox
    Protected WithEvents lkbPesquisar As System.Web.UI.WebControls.LinkButton
    Protected WithEvents lkbPesquisar1 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents lkbPesquisar2 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents lkbPesquisar3 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents lkbPesquisar4 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents lkbPesquisar5 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents lkbPesquisar6 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents Linkbutton1 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents Linkbutton2 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents Linkbutton3 As System.Web.UI.WebControls.LinkButton
    ''' <summary>
    ''' Filter code of the last search run, kept between postbacks so paging and the page-index
    ''' retry rebuild the same query.
    ''' </summary>
    Protected WithEvents lblIDFiltro As System.Web.UI.WebControls.Label
    Protected WithEvents txtData As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtNumOrdem As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtAdvogado As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtRequerido As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtRequerente As System.Web.UI.WebControls.TextBox
    Protected WithEvents ddlForum As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlClassificacaoTalrefen As System.Web.UI.WebControls.DropDownList
    Protected WithEvents lkbPesquisar7 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents Label1 As System.Web.UI.WebControls.Label
    Protected WithEvents lblTotalAdmin As System.Web.UI.WebControls.Label
    Protected WithEvents lblTotalJudic As System.Web.UI.WebControls.Label

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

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
    ''' The first request fills the lists and the totals only when a session user exists. Postbacks
    ''' just recheck the session and leave the work to the click handlers.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' On a postback with no session, the control tree is cleared and the message written.
        ' Response.End stops the request, so no click or paging handler runs without a user ID.
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If Not IsPostBack Then
            If Not Session("User") Is Nothing Then
                lblIDUsuario.Text = Session("User") ' PEGA ID USUARIO
                Dim IDPrefeitura As Integer
                Dim objPrefeitura As New CLSSCPE.Prefeitura
                'PEGA A LISTA DE FORUM PARA SER FILTRADO DO LISTAR FORUM
                IDPrefeitura = objPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
                ' ListarForum looks up the prefeitura ID again from lblIDUsuario, so lblIDUsuario
                ' must be set before this call.
                ListarForum()
                'APENAS EXIBE PROCESSOS JUDICIAIS PARA USUÁRIO DO JURÍDICO 
                If IDPrefeitura = 8 Then
                    ' Replaces the declared options with the judicial one only. For these users
                    ' the administrative branches in PopulaDataGridProcesso and
                    ' GridProcessos_EditCommand are then never taken.
                    ddlProcessos.Items.Clear()
                    ddlProcessos.Items.Add("PROCESSO JUDICIAL") ' ID PROCESSO ADMINISTRATIVO = 1 PROCESSO JUDICIAL=2
                    ddlProcessos.SelectedValue = "PROCESSO JUDICIAL"
                End If

                ' The classification list, its label and its search button are shown only for
                ' prefeitura ID 3. Filter "11" is reachable only through that button.
                If IDPrefeitura = 3 Then
                    ListarClassificacao()
                    ddlClassificacaoTalrefen.Visible = True
                    Label1.Visible = True
                    lkbPesquisar7.Visible = True
                End If

                'CONTA PROCESSOS CADASTRADOS DO USUÁRIO LOGADO
                Dim objAdmin As New CLSSCPE.ProcessoAdministrativo
                Dim objJudic As New CLSSCPE.ProcessoJudicial
                ' Each count is turned into a string and then formatted by FormatNumber with zero
                ' decimal places.
                lblTotalAdmin.Text = FormatNumber(objAdmin.PegaTotalProcessosAdministrativosCadastrados(lblIDUsuario.Text).ToString, 0)
                lblTotalJudic.Text = FormatNumber(objJudic.PegaTotalProcessosJudiciaisCadastrados(lblIDUsuario.Text).ToString, 0)
            Else
                ' On a first request without a session user, the controls are cleared and the
                ' message is written. Response.End is not called here, so the rest of the page
                ' lifecycle still runs on the empty control tree.
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills ddlClassificacaoTalrefen from the dataset returned for the user's prefeitura. Only the
    ''' Classificacao column is bound as text, so each item's value equals its text, and filter "11"
    ''' compares that text.
    ''' </summary>
    Private Sub ListarClassificacao()
        Dim objProcessoJudicial As New CLSSCPE.ProcessoJudicial
        Dim IDPrefeituraClassificacao As Integer
        Dim ClassificacaoListada As New CLSSCPE.DsClassificacaoJU
        Dim objPrefeitura As New CLSSCPE.Prefeitura
        IDPrefeituraClassificacao = objPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        ClassificacaoListada = objProcessoJudicial.ListarClassificacaoTalrefen(IDPrefeituraClassificacao)
        ddlClassificacaoTalrefen.DataSource = ClassificacaoListada
        ddlClassificacaoTalrefen.DataTextField = "Classificacao"
        ddlClassificacaoTalrefen.DataBind()
        ' Appends a blank item and selects it, so nothing is preselected. Searching with the blank
        ' item compares classificacao1 to ''.
        ddlClassificacaoTalrefen.Items.Add("")
        ddlClassificacaoTalrefen.Items(ddlClassificacaoTalrefen.Items.Count - 1).Selected = True
    End Sub

    ''' <summary>
    ''' Fills ddlForum with forum names for the user's prefeitura. The text doubles as the value
    ''' that filter "10" matches against nomeforum.
    ''' </summary>
    Private Sub ListarForum()
        'LISTA DE FORUM PARA SER FILTRADO DO LISTAR FORUM
        Dim objProcessoJudicial As New CLSSCPE.ProcessoJudicial
        Dim IDPrefeituraFillListBoxForum As Integer
        Dim ObjForum As New CLSSCPE.Forum
        Dim ForumListados As New CLSSCPE.DsForumJU
        Dim objPrefeitura As New CLSSCPE.Prefeitura
        IDPrefeituraFillListBoxForum = objPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
        ForumListados = ObjForum.ListarForum(IDPrefeituraFillListBoxForum, 0)
        ddlForum.DataSource = ForumListados
        ddlForum.DataTextField = "NomeForum"
        ddlForum.DataBind()
        ' Blank last item selected by default, as in ListarClassificacao. Searching with it
        ' matches nomeforum = ''.
        ddlForum.Items.Add("")
        ddlForum.Items(ddlForum.Items.Count - 1).Selected = True
    End Sub

    ''' <summary>
    ''' Builds a WHERE fragment in Campo for the filter code and runs it through
    ''' Pesquisa.PesquisaProcesso. Every fragment ends with the user's IDPrefeitura. If the code
    ''' matches no branch, DsPesquisa stays the new empty dataset, the grid binds nothing and "Não
    ''' localizado." is shown.
    ''' </summary>
    Private Sub PopulaDataGridProcesso()
        Try
            Dim Pesquisa As New CLSSCPE.Pesquisa
            Dim DsPesquisa As New CLSSCPE.DsPesquisa
            Dim IDProcesso As Integer
            Dim Campo As String
            Dim IDPrefeitura As Integer
            Dim objPrefeitura As New CLSSCPE.Prefeitura

            IDPrefeitura = objPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

            ' Example: "PROCESSO ADMINISTRATIVO" gives 1. "PROCESSO JUDICIAL", or any other text,
            ' gives 2. Filters "1" to "4" use this value, while filters "5" to "11" pass 2
            ' directly.
            If ddlProcessos.SelectedValue = "PROCESSO ADMINISTRATIVO" Then
                IDProcesso = 1
            Else
                IDProcesso = 2
            End If

            If lblIDFiltro.Text = "1" Then
                ' Hyphens are removed and written back into the textbox, so the user sees the
                ' stripped number. Example: "123-4" becomes "1234" and is matched as Numero LIKE
                ' '%1234%'.
                txtNumero.Text = txtNumero.Text.Replace("-", "")
                ' Single quotes are doubled so the typed text stays inside the SQL string literal.
                ' Example: O'Neil becomes O''Neil.
                Campo = " Numero LIKE '%" & txtNumero.Text.Replace("'", "''") & "%' AND IDPrefeitura = " & IDPrefeitura.ToString
                DsPesquisa = Pesquisa.PesquisaProcesso(IDProcesso, Campo)
            End If

            If lblIDFiltro.Text = "2" Then
                If IDProcesso = 1 Then
                    ' Convert.ToInt32 throws on a non-numeric year. That exception is not the
                    ' page-index message, so the Catch rethrows it. Administrative rows are
                    ' filtered on Data and judicial rows on DataDistribuicao.
                    Campo = " YEAR (Data) = " & Convert.ToInt32(txtAno.Text).ToString & " AND IDPrefeitura = " & IDPrefeitura.ToString
                Else
                    Campo = " YEAR (DataDistribuicao) = " & Convert.ToInt32(txtAno.Text).ToString & " AND IDPrefeitura = " & IDPrefeitura.ToString
                End If
                DsPesquisa = Pesquisa.PesquisaProcesso(IDProcesso, Campo)
            End If

            If lblIDFiltro.Text = "3" Then
                If IDProcesso = 1 Then
                    ' Administrative rows are matched on TIPO and judicial rows on TIPOPROCESSO,
                    ' both against the selected ddlTipo value.
                    Campo = " TIPO = '" & ddlTipo.SelectedValue.Replace("'", "''") & "' AND IDPrefeitura = " & IDPrefeitura.ToString
                Else
                    Campo = " TIPOPROCESSO = '" & ddlTipo.SelectedValue.Replace("'", "''") & "' AND IDPrefeitura = " & IDPrefeitura.ToString
                End If

                DsPesquisa = Pesquisa.PesquisaProcesso(IDProcesso, Campo)
            End If

            If lblIDFiltro.Text = "4" Then
                txtAssuntoPesquisa.Text = txtAssuntoPesquisa.Text.Replace("-", "")
                Campo = " Assunto LIKE '%" & txtAssuntoPesquisa.Text.Replace("'", "''") & "%' AND IDPrefeitura = " & IDPrefeitura.ToString
                DsPesquisa = Pesquisa.PesquisaProcesso(IDProcesso, Campo)
            End If

            If lblIDFiltro.Text = "5" Then
                txtData.Text = txtData.Text.Replace("-", "")
                ' Hyphens are stripped before CDate parses the text under the current culture. The
                ' parsed date is then written as month/day/year. Example: a date parsed as 25
                ' December 2020 becomes DataDistribuicao='12/25/2020'.
                Campo = " DataDistribuicao='" & Format(CDate(txtData.Text), "MM/dd/yyyy") & "' AND IDPrefeitura = " & IDPrefeitura.ToString
                ' Judicial table used directly. lkbPesquisar1_Click sets code "5" only when
                ' "PROCESSO JUDICIAL" is selected.
                DsPesquisa = Pesquisa.PesquisaProcesso(2, Campo)
            End If

            If lblIDFiltro.Text = "6" Then
                ' Exact match on NumOrdem after removing hyphens, unlike the LIKE used for Numero.
                txtNumOrdem.Text = txtNumOrdem.Text.Replace("-", "")
                Campo = " NumOrdem='" & txtNumOrdem.Text.Replace("'", "''") & "' AND IDPrefeitura = " & IDPrefeitura.ToString
                DsPesquisa = Pesquisa.PesquisaProcesso(2, Campo)
            End If

            If lblIDFiltro.Text = "7" Then
                txtAdvogado.Text = txtAdvogado.Text.Replace("-", "")
                ' Selects judicial processes linked through tbprocadvogadoju to any advogado whose
                ' nome contains the typed text.
                Campo = " idprocessoj in (select idprocessoj from tbprocadvogadoju where idadvogado in " & _
                "(select idadvogado from tbadvogadoju where nome like '%"
                Campo = Campo & txtAdvogado.Text.Replace("'", "''") & "%')) And IDPrefeitura = " & IDPrefeitura.ToString
                DsPesquisa = Pesquisa.PesquisaProcesso(2, Campo)
            End If

            If lblIDFiltro.Text = "8" Then
                ' Same nested pattern as the advogado filter: processes whose requerido party, in
                ' TbRequeridoJU, has a name containing the text.
                Campo = " IDProcessoJ in (SELECT IDProcessoJ FROM TbRequeridoJU WHERE IDParte in " & _
                "(select idparte from tbparteju where nome like '%"
                Campo = Campo & txtRequerido.Text.Replace("'", "''") & "%')) And IDPrefeitura = " & IDPrefeitura.ToString
                DsPesquisa = Pesquisa.PesquisaProcesso(2, Campo)
            End If

            If lblIDFiltro.Text = "9" Then
                ' As above, but through TbRequerenteJU, for the requerente side.
                Campo = " IDProcessoJ in (SELECT IDProcessoJ FROM TbRequerenteJU WHERE IDParte in " & _
                "(select idparte from tbparteju where nome like '%"
                Campo = Campo & txtRequerente.Text.Replace("'", "''") & "%')) And IDPrefeitura = " & IDPrefeitura.ToString
                DsPesquisa = Pesquisa.PesquisaProcesso(2, Campo)
            End If

            If lblIDFiltro.Text = "10" Then
                ' Compares nomeforum to the selected forum name, with quotes doubled.
                Campo = " nomeforum='" & ddlForum.SelectedValue.Replace("'", "''") & "' AND IDPrefeitura = " & IDPrefeitura.ToString
                DsPesquisa = Pesquisa.PesquisaProcesso(2, Campo)
            End If

            If lblIDFiltro.Text = "11" Then
                Campo = " classificacao1='" & ddlClassificacaoTalrefen.SelectedValue.Replace("'", "''") & "' AND IDPrefeitura = " & IDPrefeitura.ToString
                DsPesquisa = Pesquisa.PesquisaProcesso(2, Campo)
            End If

            ' The grid always binds the TbProcessoJU table of the returned dataset, whichever
            ' process type was searched.
            GridProcessos.DataSource = DsPesquisa
            GridProcessos.DataMember = "TbProcessoJU"
            GridProcessos.DataBind()

            ' Items counts only the rows on the current page. This is below 1 only when the result
            ' has no rows at all, because an out-of-range page raises the exception handled below.
            If GridProcessos.Items.Count < 1 Then
                lblMensagem.Text = "Não localizado."
            Else
                lblMensagem.Text = ""
            End If
        Catch ex As Exception
            ' A new search can return fewer pages than the current page index, for example page 3
            ' when only 2 pages exist. The index is then reset to 0 and the search rerun once, and
            ' page 0 cannot trigger this again. The test depends on this exact message text; any
            ' other message is rethrown.
            If ex.Message = "Invalid CurrentPageIndex value. It must be >= 0 and < the PageCount." Then
                GridProcessos.CurrentPageIndex = 0
                PopulaDataGridProcesso()
            Else
                Throw
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sets the requested page and rebinds using the filter code still held in lblIDFiltro. With no
    ''' earlier search, no branch matches and the grid shows "Não localizado.".
    ''' </summary>
    Public Sub AlteraPagina(ByVal sender As Object, ByVal e As DataGridPageChangedEventArgs)
        GridProcessos.CurrentPageIndex = e.NewPageIndex
        PopulaDataGridProcesso()
    End Sub

    Private Sub ImageButton2_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
        Response.Redirect("../Pesquisas.aspx")
    End Sub

    ''' <summary>
    ''' Edit command opens the process history in a new window through a script written into the
    ''' response. Both the process ID and the user ID are passed through CriptografarURL with the
    ''' same key argument.
    ''' </summary>
    Private Sub GridProcessos_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridProcessos.EditCommand
        Dim obj As New CLSSCPE.Criptografia
        Dim Redireciona As String = ""

        If ddlProcessos.SelectedValue = "PROCESSO ADMINISTRATIVO" Then
            ' For administrative results the process ID is read from cell 1. The judicial branch
            ' reads cell 0, so changing the grid's column order changes which ID is sent.
            Redireciona = "<script> window.open('AndamentoAdmin.aspx?idprocesso=" & obj.CriptografarURL(e.Item.Cells(1).Text, "CHAVEURL")
            Redireciona = Redireciona & "&iduser=" & obj.CriptografarURL(lblIDUsuario.Text, "CHAVEURL")
            Redireciona = Redireciona & "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        End If

        If ddlProcessos.SelectedValue = "PROCESSO JUDICIAL" Then
            Redireciona = "<script> window.open('AndamentoJudicial.aspx?idprocesso=" & obj.CriptografarURL(e.Item.Cells(0).Text, "CHAVEURL")
            Redireciona = Redireciona & "&iduser=" & obj.CriptografarURL(lblIDUsuario.Text, "CHAVEURL")
            Redireciona = Redireciona & "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        End If

        ' If neither process type is selected, Redireciona is still "" and nothing is written.
        Response.Write(Redireciona)
    End Sub

    ''' <summary>
    ''' Search by number, code "1". It requires a selected process type and non-empty text, and
    ''' otherwise only sets a message.
    ''' </summary>
    Private Sub lkbPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkbPesquisar.Click
        If ddlProcessos.SelectedValue <> "" Then
            If txtNumero.Text <> "" Then
                lblIDFiltro.Text = "1"
                PopulaDataGridProcesso()
            Else
                lblMensagem.Text = "Favor digite o número."
            End If
        Else
            lblMensagem.Text = "Favor selecione o tipo de processo."
        End If
    End Sub

    ''' <summary>
    ''' Search by year, code "2". Only emptiness is checked here, and a non-numeric year fails later
    ''' in Convert.ToInt32.
    ''' </summary>
    Private Sub Linkbutton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton1.Click
        If ddlProcessos.SelectedValue <> "" Then
            If txtAno.Text <> "" Then
                lblIDFiltro.Text = "2"
                PopulaDataGridProcesso()
            Else
                lblMensagem.Text = "Favor digite o ano"
            End If
        Else
            lblMensagem.Text = "Favor selecione o tipo de processo."
        End If
    End Sub

    ''' <summary>
    ''' Search by type, code "3". An empty ddlTipo selection is refused with a message.
    ''' </summary>
    Private Sub Linkbutton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton2.Click
        If ddlProcessos.SelectedValue <> "" Then
            If ddlTipo.SelectedValue <> "" Then
                lblIDFiltro.Text = "3"
                PopulaDataGridProcesso()
            Else
                lblMensagem.Text = "Favor selecione o tipo."
            End If
        Else
            lblMensagem.Text = "Favor selecione o tipo de processo."
        End If
    End Sub

    ''' <summary>
    ''' Search by subject, code "4". Like the number search, it strips hyphens and uses LIKE.
    ''' </summary>
    Private Sub Linkbutton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton3.Click
        If ddlProcessos.SelectedValue <> "" Then
            If txtAssuntoPesquisa.Text <> "" Then
                lblIDFiltro.Text = "4"
                PopulaDataGridProcesso()
            Else
                lblMensagem.Text = "Favor digite o assunto."
            End If
        Else
            lblMensagem.Text = "Favor selecione o tipo de processo."
        End If
    End Sub

    ''' <summary>
    ''' Judicial-only searches, codes "5" to "11", do nothing and show no message when another
    ''' process type is selected.
    ''' </summary>
    Protected Sub lkbPesquisar1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkbPesquisar1.Click
        If ddlProcessos.SelectedValue = "PROCESSO JUDICIAL" Then
            If txtData.Text <> "" Then
                lblIDFiltro.Text = "5" 'SOMENTE JUDICIAL
                PopulaDataGridProcesso()
            Else
                lblMensagem.Text = "Favor digite a data de distribuição."
            End If
        End If
    End Sub

    ''' <summary>
    ''' Search by order number, code "6", run against the judicial table with an exact match.
    ''' </summary>
    Protected Sub lkbPesquisar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkbPesquisar2.Click
        If ddlProcessos.SelectedValue = "PROCESSO JUDICIAL" Then
            If txtNumOrdem.Text <> "" Then
                lblIDFiltro.Text = "6" 'SOMENTE JUDICIAL
                PopulaDataGridProcesso()
            Else
                lblMensagem.Text = "Favor digite o número de ordem."
            End If
        End If
    End Sub

    ''' <summary>
    ''' Search by lawyer name, code "7", through the nested advogado subquery.
    ''' </summary>
    Protected Sub lkbPesquisar3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkbPesquisar3.Click
        If ddlProcessos.SelectedValue = "PROCESSO JUDICIAL" Then
            If txtAdvogado.Text <> "" Then
                lblIDFiltro.Text = "7" 'SOMENTE JUDICIAL
                PopulaDataGridProcesso()
            Else
                lblMensagem.Text = "Favor digite o nome do advogado."
            End If
        End If
    End Sub

    ''' <summary>
    ''' Search by requerido name, code "8". Hyphens are not stripped here, unlike the lawyer search.
    ''' </summary>
    Protected Sub lkbPesquisar4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkbPesquisar4.Click
        If ddlProcessos.SelectedValue = "PROCESSO JUDICIAL" Then
            If txtRequerido.Text <> "" Then
                lblIDFiltro.Text = "8" 'SOMENTE JUDICIAL
                PopulaDataGridProcesso()
            Else
                lblMensagem.Text = "Favor digite o nome do requerido."
            End If
        End If
    End Sub

    ''' <summary>
    ''' Search by requerente name, code "9", using the same rules as the requerido search.
    ''' </summary>
    Protected Sub lkbPesquisar5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkbPesquisar5.Click
        If ddlProcessos.SelectedValue = "PROCESSO JUDICIAL" Then
            If txtRequerente.Text <> "" Then
                lblIDFiltro.Text = "9" 'SOMENTE JUDICIAL
                PopulaDataGridProcesso()
            Else
                lblMensagem.Text = "Favor digite o nome do requerente."
            End If
        End If
    End Sub

    ''' <summary>
    ''' No emptiness check, so the blank forum item is searched as nomeforum = ''.
    ''' </summary>
    Protected Sub lkbPesquisar6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkbPesquisar6.Click
        If ddlProcessos.SelectedValue = "PROCESSO JUDICIAL" Then
            lblIDFiltro.Text = "10" 'SOMENTE JUDICIAL
            PopulaDataGridProcesso()
        End If
    End Sub

    ''' <summary>
    ''' Classification search, code "11". Its button is visible only for prefeitura ID 3, and the
    ''' blank item is searched as classificacao1 = ''.
    ''' </summary>
    Protected Sub lkbPesquisar7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkbPesquisar7.Click
        If ddlProcessos.SelectedValue = "PROCESSO JUDICIAL" Then
            lblIDFiltro.Text = "11" 'SOMENTE JUDICIAL
            PopulaDataGridProcesso()
        End If
    End Sub
End Class
