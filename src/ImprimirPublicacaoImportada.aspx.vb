Imports System.Data.SqlClient
Imports CLSSCPE
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Web.UI

''' <summary>
''' Shows the publications imported for the logged-in user's municipality over a date range, and
''' offers printing and download of the list. On first load, Page_Load takes an encrypted date from
''' the query string and uses it as both the start and end date. It stores the session user id in a
''' label, shows the municipality banner and calls PopulaGridPublicacao. PopulaGridPublicacao reads
''' the user id back from that label and binds one dataset to two grids. The search button rebinds
''' after checking the dates, and the export buttons send the markup of DataGrid1 as a Word or Excel
''' attachment.
''' </summary>
Public Class ImprimirPublicacaoImportada
    Inherits System.Web.UI.Page

#Region " Código gerado pelo Web Form Designer "

    'Chamada exigida pelo Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'Declaração exigida pelo Web Form Designer.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: o Web Form Designer requer esta chamada de método
        'Não a modifique usando o editor de códigos.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Without a user in the session, the page controls are cleared and Response.End stops the
        ' request, so no query or binding below runs.
        If Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If

        If Not IsPostBack Then
            Dim objDATACRIPTOGRAFA As New CLSSCPE.Criptografia
            Dim idPrefeitura As Integer

            ' The date arrives encrypted and is decrypted with the fixed key. Copying it to the
            ' end date makes the first listing cover that single day.
            txtDataInicio.Text = objDATACRIPTOGRAFA.DescriptografarURL(Request.QueryString("dtpublicacao"), "#!$a36?@")
            txtDataFinal.Text = txtDataInicio.Text

            ' PopulaGridPublicacao converts this label back to an integer, so it must be filled
            ' before that call.
            lblIDUsuario.Text = CStr(Session("User"))

            Dim objPrefeitura As New CLSSCPE.Prefeitura

            idPrefeitura = objPrefeitura.PegaIDPrefeituraPorUsuario(lblIDUsuario.Text)

            imgPrefeitura.ImageUrl = "../" + objPrefeitura.PegaCaminhoBannerPrefeitura(idPrefeitura)

            ' Printing is done only by the browser's print dialog. The server-side click handler
            ' has no work to do.
            btnImprimir.Attributes.Add("onclick", "window.print();")

            ' Both date boxes get the client-side formatar mask, which shapes typed digits into
            ' the ##/##/#### layout.
            txtDataFinal.Attributes.Add("OnKeyPress", "formatar(this, '##/##/####')")
            txtDataInicio.Attributes.Add("OnKeyPress", "formatar(this, '##/##/####')")

            Call PopulaGridPublicacao()
        End If

    End Sub

    ''' <summary>
    ''' The municipality is looked up again from the user id in lblIDUsuario. The dates are passed
    ''' as the text in the boxes. Both grids get the same dataset and table, so they always show the
    ''' same rows.
    ''' </summary>
    Private Sub PopulaGridPublicacao()

        Dim ObjDsDetalheArquivo As CLSSCPE.DsDetalheArquivo
        Dim ObjCLSPublicacao As CLSSCPE.ImportaPublicacao
        Dim IdPrefeitura As Integer
        Dim objPrefeitura As New CLSSCPE.Prefeitura

        IdPrefeitura = objPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        ObjDsDetalheArquivo = New CLSSCPE.DsDetalheArquivo
        ObjCLSPublicacao = New CLSSCPE.ImportaPublicacao

        ObjDsDetalheArquivo = ObjCLSPublicacao.ListarTeorPublicacaoPorPeriodo(IdPrefeitura, _
                                                                              txtDataInicio.Text, _
                                                                              txtDataFinal.Text)

        DataGrid1.DataSource = ObjDsDetalheArquivo
        DataGrid1.DataMember = "TbDetalhesArquivoPublicacaoJU"
        DataGrid1.DataBind()

        DataGrid2.DataSource = ObjDsDetalheArquivo
        DataGrid2.DataMember = "TbDetalhesArquivoPublicacaoJU"
        DataGrid2.DataBind()

    End Sub

    Private Sub btnPesquisar_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnPesquisar.Click

        ' An empty date box gives the "fill in" message. Text that IsDate rejects, such as
        ' "ab/cd/efgh", gives the "fill in correctly" message. In both cases the grids keep their
        ' previous rows, and a successful search does not clear lblMensagem.
        If txtDataInicio.Text <> "" And _
           txtDataFinal.Text <> "" Then

            If IsDate(txtDataInicio.Text) And IsDate(txtDataFinal.Text) Then

                Call PopulaGridPublicacao()

            Else

                lblMensagem.Text = "Favor preencha o(s) campo(s) de Data(s) corretamente."
            End If


        Else
            lblMensagem.Text = "Favor preencha o(s) campo(s) de Data(s)."
        End If
    End Sub

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnImprimir.Click


    End Sub

    ''' <summary>
    ''' Clears the response, marks it as an Excel attachment and writes the HTML of DataGrid1
    ''' rendered into a string. Response.End then stops the normal page rendering, so only the grid
    ''' markup is downloaded.
    ''' </summary>
    Protected Sub btnPDF_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnXLS.Click

        Response.Clear()
        Response.AddHeader("content-disposition", "attachment;filename=ArquivoPublicacao.xls")
        Response.Charset = ""
        Response.Cache.SetCacheability(HttpCacheability.NoCache)
        Response.ContentType = "application/vnd.ms-excel" ' mimetype para excel

        Dim stringWrite As New System.IO.StringWriter()
        Dim htmlWrite As New HtmlTextWriter(stringWrite)

        DataGrid1.RenderControl(htmlWrite)
        Response.Write(stringWrite.ToString())
        Response.End()

    End Sub

    ''' <summary>
    ''' Produces the same grid HTML as the Excel export. Only the file name and the MIME type
    ''' differ, so Word opens the markup as a document.
    ''' </summary>
    Protected Sub btnDOC_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnDOC.Click

        Response.Clear()
        Response.AddHeader("content-disposition", "attachment;filename=ArquivoPublicacao.doc")
        Response.Charset = ""
        Response.Cache.SetCacheability(HttpCacheability.NoCache)
        Response.ContentType = "application/msword" ' mimetype para word

        Dim stringWrite As New System.IO.StringWriter()
        Dim htmlWrite As New HtmlTextWriter(stringWrite)

        DataGrid1.RenderControl(htmlWrite)
        Response.Write(stringWrite.ToString())
        Response.End()

    End Sub
End Class
