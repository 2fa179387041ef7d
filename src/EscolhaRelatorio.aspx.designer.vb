Option Strict On
Option Explicit On


Partial Public Class EscolhaRelatorio

    '''<summary>
    '''lblIDUsuario control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblIDUsuario As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''btnRelatorioAdmin control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnRelatorioAdmin As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''btnRelatorioJudicial control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnRelatorioJudicial As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''btnRelatorioPrecatorio control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnRelatorioPrecatorio As Global.System.Web.UI.WebControls.ImageButton
End Class
