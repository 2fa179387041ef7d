Imports CLSSCPE

''' <summary>
''' Edits one lawyer's record on a web form and writes an audit entry when the change is saved. On
''' first load, Page_Load checks the session, takes the user id from it and decrypts the lawyer id
''' from the query string. It keeps both ids in hidden labels, and CarregaDados then fills the
''' fields from the stored record. Later postbacks read those labels back, so both ids must have
''' been set on the first request. ImageButton1_Click validates the OAB length, saves every field,
''' logs the action and blanks the text boxes, while ImageButton2_Click returns to the listing page.
''' </summary>
Public Class AlterarAdvogado
    Inherits System.Web.UI.Page

#Region " Código gerado pelo Web Form Designer "

    'Esta chamada é exigida pelo Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Protected WithEvents txtNome As System.Web.UI.WebControls.TextBox
    Protected WithEvents RequiredFieldValidator1 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents txtCPF As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtRG As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtOAB As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtEndereco As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtNum As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtComplemento As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtCEP As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtBairro As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtCidade As System.Web.UI.WebControls.TextBox
    Protected WithEvents ddlEstado As System.Web.UI.WebControls.DropDownList
    Protected WithEvents txtCelular As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtFoneRes As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtFoneRec As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtEmail As System.Web.UI.WebControls.TextBox
    Protected WithEvents ImageButton1 As System.Web.UI.WebControls.ImageButton
    Protected WithEvents ImageButton2 As System.Web.UI.WebControls.ImageButton
    Protected WithEvents ValidationSummary1 As System.Web.UI.WebControls.ValidationSummary
    ''' <summary>
    ''' Holds the session user id as text between requests; CarregaDados and the save handler
    ''' convert it with Convert.ToInt32 to look up the user's prefeitura.
    ''' </summary>
    Protected WithEvents lblIDUsuario As System.Web.UI.WebControls.Label
    Protected WithEvents lblMsg As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Holds the decrypted lawyer id for later postbacks, so the encrypted query string is only
    ''' read on the first request.
    ''' </summary>
    Protected WithEvents lblIDAdvogado As System.Web.UI.WebControls.Label
    Protected WithEvents RequiredFieldValidator2 As System.Web.UI.WebControls.RequiredFieldValidator
    ''' <summary>
    ''' Its selected value comes from the record's AdvogadoPrefeitura column and is sent back
    ''' unchanged as the last argument of AlterarAdvogado.
    ''' </summary>
    Protected WithEvents ddlPref As System.Web.UI.WebControls.DropDownList

    'NOTA: a declaração do marcador de espaço reservado do Web Form Designer é necessária.
    'Não a exclua. Pode mover, no entanto.
    Private designerPlaceholderDeclaration As System.Object

#End Region

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: o método a seguir é exigido pelo Web Form Designer
        'Não o modifique usando o editor de código.
        InitializeComponent()
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If Not IsPostBack Then

            If Not Session("User") Is Nothing Then
                Dim Criptografia As New CLSSCPE.Criptografia
                lblIDUsuario.Text = Session("User")
                ' Without the query parameter, only the message is set and CarregaDados is
                ' skipped, so the fields stay empty.
                If Request.QueryString("idadvogado") Is Nothing Then
                    lblMsg.Text = "Advogado não informado."
                    Exit Sub
                End If
                ' The same fixed key must be used wherever the link is encrypted; otherwise the
                ' decrypted text will not convert to an integer later.
                lblIDAdvogado.Text = Criptografia.DescriptografarURL(Request.QueryString("idadvogado").ToString, "#!$a36?@")
                CarregaDados()
            Else
                ' On a first request without a session there is no Response.End, so Exit Sub only
                ' leaves Page_Load and the page goes on to render the written message.
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
                Exit Sub
            End If
        End If
    End Sub

    Private Sub CarregaDados()
        Dim iIDPref As Integer
        Dim objAdvogado As New Advogado
        Dim objPref As New Prefeitura
        Dim ds As DsAdvogadoJU
        ' The prefeitura is derived from the logged-in user and passed with the lawyer id, so the
        ' lookup is limited to that user's prefeitura.
        iIDPref = objPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
        ds = New DsAdvogadoJU
        ds = objAdvogado.ListarApenas1Advogado(iIDPref, Convert.ToInt32(Me.lblIDAdvogado.Text))
        ' Every field is read from row 0, so ListarApenas1Advogado must return at least one row
        ' for this id.
        txtNome.Text = ds.TbAdvogadoJU.Item(0).Nome
        txtCPF.Text = ds.TbAdvogadoJU.Item(0).CPF
        txtRG.Text = ds.TbAdvogadoJU.Item(0).RG
        txtOAB.Text = ds.TbAdvogadoJU.Item(0).OAB
        txtEndereco.Text = ds.TbAdvogadoJU.Item(0).Endereco
        txtNum.Text = ds.TbAdvogadoJU.Item(0).Numero
        txtComplemento.Text = ds.TbAdvogadoJU.Item(0).Complemento
        txtCEP.Text = ds.TbAdvogadoJU.Item(0).CEP
        txtBairro.Text = ds.TbAdvogadoJU.Item(0).Bairro
        txtCidade.Text = ds.TbAdvogadoJU.Item(0).Cidade
        txtCelular.Text = ds.TbAdvogadoJU.Item(0).Celular
        txtFoneRes.Text = ds.TbAdvogadoJU.Item(0).Fone
        txtFoneRec.Text = ds.TbAdvogadoJU.Item(0).FoneRecado
        txtEmail.Text = ds.TbAdvogadoJU.Item(0).Email
        ' Both dropdowns are chosen by value, so the stored Estado and AdvogadoPrefeitura must
        ' match values of existing list items.
        Me.ddlEstado.SelectedValue = ds.TbAdvogadoJU.Item(0).Estado
        Me.ddlPref.SelectedValue = ds.TbAdvogadoJU.Item(0).AdvogadoPrefeitura
    End Sub

    Private Sub ImageButton1_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton1.Click
        Dim objAdv As New Advogado
        Dim iID As Integer
        Dim sNome As String
        Dim sRG, sCPF As String
        Dim sOAB As String
        Dim sEndereco As String
        Dim sNum As String
        Dim sComplemento As String
        Dim sCep As String
        Dim sBairro As String
        Dim sCidade As String
        Dim sEstado As String
        Dim sCelular As String
        Dim sFone As String
        Dim sFoneRec As String
        Dim sEmail As String
        ' The id comes from the label set on first load, not from the query string, which is not
        ' read again on postback.
        iID = Convert.ToInt32(Me.lblIDAdvogado.Text)
        sNome = Me.txtNome.Text
        sCPF = Me.txtCPF.Text
        sRG = Me.txtRG.Text
        sOAB = Me.txtOAB.Text
        sEndereco = Me.txtEndereco.Text
        sNum = Me.txtNum.Text
        sComplemento = Me.txtComplemento.Text
        sCep = Me.txtCEP.Text
        sBairro = Me.txtBairro.Text
        sCidade = Me.txtCidade.Text
        sEstado = Me.ddlEstado.SelectedValue
        sCelular = Me.txtCelular.Text
        sFone = Me.txtFoneRes.Text
        sFoneRec = Me.txtFoneRec.Text
        sEmail = Me.txtEmail.Text

        ' Len > 5 accepts six or more characters: "12345" (length 5) goes to the error message,
        ' and "123456" (length 6) is saved.
        If Len(Me.txtOAB.Text) > 5 Then
            ' The literal "SIM" is always sent in the same argument position, so this form has no
            ' control for that value.
            objAdv.AlterarAdvogado(iID, sNome, sCPF, sRG, sOAB, sEndereco, sNum, sComplemento, sCep, sBairro, sCidade, sEstado, sCelular, sFone, sFoneRec, sEmail, "SIM", Me.ddlPref.SelectedValue)
            lblMsg.Text = "Advogado alterado com sucesso."
            Dim iIDPref As Integer
            Dim objAudit As Auditoria
            Dim objPref As New Prefeitura
            ' The prefeitura is recomputed from the user id so the audit entry is tied to the same
            ' prefeitura used when loading.
            iIDPref = objPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
            objAudit = New Auditoria
            objAudit.RegistrarAcaoEfetuada(iIDPref, "USUÁRIO ALTEROU ADVOGADO", Convert.ToInt32(Me.lblIDUsuario.Text))

            'Limpa os dados
            txtNome.Text = ""
            ' Only the text boxes are blanked; both dropdowns and the hidden id labels keep their
            ' values.
            txtRG.Text = ""
            txtCPF.Text = ""
            txtOAB.Text = ""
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
        Else
            ' Nothing is saved or audited on this branch, and the typed values stay in the boxes
            ' for correction.
            lblMsg.Text = "O número da OAB está inválido (6 digitos)."
        End If
    End Sub

    Private Sub ImageButton2_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
        ' Leaves without saving and returns to the listing page with lk=1 in the query string.
        Response.Redirect("CadAdvogado.aspx?lk=1")
    End Sub
End Class
