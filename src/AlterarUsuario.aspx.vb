''' <summary>
''' Code-behind for a page that edits an existing user record chosen by an encrypted id in the query
''' string, on behalf of the logged-in user whose id is held in the session. On first load it copies
''' both ids into labels, fills the department list and then the form from the stored record, and
''' hides some fields for one particular city-hall id. On save it runs the OAB, e-mail, mobile and
''' password checks in turn, sends every field to the user service, writes an audit entry and clears
''' the form. Both labels keep their text across postbacks, and every later call reads the ids from
''' them rather than from the session or the URL.
''' </summary>
Public Class AlterarUsuario
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Protected WithEvents txtNome As System.Web.UI.WebControls.TextBox
    Protected WithEvents RequiredFieldValidator1 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents txtCargo As System.Web.UI.WebControls.TextBox
    Protected WithEvents RequiredFieldValidator2 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents txtRG As System.Web.UI.WebControls.TextBox
    Protected WithEvents RequiredFieldValidator3 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents txtOAB As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtEndereco As System.Web.UI.WebControls.TextBox
    Protected WithEvents RequiredFieldValidator6 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents txtNum As System.Web.UI.WebControls.TextBox
    Protected WithEvents RequiredFieldValidator7 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents txtComplemento As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtCEP As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtBairro As System.Web.UI.WebControls.TextBox
    Protected WithEvents Requiredfieldvalidator10 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents ddlEstado As System.Web.UI.WebControls.DropDownList
    Protected WithEvents txtCelular As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtFoneRes As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtFoneRec As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtEmail1 As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtEmail2 As System.Web.UI.WebControls.TextBox
    Protected WithEvents ddlPerfil As System.Web.UI.WebControls.DropDownList
    Protected WithEvents txtLogin As System.Web.UI.WebControls.TextBox
    Protected WithEvents RequiredFieldValidator8 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents txtSenha As System.Web.UI.WebControls.TextBox
    Protected WithEvents RequiredFieldValidator9 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents ddlSecretaria As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ImageButton1 As System.Web.UI.WebControls.ImageButton
    Protected WithEvents ImageButton2 As System.Web.UI.WebControls.ImageButton
    Protected WithEvents ValidationSummary1 As System.Web.UI.WebControls.ValidationSummary
    Protected WithEvents lblIDUsuario As System.Web.UI.WebControls.Label
    Protected WithEvents lblMsg As System.Web.UI.WebControls.Label
    Protected WithEvents lblIDAlterar As System.Web.UI.WebControls.Label
    Protected WithEvents Label1 As System.Web.UI.WebControls.Label
    Protected WithEvents Label2 As System.Web.UI.WebControls.Label
    Protected WithEvents Label3 As System.Web.UI.WebControls.Label
    Protected WithEvents Label4 As System.Web.UI.WebControls.Label
    Protected WithEvents txtCidade As System.Web.UI.WebControls.TextBox
    Protected WithEvents Requiredfieldvalidator4 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents Requiredfieldvalidator5 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents Requiredfieldvalidator11 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents Requiredfieldvalidator12 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents ddlAcessor As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlAtivar As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlCartorio As System.Web.UI.WebControls.DropDownList

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A postback with no session user stops here: the controls are removed, only the message
        ' is sent, and Response.End keeps the click handlers from running.
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If Not IsPostBack Then
            ' Reads as "session user is present"; the Else branch below shows the same
            ' expired-session message on a first visit.
            If Session("User") Is Nothing = False Then
                Dim objCrip As New CLSSCPE.Criptografia
                Dim IDPref As Integer
                Dim objPrefeitura As CLSSCPE.Prefeitura

                ' Both ids are kept in labels so later postbacks can read them back from view
                ' state without decrypting the query string again.
                lblIDUsuario.Text = Session("User")
                ' The query-string value is decrypted with a fixed key to get the id of the user
                ' being edited; a missing "idusuario" parameter fails on ToString before
                ' decryption.
                lblIDAlterar.Text = objCrip.DescriptografarURL(Request.QueryString("idusuario").ToString, "KEY_HERE")

                'Formata o campo CEP 
                txtCEP.Attributes.Add("OnKeyPress", "formatar(this, " & "'#####-###')")
                ' Each mask is applied by a client-side "formatar" function on every key press, so
                ' the boxes are formatted while the user types, not on the server.
                txtCelular.Attributes.Add("OnKeyPress", "formatar(this, " & "'##-#####-####')")
                txtFoneRes.Attributes.Add("OnKeyPress", "formatar(this, " & "'##-####-####')")
                txtFoneRec.Attributes.Add("OnKeyPress", "formatar(this, " & "'##-####-####')")

                ' The department list must be bound before CarregaDados, because CarregaDados
                ' selects an item in it and that item has to exist already.
                CarregaSecretarias()
                CarregaDados()


                objPrefeitura = New CLSSCPE.Prefeitura
                ' Convert.ToInt16 throws OverflowException for a city-hall id above 32767 or below
                ' -32768.
                IDPref = System.Convert.ToInt16(objPrefeitura.PegaIDPrefeituraPorUsuario(lblIDUsuario.Text))
                ' For city-hall id 49 the labels and lists for assessor, registry and profile are
                ' hidden; the hidden lists still keep the values CarregaDados selected, and those
                ' values are still sent when the form is saved.
                If IDPref = 49 Then
                    Label1.Visible = False
                    Label3.Visible = False
                    Label4.Visible = False
                    ddlAcessor.Visible = False
                    ddlCartorio.Visible = False
                    ddlPerfil.Visible = False
                End If


            Else
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lists only the departments of the logged-in user's city hall, shown by their "Secretaria"
    ''' column; no DataValueField is set, so each item's value is that same text.
    ''' </summary>
    Private Sub CarregaSecretarias()

        Dim objUsuario As New CLSSCPE.Usuario
        Dim dsSecretarias As New CLSSCPE.DsSecretariaJU
        Dim objPrefeitura As New CLSSCPE.Prefeitura

        ' The empty dataset created above is replaced by the one the service returns.
        dsSecretarias = objUsuario.ListarSecretarias(objPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text)))
        ddlSecretaria.DataSource = dsSecretarias
        ddlSecretaria.DataTextField = "Secretaria"
        ddlSecretaria.DataBind()

    End Sub

    ''' <summary>
    ''' Fills the form from the first row returned for the edited user, looked up within the
    ''' logged-in user's city hall; if no row comes back, indexing row 0 throws and the page fails
    ''' to load.
    ''' </summary>
    Private Sub CarregaDados()
        Dim objUsuario As New CLSSCPE.Usuario
        Dim dsUsuario As CLSSCPE.DsUsuarioJU
        Dim objPrefeitura As New CLSSCPE.Prefeitura
        Dim _idPrefeitura As Integer

        _idPrefeitura = objPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
        dsUsuario = New CLSSCPE.DsUsuarioJU
        dsUsuario = objUsuario.ListarDadosUsuarioAlteracao(_idPrefeitura, Convert.ToInt32(lblIDAlterar.Text))

        txtNome.Text = dsUsuario.TbUsuarioJU(0).Nome
        txtCargo.Text = dsUsuario.TbUsuarioJU(0).Cargo
        txtRG.Text = dsUsuario.TbUsuarioJU(0).RG
        txtOAB.Text = dsUsuario.TbUsuarioJU(0).OAB
        txtEndereco.Text = dsUsuario.TbUsuarioJU(0).Endereco
        txtNum.Text = dsUsuario.TbUsuarioJU(0).Numero
        txtComplemento.Text = dsUsuario.TbUsuarioJU(0).Complemento
        txtCEP.Text = dsUsuario.TbUsuarioJU(0).CEP
        txtBairro.Text = dsUsuario.TbUsuarioJU(0).Bairro
        txtCidade.Text = dsUsuario.TbUsuarioJU(0).Cidade
        ' Estado is read through the untyped column indexer, while the other fields use the typed
        ' properties.
        ddlEstado.SelectedValue = dsUsuario.TbUsuarioJU(0)("Estado")
        txtCelular.Text = dsUsuario.TbUsuarioJU(0).Celular
        txtFoneRes.Text = dsUsuario.TbUsuarioJU(0).Fone
        txtFoneRec.Text = dsUsuario.TbUsuarioJU(0).FoneRecado
        txtEmail1.Text = dsUsuario.TbUsuarioJU(0).Email1
        txtEmail2.Text = dsUsuario.TbUsuarioJU(0).Email2
        ddlPerfil.SelectedValue = dsUsuario.TbUsuarioJU(0).Perfil
        ' This selection only works because CarregaSecretarias already bound items whose values
        ' are department names.
        ddlSecretaria.SelectedValue = dsUsuario.TbUsuarioJU(0).Secretaria
        txtLogin.Text = dsUsuario.TbUsuarioJU(0).Login
        ' The stored password is never shown; eight commas are written as the box's value
        ' attribute instead, and ImageButton1_Click reads that exact text as "password unchanged".
        txtSenha.Attributes.Add("value", ",,,,,,,,")

        ddlAcessor.SelectedValue = dsUsuario.TbUsuarioJU(0).UsuarioAssessor
        ddlAtivar.SelectedValue = dsUsuario.TbUsuarioJU(0).Ativar
        ddlCartorio.SelectedValue = dsUsuario.TbUsuarioJU(0).Cartorio

    End Sub

    ''' <summary>
    ''' Returns False when the OAB box is empty and either the assessor list is "SIM" or the job
    ''' title exactly matches one of the listed lawyer or attorney titles; any other input returns
    ''' True.
    ''' </summary>
    Private Function ValidaOAB() As Boolean
        Dim ta As Boolean = True

        If txtOAB.Text = "" And (ddlAcessor.SelectedValue = "SIM") Then
            ta = False
        End If

        ' The title is compared as typed, before the upper-casing done on save, so a lowercase
        ' "advogado" does not match here.
        If txtOAB.Text = "" And (txtCargo.Text = "ADVOGADO" Or txtCargo.Text = "PROCURADORA" Or txtCargo.Text = "PROCURADOR" Or txtCargo.Text = "PROCURADOR JURÍDICO" Or txtCargo.Text = "PROCURADORA JURIDICA" Or txtCargo.Text = "PROCURADOR JURIDICO") Then
            ta = False
        End If

        Return ta
    End Function


    ''' <summary>
    ''' Saves only when the checks pass in this order: OAB, first e-mail, mobile length and password
    ''' length; the first one that fails sets its own message and nothing is saved.
    ''' </summary>
    Private Sub ImageButton1_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton1.Click
        If ValidaOAB() = True Then

            Dim objValidar As CLSSCPE.Validar

            Dim objUsuario As New CLSSCPE.Usuario

            Dim idUsuario As Integer
            Dim Perfil As String
            Dim login As String
            Dim senha As String
            Dim nome As String
            Dim Cargo As String
            Dim RG As String
            Dim Rgorg As String
            Dim OAB As String
            Dim Endereco As String
            Dim Numero As String
            Dim Complemento As String
            Dim CEP As String
            Dim Bairro As String
            Dim Cidade As String
            Dim Estado As String
            Dim Celular As String
            Dim FoneRes As String
            Dim FoneRec As String
            Dim Email1 As String
            Dim Email2 As String
            Dim Secretaria As String

            ' The id of the user being changed comes from the label set on first load, not from
            ' the query string, so it stays the same across postbacks.
            idUsuario = Convert.ToInt32(lblIDAlterar.Text)

            Perfil = ddlPerfil.SelectedValue
            login = txtLogin.Text
            ' Name and job title are stored in upper case; the other text fields are passed
            ' exactly as typed.
            nome = txtNome.Text.ToUpper
            Cargo = txtCargo.Text.ToUpper
            RG = txtRG.Text
            ' The RG issuing-body value is always sent as "0"; this form has no field for it.
            Rgorg = "0"
            OAB = txtOAB.Text
            Endereco = txtEndereco.Text
            Numero = txtNum.Text
            Complemento = txtComplemento.Text
            CEP = txtCEP.Text
            Bairro = txtBairro.Text
            Cidade = txtCidade.Text
            Estado = ddlEstado.SelectedValue
            Celular = txtCelular.Text
            FoneRes = txtFoneRes.Text
            FoneRec = txtFoneRec.Text
            Email1 = txtEmail1.Text
            Email2 = txtEmail2.Text


            Secretaria = ddlSecretaria.SelectedValue

            ' If the box still holds the eight-comma placeholder, an empty password is passed to
            ' AlterarUsuario.
            If txtSenha.Text = ",,,,,,,," Then
                senha = ""
            Else
                senha = txtSenha.Text
            End If

            objValidar = New CLSSCPE.Validar
            If objValidar.ValidaEmail(txtEmail1.Text) = True Then
                ' For example, "11-91234-5678" from the mask is 13 characters long and passes,
                ' while an 8-character number such as "9123-456" gives 8 and also passes; only 7
                ' characters or fewer are rejected.
                If Len(txtCelular.Text) > 7 Then
                    ' This check reads the box text, not the senha variable, so the untouched
                    ' placeholder (8 characters) passes, and a new password must be at least 8
                    ' characters long.
                    If Len(txtSenha.Text) > 7 Then

                        objUsuario.AlterarUsuario(idUsuario, Perfil, login, senha, nome, Cargo, RG, Rgorg, OAB, Endereco, Numero, Complemento, CEP, Bairro, Cidade, Estado, Celular, FoneRes, FoneRec, Email1, Email2, Secretaria, ddlAtivar.SelectedValue, ddlAcessor.SelectedValue, ddlCartorio.SelectedValue)
                        lblMsg.Text = "Usuário alterado com sucesso."


                        ' gravar auditoria
                        Dim _IDPref As Integer
                        Dim objPrefeitura As New CLSSCPE.Prefeitura
                        ' The audit entry is filed under the logged-in user's city hall and user
                        ' id, and it names the edited login in upper case.
                        _IDPref = objPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

                        Dim objAudit As New CLSSCPE.Auditoria
                        objAudit.RegistrarAcaoEfetuada(_IDPref, "USUÁRIO ALTEROU DADOS DO USUÁRIO " & login.ToUpper, Convert.ToInt32(lblIDUsuario.Text))
                        'fim gravar auditoria


                        txtNome.Text = ""
                        txtRG.Text = ""
                        txtOAB.Text = ""
                        txtCargo.Text = ""
                        txtEndereco.Text = ""
                        txtNum.Text = ""
                        txtComplemento.Text = ""
                        txtCEP.Text = ""
                        txtBairro.Text = ""
                        txtCidade.Text = ""
                        txtCelular.Text = ""
                        txtFoneRes.Text = ""
                        txtFoneRec.Text = ""
                        txtEmail1.Text = ""
                        txtEmail2.Text = ""

                        txtLogin.Text = ""
                        txtSenha.Text = ""
                        ' The value attribute is reset as well so the eight-comma placeholder
                        ' added on first load is not rendered again.
                        txtSenha.Attributes.Add("value", "")
                    Else
                        lblMsg.Text = "A senha precisa ter mais do que 7 dígitos."
                    End If
                Else
                    lblMsg.Text = "O campo Celular está inválido."
                End If
            Else
                lblMsg.Text = "O campo E-mail1 está inválido."
            End If
        Else
            lblMsg.Text = "O campo OAB está inválido."
        End If
    End Sub

    ''' <summary>
    ''' Leaves the page without saving and goes to the user registration page with lk=1 in the query
    ''' string.
    ''' </summary>
    Private Sub ImageButton2_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
        Response.Redirect("CadUsuario.aspx?lk=1")
    End Sub
End Class
