' Code-behind for a page that registers parties for the logged-in user's prefeitura, lists them in
' a paged, searchable grid, and lets a user edit or inactivate them. On the first request,
' Page_Load checks the session and copies the user id into lblIDUsuario and the "lk" query value
' into lbllk. It then sets input masks, column and field visibility, and the total. Later handlers
' read those labels instead of the session, and each data call first resolves the prefeitura id
' from the stored user id. Page_Load does not bind the grid, so it stays empty until
' PopulaDataGridParte runs after a search, page change, insert or inactivation.
Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Class CadParte
    Inherits System.Web.UI.Page

#Region " Código gerado pelo Web Form Designer "

    'Esta chamada é exigida pelo Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Protected WithEvents txtNome As System.Web.UI.WebControls.TextBox
    Protected WithEvents RequiredFieldValidator1 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents txtRG As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtEndereco As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtNum As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtComplemento As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtCEP As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtCidade As System.Web.UI.WebControls.TextBox
    Protected WithEvents ddlEstado As System.Web.UI.WebControls.DropDownList
    Protected WithEvents txtFoneRes As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtFoneRec As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtEmail As System.Web.UI.WebControls.TextBox
    Protected WithEvents ImageButton1 As System.Web.UI.WebControls.ImageButton
    Protected WithEvents ImageButton2 As System.Web.UI.WebControls.ImageButton
    Protected WithEvents lblMsg As System.Web.UI.WebControls.Label
    Protected WithEvents ValidationSummary1 As System.Web.UI.WebControls.ValidationSummary
    ''' <summary>
    ''' Holds the session user id as text, and Label text survives postbacks in view state. Every
    ''' handler converts it back to an integer, so it must stay numeric.
    ''' </summary>
    Protected WithEvents lblIDUsuario As System.Web.UI.WebControls.Label
    Protected WithEvents GridPartes As System.Web.UI.WebControls.DataGrid
    Protected WithEvents txtBairro As System.Web.UI.WebControls.TextBox
    Protected WithEvents rbtFisica As System.Web.UI.WebControls.RadioButton
    Protected WithEvents rbtJuridica As System.Web.UI.WebControls.RadioButton
    Protected WithEvents txtCPF As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtCelular As System.Web.UI.WebControls.TextBox
    Protected WithEvents lkbPesquisar As System.Web.UI.WebControls.LinkButton
    Protected WithEvents txtPesquisa As System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Return code taken from the "lk" query value; ImageButton2_Click maps "1" to "4" onto pages
    ''' to go back to.
    ''' </summary>
    Protected WithEvents lbllk As System.Web.UI.WebControls.Label
    Protected WithEvents txtContato As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtObs As System.Web.UI.WebControls.TextBox
    Protected WithEvents btnImprimir As System.Web.UI.WebControls.ImageButton
    Protected WithEvents Label1 As System.Web.UI.WebControls.Label
    Protected WithEvents Label2 As System.Web.UI.WebControls.Label
    Protected WithEvents Label3 As System.Web.UI.WebControls.Label
    Protected WithEvents ddlPermite As System.Web.UI.WebControls.DropDownList
    Protected WithEvents TextBox1 As System.Web.UI.WebControls.TextBox
    Protected WithEvents TextBox2 As System.Web.UI.WebControls.TextBox
    Protected WithEvents lblTotal As System.Web.UI.WebControls.Label

    'OBSERVAÇÃO: a declaração de espaço reservado a seguir é exigida pelo Web Form Designer.
    'Não a exclua ou mova.
    Private designerPlaceholderDeclaration As System.Object

    'OBSERVAÇÃO: a função a seguir é exigida pelo Web Form Designer
    'Não modifique-a usando o editor de códigos.
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: O Web Form Designer requer esta chamada de método
        'Não a modifique usando o editor de códigos.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Catches a postback made after the session ended. The controls are dropped and
        ' Response.End stops the request, so no event handler runs against a missing user id.
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If

        ' Introduzir aqui o código de usuário para inicializar a página

        If Not IsPostBack Then
            If Session("User") IsNot Nothing Then
                Me.lblIDUsuario.Text = CStr(Session("User"))

                ' Set only on the first request, so the value from the original query string is
                ' the one used for navigation.
                Me.lbllk.Text = Server.HtmlEncode(Request.QueryString("lk"))

                ' Attaches the client-side formatar mask to each field's key presses; '#' marks a
                ' digit position in the pattern.
                txtCEP.Attributes.Add("OnKeyPress", "formatar(this, '#####-###')")
                txtCelular.Attributes.Add("OnKeyPress", "formatar(this, '##-####-####')")
                txtFoneRes.Attributes.Add("OnKeyPress", "formatar(this, '##-####-####')")
                txtFoneRec.Attributes.Add("OnKeyPress", "formatar(this, '##-####-####')")
                ' The CPF mask follows whichever radio button is checked when the page is first
                ' rendered. The CheckedChanged handlers switch it on later postbacks.
                If rbtFisica.Checked = True Then
                    txtCPF.Attributes.Add("OnKeyPress", "formatar(this, '###.###.###-##')")
                Else
                    txtCPF.Attributes.Add("OnKeyPress", "formatar(this, '##.###.###/####-##')")
                End If

                Dim clsUsuario As New CLSSCPE.Usuario
                Dim usuNivel As String = clsUsuario.PegaPerfilUsuario(Convert.ToInt32(Me.lblIDUsuario.Text))
                ' For the "Nível 2" profile, grid columns 5 and 6 are hidden. Column 6 holds the
                ' inactivate link that GridPartes_ItemDataBound reads.
                If usuNivel = "Nível 2" Then
                    Me.GridPartes.Columns(5).Visible = False
                    Me.GridPartes.Columns(6).Visible = False
                End If

                'Pega o ID da prefeitura logada
                Dim clsPref As New CLSSCPE.Prefeitura
                Dim idPref As Integer = clsPref.PegaIDPrefeituraPorUsuario(CInt(Me.lblIDUsuario.Text))
                ' The extra ddlPermite, TextBox1 and TextBox2 inputs and their labels are shown
                ' only when the prefeitura id is 17 or 1. ImageButton1_Click still sends their
                ' values for any prefeitura.
                If idPref = 17 Or idPref = 1 Then
                    Me.Label1.Visible = True
                    Me.Label2.Visible = True
                    Me.Label3.Visible = True
                    Me.ddlPermite.Visible = True
                    Me.TextBox1.Visible = True
                    Me.TextBox2.Visible = True
                Else
                    Me.Label1.Visible = False
                    Me.Label2.Visible = False
                    Me.Label3.Visible = False
                    Me.ddlPermite.Visible = False
                    Me.TextBox1.Visible = False
                    Me.TextBox2.Visible = False
                End If
                Dim clsParte As New CLSSCPE.Parte
                ' FormatNumber with 0 decimals uses the current culture's digit grouping, so a
                ' total of 12345 shows as "12,345" under an English culture.
                Me.lblTotal.Text = FormatNumber(clsParte.PegaTotalParte(idPref), 0)
            Else
                ' Unlike the postback branch, this path writes the message without Response.End,
                ' so the rest of the page lifecycle continues.
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Loads the prefeitura's parties, all of them or those matching txtPesquisa, and binds them to
    ''' GridPartes through the "TbParteJU" table. This runs after every action that changes the list
    ''' or the page.
    ''' </summary>
    Private Sub PopulaDataGridParte()

        Try
            Dim clsParte As New CLSSCPE.Parte
            Dim clsDS As New CLSSCPE.DsParteJU
            Dim clsPref As New CLSSCPE.Prefeitura
            Dim idPref As Integer = clsPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(Me.lblIDUsuario.Text))
            If Me.txtPesquisa.Text = "" Then
                ' An empty search box lists everything, with 0 as the second argument to
                ' ListarParte.
                clsDS = clsParte.ListarParte(idPref, 0)
            Else
                ' Hyphens become spaces and are written back into the box, so "123-45" is
                ' searched, and then shown, as "123 45".
                Me.txtPesquisa.Text = Me.txtPesquisa.Text.Replace("-", " ")
                clsDS = clsParte.ListarPartePorFiltro(idPref, Me.txtPesquisa.Text)
            End If
            Me.GridPartes.DataSource = clsDS
            Me.GridPartes.DataMember = "TbParteJU"

            Me.GridPartes.DataBind()
        Catch ex As Exception
            ' A smaller result set can leave CurrentPageIndex past the last page; for example,
            ' page 3 is invalid when the filter leaves one page. Only that exact message is
            ' matched: the index resets to 0 and the grid is rebound once more. Any other error is
            ' rethrown.
            If ex.Message = "Invalid CurrentPageIndex value. It must be >= 0 and < the PageCount." Then
                Me.GridPartes.CurrentPageIndex = 0
                PopulaDataGridParte()
            Else
                Throw
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Stores the requested page index before rebinding, because the DataGrid only renders the rows
    ''' of CurrentPageIndex.
    ''' </summary>
    Sub AlteraPagina(ByVal sender As Object, _
                ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs)
        Me.GridPartes.CurrentPageIndex = e.NewPageIndex
        PopulaDataGridParte()
    End Sub

    ''' <summary>
    ''' Builds a new party from the form. Names, addresses and notes are upper-cased and e-mail is
    ''' lower-cased before IncluirParte is called with "SIM" as a fixed argument. A returned id of 0
    ''' is reported as a duplicate.
    ''' </summary>
    Private Sub ImageButton1_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton1.Click
        Dim clsParte As New CLSSCPE.Parte
        Dim clsPref As New CLSSCPE.Prefeitura
        Dim clsValidar As CLSSCPE.Validar
        Dim strBairro As String
        Dim strCEP As String
        Dim strCPF As String
        Dim strCidade As String
        Dim strEmail As String
        Dim strEstado As String
        Dim strCelular As String
        Dim strFone As String
        Dim strFoneRec As String
        Dim strComplemento As String
        Dim strEndereco As String
        Dim strNome As String
        Dim strContato As String
        Dim strRG, nomeTipoPessoa As String
        Dim strNumEndeco As String
        Dim strObs As String
        Dim idPref As Integer = clsPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(Me.lblIDUsuario.Text))
        Dim idParte As Integer


        ' Any state other than rbtFisica checked, including neither radio checked, is saved as
        ' "JURÍDICA".
        If Me.rbtFisica.Checked = True Then
            nomeTipoPessoa = "FÍSICA"
        Else
            nomeTipoPessoa = "JURÍDICA"
        End If

        strNome = Me.txtNome.Text.ToUpper
        strContato = Me.txtContato.Text.ToUpper
        strRG = Me.txtRG.Text
        strCPF = Me.txtCPF.Text
        strEndereco = Me.txtEndereco.Text.ToUpper
        strNumEndeco = Me.txtNum.Text
        strComplemento = Me.txtComplemento.Text
        strCEP = Me.txtCEP.Text
        strBairro = Me.txtBairro.Text.ToUpper
        strCidade = Me.txtCidade.Text.ToUpper
        strEstado = Me.ddlEstado.SelectedValue
        strCelular = Me.txtCelular.Text
        strFone = Me.txtFoneRes.Text
        strFoneRec = Me.txtFoneRec.Text
        strEmail = Me.txtEmail.Text.ToLower
        strObs = Me.txtObs.Text.ToUpper
        clsValidar = New CLSSCPE.Validar

        idParte = clsParte.IncluirParte(idPref, nomeTipoPessoa, strNome, strContato, strRG, _
                                        strCPF, strEndereco, strNumEndeco, strComplemento, _
                                        strCEP, strBairro, strCidade, strEstado, strCelular, _
                                        strFone, strFoneRec, strEmail, "SIM", strObs, Me.ddlPermite.SelectedValue, Me.TextBox1.Text, Me.TextBox2.Text)

        'AQUI SERÁ INICIADO AS CLASSES QUE RETORNARÃO O ERRO OU A SUA DEVIDA CONFIRMAÇÃO
        If idParte <> 0 Then
            Me.lblMsg.Text = "Parte incluída com sucesso."
            'HABILITAR A CLASSE AUDITORIA
            Dim clsAuditoria As New CLSSCPE.Auditoria

            ' The audit entry reads txtNome before the fields are cleared below; reversing the
            ' order would log an empty name.
            clsAuditoria.RegistrarAcaoEfetuada(idPref, "USUÁRIO CADASTROU PARTE " & Me.txtNome.Text.ToUpper, Convert.ToInt32(Me.lblIDUsuario.Text))

            ' Clears the text inputs for the next entry. ddlEstado, ddlPermite, the radio buttons
            ' and txtPesquisa keep their values, so the refreshed grid keeps the current filter.
            Me.txtNome.Text = ""
            Me.txtContato.Text = ""
            Me.txtRG.Text = ""
            Me.txtCPF.Text = ""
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
            Me.txtObs.Text = ""
            Me.TextBox1.Text = ""
            Me.TextBox2.Text = ""
            PopulaDataGridParte()
        Else
            Me.lblMsg.Text = "A Parte já existe."

        End If
    End Sub

    Private Sub ImageButton2_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
        ' Response.Redirect ends the request by default, so at most one branch takes effect. Any
        ' value other than "1" to "4" leaves the user on this page.
        If Me.lbllk.Text = "1" Then
            Response.Redirect("../Cadastros.aspx")
        End If
        If Me.lbllk.Text = "2" Then
            Response.Redirect("../Processos/ProcAdmin.aspx")
        End If
        If Me.lbllk.Text = "3" Then
            Response.Redirect("../Processos/ProcJudicial.aspx")
        End If
        If Me.lbllk.Text = "4" Then
            Response.Redirect("../Processos/Correspondenc.aspx")
        End If
    End Sub

    Private Sub GridPartes_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridPartes.EditCommand
        Dim clsCripto As New CLSSCPE.Criptografia
        ' Both the user id and the party id from cell 0 are passed through CriptografarURL before
        ' going into the query string of AlterarParte.aspx.
        Response.Redirect("AlterarParte.aspx?iduser=" + clsCripto.CriptografarURL(Me.lblIDUsuario.Text, "XXXXXXXX") & "&idparte=" & clsCripto.CriptografarURL(e.Item.Cells(0).Text, "XXXXXXXX"))
    End Sub

    Private Sub GridPartes_DeleteCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridPartes.DeleteCommand
        Dim clsParte As New CLSSCPE.Parte
        ' Cell 0 of the row is taken to hold the numeric party id; a non-numeric value makes
        ' Convert.ToInt32 throw.
        clsParte.InativarParte(Convert.ToInt32(e.Item.Cells(0).Text))
        Me.lblMsg.Text = "A Parte foi inativada com sucesso."
        PopulaDataGridParte()
    End Sub

    Private Sub GridPartes_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridItemEventArgs) Handles GridPartes.ItemDataBound
        ' Header and footer rows have no data item and no link in cell 6, so only item rows get
        ' the confirmation.
        If Not e.Item.ItemType = ListItemType.Header And _
         Not e.Item.ItemType = ListItemType.Footer Then
            Dim l As LinkButton = e.Item.Cells(6).Controls(0)
            ' Backslashes are escaped before quotes so the name can sit inside the JavaScript
            ' string literal. If quotes were escaped first, the added backslash would be doubled;
            ' in this order, O'Neil becomes O\'Neil.
            Dim nomeParte As String = Convert.ToString(DataBinder.Eval(e.Item.DataItem, "Nome")).Replace("\", "\\").Replace("'", "\'")
            ' If the user cancels the confirm dialog, onclick returns false and the inactivate
            ' postback is not sent.
            l.Attributes("onclick") = "javascript:return " & _
            "confirm('Tem certeza que deseja inativar a parte : " & _
            nomeParte & "?')"
        End If
    End Sub

    ''' <summary>
    ''' The search runs with whatever is in txtPesquisa; an empty box lists all parties.
    ''' </summary>
    Private Sub lkbPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkbPesquisar.Click
        PopulaDataGridParte()
    End Sub

    Private Sub rbtFisica_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtFisica.CheckedChanged
        ' Unchecks the other option and switches txtCPF to the 11-digit mask pattern.
        rbtJuridica.Checked = False
        txtCPF.Attributes.Add("OnKeyPress", "formatar(this, '###.###.###-##')")
    End Sub

    Private Sub rbtJuridica_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtJuridica.CheckedChanged
        ' Unchecks the other option and switches txtCPF to the 14-digit mask pattern.
        rbtFisica.Checked = False
        txtCPF.Attributes.Add("OnKeyPress", "formatar(this, '##.###.###/####-##')")
    End Sub

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnImprimir.Click
        ' Writes a script block straight into the response, so the browser opens the print list in
        ' a fixed-size popup window after the postback.
        Dim strjavaScript As String = "<script> window.open('ImprimirListaParte.aspx"
        strjavaScript += "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        Response.Write(strjavaScript)
    End Sub
End Class
