' Builds a one-page report of processes for the logged-in user's prefeitura from the TbProcessoAJU
' table of the DsRelatorio3 that Relatorio.ListarRelatorioProcessoSemAdvogado returns. On the
' first request Page_Load fills the user, login, prefeitura and banner labels from the session
' user and then calls GeraRelatorio. GeraRelatorio depends on lblIDPrefeitura and the ddlOrdenar
' sort code, and changing the sort runs it again. A row's edit command opens the judicial progress
' page for that process in a new window.
Imports CLSSCPE

Public Class NovoRelat23
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' An expired session on postback empties the page and stops the response before any
        ' handler runs.
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If (Not (IsPostBack)) Then
            If (Not (Session("User") Is Nothing)) Then
                Dim Prefeitura As New Prefeitura
                Dim usuario As New Usuario
                '***Início - Código para Prefeitura/Login do usuário - Início***
                Me.lblIDUser.Text = Session("User").ToString
                Me.lblLogin.Text = usuario.PegaLoginUsuario(Convert.ToInt32(Me.lblIDUser.Text))
                Me.lblIDPrefeitura.Text = Prefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(Me.lblIDUser.Text))
                Me.imgPrefeitura.ImageUrl = "../" & Prefeitura.PegaCaminhoBannerPrefeitura(CInt(Me.lblIDPrefeitura.Text))
                '***Fim - Código para Prefeitura/Login do usuário - Início***
                Me.Resumo.Visible = False
                ' On the client the print button first warns to print in landscape and then opens
                ' the print dialog.
                btnImprimir.Attributes.Add("onclick", "alert('Atenção: Para melhor visualização este relatório deverá ser impresso em modo Paisagem'); window.print();")
                btnFechar.Attributes.Add("OnClick", "fechatudo()")
                GeraRelatorio()
            Else
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

#Region "Buscas"
    Private Sub GeraRelatorio()
        Try
            Dim oRelat As New Relatorio
            Dim arquivo As New DsRelatorio3

            arquivo = oRelat.ListarRelatorioProcessoSemAdvogado(Convert.ToInt32(Me.lblIDPrefeitura.Text), CInt(Me.ddlOrdenar.SelectedValue))

            ' One extra slot keeps all rows on one page, and lblTotal later subtracts it again, so
            ' 5 rows give a size of 6 and a total of 5.
            Me.DataGrid1.PageSize = arquivo.TbProcessoAJU.Count + 1
            Me.DataGrid1.DataSource = arquivo.TbProcessoAJU
            Me.DataGrid1.DataMember = "TbProcessoAJU"
            Me.DataGrid1.DataBind()
            Me.lblTotal.Text = "Total  de processos : " & FormatNumber(Convert.ToString((Me.DataGrid1.PageSize) - 1), 0)
            Me.lblDataHora.Text = DateTime.Now.ToString
            Me.Resumo.Visible = True
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub DataGrid1_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGrid1.EditCommand
        Dim cripto As New Criptografia
        ' Cell 0 of the clicked row is taken as the process ID and, like the user ID, passed
        ' through CriptografarURL before entering the URL.
        Dim script As String = "<script> window.open('../Consultas/AndamentoJudicial.aspx?idprocesso=" & cripto.CriptografarURL(e.Item.Cells(0).Text, "CHAVE_CRIPTOGRAFIA_URL")
        script += "&iduser=" & cripto.CriptografarURL(Me.lblIDUser.Text, "CHAVE_CRIPTOGRAFIA_URL")
        script += "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        Response.Write(script)
    End Sub
#End Region

    Protected Sub ddlOrdenar_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlOrdenar.SelectedIndexChanged
        ' Queries again with the newly selected sort code instead of reordering the rows already
        ' bound.
        Me.GeraRelatorio()
    End Sub
End Class
