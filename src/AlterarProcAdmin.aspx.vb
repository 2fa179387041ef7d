Imports System.IO
Imports CLSSCPE
''' <summary>
''' Web form for editing one existing administrative process. The first load fills the form from the
''' stored record. Postbacks let the user adjust parties, attachments, subject and responsible user.
''' ImageButton1_Click writes everything back in one pass.
''' </summary>
Public Class AlterarProcAdmin
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Set by PegaArquivo and read by Linkbutton3_Click in the same request; page fields do not
    ''' survive between postbacks.
    ''' </summary>
    Private sArquivo As String
    Private nomeArqFinal As String
    Private sExtensao As String

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' A postback whose session has lost "User" is cut short with a plain message, so no handler
    ''' runs against missing ids. The first visit loads lists and data only when a user is in
    ''' session.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Put user code to initialize the page here

        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            ' Response.End stops the request here, so the event handlers for this postback never
            ' execute.
            Response.End()
        End If

        If Not IsPostBack Then
            If Session("User") IsNot Nothing Then

                'BEGIN CORREÇÃO - 31/08/2015
                Dim oCriptografar As New Criptografia
                lblIDUsuario.Text = CStr(Session("User"))
                ' The process id arrives encrypted in the query string, with the same key used
                ' when this page builds outgoing links. Keeping it in a label lets later postbacks
                ' read it back from view state instead of the URL.
                lblIDProc.Text = oCriptografar.DescriptografarURL(Request.QueryString("idproc").ToString, "#!$a36?@")
                'END CORREÇÃO - 31/08/2015
                txtData.Attributes.Add("OnKeyPress", "formatar(this, '##/##/####')")

                ' Must run before CarregaDados, which sets ddlUsuario.SelectedValue and needs the
                ' logins already bound as items.
                ListarUsuarios()

                CarregaDados()

            Else
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Copies one process record, its parties, its attachments and its subject into the controls.
    ''' Only row 0 of the lookup is read, so the id and prefecture pair is expected to match at
    ''' least one row. Called only from the first, non-postback load.
    ''' </summary>
    Private Sub CarregaDados()

        Dim i As Integer
        Dim oProcAdmin As New ProcessoAdministrativo
        Dim dsProcAmin As New DsProcessoAJU
        Dim ArquivoAnexo As ArquivoAnexo
        Dim dsparte As DsParteConcatenada
        Dim daArquivo As DsArquivoAnexo
        Dim Parte As Parte
        Dim oPref As New Prefeitura
        Dim IDPref As Integer

        ' Every lookup on this page is scoped by the prefecture of the logged-in user, resolved
        ' from the id kept in lblIDUsuario.
        IDPref = oPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        dsProcAmin = oProcAdmin.ListarProcessoAdmin(IDPref, Convert.ToInt32(lblIDProc.Text))


        txtNumProcesso.Text = dsProcAmin.TbProcessoAJU(0).Numero
        ' A null date is shown as an empty box rather than being converted.
        If dsProcAmin.TbProcessoAJU(0).IsDataNull Then
            txtData.Text = ""
        Else
            txtData.Text = dsProcAmin.TbProcessoAJU(0).Data
        End If
        txtQtdeVol.Text = dsProcAmin.TbProcessoAJU(0).QtdeVolume
        txtObs.Text = dsProcAmin.TbProcessoAJU(0).Obs
        ' The stored classification must equal one of the item values in ddlClassific for this
        ' selection to succeed.
        ddlClassific.SelectedValue = dsProcAmin.TbProcessoAJU(0).Classificacao

        ' Only "PRINCIPAL" and "APENSO" are handled; any other Tipo leaves the radio buttons and
        ' principal-process fields as the markup defines them.
        If dsProcAmin.TbProcessoAJU(0).Tipo = "PRINCIPAL" Then
            rbtPrincipal.Checked = True
            rbtApenso.Checked = False
            lblNumProcPrincipal.Visible = False
            lblAnoPP.Visible = False
            txtNumProcPrincipal.Visible = False
            txtAnoPP.Visible = False
        End If
        If dsProcAmin.TbProcessoAJU(0).Tipo = "APENSO" Then
            rbtApenso.Checked = True
            txtNumProcPrincipal.Text = dsProcAmin.TbProcessoAJU(0).NumProcPrincipal
            txtAnoPP.Text = dsProcAmin.TbProcessoAJU(0).AnoProcPrincipal
            lblNumProcPrincipal.Visible = True
            lblAnoPP.Visible = True
            txtNumProcPrincipal.Visible = True
            txtAnoPP.Visible = True
            rbtPrincipal.Checked = False
        End If

        ' Only the "SIM" branch fills and shows the judicial fields. Any other value selects "NÃO"
        ' and leaves those fields with their markup visibility.
        If dsProcAmin.TbProcessoAJU(0).TemProcJudicial = "SIM" Then
            ddlProc.SelectedValue = "SIM"
            txtNumProcJudicial.Text = dsProcAmin.TbProcessoAJU(0).NumProcJudicial
            txtAnoProcJudic.Text = dsProcAmin.TbProcessoAJU(0).AnoProcJudicial
            lblNumProcJudic.Visible = True
            txtNumProcJudicial.Visible = True
            lblAnoProcJudic.Visible = True
            txtAnoProcJudic.Visible = True
            lblNumOrdem.Visible = True
            txtNumOrdem.Visible = True
            txtNumOrdem.Text = dsProcAmin.TbProcessoAJU(0).NumOrdem
        Else
            ddlProc.SelectedValue = "NÃO"
        End If

        If dsProcAmin.TbProcessoAJU(0).TemAnexo = "SIM" Then
            ddlTemAnexo.SelectedValue = "SIM"
        Else
            ddlTemAnexo.SelectedValue = "NÃO"
        End If

        'CARREGANDO PARTES
        Parte = New Parte
        dsparte = New DsParteConcatenada
        ' Parties are listed by name text only. The save handler turns these names back into ids
        ' with PegaIDParte, so the names must stay unique within the prefecture.
        dsparte = Parte.ListarPartesPorProcessoAdmin(IDPref, Convert.ToInt32(lblIDProc.Text))

        lstinteressado.Items.Clear()
        For i = 0 To dsparte.TbParteJU.Count - 1
            lstinteressado.Items.Add(dsparte.TbParteJU(i).Nome1)
        Next

        'CARREGANDO ARQUIVOS ANEXOS
        ArquivoAnexo = New ArquivoAnexo
        daArquivo = New DsArquivoAnexo
        ' The leading 1 is the same constant passed to RemoverArquivoAnexo and IncluirArquivoAnexo
        ' on save, so load and save address the same attachment group.
        daArquivo = ArquivoAnexo.ListarArquivosAnexados(1, Convert.ToInt32(lblIDProc.Text))

        ' Items are appended without clearing; the list starts empty because this method runs only
        ' on the first load.
        For i = 0 To daArquivo.TbArquivoAnexo.Count - 1
            lstArquivosAnexos.Items.Add(daArquivo.TbArquivoAnexo(i).Nome)
        Next

        'CARREGANDO RESPONSÁVEL
        If dsProcAmin.TbProcessoAJU(0).AssessorResp <> "" Then
            ddlUsuario.SelectedValue = dsProcAmin.TbProcessoAJU(0).AssessorResp
        End If

        'CARREGANDO ASSUNTO
        lstAssuntos.Items.Clear()
        ' The subject appears both as the only list item and in lblAssuntoSelecionado; the save
        ' reads the label, not the list.
        lstAssuntos.Items.Add(dsProcAmin.TbProcessoAJU(0).Assunto)
        lblAssuntoSelecionado.Text = dsProcAmin.TbProcessoAJU(0).Assunto
    End Sub

#Region "Métodos antes existentes na página CadProcAdmin "

    ''' <summary>
    ''' Only DataTextField is set, so each item's value equals its login text, and the save sends
    ''' that login as IDAssessor. A blank item is appended and selected, so "no responsible user" is
    ''' the default.
    ''' </summary>
    Private Sub ListarUsuarios()

        Dim oUsuario As New Usuario
        Dim dsUsuario As New DsUsuarioJU
        Dim oPref As New Prefeitura
        Dim IDPref As Integer

        IDPref = oPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        dsUsuario = oUsuario.ListarUsuariosAssessores(IDPref)
        ddlUsuario.DataSource = dsUsuario
        ddlUsuario.DataTextField = "Login"
        ddlUsuario.DataBind()

        ddlUsuario.Items.Add("")
        ddlUsuario.Items(ddlUsuario.Items.Count - 1).Selected = True
    End Sub

    ''' <summary>
    ''' Fills lstAssuntos with the subjects matching the search box. This replaces the single
    ''' subject item placed there by CarregaDados.
    ''' </summary>
    Private Sub ListarAssuntos()

        Dim oAssunto As New Assunto
        Dim dsAssunto As New DsAssuntoJU
        Dim oPref As New Prefeitura
        Dim IDPref As Integer

        IDPref = oPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        dsAssunto = oAssunto.ListarAssuntoPorFiltro(IDPref, txtAssuntoPesquisado.Text)
        lstAssuntos.DataSource = dsAssunto
        lstAssuntos.DataTextField = "Assunto"
        lstAssuntos.DataBind()
    End Sub

    ''' <summary>
    ''' Search results are bound by Nome, so the value later copied to lstinteressado is the party's
    ''' name.
    ''' </summary>
    Private Sub ListarPartes()

        Dim oParte As New Parte
        Dim dsParte As New DsParteJU
        Dim oPref As New Prefeitura
        Dim IDPref As Integer

        IDPref = oPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        dsParte = oParte.ListarPartePorFiltro(IDPref, txtPartePesquisada.Text)
        lstPesquisados.DataSource = dsParte
        lstPesquisados.DataTextField = "Nome"
        lstPesquisados.DataBind()
    End Sub

    ''' <summary>
    ''' GetFileName strips any client path the browser sent. For example, "C:\docs\laudo.pdf" gives
    ''' nomeArqFinal "laudo.pdf" and sExtensao ".pdf".
    ''' </summary>
    Private Sub PegaArquivo()
        sArquivo = txtImagem.PostedFile.FileName
        nomeArqFinal = System.IO.Path.GetFileName(sArquivo)
        sExtensao = System.IO.Path.GetExtension(sArquivo)
    End Sub

    ''' <summary>
    ''' Saves the form after two checks: the date must parse and the process number must be numeric.
    ''' It updates the main record, then rebuilds the party and attachment links by deleting and
    ''' re-inserting them. It then writes an audit entry and empties the form.
    ''' </summary>
    Private Sub ImageButton1_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton1.Click

        ' IsDate parses with the server's current culture, so the dd/mm/yyyy mask only passes
        ' where that culture reads day first.
        If IsDate(txtData.Text) Then
            If IsNumeric(txtNumProcesso.Text) Then

                Dim oPref As Prefeitura
                Dim ProcAmin As New ProcessoAdministrativo
                Dim Parte As Parte
                Dim ArquivoAnexo As ArquivoAnexo
                Dim Auditoria As Auditoria

                Dim IDUser As Integer
                Dim IDProc As Integer
                Dim IDParte As Integer
                Dim tipo As String
                Dim IDPref As Integer
                Dim NUmProc As String
                Dim AnoProc As Integer
                Dim Data As String
                Dim Assunto As String
                Dim Qtde As String
                Dim Tipoprocesso As String
                Dim NumProcPrinc As String
                Dim AnoPP As Integer
                Dim obs As String
                Dim Classif As String
                Dim TemProcJudicial As String
                Dim temAnexo As String
                Dim NExterno As String
                Dim NProcJudicial As String
                Dim AnoProcJudic As Integer
                Dim NumOrdem As String
                Dim IDAssessor As String

                If rbtPrincipal.Checked Then
                    tipo = "PRINCIPAL"
                Else
                    tipo = "APENSO"
                End If

                Parte = New Parte
                ArquivoAnexo = New ArquivoAnexo
                Auditoria = New Auditoria
                oPref = New Prefeitura

                IDPref = oPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

                NUmProc = txtNumProcesso.Text
                Data = txtData.Text
                Qtde = txtQtdeVol.Text
                If rbtPrincipal.Checked Then
                    Tipoprocesso = "PRINCIPAL"
                Else
                    Tipoprocesso = "APENSO"
                End If

                ' A blank principal-process number sends "0" with year 0, whatever the year box
                ' holds. Otherwise a blank year becomes 0, and "2015" becomes 2015. Non-numeric
                ' text or a value above 32767 makes Convert.ToInt16 throw.
                If txtNumProcPrincipal.Text = "" Then
                    NumProcPrinc = "0"
                    AnoPP = 0
                Else
                    NumProcPrinc = txtNumProcPrincipal.Text
                    If txtAnoPP.Text = "" Then
                        AnoPP = 0
                    Else
                        AnoPP = Convert.ToInt16(txtAnoPP.Text)
                    End If
                End If

                Assunto = lblAssuntoSelecionado.Text
                ' Observations are stored upper-cased, so text loaded by CarregaDados on a later
                ' visit comes back upper-case.
                obs = txtObs.Text.ToUpper
                Classif = ddlClassific.SelectedValue
                TemProcJudicial = ddlProc.SelectedValue
                temAnexo = ddlTemAnexo.SelectedValue


                ' Blank judicial number, year and order number are sent as "0" or 0 instead of
                ' empty. Non-numeric year text makes Convert.ToInt32 throw.
                If txtNumProcJudicial.Text = "" Then
                    NProcJudicial = "0"
                Else
                    NProcJudicial = txtNumProcJudicial.Text
                End If

                If txtAnoProcJudic.Text = "" Then
                    AnoProcJudic = 0
                Else
                    AnoProcJudic = Convert.ToInt32(txtAnoProcJudic.Text)
                End If

                If txtNumOrdem.Text = "" Then
                    NumOrdem = 0
                Else
                    NumOrdem = txtNumOrdem.Text
                End If

                ' The external number is always sent as "0" from this page.
                NExterno = "0"

                ' Because ddlUsuario has no DataValueField, this is the login text, or "" when the
                ' blank item is selected.
                IDAssessor = ddlUsuario.SelectedValue

                ' The main record is written before the links, so a failure while re-adding
                ' parties or attachments leaves the new field values in place.
                ProcAmin.AlterarProcessoAdmin(Convert.ToInt32(lblIDProc.Text), NUmProc, Data, Qtde, Tipoprocesso, NumProcPrinc, AnoPP, Assunto, obs, Classif, TemProcJudicial, NProcJudicial, AnoProcJudic, temAnexo, NExterno, NumOrdem, IDAssessor, Convert.ToInt32(lblIDUsuario.Text))

                'CADASTRANDO OS INTERESSADOS
                ProcAmin.RemoverInteressadosProcesso(Convert.ToInt32(lblIDProc.Text))
                ' RemoverInteressadosProcesso has just cleared all links, so each listed name is
                ' added again. An empty list leaves the process with no parties, and a name listed
                ' twice is inserted twice.
                If lstinteressado.Items.Count > 0 Then

                    Dim x As Integer
                    Dim NomeParte As String
                    For x = 0 To lstinteressado.Items.Count - 1

                        NomeParte = lstinteressado.Items(x).Value
                        IDParte = Parte.PegaIDParte(NomeParte, IDPref)
                        ProcAmin.IncluirInteressadoProcesso(Convert.ToInt32(lblIDProc.Text), IDParte)
                    Next
                End If

                ' Attachments are always removed first and re-added only when ddlTemAnexo is
                ' "SIM", so choosing "NÃO" drops every stored attachment link. The file name is
                ' passed in both name arguments.
                ArquivoAnexo.RemoverArquivoAnexo(1, Convert.ToInt32(lblIDProc.Text))
                If ddlTemAnexo.SelectedValue = "SIM" Then
                    Dim x As Integer
                    For x = 0 To lstArquivosAnexos.Items.Count - 1
                        ArquivoAnexo.IncluirArquivoAnexo(1, Convert.ToInt32(lblIDProc.Text), lstArquivosAnexos.Items(x).Value, lstArquivosAnexos.Items(x).Value)
                    Next
                End If

                lblMsg.Text = "Processo alterado com sucesso."

                ' Runs before the fields are cleared, so the audit text still contains the process
                ' number just saved.
                Auditoria.RegistrarAcaoEfetuada(IDPref, "USUÁRIO ALTEROU PROCESSO ADMIN. N° " + txtNumProcesso.Text, Convert.ToInt32(lblIDUsuario.Text))

                ' lblIDProc is kept. Another click would target the same process, but it stops at
                ' the date check because txtData is now empty.
                txtNumProcesso.Text = ""
                txtQtdeVol.Text = ""
                txtData.Text = ""
                txtNumProcPrincipal.Text = ""
                txtAnoPP.Text = ""
                txtObs.Text = ""
                txtNumProcJudicial.Text = ""
                txtAnoProcJudic.Text = ""
                lstinteressado.Items.Clear()
                lstArquivosAnexos.Items.Clear()
                txtNumOrdem.Text = ""
                rbtApenso.Checked = False
                rbtPrincipal.Checked = False
                ' Needs an item whose value is "" in ddlClassific for this selection to be
                ' accepted.
                ddlClassific.SelectedValue = ""
            Else
                lblMsg.Text = "Favor informe somente números no campo Número Processo."
            End If
        Else
            lblMsg.Text = "Favor informe a Data corretamente."
        End If
    End Sub

    ''' <summary>
    ''' Returns to the process list, passing the user id encrypted the same way this page received
    ''' its own parameters.
    ''' </summary>
    Private Sub ImageButton2_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click

        'BEGIN CORREÇÃO - 31/08/2015
        Dim oCriptografar As New Criptografia
        Response.Redirect("ProcAdmin.aspx?iduser=" + oCriptografar.CriptografarURL(lblIDUsuario.Text, "#!$a36?@"))
        'END CORREÇÃO - 31/08/2015

    End Sub

    Private Sub lkbRetirarRequerente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkbRetirarRequerente.Click
        lstinteressado.Items.Remove(lstinteressado.SelectedItem)

    End Sub

    ''' <summary>
    ''' Uploads are refused when no file is chosen or when ExtensaoBloqueada rejects the file name.
    ''' Accepted files are saved under ImagensA beside the page, and a file with the same name is
    ''' overwritten. Only the name is listed; the database link is created later by
    ''' ImageButton1_Click.
    ''' </summary>
    Private Sub Linkbutton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton3.Click
        If txtImagem.PostedFile Is Nothing OrElse txtImagem.PostedFile.FileName = "" Then
            lblMsg.Text = "Favor selecione um arquivo para anexar."
            Exit Sub
        End If
        PegaArquivo()
        If ArquivoAnexo.ExtensaoBloqueada(nomeArqFinal) Then
            lblMsg.Text = "Tipo de arquivo não permitido."
            Exit Sub
        End If
        lblMsg.Text = ""
        txtImagem.PostedFile.SaveAs(Server.MapPath(".") + "\ImagensA\" + nomeArqFinal)
        lstArquivosAnexos.Items.Add(nomeArqFinal)
    End Sub

    ''' <summary>
    ''' The two radio buttons are kept mutually exclusive here. The principal-process fields are
    ''' hidden, because they apply only to an APENSO process.
    ''' </summary>
    Private Sub rbtPrincipal_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtPrincipal.CheckedChanged
        If rbtPrincipal.Checked = True Then
            rbtApenso.Checked = False
            lblNumProcPrincipal.Visible = False
            txtNumProcPrincipal.Visible = False
            lblAnoPP.Visible = False
            txtAnoPP.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Choosing APENSO shows the principal-process number and year. Text already typed in them is
    ''' kept and sent on save.
    ''' </summary>
    Private Sub rbtApenso_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtApenso.CheckedChanged
        If rbtApenso.Checked = True Then
            rbtPrincipal.Checked = False
            lblNumProcPrincipal.Visible = True
            txtNumProcPrincipal.Visible = True
            lblAnoPP.Visible = True
            txtAnoPP.Visible = True

        End If
    End Sub

    ''' <summary>
    ''' Shows the judicial number, year and order fields only for "SIM". Hidden fields still keep
    ''' and submit whatever text they hold.
    ''' </summary>
    Private Sub ddlProc_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlProc.SelectedIndexChanged
        If ddlProc.SelectedValue = "SIM" Then
            lblNumProcJudic.Visible = True
            txtNumProcJudicial.Visible = True
            lblAnoProcJudic.Visible = True
            txtAnoProcJudic.Visible = True
            lblNumOrdem.Visible = True
            txtNumOrdem.Visible = True
        Else
            lblNumProcJudic.Visible = False
            txtNumProcJudicial.Visible = False
            lblAnoProcJudic.Visible = False
            txtAnoProcJudic.Visible = False
            lblNumOrdem.Visible = False
            txtNumOrdem.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Searching with an empty box is refused, so an unfiltered party list is never bound.
    ''' </summary>
    Private Sub Linkbutton10_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Linkbutton10.Click

        If txtPartePesquisada.Text <> "" Then

            ListarPartes()

        Else

            lblMsg.Text = "Favor digite parte do nome do interessado."

        End If

    End Sub

    ''' <summary>
    ''' Each click appends the selected party name. Picking the same name twice adds it twice, and
    ''' each copy becomes a separate link on save.
    ''' </summary>
    Private Sub lstPesquisados_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstPesquisados.SelectedIndexChanged

        If lstPesquisados.Items.Count > 0 Then
            lstinteressado.Items.Add(lstPesquisados.SelectedValue)
        End If

    End Sub

    ' Herdado do ProcAdmin, exibindo tela de auditoria dos processos Admin.
    Protected Sub LinkButton11_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Linkbutton11.Click

        'BEGIN CORREÇÃO - 31/08/2015
        Dim oCriptografar As New Criptografia
        ' Both ids are encrypted with the same key before being passed to the audit page.
        Response.Redirect("AuditoriaProcAdmin.aspx?iduser=" + oCriptografar.CriptografarURL(lblIDUsuario.Text, "#!$a36?@") + "&idproc=" + oCriptografar.CriptografarURL(lblIDProc.Text, "#!$a36?@"))
        'END CORREÇÃO - 31/08/2015

    End Sub

    ''' <summary>
    ''' Single quotes are removed from the search text before ListarAssuntos uses it, and an empty
    ''' search box is ignored.
    ''' </summary>
    Protected Sub Linkbutton12_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Linkbutton12.Click

        If txtAssuntoPesquisado.Text <> "" Then

            txtAssuntoPesquisado.Text = Replace(txtAssuntoPesquisado.Text, "'", "")
            ListarAssuntos()

        End If

    End Sub

    ''' <summary>
    ''' Opens the subject registration page in a small window by writing a script tag straight into
    ''' the response, with the user id encrypted as for the other links.
    ''' </summary>
    Protected Sub Linkbutton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Linkbutton2.Click

        Dim PopupScript As String = "<script> window.open('CadAssuntoN.aspx?iduser="
        'BEGIN CORREÇÃO - 31/08/2015
        Dim oCriptografar As New Criptografia
        PopupScript += oCriptografar.CriptografarURL(lblIDUsuario.Text, "#!$a36?@")
        PopupScript += "', '', 'height=186, width=550, top=10, left=2, scrollbars=no, resizable=no')</script>"
        'END CORREÇÃO - 31/08/2015

        'REGISTRANDO O STARTUP SCRIPT PARA A CHAMADA DA JANELA NOVA
        Response.Write(PopupScript)

    End Sub

    ''' <summary>
    ''' Runs the same subject search, but without the emptiness check or the quote stripping done by
    ''' Linkbutton12_Click.
    ''' </summary>
    Protected Sub Linkbutton5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Linkbutton5.Click

        ListarAssuntos()

    End Sub

    ''' <summary>
    ''' The chosen subject is copied into lblAssuntoSelecionado, which is the value
    ''' ImageButton1_Click saves.
    ''' </summary>
    Protected Sub lstAssuntos_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstAssuntos.SelectedIndexChanged

        If lstAssuntos.Items.Count > 0 Then
            lblMsg.Text = ""
            lblAssuntoSelecionado.Text = lstAssuntos.SelectedValue
        Else
            lblMsg.Text = "Favor pesquise o assunto e clique no nome para adicionar"
        End If

    End Sub

    Protected Sub lkbRetirarAssunto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkbRetirarAssunto.Click
        ' Clearing the label means a later save sends an empty subject.
        lblAssuntoSelecionado.Text = ""
    End Sub

#End Region

End Class
