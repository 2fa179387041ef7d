' Builds a one-page report of processes for the logged-in user's prefeitura. The rows come from
' the TbProcessoAJU table that Relatorio.ListarRelatorioProcessoArquivoInterno returns. On the
' first request Page_Load turns the session user into the user ID, login, prefeitura ID and
' banner, stores them in labels, wires the print and close buttons and then calls GeraRelatorio.
' GeraRelatorio reads lblIDPrefeitura and the ddlOrdenar sort code, so the labels must be filled
' before it runs, and a sort change runs it again. A row's edit command opens the administrative
' progress page for that process in a new window.
Imports CLSSCPE

Public Class NovoRelat22
    Inherits System.Web.UI.Page

#Region " Código gerado pelo Web Form Designer "

    'Chamada exigida pelo Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'OBSERVAÇÃO: a instrução a seguir é exigida pelo Web Form Designer
    'Não a remova ou a modifique.
    Private designerPlaceholderDeclaration As System.Object
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: o Web Form Designer necessită da seguinte chamada de método
        'Não a modifique com o editor de códigos.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Colocar o código de usuário para inicializar a página aqui
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If (Not (IsPostBack)) Then
            If (Not (Session("User") Is Nothing)) Then
                Dim cripto As New Criptografia
                Dim Prefeitura As New Prefeitura
                Dim usuario As New Usuario
                '***Início - Código para Prefeitura/Login do usuário - Início***
                Me.lblIDUser.Text = Session("User").ToString
                Me.lblLogin.Text = usuario.PegaLoginUsuario(Convert.ToInt32(Me.lblIDUser.Text))
                ' The prefeitura ID kept in this label is what GeraRelatorio uses, also on later
                ' postbacks.
                Me.lblIDPrefeitura.Text = Prefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(Me.lblIDUser.Text))
                Me.imgPrefeitura.ImageUrl = "../" & Prefeitura.PegaCaminhoBannerPrefeitura(CInt(Me.lblIDPrefeitura.Text))
                '***Fim - Código para Prefeitura/Login do usuário - Início***
                Me.Resumo.Visible = False
                btnImprimir.Attributes.Add("onclick", "alert('Atenção: Para melhor visualização este relatório deverá ser impresso em modo Paisagem'); window.print();")
                btnFechar.Attributes.Add("OnClick", "fechatudo()")
                GeraRelatorio()
            Else
                ' On a first request without a session user, only the message is written; the
                ' response is not ended here.
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

#Region "Buscas"
    Private Sub GeraRelatorio()
        Try
            Dim oRelat As New Relatorio
            Dim arquivo As New DsProcessoCartorio

            arquivo = oRelat.ListarRelatorioProcessoArquivoInterno(Convert.ToInt32(Me.lblIDPrefeitura.Text), CInt(Me.ddlOrdenar.SelectedValue))

            ' Page size is the row count plus one so every row fits on a single page; with 12 rows
            ' the size is 13.
            Me.DataGrid1.PageSize = arquivo.TbProcessoAJU.Count + 1
            Me.DataGrid1.DataSource = arquivo.TbProcessoAJU
            Me.DataGrid1.DataMember = "TbProcessoAJU"
            Me.DataGrid1.DataBind()
            ' Subtracting one recovers the row count, so 12 rows show a total of 12.
            Me.lblTotal.Text = "Total  de processos : " & FormatNumber(Convert.ToString((Me.DataGrid1.PageSize) - 1), 0)
            Me.lblDataHora.Text = DateTime.Now.ToString
            Me.Resumo.Visible = True
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub DataGrid1_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGrid1.EditCommand
        Dim cripto As New Criptografia
        ' The first cell of the clicked row supplies the process ID, and both IDs pass through
        ' CriptografarURL before going into the query string.
        Dim script As String = "<script> window.open('../Consultas/AndamentoAdmin.aspx?idprocesso=" & cripto.CriptografarURL(e.Item.Cells(0).Text, "CHAVE_CRIPTOGRAFIA_URL")
        script += "&iduser=" & cripto.CriptografarURL(Me.lblIDUser.Text, "CHAVE_CRIPTOGRAFIA_URL")
        script += "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        Response.Write(script)
    End Sub
#End Region

    Protected Sub ddlOrdenar_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlOrdenar.SelectedIndexChanged
        Me.GeraRelatorio()
    End Sub
End Class
