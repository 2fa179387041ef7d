Option Strict On
Option Explicit On


Partial Public Class DetalheArquivoPublicacoes

    '''<summary>
    '''Controle ImageButton2.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Modificar a declaração do campo da localização do arquivo de projeto original.
    '''</remarks>
    Protected WithEvents ImageButton2 As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''Controle ValidationSummary1.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Modificar a declaração do campo da localização do arquivo de projeto original.
    '''</remarks>
    Protected WithEvents ValidationSummary1 As Global.System.Web.UI.WebControls.ValidationSummary

    '''<summary>
    '''Controle lblIDUsuario.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Modificar a declaração do campo da localização do arquivo de projeto original.
    '''</remarks>
    Protected WithEvents lblIDUsuario As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Controle GridPublicacao.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Modificar a declaração do campo da localização do arquivo de projeto original.
    '''</remarks>
    Protected WithEvents GridPublicacao As Global.System.Web.UI.WebControls.DataGrid

    '''<summary>
    '''Controle lblIDArquivo.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Modificar a declaração do campo da localização do arquivo de projeto original.
    '''</remarks>
    Protected WithEvents lblIDArquivo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Controle ddlOrdem.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Modificar a declaração do campo da localização do arquivo de projeto original.
    '''</remarks>
    Protected WithEvents ddlOrdem As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Controle lkbImprimir.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Modificar a declaração do campo da localização do arquivo de projeto original.
    '''</remarks>
    Protected WithEvents lkbImprimir As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''Controle lblMsg.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Modificar a declaração do campo da localização do arquivo de projeto original.
    '''</remarks>
    Protected WithEvents lblMsg As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Controle Imagebutton1.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Modificar a declaração do campo da localização do arquivo de projeto original.
    '''</remarks>
    Protected WithEvents Imagebutton1 As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''Controle txtObservacoesLote.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Modificar a declaração do campo da localização do arquivo de projeto original.
    '''</remarks>
    Protected WithEvents txtObservacoesLote As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Controle Linkbutton1.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Modificar a declaração do campo da localização do arquivo de projeto original.
    '''</remarks>
    Protected WithEvents Linkbutton1 As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''Controle txtEmail.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Modificar a declaração do campo da localização do arquivo de projeto original.
    '''</remarks>
    Protected WithEvents txtEmail As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Controle Imagebutton3.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Modificar a declaração do campo da localização do arquivo de projeto original.
    '''</remarks>
    Protected WithEvents Imagebutton3 As Global.System.Web.UI.WebControls.ImageButton
End Class
