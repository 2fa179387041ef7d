''' <summary>
''' Report page listing the municipality's court cases, optionally filtered by the advisor passed
''' encrypted in the query string.
''' </summary>
Public Class NovoRelat19
    Inherits System.Web.UI.Page

#Region "VARIAVEIS"
#End Region

#Region "PROPRIEDADES"
#End Region

#Region "MÉTODOS"
#End Region

#Region " CÓDIGO GERADO PELO DESIGNER DO WEB FORM "

    'Chamada exigida pelo Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'OBSERVAÇÃO: A declaração de espaço reservado a seguir é exigida pelo Web Form Designer.
    'Não a exclua ou mova.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: O Web Form Designer requer esta chamada de método
        'Não a modifique usando o editor de código.
        InitializeComponent()
    End Sub

#End Region
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Coloque aqui o código de usuários para inicializar a página
        'Put user code to initialize the page here
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If Not Page.IsPostBack Then
            If Not Session("User") Is Nothing Then
                '================== DELCARAÇÃO DE OBJETOS ============================
                Dim obj As New CLSSCPE.Criptografia
                Dim objPrefeitura As New CLSSCPE.Prefeitura
                Dim objUsuario As New CLSSCPE.Usuario
                '=====================================================================
                lblIDUser.Text = Session("User").ToString
                ' The "assessor" query parameter must be present, or ToString fails on Nothing
                ' before anything is shown.
                lblAssessor.Text = Server.HtmlEncode(obj.DescriptografarURL(Request.QueryString("assessor").ToString, "#!$a36?@"))
                lblLogin.Text = objUsuario.PegaLoginUsuario(Convert.ToInt32(lblIDUser.Text))
                ' The labels keep these ids in view state, so postbacks such as the edit command
                ' can read them without redoing this setup.
                lblIDPrefeitura.Text = objPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUser.Text))
                imgPrefeitura.ImageUrl = "../" & objPrefeitura.PegaCaminhoBannerPrefeitura(lblIDPrefeitura.Text)
                Resumo.Visible = False
                btnImprimir.Attributes.Add("onclick", "alert('Atenção: Para melhor visualização este relatório deverá ser impresso em modo Paisagem'); window.print();")
                btnFechar.Attributes.Add("OnClick", "fechatudo()")
                'CHAMADA DO GRID
                Call Me.GeraRelatorio()

            Else
                ' Drops every control so the expiry message is the only output.
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
            
        End If

    End Sub

    Private Sub GeraRelatorio()
        Try
            '================== DELCARAÇÃO DE OBJETOS ============================
            Dim objRelatorio As New CLSSCPE.Relatorio
            Dim ds As New CLSSCPE.DsRelatorio3
            '=====================================================================
            Dim assessor As String = Server.HtmlDecode(lblAssessor.Text)
            ' A literal "&nbsp;" counts as no advisor: an empty string is passed and the label is
            ' blanked.
            If assessor = "&nbsp;" Then
                assessor = ""
                lblAssessor.Text = ""
            End If
            ds = objRelatorio.ListarRelatorio19(Convert.ToInt32(lblIDPrefeitura.Text), assessor)

            'exibe o resultado do DataSet no DataGrid.
            DataGrid1.PageSize = ds.TbProcessoAJU.Count + 1
            ' PageSize was set to the row count plus one so every row fits on one page; for 25
            ' rows it is 26.
            DataGrid1.DataSource = ds.TbProcessoAJU
            DataGrid1.DataMember = "TbProcessoAJU"
            DataGrid1.DataBind()
            ' The total undoes that plus one, so 26 shows as "25".
            lblTotal.Text = "Total  de processos : " & FormatNumber(Convert.ToString(DataGrid1.PageSize - 1), 0)
            lblDataHora.Text = Date.Now.ToString()
            Resumo.Visible = True

        Catch ex As Exception
            Throw
        End Try
    End Sub

   
    Private Sub DataGrid1_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGrid1.EditCommand

        Dim obj As New CLSSCPE.Criptografia
        Dim script As String
        ' Column 0 of the grid must hold the case id, and the key must match the one the progress
        ' page decrypts with.
        script = "<script> window.open('../Consultas/AndamentoJudicial.aspx?idprocesso=" & obj.CriptografarURL(e.Item.Cells(0).Text, "#!$a36?@")
        script = script & "&iduser=" & obj.CriptografarURL(lblIDUser.Text, "#!$a36?@")
        script = script & "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        Response.Write(script)
    End Sub

End Class
