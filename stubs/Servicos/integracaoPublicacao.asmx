<%@ WebService Language="vb" Class="IntegracaoPublicacao" %>
' Stand-in for the publications service that the SOAP client src/br/adv/advise/webservice/Reference.vb
' (integracaoPublicacao) calls: getPublicacoes and getPublicacoesDescricao answer the publications of
' a period (dates yyyy-MM-dd; intCodGrupo 0 = every group; intExportada 0 = not exported yet,
' 1 = already exported), setPublicacoes marks exported the publications named "cod/ano" (several
' separated by commas) and answers how many. RPC/encoded SOAP in the client's namespace. The data is
' the file integracaoPublicacao.xml beside this one, copied to App_Data on first use; any user and
' password are accepted.
Imports System
Imports System.IO
Imports System.Collections.Generic
Imports System.Linq
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

<WebService(Namespace:=IntegracaoPublicacao.Ns)>
<WebServiceBinding(Name:="integracaoPublicacaoBinding", Namespace:=IntegracaoPublicacao.Ns)>
<SoapRpcService>
Public Class IntegracaoPublicacao
    Inherits WebService

    Public Const Ns As String = "urn:http://webservice.advise.adv.br/integracaoPublicacao.php"

    Private Shared ReadOnly Trava As New Object
    Private Shared ReadOnly Formato As New XmlSerializer(GetType(publicacao()), New XmlRootAttribute("publicacoes"))

    <WebMethod, SoapRpcMethod(Ns & "#getPublicacoes", RequestNamespace:=Ns, ResponseNamespace:=Ns, Binding:="integracaoPublicacaoBinding")>
    Public Function getPublicacoes(ByVal strUsuario As String, ByVal strSenha As String, ByVal dteDataInicial As String, ByVal dteDataFinal As String, ByVal intCodGrupo As Integer, ByVal intExportada As Integer) As <SoapElement("return")> publicacao()
        Return Periodo(dteDataInicial, dteDataFinal, intCodGrupo, intExportada)
    End Function

    <WebMethod, SoapRpcMethod(Ns & "#getPublicacoesDescricao", RequestNamespace:=Ns, ResponseNamespace:=Ns, Binding:="integracaoPublicacaoBinding")>
    Public Function getPublicacoesDescricao(ByVal strUsuario As String, ByVal strSenha As String, ByVal dteDataInicial As String, ByVal dteDataFinal As String, ByVal intCodGrupo As Integer, ByVal intExportada As Integer) As <SoapElement("return")> publicacao()
        Return Periodo(dteDataInicial, dteDataFinal, intCodGrupo, intExportada)
    End Function

    <WebMethod, SoapRpcMethod(Ns & "#setPublicacoes", RequestNamespace:=Ns, ResponseNamespace:=Ns, Binding:="integracaoPublicacaoBinding")>
    Public Function setPublicacoes(ByVal strUsuario As String, ByVal strSenha As String, ByVal strCodAnoPublicacao As String) As <SoapElement("return")> Integer
        Dim nomes As List(Of String) = If(strCodAnoPublicacao, "").Split(","c).Select(Function(s) s.Trim()).ToList()
        SyncLock Trava
            Dim todas As publicacao() = Ler()
            Dim marcadas As List(Of publicacao) = todas.Where(Function(p) nomes.Contains(p.codPublicacao & "/" & p.anoPublicacao)).ToList()
            marcadas.ForEach(Sub(p) p.publicacaoExportada = 1)
            Gravar(todas)
            Return marcadas.Count
        End SyncLock
    End Function

    Private Function Periodo(inicio As String, fim As String, grupo As Integer, exportada As Integer) As publicacao()
        SyncLock Trava
            Return Ler().Where(Function(p) String.CompareOrdinal(p.dataPublicacao, inicio) >= 0 AndAlso String.CompareOrdinal(p.dataPublicacao, fim) <= 0 AndAlso
                                   (grupo = 0 OrElse p.codGrupo = grupo) AndAlso p.publicacaoExportada = exportada).ToArray()
        End SyncLock
    End Function

    Private Function Arquivo() As String
        Dim caminho As String = Server.MapPath("~/App_Data/integracaoPublicacao.xml")
        If Not File.Exists(caminho) Then
            Directory.CreateDirectory(Path.GetDirectoryName(caminho))
            File.Copy(Server.MapPath("~/integracaoPublicacao.xml"), caminho)
        End If
        Return caminho
    End Function

    Private Function Ler() As publicacao()
        Using leitor As Stream = File.OpenRead(Arquivo())
            Return CType(Formato.Deserialize(leitor), publicacao())
        End Using
    End Function

    Private Sub Gravar(todas As publicacao())
        Using escritor As Stream = File.Create(Arquivo())
            Formato.Serialize(escritor, todas)
        End Using
    End Sub

End Class

<SoapType([Namespace]:=IntegracaoPublicacao.Ns)>
Public Class publicacao
    Public Property anoPublicacao As Integer
    Public Property codPublicacao As Integer
    Public Property edicaoDiario As Integer
    Public Property descricaoDiario As String
    Public Property paginaInicial As Integer
    Public Property paginaFinal As Integer
    Public Property dataPublicacao As String
    Public Property dataDivulgacao As String
    Public Property dataCadastro As String
    Public Property numeroProcesso As String
    Public Property cidadePublicacao As String
    Public Property orgaoDescricao As String
    Public Property varaDescricao As String
    Public Property despachoPublicacao As String
    Public Property processoPublicacao As String
    Public Property publicacaoCorrigida As Integer
    Public Property codVinculo As Integer
    Public Property nomeVinculo As String
    Public Property OABNumero As Integer
    Public Property OABEstado As String
    Public Property codIntegracao As String
    Public Property publicacaoExportada As Integer
    Public Property codGrupo As Integer
End Class
