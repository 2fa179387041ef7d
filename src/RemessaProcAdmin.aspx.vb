''' <summary>
''' Shows an administrative process and lets the logged-in user dispatch it to another user, with a
''' chosen action and a deadline in days. The dispatch writes audit entries and can also send an SMS
''' and an email. Page_Load checks the session first. On the first load it decrypts the query-string
''' values into labels: lblIDUsuario, lblIDProcesso and lblReceberPor. These labels then act as the
''' page's state across postbacks. Every listing and event handler converts lblIDUsuario.Text to
''' look up the prefeitura id, so that label must be filled before any of them runs. btnEnviar_Click
''' performs the dispatch; the other handlers cover navigation, a deadline preview and the email
''' prefill.
''' </summary>
Public Class RemessaProcAdmin
    Inherits System.Web.UI.Page

#Region " Código gerado pelo Web Form Designer "

    ''' <summary>
    ''' Deadline in days; LinkButton1_Click uses it for a date preview and btnEnviar_Click uses it
    ''' for the stored dates.
    ''' </summary>
    Protected WithEvents txtPrazo As System.Web.UI.WebControls.TextBox
    Protected WithEvents lblPrazoData As System.Web.UI.WebControls.Label
    Protected WithEvents ddlExpAviso As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ValidationSummary1 As System.Web.UI.WebControls.ValidationSummary
    Protected WithEvents lblIDUsuario As System.Web.UI.WebControls.Label
    Protected WithEvents ImageButton2 As System.Web.UI.WebControls.ImageButton
    Protected WithEvents lblNum As System.Web.UI.WebControls.Label
    Protected WithEvents lblVolume As System.Web.UI.WebControls.Label
    Protected WithEvents lblInteressado As System.Web.UI.WebControls.Label
    Protected WithEvents lblAssunto As System.Web.UI.WebControls.Label
    Protected WithEvents lblObs As System.Web.UI.WebControls.Label
    Protected WithEvents lblClassific As System.Web.UI.WebControls.Label
    Protected WithEvents lblTemProcJud As System.Web.UI.WebControls.Label
    Protected WithEvents lblData As System.Web.UI.WebControls.Label
    Protected WithEvents lblIDProcesso As System.Web.UI.WebControls.Label
    Protected WithEvents RequiredFieldValidator1 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents Requiredfieldvalidator2 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents Validationsummary2 As System.Web.UI.WebControls.ValidationSummary
    Protected WithEvents ddlUsuarios As System.Web.UI.WebControls.DropDownList
    Protected WithEvents lblMsg As System.Web.UI.WebControls.Label
    Protected WithEvents LinkButton1 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents lblTipo As System.Web.UI.WebControls.Label
    Protected WithEvents lblApenso As System.Web.UI.WebControls.Label
    Protected WithEvents lblPrincipal As System.Web.UI.WebControls.Label
    Protected WithEvents lblAno As System.Web.UI.WebControls.Label
    Protected WithEvents lblAnoP As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Holds the raw "lk" query value, which ImageButton2_Click uses to decide where to return.
    ''' </summary>
    Protected WithEvents lbllk As System.Web.UI.WebControls.Label
    Protected WithEvents ddlEmail As System.Web.UI.WebControls.DropDownList
    Protected WithEvents lblEmail As System.Web.UI.WebControls.Label
    Protected WithEvents txtEmail As System.Web.UI.WebControls.TextBox
    Protected WithEvents ddlProvidencia As System.Web.UI.WebControls.DropDownList
    ''' <summary>
    ''' Holds the decrypted "receberpor" login; the value "0" means the logged-in user dispatches in
    ''' their own name.
    ''' </summary>
    Protected WithEvents lblReceberPor As System.Web.UI.WebControls.Label
    Protected WithEvents btnEnviar As System.Web.UI.WebControls.ImageButton

    'Esta chamada é exigida pelo Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    'OBSERVAÇÃO: a instrução a seguir é exigida pelo Web Form Designer
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: O Web Form Designer requer esta chamada de método
        'Não a modifique usando o editor de código.
        InitializeComponent()
    End Sub

#End Region


    ''' <summary>
    ''' Runs on every request, and the session check comes before anything else.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' With no user in session, the page's controls are cleared and only a message is written.
        ' Response.End stops the request, so nothing below it runs.
        If Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        ' Labels and lists are filled only on the first load; on postbacks their contents come
        ' back from view state.
        If Not IsPostBack Then
            Dim obj As New CLSSCPE.Criptografia
            ' This is set before the List calls because each of them converts lblIDUsuario.Text to
            ' find the prefeitura.
            lblIDUsuario.Text = CStr(Session("User"))
            lblIDProcesso.Text = obj.DescriptografarURL(Request.QueryString("idprocesso").ToString, "<CHAVE_URL>")
            lbllk.Text = Request.QueryString("lk")
            lblReceberPor.Text = obj.DescriptografarURL(Request.QueryString("receberpor").ToString, "<CHAVE_URL>")

            ListarDadosProcesso()
            ListarProvidencias()
            ListarUsuarios()

            ' The browser calls the client-side Confirmar first; if it returns false, no postback
            ' happens and btnEnviar_Click does not run.
            btnEnviar.Attributes.Add("onclick", "return Confirmar();")
        End If

    End Sub


    ''' <summary>
    ''' Binds the prefeitura's providências to the dropdown, then appends an empty item and selects
    ''' it. That empty value is how btnEnviar_Click detects that no action was chosen.
    ''' </summary>
    Private Sub ListarProvidencias()
        Dim obj As New CLSSCPE.Providencia
        Dim ds As New CLSSCPE.DsProvidencia
        Dim objPref As New CLSSCPE.Prefeitura
        Dim iPref As Integer

        iPref = objPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
        ds = obj.ListarProvidencia(iPref)
        ddlProvidencia.DataSource = ds
        ddlProvidencia.DataTextField = "Providencia"
        ddlProvidencia.DataBind()
        ' The empty item is added after DataBind, so the binding does not clear it.
        ddlProvidencia.Items.Add("")
        ddlProvidencia.SelectedValue = ""
    End Sub

    ''' <summary>
    ''' Only DataTextField is set, so each item's value is the user's Nome. PegaIDUsuario later
    ''' looks up the id from that name.
    ''' </summary>
    Private Sub ListarUsuarios()
        Dim obj As New CLSSCPE.Usuario
        Dim ds As New CLSSCPE.DsUsuarioJU
        Dim objPref As New CLSSCPE.Prefeitura
        Dim iPref As Integer

        iPref = objPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
        ds = obj.ListarUsuario(iPref, 0)
        ddlUsuarios.DataSource = ds
        ddlUsuarios.DataTextField = "Nome"
        ddlUsuarios.DataBind()
    End Sub

    ''' <summary>
    ''' Loads the process by prefeitura and id and copies row 0 into the labels. The code assumes
    ''' the query returns at least one row.
    ''' </summary>
    Private Sub ListarDadosProcesso()
        Dim obj As New CLSSCPE.ProcessoAdministrativo
        Dim dsProc As New CLSSCPE.DsProcessoAJU
        Dim objPref As New CLSSCPE.Prefeitura
        Dim inPref As Integer

        inPref = objPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
        dsProc = obj.ListarProcessoAdmin(inPref, Convert.ToInt32(lblIDProcesso.Text))

        lblNum.Text = dsProc.TbProcessoAJU(0).Numero
        ' A null typed-dataset column cannot be read through its property, so IsDataNull is
        ' checked before reading Data.
        If dsProc.TbProcessoAJU(0).IsDataNull Then
            lblData.Text = ""
        Else
            lblData.Text = dsProc.TbProcessoAJU(0).Data
        End If
        lblVolume.Text = dsProc.TbProcessoAJU(0).QtdeVolume
        lblAssunto.Text = dsProc.TbProcessoAJU(0).Assunto
        lblObs.Text = dsProc.TbProcessoAJU(0).Obs
        lblClassific.Text = dsProc.TbProcessoAJU(0).Classificacao
        lblTemProcJud.Text = dsProc.TbProcessoAJU(0).TemProcJudicial
        lblTipo.Text = dsProc.TbProcessoAJU(0).Tipo

        ' The principal-process labels are filled and shown only for the type "APENSO"; for other
        ' types they keep their markup visibility.
        If lblTipo.Text = "APENSO" Then
            lblPrincipal.Text = dsProc.TbProcessoAJU(0).NumProcPrincipal
            lblAnoP.Text = dsProc.TbProcessoAJU(0).AnoProcPrincipal
            lblApenso.Visible = True
            lblPrincipal.Visible = True
            lblAno.Visible = True
            lblAnoP.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Returns to the calling list. An lk of "5" goes to EnviarProc and "6" goes to EnviarProc1,
    ''' both with lk=1; any other value goes to ProcAdmin.aspx. The user id is encrypted again for
    ''' the URL.
    ''' </summary>
    Private Sub ImageButton2_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
        Dim obj As New CLSSCPE.Criptografia

        If lbllk.Text = "5" Or lbllk.Text = "6" Then
            If lbllk.Text = "5" Then
                Response.Redirect("../Remessas/EnviarProc.aspx?iduser=" & obj.CriptografarURL(lblIDUsuario.Text, "<CHAVE_URL>") & "&lk=1")
            End If
            If lbllk.Text = "6" Then
                Response.Redirect("../Remessas/EnviarProc1.aspx?iduser=" & obj.CriptografarURL(lblIDUsuario.Text, "<CHAVE_URL>") & "&lk=1")
            End If
        Else
            Response.Redirect("ProcAdmin.aspx?iduser=" & obj.CriptografarURL(lblIDUsuario.Text, "<CHAVE_URL>"))
        End If

    End Sub

    ''' <summary>
    ''' Previews the deadline as today plus the typed number of days, for example 10 gives the date
    ''' ten days from today. An empty box leaves the label unchanged.
    ''' </summary>
    Private Sub LinkButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkButton1.Click
        If txtPrazo.Text <> "" Then
            lblPrazoData.Text = Date.Today.AddDays(Convert.ToDouble(txtPrazo.Text))
        End If
    End Sub

    ''' <summary>
    ''' "SIM" shows the email box and fills it with the email of the user selected in ddlUsuarios at
    ''' that moment; any other value hides it. Changing the recipient afterwards does not refresh
    ''' the address.
    ''' </summary>
    Private Sub ddlEmail_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlEmail.SelectedIndexChanged
        If ddlEmail.SelectedValue = "SIM" Then
            lblEmail.Visible = True
            txtEmail.Visible = True
            Dim objUser As New CLSSCPE.Usuario
            Dim objPref As New CLSSCPE.Prefeitura
            Dim iPref, iUsuario As Integer

            iPref = objPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
            iUsuario = objUser.PegaIDUsuario(iPref, ddlUsuarios.SelectedValue)
            txtEmail.Text = objUser.PegaEmailUsuario(iUsuario)

        Else
            lblEmail.Visible = False
            txtEmail.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Performs the dispatch in this order: store the remessa, audit it, then optionally send an
    ''' SMS and an email, each with its own audit entry.
    ''' </summary>
    Private Sub btnEnviar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnEnviar.Click
        ' An empty value means the appended blank item is still selected.
        If ddlProvidencia.SelectedValue <> "" Then
            Dim obj As New CLSSCPE.ProcessoAdministrativo
            Dim objUsuario As New CLSSCPE.Usuario
            Dim iUsuario, iPref, iPrazo, iProc, iUserR, iAud As Integer
            Dim objAud As New CLSSCPE.Auditoria
            Dim objPref As New CLSSCPE.Prefeitura
            Dim strDataB, strDataC As String
            Dim sTelefone, sProv, sExpAviso, sExpDocs, strEmail, sConfEmail As String
            Dim objSMS As CLSSCPE.EnvioSMS
            Dim objEmail As CLSSCPE.EnvioSMS

            iProc = Convert.ToInt32(lblIDProcesso.Text)
            iPref = objPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
            ' When the page was opened on behalf of a login, that user becomes the sender iUserR;
            ' otherwise the logged-in user is the sender.
            If lblReceberPor.Text <> "0" Then
                iUserR = objUsuario.PegaIDUsuarioPorLogin(iPref, lblReceberPor.Text)
            Else
                iUserR = Convert.ToInt32(lblIDUsuario.Text)
            End If
            iUsuario = objUsuario.PegaIDUsuario(iPref, ddlUsuarios.SelectedValue)
            iPrazo = Convert.ToInt16(txtPrazo.Text)

            sProv = ddlProvidencia.SelectedValue
            ' For a deadline of 3, strDataB is today plus 3 days at 07:00 and strDataC is the same
            ' day at 09:00. Both strings are formatted by the current culture.
            strDataB = CStr(DateTime.Today.AddDays(iPrazo).AddHours(7))
            strDataC = CStr(DateTime.Today.AddDays(iPrazo).AddHours(9))
            sExpAviso = ddlExpAviso.SelectedValue
            sExpDocs = "NÃO"

            ' Stores the remessa with strDataB as its date and "NÃO" for both document flags.
            obj.IncluirRemessaProcessoAdmin(iProc, iUserR, iUsuario, sProv, iPrazo, strDataB, sExpAviso, sExpDocs, "NÃO")

            lblMsg.Text = "Despacho efetuado com sucesso."
            ' Disabling the button stops a second dispatch from the same page.
            btnEnviar.Enabled = False

            'REGISTRAR AUDITORIA****************************
            If lblReceberPor.Text <> "0" Then
                ' The audit text names the logged-in user's login together with the receberpor
                ' login; the entry is recorded under iUserR.
                strEmail = objUsuario.PegaLoginUsuario(Convert.ToInt32(lblIDUsuario.Text))
                objAud.RegistrarAcaoEfetuada(iPref, "USUÁRIO " & strEmail & " / " & lblReceberPor.Text & " DESPACHOU PROCESSO ADMIN. N° " & lblNum.Text, iUserR)
            Else
                objAud.RegistrarAcaoEfetuada(iPref, "USUÁRIO DESPACHOU PROCESSO ADMIN. N° " & lblNum.Text, iUserR)
            End If

            'ENVIAR SMS
            If ddlExpAviso.SelectedValue = "SIM" Then
                objSMS = New CLSSCPE.EnvioSMS
                sTelefone = objUsuario.PegaCelularUsuario(iUsuario)
                ' Strips dashes, parentheses and spaces from the phone number, so "(11)
                ' 91234-5678" becomes "11912345678".
                sTelefone = sTelefone.Replace("-", "")
                sTelefone = sTelefone.Replace("(", "")
                sTelefone = sTelefone.Replace(")", "")
                sTelefone = sTelefone.Replace(" ", "")
                ' An empty phone number skips both the SMS and its audit entry.
                If sTelefone <> "" Then
                    objSMS.EnviarCelularHuman("Processo N." & lblNum.Text, "PRAZO: " & strDataC & " ASSUNTO: " & lblAssunto.Text & " CASO JÁ TENHA ATENDIDO DESCONSIDERE", sTelefone, strDataB)
                    'REGISTRAR AUDITORIA****************************
                    objAud.RegistrarAcaoEfetuada(iPref, "SISTEMA ENVIOU SMS PARA " & sTelefone & " - " & strDataB, iUserR)

                    ' The audit id is found by the exact text just registered, so both strings
                    ' must be built identically. The id is then linked to the process record for
                    ' the sent SMS.
                    iAud = objAud.PegaIDAuditoria(iPref, "SISTEMA ENVIOU SMS PARA " & sTelefone & " - " & strDataB)
                    objSMS.RegistraProcessoEnviadoPorSMS(iPref, "ADMIN.", iProc, lblNum.Text, iAud)
                End If
            End If

            'ENVIAR EMAIL
            If ddlEmail.SelectedValue = "SIM" Then
                ' The address comes from txtEmail, which the user may have edited after it was
                ' prefilled.
                If txtEmail.Text <> "" Then
                    objEmail = New CLSSCPE.EnvioSMS
                    sConfEmail = txtEmail.Text
                    ' The email receives strDataC as its date, whereas the SMS call received
                    ' strDataB.
                    objEmail.EnviarEmailServidor(CInt(lblIDUsuario.Text), "Processo N." & lblNum.Text, "PRAZO: " & strDataC & " ASSUNTO: " & lblAssunto.Text & " CASO JÁ TENHA ATENDIDO DESCONSIDERE", sConfEmail, strDataC)
                    'REGISTRAR AUDITORIA****************************
                    objAud.RegistrarAcaoEfetuada(iPref, "SISTEMA ENVIOU EMAIL PARA " & sConfEmail & " - " & strDataB, iUserR)
                End If
            End If

            'atualizar campos
            ddlProvidencia.SelectedValue = ""
            ' Clears the inputs so the form returns to its blank state after the dispatch.
            txtPrazo.Text = ""
            txtEmail.Text = ""

        Else
            ' Reached when the blank providência item is still selected; nothing is stored.
            lblMsg.Text = "Favor selecione a providência."
        End If
    End Sub

End Class
