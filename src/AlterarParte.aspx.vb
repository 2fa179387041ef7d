Imports CLSSCPE

''' <summary>
''' Edits one existing parte: the first request loads it using the encrypted id in the query string,
''' ImageButton1 saves the form back through CLSSCPE.Parte and records an audit entry, and
''' ImageButton2 leaves for CadParte.aspx.
''' </summary>
Public Class AlterarParte
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Protected WithEvents txtNome As System.Web.UI.WebControls.TextBox
    Protected WithEvents RequiredFieldValidator1 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents rbtFisica As System.Web.UI.WebControls.RadioButton
    Protected WithEvents rbtJuridica As System.Web.UI.WebControls.RadioButton
    Protected WithEvents txtCPF As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtRG As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtEndereco As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtNum As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtComplemento As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtCEP As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtBairro As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtCidade As System.Web.UI.WebControls.TextBox
    Protected WithEvents ddlEstado As System.Web.UI.WebControls.DropDownList
    Protected WithEvents txtFoneRes As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtFoneRec As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtCelular As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtEmail As System.Web.UI.WebControls.TextBox
    Protected WithEvents ImageButton1 As System.Web.UI.WebControls.ImageButton
    Protected WithEvents ImageButton2 As System.Web.UI.WebControls.ImageButton
    Protected WithEvents ValidationSummary1 As System.Web.UI.WebControls.ValidationSummary
    ''' <summary>
    ''' Holds the logged-in user id copied from Session("User") on the first load; the later
    ''' handlers read the id back from this label, not from the session.
    ''' </summary>
    Protected WithEvents lblIDUsuario As System.Web.UI.WebControls.Label
    Protected WithEvents lblMsg As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Holds the decrypted parte id set on the first load; ImageButton1_Click converts it with
    ''' Convert.ToInt32 to choose which record to update.
    ''' </summary>
    Protected WithEvents lblIDParte As System.Web.UI.WebControls.Label
    Protected WithEvents txtContato As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtObs As System.Web.UI.WebControls.TextBox
    Protected WithEvents Label1 As System.Web.UI.WebControls.Label
    Protected WithEvents Label2 As System.Web.UI.WebControls.Label
    Protected WithEvents Label3 As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' ddlPermite, TextBox1 and TextBox2, together with Label1 to Label3, form an optional block
    ''' whose visibility Page_Load sets per prefeitura.
    ''' </summary>
    Protected WithEvents ddlPermite As System.Web.UI.WebControls.DropDownList
    Protected WithEvents TextBox1 As System.Web.UI.WebControls.TextBox
    Protected WithEvents TextBox2 As System.Web.UI.WebControls.TextBox

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'This call is required by the Web Form Designer.
        InitializeComponent()
    End Sub

#End Region

#Region "PROPRIEDADES"
#End Region

#Region "FUNÇÕES"

    ''' <summary>
    ''' Fills the form from the parte's record, limited to the user's prefeitura; both ids come from
    ''' the hidden labels, so Page_Load must set them before calling this.
    ''' </summary>
    Private Sub PopulaDados()
        'Instancia a Classe Parte
        Dim clsParte As New CLSSCPE.Parte
        'Instancia a Classe Prefeitura
        Dim clsPref As New CLSSCPE.Prefeitura
        'Pega a prefeitura que está efetuando a consulta.
        Dim idPref As Integer = clsPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
        'Instancia o Dataset de Parte
        Dim tbParte As New CLSSCPE.DsParteJU
        ' Looks up by prefeitura and parte together; the assignments below read row 0 only, so an
        ' empty result makes Item(0) fail.
        tbParte = clsParte.ListarParte(idPref, Convert.ToInt32(lblIDParte.Text))

        txtNome.Text = tbParte.TbParteJU.Item(0).Nome
        txtCPF.Text = tbParte.TbParteJU.Item(0).CPF
        txtRG.Text = tbParte.TbParteJU.Item(0).RG
        txtEndereco.Text = tbParte.TbParteJU.Item(0).Endereco
        txtNum.Text = tbParte.TbParteJU.Item(0).Numero
        txtComplemento.Text = tbParte.TbParteJU.Item(0).Complemento
        txtCEP.Text = tbParte.TbParteJU.Item(0).CEP
        txtBairro.Text = tbParte.TbParteJU.Item(0).Bairro
        txtCidade.Text = tbParte.TbParteJU.Item(0).Cidade
        txtFoneRes.Text = tbParte.TbParteJU.Item(0).Fone
        txtFoneRec.Text = tbParte.TbParteJU.Item(0).FoneRecado
        txtCelular.Text = tbParte.TbParteJU.Item(0).Celular
        txtEmail.Text = tbParte.TbParteJU.Item(0).Email
        txtObs.Text = tbParte.TbParteJU.Item(0).Obs
        txtContato.Text = tbParte.TbParteJU.Item(0).NomeContato
        ' SelectedValue must match an item already in the list, otherwise the assignment throws;
        ' the same holds for ddlPermite on the next line.
        ddlEstado.SelectedValue = tbParte.TbParteJU.Item(0).Estado
        ddlPermite.SelectedValue = tbParte.TbParteJU.Item(0).Permite
        TextBox1.Text = tbParte.TbParteJU.Item(0).Extra1
        TextBox2.Text = tbParte.TbParteJU.Item(0).Extra2

        ' Only the exact text "FÍSICA" selects pessoa física; any other value, including an empty
        ' one, selects jurídica.
        If tbParte.TbParteJU.Item(0).TipoPessoa = "FÍSICA" Then
            rbtFisica.Checked = True
            rbtJuridica.Checked = False
        Else
            rbtJuridica.Checked = True
            rbtFisica.Checked = False
        End If

    End Sub

#End Region

#Region "EVENTOS"

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A postback without Session("User") stops here: the controls are cleared, the message is
        ' written, and Response.End ends the request before any click handler runs.
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        ' All loading happens only on the first request; later postbacks keep the posted values
        ' and the labels' view state.
        If (Not IsPostBack) Then
            If Not (Session("User") Is Nothing) Then

                'Instancia a Classe de Criptografia
                Dim clsCript As New CLSSCPE.Criptografia
                ' Session("User") holds the user id, and it is kept here as text so PopulaDados
                ' and the click handlers can convert it back to an integer.
                lblIDUsuario.Text = CStr(Session("User"))

                ' idparte arrives encrypted in the query string; if the parameter is absent,
                ' calling .ToString on Nothing throws.
                lblIDParte.Text = clsCript.DescriptografarURL(Request.QueryString("idparte").ToString, "CHAVE_URL_PLACEHOLDER")

                ' Must run before the CPF mask choice below, because that choice reads rbtFisica,
                ' which PopulaDados sets.
                PopulaDados()

                ' Attaches the client-side formatar function with one mask per field; each '#' is
                ' one typed character, so the CEP takes 8 digits plus a hyphen.
                txtCEP.Attributes.Add("OnKeyPress", "formatar(this, '#####-###')")
                txtCelular.Attributes.Add("OnKeyPress", "formatar(this, '##-####-####')")
                txtFoneRes.Attributes.Add("OnKeyPress", "formatar(this, '##-####-####')")
                txtFoneRec.Attributes.Add("OnKeyPress", "formatar(this, '##-####-####')")

                ' The same text box holds the document for both kinds of parte: física gets the
                ' 11-digit CPF mask and jurídica the 14-digit mask.
                If rbtFisica.Checked Then
                    txtCPF.Attributes.Add("OnKeyPress", "formatar(this, '###.###.###-##')")
                Else
                    txtCPF.Attributes.Add("OnKeyPress", "formatar(this, '##.###.###/####-##')")
                End If
                '=================================================

                'Instancia a Classe Prefeitura
                Dim clsPrefeitura As New CLSSCPE.Prefeitura

                'Instancia a Variavel para guardar o id da prefeitura
                Dim IDPref As Integer

                ' Same lookup as in PopulaDados. Only prefeitura ids 17 and 1 show the optional
                ' block; every other id hides all six controls.
                IDPref = clsPrefeitura.PegaIDPrefeituraPorUsuario(lblIDUsuario.Text)

                'Faz o Teste para ver se há necessidade de preencher os dados da parte nas distribuições.
                If IDPref = 17 Or IDPref = 1 Then
                    'os labels recebem a propriedade visibles
                    Label1.Visible = True
                    Label2.Visible = True
                    Label3.Visible = True
                    ddlPermite.Visible = True
                    TextBox1.Visible = True
                    TextBox2.Visible = True
                Else
                    'outra relação de prefeituras, para fazer opção de apresentar apenas nome e documento ao distribuir.
                    'os labels recebem a propriedade invisible
                    Label1.Visible = False
                    Label2.Visible = False
                    Label3.Visible = False
                    ddlPermite.Visible = False
                    TextBox1.Visible = False
                    TextBox2.Visible = False

                End If

            Else

                ' On a first request with no session, the page is cleared and the expiry message
                ' is written in its place.
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves the form over the parte identified by lblIDParte, records an audit entry, shows the
    ''' success message, then blanks most of the inputs.
    ''' </summary>
    Private Sub ImageButton1_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton1.Click
        'Instancia a Classe Parte
        Dim clsParte As New CLSSCPE.Parte

        Dim idParte As Integer = Convert.ToInt32(lblIDParte.Text)
        ' Nome, contato and obs are upper-cased before saving; the other fields are stored exactly
        ' as typed.
        Dim nome As String = txtNome.Text.ToUpper
        Dim contato As String = txtContato.Text.ToUpper
        Dim rg As String = txtRG.Text
        Dim cpf As String = txtCPF.Text
        Dim logradouro As String = txtEndereco.Text
        Dim numero As String = txtNum.Text
        Dim complemento As String = txtComplemento.Text
        Dim cep As String = txtCEP.Text
        Dim bairro As String = txtBairro.Text
        Dim cidade As String = txtCidade.Text
        Dim estado As String = ddlEstado.SelectedValue
        Dim celular As String = txtCelular.Text
        Dim telRes As String = txtFoneRes.Text
        Dim telComerc As String = txtFoneRec.Text
        Dim email As String = txtEmail.Text
        Dim tipoPessoa As String
        ' TipoPessoa is saved as "FÍSICA" or "JURÍDICA", the same strings that PopulaDados
        ' compares against when the record is loaded.
        If rbtFisica.Checked Then
            tipoPessoa = "FÍSICA"
        Else
            tipoPessoa = "JURÍDICA"
        End If
        Dim obs As String = txtObs.Text.ToUpper

        ' The argument order must match AlterarParte's parameter list; "SIM" is always passed in
        ' the same position, and the optional block's values are passed even when those controls
        ' are hidden.
        clsParte.AlterarParte(idParte, nome, contato, rg, cpf, logradouro, numero, complemento, cep, bairro, cidade, estado, celular, telRes, telComerc, email, tipoPessoa, "SIM", obs, ddlPermite.SelectedValue, TextBox1.Text, TextBox2.Text)

        lblMsg.Text = "Os dados da Parte foram alterados com sucesso."

        'Pega a prefeitura do usuario logado
        Dim clsPref As New CLSSCPE.Prefeitura
        ' The prefeitura is looked up again so that the audit entry is recorded against the
        ' logged-in user's prefeitura.
        Dim idPref As Integer = clsPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
        '================================================================================================
        'auditoria
        Dim clsAuditoria As New CLSSCPE.Auditoria
        ' Runs only after AlterarParte returns; if that call throws, neither the audit entry nor
        ' the already-set message reaches the user.
        clsAuditoria.RegistrarAcaoEfetuada(idPref, "USUÁRIO ALTEROU PARTE", Convert.ToInt32(lblIDUsuario.Text))
        '=================================================================================================================

        txtNome.Text = ""
        ' These lines clear the text boxes after saving; txtObs, ddlEstado, ddlPermite and the
        ' radio buttons keep their values, and lblIDParte still holds the same parte id.
        txtContato.Text = ""
        txtRG.Text = ""
        txtCPF.Text = ""
        txtEndereco.Text = ""
        txtNum.Text = ""
        txtComplemento.Text = ""
        txtCEP.Text = ""
        txtBairro.Text = ""
        txtCidade.Text = ""
        txtCelular.Text = ""
        txtFoneRes.Text = ""
        txtFoneRec.Text = ""
        txtEmail.Text = ""
        TextBox1.Text = ""
        TextBox2.Text = ""

    End Sub

    Private Sub ImageButton2_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click

        '===================================================================================================
        Dim clsCript As New CLSSCPE.Criptografia

        ' Returns to CadParte.aspx with lk=1; nothing on this form is saved.
        Response.Redirect("CadParte.aspx?lk=1")
    End Sub

    ''' <summary>
    ''' Unchecks the other radio button, so only one kind of pessoa stays selected.
    ''' </summary>
    Private Sub rbtFisica_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtFisica.CheckedChanged
        rbtJuridica.Checked = False
    End Sub

    ''' <summary>
    ''' Mirror of rbtFisica_CheckedChanged: selecting jurídica clears física.
    ''' </summary>
    Private Sub rbtJuridica_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtJuridica.CheckedChanged
        rbtFisica.Checked = False
    End Sub

#End Region

End Class
