<%@ WebHandler Language="vb" Class="GatewaySMS" %>
' Stand-in for the SMS gateway that CLSSCPE.EnvioSMS posts to (Web.config "UrlSMS"): it records each
' message it is sent as a text file in its App_Data/sms/ folder and answers "OK".
Imports System
Imports System.IO
Imports Microsoft.VisualBasic
Imports System.Web

Public Class GatewaySMS
    Implements IHttpHandler

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim pasta As String = context.Server.MapPath("~/App_Data/sms")
        Directory.CreateDirectory(pasta)
        Dim f = context.Request.Form
        File.WriteAllText(Path.Combine(pasta, DateTime.Now.ToString("yyyyMMddHHmmssfff") & "-" & Guid.NewGuid().ToString("N") & ".txt"),
                          "celular: " & f("celular") & vbLf & "titulo: " & f("titulo") & vbLf & "agendamento: " & f("agendamento") & vbLf & f("mensagem") & vbLf)
        context.Response.ContentType = "text/plain"
        context.Response.Write("OK")
    End Sub

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

End Class
