Imports System.Web.UI.WebControls
Imports CLSSCPE
Partial Class Mensagens
    Inherits System.Web.UI.Page


    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If Not IsPostBack Then
            If Session("User") IsNot Nothing Then
                lblIDUsuario.Text = CStr(Session("User"))
                ListarUsuarios()
                PopulaGridMensagem()

            Else
                'se a sessão ja tiver expirado, tira o menu e esconde todos os controles
                Me.Controls.Clear()
                '...e aparece a mensagem
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If

        End If

    End Sub

    Private Sub ListarUsuarios()

        Dim objUsuario As New Usuario
        Dim objDs As New DsUsuarioJU
        Dim objPrefeitura As New Prefeitura
        Dim intIDCidade As Integer = objPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        objDs = objUsuario.ListarUsuario(intIDCidade, 0)

        ddlUsuarios.DataSource = objDs
        ddlUsuarios.DataTextField = "Nome"
        ddlUsuarios.DataBind()

    End Sub

    Private Sub PopulaGridMensagem()

        Try
            Dim TipoMsg As Integer
            Dim objMSG As New Mensagem
            Dim objDs As New DsMensagemJU

            If rbtRecebidas.Checked = True Then
                'quer dizer que o usuário selecionou as mensagens recebidas
                TipoMsg = 1
                'esconde a coluna para quem estão enviadas
                GridMensagens.Columns(3).Visible = False
                GridMensagens.Columns(2).Visible = True

            Else
                'quer dizer que o usuário selecionou as mensagens enviadas
                TipoMsg = 2
                'esconde a coluna para quem estão recebidas
                GridMensagens.Columns(2).Visible = False
                GridMensagens.Columns(3).Visible = True
            End If

            If ddlFiltro.SelectedValue = "" Then
                objDs = objMSG.ListarMensagem(Convert.ToInt32(lblIDUsuario.Text), TipoMsg)
            Else

                If ddlFiltro.SelectedValue = "Assunto" Then
                    'Aqui serve para o tipo de mensagem escolhido (recebidas ou enviadas)
                    objDs = objMSG.ListarMensagemPorFiltro(Convert.ToInt32(lblIDUsuario.Text), txtPesquisa.Text, 1, TipoMsg)
                End If
                If ddlFiltro.SelectedValue = "Data" Then
                    'Aqui serve para o tipo de mensagem escolhido (recebidas ou enviadas)
                    objDs = objMSG.ListarMensagemPorFiltro(Convert.ToInt32(lblIDUsuario.Text), txtPesquisa.Text, 2, TipoMsg)
                End If
                If ddlFiltro.SelectedValue = "Remetente" Then
                    'Aqui serve para o tipo de mensagem escolhido (recebidas ou enviadas)
                    objDs = objMSG.ListarMensagemPorFiltro(Convert.ToInt32(lblIDUsuario.Text), txtPesquisa.Text, 3, TipoMsg)
                End If

            End If


            GridMensagens.DataSource = objDs
            GridMensagens.DataMember = "TbMensagemJU"
            GridMensagens.DataBind()

            lblTotalE.Text = FormatNumber(objMSG.PegaTotalMensagemEnviada(CInt(lblIDUsuario.Text)).ToString, 0)

            lblTotalR.Text = FormatNumber(objMSG.PegaTotalMensagemRecebida(CInt(lblIDUsuario.Text)).ToString, 0)

        Catch ex As Exception
            'se quando for para o última linha, quando já for a ultima pagina, ai vai dar erro e vai entrar aqui na unica vez 
            If TypeOf ex Is System.Web.HttpException AndAlso GridMensagens.CurrentPageIndex <> 0 Then
                GridMensagens.CurrentPageIndex = 0
                PopulaGridMensagem()

            Else
                Throw
            End If
        End Try

    End Sub

    Public Sub AlteraPagina(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs)
        GridMensagens.CurrentPageIndex = e.NewPageIndex
        PopulaGridMensagem()
    End Sub


    Private Sub ImageButton1_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton1.Click
        Dim Cont As Integer
        Dim objMsg As New Mensagem

        Dim idUsuario As Integer
        Dim objUsuario As New Usuario

        Dim objPrefeitura As New Prefeitura
        Dim objAuditoria As New Auditoria
        Dim intIDCidade As Integer = objPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        'Varre os valores do listbox
        If lstUsuarios.Items.Count > 0 Then
            For Cont = 0 To lstUsuarios.Items.Count - 1
                'Envia a mensagem para cada usuário selecionado
                idUsuario = objUsuario.PegaIDUsuario(intIDCidade, lstUsuarios.Items(Cont).Value)
                objMsg.EnviarMensagem(intIDCidade, Convert.ToInt32(lblIDUsuario.Text), lstUsuarios.Items(Cont).Value, txtAssunto.Text, txtMensagem.Text)
                objAuditoria.RegistrarAcaoEfetuada(intIDCidade, "USUÁRIO ENVIOU MENSAGEM PARA " & lstUsuarios.Items(Cont).Value.ToUpper, Convert.ToInt32(lblIDUsuario.Text))
            Next

            lblMsg.Text = "Mensagem enviada com sucesso."
            txtAssunto.Text = ""
            txtMensagem.Text = ""
            'Zera a listbox
            lstUsuarios.Items.Clear()
            PopulaGridMensagem()

        Else
            lblMsg.Text = "Favor inclua pelo menos um destinatário (+)"
            Exit Sub
        End If

    End Sub

    Private Sub Imagebutton4_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles Imagebutton4.Click
        PopulaGridMensagem()
    End Sub

    Private Sub rbtRecebidas_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtRecebidas.CheckedChanged
        rbtEnviadas.Checked = False
        PopulaGridMensagem()
    End Sub

    Private Sub rbtEnviadas_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtEnviadas.CheckedChanged
        rbtRecebidas.Checked = False
        PopulaGridMensagem()

    End Sub


    Private Sub GridMensagens_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridMensagens.EditCommand
        Dim objMensagem As New Mensagem
        Dim objCripto As New Criptografia

        Dim strResposta As String
        strResposta = "<script> window.open('AbrirMensagem.aspx?idmensagem=" & objCripto.CriptografarURL(e.Item.Cells(0).Text, "#!$a36?@")
        strResposta &= "', '', 'height=810, width=750, top=10, left=2, scrollbars=no, resizable=no')</script>"
        Response.Write(strResposta)

        'As seguintes ações ocorrerão apenas para as mensagens recebidas
        If rbtEnviadas.Checked = False Then
            Dim strRemetente As String = e.Item.Cells(2).Text
            'ALTERA O STATUS DA MENSAGEM PARA LIDA APENAS PARA AS MENSAGENS RECEBIDAS
            objMensagem.AlterarStatusMensagem(Convert.ToInt32(e.Item.Cells(0).Text))

            Dim objPrefeitura As New Prefeitura
            Dim intIDCidade As Integer = objPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
            Dim objAuditoria As New Auditoria
            objAuditoria.RegistrarAcaoEfetuada(intIDCidade, "USUÁRIO LEU MENSAGEM DE " & strRemetente.ToUpper, Convert.ToInt32(lblIDUsuario.Text))
            PopulaGridMensagem()
        End If

    End Sub


    Private Sub GridMensagens_DeleteCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridMensagens.DeleteCommand
        Dim strRemetente As String
        If e.Item.Cells(5).Text = "LIDA" Then
            'QUER DIZER QUE A MENSAGEM JÁ FOI LIDA, ENTÃO JÁ PODE SER EXCLUÍDA
            'só deletará a mensagem se estiver com o status = LIDA

            strRemetente = e.Item.Cells(2).Text
            'Exclui fisicamente do banco a mensagem. O Responsável por este controle é a procedure que é acionada.

            Dim objMensagem As New Mensagem
            objMensagem.ExcluirMensagem(Convert.ToInt32(e.Item.Cells(0).Text))
            PopulaGridMensagem()

            Dim objPrefeitura As New Prefeitura
            Dim intIDCidade As Integer = objPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
            Dim objAuditoria As New Auditoria
            objAuditoria.RegistrarAcaoEfetuada(intIDCidade, "USUÁRIO EXCLUIU MENSAGEM DE " & strRemetente.ToUpper, Convert.ToInt32(lblIDUsuario.Text))


            lblMsg.Text = "Mensagem excluída com sucesso."

        Else
            'se estiver como não lida, não deixá-lo excluir
            lblMsg.Text = "Antes de excluir é necessário ler a mensagem."

        End If
    End Sub

    Private Sub lkbAdicionarRequerente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkbAdicionarRequerente.Click
        'Adiciona uma mensagem em um listbox para posteriormente enviar para vários destinatários
        lstUsuarios.Items.Add(ddlUsuarios.SelectedValue)

    End Sub

    Private Sub lkbRetirarRequerente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkbRetirarRequerente.Click
        'Retira uma mensagem em um listbox 
        lstUsuarios.Items.Remove(lstUsuarios.SelectedItem)
    End Sub

    Private Sub ImageButton2_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
        Response.Redirect("..\MeusDados.aspx")
    End Sub

    Private Sub GridMensagens_ItemDataBound(ByVal sender As System.Object, ByVal e As System.Web.UI.WebControls.DataGridItemEventArgs) Handles GridMensagens.ItemDataBound
        If Not e.Item.ItemType = ListItemType.Header And Not e.Item.ItemType = ListItemType.Footer Then
            Dim status As LinkButton = CType(e.Item.Cells(7).Controls(0), LinkButton)
            status.Attributes("onclick") = "javascript:return confirm('Tem certeza que deseja excluir esta mensagem ?')"
        End If
    End Sub
End Class
