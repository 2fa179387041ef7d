' Serves a report page that lists administrative processes in gridRelatorio. On the first load,
' Page_Load copies the session user into lblIDUsuario, fills the user dropdown and adds input
' masks to the date boxes. Later postbacks read the user ID back from lblIDUsuario rather than
' from the session. Searching (Imagebutton1) and reordering (ddlOrdenar) both go through
' PopulaDatagrid, which reads every filter control and picks a ProcessoAdministrativo query scoped
' by the ID that PegaIDPrefeituraPorUsuario returns for that user. A grid edit command writes a
' script that opens AndamentoAdmin.aspx in a new window, with the process and user IDs encrypted.
Imports CLSSCPE
Imports System.Web.UI.WebControls

Partial Public Class Relatorios
    Inherits System.Web.UI.Page

#Region "Web Form Designer Generated Code"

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

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A postback without a session user is stopped here: the controls are cleared and
        ' Response.End ends the request, so no event handler runs.
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If IsPostBack = False Then
            If Not Session("User") Is Nothing Then
                ' Only the first request reads the session. ListarUsuarios and PopulaDatagrid
                ' parse this label's text with Convert.ToInt32, so it must hold a numeric ID.
                Me.lblIDUsuario.Text = Session("User")

                ListarUsuarios()

                ' Each keypress in the four date boxes calls the client-side formatar function
                ' with the ##/##/#### pattern.
                txtDataFinal.Attributes.Add("OnKeyPress", "formatar(this, '##/##/####')")
                txtDataInicio.Attributes.Add("OnKeyPress", "formatar(this, '##/##/####')")
                txtDataFinal0.Attributes.Add("OnKeyPress", "formatar(this, '##/##/####')")
                txtDataInicio0.Attributes.Add("OnKeyPress", "formatar(this, '##/##/####')")

            Else
                ' Unlike the postback case above, the response is not ended here, so the rest of
                ' the page lifecycle still runs.
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

#Region "Subs"

    Private Sub ListarUsuarios()
        Dim objUsuario As Usuario = New Usuario
        Dim ds As DsUsuarioJU = New DsUsuarioJU
        Dim objPref As Prefeitura = New Prefeitura
        Dim IDPref As Integer

        IDPref = objPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        ds = objUsuario.ListarUsuario(IDPref, 0)

        ddlUsuario.DataSource = ds
        ddlUsuario.DataTextField = "Nome"
        ddlUsuario.DataBind()
        ddlUsuario.Items.Add("TODOS")
        ddlUsuario.Items(ddlUsuario.Items.Count - 1).Selected = True

    End Sub

    ''' <summary>
    ''' The filter blocks below are independent Ifs, not ElseIf, so when several match, the last
    ''' one's result wins. Example: with only txtInteressado filled, the first block loads the full
    ''' list and the interessado block then replaces it. If no block matches, ds stays the empty
    ''' dataset created here and the grid shows 0.
    ''' </summary>
    Private Sub PopulaDatagrid()
        Dim objProcAdmin As ProcessoAdministrativo = New ProcessoAdministrativo
        Dim ds As DsRelatorioProcAdmin = New DsRelatorioProcAdmin
        Dim objPref As Prefeitura = New Prefeitura
        Dim IDPref As Integer
        Dim qtd As Integer

        IDPref = objPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
        Dim intOrder As Integer = Convert.ToInt32(ddlOrdenar.SelectedValue)

        ' This block does not look at txtNumProcInicial, txtNumProcFinal or txtInteressado, so the
        ' later blocks for those fields override its full list.
        If txtDataInicio.Text = "" And txtDataFinal.Text = "" And txtDataInicio0.Text = "" And txtDataFinal0.Text = "" _
        And txtNumProcesso.Text = "" And ddlUsuario.SelectedValue = "TODOS" And txtAssunto.Text = "" _
        And ddlClassifica.SelectedValue = "TODOS" And txtObs.Text = "" Then

            ds = objProcAdmin.ListarDadosRelatorioProcAdmin(IDPref, intOrder)

        End If

        If txtDataInicio.Text <> "" And txtDataFinal.Text <> "" And txtNumProcesso.Text = "" And ddlUsuario.SelectedValue = "TODOS" _
        And txtAssunto.Text = "" And ddlClassifica.SelectedValue = "TODOS" Then

            ds = objProcAdmin.ListarDadosRelatorioProcAdminPorPeriodo(IDPref, txtDataInicio.Text, txtDataFinal.Text, intOrder)

        End If

        If txtDataInicio0.Text <> "" And txtDataFinal0.Text <> "" And txtNumProcesso.Text = "" And ddlUsuario.SelectedValue = "TODOS" _
        And txtAssunto.Text = "" And ddlClassifica.SelectedValue = "TODOS" Then

            ds = objProcAdmin.ListarDadosRelatorioProcAdminPorPeriodoAutuado(IDPref, txtDataInicio0.Text, txtDataFinal0.Text, intOrder)

        End If

        If txtDataInicio.Text = "" And txtDataFinal.Text = "" And txtNumProcesso.Text <> "" And ddlUsuario.SelectedValue = "TODOS" _
        And txtAssunto.Text = "" And ddlClassifica.SelectedValue = "TODOS" Then

            ds = objProcAdmin.ListarDadosRelatorioProcAdminPorNumero(IDPref, txtNumProcesso.Text)

        End If

        ' The range test ignores every other filter. Any earlier result is replaced whenever both
        ' range boxes are filled.
        If txtNumProcInicial.Text <> "" And txtNumProcFinal.Text <> "" Then

            ' This compares numbers, not text: a range of 2 to 10 goes to the range query, while
            ' 10 to 9 falls through to a lookup of process 10 alone.
            If Val(txtNumProcFinal.Text) >= Val(txtNumProcInicial.Text) Then
                ds = objProcAdmin.ListarDadosRelatorioProcAdminPorFaixa(IDPref, txtNumProcInicial.Text, txtNumProcFinal.Text, intOrder)
            Else
                ds = objProcAdmin.ListarDadosRelatorioProcAdminPorNumero(IDPref, txtNumProcInicial.Text)
            End If

        End If

        If txtDataInicio.Text = "" And txtDataFinal.Text = "" And txtNumProcesso.Text = "" And txtAssunto.Text = "" _
        And ddlClassifica.SelectedValue = "TODOS" And ddlUsuario.SelectedValue <> "TODOS" Then

            Dim IDUsuario As Integer
            Dim objUsuario As Usuario = New Usuario
            ' SelectedValue here is the user's name (see ListarUsuarios), which PegaIDUsuario
            ' turns into an ID within the same IDPref.
            IDUsuario = objUsuario.PegaIDUsuario(IDPref, ddlUsuario.SelectedValue)

            ds = objProcAdmin.ListarDadosRelatorioProcAdminPorUsuario(IDPref, IDUsuario, intOrder)

        End If

        If txtDataInicio.Text = "" And txtDataFinal.Text = "" And txtNumProcesso.Text = "" And ddlClassifica.SelectedValue = "TODOS" _
        And ddlUsuario.SelectedValue = "TODOS" And txtAssunto.Text <> "" Then

            ds = objProcAdmin.ListarDadosRelatorioProcAdminPorAssunto(IDPref, txtAssunto.Text, intOrder)

        End If

        If txtDataInicio.Text = "" And txtDataFinal.Text = "" And txtNumProcesso.Text = "" And ddlUsuario.SelectedValue = "TODOS" _
        And txtAssunto.Text = "" And ddlClassifica.SelectedValue <> "TODOS" Then

            ds = objProcAdmin.ListarDadosRelatorioProcAdminPorClassific(IDPref, ddlClassifica.SelectedValue, intOrder)

        End If

        If txtDataInicio.Text = "" And txtDataFinal.Text = "" And txtNumProcesso.Text = "" And ddlUsuario.SelectedValue = "TODOS" _
        And txtAssunto.Text = "" And ddlClassifica.SelectedValue = "TODOS" And txtObs.Text <> "" Then

            ds = objProcAdmin.ListarDadosRelatorioProcAdminPorObservacao(IDPref, txtObs.Text, intOrder)

        End If

        If txtDataInicio.Text = "" And txtDataFinal.Text = "" And txtNumProcesso.Text = "" And ddlUsuario.SelectedValue = "TODOS" _
        And txtAssunto.Text = "" And ddlClassifica.SelectedValue = "TODOS" And txtObs.Text = "" And txtInteressado.Text <> "" Then

            ds = objProcAdmin.ListarDadosRelatorioProcAdminPorInteressado(IDPref, txtInteressado.Text, intOrder)

        End If

        ' This block runs only when every filter except the process number is filled. Unlike the
        ' other queries, it is not passed IDPref.
        If txtDataInicio.Text <> "" And txtDataFinal.Text <> "" And txtNumProcesso.Text = "" _
        And ddlUsuario.SelectedValue <> "TODOS" And txtAssunto.Text <> "" _
        And ddlClassifica.SelectedValue <> "TODOS" And txtObs.Text <> "" Then

            Dim IDUsuario As Integer
            Dim objUsuario As Usuario = New Usuario
            IDUsuario = objUsuario.PegaIDUsuario(IDPref, ddlUsuario.SelectedValue)

            ds = objProcAdmin.ListarDadosRelatorioProcAdminPorTodosFiltros(txtDataInicio.Text, txtDataFinal.Text, _
                                                                           ddlClassifica.SelectedValue, txtAssunto.Text, _
                                                                           IDUsuario, intOrder, txtObs.Text)

        End If

        'resultado da contagem(não é feita pelo count do dataset)
        qtd = ds.TbProcessoAJU.Count

        ' Setting PageSize one above the row count keeps every row on one page. The +1 keeps
        ' PageSize at 1 or more when qtd is 0, since DataGrid rejects a size below 1.
        gridRelatorio.PageSize = qtd + 1
        gridRelatorio.DataSource = ds.TbProcessoAJU
        gridRelatorio.DataMember = "TbProcessoAJU"
        gridRelatorio.DataBind()

        'se a quantidade for maior que zero senão exibe 0
        If qtd > 0 Then
            Me.lblTot.Text = "Quantidade de Processos: " & qtd.ToString
        Else
            Me.lblTot.Text = "Quantidade de Processos: 0"
        End If

    End Sub

#End Region

    Private Sub ImageButton2_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
        Response.Redirect("../Pesquisas.aspx")
    End Sub

    ''' <summary>
    ''' The search button checks any filled date pair with IsDate before querying. A partly filled
    ''' pair skips validation and only blocks that need both dates can match.
    ''' </summary>
    Private Sub Imagebutton1_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles Imagebutton1.Click
        If txtDataInicio0.Text <> "" And txtDataFinal0.Text <> "" Then
            If IsDate(txtDataInicio0.Text) = False Or IsDate(txtDataFinal0.Text) = False Then
                Me.lblTot.Text = "Favor preencha o(s) campo(s) de Data(s) corretamente."
                Exit Sub
            End If
        End If
        If txtDataInicio.Text <> "" And txtDataFinal.Text <> "" Then
            ' The txtDataInicio0 pair is checked above; here the txtDataInicio pair is checked
            ' with IsDate.
            If IsDate(txtDataInicio.Text) = True And IsDate(txtDataFinal.Text) = True Then
                ' PopulaDatagrid reads the text boxes, so they can be cleared only after it runs.
                ' The dropdowns are not reset, so a later ddlOrdenar change queries with empty
                ' text boxes and the current dropdown choices.
                PopulaDatagrid()
                txtDataInicio.Text = ""
                txtDataFinal.Text = ""
                txtDataInicio0.Text = ""
                txtDataFinal0.Text = ""
                txtNumProcesso.Text = ""
                txtNumProcInicial.Text = ""
                txtNumProcFinal.Text = ""
                txtAssunto.Text = ""
                txtObs.Text = ""
                txtInteressado.Text = ""
            Else
                Me.lblTot.Text = "Favor preencha o(s) campo(s) de Data(s) corretamente."
                Exit Sub
            End If
        Else
            PopulaDatagrid()
            txtDataInicio.Text = ""
            txtDataFinal.Text = ""
            txtDataInicio0.Text = ""
            txtDataFinal0.Text = ""
            txtNumProcesso.Text = ""
            txtNumProcInicial.Text = ""
            txtNumProcFinal.Text = ""
            txtAssunto.Text = ""
            txtObs.Text = ""
            txtInteressado.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Cells(0) of the clicked row supplies the process ID. Both IDs are encrypted with the same
    ''' key literal before being placed in the query string.
    ''' </summary>
    Private Sub gridRelatorio_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles gridRelatorio.EditCommand
        Dim objCripto As New Criptografia
        Dim url As String

        url = "<script> window.open('AndamentoAdmin.aspx?idprocesso=" & _
        objCripto.CriptografarURL(e.Item.Cells(0).Text, "URLKEY00")
        url = url & "&iduser=" & objCripto.CriptografarURL(Me.lblIDUsuario.Text, "URLKEY00")
        url = url & "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')</script>"

        ' The script is written directly into the response, so the browser opens the window when
        ' it parses that output.
        Response.Write(url)

    End Sub

    ''' <summary>
    ''' Changing the order re-runs PopulaDatagrid with the new ddlOrdenar value. Only the
    ''' txtDataInicio pair is checked with IsDate here, not the txtDataInicio0 pair.
    ''' </summary>
    Private Sub ddlOrdenar_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlOrdenar.SelectedIndexChanged
        If txtDataInicio.Text <> "" And txtDataFinal.Text <> "" Then
            If IsDate(txtDataInicio.Text) = True And IsDate(txtDataFinal.Text) = True Then
                PopulaDatagrid()
            Else
                Me.lblTot.Text = "Favor preencha o(s) campo(s) de Data(s) corretamente."
                Exit Sub
            End If
        Else
            PopulaDatagrid()
        End If
    End Sub

End Class
