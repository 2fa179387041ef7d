' Registers lawyers (Advogado) for the Prefeitura linked to the logged-in user, lists them in a
' paged and searchable grid, and lets the user edit or inactivate them. On first load the page
' checks the session, copies the user id into lblIDUsuario and the "lk" query value into lbllk,
' adds input masks, hides grid columns and shows a total. Later postbacks read the user id from
' that label instead of the session, and most handlers turn it into IDPrefeitura through
' Prefeitura.PegaIDPrefeituraPorUsuario. Inserting, inactivating and searching all finish by
' calling PopulaDataGridAdvogado, so the grid always reflects the latest change.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.Mail
Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports CLSSCPE

Public Class CadAdvogado
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Protected WithEvents txtNome As System.Web.UI.WebControls.TextBox
    Protected WithEvents RequiredFieldValidator1 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents txtRG As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtOAB As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtEndereco As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtNum As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtComplemento As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtCEP As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtCidade As System.Web.UI.WebControls.TextBox
    Protected WithEvents ddlEstado As System.Web.UI.WebControls.DropDownList
    Protected WithEvents txtCelular As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtFoneRes As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtFoneRec As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtEmail As System.Web.UI.WebControls.TextBox
    Protected WithEvents ImageButton1 As System.Web.UI.WebControls.ImageButton
    Protected WithEvents ImageButton2 As System.Web.UI.WebControls.ImageButton
    Protected WithEvents lblMsg As System.Web.UI.WebControls.Label
    Protected WithEvents ValidationSummary1 As System.Web.UI.WebControls.ValidationSummary
    ''' <summary>
    ''' Holds the session user id from the first load; its Text survives postbacks in view state and
    ''' every later user lookup reads it from here.
    ''' </summary>
    Protected WithEvents lblIDUsuario As System.Web.UI.WebControls.Label
    Protected WithEvents GridAdvogados As System.Web.UI.WebControls.DataGrid
    Protected WithEvents txtBairro As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtCPF As System.Web.UI.WebControls.TextBox
    Protected WithEvents ddlUFOAB As System.Web.UI.WebControls.DropDownList
    Protected WithEvents lkbPesquisar As System.Web.UI.WebControls.LinkButton
    Protected WithEvents txtPesquisa As System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Keeps the "lk" query value that ImageButton2_Click uses to pick the page to return to.
    ''' </summary>
    Protected WithEvents lbllk As System.Web.UI.WebControls.Label
    Protected WithEvents btnImprimir As System.Web.UI.WebControls.ImageButton
    Protected WithEvents RequiredFieldValidator2 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents ddlPref As System.Web.UI.WebControls.DropDownList
    Protected WithEvents lblTotal As System.Web.UI.WebControls.Label

    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A postback with no "User" in session stops the response here, before any click or grid
        ' handler can run.
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        ' Setup runs only on the first request; masks, hidden columns and labels then persist
        ' through view state.
        If Not Page.IsPostBack Then
            If Not (Session.Item("User") Is Nothing) Then
                Me.lblIDUsuario.Text = Session("User")
                Me.lbllk.Text = Request.QueryString("lk")

                'trata a mascara dos campos
                txtCEP.Attributes.Add("OnKeyPress", "formatar(this, '#####-###')")
                txtCPF.Attributes.Add("OnKeyPress", "formatar(this, '###.###.###-##')")
                txtCelular.Attributes.Add("OnKeyPress", "formatar(this, '##-####-####')")
                txtFoneRes.Attributes.Add("OnKeyPress", "formatar(this, '##-####-####')")
                txtFoneRec.Attributes.Add("OnKeyPress", "formatar(this, '##-####-####')")

                Dim IDPrefeitura As Integer

                Dim oU As New Usuario

                ' The If is on one line, so the next line sits outside it and column 8 is hidden
                ' for every profile, while column 7 stays visible only for "Supervisor".
                If oU.PegaPerfilUsuario(Convert.ToInt32(Me.lblIDUsuario.Text)) <> "Supervisor" Then Me.GridAdvogados.Columns(7).Visible = False
                Me.GridAdvogados.Columns(8).Visible = False

                'mostra total de advogados cadastrados
                Dim oA As New Advogado
                Dim oPref As New Prefeitura

                IDPrefeitura = oPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(Me.lblIDUsuario.Text))
                ' FormatNumber with 0 decimals gives a whole number with the culture's group
                ' separator, e.g. 1234 becomes "1,234" or "1.234".
                Me.lblTotal.Text = FormatNumber(oA.PegaTotalAdvogadosCadastrados(IDPrefeitura), 0)

            Else
                ' Without Response.End, the emptied page carries on through its lifecycle after
                ' the message is written.
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")

                Exit Sub

            End If
        End If
    End Sub

    ''' <summary>
    ''' Binds the grid from the "TbAdvogadoJU" table, loading all lawyers when the search box is
    ''' empty and otherwise filtering by name.
    ''' </summary>
    Private Sub PopulaDataGridAdvogado()
        Try
            Dim oAdv As New Advogado
            Dim IDPrefeitura As Integer
            Dim DV As New DsAdvogadoJU
            Dim oP As New Prefeitura

            IDPrefeitura = oP.PegaIDPrefeituraPorUsuario(Convert.ToInt32(Me.lblIDUsuario.Text))

            If txtPesquisa.Text = "" Then
                DV = oAdv.ListarAdvogado(IDPrefeitura, 0)  'lista todos os advogados da prefeitura

            Else
                ' The hyphen-free text is written back into the box, so "SILVA-SOUZA" is searched
                ' and then shown as "SILVA SOUZA".
                txtPesquisa.Text = txtPesquisa.Text.Replace("-", " ")

                DV = oAdv.ListarAdvogadoPorFiltroNome(IDPrefeitura, txtPesquisa.Text)
            End If

            Me.GridAdvogados.DataSource = DV
            Me.GridAdvogados.DataMember = "TbAdvogadoJU"
            Me.GridAdvogados.DataBind()

        Catch ex As Exception
            ' A narrower search can leave the current page past the new page count; e.g. on page 3
            ' a filter giving one page fails, so the index resets to 0 and the bind is retried.
            ' The match is on this exact message text, so any other exception is rethrown.
            If ex.Message = "Invalid CurrentPageIndex value. It must be >= 0 and < the PageCount." Then
                Me.GridAdvogados.CurrentPageIndex = 0
                PopulaDataGridAdvogado()
            Else
                Throw
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Changes only the page index; the rebind reuses the search text, so paging stays inside the
    ''' filtered results.
    ''' </summary>
    Sub AlteraPagina(ByVal sender As Object, ByVal e As DataGridPageChangedEventArgs)
        GridAdvogados.CurrentPageIndex = e.NewPageIndex
        PopulaDataGridAdvogado()
    End Sub

    Private Sub ImageButton1_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton1.Click
        Dim oAdv As New Advogado
        Dim oP As New Prefeitura
        Dim IDPrefeitura As Integer

        IDPrefeitura = oP.PegaIDPrefeituraPorUsuario(Convert.ToInt32(Me.lblIDUsuario.Text))

        Dim Nome, Fone1, Fone2, Fone3, Cep, Bairro, Cidade, Estado, CPF, OAB, Endereco, Numero As String
        Dim Complemento, RG, Email As String

        Nome = Me.txtNome.Text.ToUpper
        RG = Me.txtRG.Text
        CPF = Me.txtCPF.Text
        ' The OAB is stored as number, hyphen and state, e.g. "123456" and "SP" become
        ' "123456-SP".
        OAB = Me.txtOAB.Text & "-" & Me.ddlUFOAB.SelectedValue
        Endereco = Me.txtEndereco.Text.ToUpper
        Numero = Me.txtNum.Text
        Complemento = Me.txtComplemento.Text
        Cep = Me.txtCEP.Text
        Bairro = Me.txtBairro.Text
        Cidade = Me.txtCidade.Text.ToUpper
        Estado = Me.ddlEstado.SelectedValue
        Fone1 = Me.txtCelular.Text
        Fone2 = Me.txtFoneRes.Text
        Fone3 = Me.txtFoneRec.Text
        Email = Me.txtEmail.Text.ToLower

        ' Only length is checked, on the raw text without the state suffix: six or more characters
        ' pass, digits or not.
        If Len(Me.txtOAB.Text) > 5 Then
            ' "SIM" marks the new record active, the same value GridAdvogados_EditCommand checks
            ' before allowing edits; a returned id of 0 is treated as a duplicate.
            Dim id As Integer = oAdv.IncluirAdvogado(IDPrefeitura, Nome, CPF, RG, OAB, Endereco, Numero, Complemento, Cep, Bairro, Cidade, Estado, Fone1, Fone2, Fone3, Email, "SIM", Me.ddlPref.SelectedValue)

            If id <> 0 Then
                Me.lblMsg.Text = "Advogado incluído com sucesso."

                Dim Aud As New Auditoria
                ' The name is read for the audit before the fields below are cleared.
                Aud.RegistrarAcaoEfetuada(IDPrefeitura, "USUÁRIO CADASTROU ADVOGADO " & Me.txtNome.Text.ToUpper, Convert.ToInt32(Me.lblIDUsuario.Text))

                ' Only text boxes are cleared; ddlEstado, ddlUFOAB and ddlPref keep their
                ' selections for the next entry.
                Me.txtNome.Text = ""
                Me.txtRG.Text = ""
                Me.txtCPF.Text = ""
                Me.txtOAB.Text = ""
                Me.txtEndereco.Text = ""
                Me.txtNum.Text = ""
                Me.txtComplemento.Text = ""
                Me.txtCEP.Text = ""
                Me.txtCidade.Text = ""
                Me.txtCelular.Text = ""
                Me.txtFoneRec.Text = ""
                Me.txtFoneRes.Text = ""
                Me.txtEmail.Text = ""
                Me.txtBairro.Text = ""
                PopulaDataGridAdvogado()
            Else
                Me.lblMsg.Text = "Advogado já existe."
            End If
        Else
            Me.lblMsg.Text = "O número da OAB está inválido (6 digitos)."
        End If

    End Sub

    Private Sub ImageButton2_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
        ' Values 1, 2 and 3 each map to a page; any other value leaves the user here.
        ' Response.Redirect ends the response, so later checks never run after a match.
        If Me.lbllk.Text = "1" Then
            Response.Redirect("../Cadastros.aspx")
        End If
        If Me.lbllk.Text = "2" Then
            Response.Redirect("../Processos/ProcAdmin.aspx")
        End If
        If Me.lbllk.Text = "3" Then
            Response.Redirect("../Processos/ProcJudicial.aspx")
        End If
    End Sub

    Private Sub GridAdvogados_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridAdvogados.EditCommand
        ' Cell 3 holds the active flag and cell 0 the id; only active lawyers can be edited.
        If e.Item.Cells(3).Text = "SIM" Then
            Dim oCrip As New Criptografia
            Dim URL As String

            ' The id is encrypted before it goes into the AlterarAdvogado.aspx query string.
            URL = oCrip.CriptografarURL(e.Item.Cells(0).Text, "CHAVE_CRIPTOGRAFIA_URL")
            Response.Redirect("AlterarAdvogado.aspx?idadvogado=" & URL)
        Else
            Me.lblMsg.Text = "O Advogado não pode ser alterado pois está inativo."
        End If
    End Sub

    Private Sub lkbPesquisar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkbPesquisar.Click
        PopulaDataGridAdvogado()
    End Sub

    Private Sub GridAdvogados_DeleteCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridAdvogados.DeleteCommand
        Dim idPref As Integer

        Dim oA As New Advogado
        ' Inactivates by the id in cell 0, then audits using the name in cell 1 and rebinds the
        ' grid.
        oA.InativarAdvogado(Convert.ToInt32(e.Item.Cells(0).Text))

        Dim oAu As Auditoria
        Dim oP As New Prefeitura
        idPref = oP.PegaIDPrefeituraPorUsuario(Convert.ToInt32(Me.lblIDUsuario.Text))

        oAu = New Auditoria
        oAu.RegistrarAcaoEfetuada(idPref, "USUÁRIO INATIVOU ADVOGADO: " & e.Item.Cells(1).Text, Convert.ToInt32(Me.lblIDUsuario.Text))

        PopulaDataGridAdvogado()
    End Sub

    Private Sub GridAdvogados_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridItemEventArgs) Handles GridAdvogados.ItemDataBound
        ' Header and footer rows have no delete button, so only data rows get the confirmation.
        If Not (e.Item.ItemType = ListItemType.Header) And Not (e.Item.ItemType = ListItemType.Footer) Then
            Dim DeleteButton As LinkButton
            DeleteButton = e.Item.Cells(8).Controls(0)
            ' The name is JavaScript-string-encoded so quotes in it cannot break the confirm text;
            ' cancelling the dialog returns false and stops the postback.
            DeleteButton.Attributes("onclick") = "javascript:return " & _
                "confirm('Tem certeza que deseja inativar o advogado : " & _
                HttpUtility.JavaScriptStringEncode(Convert.ToString(DataBinder.Eval(e.Item.DataItem, "Nome"))) & "?')"
        End If
    End Sub

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnImprimir.Click
        Dim script As String

        ' The script tag is written straight into the response ahead of the page markup, so the
        ' list opens in a fixed-size popup once the page reloads.
        script = "<script> window.open('ImprimirListaAdvogado.aspx"

        script = script & "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')</script>"

        Response.Write(script)
    End Sub

End Class
