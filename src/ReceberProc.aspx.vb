' Lets the logged-in user mark listed items as received, either administrative processes or
' correspondences depending on ddlProcessos. On the first request, Page_Load copies the session
' user id into lblIDUsuario and the "lk" query value into lbllk. If the user may receive on behalf
' of others, it shows and fills ddlUsuarios, then binds the grid. PopulaDataGrid is the single
' rebind path, called after load, receipt, paging and each dropdown change. Imagebutton1_Click
' works through the checked rows, records each receipt and an audit entry, then rebinds. State
' between postbacks lives in label texts and visibility kept in view state.
Imports CLSSCPE
Imports System.Web.UI.WebControls

Public Class ReceberProc
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Protected WithEvents lblData As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Holds the session user id as text; every handler converts it with Convert.ToInt32, so it
    ''' must stay numeric.
    ''' </summary>
    Protected WithEvents lblIDUsuario As System.Web.UI.WebControls.Label
    Protected WithEvents GridAdmin As System.Web.UI.WebControls.DataGrid
    Protected WithEvents ImageButton2 As System.Web.UI.WebControls.ImageButton
    Protected WithEvents Imagebutton1 As System.Web.UI.WebControls.ImageButton
    Protected WithEvents ddlProcessos As System.Web.UI.WebControls.DropDownList
    Protected WithEvents lblMsg As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Value of the "lk" query parameter, read by ImageButton2_Click to choose the return page.
    ''' </summary>
    Protected WithEvents lbllk As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Its Visible flag also records whether the user may receive for others, and PopulaDataGrid
    ''' branches on it instead of asking again.
    ''' </summary>
    Protected WithEvents lblReceberPor As System.Web.UI.WebControls.Label
    Protected WithEvents ddlUsuarios As System.Web.UI.WebControls.DropDownList
    Protected WithEvents lblNumero As System.Web.UI.WebControls.Label

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        '
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' A postback without a session user clears the controls and ends the response, so no event
    ''' handler runs afterwards.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If IsPostBack = False Then
            If Session("User") Is Nothing = False Then
                Dim usuario As Usuario
                lblIDUsuario.Text = CStr(Session("User"))
                ' The "lk" parameter is required here, because ToString is called on the query
                ' value directly.
                Me.lbllk.Text = Request.QueryString("lk").ToString

                'Vê se o usuário tem a permissão de Receber por outros usuários
                usuario = New Usuario
                ' Only the exact return "SIM" shows the user picker. Visibility must be set before
                ' PopulaDataGrid, which reads lblReceberPor.Visible.
                If usuario.PegaPermissaoReceberPorOutrosUsuarios(Convert.ToInt32(lblIDUsuario.Text)) = "SIM" Then
                    lblReceberPor.Visible = True
                    ddlUsuarios.Visible = True
                    ' Bound before the grid, so the first listed login is the SelectedValue used
                    ' when the grid is first filled.
                    ListarUsuarios()
                Else
                    lblReceberPor.Visible = False
                    ddlUsuarios.Visible = False
                End If
                'Popula grid
                PopulaDataGrid()

                lblData.Text = Now.ToString
            Else
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

    ''' <summary>
    ''' No DataValueField is set, so each item's value is its Login text. SelectedValue comparisons
    ''' and PegaIDUsuarioPorLogin depend on that.
    ''' </summary>
    Private Sub ListarUsuarios()
        Dim usuario As New Usuario
        Dim dsUsuario As New DsUsuarioJU
        Dim prefeitura As New Prefeitura
        Dim idPrefeitura As New Integer


        idPrefeitura = prefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        dsUsuario = usuario.ListarTodosUsuariosReceber(idPrefeitura, Convert.ToInt32(lblIDUsuario.Text))

        ddlUsuarios.DataSource = dsUsuario
        ddlUsuarios.DataTextField = "Login"
        ddlUsuarios.DataBind()
    End Sub

    ''' <summary>
    ''' Only rows on the grid's current page are visited. Each checked row is received for the
    ''' logged user, or for the login chosen in ddlUsuarios, and audited; the grid is then rebound.
    ''' </summary>
    Private Sub Imagebutton1_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles Imagebutton1.Click
        Dim itm As DataGridItem
        Dim processoAdmin As New ProcessoAdministrativo
        Dim correspondencia As New Correspondencia
        Dim auditoria As New Auditoria
        Dim strNumProcesso As String
        Dim idPrefeitura As Int32
        Dim prefeitura As New Prefeitura
        Dim idProcesso As Int32
        Dim idUsuario As Int32 = 0
        Dim usuario As New Usuario

        'Retorna o ID da prefeitura
        idPrefeitura = prefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
        Dim ResultLogin As String
        Dim ResultLoginApos As String

        For Each itm In GridAdmin.Items
            ' Header, footer and pager rows are skipped; they carry no ckItem checkbox and no id
            ' cell.
            If (itm.ItemType = ListItemType.Item) Or (itm.ItemType = ListItemType.AlternatingItem) Then
                Dim ck As CheckBox = CType(itm.FindControl("ckItem"), CheckBox)
                If ck.Checked = True Then

                    If ddlProcessos.SelectedValue = "PROCESSO ADMINISTRATIVO" Then

                        ' For processes the id sits in cell 0; the correspondence branch reads
                        ' cell 2, following the grid's column layout.
                        idProcesso = Convert.ToInt32(itm.Cells(0).Text)
                        strNumProcesso = processoAdmin.PegaNumeroProcessoAdmin(idProcesso)
                        'Se o login for o que está logado, insere a informação somente com um id, 
                        'Se o login não for o usuário logado, da um select para trazer aquele ID
                        If usuario.PegaLoginUsuario(Convert.ToInt32(lblIDUsuario.Text)) = Me.ddlUsuarios.SelectedValue Or Me.ddlUsuarios.SelectedValue = "" Then
                            processoAdmin.ReceberProcessoAdmin(idProcesso, Convert.ToInt32(lblIDUsuario.Text))
                            auditoria.RegistrarAcaoEfetuada(idPrefeitura, "USUÁRIO RECEBEU PROCESSO ADMINISTRATIVO Nº " & strNumProcesso, Convert.ToInt32(lblIDUsuario.Text))
                        Else
                            ' The audit text names both logins as "logged / chosen", for example
                            ' "USUÁRIO A / B", and is stored under the chosen user's id.
                            ResultLogin = usuario.PegaLoginUsuario(Convert.ToInt32(lblIDUsuario.Text))
                            ResultLoginApos = Me.ddlUsuarios.SelectedValue
                            idUsuario = usuario.PegaIDUsuarioPorLogin(idPrefeitura, ResultLoginApos)
                            processoAdmin.ReceberProcessoAdmin(idProcesso, idUsuario)
                            auditoria.RegistrarAcaoEfetuada(idPrefeitura, "USUÁRIO " & ResultLogin & " / " & ResultLoginApos & " RECEBEU PROCESSO ADMINISTRATIVO Nº " & strNumProcesso, idUsuario)
                        End If
                        Me.lblMsg.Text = "Processo(s) recebido(s) com sucesso."
                    End If

                    If ddlProcessos.SelectedValue = "CORRESPONDÊNCIAS" Then
                        ' Correspondences are received by id alone; who received them appears only
                        ' in the audit text.
                        idProcesso = Convert.ToInt32(itm.Cells(2).Text)
                        correspondencia.ReceberCorrespondencia(idProcesso)
                        'Se o login for o que está logado, insere a informação somente com um id, 
                        'Se o login não for o usuário logado, insere as 2 informações '' Login Logado:Usuario Logado/Login que vai receber:Login que vai receber
                        If usuario.PegaLoginUsuario(Convert.ToInt32(lblIDUsuario.Text)) = Me.ddlUsuarios.SelectedValue Or Me.ddlUsuarios.SelectedValue = "" Then
                            auditoria.RegistrarAcaoEfetuada(idPrefeitura, "USUÁRIO RECEBEU CORRESPONDÊNCIA", Convert.ToInt32(lblIDUsuario.Text))
                        Else
                            ResultLogin = usuario.PegaLoginUsuario(Convert.ToInt32(lblIDUsuario.Text))
                            ResultLoginApos = Me.ddlUsuarios.SelectedValue
                            ' Here the chosen login comes first ("chosen / logged"), and the entry
                            ' is always stored under the logged user's id.
                            auditoria.RegistrarAcaoEfetuada(idPrefeitura, "USUÁRIO " & ResultLoginApos & " / " & ResultLogin & " RECEBEU CORRESPONDÊNCIA", Convert.ToInt32(lblIDUsuario.Text))
                        End If


                        Me.lblMsg.Text = "Correspondência(s) recebida(s) com sucesso."
                    End If

                End If
            End If

        Next

        ' Rebinding drops the received items, which can leave the current page index past the end;
        ' PopulaDataGrid's catch handles that.
        PopulaDataGrid()
    End Sub

    ''' <summary>
    ''' Picks whose items to list: the logged user when the picker is hidden, otherwise the id of
    ''' the login selected in ddlUsuarios. It then binds the list chosen in ddlProcessos and writes
    ''' the row count to lblNumero.
    ''' </summary>
    Private Sub PopulaDataGrid()
        Dim idUsuario As Int32
        Dim correspondencia As Correspondencia
        Dim dsProcesso As DsProcessoAJU
        Dim dsCorrespondencia As DsCorrespondenciaJU
        Dim processo As ProcessoAdministrativo
        Dim qtd As Integer

        Try
            processo = New ProcessoAdministrativo
            correspondencia = New Correspondencia
            dsProcesso = New DsProcessoAJU
            dsCorrespondencia = New DsCorrespondenciaJU

            If Me.lblReceberPor.Visible = False Then
                idUsuario = Convert.ToInt32(lblIDUsuario.Text)
            Else
                Dim idPrefeitura As Int32
                Dim usuario As New Usuario
                Dim prefeitura As New Prefeitura
                idPrefeitura = prefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
                idUsuario = usuario.PegaIDUsuarioPorLogin(idPrefeitura, Me.ddlUsuarios.SelectedValue)
            End If


            'Processos Administrativos
            If ddlProcessos.SelectedValue = "PROCESSO ADMINISTRATIVO" Then
                ' Column 5 is shown only for processes and hidden for correspondences.
                Me.GridAdmin.Columns(5).Visible = True
                dsProcesso = processo.ListarProcessoAdminPorUsuario(idUsuario)
                ' qtd is the row count plus one. Three rows give 3 + 1 = 4, and lblNumero later
                ' shows 4 - 1 = 3.
                qtd = dsProcesso.TbProcessoAJU.Count + 1

                ' A PageSize one larger than the row count keeps all rows on a single page. The +1
                ' also keeps PageSize at least 1 on an empty list, since DataGrid rejects values
                ' below 1.
                GridAdmin.PageSize = qtd
                GridAdmin.DataSource = dsProcesso
                GridAdmin.DataMember = "TbProcessoAJU"
                GridAdmin.DataBind()
            End If

            'Correspondências
            If ddlProcessos.SelectedValue = "CORRESPONDÊNCIAS" Then
                Me.GridAdmin.Columns(5).Visible = False
                dsCorrespondencia = correspondencia.ListarCorrespondenciaPorUsuario(idUsuario)
                qtd = dsCorrespondencia.TbCorrespondenciaJU.Count + 1

                GridAdmin.PageSize = qtd
                GridAdmin.DataSource = dsCorrespondencia
                GridAdmin.DataMember = "TbCorrespondenciaJU"
                GridAdmin.DataBind()
            End If

            ' qtd below 2 means no rows, or a ddlProcessos value matching neither branch, which
            ' leaves qtd at 0.
            If qtd < 2 Then
                lblNumero.Text = "0"
            Else
                lblNumero.Text = Convert.ToString(qtd - 1)
            End If
        Catch ex As Exception
            ' After receipts shrink the list, the stored page index can pass the last page. The
            ' binding is then retried from page 0. This case is recognised as an HttpException
            ' raised while a page other than 0 is selected, and any other exception is rethrown.
            If TypeOf ex Is System.Web.HttpException AndAlso GridAdmin.CurrentPageIndex > 0 Then
                GridAdmin.CurrentPageIndex = 0
                PopulaDataGrid()
            Else
                'erro genérico
                Throw
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Same work as GridAdmin_PageIndexChanged: stores the new index and rebinds.
    ''' </summary>
    Public Sub AlteraPagina(ByVal sender As Object, ByVal e As DataGridPageChangedEventArgs)
        GridAdmin.CurrentPageIndex = e.NewPageIndex
        PopulaDataGrid()
    End Sub

    ''' <summary>
    ''' Re-checks the Nome_Check boxes whose row key is in the list saved under "arr_" &amp;
    ''' Nome_Check. Matching uses DataGrid.DataKeys, so the grid must be bound with a key field.
    ''' Sorting does not change what Contains finds.
    ''' </summary>
    Public Sub RecuperaCheck(ByVal Nome_Check As String, ByVal DataGrid As DataGrid)
        Dim arr As ArrayList
        If Not IsNothing(ViewState("arr_" & Nome_Check)) Then
            arr = CType(ViewState("arr_" & Nome_Check), ArrayList)
            Call arr.Sort()
        Else
            arr = New ArrayList
        End If

        'Se a quantidade de itens no array for maior que zero
        If arr.Count > 0 Then
            For Each dgi As DataGridItem In DataGrid.Items
                Dim ck As CheckBox = CType(dgi.FindControl(Nome_Check), CheckBox)
                If Not IsNothing(ck) Then

                    Dim Codigo As Integer = Convert.ToInt32(DataGrid.DataKeys.Item(dgi.ItemIndex))
                    'seta o checked como verdadeiro caso o item exista no array
                    If arr.Contains(Codigo) = True Then
                        ck.Checked = True
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Merges the current page into the saved list: checked keys not yet present are added, and
    ''' unchecked keys that are present are removed. Keys from other pages stay. For example, {4, 7}
    ''' with 7 unchecked and 9 checked here becomes {4, 9}.
    ''' </summary>
    Public Sub SalvaCheck(ByVal Nome_Check As String, ByVal DataGrid As DataGrid)
        Dim arr As ArrayList
        If Not IsNothing(ViewState("arr_" & Nome_Check)) Then
            arr = CType(ViewState("arr_" & Nome_Check), ArrayList)
        Else
            arr = New ArrayList
        End If

        For Each dgi As DataGridItem In DataGrid.Items
            Dim ck As CheckBox = CType(dgi.FindControl(Nome_Check), CheckBox)
            If Not IsNothing(ck) Then
                Dim Codigo As Integer
                'Atenção, saber utilizar o "|" e "&" não é brincadeira
                If dgi.ItemIndex < 0 Then
                    Codigo = 0
                Else
                    Codigo = Convert.ToInt32(DataGrid.DataKeys.Item(dgi.ItemIndex))
                End If
                'Remove o item caso ele já exista porém está desmarcado no grid 
                Dim exist As Boolean = arr.Contains(Codigo)
                If (exist And (ck.Checked = False)) Then
                    arr.Remove(Codigo)
                ElseIf (exist = False And ck.Checked) Then
                    arr.Add(Codigo)
                End If
            End If
        Next

        'Salva o array na viewstate
        ViewState("arr_" & Nome_Check) = arr

    End Sub

    Private Sub GridAdmin_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles GridAdmin.PageIndexChanged
        GridAdmin.CurrentPageIndex = e.NewPageIndex
        PopulaDataGrid()
    End Sub

    ''' <summary>
    ''' Adds client onclick calls while items are created, including on postbacks. The header
    ''' checkbox calls selecionarTodos(this), and each row checkbox calls desselecionarTodos().
    ''' </summary>
    Private Sub GridAdmin_ItemCreated(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridItemEventArgs) Handles GridAdmin.ItemCreated
        If e.Item.ItemType = ListItemType.Header Then
            Dim ck As CheckBox = CType(e.Item.FindControl("ckHeader"), CheckBox)
            If Not IsNothing(ck) Then
                ck.Attributes.Add("onclick", "selecionarTodos(this);")
            End If
        End If

        If e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem Then
            Dim ck As CheckBox = CType(e.Item.FindControl("ckItem"), CheckBox)
            If Not IsNothing(ck) Then
                ck.Attributes.Add("onclick", "desselecionarTodos();")
            End If
        End If
    End Sub

    ''' <summary>
    ''' "1" returns to MeusDados.aspx and "2" to Remessas.aspx; any other value stays on this page.
    ''' Response.Redirect(url) ends the response, so the second test is not reached after the first
    ''' redirect.
    ''' </summary>
    Private Sub ImageButton2_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
        If lbllk.Text = "1" Then
            Me.Response.Redirect("../MeusDados.aspx")
        End If
        If lbllk.Text = "2" Then
            Me.Response.Redirect("../Remessas.aspx")
        End If
    End Sub

    ''' <summary>
    ''' The page index is kept across the rebind; if it now passes the last page, the catch in
    ''' PopulaDataGrid resets it to 0.
    ''' </summary>
    Private Sub ddlProcessos_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlProcessos.SelectedIndexChanged
        PopulaDataGrid()
    End Sub

    ''' <summary>
    ''' Changing the chosen user rebinds the grid with that user's items.
    ''' </summary>
    Private Sub ddlUsuarios_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlUsuarios.SelectedIndexChanged
        PopulaDataGrid()
    End Sub

    ''' <summary>
    ''' Writes a script ahead of the page output that opens AndamentoAdmin.aspx in a popup. The
    ''' process id from cell 0 and the logged user id are each passed through CriptografarURL with
    ''' the same key string.
    ''' </summary>
    Private Sub GridAdmin_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridAdmin.EditCommand
        Dim scriptString As String
        Dim criptor As New Criptografia
        scriptString = "<script> window.open('../Consultas/AndamentoAdmin.aspx?idprocesso=" & criptor.CriptografarURL(e.Item.Cells(0).Text, "<URL_KEY>")
        scriptString += "&iduser=" & criptor.CriptografarURL(lblIDUsuario.Text, "<URL_KEY>")
        scriptString += "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        Response.Write(scriptString)
    End Sub


End Class
