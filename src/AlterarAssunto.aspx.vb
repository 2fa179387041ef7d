Imports System.Web.UI

Partial Public Class AlterarAssunto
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
                ' The id and the current text both come encrypted in the query string, so the form
                ' is filled without a database read.
                lblIDAssunto.Text = criptografia.DescriptografarURL(Request.QueryString("idassunto").ToString, "CHAVE_CRIPTOGRAFIA_URL")
                txtAssunto.Text = criptografia.DescriptografarURL(Request.QueryString("assunto").ToString, "CHAVE_CRIPTOGRAFIA_URL")
            Else
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If

        End If

    End Sub

    Protected Sub ImageButton1_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton1.Click
        Dim Assunto As New CLSSCPE.Assunto
        ' Names are stored in upper case, and the same upper-cased text goes into the audit entry,
        ' so the log matches what was saved.
        Assunto.AlterarAssunto(CInt(lblIDAssunto.Text), txtAssunto.Text.ToUpper)
        lblMsg.Text = "O Assunto foi alterado com sucesso."

        Dim IDPrefeitura As Integer
        Dim Prefeitura As New CLSSCPE.Prefeitura
        ' The city hall for the audit is looked up from the user id kept in the label since the
        ' first load.
        IDPrefeitura = Prefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
        Dim Auditoria As New CLSSCPE.Auditoria
        Auditoria.RegistrarAcaoEfetuada(IDPrefeitura, "USUÁRIO ALTEROU ASSUNTO: " & txtAssunto.Text.ToUpper, Convert.ToInt32(lblIDUsuario.Text))
    End Sub

    Protected Sub ImageButton2_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
        ' Returns to the list with lk=1, the same value that the órgão and vara edit pages send
        ' back.
        Response.Redirect("CadAssunto.aspx?lk=1")
    End Sub
End Class
