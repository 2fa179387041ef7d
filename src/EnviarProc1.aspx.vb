' Lists the items the logged-in user can dispatch, either administrative processes or
' correspondence depending on the dropdown, in one DataGrid, and handles the grid's row commands.
' Page_Load copies the session user into lblIDUsuario, and every later handler reads the user id
' back from that label. PopulaDataGrid rebuilds the grid from scratch on every call, so it runs
' after paging, searching, changing the dropdown and dispatching. The row handlers read the
' process id from cell 0 and the APENSO marker from cell 5, then check state before they redirect,
' open a window or record a dispatch.
Imports CLSSCPE
Imports System.Data.SqlClient
Imports System.Web.UI.Page
Imports System.Web.UI.WebControls.DataGrid
Imports System.Web.UI.WebControls.DataGridColumn
Imports System.Web.UI.WebControls

Public Class EnviarProc1
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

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
        ' On a postback with no session user, Response.End stops the request before any event
        ' handler can run.
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        ' Only the first request fills the label, the grid and the date; postbacks rely on the
        ' label keeping its text.
        If Not Page.IsPostBack Then
            If Session("User") IsNot Nothing Then
                Me.lblIDUsuario.Text = Session("User")
                PopulaDataGrid()
                Me.lblData.Text = Now().ToString()
            Else
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
                ' Exit Sub leaves only Page_Load, so the emptied page still renders and shows just
                ' the message.
                Exit Sub
            End If

        End If
    End Sub
    Private Sub PopulaDataGrid()
        Try
            Dim dsFiltroProc As New CLSSCPE.ProcessoAdministrativo
            Dim Correspondencia As New CLSSCPE.Correspondencia
            Dim dsProcessoAJU As New DsProcessoAJU
            Dim dskCorresp As New DsCorrespondenciaJU
            Dim idusuario As Int32

            ' Convert.ToInt32 throws if the label is empty or not numeric, so this depends on
            ' Page_Load having filled it.
            idusuario = Convert.ToInt32(Me.lblIDUsuario.Text)
            Dim QtdeReg As Integer
            ' The dropdown value is matched by its exact text; any other value binds nothing and
            ' leaves the grid as it was.
            If Me.ddlProcessos.SelectedValue = "PROCESSO ADMINISTRATIVO" Then

                ' The correspondence branch hides only columns 7 and 8, so column 6 stays visible
                ' after switching.
                Me.GridAdmin.Columns(6).Visible = True
                Me.GridAdmin.Columns(7).Visible = True
                Me.GridAdmin.Columns(8).Visible = True
                ' An empty number lists all of the user's processes; otherwise the list is
                ' filtered by that number.
                If Me.txtNumero.Text = "" Then

                    dsProcessoAJU = dsFiltroProc.ListarProcessoAdminPorUsuarioEnviar1(idusuario)
                Else

                    dsProcessoAJU = dsFiltroProc.ListarProcessoAdminPorUsuarioEnviarPorNumero1(idusuario, Me.txtNumero.Text)
                End If
                ' PageSize is the row count plus one, capped at 500. For example, 12 rows give a
                ' PageSize of 13 and one page, 500 rows give 500 and one page, and 501 rows give
                ' 500 and two pages. Zero rows give a PageSize of 1.
                QtdeReg = dsProcessoAJU.TbProcessoAJU.Count + 1
                If QtdeReg > 500 Then
                    QtdeReg = 500
                End If
                Me.GridAdmin.PageSize = QtdeReg

                Me.GridAdmin.DataSource = dsProcessoAJU
                Me.GridAdmin.DataMember = "TbProcessoAJU"
                Me.GridAdmin.DataBind()
            End If

            If Me.ddlProcessos.SelectedValue = "CORRESPONDÊNCIAS" Then

                Me.GridAdmin.Columns(7).Visible = False
                Me.GridAdmin.Columns(8).Visible = False
                ' The correspondence list ignores txtNumero and always lists every item for the
                ' user.
                dskCorresp = Correspondencia.ListarCorrespondenciaPorUsuarioEnvio(idusuario)
                QtdeReg = dskCorresp.TbCorrespondenciaJU.Count + 1
                If QtdeReg > 500 Then
                    QtdeReg = 500
                End If
                Me.GridAdmin.PageSize = QtdeReg
                Me.GridAdmin.DataSource = dskCorresp
                Me.GridAdmin.DataMember = "TbCorrespondenciaJU"
                Me.GridAdmin.DataBind()
            End If

        Catch ex As Exception
            ' A new filter can leave CurrentPageIndex past the new PageCount. This message is
            ' matched by its exact text, the index is reset to 0 and the grid is bound again. Any
            ' other exception is thrown again.
            If ex.Message = "Invalid CurrentPageIndex value. It must be >= 0 and < the PageCount." Then
                ' Page 0 always exists, so the retried call cannot hit this message again.
                Me.GridAdmin.CurrentPageIndex = 0
                PopulaDataGrid()
            Else
                ' The bare Throw rethrows the exception and keeps its original stack trace.
                Throw
            End If

        End Try

    End Sub

    ''' <summary>
    ''' The new index must be set before rebinding, because PopulaDataGrid reloads the data and does
    ''' not keep the old source.
    ''' </summary>
    Public Sub AlteraPagina(ByVal sender As Object, ByVal e As DataGridPageChangedEventArgs)
        Me.GridAdmin.CurrentPageIndex = e.NewPageIndex
        PopulaDataGrid()
    End Sub

    Private Sub lkbPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkbPesquisar.Click
        ' An empty box only shows a message. The unfiltered list comes back through paging or a
        ' dropdown change.
        If Me.txtNumero.Text <> "" Then
            PopulaDataGrid()
        Else
            Me.lblMsg.Text = "Favor digite o número."
        End If
    End Sub

    Private Sub ImageButton2_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
        Response.Redirect("../MeusDados.aspx")
    End Sub

    Private Sub GridAdmin_UpdateCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridAdmin.UpdateCommand
        ' For processes only, a script tag is written straight into the response output. It opens
        ' the progress page in a popup, passing the process id and user id through
        ' CriptografarURL.
        If Me.ddlProcessos.SelectedValue = "PROCESSO ADMINISTRATIVO" Then

            Dim objCir As New CLSSCPE.Criptografia
            Dim linkExibir As String
            linkExibir = "<script> window.open('../Consultas/AndamentoAdmin.aspx?idprocesso=" & objCir.CriptografarURL(e.Item.Cells(0).Text, "CHAVE_CRIPTOGRAFIA_URL")
            linkExibir = linkExibir & "&iduser=" & objCir.CriptografarURL(Me.lblIDUsuario.Text, "CHAVE_CRIPTOGRAFIA_URL")
            linkExibir = linkExibir & "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')" & "</script>"
            Response.Write(linkExibir)
        End If
    End Sub

    Private Sub GridAdmin_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridAdmin.EditCommand
        ' A process goes to the dispatch page only if it is not attached to another process
        ' (APENSO), not in the cartório, and not already sent by this user. Each failed check
        ' leaves a message and stays on the page.
        If Me.ddlProcessos.SelectedValue = "PROCESSO ADMINISTRATIVO" Then


            If e.Item.Cells(5).Text <> "APENSO" Then
                Dim Cartorio As New Cartorio
                If Cartorio.VerificaSeProcessoEstaNoCartorio(Convert.ToInt32(e.Item.Cells(0).Text)) = False Then
                    Dim objProcessoAdmin As New ProcessoAdministrativo
                    If objProcessoAdmin.VerificaSeProcessoAdminJaFoiEnviado(Convert.ToInt32(e.Item.Cells(0).Text), Convert.ToInt32(Me.lblIDUsuario.Text)) = False Then

                        ' receberpor is passed through the same encoding as the ids, with the
                        ' fixed value "0".
                        Dim receberpor As String = "0"
                        Dim objCriptografia As New CLSSCPE.Criptografia
                        ' Response.Redirect ends the response, so nothing after it runs.
                        Response.Redirect("../Processos/RemessaProcAdmin.aspx?iduser=" + objCriptografia.CriptografarURL(Me.lblIDUsuario.Text, "CHAVE_CRIPTOGRAFIA_URL") + "&idprocesso=" + objCriptografia.CriptografarURL(e.Item.Cells(0).Text, "CHAVE_CRIPTOGRAFIA_URL") + "&lk=6&receberpor=" & objCriptografia.CriptografarURL(receberpor, "CHAVE_CRIPTOGRAFIA_URL"))
                    Else
                        Me.lblMsg.Text = "Este processo já foi despachado, aguardando recebimento."

                    End If
                Else
                    Me.lblMsg.Text = "Este processo está no cartório ou aguardando recebimento."
                End If
            Else
                Me.lblMsg.Text = "ATENÇÃO: Não é possível despachar o Processo Apenso, despache o Principal."
            End If
        End If

        If Me.ddlProcessos.SelectedValue = "CORRESPONDÊNCIAS" Then
            Dim objCorresp As New CLSSCPE.Criptografia
            ' Correspondence rows take their id from cell 1, not cell 0 as process rows do.
            Response.Redirect("../Processos/RemessaCorresp.aspx?iduser=" + objCorresp.CriptografarURL(Me.lblIDUsuario.Text, "CHAVE_CRIPTOGRAFIA_URL") + "&idprocesso=" + objCorresp.CriptografarURL(e.Item.Cells(1).Text, "CHAVE_CRIPTOGRAFIA_URL") + "&lk=6")
        End If
    End Sub

    Private Sub GridAdmin_DeleteCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridAdmin.DeleteCommand
        ' This dispatches a process to the cartório. Checks run in order: not APENSO, not already
        ' in the cartório, not pending receipt by another user.
        If e.Item.Cells(5).Text <> "APENSO" Then

            Dim Cartorio As New Cartorio
            If Cartorio.VerificaSeProcessoEstaNoCartorio(Convert.ToInt32(e.Item.Cells(0).Text)) = False Then
                If Cartorio.VerificaSeProcessoFoiEnviadoParaUsuarioEEstaPendenteRecebimento(Convert.ToInt32(e.Item.Cells(0).Text)) = False Then
                    Dim IdProcesso As Integer = Convert.ToInt32(e.Item.Cells(0).Text)
                    Dim idremessante As Integer = Convert.ToInt32(Me.lblIDUsuario.Text)

                    ' The dispatch is saved before the audit entry. If the audit step throws, the
                    ' dispatch stays recorded and the page message is not shown.
                    Cartorio.IncluirRemessaCartorarios(IdProcesso, idremessante)
                    Me.lblMsg.Text = "Processo despachado para o cartório, aguardando o recebimento."

                    Dim auditoria As New Auditoria
                    Dim idprefeitura As Integer
                    Dim clsprefeitura As New Prefeitura
                    ' The audit entry is keyed by the prefeitura found from the dispatching user's
                    ' id.
                    idprefeitura = clsprefeitura.PegaIDPrefeituraPorUsuario(idremessante)
                    auditoria.RegistrarAcaoEfetuada(idprefeitura, "USUÁRIO DESPACHOU PROCESSO PARA O CARTÓRIO", idremessante)
                    ' Rebinding refreshes the list so it reflects the new dispatch state.
                    PopulaDataGrid()
                Else
                    Me.lblMsg.Text = "ATENÇÃO: Não é possível despachar o Processo para o Cartório, pois este foi despachado para outro usuário e está pendente de recebimento."
                End If
            Else

                Me.lblMsg.Text = "Este processo já está no cartório."
            End If
        Else

            Me.lblMsg.Text = "ATENÇÃO: Não é possível despachar o Processo Apenso, despache o Principal."
        End If
    End Sub

    Private Sub GridAdmin_CancelCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridAdmin.CancelCommand
        ' The Cancel command is used to request more time. It uses the same guard chain as the
        ' Edit command and then redirects to SolicitarPrazo with the encoded process id.
        If Me.ddlProcessos.SelectedValue = "PROCESSO ADMINISTRATIVO" Then

            If e.Item.Cells(5).Text <> "APENSO" Then
                Dim Cartorio As New Cartorio
                If Cartorio.VerificaSeProcessoEstaNoCartorio(Convert.ToInt32(e.Item.Cells(0).Text)) = False Then
                    Dim objProcessoAdmin As New ProcessoAdministrativo
                    If objProcessoAdmin.VerificaSeProcessoAdminJaFoiEnviado(Convert.ToInt32(e.Item.Cells(0).Text), Convert.ToInt32(Me.lblIDUsuario.Text)) = False Then

                        Dim objCriptografia As New CLSSCPE.Criptografia()
                        Response.Redirect("SolicitarPrazo.aspx?idprocesso=" + objCriptografia.CriptografarURL(e.Item.Cells(0).Text, "CHAVE_CRIPTOGRAFIA_URL") + "&lk=6")
                    Else
                        Me.lblMsg.Text = "Este processo foi despachado para outro usuário, aguardando recebimento."
                    End If
                Else
                    Me.lblMsg.Text = "Este processo está no cartório."
                End If
            Else
                Me.lblMsg.Text = "ATENÇÃO: Não é possível solicitar mais prazo para o Processo Apenso, só para o Principal."
            End If

        End If
    End Sub

    Private Sub GridAdmin_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridItemEventArgs) Handles GridAdmin.ItemDataBound
        ' Header and footer rows are skipped because only data rows have the dispatch link in cell
        ' 7.
        If (Not e.Item.ItemType = System.Web.UI.WebControls.ListItemType.Header) And (Not e.Item.ItemType = System.Web.UI.WebControls.ListItemType.Footer) Then
            Dim _btn As LinkButton = e.Item.Cells(7).Controls(0)
            ' The onclick returns the confirm result, so choosing cancel stops the postback. The
            ' process number is escaped first so it cannot break the JavaScript string.
            _btn.Attributes("onclick") = "javascript:return confirm('Tem certeza que deseja despachar o processo Nº " & TextoParaStringJs(Convert.ToString(System.Web.UI.DataBinder.Eval(e.Item.DataItem, "Numero"))) & " para o Cartório?')"

        End If

    End Sub

    Private Shared Function TextoParaStringJs(ByVal valor As String) As String
        If valor Is Nothing Then Return String.Empty
        Dim sb As New System.Text.StringBuilder(valor.Length)
        For Each c As Char In valor
            ' Char.IsLetterOrDigit also accepts non-ASCII letters, such as accented ones, and
            ' those are kept as they are.
            If Char.IsLetterOrDigit(c) OrElse c = " "c Then
                sb.Append(c)
            Else
                sb.Append("\u").Append(AscW(c).ToString("x4"))
            End If
        Next
        Return sb.ToString()
    End Function

    Private Sub ddlProcessos_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlProcessos.SelectedIndexChanged
        ' Rebinding keeps the current page index. If that index is past the new list's last page,
        ' the Catch in PopulaDataGrid resets it to 0.
        PopulaDataGrid()
    End Sub

End Class
