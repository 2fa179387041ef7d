' Lists the judicial processes of the user's municipality for one classification, with a row count
' and a printable summary. Page_Load checks the session, stores the user and municipality IDs in
' labels, fills the classification list and immediately runs GeraRelatorio for the selected entry.
' Choosing another classification runs GeraRelatorio again, and the grid's edit command opens the
' clicked process in AndamentoJudicial.aspx with the user ID.
Imports System.Data.SqlClient
Imports system.Web.UI.WebControls
Imports system.Web.UI
Public Class NovoRelat9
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
            If Not (Session.Item("User") Is Nothing) Then
                Dim clsPrefeitura As New CLSSCPE.Prefeitura()
                Dim clsUsuario As New CLSSCPE.Usuario()
                lblIDUser.Text = Session.Item("User").ToString()
                lblLogin.Text = clsUsuario.PegaLoginUsuario(Convert.ToInt32(lblIDUser.Text))
                lblIDPrefeitura.Text = clsPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUser.Text))
                imgPrefeitura.ImageUrl = "../" & clsPrefeitura.PegaCaminhoBannerPrefeitura(lblIDPrefeitura.Text)
                Resumo.Visible = False
                ' Before printing, the print button shows a browser alert recommending landscape
                ' mode.
                btnImprimir.Attributes.Add("onclick", "alert('Atenção: Para melhor visualização este relatório deverá ser impresso em modo Paisagem'); window.print();")
                btnFechar.Attributes.Add("OnClick", "fechatudo()")
                ' The classification list must be bound before GeraRelatorio, which reads its
                ' selected value; on first load that is the first bound item.
                Call ListarClassificacao()
                Call GeraRelatorio()
            Else
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

    Private Sub ListarClassificacao()
        Dim clsProcesso As New CLSSCPE.ProcessoJudicial()
        Dim dtClassificacao As New CLSSCPE.DsClassificacaoJU()

        ' Only DataTextField is set, so each item's value equals its classification text, and that
        ' text is what GeraRelatorio sends as the filter.
        dtClassificacao = clsProcesso.ListarClassificacaoDiego(lblIDPrefeitura.Text)
        ddlClassificacao.DataSource = dtClassificacao
        ddlClassificacao.DataTextField = "Classificacao"
        ddlClassificacao.DataBind()
    End Sub

    Private Sub GeraRelatorio()
        Dim clsRelatorio As CLSSCPE.Relatorio

        Try
            '----------------------------------------------------------------------
            'Popula a procedure com o Dataset retornado da chamada de método,
            'ja com os dados preenchidos
            '----------------------------------------------------------------------
            clsRelatorio = New CLSSCPE.Relatorio()
            Dim ds As New CLSSCPE.DsRelatorio3()

            ds = clsRelatorio.ListarRelatorio9(Convert.ToInt32(lblIDPrefeitura.Text), ddlClassificacao.SelectedValue)
            ' PageSize is the row count plus one so all rows fit on one page. The total below gets
            ' the count back by subtracting one: 7 rows give a PageSize of 8 and a total of 7, and
            ' zero rows give 0.
            DataGrid1.PageSize = ds.TbProcessoAJU.Count + 1
            DataGrid1.DataSource = ds.TbProcessoAJU
            DataGrid1.DataMember = "TbProcessoAJU"
            DataGrid1.DataBind()
            lblTotal.Text = "Total  de processos : " & FormatNumber(Convert.ToString(DataGrid1.PageSize - 1), 0)
            lblDataHora.Text = System.DateTime.Now.ToString
            Resumo.Visible = True
        Catch exc As Exception
            ' Failures are rethrown as a new Exception that carries only the original message.
            Throw New Exception(exc.Message)
        End Try
    End Sub

    Private Sub DataGrid1_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGrid1.EditCommand
        Dim cls As New CLSSCPE.Criptografia()
        Dim sScript As String
        '----------------------------------------------------------------------------------------------
        'Pega o valor do ID do Processo e chama a página à aplicação
        '----------------------------------------------------------------------------------------------
        sScript = "<script> window.open('../Consultas/AndamentoJudicial.aspx?idprocesso=" & cls.CriptografarURL(e.Item.Cells(0).Text, "#!$a36?@")
        sScript = sScript & "&iduser=" & cls.CriptografarURL(lblIDUser.Text, "#!$a36?@")
        sScript += "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        ' The script is written directly into the response, so the window opens when the postback
        ' page loads in the browser.
        Response.Write(sScript)
    End Sub

    Private Sub ddlClassificacao_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlClassificacao.SelectedIndexChanged
        ' Runs on each change of classification, using the municipality ID that the labels kept
        ' from the first load.
        Call GeraRelatorio()
    End Sub
End Class
