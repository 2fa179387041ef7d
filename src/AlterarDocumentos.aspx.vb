Imports System.Web.UI

Partial Public Class AlterarDocumentos
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If

        If Not IsPostBack Then
            If Not Session("User") Is Nothing Then
                Dim criptografia As New CLSSCPE.Criptografia
                lblIDUsuario.Text = CStr(Session("User"))
                lblIDDocumento.Text = criptografia.DescriptografarURL(Request.QueryString("iddoc").ToString, "CHAVE_URL")
                ' CarregaDados runs only on the first load, so the user's edits are not
                ' overwritten on the save postback.
                CarregaDados()
            Else
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If

        End If

    End Sub

    ''' <summary>
    ''' The órgão list is bound before the document is read, because the document's stored Orgao is
    ''' matched against the list's items to select it.
    ''' </summary>
    Private Sub CarregaDados()
        Dim objF As New CLSSCPE.Forum
        Dim objPre As New CLSSCPE.Prefeitura
        ' ListarForum gets the city hall of the logged-in user, so only that city hall's órgãos
        ' are offered.
        ddlOrgao.DataSource = objF.ListarForum(objPre.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text)), 0)
        ' Only the text field is set, so each item's value equals its NomeForum text, and
        ' FindByValue below matches the stored Orgao against the name.
        ddlOrgao.DataTextField = "NomeForum"
        ddlOrgao.DataBind()

        Dim objD As New CLSSCPE.Documento
        ' The id must match a document, because the (0) index throws on an empty table.
        Dim doc As CLSSCPE.DsDocumento.TbTipoDocumentoRow = objD.ListaDocumento(CInt(lblIDDocumento.Text)).TbTipoDocumento(0)
        lblDocumento.Text = doc.Documento & " Nº " & doc.Numero
        txtData.Text = doc.Data
        txtAssunto.Text = doc.Assunto
        txtDestinatario.Text = doc.Destinatario
        ' When no item has the stored Orgao, FindByValue gives Nothing, IndexOf gives -1, and the
        ' selection is cleared.
        ddlOrgao.SelectedIndex = ddlOrgao.Items.IndexOf(ddlOrgao.Items.FindByValue(doc.Orgao))
        txtReferencia.Text = doc.Referencia
        txtRecebido.Text = doc.Recebido
        txtAndamento.Text = doc.Andamento
    End Sub

    Protected Sub ImageButton1_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton1.Click
        ' Only the date is checked before saving, and IsDate reads it in the server's culture.
        If Not IsDate(txtData.Text) Then
            lblMsg.Text = "Campo Data está em um formato inválido."
            Exit Sub
        End If
        Dim objD As New CLSSCPE.Documento
        ' The selected value sent as the órgão is the item's name text, as set up in CarregaDados.
        objD.AlteraDocumento(CInt(lblIDDocumento.Text), txtData.Text, txtAssunto.Text, txtDestinatario.Text, txtAndamento.Text, txtReferencia.Text, txtRecebido.Text, ddlOrgao.SelectedValue)
        lblMsg.Text = "O Documento foi alterado com sucesso."

        Dim IDPrefeitura As Integer
        Dim Prefeitura As New CLSSCPE.Prefeitura
        IDPrefeitura = Prefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
        Dim Auditoria As New CLSSCPE.Auditoria
        ' The audit text uses the document label (type and number) built at load, not the edited
        ' fields.
        Auditoria.RegistrarAcaoEfetuada(IDPrefeitura, "USUÁRIO ALTEROU DOCUMENTO: " & lblDocumento.Text.ToUpper, Convert.ToInt32(lblIDUsuario.Text))
    End Sub

    Protected Sub ImageButton2_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
        Response.Redirect("ControleDeDocumentos.aspx")
    End Sub
End Class
