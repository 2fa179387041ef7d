' Lists the administrative processes or correspondence that a user can still dispatch, and sends
' each row action to the right place: forward to another user, dispatch to the cartório, request
' more time, or open the progress history. Page_Load checks the session, keeps the user id and the
' lk origin in labels, and decides from a permission whether the "receive for" dropdown is shown.
' lblReceberPor.Visible then acts as a page-wide switch: when true, listing and cartório dispatch
' act for the user picked in ddlUsuarios instead of the logged-in user. Nearly every event ends in
' PopulaDataGrid, and row commands read the process id from cell 0 and the status text from cell
' 5.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports CLSSCPE

Public Class EnviarProc
    Inherits System.Web.UI.Page

    Private designerPlaceholderDeclaration As System.Object

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init

        'ENVIA OU DELEGA PROCESSO PARA OUTRO USUÁRIO

        'CHAMADO NO MENU 'Meus Processos' Lk = 1
        'CHAMADO NO MENU 'Remessas' Lk = 2

        InitializeComponent()
    End Sub
    ''' <summary>
    ''' On a postback with no session, the controls are cleared and Response.End stops the request,
    ''' so no control event handler runs with an empty lblIDUsuario.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        ' Only the first request fills the labels, the dropdown and the grid settings; later
        ' postbacks rely on view state for them.
        If (Not Page.IsPostBack) Then
            If Not (Session("User") Is Nothing) Then
                lblIDUsuario.Text = Session("User")
                ' lk is kept in a label so ImageButton2 still knows the return page after
                ' postbacks; the query string must carry lk, or ToString on the missing value
                ' throws.
                lbllk.Text = Request.QueryString("lk").ToString '1- é os encaminhados encontrasse em Meus Processos, 2 - veio dos processos Despachados
                'verificar a permissão de receber por outros usuários.. 
                Dim NUser As New CLSSCPE.Usuario

                ' Only the exact string "SIM" enables acting for other users, and it also shows
                ' column 8 (Responsável).
                If NUser.PegaPermissaoReceberPorOutrosUsuarios(Convert.ToInt32(lblIDUsuario.Text)) = "SIM" Then

                    lblReceberPor.Visible = True
                    ddlUsuarios.Visible = True
                    ListarUsuarios()
                    'Mostrar o campo Responsável no DataGrid
                    GridAdmin.Columns(8).Visible = True
                Else
                    ' Hiding lblReceberPor is what makes PopulaDataGrid, EditCommand and
                    ' DeleteCommand act for the logged-in user.
                    lblReceberPor.Visible = False
                    ddlUsuarios.Visible = False
                End If

                PopulaDataGrid()
                lblData.Text = Now.ToString

            Else
                ' Unlike the postback branch, the response is not ended here; the page just
                ' renders the message with its controls removed.
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills ddlUsuarios with the users of the logged-in user's prefeitura returned by
    ''' ListarTodosUsuariosReceber. Only DataTextField is set, so each item's value is its login
    ''' text, which is why callers turn SelectedValue back into an id with PegaIDUsuarioPorLogin.
    ''' </summary>
    Private Sub ListarUsuarios()
        Dim cUser As New CLSSCPE.Usuario
        Dim dsUsers As New CLSSCPE.DsUsuarioJU

        Dim cPrefeitura As New CLSSCPE.Prefeitura
        Dim idprefeitura As Integer

        idprefeitura = cPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
        dsUsers = cUser.ListarTodosUsuariosReceber(idprefeitura, Convert.ToInt32(lblIDUsuario.Text))

        ddlUsuarios.DataSource = dsUsers
        ddlUsuarios.DataTextField = "Login"
        ddlUsuarios.DataBind()
    End Sub

    ''' <summary>
    ''' Rebinds GridAdmin for the acting user and the type chosen in ddlProcessos. The grid's data
    ''' is not kept across postbacks, so every handler that changes page, filter or acting user
    ''' calls this again.
    ''' </summary>
    Private Sub PopulaDataGrid()
        Try
            'Processo Administrativo
            Dim cProcAdmin As New CLSSCPE.ProcessoAdministrativo
            Dim cCorresp As New CLSSCPE.Correspondencia

            Dim dsProcAdmin As New CLSSCPE.DsProcessoAJU
            Dim dsCorresp As New CLSSCPE.DsCorrespondenciaJU
            Dim idUsuario As Integer

            'Verifica se o campo do ReceberPor está visível, se estiver oculto a variável idUsuario recebera o id de quem está logado, caso esteja visível
            'Irá pegar o id de quem esta no campo do dropdownlist
            If lblReceberPor.Visible = False Then
                idUsuario = Convert.ToInt32(lblIDUsuario.Text)
            Else
                Dim cUsuario As New CLSSCPE.Usuario
                Dim cPrefeitura As New CLSSCPE.Prefeitura
                Dim idprefeitura As Integer

                ' The dropdown holds logins only, so the id is looked up by login within the
                ' logged-in user's prefeitura.
                idprefeitura = cPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
                idUsuario = cUsuario.PegaIDUsuarioPorLogin(idprefeitura, ddlUsuarios.SelectedValue)
            End If

            ' The two branches match the literal item values of ddlProcessos; any other value
            ' binds nothing and leaves the grid as it was.
            If ddlProcessos.SelectedValue = "PROCESSO ADMINISTRATIVO" Then
                'Mostra o campo Responsável no Grid

                GridAdmin.Columns(6).Visible = True
                GridAdmin.Columns(7).Visible = True
                If lblReceberPor.Visible Then
                    GridAdmin.Columns(8).Visible = True
                End If
                GridAdmin.Columns(9).Visible = True

                ' Only one text filter takes effect: each later non-empty box overwrites
                ' dsProcAdmin, so Interessado beats Obs, Obs beats Assunto, and Assunto beats
                ' Numero. With Numero "12" and Assunto "taxa" both filled, the subject search is
                ' shown.
                If txtNumero.Text = "" And txtAssunto.Text = "" And txtObs.Text = "" And txtInteressado.Text = "" Then
                    dsProcAdmin = cProcAdmin.ListarProcessoAdminPorUsuarioEnviar(idUsuario)
                End If
            
                If txtNumero.Text <> "" Then
                    ' A number of "0" means no number filter and returns the full list.
                    If txtNumero.Text = "0" Then
                        dsProcAdmin = cProcAdmin.ListarProcessoAdminPorUsuarioEnviar(idUsuario)
                    Else

                        dsProcAdmin = cProcAdmin.ListarProcessoAdminPorUsuarioEnviarPorNumero(idUsuario, txtNumero.Text)
                    End If
                End If
                If txtAssunto.Text <> "" Then
                    dsProcAdmin = cProcAdmin.ListarProcessoAdminPorUsuarioEnviarPorAssunto(idUsuario, txtAssunto.Text)
                End If


                If txtObs.Text <> "" Then
                    dsProcAdmin = cProcAdmin.ListarProcessoAdminPorUsuarioEnviarPorObservacao(idUsuario, txtObs.Text)
                End If

                If txtInteressado.Text <> "" Then
                    dsProcAdmin = cProcAdmin.ListarProcessoAdminPorUsuarioEnviarPorInteressado(idUsuario, txtInteressado.Text)
                End If


                Dim IntTotalRegistro As Integer
                ' Page size is row count plus one, capped at 500, so results show on one page up
                ' to 500 rows. For example, 37 rows give PageSize 38 and one page, 800 rows give
                ' two pages of 500, and zero rows still give PageSize 1, which DataGrid requires.
                IntTotalRegistro = dsProcAdmin.TbProcessoAJU.Count + 1
                If IntTotalRegistro > 500 Then
                    IntTotalRegistro = 500
                End If

                GridAdmin.PageSize = IntTotalRegistro
                GridAdmin.DataSource = dsProcAdmin
                GridAdmin.DataMember = "TbProcessoAJU"
                GridAdmin.DataBind()
            End If

            ' Correspondence reuses the same grid; the text filters are ignored and only the
            ' acting user's id is used.
            If ddlProcessos.SelectedValue = "CORRESPONDÊNCIAS" Then

                ' Column 6 is not touched here, so it keeps whatever visibility the process view
                ' last gave it.
                GridAdmin.Columns(7).Visible = False
                GridAdmin.Columns(8).Visible = False
                GridAdmin.Columns(9).Visible = False


                dsCorresp = cCorresp.ListarCorrespondenciaPorUsuarioEnvio(idUsuario)

                Dim IntTotalRegistro As Integer
                IntTotalRegistro = dsCorresp.TbCorrespondenciaJU.Count + 1
                If IntTotalRegistro > 500 Then
                    IntTotalRegistro = 500
                End If
                GridAdmin.PageSize = IntTotalRegistro
                GridAdmin.DataSource = dsCorresp
                GridAdmin.DataMember = "TbCorrespondenciaJU"
                GridAdmin.DataBind()
            End If
        Catch ex As Exception
            ' When a filter shrinks the result below the current page, binding fails with this
            ' exact message. Resetting to page 0 makes the retry succeed, so the recursion goes
            ' only one level deep. Any other error is thrown again.
            If ex.Message = "Invalid CurrentPageIndex value. It must be >= 0 and < the PageCount." Then
                GridAdmin.CurrentPageIndex = 0
                PopulaDataGrid()
            Else
                Throw
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Stores the requested page and rebinds, since DataGrid paging needs the data source bound
    ''' again on every postback.
    ''' </summary>
    Public Sub AlteraPagina(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs)
        GridAdmin.CurrentPageIndex = e.NewPageIndex
        PopulaDataGrid()
    End Sub

    ''' <summary>
    ''' Returns to the page that opened this one; an lk other than "1" or "2" leaves the user here.
    ''' </summary>
    Private Sub ImageButton2_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
        Dim lkVoltar As String = lbllk.Text

        'Responsável por receber processo(s)
        If lkVoltar = "1" Then
            Response.Redirect("../MeusDados.aspx")
        End If
        If lkVoltar = "2" Then
            Response.Redirect("../Remessas.aspx")
        End If

    End Sub

    ''' <summary>
    ''' The grid's Edit command forwards a row to another user. A process is forwarded only if it is
    ''' not an APENSO, not in the cartório, and not already sent by the logged-in user and awaiting
    ''' receipt; each refusal writes its own message to lblMsg.
    ''' </summary>
    Private Sub GridAdmin_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridAdmin.EditCommand
        If ddlProcessos.SelectedValue = "PROCESSO ADMINISTRATIVO" Then

            If e.Item.Cells(5).Text <> "APENSO" Then
                Dim cart As New CLSSCPE.Cartorio

                If cart.VerificaSeProcessoEstaNoCartorio(Convert.ToInt32(e.Item.Cells(0).Text)) = False Then

                    Dim cProcAdmin As New CLSSCPE.ProcessoAdministrativo

                    If cProcAdmin.VerificaSeProcessoAdminJaFoiEnviado(Convert.ToInt32(e.Item.Cells(0).Text), Convert.ToInt32(lblIDUsuario.Text)) = False Then

                        Dim receberpor As String
                        'Verifica se o campo ReceberPor está visível, se estiver irá passar como string o número do ID de quem está no campo do dropdownlist
                        If lblReceberPor.Visible = True Then
                            ' SelectedValue is the login text, since the dropdown sets no
                            ' DataValueField; "0" below marks acting for oneself.
                            receberpor = ddlUsuarios.SelectedValue
                        Else
                            'Se o campo ReceberPor estar oculto ele irá passar como string zero "0" ao redirecionar para o próximo formulário
                            receberpor = "0"
                        End If

                        Dim cripto As New CLSSCPE.Criptografia
                        ' Every id is encrypted with CriptografarURL before it goes into the query
                        ' string; lk=5 tells the target page where the request came from.
                        Response.Redirect("../Processos/RemessaProcAdmin.aspx?iduser=" & cripto.CriptografarURL(lblIDUsuario.Text, "KEY_HERE") & "&idprocesso=" & cripto.CriptografarURL(e.Item.Cells(0).Text, "KEY_HERE") & "&lk=5" & "&receberpor=" & cripto.CriptografarURL(receberpor, "KEY_HERE"))

                    Else
                        lblMsg.Text = "Este processo já foi despachado, aguardando recebimento."
                    End If
                Else
                    lblMsg.Text = "Este processo está no cartório ou aguardando recebimento."
                End If
            Else
                lblMsg.Text = "ATENÇÃO: Não é possível despachar o Processo Apenso, despache o Principal."
            End If
        End If

        If ddlProcessos.SelectedValue = "CORRESPONDÊNCIAS" Then
            'Atribui outro usuário a correspondência
            Dim cripto As New CLSSCPE.Criptografia
            ' Correspondence rows carry their id in cell 1, not cell 0 as process rows do.
            Response.Redirect("../Processos/RemessaCorresp.aspx?iduser=" & cripto.CriptografarURL(lblIDUsuario.Text, "KEY_HERE") & "&idprocesso=" & cripto.CriptografarURL(e.Item.Cells(1).Text, "KEY_HERE") & "&lk=5")

        End If
    End Sub

    Private Sub ddlProcessos_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlProcessos.SelectedIndexChanged
        PopulaDataGrid()

    End Sub

    ''' <summary>
    ''' The grid's Update command opens the process progress in a popup. The script tag is written
    ''' straight into the response ahead of the page markup, so the browser runs it when the reply
    ''' loads.
    ''' </summary>
    Private Sub GridAdmin_UpdateCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridAdmin.UpdateCommand
        If ddlProcessos.SelectedValue = "PROCESSO ADMINISTRATIVO" Then
            Dim cripto As New CLSSCPE.Criptografia

            Dim strScript As String = "<script> window.open('../Consultas/AndamentoAdmin.aspx?idprocesso=" & cripto.CriptografarURL(e.Item.Cells(0).Text, "KEY_HERE")
            strScript &= "&iduser=" & cripto.CriptografarURL(lblIDUsuario.Text, "KEY_HERE")

            strScript &= "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')</script>"

            Response.Write(strScript)
        End If
    End Sub

    ''' <summary>
    ''' The grid's Delete command dispatches a process to the cartório. It does not check
    ''' ddlProcessos; the confirm set in ItemDataBound goes on column 7, which the correspondence
    ''' view hides.
    ''' </summary>
    Private Sub GridAdmin_DeleteCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridAdmin.DeleteCommand
        'despachar para o cartório..
        Dim cPrefeitura As New CLSSCPE.Prefeitura

        If e.Item.Cells(5).Text <> "APENSO" Then
            Dim cart As New CLSSCPE.Cartorio
            If cart.VerificaSeProcessoEstaNoCartorio(Convert.ToInt32(e.Item.Cells(0).Text)) = False Then

                ' A process forwarded to another user and not yet received cannot also go to the
                ' cartório.
                If cart.VerificaSeProcessoFoiEnviadoParaUsuarioEEstaPendenteRecebimento(Convert.ToInt32(e.Item.Cells(0).Text)) = False Then

                    Dim idProcesso As Integer
                    idProcesso = Convert.ToInt32(e.Item.Cells(0).Text)

                    'Verifica se o campo do ReceberPor está visível, se estiver oculto a variável idUsuario recebera o id de quem está logado, caso esteja visível
                    'Irá pegar o id de quem esta no campo do dropdownlist
                    Dim idUsuario As Integer
                    If lblReceberPor.Visible = False Then
                        idUsuario = Convert.ToInt32(lblIDUsuario.Text)
                    Else
                        Dim cUsuario As New CLSSCPE.Usuario

                        Dim idprefeitura As Integer
                        idprefeitura = cPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
                        idUsuario = cUsuario.PegaIDUsuarioPorLogin(idprefeitura, ddlUsuarios.SelectedValue)
                    End If

                    ' The remessa is recorded for the acting user, which is the dropdown selection
                    ' when lblReceberPor is visible.
                    cart.IncluirRemessaCartorarios(idProcesso, idUsuario)
                    lblMsg.Text = "Processo despachado para o cartório, aguardando o recebimento."

                    'VAI CLASSE AUDITORIA E INSERE A AÇÃO NO BANCO DE DADOS

                    Dim cAuditoria As New CLSSCPE.Auditoria
                    ' The audit entry uses the acting user's prefeitura and id, not the logged-in
                    ' user's, with the process number in the message text.
                    Dim idPref As Integer = cPrefeitura.PegaIDPrefeituraPorUsuario(idUsuario)

                    Dim cProcAdmin As New CLSSCPE.ProcessoAdministrativo
                    cAuditoria.RegistrarAcaoEfetuada(idPref, "USUÁRIO DESPACHOU PROCESSO Nº " & cProcAdmin.PegaNumeroProcessoAdmin(idProcesso) & " PARA O CARTÓRIO", idUsuario)

                    ' Rebinds so the list reflects the dispatch.
                    PopulaDataGrid()
                Else
                    lblMsg.Text = "ATENÇÃO: Não é possível despachar o Processo para o Cartório, pois este foi despachado para outro usuário e está pendente de recebimento."
                End If
            Else
                lblMsg.Text = "Este processo já está no cartório."
            End If
        Else
            lblMsg.Text = "ATENÇÃO: Não é possível despachar o Processo Apenso, despache o Principal."

        End If
    End Sub

    ''' <summary>
    ''' Adds a browser confirm to column 7's link button on each data row; if the user cancels,
    ''' confirm returns false and no postback fires, so DeleteCommand never runs.
    ''' </summary>
    Private Sub GridAdmin_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridItemEventArgs) Handles GridAdmin.ItemDataBound

        If e.Item.ItemType <> ListItemType.Header And e.Item.ItemType <> ListItemType.Footer Then
            Dim linkBtnReceber As LinkButton = CType(e.Item.Cells(7).Controls(0), LinkButton)

            linkBtnReceber.Attributes("onclick") = "javascript:return confirm('Tem certeza que deseja despachar o processo Nº " & DataBinder.Eval(e.Item.DataItem, "Numero") & " para o Cartório?')"
        End If

    End Sub

    ''' <summary>
    ''' Changing the acting user reloads the grid with that user's items.
    ''' </summary>
    Private Sub ddlUsuarios_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlUsuarios.SelectedIndexChanged
        PopulaDataGrid()
    End Sub

    ''' <summary>
    ''' Each search button requires its own box, but PopulaDataGrid reads all four boxes, so text
    ''' left in another box can still override this search by the precedence noted there.
    ''' </summary>
    Private Sub lkbPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkbPesquisar.Click
        If txtNumero.Text <> "" Then
            PopulaDataGrid()
        Else
            lblMsg.Text = "Favor digite o número."
        End If
    End Sub

    ''' <summary>
    ''' The grid's Cancel command requests more time for a process through SolicitarPrazo. It uses
    ''' the same checks as forwarding, and only the encrypted process id and lk=5 are passed.
    ''' </summary>
    Private Sub GridAdmin_CancelCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridAdmin.CancelCommand
        If ddlProcessos.SelectedValue = "PROCESSO ADMINISTRATIVO" Then
            If e.Item.Cells(5).Text <> "APENSO" Then
                Dim cart As New CLSSCPE.Cartorio

                If cart.VerificaSeProcessoEstaNoCartorio(Convert.ToInt32(e.Item.Cells(0).Text)) = False Then

                    Dim cProcAdmin As New CLSSCPE.ProcessoAdministrativo

                    If cProcAdmin.VerificaSeProcessoAdminJaFoiEnviado(Convert.ToInt32(e.Item.Cells(0).Text), Convert.ToInt32(lblIDUsuario.Text)) = False Then

                        Dim cript As New CLSSCPE.Criptografia
                        Response.Redirect("SolicitarPrazo.aspx?idprocesso=" & cript.CriptografarURL(e.Item.Cells(0).Text, "KEY_HERE") & "&lk=5")

                    Else
                        lblMsg.Text = "Este processo foi despachado para outro usuário, aguardando recebimento."
                    End If
                Else
                    lblMsg.Text = "Este processo está no cartório."
                End If
            Else
                lblMsg.Text = "ATENÇÃO: Não é possível solicitar mais prazo para o Processo Apenso, só para o Principal."
            End If
        End If
    End Sub

    ''' <summary>
    ''' Subject search; it needs text in txtAssunto, then rebinds.
    ''' </summary>
    Private Sub LinkButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkButton1.Click
        If txtAssunto.Text <> "" Then
            PopulaDataGrid()
        Else
            lblMsg.Text = "Favor digite o assunto ou parte dele."
        End If
    End Sub

    ''' <summary>
    ''' Observation search; it needs text in txtObs, then rebinds.
    ''' </summary>
    Private Sub LinkButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkButton2.Click
        If txtObs.Text <> "" Then
            PopulaDataGrid()
        Else
            lblMsg.Text = "Favor digite a observação."
        End If
    End Sub

    ''' <summary>
    ''' Interested-party search; it needs text in txtInteressado, and that box has the highest
    ''' precedence in PopulaDataGrid.
    ''' </summary>
    Private Sub Linkbutton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton3.Click
        If txtInteressado.Text <> "" Then
            PopulaDataGrid()
        Else
            lblMsg.Text = "Favor digite o nome do interessado ou parte dele."
        End If
    End Sub
End Class
