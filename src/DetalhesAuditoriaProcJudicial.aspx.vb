' Shows the audit detail for one judicial-process action in a single grid. On first load, it
' decrypts the query string into labels and binds the grid from the action id. The labels keep the
' ids across postbacks for the back link to the judicial audit list.
Imports CLSSCPE
Public Class DetalhesAuditoriaProcJudicial
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Unlike the first-load branch below, this one ends the response, so no click handler runs
        ' without a session user.
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If (Not IsPostBack) Then
            If Not Session("User") Is Nothing Then
                Dim cript As New Criptografia
                lblIDProc.Text = cript.DescriptografarURL(Request.QueryString("idproc").ToString, "CHAVE_URL_PLACEHOLDER")
                lblIDAcao.Text = cript.DescriptografarURL(Request.QueryString("idacao").ToString, "CHAVE_URL_PLACEHOLDER")
                lblIDUsuario.Text = CStr(Session("User"))
                lblProcessoNumero.Text = cript.DescriptografarURL(Request.QueryString("numproc").ToString, "CHAVE_URL_PLACEHOLDER")
                lblData.Text = cript.DescriptografarURL(Request.QueryString("data").ToString, "CHAVE_URL_PLACEHOLDER")
                PopulaGrid()
            Else
                ' Response.End is not called here, so the page lifecycle continues, but with its
                ' controls removed only the message is rendered.
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

    Private Sub PopulaGrid()
        Dim auditoria As New Auditoria
        Dim DsAuditoria As New DsDetalhesAuditoria1
        ' Only the action id is used here; the process id is kept solely for the back link.
        DsAuditoria = auditoria.ListarDetalheAuditoriaProcessoJudicial(Convert.ToInt32(lblIDAcao.Text))
        With GridAuditoria
            .DataSource = DsAuditoria
            .DataMember = "TbAuditoria"
            .DataBind()
        End With

    End Sub

    Protected Sub ImageButton2_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
        Dim Cript As New Criptografia
        Response.Redirect("AuditoriaProcJudicial.aspx?iduser=" & Cript.CriptografarURL(lblIDUsuario.Text, "CHAVE_URL_PLACEHOLDER") & "&idproc=" & Cript.CriptografarURL(lblIDProc.Text, "CHAVE_URL_PLACEHOLDER"))
    End Sub


End Class
