''' <summary>
''' Lists the processes of one advisor, who is chosen on NovoRelat20 and arrives as an encrypted
''' query value, for the logged-in user's municipality, sorted by ddlOrdenar. The first load
''' decrypts the advisor into lblAssessor, resolves the user, login, municipality and banner into
''' labels, and builds the grid. Sort changes rebuild the grid from those labels. The edit command
''' opens the judicial progress page of the clicked process in a popup, with the process and user
''' IDs encrypted.
''' </summary>
Public Class NovoRelat21
    Inherits System.Web.UI.Page

    Protected WithEvents imgPrefeitura As System.Web.UI.WebControls.Image
    Protected WithEvents lblAssessor As System.Web.UI.WebControls.Label
    Protected WithEvents btnImprimir As System.Web.UI.WebControls.ImageButton
    Protected WithEvents btnFechar As System.Web.UI.WebControls.ImageButton
    Protected WithEvents lblMsg As System.Web.UI.WebControls.Label
    Protected WithEvents lblTotal As System.Web.UI.WebControls.Label
    Protected WithEvents DataGrid1 As System.Web.UI.WebControls.DataGrid
    Protected WithEvents lblLogin As System.Web.UI.WebControls.Label
    Protected WithEvents lblDataHora As System.Web.UI.WebControls.Label
    Protected WithEvents lblIDPrefeitura As System.Web.UI.WebControls.Label
    Protected WithEvents lblPrefeitura As System.Web.UI.WebControls.Label
    Protected WithEvents lblIDUser As System.Web.UI.WebControls.Label
    Protected WithEvents Resumo As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents ddlOrdenar As System.Web.UI.WebControls.DropDownList

    Private designerPlaceholderDeclaration As System.Object

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This is the same expired-session guard as the first page: on a postback it clears the
        ' output and ends the response before any handler runs.
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If Not IsPostBack Then
            ' A first request without a session only shows the message and builds no report.
            If Not (Session("User") Is Nothing) Then

                Dim oCript As New CLSSCPE.Criptografia
                Dim oPref As New CLSSCPE.Prefeitura
                Dim oUsu As New CLSSCPE.Usuario

                lblIDUser.Text = Session("User").ToString

                ' The advisor is HTML-encoded for display and decoded again in GeraRelatorio, so
                ' the label holds display text while the query gets the raw name. The assessor
                ' parameter must be present, because ToString is called on it directly.
                lblAssessor.Text = Server.HtmlEncode(oCript.DescriptografarURL(Request.QueryString("assessor").ToString, "#!$a36?@"))

                lblLogin.Text = oUsu.PegaLoginUsuario(Convert.ToInt32(lblIDUser.Text))

                lblIDPrefeitura.Text = oPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUser.Text))

                imgPrefeitura.ImageUrl = "../" + oPref.PegaCaminhoBannerPrefeitura(CInt(lblIDPrefeitura.Text))

                Resumo.Visible = False

                ' Before printing, the user is warned that the report is laid out for landscape
                ' orientation.
                btnImprimir.Attributes.Add("onclick", "alert('Atenção: Para melhor visualização este relatório deverá ser impresso em modo Paisagem'); window.print();")
                btnFechar.Attributes.Add("OnClick", "fechatudo()")

                GeraRelatorio()

            Else
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

    Private Sub GeraRelatorio()
        Try
            Dim oRel As New CLSSCPE.Relatorio
            Dim ds As New CLSSCPE.DsRelatorio3

            Dim sAssessor As String = Server.HtmlDecode(lblAssessor.Text)

            ' An empty grid cell's text is "&nbsp;", so the first page sends that literal when the
            ' advisor is blank; here it becomes an empty advisor.
            If sAssessor = "&nbsp;" Then
                sAssessor = ""
                lblAssessor.Text = ""
            End If

            ds = oRel.ListarRelatorio21(Convert.ToInt32(lblIDPrefeitura.Text), sAssessor, CInt(ddlOrdenar.SelectedValue))

            ' The row count plus one puts all rows on one page and keeps the size at least 1 when
            ' no row comes back.
            DataGrid1.PageSize = ds.TbProcessoAJU.Count + 1
            DataGrid1.DataSource = ds.TbProcessoAJU
            DataGrid1.DataMember = "TbProcessoAJU"
            DataGrid1.DataBind()

            ' The total is taken back from the page size, so it equals the number of rows: 7
            ' processes give a page size of 8 and a total of 7. This differs from the first page,
            ' which sums a quantity column.
            lblTotal.Text = "Total  de processos : " & FormatNumber(Convert.ToString(DataGrid1.PageSize - 1), 0)

            lblDataHora.Text = Date.Now.ToString

            Resumo.Visible = True
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub DataGrid1_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGrid1.EditCommand
        Dim oCript As New CLSSCPE.Criptografia
        ' Cell 0 of the clicked row supplies the process ID. It and the user ID are encrypted with
        ' the same key used across these pages before they go into the popup URL.
        Dim sNome As String = "<script> window.open('../Consultas/AndamentoJudicial.aspx?idprocesso=" & oCript.CriptografarURL(e.Item.Cells(0).Text, "#!$a36?@")
        sNome += "&iduser=" & oCript.CriptografarURL(lblIDUser.Text, "#!$a36?@")
        sNome += "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        Response.Write(sNome)

    End Sub

    ''' <summary>
    ''' Changing the sort reruns the query for the same advisor and municipality, read from the
    ''' labels.
    ''' </summary>
    Protected Sub ddlOrdenar_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ddlOrdenar.SelectedIndexChanged
        GeraRelatorio()
    End Sub
End Class
