Imports System.IO

''' <summary>
''' Sends back a file attached to an administrative process: the img parameter (the file name that
''' AndamentoAdmin and ConsultaAnexos put in the link) names a file in Processos\ImagensA.
''' </summary>
Partial Public Class ArquivoDaImagemA
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim nome As String = Path.GetFileName(Request.QueryString("img") & "")
        Dim arquivo As String = Path.Combine(Server.MapPath("ImagensA"), nome)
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
