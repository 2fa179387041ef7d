Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Class CadRito
    Inherits System.Web.UI.Page

#Region "Carrega Formulário"

    ''' <summary>
    ''' Follows the same flow as the prognostico page: expired sessions are cut off, and the first
    ''' load stores the user, lk and prefeitura in labels that later postbacks read.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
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
                If usuario.PegaPerfilUsuario(Convert.ToInt32(Me.lblIDUsuario.Text)) <> "Supervisor" Then
                    ' Column 3 is the delete column that ItemDataBound still wires up, even when
                    ' it is hidden here.
                    Me.GridRito.Columns(2).Visible = False
                    Me.GridRito.Columns(3).Visible = False
                End If
                prefeitura = New CLSSCPE.Prefeitura
                Me.lblIDPrefeitura.Text = CStr(prefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(Me.lblIDUsuario.Text)))
                PopulaDataGridRito()
            Else
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
                Exit Sub
            End If
        End If
    End Sub

    Private Sub PopulaDataGridRito()
        Try
            Dim processo As New CLSSCPE.ProcessoJudicial
            Dim ds As New CLSSCPE.DsRito
            ' A page index left past the end after a delete is caught below, reset to 0, and the
            ' grid is bound again.
            ds = processo.ListarRito(CInt(Me.lblIDPrefeitura.Text), 0)
            With Me.GridRito
                .DataSource = ds
                .DataMember = "TbRito"
                .DataBind()
            End With
            Me.lblTotal.Text = "Total de Ritos: " & ds.TbRito.Count.ToString
        Catch ex As Exception
            If ex.Message = "Invalid CurrentPageIndex value. It must be >= 0 and < the PageCount." Then
                Me.GridRito.CurrentPageIndex = 0
                PopulaDataGridRito()
            Else
                Throw
            End If
        End Try
    End Sub

#End Region

#Region "PageIndexChanged Datagrid Pessoa"
    Sub AlteraPagina(ByVal sender As Object, ByVal e As DataGridPageChangedEventArgs)
        Me.GridRito.CurrentPageIndex = e.NewPageIndex
        PopulaDataGridRito()
    End Sub
#End Region

#Region "Botões"

    Protected Sub ImageButton1_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton1.Click
        Dim processo As New CLSSCPE.ProcessoJudicial
        ' Only a positive result is treated as success and audited; anything else is shown as a
        ' duplicate rito.
        If processo.IncluirRito(CInt(Me.lblIDPrefeitura.Text), Me.txtRito.Text) > 0 Then
            Me.lblMsg.Text = "O Rito foi incluso com sucesso."
            Dim Auditoria As New CLSSCPE.Auditoria
            Auditoria.RegistrarAcaoEfetuada(CInt(Me.lblIDPrefeitura.Text), "USUÁRIO CADASTROU RITO: " & Me.txtRito.Text.ToUpper, Convert.ToInt32(Me.lblIDUsuario.Text))
            PopulaDataGridRito()
        Else
            Me.lblMsg.Text = "O Rito informado já existe."
        End If
    End Sub

    Protected Sub ImageButton2_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
        ' Each Response.Redirect ends the response, so at most one redirect takes effect.
        If Me.lbllk.Text = "1" Then
            Response.Redirect("../Cadastros.aspx")
        End If
        If Me.lbllk.Text = "3" Then
            Response.Redirect("../Processos/ProcJudicial.aspx")
        End If
    End Sub

#End Region

#Region "Itens Datagrid"

    ''' <summary>
    ''' Cell 0 of the clicked row holds the rito id. After the delete, the grid is bound again, and
    ''' removing the last row of the last page is recovered by the page-index reset.
    ''' </summary>
    Private Sub GridRito_DeleteCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridRito.DeleteCommand
        Dim processo As New CLSSCPE.ProcessoJudicial
        processo.ExcluirRito(CInt(e.Item.Cells(0).Text))
        Me.lblMsg.Text = "O Rito foi Excluído com sucesso."
        PopulaDataGridRito()
    End Sub

    Private Sub GridRito_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridRito.EditCommand
        Dim objcriptografia As New CLSSCPE.Criptografia
        ' The id from cell 0 and the name from cell 1 are each passed through CriptografarURL with
        ' the same key before going into the AlterarRito.aspx query string.
        Response.Redirect("AlterarRito.aspx?idrito=" & objcriptografia.CriptografarURL(e.Item.Cells(0).Text, "XXXXXXXX") & "&rito=" & objcriptografia.CriptografarURL(e.Item.Cells(1).Text, "XXXXXXXX"))
    End Sub

    Private Sub GridRito_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridItemEventArgs) Handles GridRito.ItemDataBound
        ' Header and footer rows have no delete button, so they are skipped.
        If e.Item.ItemType <> ListItemType.Header And e.Item.ItemType <> ListItemType.Footer Then
            Dim db As LinkButton = CType(e.Item.Cells(3).Controls(0), LinkButton)
            ' The confirm's return value decides the click: false cancels the postback, so
            ' DeleteCommand never fires. JavaScriptStringEncode escapes quotes in the rito name,
            ' for example O'Brien becomes O\'Brien, so the quoted script string stays valid.
            db.Attributes("onclick") = CStr("javascript:return confirm('Tem certeza que deseja excluir o Rito : " & System.Web.HttpUtility.JavaScriptStringEncode(Convert.ToString(DataBinder.Eval(e.Item.DataItem, "Rito"))) & "?')")
        End If
    End Sub

#End Region

End Class
