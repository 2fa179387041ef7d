' Web page that lists the processes returned by ListarRelatorioProcessoCartorio for the user's
' municipality, built on the first request without a search step. Page_Load checks the session and
' fills the user, municipality and banner before calling GeraRelatorio. Changing ddlOrdenar
' rebuilds the list in the chosen order, and a row's edit command opens the administrative
' progress popup for that process.
Partial Public Class NovoRelat11
    Inherits System.Web.UI.Page

#Region " Código gerado pelo Web Form Designer "

    'Esta chamada é exigida pelo Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'OBSERVAÇÃO: A declaração a seguir é exigida pelo Web Form Designer.
    'Não a exclua ou mova.
    Private designerPlaceholderDeclaration As System.Object

    'OBSERVAÇÃO: A instrução a seguir é exigida pelo Web Form Designer
    'Não a modifique usando o editor de códigos.
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: O Web Form Designer exige essa chamada de método
        'Não a modifique utilizando o editor de códigos.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If Not IsPostBack Then
            If Session("User") IsNot Nothing Then
                Dim _Prefeitura As New CLSSCPE.Prefeitura
                Dim _User As New CLSSCPE.Usuario

                lblIDUser.Text = Session("User").ToString

                lblLogin.Text = _User.PegaLoginUsuario(Convert.ToInt32(lblIDUser.Text))
                lblIDPrefeitura.Text = _Prefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUser.Text))

                imgPrefeitura.ImageUrl = "../" & _Prefeitura.PegaCaminhoBannerPrefeitura(lblIDPrefeitura.Text)

                Resumo.Visible = False

                btnImprimir.Attributes.Add("onclick", "alert('Atenção: Para melhor visualização este relatório deverá ser impresso em modo Paisagem'); window.print();")
                btnFechar.Attributes.Add("OnClick", "fechatudo()")

                ' The report is built at once, using the ordering currently selected in
                ' ddlOrdenar.
                GeraRelatorio()

            Else
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub


    Private Sub GeraRelatorio()
        Try
            Dim _Relatorio As New CLSSCPE.Relatorio
            Dim _Processos As New CLSSCPE.DsProcessoCartorio

            _Processos = _Relatorio.ListarRelatorioProcessoCartorio(Convert.ToInt32(lblIDPrefeitura.Text), ddlOrdenar.SelectedValue)

            ' The row count plus one makes the grid hold every row on a single page.
            DataGrid1.PageSize = _Processos.TbProcessoAJU.Count + 1

            DataGrid1.DataSource = _Processos.TbProcessoAJU
            DataGrid1.DataMember = "TbProcessoAJU"
            DataGrid1.DataBind()

            ' The total is taken back from PageSize: 12 rows give PageSize 13, which shows "12",
            ' and FormatNumber with 0 decimals adds the culture's digit grouping.
            lblTotal.Text = "Total  de processos : " & FormatNumber(Convert.ToString(DataGrid1.PageSize - 1), 0)
            lblDataHora.Text = DateTime.Now.ToString

            Resumo.Visible = True

        Catch ex As Exception
            Throw
        End Try
    End Sub


    Private Sub DataGrid1_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGrid1.EditCommand

        Dim _Cript As New CLSSCPE.Criptografia

        ' Cell 0 holds the process id; every row opens AndamentoAdmin, with the process and user
        ' ids encrypted by CriptografarURL.
        Dim openProcWindow As String = "<script> window.open('../Consultas/AndamentoAdmin.aspx?idprocesso=" & _Cript.CriptografarURL(e.Item.Cells(0).Text, "<URL_KEY>")
        openProcWindow &= "&iduser=" & _Cript.CriptografarURL(lblIDUser.Text, "<URL_KEY>")
        openProcWindow &= "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        Response.Write(openProcWindow)


    End Sub

    ''' <summary>
    ''' Reruns the query, passing the new SelectedValue as the ordering argument.
    ''' </summary>
    Protected Sub ddlOrdenar_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlOrdenar.SelectedIndexChanged
        GeraRelatorio()
    End Sub
End Class
