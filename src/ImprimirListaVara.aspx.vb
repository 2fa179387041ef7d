Imports CLSSCPE

Public Class ImprimirListaVara
    Inherits System.Web.UI.Page

#Region " Código gerado pelo Web Form Designer "

    'Chamada exigida pelo Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'OBSERVAÇÃO: o código a seguir é exigido pelo Web Form Designer
    'Não o modifique usando o editor de códigos.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: o método a seguir é exigido pelo Web Form Designer
        'Não o modifique usando o editor de códigos.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If Not IsPostBack Then
            Dim Ip As Integer
            If Session("User") IsNot Nothing Then
                lblIDUsuario.Text = Session("User")
                Dim CLSPrefeitura As New Prefeitura
                Ip = CLSPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

                Dim Info As New DsVaraJU
                Dim CLSVara As New Vara
                Info = CLSVara.ListarVara(0)
                lstvara.DataSource = Info
                ' DataMember must name the table inside DsVaraJU, or the Repeater cannot find its
                ' rows when binding.
                lstvara.DataMember = "TbVaraJU"
                lstvara.DataBind()
            Else
                ' Clearing every control leaves only the expiry message in the response, so no
                ' part of the list renders without a session user.
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

End Class
