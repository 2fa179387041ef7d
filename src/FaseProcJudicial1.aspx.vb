Imports System.Web.UI.WebControls

''' <summary>
''' Displays one judicial process and manages its list of steps, with an optional SMS or email
''' reminder. On the first request, Page_Load takes the user ID from the session and decrypts the
''' process ID from the query string. It stores both in the labels lblIDUsuario and lblIDProcesso.
''' Every loader and event handler later reads the IDs back from those labels. The loaders fill the
''' header labels and the grids for the two kinds of parties, for publications and for steps.
''' ImageButton1_Click saves a new step, may send notices and log them, then reloads the steps grid.
''' </summary>
Public Class FaseProcJudicial1
    Inherits System.Web.UI.Page

#Region " Código gerado pelo Web Form Designer "

    'Esta chamada é requerida pelo Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    End Sub
    Protected WithEvents lblNum As System.Web.UI.WebControls.Label
    Protected WithEvents lblData As System.Web.UI.WebControls.Label
    Protected WithEvents lblVolume As System.Web.UI.WebControls.Label
    Protected WithEvents lblClassific As System.Web.UI.WebControls.Label
    Protected WithEvents lblAssunto As System.Web.UI.WebControls.Label
    Protected WithEvents lblObs As System.Web.UI.WebControls.Label
    Protected WithEvents txtAndamento As System.Web.UI.WebControls.TextBox
    Protected WithEvents RequiredFieldValidator1 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents txtDataCadastro As System.Web.UI.WebControls.TextBox
    Protected WithEvents Requiredfieldvalidator3 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents txtPrazo As System.Web.UI.WebControls.TextBox
    Protected WithEvents Requiredfieldvalidator2 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents LinkButton1 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents lblPrazoData As System.Web.UI.WebControls.Label
    Protected WithEvents ddlExpAviso As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlEmail As System.Web.UI.WebControls.DropDownList
    Protected WithEvents lblEmail As System.Web.UI.WebControls.Label
    Protected WithEvents txtEmail As System.Web.UI.WebControls.TextBox
    Protected WithEvents ImageButton1 As System.Web.UI.WebControls.ImageButton
    Protected WithEvents ImageButton2 As System.Web.UI.WebControls.ImageButton
    Protected WithEvents lblMsg As System.Web.UI.WebControls.Label
    Protected WithEvents GridFases As System.Web.UI.WebControls.DataGrid
    ''' <summary>
    ''' Keeps the user ID across postbacks, since it is only written on the first request; loaders
    ''' convert it with Convert.ToInt32, so it must stay numeric.
    ''' </summary>
    Protected WithEvents lblIDUsuario As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Keeps the decrypted process ID across postbacks; every query on the page uses it as the
    ''' process key.
    ''' </summary>
    Protected WithEvents lblIDProcesso As System.Web.UI.WebControls.Label
    Protected WithEvents Validationsummary2 As System.Web.UI.WebControls.ValidationSummary
    Protected WithEvents gridRequerentes As System.Web.UI.WebControls.DataGrid
    Protected WithEvents lblVara As System.Web.UI.WebControls.Label
    Protected WithEvents lblNumOrdem As System.Web.UI.WebControls.Label
    Protected WithEvents GridPublic As System.Web.UI.WebControls.DataGrid
    Protected WithEvents gridRequeridos As System.Web.UI.WebControls.DataGrid
    Protected WithEvents lblOrgaoComarca As System.Web.UI.WebControls.Label

    'OBSERVAÇÃO: a declaração a seguir é exigida pelo Web Form Designer
    'Não a exclua nem a mova.
    Private designerPlaceholderDeclaration As System.Object

#End Region

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: O Web Form Designer exige a chamada deste método
        InitializeComponent()
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' On a postback without a session user, the page output is replaced by the expiry message
        ' and Response.End stops the request, so no handler runs.
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        Dim Cripto As CLSSCPE.Criptografia

        If Not IsPostBack Then


            If Not Session("User") Is Nothing Then

                Cripto = New CLSSCPE.Criptografia

                lblIDUsuario.Text = CStr(Session("User"))
                ' The idprocesso parameter arrives encrypted and must be present; the decrypted
                ' text has to be numeric, because the loaders below call Convert.ToInt32 on it.
                lblIDProcesso.Text = Cripto.DescriptografarURL(CType(Request.QueryString("idprocesso").ToString, String), "CHAVE_URL_PLACEHOLDER")
                ' These calls must come after both ID labels are set, because each one reads the
                ' IDs from them.
                ListarDadosProcesso()
                CarregaDadosRequerente()
                CarregaDadosRequerido()
                PopulaGridPublicacao()
                ListarFases()

                ' These attach client handlers that call formatar and fechatudo, so those script
                ' functions must exist in the page's client code.
                txtDataCadastro.Attributes.Add("OnKeyPress", "formatar(this, '##/##/####')")
                ImageButton2.Attributes.Add("OnClick", "fechatudo()")
            Else
                ' Without a session on the first request, the controls are cleared and only the
                ' expiry message is written.
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

    Private Sub PopulaGridPublicacao()
        Dim objPubl As CLSSCPE.Publicacao
        Dim ds As CLSSCPE.DsPublicacaoJU
        Dim objPref As CLSSCPE.Prefeitura
        Dim idpref As Integer
        Dim objProcJud As CLSSCPE.ProcessoJudicial

        objPubl = New CLSSCPE.Publicacao
        objProcJud = New CLSSCPE.ProcessoJudicial
        objPref = New CLSSCPE.Prefeitura

        idpref = objPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
        ds = New CLSSCPE.DsPublicacaoJU

        ds = objPubl.ListarPublicacao(Convert.ToInt32(lblIDProcesso.Text))
        ' The page size is one more than the row count, so every publication fits on a single
        ' page. For example, 3 rows give a page size of 4, and an empty table still gets a size of
        ' 1.
        GridPublic.PageSize = ds.TbPublicacaoJU.Count + 1

        GridPublic.DataSource = ds
        GridPublic.DataMember = "TbPublicacaoJU"
        GridPublic.DataBind()

    End Sub

    Private Sub CarregaDadosRequerente()
        Dim obj As CLSSCPE.ProcessoJudicial
        Dim ds As CLSSCPE.DsParteJU
        obj = New CLSSCPE.ProcessoJudicial
        ds = New CLSSCPE.DsParteJU
        ' Modality 1 selects the requesting parties.
        ds = obj.ListarPartesDoProcesso(Convert.ToInt32(lblIDProcesso.Text), 1)
        gridRequerentes.PageSize = ds.TbParteJU.Count + 1
        gridRequerentes.DataSource = ds
        gridRequerentes.DataMember = "TbParteJU"
        gridRequerentes.DataBind()
    End Sub

    Private Sub CarregaDadosRequerido()
        Dim obj As CLSSCPE.ProcessoJudicial
        Dim ds As CLSSCPE.DsParteJU
        obj = New CLSSCPE.ProcessoJudicial
        ds = New CLSSCPE.DsParteJU
        ' EMENTA DOS PARAMETROS: pIDProcesso ,
        ' MODALIDADE ( 1 = REQUERENTE ; 2 = REQUERIDO)
        ' ESSE PARAMETO PODERA SER PASSADO NULL CASO
        ' DESEJE TRAZER TODAS AS PARTES'
        ds = obj.ListarPartesDoProcesso(Convert.ToInt32(lblIDProcesso.Text), 2)
        ' Uses the same single-page sizing as the other grids: row count plus one.
        gridRequeridos.PageSize = ds.TbParteJU.Count + 1
        gridRequeridos.DataSource = ds
        gridRequeridos.DataMember = "TbParteJU"
        gridRequeridos.DataBind()

    End Sub
    Private Sub ListarDadosProcesso()
        Dim obj As CLSSCPE.ProcessoJudicial
        Dim ds As CLSSCPE.DsProcessoJJU
        Dim objp As CLSSCPE.Prefeitura
        Dim idpref As Integer
        obj = New CLSSCPE.ProcessoJudicial
        ds = New CLSSCPE.DsProcessoJJU
        objp = New CLSSCPE.Prefeitura
        idpref = objp.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
        ' The process is looked up by both the user's prefeitura ID and the process ID.
        ds = obj.ListarProcessoJudic(idpref, Convert.ToInt32(lblIDProcesso.Text))
        ' Only the first row is read, so the query must return at least one row or indexing fails.
        lblNum.Text = ds.TbProcessoJJU.Item(0).Numero
        ' A typed-dataset row property throws on a database null, so the null test comes first and
        ' shows an empty date instead.
        If ds.TbProcessoJJU.Item(0).IsDataDistribuicaoNull = True Then
            lblData.Text = ""
        Else : lblData.Text = CType(ds.TbProcessoJJU.Item(0).DataDistribuicao, String)
        End If


        lblVolume.Text = ds.TbProcessoJJU.Item(0).QtdeVolume
        lblAssunto.Text = ds.TbProcessoJJU.Item(0).Assunto
        lblObs.Text = ds.TbProcessoJJU.Item(0).Obs
        lblClassific.Text = ds.TbProcessoJJU.Item(0).Classificacao1
        lblVara.Text = ds.TbProcessoJJU.Item(0).CartorioVara
        lblOrgaoComarca.Text = ds.TbProcessoJJU.Item(0).NomeForum
        lblNumOrdem.Text = ds.TbProcessoJJU.Item(0).NumOrdem
    End Sub

    Private Sub ListarFases()
        Dim obj As CLSSCPE.ProcessoJudicial
        Dim ds As CLSSCPE.DsFasesJU
        obj = New CLSSCPE.ProcessoJudicial
        ds = New CLSSCPE.DsFasesJU
        ds = obj.ListarFaseProcessoJudic(Convert.ToInt32(lblIDProcesso.Text))
        ' Unlike the other grids, this one keeps its configured page size, so paging through
        ' AlteraPagina stays active.
        GridFases.DataSource = ds
        GridFases.DataMember = "TbFasesJU"
        GridFases.DataBind()
    End Sub

    ''' <summary>
    ''' A DataGrid shows the new page only after it is rebound, so the index is set first and
    ''' ListarFases then binds again.
    ''' </summary>
    Sub AlteraPagina(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs)
        'Alterando o indice da página
        GridFases.CurrentPageIndex = e.NewPageIndex

        ListarFases()
    End Sub

    Private Sub ImageButton1_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton1.Click
        Dim objProcJud As CLSSCPE.ProcessoJudicial
        Dim objUsuario As CLSSCPE.Usuario
        ' Nothing is saved unless the entered step date parses as a date; otherwise only the
        ' message at the end is shown.
        If IsDate(txtDataCadastro.Text) = True Then
            Dim Descricao, Obs, Exp_aviso, dt_prazo, dt_prazo_msg, Data, cel_csc_usuario As String
            Dim idpref, idproc, Prazo As Integer

            Dim objAudit As CLSSCPE.Auditoria
            Dim objPref As CLSSCPE.Prefeitura
            Dim sms As CLSSCPE.EnvioSMS
            objProcJud = New CLSSCPE.ProcessoJudicial
            objUsuario = New CLSSCPE.Usuario
            objAudit = New CLSSCPE.Auditoria
            objPref = New CLSSCPE.Prefeitura

            'Recupera os IDs
            idpref = objPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
            idproc = Convert.ToInt32(lblIDProcesso.Text)

            'Recupera os dados digitados
            Prazo = Convert.ToInt32(txtPrazo.Text)
            Descricao = txtAndamento.Text.ToUpper
            ' Both deadlines count from midnight today, not from the step date. With Prazo = 5,
            ' dt_prazo is five days ahead at 07:00 and dt_prazo_msg the same day at 09:00. Both
            ' are turned into text using the current culture.
            dt_prazo = CDate(DateTime.Today.AddDays(Prazo)).AddHours(7)
            dt_prazo_msg = CDate(DateTime.Today.AddDays(Prazo)).AddHours(9)
            Exp_aviso = ddlExpAviso.SelectedValue
            Obs = "NÃO"
            ' The date is parsed and converted back to text, so the stored value uses the server's
            ' date format whatever the user typed.
            Data = CType(Convert.ToDateTime(txtDataCadastro.Text), String)

            ' The step is saved before any notice is sent, so a failure while notifying still
            ' leaves the step recorded.
            objProcJud.IncluirFaseProcessoJudic(idproc, Descricao, Prazo, dt_prazo, Exp_aviso, Obs, Data, Convert.ToInt32(lblIDUsuario.Text))

            If ddlExpAviso.SelectedValue = "SIM" Then
                sms = New CLSSCPE.EnvioSMS
                cel_csc_usuario = objUsuario.PegaCelularUsuario(Convert.ToInt32(lblIDUsuario.Text))
                ' Removing hyphens, parentheses and spaces turns a number typed as "(xx)
                ' xxxx-xxxx" into digits only.
                cel_csc_usuario = cel_csc_usuario.Replace("-", "")
                cel_csc_usuario = cel_csc_usuario.Replace("(", "")
                cel_csc_usuario = cel_csc_usuario.Replace(")", "")
                cel_csc_usuario = cel_csc_usuario.Replace(" ", "")
                ' If the stored number is empty after cleaning, no SMS is sent and no audit entry
                ' is written.
                If cel_csc_usuario <> "" Then
                    sms.EnviarCelularHuman("Processo Jud. N." + lblNum.Text, "PRAZO: " + dt_prazo_msg + " ASSUNTO: " + lblAssunto.Text + ".. CASO JÁ TENHA ATENDIDO DESCONSIDERE", cel_csc_usuario, dt_prazo)
                    ' The audit entry is written only after the send call returns, and it records
                    ' the number and the 07:00 deadline.
                    objAudit.RegistrarAcaoEfetuada(idpref, "SISTEMA ENVIOU SMS PARA " & cel_csc_usuario & " - " + dt_prazo, Convert.ToInt32(lblIDUsuario.Text))
                End If
            End If

            ' The email choice is independent of the SMS one, so one save can trigger both, either
            ' or neither notice.
            If ddlEmail.SelectedValue = "SIM" Then
                If txtEmail.Text <> "" Then
                    Dim objemail As New CLSSCPE.EnvioSMS
                    Dim email_usuario As String

                    ' The address comes from the text box, which ddlEmail_SelectedIndexChanged
                    ' pre-fills but the user may edit.
                    email_usuario = txtEmail.Text

                    objemail.EnviarEmailServidor(CType(lblIDUsuario.Text, Integer), "Processo Jud. N." + lblNum.Text, "PRAZO: " + dt_prazo_msg + " ASSUNTO: " + lblAssunto.Text + ".. CASO JÁ TENHA ATENDIDO DESCONSIDERE", email_usuario, dt_prazo_msg)
                    objAudit.RegistrarAcaoEfetuada(idpref, "SISTEMA ENVIOU EMAIL PARA " & email_usuario & " - " + dt_prazo, Convert.ToInt32(lblIDUsuario.Text))

                End If
            End If

            lblMsg.Text = "Andamento incluso com Sucesso"
            'Dando um clear nos campos
            txtAndamento.Text = ""
            txtDataCadastro.Text = ""
            txtPrazo.Text = ""
            lblPrazoData.Text = ""
            txtEmail.Text = ""
            ' Resetting the selections requires a "NÃO" item in both lists, since setting
            ' SelectedValue to a value that is missing raises an error.
            ddlExpAviso.SelectedValue = "NÃO"
            ddlEmail.SelectedValue = "NÃO"
            ' Rebinding here makes the new step appear in the grid in the same response.
            ListarFases()
        Else
            lblMsg.Text = "Favor preencha o campo Dt. Andamento corretamente."
        End If
    End Sub

    Private Sub ImageButton2_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
    End Sub

    Private Sub LinkButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkButton1.Click
        ' Shows the resulting deadline as a preview without saving. It counts from the current
        ' date and time, while the save counts from midnight, so the two can show different times.
        If txtPrazo.Text <> "" Then lblPrazoData.Text = CType(System.DateTime.Now.AddDays(Convert.ToInt32(txtPrazo.Text)), String)
    End Sub

    Private Sub GridFases_DeleteCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridFases.DeleteCommand
        Dim obj As CLSSCPE.ProcessoJudicial
        obj = New CLSSCPE.ProcessoJudicial
        ' The first cell of the row must hold the step ID, because it is the only key passed to
        ' the delete call.
        obj.ExcluirFaseProcessoJudic(Convert.ToInt32(e.Item.Cells(0).Text))
        ' The grid is rebound after the delete so the removed step disappears at once.
        ListarFases()
        lblMsg.Text = "Andamento excluído com sucesso."

    End Sub

    Private Sub GridFases_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridItemEventArgs) Handles GridFases.ItemDataBound
        ' Header and footer rows have no delete button, so only the other row types are processed.
        If e.Item.ItemType <> ListItemType.Header And e.Item.ItemType <> ListItemType.Footer Then
            ' The button is taken from column index 4, so that column must hold the delete link as
            ' its first control.
            Dim but As LinkButton = CType(e.Item.Cells(4).Controls(0), LinkButton)
            ' Returning false from confirm cancels the click on the client, so declining sends no
            ' delete postback.
            but.Attributes("onclick") = "javascript:return confirm('Tem certeza que deseja excluir o andamento ?')"
        End If

    End Sub

    Private Sub ddlEmail_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlEmail.SelectedIndexChanged
        ' Choosing "SIM" shows the address field and fills it with the user's stored email; any
        ' other choice only hides it.
        If ddlEmail.SelectedValue = "SIM" Then
            lblEmail.Visible = True
            txtEmail.Visible = True
            Dim id_user As Integer
            Dim ObjUsuario As CLSSCPE.Usuario
            ObjUsuario = New CLSSCPE.Usuario
            id_user = Convert.ToInt32(lblIDUsuario.Text)
            txtEmail.Text = ObjUsuario.PegaEmailUsuario(id_user)
        Else
            lblEmail.Visible = False
            txtEmail.Visible = False
        End If
    End Sub

    Private Sub GridPublic_EditCommand1(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridPublic.EditCommand
        Dim obj As CLSSCPE.Prefeitura
        Dim Publicacao As CLSSCPE.Publicacao

        Dim Cripto As CLSSCPE.Criptografia
        Dim Str As String

        Cripto = New CLSSCPE.Criptografia
        obj = New CLSSCPE.Prefeitura
        Publicacao = New CLSSCPE.Publicacao

        ' The Edit command is used to open the publication in a popup. Both the publication ID
        ' from the first cell and the user ID are encrypted for the URL.
        Str = "<script> window.open('../Consultas/LerPublicacao.aspx?idpublicacao=" & Cripto.CriptografarURL(e.Item.Cells.Item(0).Text, "CHAVE_URL_PLACEHOLDER") & "&iduser=" & Cripto.CriptografarURL(lblIDUsuario.Text, "CHAVE_URL_PLACEHOLDER")
        Str &= "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=no')</script>"
        ' The script is written directly into the response, ahead of the rendered page, so the
        ' window opens when the browser loads the page.
        Response.Write(Str)

    End Sub

    Private Sub GridFases_UpdateCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridFases.UpdateCommand

    End Sub
End Class
