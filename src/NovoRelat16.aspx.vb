' Builds a correspondence report for the logged-in user's prefeitura, filtered by user and date
' range. On the first request, Page_Load stores the user ID, login and prefeitura ID in labels and
' fills the user list; later postbacks read those labels back instead of querying again. Both the
' search button and a change of sort order validate the dates, then call GeraRelatorio, which
' binds every result row to one grid page. Clicking a grid row's edit command opens a detail
' window with the correspondence ID and user ID encrypted in the query string.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.HttpServerUtility
Imports CLSSCPE


Partial Class NovoRelat16
    Inherits System.Web.UI.Page

    'Chamada exigida pelo Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'Declaração exigida pelo Web Form Designer.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '
        'CODEGEN: essa chamada é exigida pelo Web Form Designer.
        '
        InitializeComponent()
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' On a postback with no session user, Response.End stops the request, so no handler below
        ' runs against empty labels.
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If

        If Not (IsPostBack) Then
            If Not (Session("User") Is Nothing) Then
                Dim objPref As New CLSSCPE.Prefeitura
                Dim objUsuario As New CLSSCPE.Usuario

                lblIDUser.Text = Session("User").ToString
                lblLogin.Text = objUsuario.PegaLoginUsuario(Convert.ToInt32(lblIDUser.Text))

                ' ListarUsuarios and the banner lookup below both parse this label, so it must be
                ' filled before they are called.
                lblIDPrefeitura.Text = objPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUser.Text))


                Call ListarUsuarios()

                imgPrefeitura.ImageUrl = "../" & objPref.PegaCaminhoBannerPrefeitura(CType(lblIDPrefeitura.Text, Integer))

                Resumo.Visible = False

                ' Print, close and date-mask behaviour run in the browser through these
                ' attributes.
                btnImprimir.Attributes.Add("onclick", "alert('Atenção: Para melhor visualização este relatório deverá ser impresso em modo Paisagem'); window.print();")
                btnFechar.Attributes.Add("OnClick", "fechatudo()")
                txtDtInicio.Attributes.Add("OnKeyPress", "formatar(this, '##/##/####')")
                txtDtFim.Attributes.Add("OnKeyPress", "formatar(this, '##/##/####')")
                txtDtInicio.Text = Today.Date
                txtDtFim.Text = Today.Date
            Else
                ' Without a session on a first request, the controls are cleared and only the
                ' message is written.
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub
    Private Sub ListarUsuarios()

        Dim objUsuarios As DsUsuarioJU
        Dim objUsuario As New CLSSCPE.Usuario

        objUsuarios = New DsUsuarioJU

        ' The second argument, 0, goes to ListarUsuario unchanged.
        objUsuarios = objUsuario.ListarUsuario(Convert.ToInt32(lblIDPrefeitura.Text), 0)

        ddlUsuario.DataSource = objUsuarios
        ddlUsuario.DataTextField = "Nome"
        ddlUsuario.DataBind()

        ddlUsuario.Items.Add("TODOS")
        ddlUsuario.Items(ddlUsuario.Items.Count - 1).Selected = True

    End Sub

    ''' <summary>
    ''' Returns False and sets lblMsg when both dates are empty or either fails to convert. If only
    ''' one field is filled, the empty one makes Convert.ToDateTime throw, so the format message is
    ''' shown.
    ''' </summary>
    Function ValidaFiltros()
        Dim lsbMensagem As String
        Dim Resposta As Boolean = True

        lsbMensagem = ""

        If (Me.txtDtInicio.Text = "" And Me.txtDtFim.Text = "") Then
            lsbMensagem = lsbMensagem & "- Preecha os campos com o período desejado." & "<br />"
            Resposta = False
        Else

            Try
                Convert.ToDateTime(Me.txtDtInicio.Text)
                Convert.ToDateTime(Me.txtDtFim.Text)


            Catch ex As Exception
                lsbMensagem = "- Formato de data informado é inválido.(dd/mm/aaaa)" & "<br />"
                Resposta = False
            End Try
        End If

        lblMsg.Text = lsbMensagem

        Return Resposta

    End Function

    Private Sub GeraRelatorio()

        Try

            Dim objrel As New Relatorio
            Dim objUserRel As DsRelatorioCorrespondencia
            Dim dblIDUsuario As Integer

            objUserRel = New DsRelatorioCorrespondencia
            Dim objUsuario As New Usuario

            ' The dropdown value is the user's name, since only DataTextField is bound, so the ID
            ' is looked up by prefeitura and name.
            If ddlUsuario.SelectedValue = "TODOS" Then
                dblIDUsuario = 0
            Else
                dblIDUsuario = objUsuario.PegaIDUsuario(Convert.ToInt32(lblIDPrefeitura.Text), ddlUsuario.SelectedValue)
            End If

            objUserRel = objrel.ListarRelatorioCorrespondencia(Convert.ToInt32(lblIDPrefeitura.Text), dblIDUsuario, Me.txtDtInicio.Text, Me.txtDtFim.Text, Me.ddlOrdenar.SelectedValue)

            Dim intColunas As Integer
            ' PageSize is set to the row count plus one so all rows fit on a single page. For
            ' example, 12 rows give a PageSize of 13.
            intColunas = objUserRel.TbCorrespondenciaJU.Count + 1

            Me.DataGrid1.PageSize = intColunas

            Me.DataGrid1.DataSource = objUserRel.TbCorrespondenciaJU
            Me.DataGrid1.DataMember = "TbProcessoJJU"
            Me.DataGrid1.DataBind()
            ' The total is taken back from PageSize minus one; with 12 rows, 13 - 1 shows 12.
            Me.lblTotal.Text = "Total  de correspondências: " & FormatNumber(Convert.ToString((Me.DataGrid1.PageSize - 1)), 0)

            lblDataHora.Text = System.DateTime.Now.ToString
            Resumo.Visible = True


        Catch ex As Exception
            Throw
        End Try


    End Sub

    Private Sub btnPesquisar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnPesquisar.Click

        ' The date check runs here only; the sort-order handler relies on ValidaFiltros alone.
        If IsDate(txtDtInicio.Text) And IsDate(Me.txtDtFim.Text) Then
            If ValidaFiltros() Then
                GeraRelatorio()
            End If
        Else
            lblMsg.Text = "Favor preencha os campos de data corretamente."
        End If


    End Sub
    Private Sub DataGrid1_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGrid1.EditCommand

        Dim objCriptografia As New Criptografia
        Dim strScriptBootstrap As String
        ' Cell 0 of the clicked row holds the correspondence ID. It and the user ID are encrypted
        ' with the same key string before going into the URL.
        strScriptBootstrap = "<script> window.open('../Consultas/AndamentoCorrespondencia.aspx?idcorresp=" & objCriptografia.CriptografarURL(CType(e.Item.Cells(0).Text, String), "CHAVE_URL_PLACEHOLDER")
        strScriptBootstrap = strScriptBootstrap & "&iduser=" & objCriptografia.CriptografarURL(CType(lblIDUser.Text, String), "CHAVE_URL_PLACEHOLDER")
        strScriptBootstrap = strScriptBootstrap & "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        Response.Write(strScriptBootstrap)

    End Sub
    Protected Sub ddlOrdenar_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ddlOrdenar.SelectedIndexChanged

        If ValidaFiltros() Then
            GeraRelatorio()
        End If

    End Sub
End Class
