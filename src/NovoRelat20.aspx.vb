''' <summary>
''' Shows a grid of process counts per advisor for the municipality linked to the logged-in user,
''' sorted by the ddlOrdenar choice. The first load resolves the user, login, municipality and
''' banner into labels, then builds the report. Later postbacks, a sort change or a row's edit
''' command, reuse the IDs kept in those labels. The edit command opens NovoRelat21 in a popup,
''' passing the encrypted user ID and the advisor taken from the row's first cell.
''' </summary>
Public Class NovoRelat20
    Inherits System.Web.UI.Page

    Protected WithEvents imgPrefeitura As System.Web.UI.WebControls.Image
    Protected WithEvents Image1 As System.Web.UI.WebControls.Image
    Protected WithEvents ddlOrdenar As System.Web.UI.WebControls.DropDownList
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

    Private designerPlaceholderDeclaration As System.Object

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A postback after the session is gone stops here with Response.End, so no event handler
        ' below runs against the old label IDs.
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If

        If Not IsPostBack Then
            ' On a first request without a session only the message is written and the report is
            ' not built.
            If Not (Session("User") Is Nothing) Then

                Dim oCript As New CLSSCPE.Criptografia
                Dim oPref As New CLSSCPE.Prefeitura
                Dim oUsu As New CLSSCPE.Usuario

                ' These labels carry the user and municipality IDs across postbacks, and
                ' GeraRelatorio and the edit command read them instead of the session.
                lblIDUser.Text = Session("User").ToString

                lblLogin.Text = oUsu.PegaLoginUsuario(Convert.ToInt32(lblIDUser.Text))

                lblIDPrefeitura.Text = oPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUser.Text))

                imgPrefeitura.ImageUrl = "../" + oPref.PegaCaminhoBannerPrefeitura(CInt(lblIDPrefeitura.Text))

                Resumo.Visible = False

                btnImprimir.Attributes.Add("onclick", "window.print();")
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
            Dim ds As New CLSSCPE.DsRelatorioProcessoAdvogadoPrefeitura

            ds = oRel.ListarRelatorioProcessoPorAdvogadoPrefeitura(Convert.ToInt32(lblIDPrefeitura.Text), CInt(ddlOrdenar.SelectedValue))

            ' Page size is the row count plus one, so all rows fit on a single grid page and the
            ' size stays at least 1 on an empty result: 12 rows give 13, and 0 rows give 1.
            Dim iPageSize As Integer = ds.TbProcessoJJU.Count + 1

            DataGrid1.PageSize = iPageSize
            DataGrid1.DataSource = ds
            DataGrid1.DataMember = "TbProcessoJJU"
            DataGrid1.DataBind()

            ' The total is the sum of the Qtdade column across advisors, not the number of grid
            ' rows; with no rows the sum is DBNull, read as 0.
            lblTotal.Text = "Total  de processos : " & FormatNumber(Val(ds.TbProcessoJJU.Compute("SUM(Qtdade)", "").ToString), 0)

            lblDataHora.Text = Date.Now.ToString

            Resumo.Visible = True
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' A new sort option rebuilds the report from the database with the selected value.
    ''' </summary>
    Private Sub ddlOrdenar_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ddlOrdenar.SelectedIndexChanged
        GeraRelatorio()
    End Sub

    Private Sub DataGrid1_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGrid1.EditCommand
        Dim oCript As New CLSSCPE.Criptografia
        ' Emits a script that opens the advisor's detail page in a popup, with both query values
        ' encrypted under the same key that NovoRelat21 uses to decrypt the advisor.
        Dim sNome As String = "<script> window.open('NovoRelat21.aspx?iduser=" & oCript.CriptografarURL(lblIDUser.Text, "#!$a36?@")
        sNome += "&assessor=" & oCript.CriptografarURL(e.Item.Cells(0).Text, "#!$a36?@")
        sNome += "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        Response.Write(sNome)

    End Sub

End Class
