Imports System.Configuration

''' <summary>
''' Imported publications (Pesquisas, lk=2; DetalheArquivoPublicacoes comes back here): imports the
''' publications of a period from the publications service (the SOAP client at the address in
''' My.Settings, with the account in Web.config) into the city hall's database, marks them exported
''' at the service, lists the days imported and opens a day's publications in
''' DetalheArquivoPublicacoes, which reads the day (dd/MM/yyyy) from Session("dtpublicacao").
''' </summary>
Public Class ArquivoPublicacoes
    Inherits System.Web.UI.Page

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If Not IsPostBack Then
            If Not Session("User") Is Nothing Then
                ' The session user id is copied into a label so that postbacks such as import and
                ' paging can read it.
                lblIDUsuario.Text = Session("User")
                txtDataInicio.Attributes.Add("OnKeyPress", "formatar(this, '##/##/####')")
                txtDataFinal.Attributes.Add("OnKeyPress", "formatar(this, '##/##/####')")
                PopulaGridArquivos()
            Else
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

    ''' <summary>
    ''' The grid lists the imported days of the user's city hall; it is rebound after each import
    ''' and after each page change.
    ''' </summary>
    Private Sub PopulaGridArquivos()
        Dim objPrefeitura As New CLSSCPE.Prefeitura
        Dim objPublicacao As New CLSSCPE.ImportaPublicacao
        GridArquivos.DataSource = objPublicacao.ListarArquivosImportados(objPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text)))
        GridArquivos.DataMember = "TbDetalhesArquivoPublicacaoJU"
        GridArquivos.DataBind()
    End Sub

    Private Sub btnImportar_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnImportar.Click
        ' Both dates must be filled in and must parse as dates before the service is called.
        If txtDataInicio.Text <> "" And txtDataFinal.Text <> "" Then
            If IsDate(txtDataInicio.Text) And IsDate(txtDataFinal.Text) Then
                Importar()
            Else
                lblMsg.Text = "Favor preencha o(s) campo(s) de Data(s) corretamente."
            End If
        Else
            lblMsg.Text = "Favor preencha o(s) campo(s) de Data(s)."
        End If
    End Sub

    ''' <summary>Stores the publications of the period not yet exported (those already stored are skipped), then marks them all exported.</summary>
    Private Sub Importar()
        Dim servico As New br.adv.advise.webservice.integracaoPublicacao
        ' The publications account comes from the application settings, and the same credentials
        ' are used to fetch publications and to mark them exported.
        Dim usuario As String = ConfigurationManager.AppSettings("UsuarioPublicacao")
        Dim senha As String = ConfigurationManager.AppSettings("SenhaPublicacao")
        ' CDate reads the typed text in the server culture, and the service receives both dates as
        ' yyyy-MM-dd.
        Dim publicacoes() As br.adv.advise.webservice.publicacao = servico.getPublicacoesDescricao(usuario, senha, CDate(txtDataInicio.Text).ToString("yyyy-MM-dd"), CDate(txtDataFinal.Text).ToString("yyyy-MM-dd"), 0, 0)

        Dim objPrefeitura As New CLSSCPE.Prefeitura
        Dim idPrefeitura As Integer = objPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
        Dim objPublicacao As New CLSSCPE.ImportaPublicacao
        ' recebidas gathers every publication returned, stored or not, so all of them are marked
        ' exported, while importadas counts only new rows.
        Dim recebidas As New List(Of String)
        Dim importadas As Integer = 0
        ' A Nothing result from the service is treated as an empty list, so the loop simply does
        ' nothing.
        For Each p As br.adv.advise.webservice.publicacao In If(publicacoes, New br.adv.advise.webservice.publicacao() {})
            ' A non-zero return counts the publication as newly stored in this city hall's
            ' database.
            If objPublicacao.IncluirDetalheArquivoPublicacao(idPrefeitura, p.codPublicacao, p.anoPublicacao, p.dataPublicacao, p.numeroProcesso, p.descricaoDiario,
                                                             p.orgaoDescricao, p.varaDescricao, p.cidadePublicacao, p.despachoPublicacao) <> 0 Then
                importadas += 1
            End If
            ' Each publication is identified to the service by its code and year joined by a
            ' slash, and the ids are joined with commas, e.g. two publications give "c1/a1,c2/a2".
            recebidas.Add(p.codPublicacao & "/" & p.anoPublicacao)
        Next
        ' setPublicacoes is called only when at least one publication was received.
        If recebidas.Count > 0 Then
            servico.setPublicacoes(usuario, senha, String.Join(",", recebidas))
        End If

        lblMsg.Text = "Publicações recebidas: " & recebidas.Count & ". Importadas: " & importadas & "."
        ' The grid is rebound so that the newly imported days appear at once.
        PopulaGridArquivos()
    End Sub

    Private Sub GridArquivos_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridArquivos.EditCommand
        ' The day is taken from the rendered text of the first cell, so that column must stay
        ' first and show the day as dd/MM/yyyy.
        Session("dtpublicacao") = e.Item.Cells(0).Text
        Response.Redirect("DetalheArquivoPublicacoes.aspx")
    End Sub

    Private Sub GridArquivos_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles GridArquivos.PageIndexChanged
        GridArquivos.CurrentPageIndex = e.NewPageIndex
        ' The DataGrid needs its data again after the page index changes, or the new page would
        ' render empty.
        PopulaGridArquivos()
    End Sub

    Private Sub ImageButton2_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
        Response.Redirect("../Pesquisas.aspx")
    End Sub

End Class
