Option Strict On
Option Explicit On


Partial Public Class ImprimirListaForum

    '''<summary>
    '''Controle orgao.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração do campo do arquivo de design no arquivo code-behind.
    '''</remarks>
    Protected WithEvents orgao As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''Controle lblIDUsuario.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração do campo do arquivo de design no arquivo code-behind.
    '''</remarks>
    Protected WithEvents lblIDUsuario As Global.System.Web.UI.WebControls.Label
End Class
