Imports CLSSCPE.Criptografia
Imports CLSSCPE.ProcessoJudicial
Imports CLSSCPE.Prefeitura
Imports CLSSCPE
Imports CLSSCPE.BancoDados
Imports CLSSCPE.Log
Imports System.Data.SqlClient
Imports System.Drawing.Color
Imports System.Web.Mail
Imports System.Web.HttpServerUtility
Imports System.Web
Imports System.Web.UI.Page
Imports CLSSCPE.EnvioSMS
Imports System.Web.UI.WebControls
Imports CLSSCPE.Publicacao


''' <summary>
''' Shows one judicial process with its header data, its phases (andamentos) and its publications,
''' and lets the user add, edit or delete phases. On first load it puts the session user and the
''' decrypted process id into labels, and every later handler reads them back as its keys. Adding a
''' phase stores it through ProcessoJudicial and can then send an SMS and/or e-mail reminder, each
''' logged through Auditoria. Links out of the page re-encrypt the ids into query strings with the
''' same key used to decrypt them.
''' </summary>
Public Class FaseProcJudicial
    Inherits System.Web.UI.Page


#Region " Código gerado pelo Web Form Designer "

    'Essa chamada é exigida pelo Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'Declaração exigida pelo Web Form Designer.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: O Web Form Designer requer esta chamada de método
        'Não a modifique com o editor de códigos.
        InitializeComponent()
        
    End Sub

#End Region
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' With no user in session the page is emptied and Response.End ends the request, so
        ' nothing below runs.
        If Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        'Introduzir aqui o código do usuário para inicializar a página
        If Not Page.IsPostBack Then
            Dim r As New CLSSCPE.Criptografia

            lblIDUsuario.Text = CStr(Session("User"))
            ' The process id arrives encrypted; it is decrypted with the same key that
            ' CriptografarURL uses elsewhere on this page, so the two must stay identical.
            lblIDProcesso.Text = r.DescriptografarURL(Request.QueryString("idprocesso").ToString, "#!$a36?@")
            ' Records which page opened this one; ImageButton2_Click reads it to choose where to
            ' go back.
            lk.Text = Request.QueryString("lk").ToString

            ' ListarDadosProcesso must run first because it fills lblNum and lblAssunto, which the
            ' reminder texts in ImageButton1_Click read later.
            ListarDadosProcesso()
            ListarFases()
            PopulaGridPublicacao()

            txtDataCadastro.Attributes.Add("OnKeyPress", "formatar(this, '##/##/####')")

        End If

    End Sub

    ''' <summary>
    ''' Fills the header labels from row 0 of the result for the user's prefeitura and this process;
    ''' if no row comes back, indexing row 0 throws.
    ''' </summary>
    Private Sub ListarDadosProcesso()

        Dim ProcJud As New CLSSCPE.ProcessoJudicial
        Dim ds As New DsProcessoJJU
        Dim dtp As New Prefeitura
        Dim idPref As Integer
        idPref = dtp.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        ds = ProcJud.ListarProcessoJudic(idPref, Convert.ToInt32(lblIDProcesso.Text))

        lblNum.Text = ds.TbProcessoJJU(0).Numero

        ' A typed row getter throws on a null column, so the null check comes first and an empty
        ' label is shown instead.
        If ds.TbProcessoJJU(0).IsDataDistribuicaoNull = True Then
            lblData.Text = ""
        Else
            lblData.Text = ds.TbProcessoJJU(0).DataDistribuicao
        End If

        lblVolume.Text = ds.TbProcessoJJU(0).QtdeVolume
        lblAssunto.Text = ds.TbProcessoJJU(0).Assunto
        lblObs.Text = ds.TbProcessoJJU(0).Obs
        lblClassific.Text = ds.TbProcessoJJU(0).Classificacao

    End Sub

    Private Sub PopulaGridPublicacao()
        Dim publicacoes As New Publicacao
        Dim procud As New ProcessoJudicial
        Dim pref As New Prefeitura
        Dim idPref As Integer
        idPref = pref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        Dim dspubl As New DsPublicacaoJU

        dspubl = publicacoes.ListarPublicacao(Convert.ToInt32(lblIDProcesso.Text))
        ' The page size is the row count plus one, so every publication fits on one page; for
        ' example, 4 rows give PageSize 5.
        GridPublic.PageSize = dspubl.TbPublicacaoJU.Count + 1

        GridPublic.DataSource = dspubl
        GridPublic.DataMember = "TbPublicacaoJU"
        GridPublic.DataBind()

    End Sub

    ''' <summary>
    ''' Rebinds the phase grid from the database; it is called after each insert, delete and page
    ''' change so the grid matches the stored data.
    ''' </summary>
    Private Sub ListarFases()

        Dim ProcJud As New CLSSCPE.ProcessoJudicial
        Dim ds As New DsFasesJU

        ds = ProcJud.ListarFaseProcessoJudic(Convert.ToInt32(lblIDProcesso.Text))

        GridFases.DataSource = ds
        GridFases.DataMember = "TbFasesJU"
        GridFases.DataBind()

    End Sub

    Public Sub AlteraPagina(ByVal sender As Object, ByVal e As DataGridPageChangedEventArgs)
        ' The new page index must be set before rebinding, or the grid redraws the old page.
        GridFases.CurrentPageIndex = e.NewPageIndex

        ListarFases()
    End Sub

    Private Sub ImageButton1_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton1.Click


        ' Only the andamento date is validated here; Prazo is parsed below with Convert.ToInt32.
        If IsDate(txtDataCadastro.Text) = True Then

            Dim procud As New CLSSCPE.ProcessoJudicial
            Dim User As New CLSSCPE.Usuario
            Dim Aud As New Auditoria
            Dim ObjPref As New Prefeitura
            Dim Andamento As String
            Dim Prazo As Integer
            Dim ExpAviso As String
            Dim DataCadast As String
            Dim Email As String
            Dim Celular As String
            Dim idpref As Integer
            Dim idprocesso As Integer
            idpref = ObjPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
            idprocesso = Convert.ToInt32(lblIDProcesso.Text)

            Prazo = Convert.ToInt32(txtPrazo.Text)
            Andamento = txtAndamento.Text.ToUpper
            Dim data As String
            ' The deadline counts from today, not from the entered date. Prazo 10 gives today+10
            ' at 07:00, which is stored with the phase and used as the SMS send time, while
            ' PrazoFinal (today+10 at 09:00) is the deadline written in the message texts.
            data = CStr(Date.Today.AddDays(Prazo).AddHours(7))
            Dim PrazoFinal As String = CStr(Date.Today.AddDays(Prazo).AddHours(9))

            ExpAviso = ddlExpAviso.SelectedValue
            ' The stored e-mail flag is always "NÃO", whatever ddlEmail says.
            Email = "NÃO"

            DataCadast = CStr(Convert.ToDateTime(txtDataCadastro.Text))
            procud.IncluirFaseProcessoJudic(idprocesso, Andamento, Prazo, data, ExpAviso, Email, DataCadast, Convert.ToInt32(lblIDUsuario.Text))

            If ddlExpAviso.SelectedValue = "SIM" Then
                Dim sms As New EnvioSMS

                Celular = User.PegaCelularUsuario(Convert.ToInt32(lblIDUsuario.Text))
                ' Strips the formatting so only digits remain, e.g. "(11) 9876-5432" becomes
                ' "1198765432"; an empty result skips the SMS.
                Celular = Celular.Replace("-", "")
                Celular = Celular.Replace("(", "")
                Celular = Celular.Replace(")", "")
                Celular = Celular.Replace(" ", "")

                If Celular = "" Then

                Else
                    sms.EnviarCelularHuman("Processo Jud. N." + lblNum.Text, "PRAZO: " + PrazoFinal + " " + "ASSUNTO: " + lblAssunto.Text + ".. CASO JÁ TENHA ATENDIDO DESCONSIDERE", Celular, data)
                    ' The audit text here and in the next lookup must be built identically,
                    ' because PegaIDAuditoria finds the entry by that text and its id is passed to
                    ' RegistraProcessoEnviadoPorSMS.
                    Aud.RegistrarAcaoEfetuada(idpref, "SISTEMA ENVIOU SMS PARA " + Celular + " - " + data, Convert.ToInt32(lblIDUsuario.Text))

                    Dim idautdtp As Integer
                    idautdtp = Aud.PegaIDAuditoria(idpref, "SISTEMA ENVIOU SMS PARA " + Celular + " - " + data)

                    sms.RegistraProcessoEnviadoPorSMS(idpref, "JUDICIAL", idprocesso, lblNum.Text, idautdtp)
                End If
            End If

            If ddlEmail.SelectedValue = "SIM" Then
                If txtEmail.Text = "" Then

                Else
                    Dim send As New EnvioSMS
                    Dim email2 As String
                    email2 = txtEmail.Text

                    ' Sends to whatever is in txtEmail, which ddlEmail_SelectedIndexChanged
                    ' prefills but the user may edit; the audit entry still uses the 07:00 value,
                    ' not PrazoFinal.
                    send.EnviarEmailServidor(CInt(lblIDUsuario.Text), "Processo Jud. N." + lblNum.Text, "PRAZO: " + PrazoFinal + " " + "ASSUNTO: " + lblAssunto.Text + ".. CASO JÁ TENHA ATENDIDO DESCONSIDERE", email2, PrazoFinal)
                    Aud.RegistrarAcaoEfetuada(idpref, "SISTEMA ENVIOU EMAIL PARA " + email2 + " - " + data, Convert.ToInt32(lblIDUsuario.Text))

                End If
            End If

            lblMsg.Text = "Andamento incluso com Sucesso"

            ' Clears the form and resets both dropdowns to "NÃO" so the next entry starts blank,
            ' then refreshes the grid.
            txtAndamento.Text = ""
            txtDataCadastro.Text = ""
            txtPrazo.Text = ""
            txtEmail.Text = ""
            ddlExpAviso.SelectedValue = "NÃO"
            ddlEmail.SelectedValue = "NÃO"

            ListarFases()
        Else
            lblMsg.Text = "Favor preencha o campo Dt. Andamento corretamente."
        End If
    End Sub

    Private Sub ImageButton2_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
        Dim crip As New Criptografia

        ' lk "1" goes back to ProcJudicial and "3" to AtualizarProcEspecial; any other value goes
        ' to the reports page. Response.Redirect ends the request, so only one redirect runs.
        If lk.Text = "1" Or lk.Text = "3" Then
            If lk.Text = "1" Then
                Response.Redirect("ProcJudicial.aspx?iduser=" + crip.CriptografarURL(lblIDUsuario.Text, "#!$a36?@"))
            End If
            If lk.Text = "3" Then
                Response.Redirect("AtualizarProcEspecial.aspx?iduser=" + crip.CriptografarURL(lblIDUsuario.Text, "#!$a36?@"))
            End If
        Else
            Response.Redirect("../Consultas/RelatoriosJ.aspx?iduser=" + crip.CriptografarURL(lblIDUsuario.Text, "#!$a36?@"))
        End If
    End Sub

    Private Sub LinkButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkButton1.Click

        If (txtPrazo.Text = "") Then

        Else

            ' A preview only: it shows now plus the prazo in days with the current time of day,
            ' not the 07:00 value that gets stored.
            lblPrazoData.Text = DateTime.Now.AddDays(Convert.ToInt32(txtPrazo.Text))

        End If
    End Sub

    Private Sub GridFases_UpdateCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridFases.UpdateCommand
        Dim crip As New Criptografia
        ' Cell 0 of the row holds the phase id; it is sent encrypted, together with the user and
        ' process ids, to the edit page.
        Response.Redirect("AlterarFaseProcJudicial.aspx?iduser=" + crip.CriptografarURL(lblIDUsuario.Text, "#!$a36?@") _
        + "&idfase=" + crip.CriptografarURL(e.Item.Cells(0).Text, "#!$a36?@") + "&idproc=" + crip.CriptografarURL(lblIDProcesso.Text, "#!$a36?@"))
    End Sub

    Private Sub GridFases_DeleteCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridFases.DeleteCommand
        Dim procjud As New CLSSCPE.ProcessoJudicial
        ' Deletes by the id in cell 0; the browser confirm added in GridFases_ItemDataBound runs
        ' before this postback.
        procjud.ExcluirFaseProcessoJudic(Convert.ToInt32(e.Item.Cells(0).Text))

        ListarFases()
        lblMsg.Text = "Andamento excluído com sucesso."
    End Sub

    Private Sub GridFases_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridItemEventArgs) Handles GridFases.ItemDataBound
        Dim btn As LinkButton
        If Not e.Item.ItemType = ListItemType.Header And _
            Not e.Item.ItemType = ListItemType.Footer Then
            ' The delete link sits in column 4; when confirm returns false, the click is cancelled
            ' and no postback reaches GridFases_DeleteCommand.
            btn = CType(e.Item.Cells(4).Controls(0), LinkButton)
            btn.Attributes("onclick") = "javascript:return confirm('Tem certeza que deseja excluir o andamento ?')"
        End If
    End Sub

    Private Sub ddlEmail_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlEmail.SelectedIndexChanged
        Dim idusuario As Integer

        ' The e-mail box is shown only when e-mail is chosen, and it is prefilled with the user's
        ' registered address.
        If ddlEmail.SelectedValue = "SIM" Then
            lblEmail.Visible = True
            txtEmail.Visible = True
            Dim user As New Usuario
            idusuario = Convert.ToInt32(lblIDUsuario.Text)
            txtEmail.Text = user.PegaEmailUsuario(idusuario)

        Else
            lblEmail.Visible = False
            txtEmail.Visible = False
        End If
    End Sub

    Private Sub GridPublic_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridPublic.EditCommand
        Dim Cript As New Criptografia
        Dim dtpref As New Prefeitura
        Dim pub As New Publicacao

        Dim sScript As String

        ' The grid's edit command opens the publication in a new window. The script goes into the
        ' response, so it runs when the reloaded page reaches the browser, with the publication id
        ' taken from cell 0.
        sScript = "<script> window.open('../Consultas/LerPublicacao.aspx?idpublicacao=" _
        & Cript.CriptografarURL(e.Item.Cells(0).Text, "#!$a36?@") + "&iduser=" + Cript.CriptografarURL(lblIDUsuario.Text, "#!$a36?@")

        sScript = sScript + "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=no')</script>"
        Response.Write(sScript)
    End Sub

End Class
