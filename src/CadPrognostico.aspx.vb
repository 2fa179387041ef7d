Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Class CadPrognostico
    Inherits System.Web.UI.Page

#Region "Carrega Formulário"

    ''' <summary>
    ''' On a postback with no session user, the page is cleared and only the expiry message is sent.
    ''' On the first load it records the user and the lk query value in labels, hides two grid
    ''' columns for non-supervisors, finds the user's prefeitura and fills the grid. Later handlers
    ''' read these label values on postbacks instead of querying again.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Response.End stops the request here, so no click or paging handler runs without a
        ' logged-in user.
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If Not IsPostBack Then
            If Not Session("User") Is Nothing Then
                Me.lblIDUsuario.Text = CStr(Session("User"))
                Me.lbllk.Text = Request.QueryString("lk")
                Dim prefeitura As CLSSCPE.Prefeitura
                Dim usuario As New CLSSCPE.Usuario
                ' Any profile other than exactly "Supervisor" loses grid columns 2 and 3.
                If usuario.PegaPerfilUsuario(Convert.ToInt32(Me.lblIDUsuario.Text)) <> "Supervisor" Then
                    Me.GridPrognostico.Columns(2).Visible = False
                    Me.GridPrognostico.Columns(3).Visible = False
                End If
                prefeitura = New CLSSCPE.Prefeitura
                ' The grid fill and the insert both read lblIDPrefeitura, so it must be set before
                ' PopulaDataGridPrognostico runs.
                Me.lblIDPrefeitura.Text = CStr(prefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(Me.lblIDUsuario.Text)))
                PopulaDataGridPrognostico()
            Else
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
                Exit Sub
            End If
        End If
    End Sub

    Private Sub PopulaDataGridPrognostico()
        Try
            Dim processo As New CLSSCPE.ProcessoJudicial
            Dim ds As New CLSSCPE.DsPrognostico
            ' The total shown below counts every returned row, not just the rows on the current
            ' page.
            ds = processo.ListarPrognostico(CInt(Me.lblIDPrefeitura.Text), 0)
            With Me.GridPrognostico
                .DataSource = ds
                .DataMember = "TbPrognostico"
                .DataBind()
            End With
            Me.lblTotal.Text = "Total de Prognosticos: " & ds.TbPrognostico.Count.ToString
        Catch ex As Exception
            ' If the stored page index is now past the last page (for example index 2 when the
            ' rows fit in two pages), binding throws. The index is reset to 0 and the grid is
            ' bound again. The match depends on this exact English message text.
            If ex.Message = "Invalid CurrentPageIndex value. It must be >= 0 and < the PageCount." Then
                Me.GridPrognostico.CurrentPageIndex = 0
                PopulaDataGridPrognostico()
            Else
                Throw
            End If
        End Try
    End Sub

#End Region

#Region "PageIndexChanged Datagrid Pessoa"
    Sub AlteraPagina(ByVal sender As Object, ByVal e As DataGridPageChangedEventArgs)
        ' DataGrid paging only changes the index, so the grid must be bound again to show the new
        ' page.
        Me.GridPrognostico.CurrentPageIndex = e.NewPageIndex
        PopulaDataGridPrognostico()
    End Sub
#End Region

#Region "Botões"

    Protected Sub ImageButton1_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton1.Click
        Dim processo As New CLSSCPE.ProcessoJudicial
        ' A result above 0 counts as success; any other value is reported as a duplicate. Only a
        ' success is audited, with the text uppercased.
        If processo.IncluirPrognostico(CInt(Me.lblIDPrefeitura.Text), Me.txtPrognostico.Text) > 0 Then
            Me.lblMsg.Text = "O Prognostico foi incluso com sucesso."
            Dim Auditoria As New CLSSCPE.Auditoria
            Auditoria.RegistrarAcaoEfetuada(CInt(Me.lblIDPrefeitura.Text), "USUÁRIO CADASTROU PROGNOSTICO: " & Me.txtPrognostico.Text.ToUpper, Convert.ToInt32(Me.lblIDUsuario.Text))
            PopulaDataGridPrognostico()
        Else
            Me.lblMsg.Text = "O Prognostico informado já existe."
        End If
    End Sub

    Protected Sub ImageButton2_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
        ' The lk value saved on first load chooses the return page. "1" returns to Cadastros and
        ' "3" to ProcJudicial; any other value keeps the user here.
        If Me.lbllk.Text = "1" Then
            Response.Redirect("../Cadastros.aspx")
        End If
        If Me.lbllk.Text = "3" Then
            Response.Redirect("../Processos/ProcJudicial.aspx")
        End If
    End Sub

#End Region

End Class
