Option Strict On
Option Explicit On


Partial Public Class ImprimirListaUsuario

    '''<summary>
    '''Controle lblIDUsuario.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração do campo do arquivo de design no arquivo code-behind.
    '''</remarks>
    Protected WithEvents lblIDUsuario As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Controle orgao.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração do campo do arquivo de design no arquivo code-behind.
    '''</remarks>
    Protected WithEvents orgao As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''Controle usuario.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração do campo do arquivo de design no arquivo code-behind.
    '''</remarks>
    Protected WithEvents usuario As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''Controle lstusuario.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração do campo do arquivo de design no arquivo code-behind.
    '''</remarks>
    Protected WithEvents lstusuario As Global.System.Web.UI.WebControls.Repeater
End Class
