Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports CLSSCPE

Partial Class CadAssunto
    Inherits System.Web.UI.Page

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '
        ' CODEGEN: esta chamada é exigida pelo Web Form Designer
        ' Não modifique o código usando o editor de código.
        '
        InitializeComponent()
    End Sub

#Region " Código gerado pelo Web Form Designer "

    'O Web Form Designer requer essa chamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Checked before anything else so that a postback without a session stops here: the
        ' controls are removed, only the message is written, and Response.End ends the request so
        ' no event handler runs.
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If

        ' First request only. Later postbacks rely on the label values set here, which labels keep
        ' in view state.
        If Not (IsPostBack) Then

            If Not (Session("User") Is Nothing) Then

                ' The session holds the user id as text. Every later handler reads it back from
                ' this label with Convert.ToInt32, which throws if the text is empty or not
                ' numeric.
                lblIDUsuario.Text = CType(Session("User"), String)

                ' Stores the "lk" query value so the exit button can return to the page the user
                ' came from.
                lbllk.Text = Request.QueryString("lk")

                Dim Usuario As New CLSSCPE.Usuario

                '----------Caso o usuario nao seja supervisor, suas opcoes de edicao e exclusao serão inativadas.
                If Not (Usuario.PegaPerfilUsuario(Convert.ToInt32(lblIDUsuario.Text)) = "Supervisor") Then

                    GridAssuntos.Columns(2).Visible = False
                    GridAssuntos.Columns(3).Visible = False
                End If

                Dim Assunto As New CLSSCPE.Assunto
                Dim Prefeitura As New CLSSCPE.Prefeitura

                ' Each handler looks up the municipality id from the user id again rather than
                ' keeping it on the page.
                Dim IDPrefeitura As Integer = Prefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

                ' FormatNumber with 0 shows the count with no decimal places.
                lblTotal.Text = FormatNumber(Assunto.PegaTotalAssuntoCadastrado(IDPrefeitura), 0)

            Else

                ' First request without a session: the page is emptied and only the expiry message
                ' is shown.
                Me.Controls.Clear()

                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")

            End If

        End If

    End Sub
    Private Sub PopulaDataGridAssunto()

        ' Binds the grid with either every subject of the user's municipality or the subjects
        ' matching the search text.
        Try
            Dim Assunto As New CLSSCPE.Assunto
            Dim dsAssunto As New CLSSCPE.DsAssuntoJU
            Dim Prefeitura As New CLSSCPE.Prefeitura
            Dim IDPrefeitura As Integer = Prefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

            If txtPesquisa.Text = "" Then

                ' An empty search box loads the full list.
                dsAssunto = Assunto.ListarAssunto(IDPrefeitura, 0)

            Else

                ' Hyphens become spaces before the search, and the changed text is written back to
                ' the box, so "ISS-IPTU" is searched and shown as "ISS IPTU".
                txtPesquisa.Text = txtPesquisa.Text.Replace("-", " ")
                dsAssunto = Assunto.ListarAssuntoPorFiltro(CStr(IDPrefeitura), txtPesquisa.Text)

            End If

            GridAssuntos.DataSource = dsAssunto
            ' The dataset can hold several tables, so DataMember picks the one the grid shows.
            GridAssuntos.DataMember = "TbAssuntoJU"

            GridAssuntos.DataBind()

        Catch ex As Exception

            ' Binding fails when the kept page index is past the new page count, for example after
            ' a narrower search on page 3 leaves one page. The grid is reset to page 0 and bound
            ' again. The check compares the exact framework message text.
            If ex.Message = "Invalid CurrentPageIndex value. It must be >= 0 and < the PageCount." Then
                GridAssuntos.CurrentPageIndex = 0
                PopulaDataGridAssunto()
            Else
                ' Any other error is rethrown with its original stack trace.
                Throw
            End If


        End Try

    End Sub
    ''' <summary>
    ''' Este método permite que uma pagina seja selecionada para visualização
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Sub AlteraPagina(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs)

        ' The new index must be set before binding, because DataBind renders the page that
        ' CurrentPageIndex names.
        GridAssuntos.CurrentPageIndex = e.NewPageIndex
        PopulaDataGridAssunto()

    End Sub
    Private Sub ImageButton1_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton1.Click

        Dim Assunto As New CLSSCPE.Assunto
        Dim Prefeitura As New CLSSCPE.Prefeitura
        Dim IDPrefeitura As Integer = Prefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        ' The name is stored in upper case. Only a return of 1 counts as inserted, and any other
        ' result is reported as a duplicate.
        If Assunto.IncluirAssunto(IDPrefeitura, txtAssunto.Text.ToUpper) = 1 Then

            lblMsg.Text = "O Assunto foi incluso com sucesso."

            Dim Auditoria As New CLSSCPE.Auditoria

            ' The audit entry is written only after a successful insert, with the same upper-case
            ' name.
            Auditoria.RegistrarAcaoEfetuada(IDPrefeitura, "USUÁRIO CADASTROU ASSUNTO: " + txtAssunto.Text.ToUpper, Convert.ToInt32(lblIDUsuario.Text))

            PopulaDataGridAssunto()

        Else

            lblMsg.Text = "O Assunto informado já existe."

        End If

    End Sub

    Private Sub lkbPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkbPesquisar.Click
        PopulaDataGridAssunto()
    End Sub

    ''' <summary>
    ''' The redirect target depends on the stored "lk" value. Any value other than 1, 2 or 3 leaves
    ''' the user on this page.
    ''' </summary>
    Private Sub ImageButton2_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click

        If lbllk.Text = "1" Then
            'Cadastros
            Response.Redirect("../Cadastros.aspx")
        End If

        If lbllk.Text = "2" Then
            'Administrativo
            Response.Redirect("../Processos/ProcAdmin.aspx")
        End If

        If lbllk.Text = "3" Then
            'Judicial
            Response.Redirect("../Processos/ProcJudicial.aspx")
        End If

    End Sub

    Private Sub GridAssuntos_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridAssuntos.EditCommand

        Dim Criptografia As New CLSSCPE.Criptografia

        ' Cell 0 (id) and cell 1 (name) of the clicked row are each encrypted separately and
        ' passed to the edit page in the query string.
        Response.Redirect("AlterarAssunto.aspx?idassunto=" & Criptografia.CriptografarURL(e.Item.Cells(0).Text, "CHAVE_CRIPTOGRAFIA_URL") & "&assunto=" & Criptografia.CriptografarURL(e.Item.Cells(1).Text, "CHAVE_CRIPTOGRAFIA_URL"))

    End Sub
    ''' <summary>
    ''' Método delete da DataGrid
    ''' </summary>
    ''' <param name="source"></param>
    ''' <param name="e"></param>
    Private Sub GridAssuntos_DeleteCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridAssuntos.DeleteCommand

        Dim Assunto As New CLSSCPE.Assunto

        ' The subject is inactivated by the id in cell 0 rather than removed, and the grid is then
        ' bound again without it.
        Assunto.InativarAssunto(Convert.ToInt32(e.Item.Cells(0).Text))

        lblMsg.Text = "O Assunto foi inativado com sucesso."

        PopulaDataGridAssunto()

    End Sub
    Private Sub GridAssuntos_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridItemEventArgs) Handles GridAssuntos.ItemDataBound

        ' Header and footer rows have no data item, so they are skipped.
        If Not ((e.Item.ItemType = ListItemType.Header) Or (e.Item.ItemType = ListItemType.Footer)) Then

            Dim xBtn As System.Web.UI.WebControls.LinkButton

            ' The delete column (index 3) is expected to hold a LinkButton as its first control.
            xBtn = CType(e.Item.Cells(3).Controls(0), System.Web.UI.WebControls.LinkButton)

            ' A browser confirm is added, and returning false cancels the postback. Backslashes
            ' are doubled before apostrophes are escaped so the added escapes are not doubled
            ' themselves; "D'AGUA" becomes "D\'AGUA" inside the JavaScript string.
            xBtn.Attributes("onclick") = "javascript:return " & "confirm('Tem certeza que deseja inativar o assunto : " & Convert.ToString(DataBinder.Eval(e.Item.DataItem, "Assunto")).Replace("\", "\\").Replace("'", "\'") & "?')"

        End If

    End Sub

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnImprimir.Click

        ' A script written into the response opens the print list in a separate 750x810 window.
        Dim vScript As String = "<script> window.open('ImprimirListaAssunto.aspx"

        vScript = vScript & "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')</script>"

        Response.Write(vScript)

    End Sub
End Class
