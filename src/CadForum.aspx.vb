' Lists, searches, pages and adds forum records for the id that PegaIDPrefeituraPorUsuario returns
' for the logged-in user, and links to editing and a print popup. The first load copies the
' session user into lblIDUsuario and the "lk" query value into lbllk, and later events read those
' labels rather than the session. Every grid refresh goes through PopulaDataGridForum, so paging,
' searching and inserting all rebind the grid the same way.
Imports System.Web.UI.WebControls

Public Class CadForum
    Inherits System.Web.UI.Page

#Region " Código gerado pelo Web Form Designer "

    'Esta chamada é exigida pelo Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Protected WithEvents RequiredFieldValidator1 As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents ImageButton1 As Global.System.Web.UI.WebControls.ImageButton
    Protected WithEvents ImageButton2 As Global.System.Web.UI.WebControls.ImageButton
    Protected WithEvents lblMsg As Global.System.Web.UI.WebControls.Label
    Protected WithEvents txtPesquisa As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents lkbPesquisar As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents GridVara As Global.System.Web.UI.WebControls.DataGrid
    Protected WithEvents ValidationSummary1 As Global.System.Web.UI.WebControls.ValidationSummary
    Protected WithEvents lblIDUsuario As Global.System.Web.UI.WebControls.Label
    Protected WithEvents txtForum As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents lbllk As Global.System.Web.UI.WebControls.Label
    Protected WithEvents btnImprimir As Global.System.Web.UI.WebControls.ImageButton
    Protected WithEvents lblTotal As Global.System.Web.UI.WebControls.Label

    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: O Web Form Designer requer essa chamada de método.
        'Não a modifique com o editor de código.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' A postback with no session user stops the response at once. A first load with no session
    ''' user only clears the controls and writes the message, without ending the response.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Verifica se já está populado
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If Not Me.IsPostBack Then
            If Not Session("User") Is Nothing Then
                lblIDUsuario.Text = CType(Session("User"), String)
                ' The value is HTML-encoded before being stored, and ImageButton2_Click later
                ' compares it with "1" and "3".
                lbllk.Text = Server.HtmlEncode(Request.QueryString("lk"))

                PopulaDataGridForum()

                Dim idComarca As Integer
                Dim dsFor As CLSSCPE.DsForumJU
                Dim oFor As CLSSCPE.Forum
                Dim oPref As CLSSCPE.Prefeitura
                Dim dvUser As New CLSSCPE.Usuario

                'Busca o perfil do Usuário
                If dvUser.PegaPerfilUsuario(Convert.ToInt32(lblIDUsuario.Text)) <> "Supervisor" Then
                    ' Column 2 is hidden for every profile other than "Supervisor".
                    GridVara.Columns(2).Visible = False
                End If

                oPref = New CLSSCPE.Prefeitura
                idComarca = oPref.PegaIDPrefeituraPorUsuario(CType(lblIDUsuario.Text, Integer))

                'Pegar total de forum
                oFor = New CLSSCPE.Forum
                dsFor = New CLSSCPE.DsForumJU
                ' The count uses the same call as the grid's empty-search branch, so it is not
                ' affected by the search text and can differ from the rows the grid shows during a
                ' search.
                dsFor = oFor.ListarForum(idComarca, 0)

                lblTotal.Text = FormatNumber(dsFor.TbForumJU.Count.ToString, 0)
            Else
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub


    Private Sub PopulaDataGridForum()
        Dim idComarca As Integer
        Dim oForum As New CLSSCPE.Forum
        Dim oPref As New CLSSCPE.Prefeitura

        ' The id is looked up again on each refresh from the user id kept in the label.
        idComarca = oPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        ' Only an exactly empty box lists everything; a box holding only spaces still goes through
        ' ListarForumPesquisa.
        If txtPesquisa.Text = "" Then 'Se for vazio, mostra todos
            GridVara.DataSource = oForum.ListarForum(idComarca, 0)
        Else
            GridVara.DataSource = oForum.ListarForumPesquisa(idComarca, txtPesquisa.Text) ' usar o valor da caixa de pesquisa do datavew
        End If
        ' DataMember selects the TbForumJU table from the returned dataset as the grid's rows.
        GridVara.DataMember = "TbForumJU"
        GridVara.DataBind()


    End Sub
    Public Sub AlteraPagina(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs)
        ' The new index must be set before rebinding, because DataBind shows the page given by
        ' CurrentPageIndex.
        GridVara.CurrentPageIndex = e.NewPageIndex() 'Muda a página
        PopulaDataGridForum()  'Recarrega Grid
    End Sub
    Private Sub lkbPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkbPesquisar.Click
        ' The current page index is kept when a search runs.
        PopulaDataGridForum()
    End Sub
    Private Sub ImageButton2_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
        ' Any value other than "1" or "3" leaves the user on this page.
        If lbllk.Text = "1" Then
            Response.Redirect("../Cadastros.aspx")
        End If
        If lbllk.Text = "3" Then
            Response.Redirect("../Processos/ProcJudicial.aspx")
        End If
    End Sub
    Private Sub ImageButton1_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton1.Click
        Dim idComarca As Integer
        Dim oVar As New CLSSCPE.Forum
        Dim oPref As New CLSSCPE.Prefeitura

        idComarca = oPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        ' Only a return of 1 counts as success; any other value is reported as a duplicate name.
        ' The name is upper-cased both for the insert and for the audit text.
        If oVar.IncluirForum(idComarca, txtForum.Text.ToUpper) = 1 Then
            lblMsg.Text = "Orgão cadastrado com sucesso."
            Dim oAud As New CLSSCPE.Auditoria
            oAud.RegistrarAcaoEfetuada(idComarca, "USUÁRIO CADASTROU ORGÃO " & txtForum.Text.ToUpper, Convert.ToInt32(lblIDUsuario.Text))
            ' The box is cleared and the grid is rebound so that the new record appears.
            txtForum.Text = ""
            PopulaDataGridForum()
        Else
            lblMsg.Text = "Orgão informado já existe."
        End If
    End Sub

    Private Sub GridVara_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridVara.EditCommand
        Dim oCript As New CLSSCPE.Criptografia
        '  Criptografar o IDDoCliente para trafegá-lo via QueryString, assim sendo mais seguro.
        Response.Redirect("AlterarForum.aspx?idforum=" & oCript.CriptografarURL(e.Item.Cells(0).Text, "CHAVE_URL_PLACEHOLDER") & "&forum=" & oCript.CriptografarURL(e.Item.Cells(1).Text, "CHAVE_URL_PLACEHOLDER"))
    End Sub

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnImprimir.Click
        ' The script is written straight into the response, so the browser opens
        ' ImprimirListaForum.aspx in a new 750x810 window with scrollbars.
        Dim s As String = "<script> window.open('ImprimirListaForum.aspx"
        s &= "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        Response.Write(s)
    End Sub

End Class
