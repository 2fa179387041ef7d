''' <summary>
''' Builds a one-page printable audit report of the actions a searched login performed within a date
''' range, for the municipality of the logged-in user. On first load, Page_Load decrypts the date
''' range and the searched login from the query string into labels. It then resolves the viewer's
''' login, municipality and banner, wires the print and close buttons, and calls GeraRelatorio,
''' which reads those labels back to query the audit data. The labels are the state the two methods
''' share, so they must be filled before GeraRelatorio runs.
''' </summary>
Public Class NovoRelat12
    Inherits System.Web.UI.Page

#Region " Código gerado pelo Web Form Designer "

    'Chamada requerida pelo Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: o código a seguir é necessário para o Web Form Designer
        'Não o modifique usando o editor de código.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
        If IsPostBack AndAlso Session("User") Is Nothing Then
            ' On a postback after the session is lost, the controls are removed so only the
            ' message renders, and Response.End stops the rest of the page lifecycle.
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If Not Page.IsPostBack Then
            If Not Session("User") Is Nothing Then
                Dim obj As New CLSSCPE.Criptografia
                Dim objP As New CLSSCPE.Prefeitura
                Dim objU As New CLSSCPE.Usuario

                lblIDUser.Text = Session("User").ToString
                lblDtInicio.Text = obj.DescriptografarURL(Request.QueryString("inicial"), "#!$a36?@")
                lblDtFim.Text = obj.DescriptografarURL(Request.QueryString("final"), "#!$a36?@")
                lblLoginPesq.Text = obj.DescriptografarURL(Request.QueryString("user"), "#!$a36?@")

                lblLogin.Text = objU.PegaLoginUsuario(Convert.ToInt32(lblIDUser.Text))

                ' The municipality ID is kept as label text and GeraRelatorio converts it back to
                ' an integer, so it must hold a number.
                lblIDPrefeitura.Text = objP.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUser.Text))
                imgPrefeitura.ImageUrl = "../" & objP.PegaCaminhoBannerPrefeitura(lblIDPrefeitura.Text)

                ' The summary stays hidden until GeraRelatorio finishes binding without an
                ' exception.
                Resumo.Visible = False
                btnImprimir.Attributes.Add("onclick", "window.print();")

                btnFechar.Attributes.Add("OnClick", "fechatudo()")

                GeraRelatorio()
            Else
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If

    End Sub

    Private Sub GeraRelatorio()
        Try
            Dim objA As New CLSSCPE.Auditoria
            Dim ds As New CLSSCPE.DsAcoes
            Dim objU As New CLSSCPE.Usuario
            Dim total As Integer

            ' The searched login is resolved to a user ID within the viewer's municipality before
            ' the actions are listed.
            Dim IDUser As Integer = objU.PegaIDUsuarioPorLogin(Convert.ToInt32(lblIDPrefeitura.Text), lblLoginPesq.Text)

            ds = objA.ListarAcoesEfetuadas(Convert.ToInt32(lblIDPrefeitura.Text), IDUser, lblDtInicio.Text, lblDtFim.Text, 2)

            ' The page size is set one above the row count so every row fits on a single grid
            ' page; for 5 rows, PageSize is 6 and the label below shows 6 - 1 = 5.
            total = ds.TbAuditoriaJU.Count + 1

            DataGrid1.PageSize = total
            DataGrid1.DataSource = ds.TbAuditoriaJU
            DataGrid1.DataMember = "TbAuditoriaJU"
            DataGrid1.DataBind()

            lblTotal.Text = "Total  de ações : " & Convert.ToString(total - 1)

            lblDataHora.Text = DateTime.Now.ToString()

            Resumo.Visible = True

        Catch ex As Exception
            Throw
        End Try
    End Sub

End Class
