''' <summary>
''' Shows, for the user's city hall, a grid of assessors with a process count per row, plus a grand
''' total of all counts. The first load reads the user, login, city hall ID and banner from the
''' session and builds the report at once. Changing the sort option rebuilds it, and editing a row
''' opens NovoRelat19 in a popup, passing the user ID and that row's assessor encrypted in the URL.
''' </summary>
Public Class NovoRelat18
    Inherits System.Web.UI.Page


#Region " Código gerado pelo Web Form Designer "

    'O Web Form Designer requer esta chamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: o método requer o código da Web Form Designer
        'Não o modifique com o editor de códigos.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' An expired session on postback clears the page, writes the message and ends the
        ' response, so the sort and edit handlers never run.
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If Not IsPostBack Then
            If Session("User") IsNot Nothing Then
                Dim cPref As New CLSSCPE.Prefeitura
                Dim cUser As New CLSSCPE.Usuario

                Me.lblIDUser.Text = Session("User").ToString()
                Me.lblLogin.Text = cUser.PegaLoginUsuario(Convert.ToInt32(Me.lblIDUser.Text))
                Me.lblIDPrefeitura.Text = cPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(Me.lblIDUser.Text))
                Me.imgPrefeitura.ImageUrl = "../" & cPref.PegaCaminhoBannerPrefeitura(Me.lblIDPrefeitura.Text)
                Me.Resumo.Visible = False
                Me.btnImprimir.Attributes.Add("onclick", "window.print();")
                Me.btnFechar.Attributes.Add("OnClick", "fechatudo()")
                ' The report is generated on first load with the default sort, with no search
                ' button needed.
                GeraRelatorio()
            Else
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

    Private Sub GeraRelatorio()
        Try
            Dim cRel As New CLSSCPE.Relatorio
            Dim dsAss As New CLSSCPE.DsRelatorioAssessor
            Dim i, iTot, iTotAll As Integer

            dsAss = cRel.ListarRelatorioAssessorResponsavel(Convert.ToInt32(Me.lblIDPrefeitura.Text), Convert.ToInt16(ddlOrdenar.SelectedValue))
            ' iTot is the row count plus one, so all rows land on one grid page and Items can be
            ' indexed directly.
            iTot = dsAss.TbProcessoJJU.Count + 1
            Me.DataGrid1.PageSize = iTot
            Me.DataGrid1.DataSource = dsAss
            Me.DataGrid1.DataMember = "TbProcessoJJU"
            Me.DataGrid1.DataBind()

            iTotAll = 0
            ' The loop runs from 0 to iTot minus 2, which covers exactly the bound rows; with zero
            ' rows it runs from 0 to -1, does nothing, and the total stays 0.
            For i = 0 To iTot - 2
                ' Column 1 must hold an integer; otherwise Convert throws and the exception is
                ' rethrown. For example, counts of 4, 2 and 5 give a total of 11.
                iTotAll = iTotAll + Convert.ToInt32(Me.DataGrid1.Items(i).Cells(1).Text)
            Next

            Me.lblTotal.Text = "Total  de processos : " & FormatNumber(iTotAll.ToString, 0)

            Me.lblDataHora.Text = Date.Now.ToString
            Me.Resumo.Visible = True
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The sort list posts back on change, and the report is rebuilt with the new order.
    ''' </summary>
    Private Sub ddlOrdenar_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlOrdenar.SelectedIndexChanged
        GeraRelatorio()
    End Sub

    Private Sub DataGrid1_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGrid1.EditCommand
        Dim funcoes As New CLSSCPE.Criptografia
        Dim scriptString As String = "<script> window.open('NovoRelat19.aspx?iduser="

        scriptString += funcoes.CriptografarURL(Me.lblIDUser.Text, "CHAVE_URL_PLACEHOLDER")
        ' Cell 0 of the clicked row identifies the assessor passed to the detail page.
        scriptString += "&assessor=" & funcoes.CriptografarURL(e.Item.Cells(0).Text, "CHAVE_URL_PLACEHOLDER")
        scriptString += "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')</script>"

        Response.Write(scriptString)
    End Sub
End Class
