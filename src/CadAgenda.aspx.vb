Imports System.Web.UI.WebControls

Partial Public Class CadAgenda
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
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If

        ' Runs only on the first request. Postbacks rely on view state to keep the grid, the user
        ' ID label and the key masks.
        If Not IsPostBack Then
            If Not Session("User") Is Nothing Then

                'PASSA O VALOR DA SESSÃO PARA O LABEL ESCONDIDO
                Me.lblIDUsuario.Text = Session("User")

                PopulaDataGrid() 'PROPRIEDADE RESPONSÁVEL POR POPULAR A DATAGRID

                ' formatar is a client-side function the page must provide. The pattern gives the
                ' mask, for example 05/03/2024 and 14:30.
                txtData.Attributes.Add("OnKeyPress", "formatar(this, '##/##/####')")
                txtHora.Attributes.Add("OnKeyPress", "formatar(this,'##:##')")
            Else
                ' Removes every control so the page shows only the expiry message.
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If

    End Sub

    Private Sub PopulaDataGrid()

        'INSTANCIA O OBJETO PARA CARREGAR AS INFORMAÇÕES DA DATAGRID
        Dim CarregaAgenda As New CLSSCPE.Agenda
        'PASSA AS INFORMAÇÕES PARA SEREM APRESENTADAS NA DATA GRID
        Me.GridUsuarios.DataSource = CarregaAgenda.ListarAgendaPorUsuario(Convert.ToInt32(Me.lblIDUsuario.Text), Convert.ToInt16(Me.ddlOrdenar.SelectedValue))
        ' The data source holds named tables, and this name must match the one that carries the
        ' agenda rows.
        Me.GridUsuarios.DataMember = "TbAgendaJU"
        Me.GridUsuarios.DataBind()
        'REALIZA O TOTAL DE AGENDAMENTOS REALIZADOS
        Me.lblTotal.Text = FormatNumber(CarregaAgenda.PegaTotalCadastros(Me.lblIDUsuario.Text).ToString, 0)

    End Sub

    ' ESSE CÓDIGO PODE SER COLOCADO DIRETAMENTE NO EVENTO 
    ' PAGEINDEXCHANGED, E EVITAMOS UMA CHAMADA TARDIA
    ' PARA ESSA  FUNÇÃO /SUB-ROTINA
    Public Sub AlteraPagina(ByVal sender As Object, ByVal e As DataGridPageChangedEventArgs)
        ' Define a propriedade PageIndex com o NewPageIndex como parâmetro
        ' Rebind com dados
        Me.GridUsuarios.CurrentPageIndex = e.NewPageIndex
        ' The grid must be bound again after the page index changes, or it keeps showing the old
        ' page.
        PopulaDataGrid()
    End Sub

    Private Sub ddlOrdenar_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlOrdenar.SelectedIndexChanged
        'FAZ ALTERAR A INFORMAÇÃO DA DATA GRID
        PopulaDataGrid()
    End Sub

    Private Sub ImageButton1_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton1.Click
        'CADASTRA O AGENDAMENTO

        'INSTANCIA O OBJETO
        Dim IncluirAgendamento As New CLSSCPE.Agenda
        'PASSA OS PARÂMETROS NECESSÁRIOS PARA REALIZAR O INSERT
        IncluirAgendamento.IncluirAgenda(Convert.ToInt32(Me.lblIDUsuario.Text), Me.txtAssunto.Text, Me.txtReferencia.Text, Me.txtProvidencia.Text, Me.txtData.Text & " " & Me.txtHora.Text)

        ' The audit is written only after the insert returns, so a failed insert leaves no audit
        ' entry.
        Dim GravarAuditoria As New CLSSCPE.Auditoria
        Dim PegarIDPrefeitura As New CLSSCPE.Prefeitura
        Dim idPref As Integer
        ' The audit entry is filed under the administration linked to the user, not under the
        ' agenda row.
        idPref = PegarIDPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(Me.lblIDUsuario.Text))

        GravarAuditoria.RegistrarAcaoEfetuada(idPref, "USUÁRIO CADASTROU COMPROMISSO NA AGENDA", Convert.ToInt32(Me.lblIDUsuario.Text))

        'POPULA A DATA GRID
        PopulaDataGrid()
        'APRESENTA A MENSAGEM NA TELA
        Me.lblMsg.Text = "Compromisso agendado com sucesso."
        'LIMPA AS INFORMAÇÕES PREENCHIDAS NOS CAMPOS
        Me.txtAssunto.Text = ""
        ' The fields are cleared only after the insert, the audit and the rebind all succeed, so
        ' an error keeps the user's input.
        Me.txtReferencia.Text = ""
        Me.txtProvidencia.Text = ""
        Me.txtData.Text = ""
        Me.txtHora.Text = ""

    End Sub

    Private Sub ImageButton2_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
        'RETORNAR  A PÁGINA PARA "MEUS DADOS"

        'REDIRECIONA
        Response.Redirect("../MeusDados.aspx")
    End Sub

    Private Sub GridUsuarios_UpdateCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridUsuarios.UpdateCommand

        Dim IDAgendaCriptografado As New CLSSCPE.Criptografia

        ' Cell 0 holds the agenda ID, which is encrypted before it goes into the query string. The
        ' delete handler reads the same cell.
        Response.Redirect("AlterarAgenda.aspx?idagenda=" & IDAgendaCriptografado.CriptografarURL(e.Item.Cells(0).Text, "CHAVE_URL"))

    End Sub

    Private Sub GridUsuarios_DeleteCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridUsuarios.DeleteCommand
        'EXCLUSÃO DA TAREFA

        'INSTANCIA O OBJETO PARA EXCLUIR O COMPROMISSO DA AGENDA
        Dim ExcluirTarefaAgenda As New CLSSCPE.Agenda
        'PASSA OS PARÂMETROS PARA FAZER A EXCLUSÃO
        ExcluirTarefaAgenda.ExcluirAgenda(Convert.ToInt32(e.Item.Cells(0).Text))
        'PRINT MENSAGEM PARA CONFIRMAR A EXCLUSÃO 
        Me.lblMsg.Text = "O compromisso foi excluído com sucesso."
        'REDIMENSIONA A GRID
        PopulaDataGrid()

    End Sub

    Private Sub GridUsuarios_ItemDataBound(ByVal sender As System.Object, ByVal e As System.Web.UI.WebControls.DataGridItemEventArgs) Handles GridUsuarios.ItemDataBound

        ' Cell 6 must hold the delete LinkButton as its first control, or the cast fails.
        If e.Item.ItemType <> ListItemType.Header And e.Item.ItemType <> ListItemType.Footer Then
            Dim lnkBotao As LinkButton
            'CAPTURA O ICONE DA EXCLUSÃO
            lnkBotao = e.Item.Cells(6).Controls(0)

            'INSERE A MENSAGEM NO CLIENT SCRIPT DO MICROSOFT
            lnkBotao.Attributes("onclick") = "javascript:return confirm('Tem certeza que deseja excluir o compromisso?')"
        End If

    End Sub

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnImprimir.Click
        'APRESENTA A TELA DE IMPRESSÃO
        Dim strJava As String
        ' The script is written before the page markup and opens the print list in a new window.
        strJava = "<script> window.open('ImprimirListaAgenda.aspx"
        strJava += "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        Response.Write(strJava)
    End Sub

End Class
