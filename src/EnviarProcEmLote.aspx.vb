' Lists administrative processes held by a user and dispatches the checked ones in one batch to
' another user. The user ID and the prefeitura ID are kept in labels. Page_Load fills them, and
' every data call reads them back on postbacks. PopulaDataGrid rebuilds the grid from the search
' boxes and the chosen holder. btnEnviar_Click walks the grid's checked rows, checks each one
' through ProcessoAdministrativo and Cartorio, records a remessa, logs one audit entry and reloads
' the grid. The other handlers reload the grid, show the due date for a term, or open a popup with
' a process's history.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports CLSSCPE

Public Class EnviarProcEmLote
    Inherits System.Web.UI.Page

#Region "Load"
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' On a postback without a session user, the controls are cleared and the response is
        ' ended. No handler then runs against empty labels, whose Convert.ToInt32 calls would
        ' fail.
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If Not IsPostBack Then
            If Not Session("User") Is Nothing Then
                Dim clsPref As New Prefeitura

                lblIDUsuario.Text = CStr(Session("User"))

                Dim clsUsuario As New Usuario

                ' Labels keep these IDs across postbacks through view state, and every list and
                ' dispatch call below converts them back with Convert.ToInt32.
                lblIDPrefeitura.Text = clsPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

                ' Only the text "SIM" lets this user act for other users; any other value hides
                ' the user picker. PopulaDataGrid and btnEnviar_Click read that visibility to
                ' choose whose processes to use.
                If clsUsuario.PegaPermissaoReceberPorOutrosUsuarios(Convert.ToInt32(lblIDUsuario.Text)) = "SIM" Then
                    lblReceberPor.Visible = True
                    ddlUsuarios.Visible = True
                    ListarUsuarios()
                Else
                    lblReceberPor.Visible = False
                    ddlUsuarios.Visible = False
                End If

                ' ListarUsuarios must run before this, because PopulaDataGrid reads
                ' ddlUsuarios.SelectedValue when the picker is visible.
                PopulaDataGrid()
                ListarUsuarios1()
                ListarProvidencias()
            Else
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If


        End If

    End Sub

#End Region

#Region "Listar Usuarios"

    Private Sub ListarUsuarios()

        Dim clsUsuarios As New Usuario
        Dim dsUsuario As New DsUsuarioJU
        dsUsuario = clsUsuarios.ListarTodosUsuariosReceber(Convert.ToInt32(lblIDPrefeitura.Text), Convert.ToInt32(lblIDUsuario.Text))

        ddlUsuarios.DataSource = dsUsuario
        ' No DataValueField is set, so each item's value is the login. PegaIDUsuarioPorLogin later
        ' resolves the selected value as a login.
        ddlUsuarios.DataTextField = "Login"

        ddlUsuarios.DataBind()

    End Sub

    Private Sub ListarUsuarios1()

        Dim clsUsuarios As New Usuario
        Dim dsUsuario As New DsUsuarioJU
        dsUsuario = clsUsuarios.ListarUsuario(Convert.ToInt32(lblIDPrefeitura.Text), 0)

        ddlUsuario1.DataSource = dsUsuario
        ' The value here is the user's Nome, and btnEnviar_Click passes that name to PegaIDUsuario
        ' to find the recipient.
        ddlUsuario1.DataTextField = "Nome"

        ddlUsuario1.DataBind()

    End Sub

    Private Sub ListarProvidencias()

        Dim clsProvidencia As New Providencia
        Dim dsProvidencia As New DsProvidencia
        dsProvidencia = clsProvidencia.ListarProvidencia(Convert.ToInt32(lblIDPrefeitura.Text))

        ddlProvidencia.DataSource = dsProvidencia
        ddlProvidencia.DataTextField = "Providencia"

        ddlProvidencia.DataBind()
        ' The empty item is added after binding and selected, so no providência is chosen by
        ' default. ValidarCampos rejects the dispatch until one is picked.
        ddlProvidencia.Items.Add("")
        ddlProvidencia.SelectedValue = ""

    End Sub

#End Region

#Region "PopulaDataGrid"

    Private Sub PopulaDataGrid()
        Try

            Dim clsProcessos As New ProcessoAdministrativo
            Dim clsCorrespondencia As New Correspondencia
            Dim dsProcessos As New DsProcessoAJU
            Dim dsCorrespondencia As New DsCorrespondenciaJU
            Dim IDUser As Integer

            ' The holder whose processes are listed is the logged-in user, or, when the picker is
            ' shown, the user whose login is selected there.
            If lblReceberPor.Visible = False Then
                IDUser = Convert.ToInt32(lblIDUsuario.Text)
            Else
                Dim clsuser As New Usuario
                IDUser = clsuser.PegaIDUsuarioPorLogin(Convert.ToInt32(lblIDPrefeitura.Text), ddlUsuarios.SelectedValue)
            End If

            ' With all four boxes empty, the full list for the holder is loaded.
            If txtNumero.Text = "" And txtAssunto.Text = "" And txtObs.Text = "" And txtInteressado.Text = "" Then
                dsProcessos = clsProcessos.ListarProcessoAdminPorUsuarioEnviar(IDUser)
            End If


            ' Each filled box replaces the earlier result rather than narrowing it, so the last
            ' filled box in the order número, assunto, observação, interessado decides the list.
            ' For example, with both assunto and interessado filled, only the interessado search
            ' is shown. A número of "0" loads the full list.
            If txtNumero.Text <> "" Then
                If txtNumero.Text = "0" Then
                    dsProcessos = clsProcessos.ListarProcessoAdminPorUsuarioEnviar(IDUser)
                Else
                    dsProcessos = clsProcessos.ListarProcessoAdminPorUsuarioEnviarPorNumero(IDUser, txtNumero.Text)
                End If

            End If

            If txtAssunto.Text <> "" Then

                dsProcessos = clsProcessos.ListarProcessoAdminPorUsuarioEnviarPorAssunto(IDUser, txtAssunto.Text)

            End If

            If txtObs.Text <> "" Then
                dsProcessos = clsProcessos.ListarProcessoAdminPorUsuarioEnviarPorObservacao(IDUser, txtObs.Text)
            End If

            If txtInteressado.Text <> "" Then
                dsProcessos = clsProcessos.ListarProcessoAdminPorUsuarioEnviarPorInteressado(IDUser, txtInteressado.Text)
            End If

            ' The page size is the row count plus one, so every row fits on a single page, and it
            ' is still 1 when the list is empty. ContaItensSelecionados and the dispatch loop then
            ' see every listed process.
            GridAdmin.PageSize = dsProcessos.TbProcessoAJU.Count + 1
            GridAdmin.DataSource = dsProcessos
            GridAdmin.DataMember = "TbProcessoAJU"

            GridAdmin.DataBind()
        Catch ex As Exception
            ' Only this exact message is handled. It sets the grid back to page 0 and binds again,
            ' because the new data may have fewer pages than the current index. Any other
            ' exception is rethrown.
            If ex.Message = "Invalid CurrentPageIndex value. It must be >= 0 and < the PageCount." Then
                GridAdmin.CurrentPageIndex = 0
                PopulaDataGrid()
            Else
                Throw
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Altera a página da DataGrid.
    ''' </summary>
    ''' <param name="sender">Quem invoca o evento.</param>
    ''' <param name="e">Representa os parâmetros do evento.</param>
    ''' <remarks>Muda o índice da página e popula o DataGrid.</remarks>
    Public Sub AlteraPagina(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs)
        ' This does the same as GridAdmin_PageIndexChanged.
        GridAdmin.CurrentPageIndex = e.NewPageIndex
        PopulaDataGrid()
    End Sub

    ''' <summary>
    ''' Salva as checkbox selecionadas em ViewState.
    ''' </summary>
    ''' <param name="Nome_Check">Nome da CheckBox existente em todo o DataGrid.</param>
    ''' <param name="DataGrid">Objeto DataGrid.</param>
    Public Sub SalvaCheck(ByVal Nome_Check As String, ByVal DataGrid As WebControls.DataGrid)
        ' The checked keys are kept in view state under "arr_" plus the checkbox name, so separate
        ' checkbox columns keep separate lists.
        Dim arr As ArrayList = CType(ViewState.Item("arr_" & Nome_Check), ArrayList)
        If IsNothing(arr) = True Then
            arr = New ArrayList
        End If

        'Percorre todos os itens do DataGrid.
        Dim chk As WebControls.CheckBox
        For Each dgi As WebControls.DataGridItem In DataGrid.Items
            chk = CType(dgi.FindControl(Nome_Check), WebControls.CheckBox)
            If IsNothing(chk) = False Then
                Dim Item_Value As Integer
                ' Rows with a negative ItemIndex, such as header or footer rows, have no data key
                ' and are stored as 0.
                If dgi.ItemIndex < 0 Then
                    Item_Value = 0
                Else
                    Item_Value = Convert.ToInt32(DataGrid.DataKeys(dgi.ItemIndex))
                End If

                ' A key is added when its box is checked and not yet stored, and removed when it
                ' is stored but now unchecked. Rows on other pages keep their stored state.
                Dim Find As Boolean = arr.Contains(Item_Value)
                If Find = True And chk.Checked = False Then
                    arr.Remove(Item_Value)
                ElseIf Find = False And chk.Checked = True Then
                    arr.Add(Item_Value)
                End If
            End If
        Next
        ViewState.Item("arr_" & Nome_Check) = arr
    End Sub

    ''' <summary>
    ''' Recupera as checkbox que estão selecionadas.
    ''' </summary>
    ''' <param name="Nome_Check">Nome da checkbox.</param>
    ''' <param name="DataGrid">Objeto DataGrid.</param>
    Public Sub RecuperaCheck(ByVal Nome_Check As String, ByVal DataGrid As WebControls.DataGrid)
        Dim arr As ArrayList = CType(ViewState.Item("arr_" & Nome_Check), ArrayList)
        If IsNothing(arr) = True Then
            arr = New ArrayList
        Else
            ' Sorting does not change the result of Contains below. Boxes are only ever checked
            ' here, never cleared.
            arr.Sort()
        End If

        If arr.Count > 0 Then
            Dim chk As WebControls.CheckBox
            For Each dgi As WebControls.DataGridItem In DataGrid.Items
                chk = CType(dgi.FindControl(Nome_Check), WebControls.CheckBox)
                If IsNothing(chk) = False Then
                    Dim Item_Value As Integer = Convert.ToInt32(DataGrid.DataKeys(dgi.ItemIndex))
                    If arr.Contains(Item_Value) Then
                        chk.Checked = True
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Faz a contagem quantos itens estão selecionados na DataGrid.
    ''' </summary>
    ''' <returns>Retorna um número inteiro.</returns>
    Public Function ContaItensSelecionados() As Integer
        Dim QtdeItensSelecionados As Integer = 0
        For Each dgi As WebControls.DataGridItem In GridAdmin.Items
            ' Only data rows are counted. The header checkbox, named ckHeader, is never counted.
            If dgi.ItemType = ListItemType.Item Or dgi.ItemType = ListItemType.AlternatingItem Then
                Dim chk As WebControls.CheckBox
                chk = CType(dgi.FindControl("ckItem"), WebControls.CheckBox)
                If chk.Checked = True Then
                    QtdeItensSelecionados = QtdeItensSelecionados + 1
                End If
            End If
        Next

        Return QtdeItensSelecionados
    End Function


#End Region

#Region "Validar Campos"
    Private Function ValidarCampos() As Boolean
        ' Despite its name, Erro is True when the fields are valid, and callers treat True as
        ' passing. When both fields fail, the prazo message overwrites the providência message.
        Dim Erro As Boolean = True
        Dim PrazoValido As Short

        If ddlProvidencia.SelectedValue = "" Then
            Erro = False
            lblMsg.Text = "Favor selecione a providência."
        End If

        If txtPrazo.Text = "" Then
            Erro = False
            lblMsg.Text = "Favor informe o prazo."
        ElseIf Not Short.TryParse(txtPrazo.Text, PrazoValido) Then
            Erro = False
            lblMsg.Text = "Favor informe o prazo corretamente."
        End If

        Return Erro

    End Function

#End Region

#Region "Enviar"


    Protected Sub btnEnviar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnEnviar.Click

        Dim QtdeItensSelecionados As Integer = ContaItensSelecionados()
        Dim TotalReg As Integer = 0

        If QtdeItensSelecionados > 0 Then

            If ValidarCampos() = True Then

                Dim i As Integer = 0
                Dim clsProcessos As New ProcessoAdministrativo
                Dim clsUsuario As New Usuario
                Dim clsAudit As New Auditoria
                ' The array has one slot per checked row.
                Dim arrayIDProc(QtdeItensSelecionados - 1) As String
                Dim msg1 As String = ""
                Dim msg2reu As String = ""
                Dim msg3 As String = ""
                Dim IDUser As Integer = clsUsuario.PegaIDUsuario(Convert.ToInt32(lblIDPrefeitura.Text), ddlUsuario1.SelectedValue)
                ' ValidarCampos already accepted this text as a Short, so Convert.ToInt16 receives
                ' a value inside that range.
                Dim Prazo As Integer = Convert.ToInt16(txtPrazo.Text)
                Dim Providencia As String = ddlProvidencia.SelectedValue
                Dim dataC As Date = Date.Today
                Dim dataF As Date = dataC.AddDays(Prazo)
                ' The due date is today plus the prazo in days, at 07:00, stored as text in the
                ' current culture's format. For example, a prazo of 5 gives five days from today
                ' at 07:00.
                Dim DataFinal As String = CStr(dataF.AddHours(7))
                Dim strReuDesiste As String = "NÃO"
                Dim strSegJusta As String = "NÃO"
                Dim IDRemetente As Integer
                ' The sender follows the same rule as the grid's holder in PopulaDataGrid, so the
                ' rows being dispatched belong to the user they are sent from.
                If ddlUsuarios.Visible = True Then
                    IDRemetente = clsUsuario.PegaIDUsuarioPorLogin(Convert.ToInt32(lblIDPrefeitura.Text), ddlUsuarios.SelectedValue)
                Else
                    IDRemetente = Convert.ToInt32(lblIDUsuario.Text)
                End If


                For Each dgi As WebControls.DataGridItem In GridAdmin.Items
                    If dgi.ItemType = ListItemType.Item Or dgi.ItemType = ListItemType.AlternatingItem Then
                        Dim chk As WebControls.CheckBox
                        chk = CType(dgi.FindControl("ckItem"), WebControls.CheckBox)
                        If chk.Checked = True Then
                            'SE FOR CIVIL
                            If clsProcessos.PegaTipoProcesso(Convert.ToInt32(dgi.Cells(0).Text)) = 1 Then

                                Dim clsCart As New Cartorio

                                ' A process is dispatched only when it is not in the cartório and
                                ' has not already been dispatched by this sender. Each skip reason
                                ' keeps one fixed message, however many rows hit it.
                                If clsCart.VerificaSeProcessoEstaNoCartorio(Convert.ToInt32(dgi.Cells(0).Text)) = False Then

                                    ' The already-dispatched check uses the sender, IDRemetente.
                                    If clsProcessos.VerificaSeProcessoAdminJaFoiEnviado(Convert.ToInt32(dgi.Cells(0).Text), IDRemetente) = False Then

                                        ' Each remessa is recorded with the three fixed "NÃO"
                                        ' flags and the same providência, prazo and due date for
                                        ' every row.
                                        clsProcessos.IncluirRemessaProcessoAdmin(Convert.ToInt32(dgi.Cells(0).Text), IDRemetente, IDUser, Providencia, Prazo, DataFinal, strReuDesiste, strSegJusta, "NÃO")
                                        TotalReg = TotalReg + 1
                                    Else
                                        msg3 = "ATENÇÃO: Não foi possível despachar Processo(s) que já foram despachados, aguardando recebimento."
                                    End If
                                Else
                                    msg2reu = "ATENÇÃO: Não foi possível despachar Processo(s) que estão no cartório ou aguardando recebimento."
                                End If
                            Else
                                msg1 = "ATENÇÃO: Não foi possível despachar Processo(s) Apenso(s)."
                            End If

                        End If
                    End If
                    i = i + 1
                Next

                ' One audit entry is written per click, even if no row was dispatched. It is
                ' recorded under the logged-in user, not under IDRemetente.
                clsAudit.RegistrarAcaoEfetuada(Convert.ToInt32(lblIDPrefeitura.Text), "USUÁRIO DESPACHOU PROCESSOS ADMIN. EM LOTE", Convert.ToInt32(lblIDUsuario.Text))

                If TotalReg > 0 Then
                    lblMsg.Text = "Despacho efetuado com sucesso."
                End If
                ' The three messages are always joined with " - ", so empty parts still leave the
                ' separators.
                lblMsg1.Text = msg1 & " - " & msg2reu & " - " & msg3

                ' The grid is reloaded so that dispatched processes no longer appear, as far as
                ' the list query excludes them.
                PopulaDataGrid()

            End If
        Else
            lblMsg.Text = "Favor marque os processos que deseja enviar."
        End If

    End Sub

#End Region

#Region "Voltar"

    Protected Sub btnVoltar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnVoltar.Click

        Response.Redirect("../Remessas.aspx")

    End Sub

#End Region

#Region "Pesquisar=Número"
    Protected Sub lkbPesquisar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkbPesquisar.Click

        ' The button only checks its own box. PopulaDataGrid still applies every filled box, and
        ' the last one in its order wins.
        If txtNumero.Text <> "" Then
            PopulaDataGrid()
        Else
            lblMsg.Text = "Favor digite o número."
        End If

    End Sub
#End Region

#Region "LinkPesquisar=ASSUNTO"

    Protected Sub LinkButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkButton1.Click

        If txtAssunto.Text <> "" Then

            PopulaDataGrid()

        Else
            lblMsg.Text = "Favor digite o assunto ou parte dele."
        End If

    End Sub
#End Region

#Region "LinkPesquisar=Observação"

    Protected Sub LinkButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkButton2.Click
        If txtObs.Text <> "" Then

            PopulaDataGrid()

        Else
            lblMsg.Text = "Favor digite a observação."
        End If
    End Sub
#End Region

#Region "LinkPesquisar=Interessado"

    Protected Sub Linkbutton3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Linkbutton3.Click
        If txtInteressado.Text <> "" Then
            PopulaDataGrid()
        Else
            lblMsg.Text = "Favor digite o nome do interessado ou parte dele."
        End If

    End Sub

#End Region

#Region "ddlUsuarios.SelectedIndexChanged"
    ''' <summary>
    ''' Changing the holder reloads the grid for that user's processes.
    ''' </summary>
    Protected Sub ddlUsuarios_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlUsuarios.SelectedIndexChanged

        PopulaDataGrid()

    End Sub

#End Region

#Region "LinkPrazoData"
    Protected Sub LinkButton4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkButton4.Click

        If txtPrazo.Text <> "" Then
            Dim Dias As Double
            ' This is only a preview. Because Double is used, fractional days also work, e.g. 2.5
            ' gives noon two days from now, unlike the dispatch, which needs a whole Short and
            ' adds 7 hours.
            If Double.TryParse(txtPrazo.Text, Dias) Then
                lblPrazoData.Text = CStr(Date.Today.AddDays(Dias))
            End If
        End If

    End Sub
#End Region

#Region "GridAdmin_ItemCreated"

    Private Sub GridAdmin_ItemCreated(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridItemEventArgs) Handles GridAdmin.ItemCreated

        'Quando um item for criado dentro do DataGrid, foi feito este evento

        If e.Item.ItemType = ListItemType.Header Then

            Dim cbheader As WebControls.CheckBox

            ' The checkboxes are wired to the client-side functions selecionarTodos and
            ' desselecionarTodos. The header box passes itself to the first, and each row box
            ' calls the second when clicked.
            cbheader = CType(e.Item.FindControl("ckHeader"), WebControls.CheckBox)

            If IsNothing(cbheader) = False Then

                cbheader.Attributes.Add("onclick", "selecionarTodos(this);")

            End If

        End If

        If e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem Then

            Dim chk As WebControls.CheckBox = CType(e.Item.FindControl("ckItem"), WebControls.CheckBox)

            If IsNothing(chk) = False Then

                chk.Attributes.Add("onclick", "desselecionarTodos();")

            End If

        End If

    End Sub

#End Region

#Region "GridAdmin_PageIndexChanged"


    Private Sub GridAdmin_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles GridAdmin.PageIndexChanged
        ' Setting the index before rebinding is needed. PopulaDataGrid resets it to 0 if the index
        ' is past the new page count.
        Me.GridAdmin.CurrentPageIndex = e.NewPageIndex
        Me.PopulaDataGrid()
    End Sub

#End Region

#Region "GridAdmin_UpdateCommand"

    Private Sub GridAdmin_UpdateCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridAdmin.UpdateCommand

        Dim clsCripto As New Criptografia
        Dim strScript As String

        ' The process ID from cell 0 and the logged-in user ID are each passed through
        ' CriptografarURL with the same fixed key string before going into the popup's query
        ' string.
        strScript = "<script> window.open('../Consultas/AndamentoAdmin.aspx?idprocesso=" & clsCripto.CriptografarURL(e.Item.Cells(0).Text, "#!$a36?@")
        strScript = strScript & "&iduser=" & clsCripto.CriptografarURL(lblIDUsuario.Text, "#!$a36?@")
        strScript = strScript & "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        ' The script is written straight into the response, ahead of the page's rendered markup,
        ' so the popup opens when the postback's response loads.
        Response.Write(strScript)
    End Sub

#End Region

End Class
