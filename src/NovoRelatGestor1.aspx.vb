' Shows a summary of process counts for the logged-in user's prefeitura, with print and close
' buttons. On first load, Page_Load looks up the user's login and prefeitura from the session user
' id, stores them in labels and then calls GeraRelatorio, which fills one link per count from the
' first row of the report data set. Some links open a detail report in a popup on postback. A
' postback with no session user gets only an expiry message.
Imports CLSSCPE
Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Class NovoRelatGestor1 : Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Response.End stops the request here, so click handlers never run for a postback whose
        ' session has expired.
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        ' The report is built only on the first request, and the labels keep their values across
        ' postbacks through view state.
        If Not IsPostBack Then
            If Not Session("User") Is Nothing Then
                Dim objPreft As New Prefeitura
                Dim objuser As New Usuario
                lblIDUser.Text = Session("User").ToString
                lblLogin.Text = objuser.PegaLoginUsuario(Convert.ToInt32(lblIDUser.Text))
                ' lblIDPrefeitura must be filled before GeraRelatorio runs, because GeraRelatorio
                ' reads the prefeitura id back from this label.
                lblIDPrefeitura.Text = CStr(objPreft.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUser.Text)))
                ' The banner path is relative to the parent folder of this page.
                imgPrefeitura.ImageUrl = "../" & objPreft.PegaCaminhoBannerPrefeitura(CInt(lblIDPrefeitura.Text))
                ' The summary panel stays hidden unless GeraRelatorio reaches its end and shows
                ' it.
                Resumo.Visible = False
                btnImprimir.Attributes.Add("onclick", "window.print();")
                btnFechar.Attributes.Add("OnClick", "fechatudo()")
                GeraRelatorio()
            Else
                Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If

        End If

    End Sub

    Private Sub GeraRelatorio()
        Try

            Dim RelatoriosCTR As New Relatorio
            Dim objPrincipal As New DsGestor

            ' Every count below comes from row 0 of TbProcesso, so an empty table raises an
            ' exception here, before Resumo is made visible.
            objPrincipal = RelatoriosCTR.ListarRelatorioGestor1(CInt(lblIDPrefeitura.Text))

            ' FormatNumber with 0 decimals rounds and groups digits by the current culture, so
            ' 1234.6 shows as 1,235 or 1.235.
            LinkButton1.Text = FormatNumber(objPrincipal.TbProcesso(0).TotalProcessoAdmin, 0)
            LinkButton2.Text = FormatNumber(objPrincipal.TbProcesso(0).TotalProcessoJudicial, 0)
            LinkButton3.Text = FormatNumber(objPrincipal.TbProcesso(0).TotalProcessoJudicialSemAdmin, 0)
            LinkButton4.Text = FormatNumber(objPrincipal.TbProcesso(0).TotalProcessoPrecatorio, 0)
            LinkButton5.Text = FormatNumber(objPrincipal.TbProcesso(0).TotalCorrespondencia, 0)
            lkbTotal.Text = FormatNumber(objPrincipal.TbProcesso(0).TotalProcessos, 0)

            'INTERNO
            '---------------------------------------------------------------------

            LinkButton7.Text = FormatNumber(objPrincipal.TbProcesso(0).TotalProcessosAdminPrincipaisEmAndamentoNaSNIJ, 0)
            LinkButton8.Text = FormatNumber(objPrincipal.TbProcesso(0).TotalProcessosAdminApensosEmAndamentoNaSNIJ, 0)
            LinkButton9.Text = FormatNumber(objPrincipal.TbProcesso(0).TotalProcessosAdminPrincipaisEmAndamentoEnviadoOutrasSecretarias, 0)
            LinkButton10.Text = FormatNumber(objPrincipal.TbProcesso(0).TotalProcessosAdminPrincipaisEnviadosArquivoGeral, 0)
            LinkButton11.Text = FormatNumber(objPrincipal.TbProcesso(0).TotalProcessosAdminApensosEnviadosArquivoGeral, 0)

            'JUDICIARIO
            '-----------------------------------------------------------------
            LinkButton12.Text = FormatNumber(objPrincipal.TbProcesso(0).TotalProcessosJudiciaisPrincipaisEmAndamentoSNIJ, 0)
            LinkButton13.Text = FormatNumber(objPrincipal.TbProcesso(0).TotalProcessosJudiciaisApensosEmAndamentoOutrasSecretarias, 0)
            LinkButton14.Text = FormatNumber(objPrincipal.TbProcesso(0).TotalProcessosJudiciaisPrincipaisEnviadosArquivoGeral, 0)
            LinkButton15.Text = FormatNumber(objPrincipal.TbProcesso(0).TotalProcessosJudiciaisPrincipaisEnviadosOutrasSecretarias, 0)


            'DATA/HORA DA SOLICITACAO
            lblDataHora.Text = Date.Now.ToString
            Resumo.Visible = True

        Catch ex As Exception
            ' The exception is rethrown unchanged, keeping its stack trace for the page's error
            ' handling.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The written script goes out ahead of the page markup on the postback response, so the
    ''' browser opens a 1080x810 popup with the detail report when it loads.
    ''' </summary>
    Protected Sub LinkButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkButton1.Click
        Dim Script As String
        Script = "<script> window.open('NovoRelat1.aspx"
        Script += "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        Response.Write(Script)
    End Sub

    Protected Sub LinkButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkButton2.Click
        Dim Script As String
        Script = "<script> window.open('NovoRelat2.aspx"
        Script += "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        Response.Write(Script)
    End Sub

    Protected Sub LinkButton3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkButton3.Click
        Dim Script As String
        ' Opens the same page as LinkButton2, with semproc=1 in the query string.
        Script = "<script> window.open('NovoRelat2.aspx?semproc=1"
        Script += "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        Response.Write(Script)
    End Sub

    Protected Sub LinkButton4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkButton4.Click
        Dim Script As String
        ' Each handler differs only in the target page; the window features string is the same in
        ' all of them.
        Script = "<script> window.open('NovoRelat13.aspx"
        Script += "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        Response.Write(Script)
    End Sub

    Protected Sub LinkButton5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkButton5.Click
        Dim Script As String
        Script = "<script> window.open('NovoRelat16.aspx"
        Script += "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        Response.Write(Script)
    End Sub

    ''' <summary>
    ''' These handlers have empty bodies, so clicking LinkButton7 through LinkButton11 only posts
    ''' back and redisplays the page.
    ''' </summary>
    Protected Sub LinkButton7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkButton7.Click

    End Sub

    Protected Sub LinkButton8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkButton8.Click

    End Sub

    Protected Sub LinkButton9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkButton9.Click

    End Sub

    Protected Sub LinkButton10_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkButton10.Click

    End Sub

    Protected Sub LinkButton11_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkButton11.Click

    End Sub
End Class
