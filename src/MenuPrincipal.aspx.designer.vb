Partial Public Class MenuPrincipal

    '''<summary>
    '''Controle imgPrefeitura.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Modificar a declaração do campo movendo-o do arquivo de designer para o arquivo code-behind.
    '''</remarks>
    Protected WithEvents imgPrefeitura As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''Controle hplMeusDados.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Modificar a declaração do campo movendo-o do arquivo de designer para o arquivo code-behind.
    '''</remarks>
    Protected WithEvents hplMeusDados As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''Controle hplCadastros.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Modificar a declaração do campo movendo-o do arquivo de designer para o arquivo code-behind.
    '''</remarks>
    Protected WithEvents hplCadastros As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''Controle hplSair.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Modificar a declaração do campo movendo-o do arquivo de designer para o arquivo code-behind.
    '''</remarks>
    Protected WithEvents hplSair As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''Controle lblTipo.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Modificar a declaração do campo movendo-o do arquivo de designer para o arquivo code-behind.
    '''</remarks>
    Protected WithEvents lblTipo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Controle menu.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Modificar a declaração do campo movendo-o do arquivo de designer para o arquivo code-behind.
    '''</remarks>
    Protected WithEvents menu As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Controle lblIDUsuario.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Modificar a declaração do campo movendo-o do arquivo de designer para o arquivo code-behind.
    '''</remarks>
    Protected WithEvents lblIDUsuario As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Controle hplProcessos.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Modificar a declaração do campo movendo-o do arquivo de designer para o arquivo code-behind.
    '''</remarks>
    Protected WithEvents hplProcessos As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''Controle hplRemessas.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Modificar a declaração do campo movendo-o do arquivo de designer para o arquivo code-behind.
    '''</remarks>
    Protected WithEvents hplRemessas As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''Controle lblIDPrefeitura.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Modificar a declaração do campo movendo-o do arquivo de designer para o arquivo code-behind.
    '''</remarks>
    Protected WithEvents lblIDPrefeitura As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Controle hplPesquisa.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Modificar a declaração do campo movendo-o do arquivo de designer para o arquivo code-behind.
    '''</remarks>
    Protected WithEvents hplPesquisa As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''Controle hplLocal.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Modificar a declaração do campo movendo-o do arquivo de designer para o arquivo code-behind.
    '''</remarks>
    Protected WithEvents hplLocal As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''Controle traco1.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Modificar a declaração do campo movendo-o do arquivo de designer para o arquivo code-behind.
    '''</remarks>
    Protected WithEvents traco1 As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Controle traco2.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Modificar a declaração do campo movendo-o do arquivo de designer para o arquivo code-behind.
    '''</remarks>
    Protected WithEvents traco2 As Global.System.Web.UI.HtmlControls.HtmlGenericControl
End Class
