' Lists, in a paged grid, the requests of the prefecture linked to the logged-in user, filtered by
' the type chosen in a dropdown, and opens an authorization page for a chosen row. Page_Load
' checks the session and, on first load, puts the user id in a label that PopulaGridSolicitacao
' reads later. Paging, the refresh button and filter changes all rebind the grid through that
' method.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports CLSSCPE

Public Class ConsultaSolicitacao
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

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
        ' On a postback with no session user, the page content is replaced by the expiry message,
        ' and Response.End stops the request before any event handler runs.
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If Not IsPostBack Then
            If Not Session("User") Is Nothing Then
                ' The label carries the user id across postbacks. PopulaGridSolicitacao converts
                ' it back to an integer to look up the prefecture id.
                lblIDUsuario.Text = CStr(Session("User"))

                PopulaGridSolicitacao()
            Else
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If

    End Sub

    'Rotina que popula o grid de Solicitacao
    Private Sub PopulaGridSolicitacao()
        Try
            Dim objSolicitacao As New CLSSCPE.Solicitacao
            Dim ds As New DsSolicitacaoJU
            Dim objPrefeitura As New CLSSCPE.Prefeitura
            Dim nIdPrefeitura As Integer
            nIdPrefeitura = objPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
            ds = objSolicitacao.ListarSolicitacoes(nIdPrefeitura, ddlTipo.SelectedValue)
            Dim iPageSize As Integer
            ' Page size is the row count plus one, so every row fits on one page. With 5 rows the
            ' size is 6 and the total label shows 5; with no rows the size is 1 and it shows "0".
            iPageSize = ds.TbSolicitacaoJU.Count + 1
            GridSolicitacao.PageSize = iPageSize
            If iPageSize > 1 Then
                lblTotalAcao.Text = Convert.ToString(iPageSize - 1)
            Else
                lblTotalAcao.Text = "0"
            End If
            GridSolicitacao.DataSource = ds
            GridSolicitacao.DataMember = "TbSolicitacaoJU"
            GridSolicitacao.DataBind()
        Catch ex As Exception
            ' If the current page index is past the page count, the grid goes back to the first
            ' page and binds again. Any other error is rethrown.
            If ex.Message = "Invalid CurrentPageIndex value. It must be >= 0 and < the PageCount." Then
                GridSolicitacao.CurrentPageIndex = 0
                PopulaGridSolicitacao()
            Else
                Throw
            End If
        End Try
    End Sub

    Public Sub AlteraPagina(ByVal sender As Object, ByVal e As DataGridPageChangedEventArgs)
        ' Page-change handler: it stores the new index, then rebinds to show that page.
        GridSolicitacao.CurrentPageIndex = e.NewPageIndex
        PopulaGridSolicitacao()
    End Sub

    Private Sub Imagebutton3_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles Imagebutton3.Click
        PopulaGridSolicitacao()
    End Sub

    Private Sub ImageButton2_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
        Response.Redirect("../Remessas.aspx")
    End Sub

    Private Sub GridSolicitacao_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridSolicitacao.EditCommand
        Dim c As New CLSSCPE.Criptografia
        ' The clicked row's first cell is encrypted with CriptografarURL and passed as the
        ' idsolicitacao query value.
        Response.Redirect("AutorizarSolicitacao.aspx?idsolicitacao=" + c.CriptografarURL(CStr(e.Item.Cells(0).Text), CStr("#!" + "$" + "a" + "3" + "6" + "?@")))
    End Sub

    Private Sub ddlTipo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlTipo.SelectedIndexChanged
        ' Changing the type rebinds the grid with the newly selected value as the
        ' ListarSolicitacoes filter.
        PopulaGridSolicitacao()
    End Sub
End Class
