' Builds a per-municipality report of actions taken in the system over a date range, filtered by a
' user login or by all users, and sorted in a chosen order. Page_Load checks the session and fills
' the labels lblIDUser and lblIDPrefeitura, which every later step reads. It also fills the user
' list. The search button checks the dates, and then GeraRelatorio binds the grid and sums its
' counts. Changing the sort order runs the report again, and the grid's edit command opens a
' detail window in NovoRelat12.aspx for the user in the clicked row.
Imports System.Data.SqlClient
Imports system.Web.UI.WebControls
Imports system.Web.UI
Public Class NovoRelat8
    Inherits System.Web.UI.Page

#Region " Código gerado pelo Web Form Designer "

    'Essa chamada é exigida pelo Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'Declaração de espaço reservado exigida pelo Web Form Designer.
    'Não a exclua nem a mova.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: O Web Form Designer requer essa chamada de método
        'Não a modifique usando o editor de código.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '-----------------------------------------------------------------------------
        'Inclui o método para carregamento da página apenas se não for Post-back
        '-----------------------------------------------------------------------------
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If (Not Page.IsPostBack) Then
            ' On a first load without a session, the message is written but the response is not
            ' ended, so the rest of the page lifecycle still runs with the controls cleared.
            If Not (Session.Item("User") Is Nothing) Then
                Dim clsPrefeitura As New CLSSCPE.Prefeitura()
                Dim clsUsuario As New CLSSCPE.Usuario()
                ' The user and municipality IDs are kept in labels, and ListarUsuarios,
                ' GeraRelatorio and the edit command read them later instead of reading the
                ' session.
                lblIDUser.Text = Session.Item("User").ToString()
                lblLogin.Text = clsUsuario.PegaLoginUsuario(Convert.ToInt32(lblIDUser.Text))
                lblIDPrefeitura.Text = clsPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUser.Text))
                imgPrefeitura.ImageUrl = "../" & clsPrefeitura.PegaCaminhoBannerPrefeitura(lblIDPrefeitura.Text)
                Resumo.Visible = False
                btnImprimir.Attributes.Add("onclick", "window.print();")
                btnFechar.Attributes.Add("OnClick", "fechatudo()")
                txtDtInicio.Attributes.Add("OnKeyPress", "formatar(this, '##/##/####')")
                txtDtFim.Attributes.Add("OnKeyPress", "formatar(this, '##/##/####')")
                ' Both dates default to today's date as text, so an immediate search covers a
                ' single day.
                txtDtInicio.Text = Today.Date
                txtDtFim.Text = txtDtInicio.Text
                Call ListarUsuarios()
            Else
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

    Private Sub ListarUsuarios()
        Dim clsUsuario As New CLSSCPE.Usuario()
        Dim dtUsuario As New CLSSCPE.DsUsuarioJU()

        ' The second argument is passed as 0, and each login becomes an item value; with no text
        ' field set, the login is also the displayed text.
        dtUsuario = clsUsuario.ListarUsuario(Convert.ToInt32(lblIDPrefeitura.Text), 0)
        ddlUsuario.DataSource = dtUsuario
        ddlUsuario.DataValueField = "Login"
        ddlUsuario.DataBind()
        '-----------------------------------------------------
        'Inclui opção TODOS na dropdown
        '-----------------------------------------------------
        ddlUsuario.Items.Add("TODOS")
        ddlUsuario.Items.Item(ddlUsuario.Items.Count - 1).Selected = True
    End Sub

    ''' <summary>
    ''' Returns a Boolean result and writes any error to lblMsg, clearing it when the input is
    ''' valid. The empty-dates message appears only when both dates are empty; if just one is
    ''' filled, converting the empty one fails and the format message is shown instead.
    ''' </summary>
    Public Function ValidaFiltros()
        Dim bFlag As Boolean = True
        Dim sMsg As String = ""

        If txtDtInicio.Text = "" And txtDtFim.Text = "" Then
            '----------------------------------------------------------------------
            'Verifica o preenchimento de ao menos um dos filtros possiveis
            '----------------------------------------------------------------------
            sMsg = sMsg & "- Preecha os campos com o período desejado.<br />"
            bFlag = False
        Else
            Try
                '----------------------------------------------------------------------
                'Verifica a validade da busca por datas
                '----------------------------------------------------------------------
                Dim dtInicial As Date = Convert.ToDateTime(txtDtInicio.Text)
                ' The converted values are discarded, because the conversions only test that both
                ' strings parse. On failure the message replaces, rather than adds to, any earlier
                ' one.
                Dim dtFinal As Date = Convert.ToDateTime(txtDtFim.Text)
            Catch exc As Exception
                sMsg = "- Formato de data informado é inválido.(dd/mm/aaaa)<br />"
                bFlag = False
            End Try
        End If
        lblMsg.Text = sMsg

        Return bFlag

    End Function

    Private Sub GeraRelatorio()
        Dim clsRelatorio As CLSSCPE.Relatorio

        Try
            '----------------------------------------------------------------------
            'Popula a procedure com o Dataset retornado da chamada de método,
            'ja com os dados preenchidos
            '----------------------------------------------------------------------
            clsRelatorio = New CLSSCPE.Relatorio()
            Dim ds As New CLSSCPE.DsAcoesNoSistema()

            ' The dates go to the report as the raw textbox strings, and the sort order is the
            ' dropdown's value converted to an integer.
            ds = clsRelatorio.ListarRelatorioAcoesNoSistema(Convert.ToInt32(lblIDPrefeitura.Text), txtDtInicio.Text, txtDtFim.Text, ddlUsuario.SelectedValue, CInt(ddlOrdenar.SelectedValue))
            Dim nTotalTxts As Integer
            Dim nCont As Integer
            Dim nTot As Integer = 0

            ' PageSize is one more than the row count so every row fits on the grid's single page.
            ' With zero rows it is 1, and the loop below does not run, leaving the total at 0.
            nTotalTxts = ds.TbAuditoriaJU.Count + 1
            DataGrid1.PageSize = nTotalTxts
            DataGrid1.DataSource = ds.TbAuditoriaJU
            DataGrid1.DataMember = "TbAuditoriaJU"
            DataGrid1.DataBind()
            ' Sums column 1 of each bound row. For rows showing 2, 5 and 1, nTotalTxts is 4, the
            ' loop covers indexes 0 to 2, and the total is 8. A non-numeric cell makes
            ' Convert.ToInt32 throw.
            For nCont = 0 To nTotalTxts - 2
                nTot = nTot + Convert.ToInt32(DataGrid1.Items(nCont).Cells(1).Text)
            Next
            lblTotal.Text = "Total  de ações : " & FormatNumber(nTot.ToString, 0)
            lblDataHora.Text = System.DateTime.Now.ToString
            Resumo.Visible = True
        Catch exc As Exception
            ' Any failure is rethrown as a new Exception that carries only the original message.
            Throw New Exception(exc.Message)
        End Try
    End Sub

    Private Sub btnPesquisar_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnPesquisar.Click
        '----------------------------------------------------------------------------------------------
        'Chama o método de pesquisa
        '----------------------------------------------------------------------------------------------
        If IsDate(txtDtInicio.Text) And IsDate(txtDtFim.Text) Then
            If ValidaFiltros() Then
                Call GeraRelatorio()
            End If
        Else
            lblMsg.Text = "Favor preencha os campos de data corretamente."
        End If
    End Sub

    Private Sub DataGrid1_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGrid1.EditCommand
        Dim cls As New CLSSCPE.Criptografia()
        Dim sScript As String
        ' Each query value is encrypted separately before it goes into the URL, and cell 0 of the
        ' clicked row supplies the user filter for NovoRelat12.aspx.
        sScript = "<script> window.open('NovoRelat12.aspx?iduser=" & cls.CriptografarURL(lblIDUser.Text, "#!$a36?@") & "&inicial=" & cls.CriptografarURL(txtDtInicio.Text, "#!$a36?@") & "&final=" & cls.CriptografarURL(txtDtFim.Text, "#!$a36?@") & "&user=" & cls.CriptografarURL(e.Item.Cells(0).Text, "#!$a36?@")
        sScript += "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        ' The script is written directly into the response, so the browser opens the window when
        ' the postback page loads.
        Response.Write(sScript)
    End Sub

    Protected Sub ddlOrdenar_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlOrdenar.SelectedIndexChanged
        ' Runs the report again with the current field values without calling ValidaFiltros or the
        ' IsDate check, so the dates reach the report call exactly as typed.
        Call GeraRelatorio()
    End Sub
End Class
