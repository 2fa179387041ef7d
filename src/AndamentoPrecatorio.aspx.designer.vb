Partial Public Class AndamentoPrecatorio

    Protected WithEvents lblIDUsuario As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblIDProcesso As Global.System.Web.UI.WebControls.Label
    Protected WithEvents imgPrefeitura As Global.System.Web.UI.WebControls.Image
    Protected WithEvents lkbImprimir As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents lblNumOrdem As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblNatureza As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblOrdemTribunal As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblExecucao As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblProcJudicial As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblOrdemProcJudicial As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblProcAdmin As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblAssunto As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblValorCondenacao As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblValorRequisitado As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblValorAtualizado As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblDataValor As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblQuitado As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblObs As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblDtCad As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblUsuarioCad As Global.System.Web.UI.WebControls.Label
    Protected WithEvents gridInteressado As Global.System.Web.UI.WebControls.DataGrid
    Protected WithEvents gridParcelas As Global.System.Web.UI.WebControls.DataGrid
    Protected WithEvents lblQtdade As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblDtImpressao As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblUsuario As Global.System.Web.UI.WebControls.Label

    Private designerPlaceholderDeclaration As System.Object

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

End Class
