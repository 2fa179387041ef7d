' Renders a printable manager summary of process and publication counts for the organization tied
' to the logged-in user, with each count shown as a link button that opens a detail page.
' Page_Load resolves the session user to a login, an organization ID and a banner, storing the IDs
' in labels. It then calls GeraRelatorio once, on the first GET, which queries several Relatorio
' datasets with that organization ID and writes nineteen formatted counts. Later postbacks come
' only from the link buttons, and their handlers write a script that opens a popup rather than
' reloading the counts.
Imports CLSSCPE
Imports System
Imports System.Web.UI

Public Class NovoRelatGestor
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' On a postback with no session user, the page is emptied and Response.End stops
        ' processing, so no click handler runs and no popup script is written.
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        ' Counts are built only on the first request; postbacks keep the link button texts from
        ' view state instead of querying again.
        If Not (IsPostBack) Then
            If Not Session("User") Is Nothing Then
                Dim clsPref As New Prefeitura
                Dim clsUser As New Usuario
                ' The session value is turned to text and then parsed with Convert.ToInt32, so a
                ' non-numeric session value throws a FormatException here.
                lblIDUser.Text = Session("User").ToString()
                lblLogin.Text = clsUser.PegaLoginUsuario(Convert.ToInt32(lblIDUser.Text))
                lblIDPrefeitura.Text = clsPref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUser.Text))
                ' The "../" prefix makes the banner path resolve one folder above this page's URL.
                imgPrefeitura.ImageUrl = "../" + clsPref.PegaCaminhoBannerPrefeitura(lblIDPrefeitura.Text)
                ' Resumo stays hidden until GeraRelatorio reaches its last line, so a failed query
                ' never shows a partly filled summary.
                Resumo.Visible = False
                btnImprimir.Attributes.Add("onclick", "window.print();")
                btnFechar.Attributes.Add("OnClick", "fechatudo()")
                GeraRelatorio()

            Else
                ' Unlike the postback branch, this path does not call Response.End; clearing
                ' Controls is what keeps the rest of the page from rendering.
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If


        End If
    End Sub
    Private Sub GeraRelatorio()
        Try
            Dim obj As New Relatorio
            ' These New instances are discarded, because each variable is replaced by the dataset
            ' that the matching Relatorio call returns.
            Dim ds As New DsGestor
            Dim dsJud As New DsProcessoCartorio
            Dim dsJud3Meses As New DsRelatorio3
            Dim dsArqInt As New DsProcessoCartorio
            Dim ds5 As New DsInconsistenciaJ
            Dim ds4 As New DsInconsistenciaA
            Dim ds13 As New DsRelatorio3
            ds = obj.ListarRelatorioGestor(lblIDPrefeitura.Text)
            dsJud = obj.ListarRelatorioProcessoAdminSemMovto30dias(lblIDPrefeitura.Text, "TODOS", 1)
            dsJud3Meses = obj.ListarRelatorioProcessoJudicialMais30Dias(lblIDPrefeitura.Text, "TODOS", 1)
            dsArqInt = obj.ListarRelatorioProcessoArquivoInterno(lblIDPrefeitura.Text, 1)
            ds5 = obj.ListarRelatorio5(lblIDPrefeitura.Text, 1)
            ds4 = obj.ListarRelatorio4(lblIDPrefeitura.Text)
            ds13 = obj.ListarRelatorioProcessoSemAdvogado(lblIDPrefeitura.Text, 1)
            ' Most counts are columns of the first TbProcesso row, so an empty TbProcesso table
            ' throws here. FormatNumber with 0 digits rounds and groups using the current culture,
            ' e.g. 12345 becomes "12,345" under en-US.
            LinkButton1.Text = FormatNumber(ds.TbProcesso(0).TotalProcessoAdmin, 0)
            LinkButton2.Text = FormatNumber(ds.TbProcesso(0).TotalProcessoJudicial, 0)
            LinkButton3.Text = FormatNumber(ds.TbProcesso(0).TotalProcessoPrecatorio, 0)
            LinkButton4.Text = FormatNumber(ds.TbProcesso(0).TotalCorrespondencia, 0)
            LinkButton5.Text = FormatNumber(ds.TbProcesso(0).TotalProcessos, 0)
            LinkButton6.Text = FormatNumber(ds.TbProcesso(0).TotalProcessoMais30DiasCartorio, 0)
            ' Counts 7, 8, 10, 16, 17 and 18 come from row counts of separate datasets rather than
            ' from TbProcesso totals.
            LinkButton7.Text = FormatNumber(dsJud.TbProcessoAJU.Count, 0)
            LinkButton8.Text = FormatNumber(dsJud3Meses.TbProcessoAJU.Count, 0)
            LinkButton9.Text = FormatNumber(ds.TbProcesso(0).TotalProcessosCartorio, 0)
            LinkButton10.Text = FormatNumber(dsArqInt.TbProcessoAJU.Count, 0)
            LinkButton11.Text = FormatNumber(ds.TbProcesso(0).TotalProcessosEspeciais, 0)
            LinkButton12.Text = FormatNumber(ds.TbProcesso(0).TotalPublicacao, 0)
            LinkButton13.Text = FormatNumber(ds.TbProcesso(0).TotalPublicacaoNaoLida, 0)
            LinkButton14.Text = FormatNumber(ds.TbProcesso(0).TotalPublicacaoNaoVinculada, 0)
            LinkButton15.Text = FormatNumber(ds.TbProcesso(0).TotalProcessosPendenteRecebimento, 0)
            LinkButton16.Text = FormatNumber(ds4.TbProcessoAJU.Count, 0)
            LinkButton17.Text = FormatNumber(ds5.TbProcessoJJU.Count, 0)
            LinkButton18.Text = FormatNumber(ds13.TbProcessoAJU.Count, 0)
            LinkButton19.Text = FormatNumber(ds.TbProcesso(0).TotalProcessosArquivoGeral, 0)
            ' The time is the server's clock in the server culture's default format, not the
            ' browser's.
            lblDataHora.Text = DateTime.Now.ToString()
            Resumo.Visible = True
        Catch ex As Exception
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Response.Write puts the script before the page markup, so the browser runs it on load after
    ''' the postback and opens NovoRelat1.aspx in a fixed-size, scrollable, resizable window. Every
    ''' handler below follows the same pattern with a different target page.
    ''' </summary>
    Protected Sub LinkButton1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LinkButton1.Click
        Dim scriptString As String = "<script> window.open('NovoRelat1.aspx"
        scriptString &= "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        Response.Write(scriptString)
    End Sub

    Protected Sub LinkButton2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LinkButton2.Click
        Dim scriptString As String = "<script> window.open('NovoRelat2.aspx"
        scriptString &= "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        Response.Write(scriptString)
    End Sub

    Protected Sub LinkButton3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LinkButton3.Click
        Dim scriptString As String = "<script> window.open('NovoRelat13.aspx"
        scriptString &= "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        Response.Write(scriptString)
    End Sub

    Protected Sub LinkButton4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LinkButton4.Click
        Dim scriptString As String = "<script> window.open('NovoRelat16.aspx"
        scriptString &= "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        Response.Write(scriptString)
    End Sub

    Protected Sub LinkButton5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LinkButton5.Click
        Dim scriptString As String = "<script> window.open('NovoRelat28.aspx"
        scriptString &= "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        Response.Write(scriptString)
    End Sub

    Protected Sub LinkButton6_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LinkButton6.Click
        Dim scriptString As String = "<script> window.open('NovoRelat11.aspx"
        scriptString &= "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        Response.Write(scriptString)
    End Sub

    Protected Sub LinkButton7_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LinkButton7.Click
        Dim scriptString As String = "<script> window.open('NovoRelat25.aspx"
        scriptString &= "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        Response.Write(scriptString)
    End Sub

    Protected Sub LinkButton8_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LinkButton8.Click
        Dim scriptString As String = "<script> window.open('NovoRelat24.aspx"
        scriptString &= "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        Response.Write(scriptString)
    End Sub

    ''' <summary>
    ''' LinkButton9 opens the same NovoRelat1.aspx as LinkButton1, even though its count comes from
    ''' a different total.
    ''' </summary>
    Protected Sub LinkButton9_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LinkButton9.Click
        Dim scriptString As String = "<script> window.open('NovoRelat1.aspx"
        scriptString &= "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        Response.Write(scriptString)
    End Sub

    Protected Sub LinkButton10_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LinkButton10.Click
        Dim scriptString As String = "<script> window.open('NovoRelat22.aspx"
        scriptString &= "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        Response.Write(scriptString)
    End Sub

    Protected Sub LinkButton11_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LinkButton11.Click
        Dim scriptString As String = "<script> window.open('NovoRelat3.aspx"
        scriptString &= "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        Response.Write(scriptString)
    End Sub

    ''' <summary>
    ''' With an empty body, clicking LinkButton13 only posts back and re-renders the stored counts,
    ''' without opening a popup.
    ''' </summary>
    Protected Sub LinkButton13_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LinkButton13.Click

    End Sub

    Protected Sub LinkButton14_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LinkButton14.Click

    End Sub

    ''' <summary>
    ''' LinkButton15 opens NovoRelat26.aspx; the count it shows comes from
    ''' TotalProcessosPendenteRecebimento.
    ''' </summary>
    Protected Sub LinkButton15_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LinkButton15.Click
        Dim scriptString As String = "<script> window.open('NovoRelat26.aspx"
        scriptString &= "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        Response.Write(scriptString)
    End Sub

    ''' <summary>
    ''' LinkButton16 matches the ListarRelatorio4 count and opens NovoRelat4.aspx.
    ''' </summary>
    Protected Sub LinkButton16_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LinkButton16.Click
        Dim scriptString As String = "<script> window.open('NovoRelat4.aspx"
        scriptString &= "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        Response.Write(scriptString)
    End Sub

    ''' <summary>
    ''' LinkButton17 matches the ListarRelatorio5 count and opens NovoRelat5.aspx.
    ''' </summary>
    Protected Sub LinkButton17_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LinkButton17.Click
        Dim scriptString As String = "<script> window.open('NovoRelat5.aspx"
        scriptString &= "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        Response.Write(scriptString)
    End Sub

    ''' <summary>
    ''' LinkButton18 matches the count from ListarRelatorioProcessoSemAdvogado and opens
    ''' NovoRelat23.aspx.
    ''' </summary>
    Protected Sub LinkButton18_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LinkButton18.Click
        Dim scriptString As String = "<script> window.open('NovoRelat23.aspx"
        scriptString &= "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        Response.Write(scriptString)
    End Sub

    ''' <summary>
    ''' LinkButton19 is the third button that opens NovoRelat1.aspx, alongside LinkButton1 and
    ''' LinkButton9.
    ''' </summary>
    Protected Sub LinkButton19_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LinkButton19.Click
        Dim scriptString As String = "<script> window.open('NovoRelat1.aspx"
        scriptString &= "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        Response.Write(scriptString)
    End Sub

    ''' <summary>
    ''' As with LinkButton13 and LinkButton14, clicking LinkButton12 only causes a postback with no
    ''' popup.
    ''' </summary>
    Protected Sub LinkButton12_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LinkButton12.Click

    End Sub
End Class
