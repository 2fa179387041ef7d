''' <summary>
''' An ASP.NET page that builds a per-user productivity report of registered processes for the
''' logged-in user's prefeitura. On first load it reads the user id from Session("User"), resolves
''' the login and prefeitura id into labels, fills the user dropdown and wires client-side print,
''' close and date-mask scripts. Later requests read those labels back. The search button checks the
''' two date boxes before calling GeraRelatorio, while a change of the sort dropdown calls it
''' directly. GeraRelatorio binds the returned table to DataGrid1 and sums grid columns into the
''' summary labels.
''' </summary>
Public Class NovoRelat6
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

    ''' <summary>
    ''' All setup runs only on the first request, so postbacks rely on the labels and dropdown
    ''' keeping their values between requests.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Put user code to initialize the page here
        If Not IsPostBack Then


            If Not Session("User") Is Nothing Then

                Dim objPref As New CLSSCPE.Prefeitura
                Dim objUser As New CLSSCPE.Usuario

                'Pega login do usuario da sessao
                lblIDUser.Text = Session("User").ToString
                lblLogin.Text = objUser.PegaLoginUsuario(Convert.ToInt32(lblIDUser.Text))
                lblIDPrefeitura.Text = objPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUser.Text))

                ' For prefeitura "8" the title changes and grid columns 3 and 5 are hidden.
                If lblIDPrefeitura.Text = "8" Then
                    Label1.Text = "RELATÓRIO DE PRODUTIVIDADE PROCESSOS JUDICIAIS"
                    DataGrid1.Columns(3).Visible = False
                    DataGrid1.Columns(5).Visible = False
                End If

                'Exibe brasão da prefeitura
                imgPrefeitura.ImageUrl = "../" & objPref.PegaCaminhoBannerPrefeitura(CType(lblIDPrefeitura.Text, Integer))

                'Tornando invisiveis os resumos
                Resumo.Visible = False

                'Preenchendo o combo Usuario
                ListarUsuarios()

                btnImprimir.Attributes.Add("onclick", "alert('Atenção: Para melhor visualização este relatório deverá ser impresso em modo Paisagem'); window.print();")
                btnFechar.Attributes.Add("OnClick", "fechatudo()")
                txtDtInicio.Attributes.Add("OnKeyPress", "formatar(this, '##/##/####')")
                txtDtFim.Attributes.Add("OnKeyPress", "formatar(this, '##/##/####')")

                ' Only the end date is prefilled with today, so the user must type the start date
                ' before a search passes the IsDate check.
                txtDtFim.Text = Today.Date


            Else
                ' Clearing the controls first leaves the expiry text as the only page output.
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If

    End Sub

    Private Sub GeraRelatorio()

        If Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Exit Sub
        End If

        Try
            Dim objRelat As New CLSSCPE.Relatorio
            Dim dsProd As New CLSSCPE.DsProducaoAdmin

            dsProd = objRelat.ListarRelatorioProdutividade(Convert.ToInt32(lblIDPrefeitura.Text), ddlUsuario.SelectedValue, txtDtInicio.Text, txtDtFim.Text, CType(ddlOrdenar.SelectedValue, Integer))


            ' PageSize is the row count plus one, so every row fits on one page. For example, 12
            ' rows give PageSize 13, and the loop below runs i from 0 to 11. With no rows, qtd is
            ' 1 and the loop body never runs, so all totals stay 0.
            Dim qtd As Integer = dsProd.TbProcessoJU.Count + 1

            DataGrid1.PageSize = qtd
            DataGrid1.DataSource = dsProd.TbProcessoJU
            DataGrid1.DataMember = "TbProcessoJU"
            DataGrid1.DataBind()

            Dim TotalProcAdmin As Integer = 0
            Dim TotalProcJudic As Integer = 0
            Dim TotalPrecat As Integer = 0

            'Conta os processos de cada usuário
            Dim i As Int32

            For i = 0 To qtd - 2

                ' Totals are parsed from the rendered text of cells 3, 4 and 5, so those columns
                ' must render plain integers. Non-numeric text makes Convert.ToInt32 throw, and
                ' the Catch rethrows the exception unchanged.
                TotalProcAdmin = TotalProcAdmin + Convert.ToInt32(DataGrid1.Items(i).Cells(3).Text)
                TotalProcJudic = TotalProcJudic + Convert.ToInt32(DataGrid1.Items(i).Cells(4).Text)
                TotalPrecat = TotalPrecat + Convert.ToInt32(DataGrid1.Items(i).Cells(5).Text)

            Next

            lblTotal.Text = "Total  de processos admin. cadastrados : " & FormatNumber(TotalProcAdmin.ToString, 0)
            lblTotal1.Text = "Total de processos judic. cadastrados : " & FormatNumber(TotalProcJudic.ToString, 0)
            lblTotal3.Text = "Total de precatórios cadastrados : " & FormatNumber(TotalPrecat.ToString, 0)

            'Somando total geral
            lblTotal2.Text = "Soma Total: " & FormatNumber(Convert.ToString(TotalProcAdmin + TotalProcJudic + TotalPrecat), 0)



            lblDataHora.Text = DateTime.Now.ToString()

            ' The summary panel appears only after binding and summing have succeeded.
            Resumo.Visible = True
        Catch ex As Exception
            Throw
        End Try

    End Sub


    Private Sub ListarUsuarios()

        Dim objUser As New CLSSCPE.Usuario
        Dim dsU As New CLSSCPE.DsUsuarioJU

        dsU = objUser.ListarTodosUsuarios(Convert.ToInt32(lblIDPrefeitura.Text))

        ddlUsuario.DataSource = dsU
        ddlUsuario.DataTextField = "Nome"
        ddlUsuario.DataBind()

        ddlUsuario.Items.Add("TODOS")
        ddlUsuario.Items(ddlUsuario.Items.Count - 1).Selected = True  ' Selecionar o ultimo campo 
    End Sub

    ''' <summary>
    ''' Messages are gathered into lblMsg, and True is returned only when every check passes. The
    ''' dates are converted with the current culture.
    ''' </summary>
    Public Function ValidaFiltros()

        Dim Validador As Boolean = True
        Dim ErrorMessage As String = ""

        If txtDtInicio.Text = "" And txtDtFim.Text = "" Then
            ErrorMessage += "- Preecha os campos com o período desejado.<br />"
            Validador = False

            'Testes de formato invalido
        Else
            Try
                Convert.ToDateTime(txtDtInicio.Text)
                Convert.ToDateTime(txtDtFim.Text)
            Catch errConversao As Exception
                ErrorMessage = "- Formato de data informado é inválido.(dd/mm/aaaa)<br />"
                Validador = False
            End Try

        End If

        If ddlUsuario.SelectedItem.Text = "" Then

            ErrorMessage += "- Campo Usuário.<br />"
            Validador = False
        End If

        lblMsg.Text = ErrorMessage

        Return Validador

    End Function

    Private Sub btnPesquisar_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnPesquisar.Click

        ' Both boxes must parse as dates before ValidaFiltros runs. On failure only lblMsg
        ' changes, and any earlier report stays on screen.
        If IsDate(txtDtInicio.Text) And IsDate(txtDtFim.Text) Then

            If ValidaFiltros() Then
                GeraRelatorio()
            End If
        Else
            lblMsg.Text = "Favor preencha os campos de data corretamente."
        End If


    End Sub

    Protected Sub ddlOrdenar_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlOrdenar.SelectedIndexChanged

        ' The report reruns with the current filters, without ValidaFiltros or the IsDate check.
        GeraRelatorio()

    End Sub
End Class
