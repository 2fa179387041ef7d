Option Strict On
Option Explicit On

Partial Public Class NovoRelat19

    '''<summary>
    '''Controle imgPrefeitura.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração de campo do arquivo de design do Web Form
    '''a seu arquivo code-behind.
    '''</remarks>
    Protected WithEvents imgPrefeitura As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''Controle btnImprimir.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração de campo do arquivo de design do Web Form
    '''a seu arquivo code-behind.
    '''</remarks>
    Protected WithEvents btnImprimir As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''Controle btnFechar.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração de campo do arquivo de design do Web Form
    '''a seu arquivo code-behind.
    '''</remarks>
    Protected WithEvents btnFechar As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''Controle lblMsg.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração de campo do arquivo de design do Web Form
    '''a seu arquivo code-behind.
    '''</remarks>
    Protected WithEvents lblMsg As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Controle lblTotal.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração de campo do arquivo de design do Web Form
    '''a seu arquivo code-behind.
    '''</remarks>
    Protected WithEvents lblTotal As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Controle DataGrid1.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração de campo do arquivo de design do Web Form
    '''a seu arquivo code-behind.
    '''</remarks>
    Protected WithEvents DataGrid1 As Global.System.Web.UI.WebControls.DataGrid

    '''<summary>
    '''Controle lblLogin.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração de campo do arquivo de design do Web Form
    '''a seu arquivo code-behind.
    '''</remarks>
    Protected WithEvents lblLogin As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Controle lblDataHora.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração de campo do arquivo de design do Web Form
    '''a seu arquivo code-behind.
    '''</remarks>
    Protected WithEvents lblDataHora As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Controle lblIDPrefeitura.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração de campo do arquivo de design do Web Form
    '''a seu arquivo code-behind.
    '''</remarks>
    Protected WithEvents lblIDPrefeitura As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Controle lblPrefeitura.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração de campo do arquivo de design do Web Form
    '''a seu arquivo code-behind.
    '''</remarks>
    Protected WithEvents lblPrefeitura As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Controle lblIDUser.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração de campo do arquivo de design do Web Form
    '''a seu arquivo code-behind.
    '''</remarks>
    Protected WithEvents lblIDUser As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Controle Resumo.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração de campo do arquivo de design do Web Form
    '''a seu arquivo code-behind.
    '''</remarks>
    Protected WithEvents Resumo As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Controle lblAssessor.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração de campo do arquivo de design do Web Form
    '''a seu arquivo code-behind.
    '''</remarks>
    Protected WithEvents lblAssessor As Global.System.Web.UI.WebControls.Label
End Class
