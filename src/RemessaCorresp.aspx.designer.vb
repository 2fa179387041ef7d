Option Strict On
Option Explicit On

Partial Public Class RemessaCorresp

    '''<summary>
    '''Controle lblAssunto.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração do campo do arquivo de designer a um arquivo code-behind.
    '''</remarks>
    Protected WithEvents lblAssunto As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Controle ddlUsuarios.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração do campo do arquivo de designer a um arquivo code-behind.
    '''</remarks>
    Protected WithEvents ddlUsuarios As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Controle RequiredFieldValidator1.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração do campo do arquivo de designer a um arquivo code-behind.
    '''</remarks>
    Protected WithEvents RequiredFieldValidator1 As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''Controle txtPrazo.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração do campo do arquivo de designer a um arquivo code-behind.
    '''</remarks>
    Protected WithEvents txtPrazo As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Controle Requiredfieldvalidator2.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração do campo do arquivo de designer a um arquivo code-behind.
    '''</remarks>
    Protected WithEvents Requiredfieldvalidator2 As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''Controle LinkButton1.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração do campo do arquivo de designer a um arquivo code-behind.
    '''</remarks>
    Protected WithEvents LinkButton1 As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''Controle lblPrazoData.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração do campo do arquivo de designer a um arquivo code-behind.
    '''</remarks>
    Protected WithEvents lblPrazoData As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Controle ImageButton1.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração do campo do arquivo de designer a um arquivo code-behind.
    '''</remarks>
    Protected WithEvents ImageButton1 As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''Controle ImageButton2.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração do campo do arquivo de designer a um arquivo code-behind.
    '''</remarks>
    Protected WithEvents ImageButton2 As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''Controle lblMsg.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração do campo do arquivo de designer a um arquivo code-behind.
    '''</remarks>
    Protected WithEvents lblMsg As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Controle ValidationSummary1.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração do campo do arquivo de designer a um arquivo code-behind.
    '''</remarks>
    Protected WithEvents ValidationSummary1 As Global.System.Web.UI.WebControls.ValidationSummary

    '''<summary>
    '''Controle lblIDUsuario.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração do campo do arquivo de designer a um arquivo code-behind.
    '''</remarks>
    Protected WithEvents lblIDUsuario As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Controle lblIDProcesso.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração do campo do arquivo de designer a um arquivo code-behind.
    '''</remarks>
    Protected WithEvents lblIDProcesso As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Controle Validationsummary2.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração do campo do arquivo de designer a um arquivo code-behind.
    '''</remarks>
    Protected WithEvents Validationsummary2 As Global.System.Web.UI.WebControls.ValidationSummary

    '''<summary>
    '''Controle lblDataReceb.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração do campo do arquivo de designer a um arquivo code-behind.
    '''</remarks>
    Protected WithEvents lblDataReceb As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Controle lblTemProcAdmin.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração do campo do arquivo de designer a um arquivo code-behind.
    '''</remarks>
    Protected WithEvents lblTemProcAdmin As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Controle lblEspecie.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração do campo do arquivo de designer a um arquivo code-behind.
    '''</remarks>
    Protected WithEvents lblEspecie As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Controle lblNum.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração do campo do arquivo de designer a um arquivo code-behind.
    '''</remarks>
    Protected WithEvents lblNum As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Controle lblDataDocto.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração do campo do arquivo de designer a um arquivo code-behind.
    '''</remarks>
    Protected WithEvents lblDataDocto As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Controle lbllk.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração do campo do arquivo de designer a um arquivo code-behind.
    '''</remarks>
    Protected WithEvents lbllk As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Controle ddlProvidencia.
    '''</summary>
    '''<remarks>
    '''Campo gerado automaticamente.
    '''Para modificar, mova a declaração do campo do arquivo de designer a um arquivo code-behind.
    '''</remarks>
    Protected WithEvents ddlProvidencia As Global.System.Web.UI.WebControls.DropDownList
End Class
