''' <summary>Correspondence (Processos/Correspondenc, AlterarCorrespondenc, RemessaCorresp, Consultas/AndamentoCorrespondencia).</summary>
Public Class CorrespondenciaTestes

    Private Shared Function NomeUnico(prefixo As String) As String
        ' Eight hex characters from a new GUID make the name unique per test, e.g. "REMETENTE
        ' 1A2B3C4D". Uppercasing lets assertions compare it verbatim with the page text.
        Return (prefixo & " " & Guid.NewGuid().ToString("N").Substring(0, 8)).ToUpper()
    End Function

    ''' <summary>Registers a new party to be the sender, then opens the correspondence page from the Processos menu.</summary>
    Public Shared Function AbrirComRemetente(n As Navegador) As String
        Dim remetente = NomeUnico("Remetente")
        ' The party is registered through the parties page, so the correspondence page can find it
        ' as sender.
        n.Abrir("Cadastros/CadParte.aspx?lk=1")
        n.ClicarImagem("ImageButton1", New Dictionary(Of String, String) From {{"txtNome", remetente}})
        n.Abrir("Processos.aspx")
        ' The caller ends on the correspondence page, which the first theory asserts.
        n.ClicarImagem("btnCorrespondencia")
        Return remetente
    End Function

    ''' <summary>
    ''' Creates a correspondence as a user does: picks the species and the origin (each posts back), finds the
    ''' sender (none when remetente is ""), then clicks Incluir. Number and date are typed only when not internal.
    ''' </summary>
    Public Shared Function Incluir(n As Navegador, remetente As String, especie As String, interno As String,
                                    Optional numero As String = "", Optional data As String = "05/03/2025", Optional novaEspecie As String = "",
                                    Optional assunto As String = "Pedido de informações") As String
        ' The species is chosen first, then the origin, each in its own postback, before the final
        ' Incluir post.
        n.Postar("ddlEspecie", New Dictionary(Of String, String) From {{"ddlEspecie", especie}})
        n.Postar("ddlNovo", New Dictionary(Of String, String) From {{"ddlNovo", interno}})
        ' Fixed received date, author and addressee fill the remaining fields. assunto defaults to
        ' the text the tests later expect in uppercase.
        Dim campos As New Dictionary(Of String, String) From {{"txtDataR", "10/03/2025"}, {"txtAssunto", assunto},
            {"txtAutor", "Fulano"}, {"txtDestinatario", "Secretaria"}}
        If novaEspecie <> "" Then campos("txtNovoDocto") = novaEspecie
        If remetente <> "" Then
            ' Linkbutton10 searches parties by the typed name. The found name is then posted as
            ' the lstPesquisados selection together with Incluir.
            n.Postar("Linkbutton10", New Dictionary(Of String, String) From {{"txtPartePesquisada", remetente}})
            campos("lstPesquisados") = remetente
        End If
        ' An internal ("SIM") document gets its number from the page; the first theory expects
        ' consecutive numbers. So number and date are posted only for other origins.
        If interno <> "SIM" Then
            campos("txtNumProcesso") = numero
            campos("txtData") = data
        End If
        ' Returns the page after Incluir, so callers can check the success or error message.
        Return n.ClicarImagem("ImageButton1", campos)
    End Function

    ''' <summary>Searches the grid; the answer comes back HTML-decoded (the grid encodes accented letters).</summary>
    Private Shared Function Pesquisar(n As Navegador, tipo As String, texto As String) As String
        ' Type codes as these tests use them: 1 number ("77-123" finds 77123), 2 species, 3
        ' subject, 4 sender.
        Return System.Net.WebUtility.HtmlDecode(n.Postar("Linkbutton2", New Dictionary(Of String, String) From {{"ddlPesquisa", tipo}, {"txtPesq", texto}}))
    End Function

    ''' <summary>Grid row (tr) that shows the text.</summary>
    Private Shared Function Linha(pagina As String, texto As String) As String
        ' Unlike the one in ConsultaTestes, the text may sit between any ">" and "<", not only a
        ' whole cell. It is not escaped and the page is not decoded here.
        Return Regex.Match(pagina, "<tr[^>]*>(?:(?!</tr>).)*>" & texto & "<(?:(?!</tr>).)*</tr>", RegexOptions.Singleline).Value
    End Function

    ''' <summary>Clicks the command link (Despachar, Alterar, Andamento) of the grid row that shows the text.</summary>
    Private Shared Function Comando(n As Navegador, texto As String, acao As String) As String
        ' Only the matched row's markup goes to n.Comando, so the action link comes from that row.
        Return n.Comando(Linha(n.Pagina, texto), acao)
    End Function

    ''' <summary>Dispatches the sender's correspondence to the Nível 2 user with the first providência and 5 days.</summary>
    Private Shared Function Despachar(n As Navegador, remetente As String) As String
        Pesquisar(n, "4", remetente)
        Comando(n, remetente, "Despachar")
        Assert.EndsWith("/Processos/RemessaCorresp.aspx", n.Endereco.AbsolutePath)
        ' Takes the value of the dropdown's first option, so the test works whatever providências
        ' exist.
        Dim providencia = Regex.Match(n.Pagina, "name=""ddlProvidencia""[^>]*>\s*<option[^>]*value=""([^""]*)""").Groups(1).Value
        Return n.ClicarImagem("ImageButton1", New Dictionary(Of String, String) From {
            {"ddlUsuarios", "USUÁRIO NÍVEL 2"}, {"ddlProvidencia", providencia}, {"txtPrazo", "5"}})
    End Function

    <Theory>
    <InlineData("OFICIO")>
    <InlineData("MEMORANDO")>
    <InlineData("CIRCULAR")>
    <InlineData("REQUISIÇÃO")>
    <InlineData("ORDEM DE SERVIÇO")>
    Public Sub RegistraCadaEspecieInternaComNumeroSeguinte(especie As String)
        Dim n = Navegador.ComoSupervisor()
        Dim remetente = AbrirComRemetente(n)
        Assert.EndsWith("/Processos/Correspondenc.aspx", n.Endereco.AbsolutePath)
        ' Reads the number the page assigned; the second inclusion of the same species must get
        ' exactly one more.
        Dim primeiro = CInt(Regex.Match(Incluir(n, remetente, especie, "SIM"), "Correspondência Nº (\d+) incluída com sucesso.").Groups(1).Value)
        Assert.Contains("Correspondência Nº " & (primeiro + 1) & " incluída com sucesso.", Incluir(n, remetente, especie, "SIM"))
        Dim pagina = Pesquisar(n, "4", remetente)
        ' The search by sender must list both numbers. Species, subject and today's date are
        ' checked as the grid shows them.
        Assert.Contains(">" & primeiro & "<", pagina)
        Assert.Contains(">" & especie & "<", Linha(pagina, (primeiro + 1).ToString()))
        Assert.Contains(">PEDIDO DE INFORMAÇÕES<", pagina)
        Assert.Contains(">" & Date.Today.ToString("dd/MM/yyyy") & "<", pagina)
    End Sub

    <Fact>
    Public Sub PesquisaPorNumeroEspecieNovaEAssunto()
        Dim n = Navegador.ComoSupervisor()
        Dim remetente = AbrirComRemetente(n)
        Dim especie = NomeUnico("Notificação")
        ' OUTROS1 with a typed species name registers a new species. It is typed lowercase but
        ' expected in uppercase.
        Assert.Contains("Correspondência Nº 77123 incluída com sucesso.", Incluir(n, remetente, "OUTROS1", "NÃO", "77123", novaEspecie:=especie.ToLower(), assunto:=remetente & " assunto"))
        ' On reopening the page, the new species is offered as a dropdown option.
        Assert.Contains("<option value=""" & especie & """>", System.Net.WebUtility.HtmlDecode(n.Abrir("Processos/Correspondenc.aspx")))
        Assert.Contains(">" & especie & "<", Linha(Pesquisar(n, "1", "77-123"), remetente))
        Assert.Contains(">77123<", Linha(Pesquisar(n, "2", especie), remetente))
        ' A subject search typed in lowercase must find the subject, which is stored in uppercase.
        Assert.Contains(">" & remetente & " ASSUNTO<", Pesquisar(n, "3", remetente.ToLower() & " assunto"))
        Assert.DoesNotContain(">" & remetente & "<", Pesquisar(n, "5", "NINGUEM-COM-ESTE-NOME"))
        ' After the type 5 search, the total label still starts with a nonzero digit.
        Assert.Matches("id=""lblTotal"">[1-9]", n.Pagina)
    End Sub

    <Fact>
    Public Sub AlteraCorrespondencia()
        Dim n = Navegador.ComoSupervisor()
        Dim remetente = AbrirComRemetente(n)
        Incluir(n, remetente, "MEMORANDO", "NÃO", "4501")
        Pesquisar(n, "4", remetente)
        Comando(n, remetente, "Alterar")
        Assert.EndsWith("/Processos/AlterarCorrespondenc.aspx", n.Endereco.AbsolutePath)
        ' The edit page must preload sender, species, number and subject as saved.
        Assert.Contains("<option selected=""selected"" value=""" & remetente & """>", n.Pagina)
        Assert.Contains("<option selected=""selected"" value=""MEMORANDO"">", n.Pagina)
        Assert.Contains("value=""4501""", n.Pagina)
        Assert.Contains("value=""PEDIDO DE INFORMAÇÕES""", System.Net.WebUtility.HtmlDecode(n.Pagina))
        Assert.Contains("Correspondência alterada com sucesso.", n.ClicarImagem("ImageButton1", New Dictionary(Of String, String) From {
            {"txtNumProcesso", "4502"}, {"txtAssunto", "Resposta ao pedido"}, {"ddlEspecie", "CIRCULAR"}}))
        ' ImageButton2 returns to the correspondence list, where the changes are checked in the
        ' sender's row.
        n.ClicarImagem("ImageButton2")
        Assert.EndsWith("/Processos/Correspondenc.aspx", n.Endereco.AbsolutePath)
        Dim linhaCorresp = Linha(Pesquisar(n, "4", remetente), remetente)
        Assert.Contains(">4502<", linhaCorresp)
        Assert.Contains(">CIRCULAR<", linhaCorresp)
        Assert.Contains(">RESPOSTA AO PEDIDO<", linhaCorresp)
    End Sub

    <Fact>
    Public Sub DespachaParaOutroUsuarioUmaSoVez()
        Dim n = Navegador.ComoSupervisor()
        Dim remetente = AbrirComRemetente(n)
        Incluir(n, remetente, "OFICIO", "NÃO", "881")
        Pesquisar(n, "4", remetente)
        Comando(n, remetente, "Despachar")
        Assert.Contains("id=""lblEspecie"">OFICIO<", n.Pagina)
        Assert.Contains("id=""lblNum"">881<", n.Pagina)
        Assert.Contains("id=""lblAssunto"">PEDIDO DE INFORMAÇÕES<", n.Pagina)
        ' LinkButton1 computes the deadline from the days typed: today plus 5.
        n.Postar("LinkButton1", New Dictionary(Of String, String) From {{"txtPrazo", "5"}})
        Assert.Contains("id=""lblPrazoData"">" & Date.Today.AddDays(5).ToString("dd/MM/yyyy"), n.Pagina)
        ' The page is reopened from the menu before Despachar runs its own search and dispatch.
        n.Abrir("Processos.aspx")
        n.ClicarImagem("btnCorrespondencia")
        Assert.Contains("Despacho efetuada com sucesso.", Despachar(n, remetente))
        n.ClicarImagem("ImageButton2")
        Assert.EndsWith("/Processos/Correspondenc.aspx", n.Endereco.AbsolutePath)
        Pesquisar(n, "4", remetente)
        ' Dispatching the same correspondence again is refused.
        Assert.Contains("Esta correspondência já foi enviada.", Comando(n, remetente, "Despachar"))
    End Sub

    <Fact>
    Public Sub AndamentoMostraACorrespondenciaESeusDespachos()
        Dim n = Navegador.ComoSupervisor()
        Dim remetente = AbrirComRemetente(n)
        Incluir(n, remetente, "CIRCULAR", "NÃO", "3030")
        Despachar(n, remetente)
        n.ClicarImagem("ImageButton2")
        Pesquisar(n, "4", remetente)
        ' Captures the URL after "../" from the pop-up script, so it can be opened relative to the
        ' site root.
        Dim url = Regex.Match(Comando(n, remetente, "Andamento"), "window.open\('\.\./(Consultas/AndamentoCorrespondencia\.aspx\?[^']+)'").Groups(1).Value
        Dim pagina = System.Net.WebUtility.HtmlDecode(n.Abrir(url))
        Assert.Contains("id=""lblRemetente"">" & remetente & "<", pagina)
        Assert.Contains("id=""lblEspecie"">CIRCULAR<", pagina)
        Assert.Contains("id=""lblNumero"">3030<", pagina)
        Assert.Contains("id=""lblData"">05/03/2025<", pagina)
        ' One dispatch is recorded, by the supervisor, with 5 days, the computed deadline and NÃO.
        Assert.Contains("id=""lblQtdade"">1<", pagina)
        Assert.Contains("id=""lblUsuario"">supervisor<", pagina)
        Dim despacho = Linha(pagina, "usuario")
        Assert.Contains(">supervisor<", despacho)
        Assert.Contains(">5<", despacho)
        Assert.Contains(">" & Date.Today.AddDays(5).ToString("dd/MM/yyyy") & "<", despacho)
        Assert.Contains(">NÃO<", despacho)
    End Sub

    <Theory>
    <InlineData("OFICIO", "", True, "05/03/2025", "Favor selecione a origem do documento.")>
    <InlineData("OFICIO", "NÃO", True, "31/02/2025", "Favor preencha os campos de datas corretamente.")>
    <InlineData("OFICIO", "NÃO", False, "05/03/2025", "Favor selecione o remetente.")>
    <InlineData("", "NÃO", True, "05/03/2025", "Favor selecione a espécie do documento.")>
    Public Sub RecusaSemCampoObrigatorio(especie As String, interno As String, comRemetente As Boolean, data As String, mensagem As String)
        Dim n = Navegador.ComoSupervisor()
        Dim remetente = AbrirComRemetente(n)
        ' Passing "" as sender skips the party search, for the "selecione o remetente" case.
        ' Number "1" is always given.
        Dim pagina = Incluir(n, If(comRemetente, remetente, ""), especie, interno, "1", data)
        Assert.Contains(mensagem, pagina)
        Assert.DoesNotContain("incluída com sucesso", pagina)
    End Sub

    <Fact>
    Public Sub PedeNomeDoRemetenteENumeroEAnoDoProcessoAdmin()
        Dim n = Navegador.ComoSupervisor()
        n.Abrir("Processos/Correspondenc.aspx")
        ' Posting the search without a typed name must ask for part of the sender's name.
        Assert.Contains("Favor digite parte do nome do remetente.", n.Postar("Linkbutton10"))
        n.Postar("ddlProcAdmin", New Dictionary(Of String, String) From {{"ddlProcAdmin", "SIM"}})
        ' Choosing SIM on ddlProcAdmin makes the year field accept digits only.
        Assert.Matches("name=""txtAnoProcesso""[^>]*onkeypress=""return ValidaCampoNumerico\(event\);""", n.Pagina)
        ' LinkButton3 posted with a number but no year must ask for both.
        Assert.Contains("Favor digite o número e ano do processo administrativo.", n.Enviar(New Dictionary(Of String, String) From {
            {"txtNumProcOrigem", "123"}, {"__EVENTTARGET", "LinkButton3"}, {"__EVENTARGUMENT", ""}}))
    End Sub

    <Fact>
    Public Sub RecusaCorrespondenciaRepetidaDoMesmoRemetente()
        Dim n = Navegador.ComoSupervisor()
        Dim remetente = AbrirComRemetente(n)
        Assert.Contains("incluída com sucesso.", Incluir(n, remetente, "OFICIO", "NÃO", "555"))
        ' The same sender, species and number is refused. A different sender with number 555 is
        ' accepted.
        Assert.Contains("ERRO: A Correspondência já existe.", Incluir(n, remetente, "OFICIO", "NÃO", "555"))
        Dim outro = AbrirComRemetente(n)
        Assert.Contains("Correspondência Nº 555 incluída com sucesso.", Incluir(n, outro, "OFICIO", "NÃO", "555"))
    End Sub

    <Fact>
    Public Sub DocumentoInternoAlteradoPedeNumeroSoComNumeros()
        Dim n = Navegador.ComoSupervisor()
        Dim remetente = AbrirComRemetente(n)
        Incluir(n, remetente, "MEMORANDO", "NÃO", "MEMO-A")
        Pesquisar(n, "4", remetente)
        Comando(n, remetente, "Alterar")
        ' Switching a document saved with number "MEMO-A" to internal requires a digits-only
        ' number.
        n.Postar("ddlNovo", New Dictionary(Of String, String) From {{"ddlNovo", "SIM"}})
        Dim pagina = n.ClicarImagem("ImageButton1")
        Assert.Contains("Favor informe o número do documento corretamente (Só Números).", pagina)
        Assert.DoesNotContain("alterada com sucesso", pagina)
    End Sub

    <Fact>
    Public Sub SoSupervisorVeAColunaDeExcluir()
        Dim n = Navegador.ComoSupervisor()
        Dim remetente = AbrirComRemetente(n)
        Incluir(n, remetente, "OFICIO", "NÃO", "9090")
        Assert.Contains(">Excluir<", Linha(Pesquisar(n, "4", remetente), remetente))
        ' A second session as the Nível 2 user sees the same row with Alterar but without Excluir.
        Dim nivel2 = Navegador.ComoNivel2()
        nivel2.Abrir("Processos.aspx")
        nivel2.ClicarImagem("btnCorrespondencia")
        Dim linhaNivel2 = Linha(Pesquisar(nivel2, "4", remetente), remetente)
        Assert.Contains(">Alterar<", linhaNivel2)
        Assert.DoesNotContain(">Excluir<", linhaNivel2)
    End Sub

End Class
