Option Strict On
Option Explicit On


Partial Public Class CartorioPesquisar

    '''<summary>
    '''Controle ValidationSummary1.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração de campo do arquivo de designer ao arquivo code-behind.
    '''</remarks>
    Protected WithEvents ValidationSummary1 As Global.System.Web.UI.WebControls.ValidationSummary

    '''<summary>
    '''Controle lblIDUsuario.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração de campo do arquivo de designer ao arquivo code-behind.
    '''</remarks>
    Protected WithEvents lblIDUsuario As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Controle gridLocalFisico.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração de campo do arquivo de designer ao arquivo code-behind.
    '''</remarks>
    Protected WithEvents gridLocalFisico As Global.System.Web.UI.WebControls.DataGrid

    '''<summary>
    '''Controle txtNumProcesso.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração de campo do arquivo de designer ao arquivo code-behind.
    '''</remarks>
    Protected WithEvents txtNumProcesso As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Controle txtData.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração de campo do arquivo de designer ao arquivo code-behind.
    '''</remarks>
    Protected WithEvents txtData As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Controle lblMensagem.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração de campo do arquivo de designer ao arquivo code-behind.
    '''</remarks>
    Protected WithEvents lblMensagem As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Controle Imagebutton3.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração de campo do arquivo de designer ao arquivo code-behind.
    '''</remarks>
    Protected WithEvents Imagebutton3 As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''Controle ImageButton1.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração de campo do arquivo de designer ao arquivo code-behind.
    '''</remarks>
    Protected WithEvents ImageButton1 As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''Controle ImageButton2.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração de campo do arquivo de designer ao arquivo code-behind.
    '''</remarks>
    Protected WithEvents ImageButton2 As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''Controle Imagebutton4.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração de campo do arquivo de designer ao arquivo code-behind.
    '''</remarks>
    Protected WithEvents Imagebutton4 As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''Controle Imagebutton5.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração de campo do arquivo de designer ao arquivo code-behind.
    '''</remarks>
    Protected WithEvents Imagebutton5 As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''Controle Imagebutton6.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração de campo do arquivo de designer ao arquivo code-behind.
    '''</remarks>
    Protected WithEvents Imagebutton6 As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''Controle txtAssunto.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração de campo do arquivo de designer ao arquivo code-behind.
    '''</remarks>
    Protected WithEvents txtAssunto As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Controle txtInteressado.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração de campo do arquivo de designer ao arquivo code-behind.
    '''</remarks>
    Protected WithEvents txtInteressado As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Controle lblNumero.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração de campo do arquivo de designer ao arquivo code-behind.
    '''</remarks>
    Protected WithEvents lblNumero As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Controle ddlOrdenar.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração de campo do arquivo de designer ao arquivo code-behind.
    '''</remarks>
    Protected WithEvents ddlOrdenar As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Controle lblIDBusca.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração de campo do arquivo de designer ao arquivo code-behind.
    '''</remarks>
    Protected WithEvents lblIDBusca As Global.System.Web.UI.WebControls.Label
End Class
