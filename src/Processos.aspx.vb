''' <summary>
''' Menu of the process screens (judicial, administrative, correspondence, precatórios, documents);
''' each of them comes back here.
''' </summary>
Public Class Processos
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' With no session, a postback is ended after the message, while a first request only clears
    ''' the controls and writes it.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If Not IsPostBack Then
            If Session("User") Is Nothing Then
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

    Private Sub btnJudicial_Click(sender As Object, e As System.Web.UI.ImageClickEventArgs) Handles btnJudicial.Click
        ' All five targets are relative paths under a Processos subfolder of this page's folder.
        Response.Redirect("Processos/ProcJudicial.aspx")
    End Sub

    Private Sub btnAdmin_Click(sender As Object, e As System.Web.UI.ImageClickEventArgs) Handles btnAdmin.Click
        Response.Redirect("Processos/ProcAdmin.aspx")
    End Sub

    Private Sub btnCorrespondencia_Click(sender As Object, e As System.Web.UI.ImageClickEventArgs) Handles btnCorrespondencia.Click
        Response.Redirect("Processos/Correspondenc.aspx")
    End Sub

    Private Sub btnPrecatorio_Click(sender As Object, e As System.Web.UI.ImageClickEventArgs) Handles btnPrecatorio.Click
        Response.Redirect("Processos/Precatorio.aspx")
    End Sub

    Private Sub btnDocumentos_Click(sender As Object, e As System.Web.UI.ImageClickEventArgs) Handles btnDocumentos.Click
        Response.Redirect("Processos/ControleDeDocumentos.aspx")
    End Sub

End Class
