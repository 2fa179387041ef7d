' Lists Vara records in a paged grid and lets the user add one, search, open one for editing or
' open a print window. On the first request Page_Load copies the session user id into
' lblIDUsuario, and later handlers read it back for the profile check, audit entries and encrypted
' URLs. The lk query value kept in lbllk decides where ImageButton2 goes. PopulaDataGridVara is
' the one binding path, called from load, paging, search and after an insert.
Imports CLSSCPE

Public Class CadVara
    Inherits System.Web.UI.Page

#Region "Código gerado pelo Web Form Designer "
    'Esta chamada é exigida pelo Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'Declaração de espaço reservado exigida pelo Web Form Designer.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: O código a seguir é exigido pelo Web Form Designer
        'Não o modifique usando o editor de código.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Coloque aqui o código de usuário para inicializar a página
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If IsPostBack = False Then
            If Session("User") IsNot Nothing Then
                lblIDUsuario.Text = CStr(Session("User"))

                ' Kept in a label so it survives postbacks; ImageButton2_Click compares it with
                ' "1" and "3".
                lbllk.Text = Server.HtmlEncode(Request.QueryString("lk"))

                PopulaDataGridVara()
                Dim ptotal As Integer
                Dim objvara As Vara
                Dim dsvara As DsVaraJU
                Dim objUsuario As New Usuario
                Dim stab As String = objUsuario.PegaPerfilUsuario(Convert.ToInt32(lblIDUsuario.Text))
                ' Grid column 2 is hidden for every profile except exactly "Supervisor".
                If stab <> "Supervisor" Then
                    GridVara.Columns(2).Visible = False

                End If

                Dim objprefeitura As New Prefeitura
                Dim IDPrefeitura As Integer = objprefeitura.PegaIDPrefeituraPorUsuario(CType(lblIDUsuario.Text, Integer))

                objvara = New Vara
                dsvara = New DsVaraJU
                dsvara = objvara.ListarVara(0)
                ' Counts every row from ListarVara(0), whatever the search text; 37 rows shows as
                ' "37", since FormatNumber is given 0 decimals.
                ptotal = dsvara.TbVaraJU.Count
                lblTotal.Text = FormatNumber(ptotal.ToString, 0)
            Else
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

    Private Sub PopulaDataGridVara()
        Try
            Dim objvara As New Vara
            ' Empty search text lists all records; any other text goes to ListarVaraPesquisa.
            If txtPesquisa.Text = "" Then
                GridVara.DataSource = objvara.ListarVara(0)
            Else
                GridVara.DataSource = objvara.ListarVaraPesquisa(txtPesquisa.Text)
            End If
            GridVara.DataMember = "TbVaraJU"
            GridVara.DataBind()
        Catch ex As Exception
            ' A narrower result can leave CurrentPageIndex past the last page, for example index 3
            ' when a search yields one page. Binding then fails with this message, so the index is
            ' reset to 0 and the bind is retried.
            If ex.Message = "Invalid CurrentPageIndex value. It must be >= 0 and < the PageCount." Then
                GridVara.CurrentPageIndex = 0
                PopulaDataGridVara()
            Else
                ' Other errors are rethrown.
                Throw
            End If
        End Try
    End Sub

    Public Sub AlteraPagina(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs)
        ' The new page index must be set before rebinding so the grid shows that page.
        GridVara.CurrentPageIndex = e.NewPageIndex
        PopulaDataGridVara()
    End Sub

    Private Sub ImageButton1_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton1.Click
        Dim objvara As New Vara
        Dim i As Integer
        ' A return of 1 means inserted; any other value is reported as a duplicate. The name is
        ' upper-cased before it is stored.
        i = objvara.IncluirVara(txtVara.Text.ToUpper)
        If i = 1 Then
            lblMsg.Text = "A Vara foi inclusa com sucesso."
            Dim idprefeitura As Integer
            Dim objauditoria As New Auditoria
            Dim objprefeitura As New Prefeitura
            idprefeitura = objprefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
            objauditoria.RegistrarAcaoEfetuada(idprefeitura, "USUÁRIO CADASTROU VARA " & txtVara.Text.ToUpper, Convert.ToInt32(lblIDUsuario.Text))
            ' Cleared only after the audit text has been built from it.
            txtVara.Text = ""
            PopulaDataGridVara()
        Else
            lblMsg.Text = "A Vara informada já existe."
        End If
    End Sub

    Private Sub lkbPesquisar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkbPesquisar.Click
        PopulaDataGridVara()
    End Sub

    Private Sub ImageButton2_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
        ' For any other lk value no redirect happens and the page just posts back.
        If lbllk.Text = "1" Then
            'ir para pagina cadastro
            Response.Redirect("../Cadastros.aspx")
        End If
        If lbllk.Text = "3" Then
            Response.Redirect("../Processos/ProcJudicial.aspx")
        End If
    End Sub

    Private Sub GridVara_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridVara.EditCommand
        Dim x As New Criptografia
        ' Cells 0 and 1 carry the id and the name; both are encrypted before going into the query
        ' string.
        Response.Redirect("AlterarVara.aspx?idvara=" + x.CriptografarURL(e.Item.Cells(0).Text, "CHAVE_URL") + "&vara=" + x.CriptografarURL(e.Item.Cells(1).Text, "CHAVE_URL"))
    End Sub

    Private Sub btnImprimir_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnImprimir.Click
        Dim x As New Criptografia
        Dim scrip As String
        ' The script is written straight into the response and opens the print page in a new
        ' window with the encrypted user id.
        scrip = "<script> window.open('ImprimirListaVara.aspx?iduser=" & x.CriptografarURL(lblIDUsuario.Text, "CHAVE_URL")
        scrip += "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        Response.Write(scrip)
    End Sub

End Class
