Imports CLSSCPE

''' <summary>
''' Printable list of lawyers for the logged-in user's municipality, meant to open in its own
''' window.
''' </summary>
Public Class ImprimirListaAdvogado
    Inherits System.Web.UI.Page

#Region " Código gerado pelo Web Form Designer "

    'Esta chamada é exigida pelo Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'Declaração de espaço reservado exigida pelo Web Form Designer.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: O código a seguir é exigido pelo Web Form Designer
        'Não o modifique usando o editor de código.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Coloque aqui o código de usuário para inicializar a página
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If IsPostBack = False Then
            ' Without a user in session, the page is emptied and only the expiry message is
            ' written.
            If Session("User") IsNot Nothing Then
                lblIDUsuario.Text = CStr(Session("User"))
                Dim objprefeitura As New Prefeitura
                Dim IDPrefeitura As Integer = objprefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
                Dim dsadvogadoju As New DsAdvogadoJU
                Dim objadvogado As New Advogado
                dsadvogadoju = objadvogado.ListarAdvogado(IDPrefeitura, 0)
                lstadvogado.DataSource = dsadvogadoju
                ' DataMember must name a table in the returned dataset, or the bind fails.
                lstadvogado.DataMember = "TbAdvogadoJU"
                lstadvogado.DataBind()
            Else
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

End Class
