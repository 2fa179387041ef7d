Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports CLSSCPE


Public Class NovoRelat26
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Page_Load has two paths. A postback after the session has ended is stopped before any event
    ''' handler runs. On the first request with a logged-in user, it fills the labels that later
    ''' methods parse for the user and city-hall ids, builds the user list and wires the client-side
    ''' print and close buttons.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If Not IsPostBack Then
            If Session("User") IsNot Nothing Then
                Dim cPrefeitura As New Prefeitura
                Dim cLogin As New Usuario

                'função do teste aqui
                lblIDUser.Text = Session("User").ToString

                ' The user id is parsed back out of lblIDUser instead of the session. The later
                ' steps follow the same pattern: values are read from labels.
                lblLogin.Text = cLogin.PegaLoginUsuario(Convert.ToInt32(lblIDUser.Text))

                lblIDPrefeitura.Text = cPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUser.Text))
                ' ListarUsuarios parses lblIDPrefeitura.Text, so it must run after that label is
                ' assigned on the line above.
                ListarUsuarios()
                imgPrefeitura.ImageUrl = "../" & cPrefeitura.PegaCaminhoBannerPrefeitura(lblIDPrefeitura.Text)

                ' The summary panel stays hidden until GeraRelatorio builds a report and shows it.
                Resumo.Visible = False

                btnImprimir.Attributes.Add("onclick", "alert('Atenção: Para melhor visualização este relatório deverá ser impresso em modo Paisagem'); window.print();")
                btnFechar.Attributes.Add("OnClick", "fechatudo()")
            Else
                'não existe usuario logado
                Me.Controls.Clear()
                ' In this branch the response is not ended; only the controls are cleared and the
                ' message is written.
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If

        End If

    End Sub

    Private Sub GeraRelatorio()
        Dim cRelatorio As New Relatorio
        Dim dsrelatorio As New DsProcessoPendenteRecebimento
        Dim cUsuario As New Usuario
        dsrelatorio = cRelatorio.ListarRelatorioProcessoAdminPendenteRecebimento(Convert.ToInt32(lblIDPrefeitura.Text), ddlUsuario.SelectedValue, ddlOrdenar.SelectedValue)
        If dsrelatorio.TbProcessoAJU.Count > 0 Then
            lblTotal.Text = "Total de Processos: " & dsrelatorio.TbProcessoAJU.Count.ToString
        Else
            lblTotal.Text = "Total de Processos: 0"
        End If

        Dim qtd As Integer
        ' PageSize is one more than the row count, so every row fits on a single page and the size
        ' never drops to zero. For example, 12 rows give a PageSize of 13, and no rows give 1.
        qtd = dsrelatorio.TbProcessoAJU.Count + 1
        DataGrid1.PageSize = qtd
        DataGrid1.DataSource = dsrelatorio.TbProcessoAJU
        DataGrid1.DataMember = "TbProcessoAJU"
        DataGrid1.DataBind()

        lblDataHora.Text = DateTime.Now.ToString
        Resumo.Visible = True

    End Sub

    Private Sub ListarUsuarios()
        Dim cUsuario As New Usuario
        Dim dsUsuario As New DsUsuarioJU

        dsUsuario = cUsuario.ListarTodosUsuarios(Convert.ToInt32(lblIDPrefeitura.Text))

        ddlUsuario.DataSource = dsUsuario.TbUsuarioJU
        ddlUsuario.DataTextField = "Login"
        ddlUsuario.DataBind()

        ddlUsuario.Items.Add("TODOS")

        ddlUsuario.Items.Item(ddlUsuario.Items.Count - 1).Selected = True

    End Sub

    Protected Sub btnPesquisar_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnPesquisar.Click
        GeraRelatorio()
    End Sub

    ''' <summary>
    ''' Cell 0 of the clicked row holds the process id. It is stored in the session and also sent,
    ''' encrypted, in the popup URL of the script written to the response.
    ''' </summary>
    Private Sub DataGrid1_EditCommand(ByVal source As Object, ByVal e As DataGridCommandEventArgs) Handles DataGrid1.EditCommand
        'variável que exibirá o javascript
        Dim condb As New Criptografia
        'armazena o codigo na sessao para enviar para o suporte
        Session("IDProc") = CType(e.Item.Cells(0).Text, String)

        Dim sScript As String = "<script> window.open('../Consultas/AndamentoAdmin.aspx?idprocesso=" & condb.CriptografarURL(CType(e.Item.Cells(0).Text, String), "#!$a36?@")
        sScript = sScript & "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        Response.Write(sScript)

    End Sub

    ''' <summary>
    ''' Changing the sort order rebuilds the report with the current user filter.
    ''' </summary>
    Protected Sub ddlOrdenar_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlOrdenar.SelectedIndexChanged

        GeraRelatorio()

    End Sub


End Class
