Partial Public Class EnviarProcEmLote

    '''<summary>
    '''Form1 control.
    '''</summary>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''txtNumero control.
    '''</summary>
    Protected WithEvents txtNumero As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lkbPesquisar control.
    '''</summary>
    Protected WithEvents lkbPesquisar As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''txtAssunto control.
    '''</summary>
    Protected WithEvents txtAssunto As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LinkButton1 control.
    '''</summary>
    Protected WithEvents LinkButton1 As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''txtObs control.
    '''</summary>
    Protected WithEvents txtObs As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LinkButton2 control.
    '''</summary>
    Protected WithEvents LinkButton2 As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''txtInteressado control.
    '''</summary>
    Protected WithEvents txtInteressado As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Linkbutton3 control.
    '''</summary>
    Protected WithEvents Linkbutton3 As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''lblReceberPor control.
    '''</summary>
    Protected WithEvents lblReceberPor As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ddlUsuarios control.
    '''</summary>
    Protected WithEvents ddlUsuarios As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''ddlUsuario1 control.
    '''</summary>
    Protected WithEvents ddlUsuario1 As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''ddlProvidencia control.
    '''</summary>
    Protected WithEvents ddlProvidencia As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''RequiredFieldValidator1 control.
    '''</summary>
    Protected WithEvents RequiredFieldValidator1 As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''txtPrazo control.
    '''</summary>
    Protected WithEvents txtPrazo As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Requiredfieldvalidator2 control.
    '''</summary>
    Protected WithEvents Requiredfieldvalidator2 As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''LinkButton4 control.
    '''</summary>
    Protected WithEvents LinkButton4 As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''lblPrazoData control.
    '''</summary>
    Protected WithEvents lblPrazoData As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblMsg control.
    '''</summary>
    Protected WithEvents lblMsg As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblMsg1 control.
    '''</summary>
    Protected WithEvents lblMsg1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''btnEnviar control.
    '''</summary>
    Protected WithEvents btnEnviar As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''btnVoltar control.
    '''</summary>
    Protected WithEvents btnVoltar As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''GridAdmin control.
    '''</summary>
    Protected WithEvents GridAdmin As Global.System.Web.UI.WebControls.DataGrid

    '''<summary>
    '''lblIDUsuario control.
    '''</summary>
    Protected WithEvents lblIDUsuario As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblIDPrefeitura control.
    '''</summary>
    Protected WithEvents lblIDPrefeitura As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ValidationSummary1 control.
    '''</summary>
    Protected WithEvents ValidationSummary1 As Global.System.Web.UI.WebControls.ValidationSummary
End Class
