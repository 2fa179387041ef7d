Imports System.Net
Imports System.Net.Http

''' <summary>
''' Drives the site the test script started, as a browser does: keeps the session cookie, posts a
''' page's form back with its hidden fields (__VIEWSTATE, __EVENTVALIDATION...), follows redirects.
''' </summary>
Public Class Navegador

    Public Shared ReadOnly Base As New Uri(If(Environment.GetEnvironmentVariable("SITE_URL"), "http://127.0.0.1:18080/"))

    Private ReadOnly cliente As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer}) With {.BaseAddress = Base}

    ''' <summary>A browser's User-Agent: Mono renders the pages with their client script for it.</summary>
    Public Const Chromium As String = "Mozilla/5.0 (X11; Linux x86_64) AppleWebKit/537.36 (KHTML, like Gecko) Chrome/120.0 Safari/537.36"

    Public Property Pagina As String = ""
    Public Property Endereco As Uri

    Public Sub New(Optional agente As String = Nothing)
        If agente IsNot Nothing Then cliente.DefaultRequestHeaders.TryAddWithoutValidation("User-Agent", agente)
    End Sub

    Public Function Abrir(url As String) As String
        Return Receber(cliente.GetAsync(url).Result)
    End Function

    Private Function Receber(resposta As HttpResponseMessage) As String
        Endereco = resposta.RequestMessage.RequestUri
        Pagina = resposta.Content.ReadAsStringAsync().Result
        Return Pagina
    End Function

    ''' <summary>Value of each input of the page's form (text, hidden, checked boxes) and selected options.</summary>
    Public Function Campos() As Dictionary(Of String, String)
        Dim valores As New Dictionary(Of String, String)
        For Each m As Match In Regex.Matches(Pagina, "<input\b[^>]*>")
            Dim tipo = Atributo(m.Value, "type")
            Dim nome = Atributo(m.Value, "name")
            If nome Is Nothing OrElse {"submit", "image", "button", "file"}.Contains(tipo) Then Continue For
            If (tipo = "checkbox" OrElse tipo = "radio") AndAlso Not m.Value.Contains("checked") Then Continue For
            valores(nome) = WebUtility.HtmlDecode(If(Atributo(m.Value, "value"), If(tipo = "checkbox", "on", "")))
        Next
        For Each m As Match In Regex.Matches(Pagina, "<select\b[^>]*name=""([^""]+)""[^>]*>(.*?)</select>", RegexOptions.Singleline)
            Dim opcao = Regex.Match(m.Groups(2).Value, "<option selected=""selected"" value=""([^""]*)""")
            If Not opcao.Success Then opcao = Regex.Match(m.Groups(2).Value, "<option[^>]*value=""([^""]*)""")
            If opcao.Success Then valores(m.Groups(1).Value) = WebUtility.HtmlDecode(opcao.Groups(1).Value)
        Next
        For Each m As Match In Regex.Matches(Pagina, "<textarea\b[^>]*name=""([^""]+)""[^>]*>(.*?)</textarea>", RegexOptions.Singleline)
            valores(m.Groups(1).Value) = WebUtility.HtmlDecode(m.Groups(2).Value)
        Next
        Return valores
    End Function

    Private Shared Function Atributo(tag As String, nome As String) As String
        Dim m = Regex.Match(tag, "\b" & nome & "=""([^""]*)""")
        Return If(m.Success, m.Groups(1).Value, Nothing)
    End Function

    ''' <summary>Posts the form with the given fields changed; a submit button is posted as name=value.</summary>
    Public Function Enviar(alterados As IDictionary(Of String, String)) As String
        Dim campos = Me.Campos()
        For Each par In alterados
            campos(par.Key) = par.Value
        Next
        Dim acao = WebUtility.HtmlDecode(Regex.Match(Pagina, "<form[^>]*action=""([^""]*)""").Groups(1).Value)
        Return Receber(cliente.PostAsync(New Uri(Endereco, acao), New FormUrlEncodedContent(campos)).Result)
    End Function

    ''' <summary>Posts the form as multipart/form-data with a file in the given file input, as a browser uploads it.</summary>
    Public Function EnviarArquivo(campoArquivo As String, nomeArquivo As String, conteudo As Byte(), alterados As IDictionary(Of String, String)) As String
        Dim campos = Me.Campos()
        For Each par In alterados
            campos(par.Key) = par.Value
        Next
        Dim corpo As New MultipartFormDataContent
        For Each par In campos
            corpo.Add(New StringContent(par.Value), par.Key)
        Next
        corpo.Add(New ByteArrayContent(conteudo), campoArquivo, nomeArquivo)
        Dim acao = WebUtility.HtmlDecode(Regex.Match(Pagina, "<form[^>]*action=""([^""]*)""").Groups(1).Value)
        Return Receber(cliente.PostAsync(New Uri(Endereco, acao), corpo).Result)
    End Function

    ''' <summary>Posts a LinkButton, a grid command or an AutoPostBack list (__EVENTTARGET), with the given fields changed.</summary>
    Public Function Postar(alvo As String, Optional alterados As IDictionary(Of String, String) = Nothing) As String
        Dim campos As New Dictionary(Of String, String) From {{"__EVENTTARGET", alvo}, {"__EVENTARGUMENT", ""}}
        If alterados IsNot Nothing Then
            For Each par In alterados
                campos(par.Key) = par.Value
            Next
        End If
        Return Enviar(campos)
    End Function

    ''' <summary>Posts the command link with this text in the grid row whose HTML is given.</summary>
    Public Function Comando(linha As String, link As String) As String
        Dim alvo = Regex.Match(linha, "__doPostBack\(&#39;([^&]+)&#39;[^>]*>" & link & "<").Groups(1).Value
        Assert.NotEqual("", alvo)
        Return Postar(alvo)
    End Function

    Public Function ClicarImagem(botao As String, Optional alterados As IDictionary(Of String, String) = Nothing) As String
        Dim campos As New Dictionary(Of String, String) From {{botao & ".x", "5"}, {botao & ".y", "5"}}
        If alterados IsNot Nothing Then
            For Each par In alterados
                campos(par.Key) = par.Value
            Next
        End If
        Return Enviar(campos)
    End Function

    Public Function Entrar(login As String, senha As String) As String
        Abrir("Acesso.aspx")
        Return Enviar(New Dictionary(Of String, String) From {{"txtLogin", login}, {"txtSenha", senha}, {"btnEntrar", "Entrar"}})
    End Function

    Public Shared Function ComoSupervisor() As Navegador
        Dim n As New Navegador
        n.Entrar("supervisor", "supervisor123")
        Return n
    End Function

    Public Shared Function ComoNivel2() As Navegador
        Dim n As New Navegador
        n.Entrar("usuario", "usuario123")
        Return n
    End Function

End Class
