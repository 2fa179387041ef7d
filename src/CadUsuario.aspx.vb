Imports CLSSCPE

Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

''' <summary>
''' Lets a logged-in user add users to the same group as themselves, list or search that group's
''' users in a paged grid, deactivate them, and open a separate page to edit them. On the first
''' request, Page_Load copies the session user ID into lblIDUsuario. Every later handler converts
''' that label back to Int32 and calls PegaIDPrefeituraPorUsuario to find the group the user belongs
''' to. Inserts, searches, page changes and deactivations all end by calling PopulaDataGridUsuarios,
''' which rebuilds the grid from the current search text and the grid's CurrentPageIndex.
''' </summary>
Public Class CadUsuario
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Protected WithEvents ImageButton1 As Global.System.Web.UI.WebControls.ImageButton
    Protected WithEvents ImageButton2 As Global.System.Web.UI.WebControls.ImageButton
    Protected WithEvents ValidationSummary1 As Global.System.Web.UI.WebControls.ValidationSummary
    Protected WithEvents ddlPerfil As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlSecretaria As Global.System.Web.UI.WebControls.DropDownList
    ''' <summary>
    ''' Holds the logged-in user's ID from the first request onward. Every handler runs
    ''' Convert.ToInt32 on this text, so it must stay numeric.
    ''' </summary>
    Protected WithEvents lblIDUsuario As Global.System.Web.UI.WebControls.Label
    Protected WithEvents txtNome As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txtRG As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txtCidade As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label2 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label3 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents txtCelular As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txtCargo As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txtFoneRes As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txtFoneRec As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txtLogin As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txtSenha As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Data rows must have the user ID as plain text in cell 0 and a LinkButton as the first
    ''' control of cell 6. The edit, delete and item-bound handlers read these positions directly.
    ''' </summary>
    Protected WithEvents GridUsuarios As Global.System.Web.UI.WebControls.DataGrid
    Protected WithEvents txtEndereco As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txtNum As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txtComplemento As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txtCEP As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents ddlEstado As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents RequiredFieldValidator1 As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents txtOAB As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents RequiredFieldValidator2 As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents RequiredFieldValidator3 As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents RequiredFieldValidator6 As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents RequiredFieldValidator7 As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents RequiredFieldValidator8 As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents RequiredFieldValidator9 As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents lblMsg As Global.System.Web.UI.WebControls.Label
    Protected WithEvents txtBairro As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Requiredfieldvalidator10 As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents txtEmail1 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txtEmail2 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents lkbPesquisar As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents txtPesquisa As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents ddlUFOAB As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents Requiredfieldvalidator4 As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents Requiredfieldvalidator5 As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents Requiredfieldvalidator11 As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents Requiredfieldvalidator12 As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents tblAguarde As Global.System.Web.UI.HtmlControls.HtmlTable
    Protected WithEvents lblAguarde As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents btnImprimir As Global.System.Web.UI.WebControls.ImageButton
    Protected WithEvents ddlAcessor As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents lblAviso As Global.System.Web.UI.WebControls.Label
    Protected WithEvents ddlCartorio As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents lblTotal As Global.System.Web.UI.WebControls.Label

    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A postback whose session has ended clears the page, writes only the message and ends the
        ' response, so no click or grid handler runs for that request.
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If IsPostBack = False Then
            If Not Session("User") Is Nothing Then
                ' The session value is copied into the label. Postbacks then read the ID back from
                ' the label, not from the session.
                lblIDUsuario.Text = Session("User")
                CarregaSecretarias()
                ' Each text box sends its pattern string to the client-side formatar function on
                ' every key press. The masks include hyphens, which the cellphone length check in
                ' ImageButton1_Click counts.
                txtCEP.Attributes.Add("OnKeyPress", "formatar(this, '#####-###')")
                txtCelular.Attributes.Add("OnKeyPress", "formatar(this, '##-#####-####')")
                txtFoneRes.Attributes.Add("OnKeyPress", "formatar(this, '##-####-####')")
                txtFoneRec.Attributes.Add("OnKeyPress", "formatar(this, '##-####-####')")
                Dim idPref As Integer
                Dim objPref As New Prefeitura
                idPref = Convert.ToInt16(objPref.PegaIDPrefeituraPorUsuario(lblIDUsuario.Text))

                ' Only for group ID 49, the profile, cartorio and acessor dropdowns, their labels
                ' and lblAviso are hidden. ImageButton1_Click still requires a non-empty ddlPerfil
                ' value and still reads ddlAcessor and ddlCartorio.
                If idPref = 49 Then
                    Label1.Visible = False
                    Label2.Visible = False
                    Label3.Visible = False
                    ddlPerfil.Visible = False
                    ddlCartorio.Visible = False
                    ddlAcessor.Visible = False
                    lblAviso.Visible = False
                End If

                Dim objUsu2 As New Usuario
                Dim objUsu As New DsUsuarioJU
                ' On first load the full list is fetched only to count it. The grid itself is not
                ' bound until a search, page change, insert or deactivation.
                objUsu = objUsu2.ListarTodosUsuarios(idPref)
                ' Shows the row count with no decimal places. For example, 1234 rows appear with
                ' the current culture's group separator.
                lblTotal.Text = FormatNumber(objUsu.TbUsuarioJU.Count.ToString, 0)

            Else
                ' On a first request with no session, all controls are removed and only the
                ' message is written.
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

    Private Sub PopulaDataGridUsuarios()
        Try
            Dim objUsua As New Usuario
            Dim objDs As New DsUsuarioJU
            Dim objPref As New Prefeitura
            Dim idprefeitura As Integer
            idprefeitura = objPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

            ' An empty search lists every user of the group. Otherwise a filtered list by name is
            ' fetched.
            If txtPesquisa.Text = "" Then
                objDs = objUsua.ListarTodosUsuarios(idprefeitura)
            Else
                ' Hyphens are replaced with spaces before filtering, and the changed text is
                ' written back to the box. For example, "ANA-MARIA" becomes "ANA MARIA".
                txtPesquisa.Text = txtPesquisa.Text.Replace("-", " ")
                objDs = objUsua.ListarUsuarioPorFiltroNome(idprefeitura.ToString, txtPesquisa.Text)
            End If

            Me.GridUsuarios.DataSource = objDs
            ' The data source is a dataset, so DataMember picks the TbUsuarioJU table for the
            ' grid's columns.
            Me.GridUsuarios.DataMember = "TbUsuarioJU"
            Me.GridUsuarios.DataBind()
        Catch ex As Exception
            ' DataBind throws this error when the grid is on a page that no longer exists. For
            ' example, the grid is on page 3 and a new filter returns one page of rows. The
            ' handler resets the grid to the first page and binds again. Only this exact message
            ' text triggers the retry; any other exception is rethrown to the caller.
            If ex.Message = "Invalid CurrentPageIndex value. It must be >= 0 and < the PageCount." Then
                GridUsuarios.CurrentPageIndex = 0
                PopulaDataGridUsuarios()
            Else
                Throw
            End If
        End Try

    End Sub

    ''' <summary>
    ''' This handler has no Handles clause. It must set CurrentPageIndex before rebinding, because
    ''' DataBind uses that index to choose which rows to show.
    ''' </summary>
    Public Sub AlteraPagina(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs)
        Me.GridUsuarios.CurrentPageIndex = e.NewPageIndex
        PopulaDataGridUsuarios()
    End Sub

    Private Sub CarregaSecretarias()
        Dim objUsua As New Usuario
        Dim objDs As New DsSecretariaJU
        Dim objPref As New Prefeitura

        ' The list is limited to the group of the logged-in user.
        objDs = objUsua.ListarSecretarias(objPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text)))
        Me.ddlSecretaria.DataSource = objDs
        Me.ddlSecretaria.DataTextField = "Secretaria"
        ' No DataValueField is set, so each item's value equals its Secretaria text.
        ' ImageButton1_Click sends that text as the secretaria argument.
        Me.ddlSecretaria.DataBind()

    End Sub

    'checa se o campo está vazio quando se trata de escrivania onde o campo OAB é obrigatório
    Private Function ValidaOAB() As Boolean
        ' Starts as valid. Each rule below can only set it to False, so the order of the two
        ' checks does not matter.
        Dim xRetorno As Boolean = True

        ' An empty OAB is rejected when ddlAcessor is "SIM".
        If txtOAB.Text = "" And ddlAcessor.SelectedValue = "SIM" Then
            xRetorno = False
        End If
        ' An empty OAB is also rejected for these job titles. The comparison is upper-cased but
        ' otherwise exact, so "procurador" matches while "PROCURADOR GERAL" does not. Only
        ' "PROCURADOR JURÍDICO" appears in both accented and unaccented forms.
        If txtOAB.Text = "" And (txtCargo.Text.ToUpper = "ADVOGADO" Or txtCargo.Text.ToUpper = "PROCURADOR" Or txtCargo.Text.ToUpper = "PROCURADORA" Or txtCargo.Text.ToUpper = "PROCURADOR JURÍDICO" Or txtCargo.Text.ToUpper = "PROCURADORA JURIDICA" Or txtCargo.Text.ToUpper = "PROCURADOR JURIDICO") Then
            xRetorno = False
        End If

        Return xRetorno
    End Function

    ''' <summary>
    ''' Checks run in a fixed order: OAB, profile, e-mail 1, cellphone length, then password length.
    ''' The first check that fails writes its message to lblMsg, and nothing is saved.
    ''' </summary>
    Private Sub ImageButton1_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton1.Click
        If ValidaOAB() Then
            If ddlPerfil.SelectedValue <> "" Then
                Dim objUsuario As New Usuario
                Dim objPref As New Prefeitura
                Dim perfil, login, cargo As String
                Dim idpref As Integer
                Dim senha, nome, rg, oab, endereco, num, compl, cep, bairro, cidade, cel, foneres, fonerec, email1, email2 As String
                Dim estado As String
                Dim secretaria As String
                idpref = objPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
                perfil = ddlPerfil.SelectedValue
                login = txtLogin.Text
                senha = txtSenha.Text
                nome = txtNome.Text.ToUpper
                cargo = txtCargo.Text.ToUpper
                rg = txtRG.Text
                ' The ind argument is always sent as "0" from this page.
                Dim ind As String = "0"
                ' Joins the number and the state with a hyphen. For example, "12345" and "SP" give
                ' "12345-SP". An empty OAB still yields "-SP".
                oab = txtOAB.Text & "-" & ddlUFOAB.SelectedValue
                endereco = txtEndereco.Text.ToUpper
                num = txtNum.Text
                compl = txtComplemento.Text
                cep = txtCEP.Text
                bairro = txtBairro.Text.ToUpper
                cidade = txtCidade.Text.ToUpper
                estado = ddlEstado.SelectedValue
                cel = txtCelular.Text
                foneres = txtFoneRes.Text
                fonerec = txtFoneRec.Text
                email1 = txtEmail1.Text.ToLower
                email2 = txtEmail2.Text.ToLower
                secretaria = ddlSecretaria.SelectedValue

                Dim dadosOK As Boolean = True
                Dim chamarValidar As New CLSSCPE.Validar
                ' The raw text of e-mail 1 is validated. The second e-mail address is not checked
                ' here.
                dadosOK = chamarValidar.ValidaEmail(txtEmail1.Text)
                If dadosOK Then
                    ' The length includes mask hyphens. For example, "11-91234-5678" has 13
                    ' characters and passes, while a 10-character entry fails.
                    If Len(txtCelular.Text) > 10 Then
                        ' More than 7 characters means at least 8. For example, "abc12345" passes
                        ' and "abc1234" fails.
                        If Len(txtSenha.Text) > 7 Then 'se a senha tem mais do que 7 digitos
                            Dim xRet As Integer
                            ' A return value of 0 is reported as a user that already exists. Any
                            ' other value counts as success.
                            xRet = objUsuario.IncluirUsuario(idpref, perfil, login, senha, nome, cargo, rg, ind, oab, endereco, num, compl, cep, bairro, cidade, estado, cel, foneres, fonerec, email1, email2, secretaria, "SIM", ddlAcessor.SelectedValue, ddlCartorio.SelectedValue)
                            If xRet <> 0 Then
                                lblMsg.Text = "Usuário incluído com sucesso."
                                Dim objAuditoria As New CLSSCPE.Auditoria
                                Dim xMsg As String = "USUÁRIO CADASTROU NOVO USUÁRIO " & txtNome.Text.ToUpper
                                ' Records the action with the group ID, a message naming the new
                                ' user, and the acting user's ID.
                                objAuditoria.RegistrarAcaoEfetuada(idpref, xMsg, Convert.ToInt32(lblIDUsuario.Text))

                                'LIMPAR CAMPOS
                                txtNome.Text = ""
                                txtCargo.Text = ""
                                txtRG.Text = ""
                                txtOAB.Text = ""
                                txtEndereco.Text = ""
                                txtNum.Text = ""
                                txtComplemento.Text = ""
                                txtCEP.Text = ""
                                txtBairro.Text = ""
                                txtCidade.Text = ""
                                txtCelular.Text = ""
                                txtFoneRec.Text = ""
                                txtFoneRes.Text = ""
                                txtEmail1.Text = ""
                                txtEmail2.Text = ""
                                txtLogin.Text = ""
                                txtSenha.Text = ""

                                ' Rebinds the grid so the new user can appear, using whatever
                                ' search text is still in the box. The dropdowns keep their
                                ' selections.
                                PopulaDataGridUsuarios()
                            Else
                                lblMsg.Text = "O Usuário já existe."
                            End If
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
                lblMsg.Text = "Favor selecione o perfil."
            End If

        Else
            lblMsg.Text = "O campo OAB está inválido."
        End If
    End Sub

    Private Sub ImageButton2_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
        Response.Redirect("../Cadastros.aspx")
    End Sub

    Private Sub GridUsuarios_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridUsuarios.EditCommand
        Dim objCrip As New Criptografia
        ' Cell 0 holds the user ID. It goes into AlterarUsuario.aspx's query string only after
        ' passing through CriptografarURL.
        Response.Redirect("AlterarUsuario.aspx?idusuario=" & objCrip.CriptografarURL(e.Item.Cells(0).Text, "CHAVEURL"))
    End Sub

    Private Sub lkbPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkbPesquisar.Click
        PopulaDataGridUsuarios()
    End Sub

    Private Sub GridUsuarios_DeleteCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridUsuarios.DeleteCommand
        Dim objUsu As New Usuario
        ' The user ID comes from cell 0 of the clicked row. The grid is rebound afterward so the
        ' current list is shown.
        objUsu.InativarUsuario(Convert.ToInt32(e.Item.Cells(0).Text))
        lblMsg.Text = "O Usuário foi inativado com sucesso."
        PopulaDataGridUsuarios()
    End Sub

    Private Sub GridUsuarios_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridItemEventArgs) Handles GridUsuarios.ItemDataBound
        ' Header and footer rows have no delete link, so they are skipped.
        If Not e.Item.ItemType = ListItemType.Header And Not e.Item.ItemType = ListItemType.Footer Then
            Dim btnDelete As LinkButton = CType((e.Item.Cells(6).Controls(0)), LinkButton)
            ' The browser shows a confirm dialog before posting back; choosing cancel returns
            ' false and stops the deactivation. The name is encoded so quotes in it, such as in
            ' O'BRIEN, cannot break the script string.
            btnDelete.Attributes("onclick") = "javascript:return confirm('Tem certeza que deseja inativar o usuário : " & HttpUtility.JavaScriptStringEncode(Convert.ToString(DataBinder.Eval(e.Item.DataItem, "Nome"))) & "? Para ativar novamente altere o cadastro.')"
        End If
    End Sub

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnImprimir.Click
        Dim vScript As String
        ' The script is written straight into the response ahead of the page output. It opens the
        ' print page in a separate sized, scrollable window.
        vScript = "<script> window.open('ImprimirListaUsuario.aspx"
        vScript = vScript & "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        Response.Write(vScript)
    End Sub

    Protected Sub ddlPerfil_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlPerfil.SelectedIndexChanged
        ' Each matching profile puts its description in lblAviso. Any other value leaves the
        ' previous text unchanged.
        If ddlPerfil.SelectedValue = "Supervisor" Then
            lblAviso.Text = "Faz tudo (inclui, altera, consulta, recebe e despacha)"
        End If
        If ddlPerfil.SelectedValue = "Nível 1" Then
            lblAviso.Text = "Limitado (inclui, consulta, recebe e despacha)"
        End If
        If ddlPerfil.SelectedValue = "Nível 2" Then
            lblAviso.Text = "Limitado (consulta, recebe e despacha)"
        End If

    End Sub
End Class
