Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports CLSSCPE


Partial Public Class AlterarCorrespondenc
    Inherits System.Web.UI.Page

#Region " Código gerado pelo Web Form Designer "

    'Esta chamada é exigida pelo Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: O Web Form Designer requer essa chamada de método
        'Não a modifique com o editor de código.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' On a postback with no "User" in session the page stops before any control event can run; on
    ''' the first request it fills the dropdowns, wires the numeric key filters and only then loads
    ''' the record.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            ' Response.End ends the request here, so the click and selection handlers below never
            ' run without a session.
            Response.End()
        End If
        If IsPostBack = False Then
            If Not Session("User") Is Nothing Then
                'OBJETO PARA CRIPTOGRAFAR OS VALORES
                Dim crip As New Criptografia
                lblIDUsuario.Text = CStr(Session("User"))
                ' The page needs an idcorresp query value. The decrypted id is kept in a label, so
                ' it survives postbacks through view state and the save handler reads it back from
                ' there.
                lblIDCorresp.Text = crip.DescriptografarURL(Request.QueryString("idcorresp").ToString, "CHAVEURL")

                ' Both lists must be bound before CarregaDados sets their SelectedValue, because
                ' setting a value that is not among the bound items raises an exception.
                ListarPartes()

                ListarEspecie()

                txtNumProcOrigem.Attributes.Add("onkeypress", "return ValidaCampoNumerico(event);")
                txtAnoProcesso.Attributes.Add("onkeypress", "return ValidaCampoNumerico(event);")

                CarregaDados()
            Else
                ' Unlike the postback branch, the response is not ended, so the page lifecycle
                ' continues with an empty control tree.
                Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reads row 0 of the correspondence returned for the user's prefecture and id, so an empty
    ''' result fails on the first field access.
    ''' </summary>
    Private Sub CarregaDados()
        Dim IDPref As Integer
        Dim IDParte As Integer
        Dim objCorres As New CLSSCPE.Correspondencia
        Dim objDadosT As New DsCorrespondenciaJU
        Dim objParte As Parte
        Dim objPref As New Prefeitura

        'Pega ID do Usuário logado
        IDPref = objPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        objDadosT = objCorres.ListarCorrespondencia(IDPref, Convert.ToInt32(lblIDCorresp.Text))

        ''CARREGAR OS DADOS
        ddlEspecie.SelectedValue = objDadosT.TbCorrespondenciaJU(0).Especie
        txtNumProcesso.Text = objDadosT.TbCorrespondenciaJU(0).Numero
        txtData.Text = objDadosT.TbCorrespondenciaJU(0).Data
        txtDataR.Text = objDadosT.TbCorrespondenciaJU(0).DataRecebimento
        txtAssunto.Text = objDadosT.TbCorrespondenciaJU(0).Assunto
        ddlProcAdmin.SelectedValue = objDadosT.TbCorrespondenciaJU(0).TemProcAdmin
        txtAutor.Text = objDadosT.TbCorrespondenciaJU(0).Autor
        txtDestinatario.Text = objDadosT.TbCorrespondenciaJU(0).Destinatario
        txtAndamento.Text = objDadosT.TbCorrespondenciaJU(0).Andamento
        txtNumProcJud.Text = objDadosT.TbCorrespondenciaJU(0).NumProcJudicial
        ' An empty DocInterno leaves ddlNovo on its default item. "SIM" also locks the number box,
        ' the same as choosing "SIM" in ddlNovo does.
        If Not objDadosT.TbCorrespondenciaJU(0).DocInterno = "" Then
            ddlNovo.SelectedValue = objDadosT.TbCorrespondenciaJU(0).DocInterno
            If objDadosT.TbCorrespondenciaJU(0).DocInterno = "SIM" Then
                txtNumProcesso.Enabled = False
            End If
        End If
        ' The dropdown is bound with only a text field, so each item's value equals its name. The
        ' stored sender id is turned back into a name to select it.
        IDParte = Convert.ToInt32(objDadosT.TbCorrespondenciaJU(0).IDRemetente)
        objParte = New Parte
        ddlPartes.SelectedValue = objParte.PegaNomeParte(IDParte)


        ' This relies on ddlProcAdmin having just been set from the record, and it mirrors
        ' ddlProcAdmin_SelectedIndexChanged for the "SIM" case.
        If ddlProcAdmin.SelectedValue = "SIM" Then
            txtNumProcOrigem.Text = objDadosT.TbCorrespondenciaJU(0).NumProcAdmin
            txtAnoProcesso.Text = objDadosT.TbCorrespondenciaJU(0).AnoProcAdmin
            txtNumProcOrigem.Visible = True
            txtAnoProcesso.Visible = True
            lblNumProcOrigem.Visible = True
            lblAnoProc.Visible = True
        End If
    End Sub
    Private Sub ListarEspecie()
        Dim objCorres As New CLSSCPE.Correspondencia
        Dim objDadosT As New DsEspecieDocJU
        Dim objPref As New Prefeitura
        Dim IDPref As Integer
        'Pega ID do Usuário logado
        IDPref = objPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        objDadosT = objCorres.ListarEspecie(IDPref)

        ' No DataValueField is set, so each item's value is the EspecieDocto text itself.
        ddlEspecie.DataSource = objDadosT
        ddlEspecie.DataTextField = "EspecieDocto"
        ddlEspecie.DataBind()
        ' This is added after DataBind so the binding does not remove it. Selecting it makes the
        ' save use the free-text type in txtNovoDocto.
        ddlEspecie.Items.Add("OUTROS1")
    End Sub
    Private Sub ListarPartes()
        Dim objPartes As New Parte
        Dim IDPref As Integer
        Dim objDadosT As New DsParteJU
        Dim objPref As New Prefeitura
        'Pega ID do Usuário logado
        IDPref = objPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        ' Names become both text and value. The save handler maps the selected name back to an id
        ' with PegaIDParte.
        objDadosT = objPartes.ListarParte(IDPref, 0)

        ddlPartes.DataSource = objDadosT
        ddlPartes.DataTextField = "Nome"
        ddlPartes.DataBind()
    End Sub

    ''' <summary>
    ''' Shows or hides the administrative process number and year together, so the four controls
    ''' always share one visibility.
    ''' </summary>
    Private Sub ddlProcAdmin_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlProcAdmin.SelectedIndexChanged
        If ddlProcAdmin.SelectedValue = "SIM" Then
            lblNumProcOrigem.Visible = True
            txtNumProcOrigem.Visible = True
            lblAnoProc.Visible = True
            txtAnoProcesso.Visible = True
        Else
            lblNumProcOrigem.Visible = False
            txtNumProcOrigem.Visible = False
            lblAnoProc.Visible = False
            txtAnoProcesso.Visible = False
        End If
    End Sub

    Private Sub ImageButton1_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton1.Click
        ' An empty origin is rejected first. When the origin is "SIM", the document number must
        ' pass IsNumeric.
        If ddlNovo.SelectedValue <> "" Then
            If ddlNovo.SelectedValue = "SIM" And IsNumeric(txtNumProcesso.Text) = False Then
                lblMsg.Text = "Favor informe o número do documento corretamente (Só Números)."
            Else
                Dim objCorres As New CLSSCPE.Correspondencia
                Dim objPartes As New CLSSCPE.Parte
                Dim objPref As New Prefeitura
                Dim IDCorresp As Integer
                Dim IDPartes As Integer
                Dim num_proc As String
                Dim Remetente As String
                Dim Tipo As String
                Dim data As String
                Dim dataR As String
                Dim assunto As String
                Dim temprocadmin As String
                Dim autor As String
                Dim numadmin As String
                Dim procadmin As String
                Dim anoadmin As Integer
                Dim novodoc As String
                Dim andamento As String
                Dim IDPref As Integer

                'Pega ID do Usuário logado
                IDPref = objPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

                'RESGATAR O ID DA CORRESPONDENCIA
                IDCorresp = Convert.ToInt32(lblIDCorresp.Text)
                'RESGATAR O ID DAS PARTES
                IDPartes = objPartes.PegaIDParte(ddlPartes.SelectedValue, IDPref)

                num_proc = txtNumProcesso.Text
                Remetente = txtDestinatario.Text
                ' For "OUTROS1", the typed text is uppercased, used as the type and registered as
                ' a new document type before the correspondence is saved.
                If ddlEspecie.SelectedValue <> "OUTROS1" Then
                    Tipo = ddlEspecie.SelectedValue
                Else
                    Tipo = txtNovoDocto.Text.ToUpper
                    objCorres.IncluirTipoDeDocumento(IDPref, txtNovoDocto.Text.ToUpper)
                End If
                data = txtData.Text
                dataR = txtDataR.Text
                assunto = txtAssunto.Text.ToUpper
                temprocadmin = ddlProcAdmin.SelectedValue
                autor = txtAutor.Text
                ' Blank administrative fields are sent as "0" and 0. procadmin is always "0". A
                ' non-numeric year makes Convert.ToInt32 throw, since only the client-side key
                ' filter guards it.
                If txtNumProcOrigem.Text = "" Then
                    numadmin = "0"
                Else
                    numadmin = txtNumProcOrigem.Text
                End If
                procadmin = "0"
                If txtAnoProcesso.Text <> "" Then
                    anoadmin = Convert.ToInt32(txtAnoProcesso.Text)
                Else
                    anoadmin = 0
                End If
                novodoc = ddlNovo.SelectedValue
                andamento = txtAndamento.Text

                'ALTERAR A CORRESPONDENCIA
                objCorres.AlterarCorrespondencia(IDCorresp, IDPartes, Tipo, num_proc, data, dataR, assunto, temprocadmin, numadmin, procadmin, anoadmin, autor, Remetente, novodoc, andamento, txtNumProcJud.Text)

                Dim objAuditoria As New CLSSCPE.Auditoria
                ' For example, Tipo "OFICIO" and num_proc "15" record "USUÁRIO ALTEROU
                ' CORRESPONDÊNCIA OFICIO N° 15" against the prefecture and user.
                objAuditoria.RegistrarAcaoEfetuada(IDPref, "USUÁRIO ALTEROU CORRESPONDÊNCIA " & Tipo.ToUpper & " N° " & num_proc, Convert.ToInt32(lblIDUsuario.Text))

                'LIMPAR TELA
                txtNumProcesso.Text = ""
                txtAssunto.Text = ""
                txtData.Text = ""
                txtDataR.Text = ""
                txtNumProcOrigem.Text = ""
                txtAutor.Text = ""
                txtAndamento.Text = ""
                ' This returns the origin list to the empty value, which the check at the top of
                ' this handler rejects until a new choice is made.
                ddlNovo.SelectedValue = ""
                txtAndamento.Text = ""
                txtNumProcJud.Text = ""
                txtDestinatario.Text = ""
                txtAnoProcesso.Text = ""
                lblMsg.Text = "Correspondência alterada com sucesso."
            End If
        Else
            lblMsg.Text = "Favor selecione a origem do documento."
        End If
    End Sub

    Private Sub ImageButton2_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
        Dim crip As New Criptografia
        ' Returns to the list page, passing the user id encrypted with the same key used to
        ' decrypt idcorresp.
        Response.Redirect("Correspondenc.aspx?iduser=" & crip.CriptografarURL(lblIDUsuario.Text, "CHAVEURL"))
    End Sub

    ''' <summary>
    ''' "SIM" clears the number and fills the date with today's date formatted by the current
    ''' culture, then locks both boxes. Any other choice only unlocks them and leaves their contents
    ''' as they are.
    ''' </summary>
    Private Sub ddlNovo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlNovo.SelectedIndexChanged
        If ddlNovo.SelectedValue = "SIM" Then
            txtNumProcesso.Text = ""
            txtData.Text = Now.Date.ToString
            txtNumProcesso.Enabled = False
            txtData.Enabled = False
        Else
            txtNumProcesso.Enabled = True
            txtData.Enabled = True
        End If
    End Sub
End Class
