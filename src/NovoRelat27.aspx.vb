Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports CLSSCPE

Public Class NovoRelat27
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Page_Load follows the same session check as the other report pages. On the first request it
    ''' only sets the ids, the banner and the button scripts; the grid stays empty until a search is
    ''' run.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If Not IsPostBack Then
            If Session("User") IsNot Nothing Then
                Dim cPrefeitura As New Prefeitura
                Dim cLogin As New Usuario

                'função do teste aqui
                lblIDUser.Text = Session("User").ToString

                lblLogin.Text = cLogin.PegaLoginUsuario(Convert.ToInt32(lblIDUser.Text))

                lblIDPrefeitura.Text = cPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUser.Text))
                ' The banner path comes back relative to the site root, so "../" is prefixed for
                ' this page's folder.
                imgPrefeitura.ImageUrl = "../" & cPrefeitura.PegaCaminhoBannerPrefeitura(lblIDPrefeitura.Text)
                Resumo.Visible = False
                btnImprimir.Attributes.Add("onclick", "window.print();")
                btnFechar.Attributes.Add("OnClick", "fechatudo()")
            Else
                'não existe usuario logado
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If

        End If

    End Sub

    Private Sub PopulaGrid()
        Dim cRelatorio As New Relatorio
        Dim ds1 As New DsRelatorio1


        ' The search combines the city-hall id, the partial party name, the two archive drop-downs
        ' and the sort order.
        ds1 = cRelatorio.ListarRelatorioProcessoAdmineJudicialPorParte(lblIDPrefeitura.Text, txtInteressado.Text, ddlArquivado.SelectedValue, ddlArquivoInterno.SelectedValue, ddlOrdenar.SelectedValue)
        With DataGrid1
            ' Row count plus one keeps the full result on one page. For example, 7 rows give a
            ' PageSize of 8.
            .PageSize = ds1.TbProcessoAJU.Count + 1 'deixa a listagem sem pagenação
            .DataSource = ds1
            .DataMember = "TbProcessoAJU"
            .DataBind()
        End With

        ' The total is recovered as PageSize minus 1, which equals the row count. In the example
        ' above, 8 - 1 shows 7, and FormatNumber with zero decimals adds digit grouping.
        lblTotal.Text = "Total  de processos : " & FormatNumber(Convert.ToString(DataGrid1.PageSize - 1), 0) 'conta o total de processos listados



        lblDataHora.Text = DateTime.Now.ToString
        Resumo.Visible = True

    End Sub

    Protected Sub btnPesquisar_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnPesquisar.Click
        ' An empty name field only shows the message and leaves the grid unchanged.
        If txtInteressado.Text <> "" Then
            lblMsg.Text = ""
            PopulaGrid()
        Else
            lblMsg.Text = "Favor informe o nome ou parte do nome da parte."
        End If
    End Sub

    Private Sub DataGrid1_EditCommand(ByVal source As Object, ByVal e As DataGridCommandEventArgs) Handles DataGrid1.EditCommand
        'variável que exibirá o javascript
        If e.Item.Cells(1).Text = "ADMINISTRATIVO" Then
            Dim condb As New Criptografia
            'armazena o codigo na sessao para enviar para o suporte
            Session("IDProc") = CType(e.Item.Cells(0).Text, String)
            Dim sScript As String = "<script> window.open('../Consultas/AndamentoAdmin.aspx?idprocesso=" & condb.CriptografarURL(CType(e.Item.Cells(0).Text, String), "#!$a36?@")
            sScript = sScript & "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
            Response.Write(sScript)

        Else
            Dim condb As New Criptografia
            Dim sScript As String = "<script> window.open('../Consultas/AndamentoJudicial.aspx?idprocesso=" & condb.CriptografarURL(CType(e.Item.Cells(0).Text, String), "#!$a36?@")
            ' Only the judicial link also carries the encrypted user id taken from lblIDUser. Only
            ' the administrative branch stores IDProc in the session.
            sScript = sScript & "&iduser=" & condb.CriptografarURL(lblIDUser.Text, "#!$a36?@")
            sScript = sScript & "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
            Response.Write(sScript)

        End If
    End Sub

    ''' <summary>
    ''' Unlike the search button, a sort change runs the query even when the name field is empty.
    ''' </summary>
    Protected Sub ddlOrdenar_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlOrdenar.SelectedIndexChanged
        PopulaGrid()
    End Sub

End Class
