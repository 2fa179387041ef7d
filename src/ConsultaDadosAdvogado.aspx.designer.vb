Partial Public Class ConsultaDadosAdvogado

    Protected WithEvents lblIDUsuario As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblNome As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblOAB As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblCPF As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblRG As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblEndereco As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblNumero As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblComplemento As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblCEP As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblBairro As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblCidade As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblEstado As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblFone1 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblFone2 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblCelular As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblEmail As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblAdvogadoPrefeitura As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblIDAdvogado As Global.System.Web.UI.WebControls.Label

    Private designerPlaceholderDeclaration As System.Object

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
End Class
