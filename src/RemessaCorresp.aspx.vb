Imports System.Web.UI

Partial Public Class RemessaCorresp
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Shows one correspondence item and records its dispatch from the logged-in user to another
    ''' user, with an action to take and a deadline in days. On first load the user ID, the
    ''' decrypted process ID and the lk value are stored in labels, which keep them across postbacks
    ''' for the click handlers. Those handlers read them back and convert them. Every database
    ''' lookup is scoped by the municipality ID found from the user ID, which each method fetches
    ''' again for itself.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Response.End stops the request here, so nothing below runs without a logged-in user.
        If Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If

        ' Only the first request fills the labels and lists; postbacks reuse what the labels and
        ' drop-downs kept.
        If Not IsPostBack Then

            Dim cr As New CLSSCPE.Criptografia

            'PEGA A VARIÁVEL NA URL
            lblIDUsuario.Text = CStr(Session("User"))
            ' A missing idprocesso parameter makes ToString throw before decryption.
            lblIDProcesso.Text = cr.DescriptografarURL(Request.QueryString("idprocesso").ToString, "CHAVE_URL")
            lbllk.Text = Request.QueryString("lk")

            ListarDadosCorrespondencia()
            ListarProvidencias()
            ListarUsuarios()

        End If

    End Sub

    Private Sub ListarDadosCorrespondencia()
        Dim objCorresp As New CLSSCPE.Correspondencia
        Dim dsCorresp As New CLSSCPE.DsCorrespondenciaJU

        'PEGA O ID DA PREFEITURA DO USUÁRIO LOGADO
        Dim objPref As New CLSSCPE.Prefeitura
        Dim idPref As Integer = objPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        'LISTAR DADOS DA CORRESPONDENCIA
        dsCorresp = objCorresp.ListarCorrespondencia(idPref, Convert.ToInt32(lblIDProcesso.Text))

        ' Only the first row is shown; the page relies on the lookup returning at least one row
        ' for this municipality and process.
        lblEspecie.Text = dsCorresp.TbCorrespondenciaJU(0).Especie
        lblNum.Text = dsCorresp.TbCorrespondenciaJU(0).Numero
        lblDataDocto.Text = dsCorresp.TbCorrespondenciaJU(0).Data
        lblDataReceb.Text = dsCorresp.TbCorrespondenciaJU(0).DataRecebimento
        lblAssunto.Text = dsCorresp.TbCorrespondenciaJU(0).Assunto
        lblTemProcAdmin.Text = dsCorresp.TbCorrespondenciaJU(0).TemProcAdmin

    End Sub

    Private Sub ListarProvidencias()

        Dim objProv As New CLSSCPE.Providencia
        Dim dsProv As New CLSSCPE.DsProvidencia
        Dim objPref As New CLSSCPE.Prefeitura
        Dim idPref As Integer

        'PEGA O ID DA PREFEITURA DO USUÁRIO LOGADO
        idPref = objPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        dsProv = objProv.ListarProvidencia(idPref)
        ddlProvidencia.DataSource = dsProv
        ddlProvidencia.DataTextField = "Providencia"
        ddlProvidencia.DataBind()
        ' The blank item is added after DataBind, so it sits last and is selected by default. The
        ' dispatch handler resets the list to it afterwards.
        ddlProvidencia.Items.Add("")
        ddlProvidencia.SelectedValue = ""

    End Sub

    Private Sub ListarUsuarios()
        Dim objUsuario As New CLSSCPE.Usuario
        Dim dsUsuario As New CLSSCPE.DsUsuarioJU
        Dim objPref As New CLSSCPE.Prefeitura
        Dim idPref As Integer = objPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        'LISTAR USUÁRIOS DA JUNTA NA ESTRUTURA HIERÁRQUICA
        dsUsuario = objUsuario.ListarUsuario(idPref, 0)
        ' No DataValueField is set, so each item's value is the user's name, which the dispatch
        ' handler turns back into an ID.
        ddlUsuarios.DataSource = dsUsuario
        ddlUsuarios.DataTextField = "Nome"
        ddlUsuarios.DataBind()
    End Sub

    Private Sub LinkButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkButton1.Click
        Dim txt As String
        txt = txtPrazo.Text
        If txt <> "" Then
            Dim d As New Date
            ' Entering "10" shows the date and time ten days from now. Non-numeric text or values
            ' outside the Int16 range make the conversion throw.
            d = DateTime.Now.AddDays(Convert.ToInt16(txt))
            lblPrazoData.Text = d
        End If
    End Sub

    Private Sub ImageButton1_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton1.Click

        Dim objDespacho As New CLSSCPE.Correspondencia
        Dim objUsuario As New CLSSCPE.Usuario
        Dim objAuditoria As New CLSSCPE.Auditoria
        Dim objPref As New CLSSCPE.Prefeitura
        Dim txtProc As Integer = Convert.ToInt32(lblIDProcesso.Text)
        Dim idUsuario As Integer = Convert.ToInt32(lblIDUsuario.Text)

        Dim txtUsuDe As Integer
        Dim txtUsuPara As Integer
        Dim prazo As Integer
        Dim providencia As String
        Dim novoprazo As String
        Dim despachoslidos As String

        'PEGA O ID DA PREFEITURA E USUÁRIO LOGADO
        Dim idPref As Integer = objPref.PegaIDPrefeituraPorUsuario(idUsuario)

        'PEGA O ID DO USUÁRIO QUE ESTÁ SENDO ENVIADO
        txtUsuDe = idUsuario
        ' The selected value is the displayed name, and the recipient ID is looked up from it
        ' within the same municipality.
        txtUsuPara = objUsuario.PegaIDUsuario(idPref, ddlUsuarios.SelectedValue)
        ' An empty deadline box throws here, unlike the preview link, which skips empty input.
        prazo = Convert.ToInt16(txtPrazo.Text)
        providencia = ddlProvidencia.SelectedValue


        'GRAVA NO BANCO DE DADOS A MOVIMENTAÇÃO
        novoprazo = DateTime.Now.AddDays(prazo)
        despachoslidos = "NÃO"
        objDespacho.IncluirRemessaCorrespondencia(txtProc, txtUsuDe, txtUsuPara, providencia, _
                                                prazo, novoprazo, despachoslidos)

        ' The success message is set before the audit call, so it shows only if no exception
        ' occurs up to the end of the handler.
        lblMsg.Text = "Despacho efetuada com sucesso."

        'GRAVA AUDITORIA
        objAuditoria.RegistrarAcaoEfetuada(idPref, "USUÁRIO DESPACHOU CORRESPONDÊNCIA N° " & Me.lblNum.Text, idUsuario)

        ddlProvidencia.SelectedValue = ""

    End Sub

    Private Sub ImageButton2_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
        Dim cr As New CLSSCPE.Criptografia

        ' With lk "5" the user goes to EnviarProc.aspx, with "6" to EnviarProc1.aspx, and with any
        ' other value back to Correspondenc.aspx. Each target gets the encrypted user ID.
        If lbllk.Text = "5" Or lbllk.Text = "6" Then
            If lbllk.Text = "5" Then
                Response.Redirect("../Remessas/EnviarProc.aspx?iduser=" & cr.CriptografarURL(lblIDUsuario.Text, "CHAVE_URL") & "&lk=2")
            End If
            If lbllk.Text = "6" Then
                Response.Redirect("../Remessas/EnviarProc1.aspx?iduser=" & cr.CriptografarURL(lblIDUsuario.Text, "CHAVE_URL") & "&lk=2")
            End If
        Else
            Response.Redirect("Correspondenc.aspx?iduser=" & cr.CriptografarURL(lblIDUsuario.Text, "CHAVE_URL"))
        End If

    End Sub
End Class
