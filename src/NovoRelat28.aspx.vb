' Renders a report of processes filtered by a party name. On first load, Page_Load copies the
' session user id into lblIDUser, then fills lblLogin and lblIDPrefeitura from it, and sets up the
' banner and the print and close buttons. Later events read these labels, not the session. Both
' the search button and a sort change call PopulaGrid, which binds every result on one page and
' shows the summary. A row command writes a script that opens the administrative or judicial
' progress page for that row, chosen by the row's second cell.
Imports System.Web.UI


Public Partial Class NovoRelat28
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            If (Not Session("User") Is Nothing) Then
                Dim oPrefeitura As New CLSSCPE.Prefeitura
                Dim oUsuario As New CLSSCPE.Usuario
                lblIDUser.Text = Session("User").ToString
                lblLogin.Text = oUsuario.PegaLoginUsuario(Convert.ToInt32(lblIDUser.Text))
                lblIDPrefeitura.Text = oPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUser.Text))

                'LISTA IMAGEM DA PREFEITURA'
                imgPrefeitura.ImageUrl = "../" & oPrefeitura.PegaCaminhoBannerPrefeitura(CInt(lblIDPrefeitura.Text))

                ' The summary panel stays hidden until PopulaGrid binds a result.
                Resumo.Visible = False

                btnImprimir.Attributes.Add("onclick", "window.print();")
                btnFechar.Attributes.Add("OnClick", "fechatudo()")


            Else
                ' With no session on first load, the page's controls are removed so only the
                ' expiry message is rendered.
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        ElseIf Session("User") Is Nothing Then
            ' On a postback, stops the request here so no search or sort event queries the report.
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
    End Sub

    Private Sub PopulaGrid()
        Dim oRelatorio As New CLSSCPE.Relatorio
        Dim ds As New CLSSCPE.DsRelatorio1
        ' The sort code is parsed from the dropdown's value, so every item value must be an
        ' integer.
        ds = oRelatorio.ListarRelatorioProcessoAdmineJudicialPorUsuario(CInt(lblIDPrefeitura.Text), txtInteressado.Text, CInt(Me.ddlOrdenar.SelectedValue))

        With DataGrid1
            ' PageSize is set to the row count plus one so all rows fit on a single page. For
            ' example, 25 rows give a PageSize of 26.
            .PageSize = ds.TbProcessoAJU.Count + 1
            .DataSource = ds
            .DataMember = "TbProcessoAJU"
            .DataBind()
        End With
        ' The total subtracts the extra one back out, so 26 becomes 25, formatted with no
        ' decimals.
        Me.lblTotal.Text = "Total  de processos : " & FormatNumber(Convert.ToString(DataGrid1.PageSize - 1), 0)

        'DataHora'
        lblDataHora.Text = Date.Now.ToString

        Resumo.Visible = True

    End Sub

    Protected Sub btnPesquisar_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnPesquisar.Click
        ' An empty name blocks the search. A sort change calls PopulaGrid directly and skips this
        ' check.
        If txtInteressado.Text <> "" Then
            Me.lblMsg.Text = ""
            Me.PopulaGrid()
        Else
            Me.lblMsg.Text = "Favor informe o nome ou parte do nome da parte."
        End If
    End Sub


    Private Sub DataGrid1_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGrid1.ItemCommand
        ''Segurança das variáveis via Query String com a criptografia'''
        If e.Item.Cells(1).Text = "ADMINISTRATIVO" Then
            Dim clsCript As New CLSSCPE.Criptografia
            ' Only this branch also keeps the raw process id from the first cell in the session.
            ' Both branches pass it encrypted in the query string.
            Session("IDProc") = e.Item.Cells(0).Text
            Dim csname As String = "<script> window.open('../Consultas/AndamentoAdmin.aspx?idprocesso=" & clsCript.CriptografarURL(e.Item.Cells(0).Text, "CHAVE_CRIPTOGRAFIA_URL")
            csname += "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
            Response.Write(csname)
        Else
            Dim clsCript As New CLSSCPE.Criptografia
            Dim csname As String = "<script> window.open('../Consultas/AndamentoJudicial.aspx?idprocesso=" & clsCript.CriptografarURL(e.Item.Cells(0).Text, "CHAVE_CRIPTOGRAFIA_URL")
            ' The judicial page also receives the current user id, encrypted with the same call
            ' and key.
            csname += "&iduser=" & clsCript.CriptografarURL(Me.lblIDUser.Text, "CHAVE_CRIPTOGRAFIA_URL")
            csname += "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
            Response.Write(csname)

        End If

    End Sub

    Protected Sub ddlOrdenar_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlOrdenar.SelectedIndexChanged
        Me.PopulaGrid()
    End Sub
End Class
