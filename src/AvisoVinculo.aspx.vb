''' <summary>
''' Pop-up that LerPublicacaoImportada opens after the Supervisor corrects a publication's process
''' number: msg=1, exactly one process has that number (the publication is linked to it); msg=2,
''' none or several have it.
''' </summary>
Public Class AvisoVinculo
    Inherits System.Web.UI.Page

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Request.QueryString("msg") = "1" Then
            lblMsg.Text = "Número alterado. A publicação foi vinculada ao único processo encontrado com este número."
        Else
            lblMsg.Text = "Número alterado. Existe mais de um processo com este número ou nenhum: a publicação não foi vinculada."
        End If
    End Sub

End Class
