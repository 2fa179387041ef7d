Imports System.Globalization
Imports System.Net

''' <summary>The extract search (Consultas/Extrato) and the reports EscolhaRelatorio leads to: Relatorios, RelatoriosJ, RelatoriosPrec.</summary>
Public Class ConsultaTestes

    ''' <summary>
    ''' Shared by every test in the class. Random is not thread-safe, so the Precatorio factory only
    ''' draws from it inside SyncLock.
    ''' </summary>
    Private Shared ReadOnly Sorteio As New Random()

    ''' <summary>One administrative process, one judicial process and one precatório, shared by the tests that only read them.</summary>
    Private Shared ReadOnly Admin As New Lazy(Of Dictionary(Of String, String))(
        Function()
            ' An 8-character uppercase hex piece of a fresh GUID makes the observation unique. The
            ' RelatorioAdministrativoFiltra rows filtering on txtObs={Obs} can then still find
            ' this process among others.
            Dim obs = "OBS " & Guid.NewGuid().ToString("N").Substring(0, 8).ToUpper()
            ' The helper creates the process in a supervisor session. Its Numero, Parte and
            ' Assunto become the {Numero}, {Parte} and {Assunto} placeholders that Campos fills
            ' in, and the observation is kept as {Obs}.
            Dim p = ProcessoAdministrativoTestes.CriarProcesso(Navegador.ComoSupervisor(), obs)
            Return New Dictionary(Of String, String) From {{"Numero", p.Numero}, {"Parte", p.Parte}, {"Assunto", p.Assunto}, {"Obs", obs}}
        End Function)

    ''' <summary>
    ''' The dictionary is used as the helper returns it. Tests here read its Numero, Assunto, Ano,
    ''' NumOrdem, NossoNumero, Requerido, Requerente, AdvRequerente, AdvRequerido and Orgao keys, so
    ''' each must be present or the dictionary lookup throws.
    ''' </summary>
    Private Shared ReadOnly Judicial As New Lazy(Of Dictionary(Of String, String))(Function() ProcessoJudicialTestes.CriarProcesso(Navegador.ComoSupervisor()))

    Private Shared ReadOnly Precatorio As New Lazy(Of Dictionary(Of String, String))(
        Function()
            Dim numero As String
            SyncLock Sorteio
                ' Random.Next excludes its upper bound, so the number always has eight digits,
                ' from 10000000 to 99999998.
                numero = Sorteio.Next(10000000, 99999999).ToString()
            End SyncLock
            ' The helper returns the creditor name. It is stored as {Credor} for the report filter
            ' and the extract check.
            Dim credor = PrecatorioTestes.NovoPrecatorio(Navegador.ComoSupervisor(), numero)
            Return New Dictionary(Of String, String) From {{"Numero", numero}, {"Credor", credor}}
        End Function)

    ''' <summary>Fields given as "name=value;name=value", where {Key} is replaced by the data's value.</summary>
    Private Shared Function Campos(spec As String, dados As Dictionary(Of String, String), Optional alvo As String = Nothing) As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)
        ' In a single-line If, both colon-separated assignments depend on the condition. With a
        ' target, the fields imitate an ASP.NET __doPostBack from that control, with an empty
        ' argument.
        If alvo IsNot Nothing Then d("__EVENTTARGET") = alvo : d("__EVENTARGUMENT") = ""
        ' Empty entries are dropped, so an empty spec yields no fields, or only the postback pair.
        ' The unfiltered report cases rely on this.
        For Each par In spec.Split(";"c, StringSplitOptions.RemoveEmptyEntries)
            ' The value is everything after the first "=", so later "=" signs stay in it. Each
            ' pair must contain "=", because the name is cut at that index.
            Dim valor = par.Substring(par.IndexOf("="c) + 1)
            For Each k In dados.Keys
                ' Every data key is replaced literally wherever it appears. With Ano = "2024",
                ' "txtData=15/03/{Ano}" becomes "15/03/2024". Placeholders with no matching key
                ' stay as written.
                valor = valor.Replace("{" & k & "}", dados(k))
            Next
            ' {Hoje} becomes today's date in dd/MM/yyyy form, e.g. "05/03/2025". A name repeated
            ' in the spec keeps its last value.
            d(par.Substring(0, par.IndexOf("="c))) = valor.Replace("{Hoje}", Date.Today.ToString("dd/MM/yyyy"))
        Next
        Return d
    End Function

    ''' <summary>Grid row (tr) that shows the text in a cell.</summary>
    Private Shared Function Linha(pagina As String, texto As String) As String
        ' The page is decoded first so accented cell text compares equal. The tempered
        ' (?:(?!</tr>).)* keeps the match inside one row, and Singleline lets it span line breaks.
        ' The cell must hold exactly the text. No match gives "", which the tests treat as "row
        ' absent".
        Return Regex.Match(WebUtility.HtmlDecode(pagina), "<tr[^>]*>(?:(?!</tr>).)*<td>" & Regex.Escape(texto) & "</td>(?:(?!</tr>).)*</tr>", RegexOptions.Singleline).Value
    End Function

    ''' <summary>Clicks the command link of the row that shows the text, then opens the pop-up the page writes.</summary>
    Private Shared Function AbrirPopup(n As Navegador, texto As String, link As String) As String
        ' Only the row found by Linha is searched, so the link cannot come from another row. The
        ' link text is inserted unescaped, so it acts as a regex fragment.
        Dim alvo = Regex.Match(Linha(n.Pagina, texto), "__doPostBack\('([^']+)'[^>]*>" & link & "<").Groups(1).Value
        Assert.NotEqual("", alvo)
        ' The postback answer is expected to carry the window.open script. The empty-string
        ' asserts stop the test at the step that failed, not at a later null or bad URI.
        n.Postar(alvo)
        Dim url = Regex.Match(n.Pagina, "window\.open\('([^']+)'").Groups(1).Value
        Assert.NotEqual("", url)
        ' The script's URL is resolved against the current address, so relative forms like
        ' "../Consultas/X.aspx" work. Afterwards n.Endereco is the pop-up's address, which some
        ' tests assert on.
        Return n.Abrir(New Uri(n.Endereco, url).AbsoluteUri)
    End Function

    Private Shared Function Texto(pagina As String, id As String) As String
        ' Captures the text right after the opening tag of the element with that id, up to the
        ' next "<", then decodes it. A missing id or leading markup gives "".
        Return WebUtility.HtmlDecode(Regex.Match(pagina, "id=""" & id & """[^>]*>([^<]*)<").Groups(1).Value)
    End Function

    Private Shared Function AbrirExtrato(n As Navegador) As String
        n.Abrir("Pesquisas.aspx")
        n.ClicarImagem("btnExtrato")
        ' Fails early if the image button did not lead to the extract search page.
        Assert.EndsWith("/Consultas/Extrato.aspx", n.Endereco.AbsolutePath)
        Return n.Pagina
    End Function

    ''' <summary>Pesquisas → Relatórios (EscolhaRelatorio) → the report of the button.</summary>
    Private Shared Function AbrirRelatorio(n As Navegador, botao As String, pagina As String) As String
        n.Abrir("Pesquisas.aspx")
        n.ClicarImagem("btnRelatorio")
        ' Checks each hop of the menu path, so a broken link fails at the step that caused it.
        Assert.EndsWith("/Consultas/EscolhaRelatorio.aspx", n.Endereco.AbsolutePath)
        n.ClicarImagem(botao)
        Assert.EndsWith("/Consultas/" & pagina, n.Endereco.AbsolutePath)
        Return n.Pagina
    End Function

    <Fact>
    Public Sub ExtratoAchaProcessoAdministrativoEAbreSeuExtrato()
        ' Reading Value creates the shared process on first use, before this session opens the
        ' search.
        Dim p = Admin.Value
        Dim n = Navegador.ComoSupervisor()
        AbrirExtrato(n)
        ' CInt throws on an empty label, so a missing or non-numeric total fails the test as well.
        Assert.True(CInt(Texto(n.Pagina, "lblTotalAdmin")) > 0)
        ' The type dropdown and number go in the same postback as the lkbPesquisar target.
        n.Enviar(Campos("ddlProcessos=PROCESSO ADMINISTRATIVO;txtNumero={Numero}", p, "lkbPesquisar"))
        Assert.Contains(p("Assunto"), Linha(n.Pagina, p("Numero")))
        Dim extrato = AbrirPopup(n, p("Numero"), "Extrato")
        Assert.Contains("Extrato do Processo Administrativo", extrato)
        Assert.Contains(p("Assunto"), extrato)
    End Sub

    <Fact>
    Public Sub ExtratoAchaProcessoJudicialEAbreSeuExtrato()
        Dim p = Judicial.Value
        Dim n = Navegador.ComoSupervisor()
        AbrirExtrato(n)
        Assert.True(CInt(Texto(n.Pagina, "lblTotalJudic")) > 0)
        n.Enviar(Campos("ddlProcessos=PROCESSO JUDICIAL;txtNumero={Numero}", p, "lkbPesquisar"))
        Assert.Contains(p("Assunto"), Linha(n.Pagina, p("Numero")))
        ' Unlike the administrative one, the judicial "Extrato" link opens AndamentoJudicial.aspx,
        ' which must show the number.
        Assert.Contains(p("Numero"), AbrirPopup(n, p("Numero"), "Extrato"))
        Assert.EndsWith("/Consultas/AndamentoJudicial.aspx", n.Endereco.AbsolutePath)
    End Sub

    <Theory>
    <InlineData("A", "Linkbutton1", "txtAno=2025")>
    <InlineData("A", "Linkbutton2", "ddlTipo=PRINCIPAL")>
    <InlineData("A", "Linkbutton3", "txtAssuntoPesquisa={Assunto}")>
    <InlineData("J", "Linkbutton1", "txtAno={Ano}")>
    <InlineData("J", "Linkbutton2", "ddlTipo=PRINCIPAL")>
    <InlineData("J", "Linkbutton3", "txtAssuntoPesquisa={Assunto}")>
    <InlineData("J", "lkbPesquisar1", "txtData=15/03/{Ano}")>
    <InlineData("J", "lkbPesquisar2", "txtNumOrdem={NumOrdem}")>
    <InlineData("J", "lkbPesquisar3", "txtAdvogado={AdvRequerente}")>
    <InlineData("J", "lkbPesquisar4", "txtRequerido={Requerido}")>
    <InlineData("J", "lkbPesquisar5", "txtRequerente={Requerente}")>
    <InlineData("J", "lkbPesquisar6", "ddlForum={Orgao}")>
    Public Sub ExtratoPesquisaPorCadaCriterio(tipo As String, link As String, filtro As String)
        ' Placeholders in the filter are filled from the dictionary of the process type under
        ' test.
        Dim p = If(tipo = "A", Admin.Value, Judicial.Value)
        Dim n = Navegador.ComoSupervisor()
        AbrirExtrato(n)
        Dim dados = Campos(filtro, p, link)
        ' Set after Campos, so the process type always matches tipo, whatever the filter holds.
        dados("ddlProcessos") = If(tipo = "A", "PROCESSO ADMINISTRATIVO", "PROCESSO JUDICIAL")
        n.Enviar(dados)
        ' Only requires the shared process's row among the results; other rows may appear too.
        Assert.NotEqual("", Linha(n.Pagina, p("Numero")))
    End Sub

    <Theory>
    <InlineData("", "lkbPesquisar", "txtNumero=1", "Favor selecione o tipo de processo.")>
    <InlineData("PROCESSO ADMINISTRATIVO", "lkbPesquisar", "", "Favor digite o número.")>
    <InlineData("PROCESSO ADMINISTRATIVO", "Linkbutton1", "", "Favor digite o ano")>
    <InlineData("PROCESSO JUDICIAL", "Linkbutton2", "", "Favor selecione o tipo.")>
    <InlineData("PROCESSO JUDICIAL", "Linkbutton3", "", "Favor digite o assunto.")>
    <InlineData("PROCESSO JUDICIAL", "lkbPesquisar1", "", "Favor digite a data de distribuição.")>
    <InlineData("PROCESSO JUDICIAL", "lkbPesquisar2", "", "Favor digite o número de ordem.")>
    <InlineData("PROCESSO JUDICIAL", "lkbPesquisar3", "", "Favor digite o nome do advogado.")>
    <InlineData("PROCESSO JUDICIAL", "lkbPesquisar4", "", "Favor digite o nome do requerido.")>
    <InlineData("PROCESSO JUDICIAL", "lkbPesquisar5", "", "Favor digite o nome do requerente.")>
    <InlineData("PROCESSO ADMINISTRATIVO", "lkbPesquisar", "txtNumero=ZZ9999ZZ", "Não localizado.")>
    Public Sub ExtratoExigeOCampoDoCriterioEAvisaSeNadaAcha(processo As String, link As String, filtro As String, mensagem As String)
        Dim n = Navegador.ComoSupervisor()
        AbrirExtrato(n)
        ' An empty data dictionary means these filters hold no placeholders. With filter "", the
        ' criterion's field is not posted at all, which triggers the "Favor digite…" messages.
        Dim dados = Campos(filtro, New Dictionary(Of String, String), link)
        ' An empty value posts no process type, for the first case's message.
        dados("ddlProcessos") = processo
        Assert.Equal(mensagem, Texto(n.Enviar(dados), "lblMensagem"))
    End Sub

    <Fact>
    Public Sub RelatorioAdministrativoGeraEAbreOProcesso()
        Dim p = Admin.Value
        Dim n = Navegador.ComoSupervisor()
        AbrirRelatorio(n, "btnRelatorioAdmin", "Relatorios.aspx")
        ' The report is generated with only the process number filled in.
        n.ClicarImagem("Imagebutton1", Campos("txtNumProcesso={Numero}", p))
        Assert.Equal("Quantidade de Processos: 1", Texto(n.Pagina, "lblTot"))
        ' The row must show the unique observation given when the shared process was created.
        Assert.Contains(p("Obs"), Linha(n.Pagina, p("Numero")))
        Assert.Contains(p("Assunto"), AbrirPopup(n, p("Numero"), "Extrato"))
    End Sub

    <Theory>
    <InlineData("")>
    <InlineData("txtDataInicio={Hoje};txtDataFinal={Hoje}")>
    <InlineData("txtDataInicio0=01/03/2025;txtDataFinal0=10/03/2025")>
    <InlineData("txtNumProcInicial={Numero};txtNumProcFinal={Numero}")>
    <InlineData("ddlUsuario=SUPERVISOR DO SISTEMA")>
    <InlineData("txtAssunto={Assunto}")>
    <InlineData("ddlClassifica=ADMINISTRATIVO")>
    <InlineData("txtObs={Obs}")>
    <InlineData("txtInteressado={Parte}")>
    <InlineData("txtDataInicio={Hoje};txtDataFinal={Hoje};ddlUsuario=SUPERVISOR DO SISTEMA;txtAssunto={Assunto};ddlClassifica=ADMINISTRATIVO;txtObs={Obs}")>
    Public Sub RelatorioAdministrativoFiltra(filtro As String)
        Dim p = Admin.Value
        Dim n = Navegador.ComoSupervisor()
        AbrirRelatorio(n, "btnRelatorioAdmin", "Relatorios.aspx")
        ' An empty filter posts no fields, so the report is generated without criteria. Each case
        ' must still list the shared process.
        n.ClicarImagem("Imagebutton1", Campos(filtro, p))
        Assert.NotEqual("", Linha(n.Pagina, p("Numero")))
        ' The label count must equal the number of Extrato links on the page, one per listed row.
        Assert.Equal("Quantidade de Processos: " & Regex.Matches(n.Pagina, ">Extrato</a>").Count, Texto(n.Pagina, "lblTot"))
    End Sub

    <Fact>
    Public Sub RelatorioAdministrativoOrdenaPorNumeroDataEAssunto()
        ' Forces the shared process to exist, so the report grid has rows to sort.
        Assert.NotNull(Admin.Value)
        Dim n = Navegador.ComoSupervisor()
        AbrirRelatorio(n, "btnRelatorioAdmin", "Relatorios.aspx")
        ' ddlOrdenar value → grid column it sorts (number 1, date 2, subject 5); "1" is selected at first.
        For Each ordem In {("2", 2), ("3", 5), ("1", 1)}
            ' Each selection posts back through the dropdown itself; the grid is then read from
            ' the returned page.
            n.Postar("ddlOrdenar", New Dictionary(Of String, String) From {{"ddlOrdenar", ordem.Item1}})
            ' Takes rows with nine plain cells followed by a cell starting with a link, and reads
            ' the cell at index Item2 (0-based). Dates become yyyyMMdd so string order is
            ' chronological: "05/03/2025" gives "20250305".
            Dim valores = Regex.Matches(WebUtility.HtmlDecode(n.Pagina), "<tr[^>]*>\s*((?:<td>[^<]*</td>\s*){9})<td><a").
                Select(Function(m) Regex.Matches(m.Groups(1).Value, "<td>([^<]*)</td>")(ordem.Item2).Groups(1).Value).
                Select(Function(v) If(ordem.Item2 = 2, Date.ParseExact(v, "dd/MM/yyyy", CultureInfo.InvariantCulture).ToString("yyyyMMdd"), v)).ToList()
            Assert.NotEmpty(valores)
            ' The list must equal its own case-insensitive sorted copy. Numbers are compared as
            ' strings here, not numerically.
            Assert.Equal(valores.OrderBy(Function(v) v, StringComparer.InvariantCultureIgnoreCase), valores)
        Next
    End Sub

    <Fact>
    Public Sub RelatoriosRecusamDataInvalidaEMostramZeroSemResultado()
        Dim n = Navegador.ComoSupervisor()
        AbrirRelatorio(n, "btnRelatorioAdmin", "Relatorios.aspx")
        ' 31/02 is not a real date, so the label shows the date warning instead of a count.
        n.ClicarImagem("Imagebutton1", New Dictionary(Of String, String) From {{"txtDataInicio", "31/02/2025"}, {"txtDataFinal", "10/03/2025"}})
        Assert.Equal("Favor preencha o(s) campo(s) de Data(s) corretamente.", Texto(n.Pagina, "lblTot"))
        ' The dates go back empty, so only the unmatched process number filters; the total must
        ' read zero.
        n.ClicarImagem("Imagebutton1", New Dictionary(Of String, String) From {{"txtDataInicio", ""}, {"txtDataFinal", ""}, {"txtNumProcesso", "ZZ9999"}})
        Assert.Equal("Quantidade de Processos: 0", Texto(n.Pagina, "lblTot"))

        AbrirRelatorio(n, "btnRelatorioJudicial", "RelatoriosJ.aspx")
        ' "99/99/2025" has no valid day or month, so the judicial report shows its own date
        ' message.
        n.ClicarImagem("Imagebutton1", New Dictionary(Of String, String) From {{"txtData", "99/99/2025"}})
        Assert.Equal("Favor preencha o campo Data corretamente.", Texto(n.Pagina, "lblTot"))
        ' Two filters at once match no branch of the judicial report.
        n.ClicarImagem("Imagebutton1", New Dictionary(Of String, String) From {{"txtData", ""}, {"txtNumOrdem", "1"}, {"txtNossoNumero", "1"}, {"txtAdvogado", "X"}})
        Assert.Equal("Quantidade de Processos: 0", Texto(n.Pagina, "lblTot"))

        AbrirRelatorio(n, "btnRelatorioPrecatorio", "RelatoriosPrec.aspx")
        ' An order number that matches nothing gives the precatório wording of the zero total.
        n.ClicarImagem("Imagebutton1", New Dictionary(Of String, String) From {{"txtNumOrdem", "ZZ9999"}})
        Assert.Equal("Quantidade de Precatórios: 0", Texto(n.Pagina, "lblTot"))
    End Sub

    <Fact>
    Public Sub RelatorioJudicialGeraEAbreOProcesso()
        Dim p = Judicial.Value
        Dim n = Navegador.ComoSupervisor()
        AbrirRelatorio(n, "btnRelatorioJudicial", "RelatoriosJ.aspx")
        n.ClicarImagem("Imagebutton1", Campos("txtNumProcesso={Numero}", p))
        Assert.Equal("Quantidade de Processos: 1", Texto(n.Pagina, "lblTot"))
        ' The row must show the court (Orgao) created with the shared judicial process.
        Assert.Contains(p("Orgao"), Linha(n.Pagina, p("Numero")))
        ' The judicial report's link is labelled "Andamento", not "Extrato", and leads to
        ' AndamentoJudicial.aspx.
        Assert.Contains(p("Numero"), AbrirPopup(n, p("Numero"), "Andamento"))
        Assert.EndsWith("/Consultas/AndamentoJudicial.aspx", n.Endereco.AbsolutePath)
    End Sub

    <Theory>
    <InlineData("", "")>
    <InlineData("chkRe=on;txtNumProcesso={Numero}", "")>
    <InlineData("chkAutora=on;txtNumProcesso={Numero}", "0")>
    <InlineData("txtData=15/03/{Ano}", "")>
    <InlineData("ddlUsuario=SUPERVISOR DO SISTEMA", "")>
    <InlineData("txtNumOrdem={NumOrdem}", "1")>
    <InlineData("txtNossoNumero={NossoNumero}", "1")>
    <InlineData("txtAdvogado={AdvRequerido}", "1")>
    <InlineData("txtRequerido={Requerido}", "1")>
    <InlineData("txtRequerente={Requerente}", "1")>
    <InlineData("txtTipoAcao={Assunto}", "1")>
    <InlineData("ddlForum={Orgao}", "1")>
    Public Sub RelatorioJudicialFiltra(filtro As String, quantidade As String)
        Dim p = Judicial.Value
        Dim n = Navegador.ComoSupervisor()
        AbrirRelatorio(n, "btnRelatorioJudicial", "RelatoriosJ.aspx")
        n.ClicarImagem("Imagebutton1", Campos(filtro, p))
        ' "0" means the row must be absent; any other value means present. chkAutora=on with the
        ' number expects no row, while chkRe=on expects it.
        Assert.Equal(quantidade <> "0", Linha(n.Pagina, p("Numero")) <> "")
        ' An empty quantidade skips the exact count, since other processes may also match those
        ' filters.
        If quantidade <> "" Then Assert.Equal("Quantidade de Processos: " & quantidade, Texto(n.Pagina, "lblTot"))
    End Sub

    <Fact>
    Public Sub RelatorioDePrecatoriosGeraEAbreOExtrato()
        Dim p = Precatorio.Value
        Dim n = Navegador.ComoSupervisor()
        AbrirRelatorio(n, "btnRelatorioPrecatorio", "RelatoriosPrec.aspx")
        ' Filters on the creditor returned when the shared precatório was created, which must
        ' yield exactly one.
        n.ClicarImagem("Imagebutton1", Campos("txtInteressado={Credor}", p))
        Assert.Equal("Quantidade de Precatórios: 1", Texto(n.Pagina, "lblTot"))
        ' The row is located by the precatório number, and its Extrato pop-up must name the
        ' creditor.
        Dim extrato = AbrirPopup(n, p("Numero"), "Extrato")
        Assert.Contains("Extrato do Precatório", extrato)
        Assert.Contains(p("Credor"), extrato)
    End Sub

    <Theory>
    <InlineData("")>
    <InlineData("txtNumOrdem={Numero}")>
    <InlineData("txtNumOrdemTribunal=77")>
    <InlineData("txtNumExecucao=88")>
    <InlineData("txtAssunto=DESAPROPRIA")>
    <InlineData("ddlNatureza=ALIMENTAR")>
    <InlineData("ddlQuitado=NÃO")>
    Public Sub RelatorioDePrecatoriosFiltra(filtro As String)
        Dim p = Precatorio.Value
        Dim n = Navegador.ComoSupervisor()
        AbrirRelatorio(n, "btnRelatorioPrecatorio", "RelatoriosPrec.aspx")
        n.ClicarImagem("Imagebutton1", Campos(filtro, p))
        ' Each filter only has to keep the shared precatório in the list; no count is checked.
        Assert.NotEqual("", Linha(n.Pagina, p("Numero")))
    End Sub

End Class
