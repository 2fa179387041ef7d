Imports System.Web.UI

Partial Public Class AlterarForum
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
                ' The id and the current name both come encrypted in the query string; the id must
                ' decrypt to a number for the CInt in the save handler.
                lblIDForum.Text = criptografia.DescriptografarURL(Request.QueryString("idforum").ToString, "CHAVE_URL_PLACEHOLDER")
                txtForum.Text = criptografia.DescriptografarURL(Request.QueryString("forum").ToString, "CHAVE_URL_PLACEHOLDER")
            Else
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If

        End If

    End Sub

    Protected Sub ImageButton1_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton1.Click
        Dim Forum As New CLSSCPE.Forum
        ' The name is saved in upper case; the same text goes into the audit message.
        Forum.AlterarForum(CInt(lblIDForum.Text), txtForum.Text.ToUpper)
        lblMsg.Text = "Orgão alterado com sucesso."

        Dim IDPrefeitura As Integer
        Dim Prefeitura As New CLSSCPE.Prefeitura
        ' The audit entry is filed under the city hall of the user whose id was saved at load.
        IDPrefeitura = Prefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
        Dim Auditoria As New CLSSCPE.Auditoria
        Auditoria.RegistrarAcaoEfetuada(IDPrefeitura, "USUÁRIO ALTEROU ORGÃO: " & txtForum.Text.ToUpper, Convert.ToInt32(lblIDUsuario.Text))
    End Sub

    Protected Sub ImageButton2_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
        ' Returns to the órgão list with lk=1, as the other edit pages do for their lists.
        Response.Redirect("CadForum.aspx?lk=1")
    End Sub
End Class
