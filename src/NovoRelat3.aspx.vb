' Renders a report of processes for the user's prefeitura without a search filter. Page_Load first
' ends any postback whose session has expired. On first load it copies the user and prefeitura ids
' into labels, sets up the banner and buttons, and builds the report at once. GeraRelatorio reads
' the prefeitura id from its label and the sort code from ddlOrdenar, so it is rerun each time the
' sort changes. A row's edit command opens the judicial progress page for that row in a new
' window.
Imports System.Web.UI


Public Partial Class NovoRelat3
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
        ' This check runs before anything else, so an expired postback stops here and no sort
        ' event rebuilds the report.
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If Not IsPostBack Then
            If (Not Session("User") Is Nothing) Then
                Dim oPrefeitura As New CLSSCPE.Prefeitura
                Dim oUsuario As New CLSSCPE.Usuario
                lblIDUser.Text = Session("User").ToString
                lblLogin.Text = oUsuario.PegaLoginUsuario(Convert.ToInt32(lblIDUser.Text))
                lblIDPrefeitura.Text = oPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUser.Text))

                'LISTA IMAGEM DA PREFEITURA'
                imgPrefeitura.ImageUrl = "../" & oPrefeitura.PegaCaminhoBannerPrefeitura(CInt(lblIDPrefeitura.Text))

                Resumo.Visible = False

                ' The alert shows before the print dialog, asking for landscape printing with
                ' every margin set to 5.
                btnImprimir.Attributes.Add("onclick",
                                           "alert('Atenção: Para melhor visualização este relatório deverá ser impresso em modo Paisagem, com todas margens da página igual a 5'); " &
                                           "window.print();")
                btnFechar.Attributes.Add("OnClick", "fechatudo()")

                ' The report is built on first load, so the page opens already filled without
                ' waiting for a sort change.
                GeraRelatorio()

                ' The label text is compared as a string, so only the exact text "3" hides columns
                ' 8 and 10. This happens only on first load, after the grid is bound.
                If (lblIDPrefeitura.Text = "3") Then
                    DataGrid1.Columns(8).Visible = False
                    DataGrid1.Columns(10).Visible = False
                End If


            Else
                ' With no session on first load, the controls are cleared and the message is
                ' written, but the request is not ended here.
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

    Private Sub GeraRelatorio()

        Try
            Dim oRelatorio As New CLSSCPE.Relatorio
            Dim ds As New CLSSCPE.DsRelatorio3
            ds = oRelatorio.ListarRelatorio3(Convert.ToInt32(lblIDPrefeitura.Text), CInt(Me.ddlOrdenar.SelectedValue))

            ' PageSize is the row count plus one so one page holds every row. lblTotal then shows
            ' PageSize minus one, e.g. 40 rows give 41 and a total of 40.
            DataGrid1.PageSize = ds.TbProcessoAJU.Count + 1

            DataGrid1.DataSource = ds.TbProcessoAJU
            DataGrid1.DataMember = "TbProcessoAJU"
            DataGrid1.DataBind()
            Me.lblTotal.Text = "Total  de processos : " & FormatNumber(Convert.ToString(DataGrid1.PageSize - 1), 0)

            'DataHora'
            lblDataHora.Text = Date.Now.ToString

            Resumo.Visible = True

        Catch ex As Exception
            ' The original exception is rethrown unchanged, so failures propagate to the caller
            ' with their stack trace intact.
            Throw
        End Try


    End Sub


    Private Sub DataGrid1_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGrid1.EditCommand
        ''Segurança das variáveis via Query String com a criptografia'''
        Dim cript As New CLSSCPE.Criptografia
        ' The process id from the row's first cell and the current user id are both encrypted
        ' before going into the query string.
        Dim csname As String = "<script> window.open('../Consultas/AndamentoJudicial.aspx?idprocesso=" & cript.CriptografarURL(e.Item.Cells(0).Text, "CHAVE_CRIPTOGRAFIA_URL")
        csname += "&iduser=" & cript.CriptografarURL(Me.lblIDUser.Text, "CHAVE_CRIPTOGRAFIA_URL")
        csname += "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        ' The script is written into the response, so the browser opens the progress window when
        ' the posted-back page loads.
        Response.Write(csname)

    End Sub

    Protected Sub ddlOrdenar_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlOrdenar.SelectedIndexChanged
        Me.GeraRelatorio()
    End Sub
End Class
