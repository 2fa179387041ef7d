Imports System.Web.UI

''' <summary>
''' Asks for more days on the deadline of an administrative process the user holds (opened from
''' EnviarProc with lk=5 and from EnviarProc1 with lk=6). The request waits in ConsultaSolicitacao
''' until a supervisor authorizes or refuses it in AutorizarSolicitacao.
''' </summary>
Partial Public Class SolicitarPrazo
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' With no session, a postback is ended; a first request only clears the controls and writes
    ''' the message.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If Not IsPostBack Then
            If Session("User") IsNot Nothing Then
                Dim criptografia As New CLSSCPE.Criptografia
                lblIDUsuario.Text = CStr(Session("User"))
                ' idprocesso must be present and must decrypt to an integer; lk is kept in a label
                ' so the back button still knows the caller after postbacks.
                lblIDProcesso.Text = criptografia.DescriptografarURL(Request.QueryString("idprocesso").ToString, "#!$a36?@")
                lbllk.Text = Request.QueryString("lk")
                CarregaDados()
            Else
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

    Private Sub CarregaDados()
        Dim procAdmin As New CLSSCPE.ProcessoAdministrativo
        lblNumProc.Text = procAdmin.PegaNumeroProcessoAdmin(Convert.ToInt32(lblIDProcesso.Text))

        '---- O prazo atual é o do último despacho do processo
        Dim ds As CLSSCPE.DsDetalhesAJU = procAdmin.ListarDetalhesProcAdmin(Convert.ToInt32(lblIDProcesso.Text))
        ' With no dispatch rows there is no deadline: the button is disabled and lblDataAtual
        ' stays empty, which btnSolicitar_Click checks again.
        If ds.TbRemessaAJU.Count = 0 Then
            btnSolicitar.Enabled = False
            lblMsg.Text = "Este processo não tem prazo a prorrogar."
        Else
            ' The last row of TbRemessaAJU is taken, so the rows must arrive in dispatch order;
            ' Prazo and PrazoData are converted to text implicitly.
            lblPrazoAtual.Text = ds.TbRemessaAJU.Rows(ds.TbRemessaAJU.Count - 1)("Prazo")
            lblDataAtual.Text = ds.TbRemessaAJU.Rows(ds.TbRemessaAJU.Count - 1)("PrazoData")
        End If
    End Sub

    Private Sub btnSolicitar_Click(ByVal sender As Object, ByVal e As ImageClickEventArgs) Handles btnSolicitar.Click
        Dim dias As Integer
        ' The checks run in order and stop at the first failure: no deadline, empty days, days
        ' that are not a positive integer, then a blank reason.
        If lblDataAtual.Text = "" Then
            lblMsg.Text = "Este processo não tem prazo a prorrogar."
        ElseIf txtDias.Text = "" Then
            lblMsg.Text = "Favor informe o prazo."
        ElseIf Not Integer.TryParse(txtDias.Text, dias) OrElse dias < 1 Then
            lblMsg.Text = "Favor informe o prazo corretamente."
        ElseIf txtMotivo.Text.Trim = "" Then
            lblMsg.Text = "Favor informe o motivo."
        Else
            Dim solicitacao As New CLSSCPE.Solicitacao
            ' A return of 0 is read as a pending request already existing for this process; any
            ' other value counts as success.
            If solicitacao.IncluirSolicitacao(Convert.ToInt32(lblIDProcesso.Text), Convert.ToInt32(lblIDUsuario.Text), dias, txtMotivo.Text) = 0 Then
                lblMsg.Text = "Já existe uma solicitação de prazo pendente para este processo."
            Else
                ' The current deadline is parsed with the server's culture and moved forward; for
                ' example, 20 days added to the last day of a 30-day month land on day 20 of the
                ' following month.
                lblNovoPrazo.Text = Convert.ToDateTime(lblDataAtual.Text).AddDays(dias)

                Dim auditoria As New CLSSCPE.Auditoria
                Dim prefeitura As New CLSSCPE.Prefeitura
                ' The action is logged only after the request is stored, under the municipality of
                ' the requesting user.
                auditoria.RegistrarAcaoEfetuada(prefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text)), "USUÁRIO SOLICITOU NOVO PRAZO PROC. ADMIN. N° " & lblNumProc.Text, Convert.ToInt32(lblIDUsuario.Text))

                ' Disabling the button stops a second request from the same page view.
                btnSolicitar.Enabled = False
                lblMsg.Text = "Solicitação de novo prazo enviada, aguardando autorização."
            End If
        End If
    End Sub

    Private Sub ImageButton2_Click(ByVal sender As Object, ByVal e As ImageClickEventArgs) Handles ImageButton2.Click
        ' lk=6 means the page was opened from EnviarProc1; any other value, including 5 or none,
        ' returns to EnviarProc with lk=2.
        If lbllk.Text = "6" Then
            Response.Redirect("EnviarProc1.aspx")
        Else
            Response.Redirect("EnviarProc.aspx?lk=2")
        End If
    End Sub

End Class
