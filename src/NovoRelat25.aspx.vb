Imports System.Web.UI.WebControls

Partial Class NovoRelat25
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' A postback with no session user clears the page and ends the response before any event
        ' handler can read the empty labels.
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If IsPostBack = False Then

            If Not (Session("User") Is Nothing) Then
                Dim objPref As New CLSSCPE.Prefeitura
                Dim objUser As New CLSSCPE.Usuario
                lblIDUser.Text = Session("User").ToString
                lblLogin.Text = objUser.PegaLoginUsuario(Convert.ToInt32(lblIDUser.Text))

                lblIDPrefeitura.Text = objPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUser.Text))
                imgPrefeitura.ImageUrl = "../" & objPref.PegaCaminhoBannerPrefeitura(CInt(lblIDPrefeitura.Text))

                Resumo.visible = False

                btnImprimir.Attributes.Add("onclick", "alert('Atenção: Para melhor visualização este relatório deverá ser impresso em modo Paisagem'); window.print();")
                btnFechar.Attributes.Add("OnClick", "fechatudo()")

                ListarUsuarios()

            Else
                ' A first request with no session shows only the message, and the response is not
                ' ended here.
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

    Private Sub ListarUsuarios()
        Dim ObjUsuario As New CLSSCPE.Usuario
        Dim ds As New CLSSCPE.DsUsuarioJU
        ds = ObjUsuario.ListarUsuario(Convert.ToInt32(lblIDPrefeitura.Text), 0)
        ddlUsuario.DataSource = ds.TbUsuarioJU
        ddlUsuario.DataTextField = "Login"
        ddlUsuario.DataBind()
        ddlUsuario.Items.Add("TODOS")
        ddlUsuario.Items(ddlUsuario.Items.Count - 1).Selected = True
    End Sub

    Private Sub GeraRelatorio()
        Try
            Dim objRel As New CLSSCPE.Relatorio
            Dim ds As New CLSSCPE.DsProcessoCartorio
            ds = objRel.ListarRelatorioProcessoAdminSemMovto30dias(CInt(lblIDPrefeitura.Text), ddlUsuario.SelectedValue, CInt(ddlOrdenar.SelectedValue))

            ' PageSize is the row count plus one so all rows show on one page. For example, 10
            ' rows give 11, and zero rows still give 1.
            DataGrid1.PageSize = ds.TbProcessoAJU.Count + 1
            DataGrid1.DataSource = ds
            DataGrid1.DataMember = "TbProcessoAJU"
            DataGrid1.DataBind()

            ' The total is PageSize minus one, which is the bound row count: 11 − 1 = 10.
            lblTotal.Text = "Total  de processos : " & FormatNumber(Convert.ToString(DataGrid1.PageSize - 1), 0)

            lblDataHora.Text = DateTime.Now.ToString

            Me.Resumo.Visible = True

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Protected Sub btnPesquisar_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnPesquisar.Click
        GeraRelatorio()
    End Sub

    Private Sub DataGrid1_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGrid1.EditCommand
        Dim objCriptografia As New CLSSCPE.Criptografia
        ' Cell 0 of the clicked row supplies the process id. It is encrypted together with the
        ' user id before the script that opens AndamentoAdmin is written into the response.
        Dim strA As String = "<script> window.open('../Consultas/AndamentoAdmin.aspx?idprocesso=" & objCriptografia.CriptografarURL(e.Item.Cells(0).Text, "URL_CRYPTO_KEY")
        strA += "&iduser=" & objCriptografia.CriptografarURL(lblIDUser.Text, "URL_CRYPTO_KEY")
        strA += "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        Response.Write(strA)

    End Sub

    Private Sub DataGrid1_ItemDataBound(ByVal sender As System.Object, ByVal e As System.Web.UI.WebControls.DataGridItemEventArgs) Handles DataGrid1.ItemDataBound
        ' Only data rows are checked, so header and footer cells are left as they are.
        If e.Item.ItemType = ListItemType.AlternatingItem Or e.Item.ItemType = ListItemType.Item Then

            ' Columns 4 and 9 are blanked only when their rendered text is exactly "01/01/1900",
            ' so any other date format passes through unchanged.
            If e.Item.Cells(4).Text = "01/01/1900" Then
                e.Item.Cells(4).Text = ""
            End If
            If e.Item.Cells(9).Text = "01/01/1900" Then
                e.Item.Cells(9).Text = ""
            End If
        End If

    End Sub

    Protected Sub ddlOrdenar_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlOrdenar.SelectedIndexChanged
        GeraRelatorio()
    End Sub
End Class
