Option Strict On
Option Explicit On


Partial Public Class ImprimirListaAssunto

    '''<summary>
    '''Controle lblIDUsuario.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração do campo do arquivo de design no arquivo code-behind.
    '''</remarks>
    Protected WithEvents lblIDUsuario As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Controle lstassunto.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração do campo do arquivo de design no arquivo code-behind.
    '''</remarks>
    Protected WithEvents lstassunto As Global.System.Web.UI.WebControls.Repeater
End Class
