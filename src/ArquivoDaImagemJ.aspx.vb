Imports System.IO

''' <summary>
''' Sends back a file attached to a judicial process: the img parameter (the bare file name that
''' ConsultaAnexos puts in the link) names a file in Processos\ImagensJ.
''' </summary>
Partial Public Class ArquivoDaImagemJ
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim nome As String = Path.GetFileName(Request.QueryString("img") & "")
        Dim arquivo As String = Path.Combine(Server.MapPath("ImagensJ"), nome)
        If nome <> "" AndAlso File.Exists(arquivo) Then
            Response.Clear()
            Response.ContentType = MimeMapping.GetMimeMapping(nome)
            Response.AddHeader("Content-Disposition", "inline; filename=""" & nome & """")
            Response.WriteFile(arquivo)
            Response.End()
        Else
            lblMsg.Text = "Arquivo não encontrado."
        End If
    End Sub

End Class
