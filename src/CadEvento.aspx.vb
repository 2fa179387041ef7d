Imports System
Imports System.Web
Imports System.Web.SessionState
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports CLSSCPE

Public Class CadEvento
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
        If IsPostBack AndAlso Session("User") Is Nothing Then
            ' A postback with an expired session is stopped here: the controls are cleared, the
            ' message is written and Response.End skips the event handlers.
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If

        If Not (IsPostBack) Then

            If Not (Session("User") Is Nothing) Then

                lblIDUsuario.Text = CType(Session("User"), String)

                ' Remembers the "lk" query value for the exit button.
                lbllk.Text = Request.QueryString("lk")

                Dim Usuario As New CLSSCPE.Usuario

                '----------Caso o usuario nao seja supervisor, suas opcoes de edicao e exclusao serão inativadas.
                If Not (Usuario.PegaPerfilUsuario(Convert.ToInt32(lblIDUsuario.Text)) = "Supervisor") Then

                    GridEvento.Columns(2).Visible = False
                    GridEvento.Columns(3).Visible = False
                End If

                Dim Prefeitura As New CLSSCPE.Prefeitura

                ' The municipality id is looked up once and kept in this label. Later handlers
                ' read it back with CInt instead of querying again.
                lblIDPrefeitura.Text = CStr(Prefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text)))

                ' The event grid is filled on the first request.
                PopulaDataGridEvento()

            Else

                ' First request without a session shows only the expiry message.
                Me.Controls.Clear()

                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")

            End If

        End If

    End Sub
    ''' <summary>
    ''' Popula a dataGrid com o resultado da consulta ao banco de dados
    ''' </summary>
    Private Sub PopulaDataGridEvento()

        Try

            Dim ProcessoJudicial As New CLSSCPE.ProcessoJudicial
            Dim dsEvento As New CLSSCPE.DsEvento


            ' Loads every event of the municipality kept in lblIDPrefeitura.
            dsEvento = ProcessoJudicial.ListarEvento(CInt(lblIDPrefeitura.Text), 0)

            With GridEvento
                .DataSource = dsEvento
                .DataMember = "TbEvento"
                .DataBind()
            End With

            ' Counts all rows loaded into TbEvento, not only those on the visible page; 25 events
            ' with 10 per page still show 25.
            lblTotal.Text = "Total de Eventos: " & dsEvento.TbEvento.Count.ToString

        Catch ex As Exception

            ' A page index left past the new page count is reset to 0 and the grid is bound again.
            ' The check matches the framework's exact message.
            If ex.Message = "Invalid CurrentPageIndex value. It must be >= 0 and < the PageCount." Then
                GridEvento.CurrentPageIndex = 0
                PopulaDataGridEvento()
            Else
                Throw
            End If

        End Try


    End Sub
    ''' <summary>
    ''' Este método permite que uma pagina seja selecionada para visualização
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Sub AlteraPagina(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs)

        ' Sets the requested page before rebinding so DataBind renders it.
        GridEvento.CurrentPageIndex = e.NewPageIndex
        PopulaDataGridEvento()

    End Sub

    ''' <summary>
    ''' Botao incluir
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Protected Sub ImageButton1_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton1.Click

        Dim ProcessoJudicial As New CLSSCPE.ProcessoJudicial

        ' Any positive result counts as inserted. The text is passed as typed, while the audit
        ' entry stores it in upper case.
        If ProcessoJudicial.IncluirEvento(CInt(Me.lblIDPrefeitura.Text), Me.txtEvento.Text) > 0 Then

            lblMsg.Text = "O Evento foi incluso com sucesso."

            Dim Auditoria As New CLSSCPE.Auditoria

            Auditoria.RegistrarAcaoEfetuada(CInt(lblIDPrefeitura.Text), "USUÁRIO CADASTROU EVENTO: " + Me.txtEvento.Text.ToUpper, Convert.ToInt32(lblIDUsuario.Text))

            ' Rebinding shows the new event and updates the total.
            PopulaDataGridEvento()

        Else

            lblMsg.Text = "O Evento informado já existe."
        End If


    End Sub
    ''' <summary>
    ''' Botao sair
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Protected Sub ImageButton2_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click

        ' Only "lk" values 1 and 3 redirect. Any other value keeps the user on this page.
        If lbllk.Text = "1" Then
            'Cadastros
            Response.Redirect("../Cadastros.aspx")
        End If

        If lbllk.Text = "3" Then
            'Judicial
            Response.Redirect("../Processos/ProcJudicial.aspx")
        End If


    End Sub

End Class
