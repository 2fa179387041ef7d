''' <summary>
''' Web Forms page where a signed-in user searches publications tied to judicial processes and then
''' reads them or views their attachments. Page_Load blocks any request without a session user. On
''' first load it keeps the user id and the "lk" query value in labels that later handlers read
''' back. The search button checks the inputs for the chosen filter and calls PopulaGridPublicacao,
''' which runs one of three Publicacao queries and binds the grid. Grid commands take the
''' publication id from the row's first cell and either log, mark as read and open a reader window,
''' or redirect to the attachments page with encrypted ids.
''' </summary>
Public Class Publicacoes
    Inherits System.Web.UI.Page

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CÓDIGO GERADO PELO DESIGNER DO WEBFORM
        InitializeComponent()
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Insere código de usuário sobre página para inicializar a página

        If IsPostBack AndAlso Session("User") Is Nothing Then
            ' On a postback with no session user, the page output is replaced by a plain message
            ' and Response.End stops the request, so no control event handler runs afterwards.
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If

        If Not IsPostBack Then

            If Not Session("User") Is Nothing Then

                ' Later handlers turn this label back into the user id with Convert.ToInt32, so it
                ' must hold an integer.
                lblIDUsuario.Text = Session("User")
                ' ImageButton2_Click reads this value: "2" sends the user back to Pesquisas.aspx,
                ' and any other value sends them to MeusDados.aspx.
                lbllk.Text = Server.HtmlEncode(Request.QueryString("lk"))
                txtNumProcesso.Attributes.Add("onkeypress", "return ValidaCampoNumerico(event);")
                txtAno.Attributes.Add("onkeypress", "return ValidaCampoNumerico(event);")
            Else


                ' On a first request without a session, the controls are removed and only the
                ' message is sent, so the labels are never filled.
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")

            End If

        End If


    End Sub

    Private Sub PopulaGridPublicacao()

        Dim publ As New CLSSCPE.Publicacao
        Dim proc As New CLSSCPE.ProcessoJudicial
        Dim prefeira As New CLSSCPE.Prefeitura

        Dim idPrefeitura As Integer
        ' Only the process-number and date filters use the prefecture id.
        idPrefeitura = prefeira.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))


        ' A new typed dataset has no rows, so a filter value matching none of the branches binds
        ' an empty grid and shows the not-found message.
        Dim dsPublicacao As New CLSSCPE.DsPublicacaoJU


        If ddlFiltro.SelectedValue = "TODAS" Then


            dsPublicacao = publ.ListarTodasPublicacoesPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        End If

        If ddlFiltro.SelectedValue = "Nº Processo Judicial:" Then
            Dim numProcess As String = txtNumProcesso.Text
            Dim anoProces As Integer
            ' A year that is not numeric stops the method before any query runs, and the grid
            ' keeps its previous contents.
            If Not Integer.TryParse(txtAno.Text, anoProces) Then
                lblMensagem.Text = "Ano inválido."
                Exit Sub
            End If

            Dim idProcJudic As Integer = proc.PegaIDProcessoJudic(idPrefeitura, numProcess, anoProces)
            dsPublicacao = publ.ListarPublicacao(idProcJudic)

        End If


        If ddlFiltro.SelectedValue = "Data Publicação:" Then

            ' The date filter reuses the process-number box. The text goes to the query as typed,
            ' in the ##/##/#### mask.
            Dim data As String = txtNumProcesso.Text
            dsPublicacao = publ.ListarPublicacaoPorData(idPrefeitura, data)

        End If

        ' PageSize is the row count plus one, so every row fits on one page. For example, 12 rows
        ' give a PageSize of 13, and 0 rows give 1, never 0.
        Dim numPage As Integer = dsPublicacao.TbPublicacaoJU.Count + 1
        GridPublicacao.PageSize = numPage
        GridPublicacao.DataSource = dsPublicacao
        GridPublicacao.DataMember = "TbPublicacaoJU"
        GridPublicacao.DataBind()


        ' The single page holds every row, so zero items means the query returned nothing.
        If GridPublicacao.Items.Count < 1 Then

            lblMensagem.Text = "Não foram localizadas publicações vinculadas ao processo judicial."
        End If

    End Sub

    Sub AlteraPagina(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs)

        ' The new index is stored before the query runs again, and the grid is bound to fresh data
        ' for that page.
        GridPublicacao.CurrentPageIndex = e.NewPageIndex
        PopulaGridPublicacao()

    End Sub


    Private Sub ImageButton2_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click

        Dim cript As New CLSSCPE.Criptografia

        If lbllk.Text = "2" Then

            Response.Redirect("../Pesquisas.aspx")

        Else
            Response.Redirect("../MeusDados.aspx")

        End If


    End Sub

    Private Sub ImageButton1_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton1.Click

        'Botão Pesquisar
        If ddlFiltro.SelectedValue = "Nº Processo Judicial:" Then

            ' Each filter checks its own required fields. A filter value not handled here does
            ' nothing.
            If txtNumProcesso.Text <> "" And txtAno.Text <> "" Then
                lblMensagem.Text = ""
                PopulaGridPublicacao()


            Else
                lblMensagem.Text = "Favor preencha os 2 campos."

            End If
        End If

        If ddlFiltro.SelectedValue = "Data Publicação:" Then

            If txtNumProcesso.Text <> "" Then

                lblMensagem.Text = ""
                PopulaGridPublicacao()

            Else
                lblMensagem.Text = "Favor preencha o campo Data Publicação."

            End If
        End If

        If ddlFiltro.SelectedValue = "TODAS" Then

            lblMensagem.Text = ""
            PopulaGridPublicacao()

        End If


    End Sub

   Private Sub ddlFiltro_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlFiltro.SelectedIndexChanged

        lblPesquisa.Text = ddlFiltro.SelectedValue

        If ddlFiltro.SelectedValue = "Data Publicação:" Then

            txtNumProcesso.Text = ""
            txtNumProcesso.Attributes.Add("OnKeyPress", "formatar(this, '##/##/####')")
            txtAno.Visible = False
            lblAno.Visible = False
        Else
            ' Clearing all attributes also removes the numeric key check added in Page_Load.
            txtNumProcesso.Attributes.Clear()
            txtNumProcesso.Text = ""
            txtAno.Visible = True
            lblAno.Visible = True

        End If


    End Sub


    Private Sub GridPublicacao_EditCommand1(ByVal source As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridPublicacao.EditCommand


        Dim cript As New CLSSCPE.Criptografia

        Dim aud As New CLSSCPE.Auditoria

        Dim idPrefeitura As Integer
        Dim prefeira As New CLSSCPE.Prefeitura

        Dim publ As New CLSSCPE.Publicacao

        Dim script As String
        ' The publication id from cell 0 and the user id are both encrypted with CriptografarURL
        ' before they go into the reader popup's query string.
        script = "<script> window.open('LerPublicacao.aspx?idpublicacao=" & cript.CriptografarURL(e.Item.Cells(0).Text, "<CHAVE_CRIPTOGRAFIA_URL>") & "&iduser=" & cript.CriptografarURL(lblIDUsuario.Text, "<CHAVE_CRIPTOGRAFIA_URL>")
        script &= "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=no')</script>"

        idPrefeitura = prefeira.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
        ' The audit entry stores the prefecture, a text built from cell 2 of the row, and the user
        ' id.
        aud.RegistrarAcaoEfetuada(idPrefeitura, "USUÁRIO LEU PUBLICAÇÃO DE " & e.Item.Cells(2).Text, Convert.ToInt32(lblIDUsuario.Text))


        publ.AlterarStatusPublicacaoLida(Convert.ToInt32(e.Item.Cells(0).Text), Convert.ToInt32(lblIDUsuario.Text))

        ' The script is written straight to the response, so the browser opens the window when the
        ' page loads. The grid is rebound afterwards so it shows the new read status.
        Response.Write(script)

        PopulaGridPublicacao()
    End Sub

    Private Sub GridPublicacao_UpdateCommand(ByVal source As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridPublicacao.UpdateCommand


        Dim cript As New CLSSCPE.Criptografia

        ' The grid's Update command is used to move to the attachments page, with both ids
        ' encrypted in the URL.
        Response.Redirect("ConsultaAnexosPublicacao.aspx?iduser=" & cript.CriptografarURL(lblIDUsuario.Text, "<CHAVE_CRIPTOGRAFIA_URL>") & "&idpublic=" & cript.CriptografarURL(e.Item.Cells(0).Text, "<CHAVE_CRIPTOGRAFIA_URL>"))


    End Sub


End Class
