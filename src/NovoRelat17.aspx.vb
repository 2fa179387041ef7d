''' <summary>
''' Builds a per-assessor process report for the logged-in user's city hall, sorted by the option
''' chosen in ddlOrdenarPor and optionally filtered to one user login. On first load, Page_Load
''' resolves the user ID, login, city hall ID and banner from the session, then fills the user list.
''' The search button calls GeraRelatorio, which binds every returned row into a single grid page
''' and shows the summary panel. The IDs are kept in label text so later postbacks reuse them
''' without new lookups. Editing a row opens a popup for that process, passing the process and user
''' IDs encrypted in the URL.
''' </summary>
Public Class NovoRelat17
    Inherits System.Web.UI.Page



#Region " Código gerado pelo Web Form Designer "

    'O Web Form Designer requer esta chamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: o método requer o código da Web Form Designer
        'Não o modifique com o editor de códigos.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' On a postback with no session user, the page's controls are dropped and Response.End
        ' stops processing, so no event handler runs against missing IDs.
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If Not IsPostBack Then
            If Session("User") IsNot Nothing Then
                Dim cPref As New CLSSCPE.Prefeitura
                Dim cUser As New CLSSCPE.Usuario

                ' The session user ID is copied into a label so that postback handlers can read it
                ' from label text instead of the session.
                Me.lblIDUser.Text = Session("User").ToString()
                Me.lblLogin.Text = cUser.PegaLoginUsuario(Convert.ToInt32(Me.lblIDUser.Text))
                Me.lblIDPrefeitura.Text = cPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(Me.lblIDUser.Text))
                Me.imgPrefeitura.ImageUrl = "../" & cPref.PegaCaminhoBannerPrefeitura(Me.lblIDPrefeitura.Text)
                Me.Resumo.Visible = False
                ' The print button works entirely on the client: it shows a landscape hint, then
                ' calls window.print, so printing needs no postback.
                Me.btnImprimir.Attributes.Add("onclick", "alert('Atenção: Para melhor visualização este relatório deverá ser impresso em modo Paisagem'); window.print();")
                Me.btnFechar.Attributes.Add("OnClick", "fechatudo()")
                ListarUsuarios()

            Else
                ' A first request without a session only replaces the page with the message;
                ' Response.End is not called on this path.
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

    Private Sub ListarUsuarios()
        Dim cUser As New CLSSCPE.Usuario
        Dim dsLogin As New CLSSCPE.DsUsuarioJU

        ' DataTextField is set and DataValueField is not, so each item's value equals its login
        ' text; GeraRelatorio relies on this when it looks up an ID by SelectedValue.
        dsLogin = cUser.ListarUsuario(Convert.ToInt32(Me.lblIDPrefeitura.Text), 0)
        Me.ddlUsuario.DataSource = dsLogin.TbUsuarioJU
        Me.ddlUsuario.DataTextField = "Login"
        Me.ddlUsuario.DataBind()
        Me.ddlUsuario.Items.Add("TODOS")
        Me.ddlUsuario.Items(Me.ddlUsuario.Items.Count - 1).Selected = True
    End Sub

    Private Sub GeraRelatorio()
        Try
            Dim cRel As New CLSSCPE.Relatorio
            Dim dsProcesso As New CLSSCPE.DsProcessoCartorio
            Dim cUser As New CLSSCPE.Usuario
            Dim iIDUser As Integer

            If ddlUsuario.SelectedValue = "TODOS" Then
                iIDUser = 0
            Else
                iIDUser = cUser.PegaIDUsuarioPorLogin(Convert.ToInt32(Me.lblIDPrefeitura.Text), Me.ddlUsuario.SelectedValue)
            End If

            dsProcesso = cRel.ListarRelatorioProcessoSemMovto30dias(Convert.ToInt32(Me.lblIDPrefeitura.Text), iIDUser, Convert.ToInt16(Me.ddlOrdenarPor.SelectedValue))


            ' PageSize is one more than the row count, so every row fits on one grid page; with 25
            ' rows, PageSize is 26.
            Me.DataGrid1.PageSize = dsProcesso.TbProcessoAJU.Count + 1
            Me.DataGrid1.DataSource = dsProcesso.TbProcessoAJU
            Me.DataGrid1.DataMember = "TbProcessoAJU"
            Me.DataGrid1.DataBind()

            ' The total is recovered from PageSize minus the extra one, so 26 gives "25".
            Me.lblTotal.Text = "Total  de processos : " & FormatNumber(Convert.ToString(Me.DataGrid1.PageSize - 1), 0)
            Me.lblDataHora.Text = Date.Now.ToString

            Me.Resumo.Visible = True
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub DataGrid1_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGrid1.EditCommand
        Dim funcoes As New CLSSCPE.Criptografia
        Dim scriptString As String = "<script> window.open('../Consultas/AndamentoAdmin.aspx?idprocesso="

        ' Cell 0 of the clicked row supplies the process ID, and both IDs are encrypted with the
        ' same key before going into the query string.
        scriptString += funcoes.CriptografarURL(e.Item.Cells(0).Text, "CHAVE_URL_PLACEHOLDER")
        scriptString += "&iduser=" & funcoes.CriptografarURL(Me.lblIDUser.Text, "CHAVE_URL_PLACEHOLDER")
        scriptString += "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')</script>"

        ' The script is written directly into the response output, so the popup opens when the
        ' reloaded page renders.
        Response.Write(scriptString)
    End Sub

    Private Sub btnPesquisar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnPesquisar.Click
        GeraRelatorio()
    End Sub

    Private Sub DataGrid1_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridItemEventArgs) Handles DataGrid1.ItemDataBound
        ' Only data rows are touched, because header and footer rows do not carry the date cells.
        If e.Item.ItemType = Web.UI.WebControls.ListItemType.AlternatingItem Or _
            e.Item.ItemType = Web.UI.WebControls.ListItemType.Item Then
            ' Cells 4 and 9 are shown blank when they hold the placeholder date "01/01/1900"
            ' rather than a real date.
            If e.Item.Cells(4).Text = "01/01/1900" Then
                e.Item.Cells(4).Text = ""
            End If
            If e.Item.Cells(9).Text = "01/01/1900" Then
                e.Item.Cells(9).Text = ""
            End If
        End If
    End Sub
End Class
