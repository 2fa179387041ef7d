Imports System.Web.UI

''' <summary>Edits one appointment of the user's agenda, opened from the CadAgenda grid (idagenda encrypted).</summary>
Partial Public Class AlterarAgenda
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
                ' The user id and agenda id are kept in labels so the click handlers, which run on
                ' postbacks, can read them without the query string.
                lblIDUsuario.Text = CStr(Session("User"))
                ' The decrypted idagenda must be numeric, or the CInt below throws.
                lblIDAgenda.Text = criptografia.DescriptografarURL(Request.QueryString("idagenda").ToString, "CHAVE_URL")

                Dim Agenda As New CLSSCPE.Agenda
                Dim ds As CLSSCPE.DsAgendaJU = Agenda.ListarAgenda(CInt(lblIDAgenda.Text))
                ' An id with no row leaves the form empty.
                If ds.TbAgendaJU.Count > 0 Then
                    txtAssunto.Text = ds.TbAgendaJU(0).Assunto
                    txtReferencia.Text = ds.TbAgendaJU(0).Referencia
                    txtProvidencia.Text = ds.TbAgendaJU(0).Providencia
                    ' The stored date and time are split into two boxes, dd/MM/yyyy and HH:mm; the
                    ' save handler joins them again with a space.
                    txtData.Text = ds.TbAgendaJU(0).DataHora.ToString("dd/MM/yyyy")
                    txtHora.Text = ds.TbAgendaJU(0).DataHora.ToString("HH:mm")
                End If

                ' The client-side formatar script masks typing into the date and time patterns as
                ' the user types.
                txtData.Attributes.Add("OnKeyPress", "formatar(this, '##/##/####')")
                txtHora.Attributes.Add("OnKeyPress", "formatar(this,'##:##')")
            Else
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If

        End If

    End Sub

    Protected Sub ImageButton1_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton1.Click
        Dim Agenda As New CLSSCPE.Agenda
        ' The date and time go to AlterarAgenda as a single "dd/MM/yyyy HH:mm" string built from
        ' the two boxes.
        Agenda.AlterarAgenda(CInt(lblIDAgenda.Text), txtAssunto.Text, txtReferencia.Text, txtProvidencia.Text, txtData.Text & " " & txtHora.Text)
        lblMsg.Text = "O compromisso foi alterado com sucesso."

        Dim IDPrefeitura As Integer
        Dim Prefeitura As New CLSSCPE.Prefeitura
        ' The audit entry is filed under the city hall of the user whose id was saved at load.
        IDPrefeitura = Prefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
        Dim Auditoria As New CLSSCPE.Auditoria
        Auditoria.RegistrarAcaoEfetuada(IDPrefeitura, "USUÁRIO ALTEROU COMPROMISSO NA AGENDA", Convert.ToInt32(lblIDUsuario.Text))
    End Sub

    Protected Sub ImageButton2_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
        Response.Redirect("CadAgenda.aspx")
    End Sub
End Class
