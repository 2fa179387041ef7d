Partial Public Class NovoRelat16

    '''<summary>
    '''Controle imgPrefeitura.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Modificar a declaração de campo somente mover a declaração de um arquivo de designer para um arquivo code-behind.
    '''</remarks>
    Protected WithEvents imgPrefeitura As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''Controle Image1.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Modificar a declaração de campo somente mover a declaração de um arquivo de designer para um arquivo code-behind.
    '''</remarks>
    Protected WithEvents Image1 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''Controle txtDtInicio.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Modificar a declaração de campo somente mover a declaração de um arquivo de designer para um arquivo code-behind.
    '''</remarks>
    Protected WithEvents txtDtInicio As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Controle txtDtFim.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Modificar a declaração de campo somente mover a declaração de um arquivo de designer para um arquivo code-behind.
    '''</remarks>
    Protected WithEvents txtDtFim As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Controle btnPesquisar.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Modificar a declaração de campo somente mover a declaração de um arquivo de designer para um arquivo code-behind.
    '''</remarks>
    Protected WithEvents btnPesquisar As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''Controle btnImprimir.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Modificar a declaração de campo somente mover a declaração de um arquivo de designer para um arquivo code-behind.
    '''</remarks>
    Protected WithEvents btnImprimir As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''Controle btnFechar.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Modificar a declaração de campo somente mover a declaração de um arquivo de designer para um arquivo code-behind.
    '''</remarks>
    Protected WithEvents btnFechar As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''Controle lblMsg.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Modificar a declaração de campo somente mover a declaração de um arquivo de designer para um arquivo code-behind.
    '''</remarks>
    Protected WithEvents lblMsg As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Controle DataGrid1.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Modificar a declaração de campo somente mover a declaração de um arquivo de designer para um arquivo code-behind.
    '''</remarks>
    Protected WithEvents DataGrid1 As Global.System.Web.UI.WebControls.DataGrid

    '''<summary>
    '''Controle lblLogin.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Modificar a declaração de campo somente mover a declaração de um arquivo de designer para um arquivo code-behind.
    '''</remarks>
    Protected WithEvents lblLogin As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Controle lblDataHora.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Modificar a declaração de campo somente mover a declaração de um arquivo de designer para um arquivo code-behind.
    '''</remarks>
    Protected WithEvents lblDataHora As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Controle lblIDPrefeitura.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Modificar a declaração de campo somente mover a declaração de um arquivo de designer para um arquivo code-behind.
    '''</remarks>
    Protected WithEvents lblIDPrefeitura As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Controle lblPrefeitura.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Modificar a declaração de campo somente mover a declaração de um arquivo de designer para um arquivo code-behind.
    '''</remarks>
    Protected WithEvents lblPrefeitura As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Controle lblIDUser.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Modificar a declaração de campo somente mover a declaração de um arquivo de designer para um arquivo code-behind.
    '''</remarks>
    Protected WithEvents lblIDUser As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Controle Resumo.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Modificar a declaração de campo somente mover a declaração de um arquivo de designer para um arquivo code-behind.
    '''</remarks>
    Protected WithEvents Resumo As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Controle ddlUsuario.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Modificar a declaração de campo somente mover a declaração de um arquivo de designer para um arquivo code-behind.
    '''</remarks>
    Protected WithEvents ddlUsuario As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Controle ddlOrdenar.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Modificar a declaração de campo somente mover a declaração de um arquivo de designer para um arquivo code-behind.
    '''</remarks>
    Protected WithEvents ddlOrdenar As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Controle lblTotal.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Modificar a declaração de campo somente mover a declaração de um arquivo de designer para um arquivo code-behind.
    '''</remarks>
    Protected WithEvents lblTotal As Global.System.Web.UI.WebControls.Label
End Class
