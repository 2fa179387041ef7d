Imports System.Net

''' <summary>Document control (Processos/ControleDeDocumentos) and its edit page AlterarDocumentos.</summary>
Public Class DocumentoTestes

    ''' <summary>
    ''' Every document test enters the page the same way: through Processos.aspx and its
    ''' btnDocumentos image. The path is asserted so a refused or broken redirect fails here. The
    ''' same navigator is returned so it can be chained after Entrar or ComoSupervisor.
    ''' </summary>
    Private Shared Function AbrirComo(n As Navegador) As Navegador
        n.Abrir("Processos.aspx")
        n.ClicarImagem("btnDocumentos")
        Assert.EndsWith("/Processos/ControleDeDocumentos.aspx", n.Endereco.AbsolutePath)
        Return n
    End Function

    ''' <summary>The page lets only the user IDs it names register and edit; the seed gives user 11 the login "documentos".</summary>
    Private Shared Function ComoDocumentos() As Navegador
        Dim n As New Navegador
        ' Each call makes a new Navegador, so each test gets its own session cookie and its own
        ' page state.
        n.Entrar("documentos", "documentos123")
        Return AbrirComo(n)
    End Function

    ''' <summary>
    ''' The result is the prefix plus the first 12 hex digits of a GUID in upper case, such as
    ''' "ANTES " followed by 12 characters from 0-9A-F. The subject is unique per run, so Linha only
    ''' finds rows this test created. It also holds no regex metacharacters, so it can go into a
    ''' pattern unescaped.
    ''' </summary>
    Private Shared Function Novo(prefixo As String) As String
        Return prefixo & " " & Guid.NewGuid().ToString("N").Substring(0, 12).ToUpper()
    End Function

    ''' <summary>
    ''' Fills every field the save needs. tipo is the ddlTipoDocumento option value ("1" to "5").
    ''' The default date 10/03/2025 and the reference "REF " plus the subject are what the listing
    ''' and edit assertions later expect.
    ''' </summary>
    Private Shared Function Salvar(n As Navegador, tipo As String, assunto As String, Optional data As String = "10/03/2025") As String
        Return n.ClicarImagem("btnSalvar", New Dictionary(Of String, String) From {
            {"ddlTipoDocumento", tipo}, {"txtData", data}, {"txtAssunto", assunto}, {"txtDestinatario", "SECRETARIA DA FAZENDA"},
            {"txtReferencia", "REF " & assunto}, {"txtRecebido", "JOAO"}, {"txtAndamento", "EM ANDAMENTO"}})
    End Function

    ''' <summary>The number in "Ofício Nº 7 adicionado(a) com sucesso."; 0 when there is none.</summary>
    Private Shared Function Numero(pagina As String, tipo As String) As Integer
        ' The type name is escaped and the message's literal parentheses and dot are escaped, so
        ' only this exact message matches. For tipo "Circular" and "Circular Nº 12 adicionado(a)
        ' com sucesso." the result is 12. A failed save or a different type name yields 0, which
        ' callers reject with num > 0.
        Dim m = Regex.Match(pagina, Regex.Escape(tipo) & " Nº (\d+) adicionado\(a\) com sucesso\.")
        Return If(m.Success, CInt(m.Groups(1).Value), 0)
    End Function

    ''' <summary>The grid row showing the subject (HTML decoded), or "" when the grid has none.</summary>
    Private Shared Function Linha(pagina As String, assunto As String) As String
        ' The tempered (?:(?!</tr>).)* parts stop the match from crossing a row boundary, so it is
        ' exactly one row containing that subject cell. Singleline lets "." span line breaks.
        ' Decoding turns &#39; and accented entities into plain characters for later comparisons
        ' and the Alterar pattern.
        Return WebUtility.HtmlDecode(Regex.Match(pagina, "<tr[^>]*>(?:(?!</tr>).)*<td>" & assunto & "</td>(?:(?!</tr>).)*</tr>", RegexOptions.Singleline).Value)
    End Function

    Private Shared Function Aba(n As Navegador, botao As String) As String
        ' The tab buttons are posted as name=value submit fields, with any value, and this
        ' switches the grid to that document type.
        Return n.Enviar(New Dictionary(Of String, String) From {{botao, "aba"}})
    End Function

    Private Shared Function Alterar(n As Navegador, assunto As String) As String
        ' Takes the __doPostBack target of the row's "Alterar" link, matching the apostrophes that
        ' HtmlDecode restored in Linha. An empty result means the row or link is missing and fails
        ' before anything is posted.
        Dim alvo = Regex.Match(Linha(n.Pagina, assunto), "__doPostBack\('([^']+)'[^>]*>Alterar<").Groups(1).Value
        Assert.NotEqual("", alvo)
        Return n.Postar(alvo)
    End Function

    <Theory>
    <InlineData("1", "Ofício", "btnOficios")>
    <InlineData("2", "Memorando", "btnMemorandos")>
    <InlineData("3", "Circular", "btnCirculares")>
    <InlineData("4", "Requisição", "btnRequisicoes")>
    <InlineData("5", "Ordem de Serviço", "btnOrdensDeServicos")>
    Public Sub RegistraEListaPorTipo(tipo As String, nome As String, botao As String)
        Dim n = ComoDocumentos()
        Dim assunto = Novo("DOCUMENTO")
        ' Type code, display name and tab button go together per InlineData row. The display name
        ' must match the type name in the success message.
        Dim num = Numero(Salvar(n, tipo, assunto), nome)
        Assert.True(num > 0, n.Pagina)
        ' Grid columns run type code, number, date, subject, so this checks the saved number and
        ' the default date land in the right cells.
        Assert.Contains("<td>" & tipo & "</td><td>" & num & "</td><td>10/03/2025</td><td>" & assunto & "</td>", Linha(n.Pagina, assunto))

        ' The type is checked as absent from another tab (Memorandos for Ofício, Ofícios for the
        ' rest) and then present on its own tab.
        Assert.Equal("", Linha(Aba(n, If(tipo = "1", "btnMemorandos", "btnOficios")), assunto))
        Assert.NotEqual("", Linha(Aba(n, botao), assunto))
    End Sub

    <Fact>
    Public Sub NumeraCadaTipoEmSequencia()
        Dim n = ComoDocumentos()
        Dim oficio = Numero(Salvar(n, "1", Novo("NUMERO")), "Ofício")
        Dim memorando = Numero(Salvar(n, "2", Novo("NUMERO")), "Memorando")
        ' An ofício and a memorando are saved between the checks, so each type must keep its own
        ' counter: the next ofício is the earlier one plus 1, whatever the memorando got.
        Assert.Equal(oficio + 1, Numero(Salvar(n, "1", Novo("NUMERO")), "Ofício"))
        Assert.Equal(memorando + 1, Numero(Salvar(n, "2", Novo("NUMERO")), "Memorando"))
    End Sub

    <Fact>
    Public Sub AlteraUmDocumento()
        Dim n = ComoDocumentos()
        Dim antes = Novo("ANTES"), depois = Novo("DEPOIS")
        Dim num = Numero(Salvar(n, "3", antes), "Circular")

        Alterar(n, antes)
        Assert.EndsWith("/Processos/AlterarDocumentos.aspx", n.Endereco.AbsolutePath)
        Assert.Contains("Circular Nº " & num, n.Pagina)
        ' Campos reads the edit form as loaded, proving the saved subject and reference are shown
        ' there.
        Assert.Equal(antes, n.Campos()("txtAssunto"))
        Assert.Equal("REF " & antes, n.Campos()("txtReferencia"))
        ' Only subject and date are overridden; Enviar posts every other field as loaded, so type
        ' and number stay unchanged.
        Assert.Contains("O Documento foi alterado com sucesso.", n.ClicarImagem("ImageButton1",
            New Dictionary(Of String, String) From {{"txtAssunto", depois}, {"txtData", "11/03/2025"}}))

        n.ClicarImagem("ImageButton2")
        Assert.EndsWith("/Processos/ControleDeDocumentos.aspx", n.Endereco.AbsolutePath)
        ' The edited circular is looked up on the Circulares tab. It must keep type 3 and its
        ' number, show the new date and subject, and the old subject must no longer appear.
        Aba(n, "btnCirculares")
        Assert.Contains("<td>3</td><td>" & num & "</td><td>11/03/2025</td><td>" & depois & "</td>", Linha(n.Pagina, depois))
        Assert.Equal("", Linha(n.Pagina, antes))
    End Sub

    <Fact>
    Public Sub VoltarLevaAoMenuProcessos()
        Dim n = ComoDocumentos()
        n.ClicarImagem("btnVoltar")
        Assert.EndsWith("/Processos.aspx", n.Endereco.AbsolutePath)
    End Sub

    <Fact>
    Public Sub CamposObrigatoriosEDataInvalidaNaoSalvam()
        Dim n = ComoDocumentos()
        ' Every required field is sent empty, so each validator message plus the generic error
        ' must appear together.
        Dim pagina = n.ClicarImagem("btnSalvar", New Dictionary(Of String, String) From {
            {"ddlTipoDocumento", ""}, {"txtData", ""}, {"txtAssunto", ""}, {"txtDestinatario", ""}, {"txtReferencia", ""}, {"txtRecebido", ""}})
        For Each aviso In {"Selecione o tipo do documento.", "Informe a data.", "Informe o assunto.", "Informe o destinatário.", "Informe a referência.", "Informe o recebido."}
            Assert.Contains(aviso, pagina)
        Next
        Assert.Contains("Desculpe, ocorreu algum problema.", pagina)

        Dim assunto = Novo("DATA")
        ' 31/02/2025 is not a real date. The save must give the generic error, show no success
        ' message, and leave no row under Ofícios.
        Assert.Contains("Desculpe, ocorreu algum problema.", Salvar(n, "1", assunto, "31/02/2025"))
        Assert.DoesNotContain("adicionado(a) com sucesso.", n.Pagina)
        Assert.Equal("", Linha(Aba(n, "btnOficios"), assunto))
    End Sub

    <Fact>
    Public Sub SupervisorForaDaListaSoVeOficios()
        Dim assunto = Novo("PERMISSAO")
        ' The document is created by the "documentos" user, whose session is discarded once the
        ' row exists.
        Salvar(ComoDocumentos(), "1", assunto)

        Dim n = AbrirComo(Navegador.ComoSupervisor())
        ' The supervisor still sees the ofício in the list but is refused the Circulares tab, a
        ' new save, and the Alterar postback. The Alterar link itself is still rendered, since
        ' Alterar asserts it was found.
        Assert.NotEqual("", Linha(n.Pagina, assunto))
        Assert.Contains("Acesso não permitido.", Aba(n, "btnCirculares"))
        Assert.Contains("Usuário não possui permissão para incluir o documento.", Salvar(n, "1", Novo("NEGADO")))
        Assert.Contains("Acesso não permitido para alteração.", Alterar(n, assunto))
    End Sub

End Class
