Imports System.Web.UI
Imports System.Web.UI.WebControls


Partial Class EscolhaRelatorio
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' A postback with no session clears the page and ends the response; a first request with no
    ''' session also clears the page and writes the message, but it is not ended.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If Not IsPostBack Then
            If Session.Item("User") IsNot Nothing Then
                lblIDUsuario.Text = Session.Item("User")
            Else
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

    Private Sub btnRelatorioAdmin_Click(sender As Object, e As ImageClickEventArgs) Handles btnRelatorioAdmin.Click
        ' The path is relative, so the report pages must sit in the same folder as this page.
        Response.Redirect("Relatorios.aspx")
    End Sub

    Private Sub btnRelatorioJudicial_Click(sender As Object, e As ImageClickEventArgs) Handles btnRelatorioJudicial.Click
        Response.Redirect("RelatoriosJ.aspx")
    End Sub

    Private Sub btnRelatorioPrecatorio_Click(sender As Object, e As ImageClickEventArgs) Handles btnRelatorioPrecatorio.Click
        Response.Redirect("RelatoriosPrec.aspx")
    End Sub
End Class
