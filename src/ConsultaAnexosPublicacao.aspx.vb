''' <summary>
''' The attachments of a publication (Publicacoes, with the encrypted iduser and idpublic): the files
''' attached to the judicial process the publication is linked to, each opened by
''' Processos/ArquivoDaImagemJ.
''' </summary>
Public Class ConsultaAnexosPublicacao
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' This page checks the session on every request, including the first, and Response.End stops
    ''' the request before any label is filled.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If IsPostBack = False Then
            Dim Criptografia As New CLSSCPE.Criptografia
            lblIDUsuario.Text = CStr(Session("User"))
            ' idpublic is decrypted with this page's key, and the result must parse as an integer
            ' for ListarTextoPublicacao.
            lblIDPublicacao.Text = Criptografia.DescriptografarURL(Request.QueryString("idpublic"), "<CHAVE_CRIPTOGRAFIA_URL>")

            Dim objPublicacao As New CLSSCPE.Publicacao
            Dim dsPublicacao As CLSSCPE.DsPublicacaoJU = objPublicacao.ListarTextoPublicacao(Convert.ToInt32(lblIDPublicacao.Text))
            ' Only the first row of the publication is read; the process id taken from it is
            ' stored in lblIDProcesso for CarregaDatagrid and for paging.
            lblNum.Text = dsPublicacao.TbPublicacaoJU(0).Numero
            lblData.Text = dsPublicacao.TbPublicacaoJU(0).Data.ToString("dd/MM/yyyy")
            lblIDProcesso.Text = dsPublicacao.TbPublicacaoJU(0).IDProcessoJ.ToString()

            CarregaDatagrid()
        End If
    End Sub

    Private Sub CarregaDatagrid()
        Dim objArquivo As New CLSSCPE.ArquivoAnexo
        ' Passes the fixed value 2 together with the process id kept in the label; the grid binds
        ' to the TbArquivoAnexo table.
        GridArquivos.DataSource = objArquivo.ListarArquivosAnexados(2, Convert.ToInt32(lblIDProcesso.Text))
        GridArquivos.DataMember = "TbArquivoAnexo"
        GridArquivos.DataBind()
    End Sub

    Sub AlteraPagina(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs)
        GridArquivos.CurrentPageIndex = e.NewPageIndex
        CarregaDatagrid()
    End Sub

    Private Sub GridArquivos_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridArquivos.EditCommand
        Dim novaJanela As String
        ' Cell 1 of the chosen row becomes the img value of a script written straight into the
        ' response, which opens the file in a fixed-size window.
        novaJanela = "<script> window.open('../Processos/ArquivoDaImagemJ.aspx?img=" & e.Item.Cells(1).Text
        novaJanela &= "', '', 'height=810, width=750, top=10, left=2, scrollbars=no, resizable=no')</script>"
        Response.Write(novaJanela)
    End Sub

    Private Sub ImageButton2_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
        Response.Redirect("Publicacoes.aspx?lk=2")
    End Sub

End Class
