Imports System.Web.UI

''' <summary>
''' The cartório (physical location) menu of the main menu's "Local Físico" link: receive what was
''' sent to the cartório, search and return it, and mark the internal archive.
''' </summary>
Partial Class LocalFisico
    Inherits System.Web.UI.Page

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

    Private Sub btnReceber_Click(sender As Object, e As ImageClickEventArgs) Handles btnReceber.Click
        Response.Redirect("LocalFisico/CartorioReceber.aspx")
    End Sub

    Private Sub btnPesquisar_Click(sender As Object, e As ImageClickEventArgs) Handles btnPesquisar.Click
        Response.Redirect("LocalFisico/CartorioPesquisar.aspx")
    End Sub

    Private Sub btnArquivoInterno_Click(sender As Object, e As ImageClickEventArgs) Handles btnArquivoInterno.Click
        Response.Redirect("LocalFisico/CartorioArquivoInterno.aspx")
    End Sub
End Class
