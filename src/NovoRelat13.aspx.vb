''' <summary>
''' Searches the processes of the logged-in user's municipality by the filters typed into the page
''' and lists every match on one grid page. Page_Load only prepares the header and buttons on the
''' first request. The search runs when btnPesquisar posts back and calls GeraRelatorio, which reads
''' the municipality from the label Page_Load filled, along with the filter controls. Clicking a
''' row's edit command writes a script that opens the process progress page in a new window, passing
''' encrypted process and user IDs.
''' </summary>
Public Class NovoRelat13
    Inherits System.Web.UI.Page

#Region " Código gerado pelo Web Form Designer "

    'Chamada requerida pelo Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: o código a seguir é necessário para o Web Form Designer
        'Não o modifique usando o editor de código.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
        If IsPostBack AndAlso Session("User") Is Nothing Then
            ' On a postback after the session is lost, only the message is sent, and Response.End
            ' stops processing before any search or row command can run.
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If Not Page.IsPostBack Then
            If Not Session("User") Is Nothing Then
                Dim objP As New CLSSCPE.Prefeitura
                Dim objU As New CLSSCPE.Usuario

                lblIDUser.Text = Session("User").ToString

                lblLogin.Text = objU.PegaLoginUsuario(Convert.ToInt32(lblIDUser.Text))

                lblIDPrefeitura.Text = objP.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUser.Text))
                imgPrefeitura.ImageUrl = "../" & objP.PegaCaminhoBannerPrefeitura(lblIDPrefeitura.Text)

                Resumo.Visible = False
                ' The print button first alerts the user to print in landscape, then opens the
                ' browser's print dialog.
                btnImprimir.Attributes.Add("onclick", "alert('Atenção: Para melhor visualização este relatório deverá ser impresso em modo Paisagem'); window.print();")

                btnFechar.Attributes.Add("OnClick", "fechatudo()")
            Else
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub
    Private Sub GeraRelatorio()
        Try
            Dim objR As New CLSSCPE.Relatorio
            Dim ds As New CLSSCPE.DsProcessoCartorio

            ' The fifth argument is always an empty string; the other filters come straight from
            ' the text boxes and dropdown selections.
            ds = objR.ListarRelatorioPrecatorio(Convert.ToInt32(lblIDPrefeitura.Text), txtNumOrdem.Text, txtNumOrdemTrib.Text, txtNumProcJudic.Text, "", txtNomeCredor.Text, ddlNatureza.SelectedValue, ddlQuitado.SelectedValue, txtAssunto.Text)

            ' The page size is set one above the row count so every row shows on one page, and the
            ' total label subtracts one again; for 12 rows, PageSize is 13 and the label shows 12.
            DataGrid1.PageSize = ds.TbProcessoAJU.Count + 1

            DataGrid1.DataSource = ds.TbProcessoAJU
            DataGrid1.DataMember = "TbProcessoAJU"
            DataGrid1.DataBind()

            lblTotal.Text = "Total  de processos : " & FormatNumber(Convert.ToString(DataGrid1.PageSize - 1), 0)

            lblDataHora.Text = DateTime.Now.ToString()

            Resumo.Visible = True

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub btnPesquisar_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnPesquisar.Click
        GeraRelatorio()
    End Sub

    Private Sub DataGrid1_EditCommand(ByVal source As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGrid1.EditCommand
        Dim obj As New CLSSCPE.Criptografia
        Dim acao As String

        ' Cell 0 of the clicked row holds the process ID. It and the viewer's user ID are
        ' encrypted with the same fixed key NovoRelat12 uses to decrypt its query string before
        ' they go into the URL.
        acao = "<script> window.open('../Consultas/AndamentoPrecatorio.aspx?idprocesso=" & obj.CriptografarURL(e.Item.Cells(0).Text, "#!$a36?@")
        acao = acao & "&iduser=" & obj.CriptografarURL(lblIDUser.Text, "#!$a36?@")
        acao = acao & "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')</script>"

        ' The script is written straight into the response, so the browser opens the window when
        ' the postback's reply loads.
        Response.Write(acao)

    End Sub

End Class
