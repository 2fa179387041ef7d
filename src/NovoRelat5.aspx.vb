''' <summary>
''' Renders a municipality's process report in a single-page grid, with a dropdown that picks the
''' ordering of the rows. On first load, Page_Load stores the session user's id, login and
''' municipality id in labels and wires the print and close buttons. It then calls GeraRelatorio,
''' which passes that municipality id and the dropdown's value to ListarRelatorio5. Changing the
''' dropdown posts back and calls GeraRelatorio again. The grid's row command reads the stored ids
''' to open a popup.
''' </summary>
Public Class NovoRelat5
    Inherits System.Web.UI.Page

#Region " Código gerado pelo Web Form Designer "

    'Esta chamada é exigida pelo Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Protected WithEvents imgPrefeitura As System.Web.UI.WebControls.Image
    Protected WithEvents btnImprimir As System.Web.UI.WebControls.ImageButton
    Protected WithEvents btnFechar As System.Web.UI.WebControls.ImageButton
    Protected WithEvents lblMsg As System.Web.UI.WebControls.Label
    Protected WithEvents lblTotal As System.Web.UI.WebControls.Label
    Protected WithEvents DataGrid1 As System.Web.UI.WebControls.DataGrid
    Protected WithEvents lblLogin As System.Web.UI.WebControls.Label
    Protected WithEvents lblDataHora As System.Web.UI.WebControls.Label
    Protected WithEvents lblIDPrefeitura As System.Web.UI.WebControls.Label
    Protected WithEvents lblPrefeitura As System.Web.UI.WebControls.Label
    Protected WithEvents lblIDUser As System.Web.UI.WebControls.Label
    Protected WithEvents Resumo As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents ddlOrdenar As System.Web.UI.WebControls.DropDownList

    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: o Web Form Designer exige essa chamada de método
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' If the session is gone on a postback, Response.End stops the request here. Neither the
        ' reorder handler nor the row command then runs.
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If Not IsPostBack Then
            If Not Session("User") Is Nothing Then
                Dim Pref As New CLSSCPE.Prefeitura
                Dim usr As New CLSSCPE.Usuario

                ' Label text persists in view state, so the ids set on first load are still
                ' available when the dropdown or the grid posts back.
                lblIDUser.Text = Session("User").ToString
                lblLogin.Text = usr.PegaLoginUsuario(Convert.ToInt32(lblIDUser.Text))
                lblIDPrefeitura.Text = Pref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUser.Text))

                imgPrefeitura.ImageUrl = "../" & Pref.PegaCaminhoBannerPrefeitura(CInt(lblIDPrefeitura.Text))

                Resumo.Visible = False

                btnImprimir.Attributes.Add("onclick", "alert('Atenção: Para melhor visualização este relatório deverá ser impresso em modo Paisagem'); window.print();")
                btnFechar.Attributes.Add("OnClick", "fechatudo()")

                GeraRelatorio()
            Else
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

    Private Sub GeraRelatorio()
        Try
            Dim rel As New CLSSCPE.Relatorio
            Dim dsr As New CLSSCPE.DsInconsistenciaJ

            ' The dropdown's selected value must convert to an integer. It is read on every call,
            ' so a postback from ddlOrdenar rebinds with the newly chosen order.
            dsr = rel.ListarRelatorio5(Convert.ToInt32(lblIDPrefeitura.Text), CInt(ddlOrdenar.SelectedValue))

            ' Page size is the row count plus one so all rows show on one page. The total
            ' subtracts it back: 7 rows give PageSize 8 and a total of 7.
            DataGrid1.PageSize = dsr.TbProcessoJJU.Count + 1

            DataGrid1.DataSource = dsr.TbProcessoJJU
            DataGrid1.DataMember = "TbProcessoJJU"
            DataGrid1.DataBind()

            lblTotal.Text = "Total  de processos : " & FormatNumber(Convert.ToString(DataGrid1.PageSize - 1), 0)
            lblDataHora.Text = DateTime.Now.ToString
            Resumo.Visible = True
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Cell 0 of the clicked row holds the process id. It is encrypted together with the stored
    ''' user id and written as a script that opens the judicial progress page in a popup.
    ''' </summary>
    Private Sub DataGrid1_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGrid1.EditCommand
        Dim cl As New CLSSCPE.Criptografia
        Dim url As String
        url = "<script> window.open('../Consultas/AndamentoJudicial.aspx?" & _
        "idprocesso=" & cl.CriptografarURL(e.Item.Cells(0).Text, "<URLKEY>")

        url &= "&iduser=" & cl.CriptografarURL(lblIDUser.Text, "<URLKEY>") & "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        Response.Write(url)
    End Sub

    ''' <summary>
    ''' Page_Load skips report generation on postbacks, so this handler alone rebuilds the grid
    ''' after a new ordering is chosen.
    ''' </summary>
    Protected Sub ddlOrdenar_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlOrdenar.SelectedIndexChanged
        GeraRelatorio()
    End Sub

End Class
