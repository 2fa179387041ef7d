Imports System.IO
Imports System.Net

''' <summary>
''' Publications, from Pesquisas: Consultas/Publicacoes (search, read, attachments) and the imported ones:
''' ArquivoPublicacoes (import of a period from the service stand-in, the days), DetalheArquivoPublicacoes (notes,
''' reading, the Supervisor's number correction with AvisoVinculo, print and export, e-mail). The stand-in's data
''' has publications 1001-1003 on 01/03/2010 and 1004-1005 on 02/03/2010; each test that changes one uses its own.
''' </summary>
Public Class PublicacaoTestes

    ''' <summary>
    ''' The default import period. Both dates also key the day rows that AbrirDia and CorrigirNumero
    ''' click, so Inicio opens the day with 1001-1003 and Fim opens the day with 1004-1005.
    ''' </summary>
    Private Const Inicio As String = "01/03/2010", Fim As String = "02/03/2010"

    ''' <summary>A judicial process, and publication 1003 linked to it by the Supervisor ("Aviso" = the AvisoVinculo page).</summary>
    Public Shared ReadOnly Vinculada As New Lazy(Of Dictionary(Of String, String))(
        Function()
            ' The body runs only on the first read of Value. Every test that reads Vinculada then
            ' shares this one process and the single correction of publication 1003, including the
            ' page stored under "Aviso".
            Dim n = Navegador.ComoSupervisor()
            Dim d = ProcessoJudicialTestes.CriarProcesso(n)
            ' Finds 1003 by its original number on the Inicio day and replaces that number with
            ' the new process's number. The AvisoVinculo page that comes back is kept so tests can
            ' check the link message without correcting again.
            d("Aviso") = CorrigirNumero(n, Inicio, "0001003-33.2010.8.26.0100", d("Numero"))
            Return d
        End Function)

    ''' <summary>Pesquisas, Arquivo de publicações, Importar; n stays on ArquivoPublicacoes.</summary>
    Private Shared Function Importar(n As Navegador, Optional dataInicio As String = Inicio, Optional dataFim As String = Fim) As String
        ' Starts from Pesquisas on each call, so the import works from whatever page n is on. The
        ' first click's page is discarded because only the navigation matters.
        n.Abrir("Pesquisas.aspx")
        n.ClicarImagem("btnArqPublicacoes")
        ' Both date boxes are always posted, even when empty, which lets the validation theory
        ' submit "" for either one. The page returned after the import carries lblMsg and the
        ' table of days.
        Return n.ClicarImagem("btnImportar", New Dictionary(Of String, String) From {{"txtDataInicio", dataInicio}, {"txtDataFinal", dataFim}})
    End Function

    ''' <summary>Imports the period and opens the day; n on DetalheArquivoPublicacoes.</summary>
    Private Shared Function AbrirDia(n As Navegador, dia As String) As String
        ' Imports again before opening, so the day's row is in the table that the "Abrir" command
        ' clicks.
        Importar(n)
        Return ProcessoJudicialTestes.Comando(n, dia, "Abrir")
    End Function

    ''' <summary>Opens the pop-up the answer's script names; n moves to it.</summary>
    Private Shared Function Popup(n As Navegador) As String
        ' Takes the first window.open('...') target in the current page and resolves it against
        ' n.Endereco, so a relative pop-up path lands beside the current page. With no match,
        ' Groups(1).Value is "" and the resolved URI is the current address.
        Return n.Abrir(New Uri(n.Endereco, Regex.Match(n.Pagina, "window\.open\('([^']+)'").Groups(1).Value).AbsoluteUri)
    End Function

    ''' <summary>
    ''' Returns the decoded text of the first element with that id, up to its first "&lt;". A
    ''' missing id, or text starting with nested markup, gives "". For example, id="lblMsg"&gt;A
    ''' &amp;amp; B&lt; gives "A &amp; B".
    ''' </summary>
    Private Shared Function Texto(pagina As String, id As String) As String
        Return WebUtility.HtmlDecode(Regex.Match(pagina, "id=""" & id & """[^>]*>([^<]*)<").Groups(1).Value)
    End Function

    ''' <summary>Reads the publication of the day (by its process number), corrects the number there; returns the AvisoVinculo page.</summary>
    Private Shared Function CorrigirNumero(n As Navegador, dia As String, numero As String, novoNumero As String) As String
        ' Opens the day, runs "Ler" on the publication's current number, and moves into the
        ' pop-up. It then posts lkbAlterar twice, the second time with txtNovoNumero filled. The
        ' pop-up named after that is the AvisoVinculo page.
        AbrirDia(n, dia)
        ProcessoJudicialTestes.Comando(n, numero, "Ler")
        Popup(n)
        ProcessoJudicialTestes.Evento(n, "lkbAlterar")
        ProcessoJudicialTestes.Evento(n, "lkbAlterar", "txtNovoNumero", novoNumero)
        Return Popup(n)
    End Function

    ''' <summary>Pesquisas, Publicações, a search by the filter (the year box only with the number); n on Publicacoes.</summary>
    Private Shared Function Pesquisar(n As Navegador, filtro As String, Optional campo As String = "", Optional ano As String = "") As String
        ' Changes ddlFiltro through its own postback first, then clicks ImageButton1 on the page
        ' that postback returned.
        n.Abrir("Pesquisas.aspx")
        n.ClicarImagem("btnPublicacoes")
        ProcessoJudicialTestes.Evento(n, "ddlFiltro", "ddlFiltro", filtro)
        Dim campos As New Dictionary(Of String, String) From {{"txtNumProcesso", campo}}
        ' Only filters whose text begins with "Nº" post txtAno. "Nº Processo Judicial:" sends
        ' number and year, while "Data Publicação:" sends its date in txtNumProcesso alone.
        If filtro.StartsWith("Nº") Then campos("txtAno") = ano
        Return n.ClicarImagem("ImageButton1", campos)
    End Function

    <Fact>
    Public Sub ImportaOPeriodoEListaOsDias()
        Dim n = Navegador.ComoSupervisor()
        Dim pagina = Importar(n)
        Assert.EndsWith("/Consultas/ArquivoPublicacoes.aspx", n.Endereco.AbsolutePath)
        ' The received and imported counts are only matched as digits because earlier tests may
        ' already have imported the period. The per-day totals are fixed: 3 on 01/03 and 2 on
        ' 02/03.
        Assert.Matches("^Publicações recebidas: \d+\. Importadas: \d+\.$", Texto(pagina, "lblMsg"))
        Assert.Contains("<td>01/03/2010</td><td>3</td>", pagina)
        Assert.Contains("<td>02/03/2010</td><td>2</td>", pagina)
    End Sub

    <Fact>
    Public Sub ImportarDeNovoNadaRecebeDoQueFoiMarcadoExportadoENadaDuplica()
        Dim n = Navegador.ComoSupervisor()
        Importar(n)
        ' A second import of the same period must receive 0 and leave the day counts unchanged,
        ' with 01/03 still at 3.
        Dim pagina = Importar(n)
        Assert.Equal("Publicações recebidas: 0. Importadas: 0.", Texto(pagina, "lblMsg"))
        Assert.Contains("<td>01/03/2010</td><td>3</td>", pagina)
    End Sub

    ''' <summary>
    ''' The cases are: both dates empty, only the end empty, and a nonexistent 31/02/2010, which
    ''' gets the "corretamente" variant of the message.
    ''' </summary>
    <Theory>
    <InlineData("", "", "Favor preencha o(s) campo(s) de Data(s).")>
    <InlineData("01/03/2010", "", "Favor preencha o(s) campo(s) de Data(s).")>
    <InlineData("31/02/2010", "01/03/2010", "Favor preencha o(s) campo(s) de Data(s) corretamente.")>
    Public Sub ImportarExigeAsDuasDatasValidas(dataInicio As String, dataFim As String, mensagem As String)
        Assert.Equal(mensagem, Texto(Importar(Navegador.ComoSupervisor(), dataInicio, dataFim), "lblMsg"))
    End Sub

    <Fact>
    Public Sub DiaMostraAsPublicacoesEAQueELidaFicaMarcada()
        Dim n = Navegador.ComoSupervisor()
        Dim pagina = AbrirDia(n, Inicio)
        Assert.EndsWith("/Consultas/DetalheArquivoPublicacoes.aspx", n.Endereco.AbsolutePath)
        Assert.Contains(">0001002-22.2010.8.26.0100<", pagina)
        ' Reads 1001. The day page and its address are saved before Popup moves n, so they can be
        ' restored afterwards to post from the list again.
        ProcessoJudicialTestes.Comando(n, "0001001-11.2010.8.26.0100", "Ler")
        Dim dia = n.Pagina, endereco = n.Endereco
        Dim texto = Popup(n)
        Assert.EndsWith("/Consultas/LerPublicacaoImportada.aspx", n.Endereco.AbsolutePath)
        Assert.Contains("Data da Disponibilização: 01/03/2010", texto)
        Assert.Contains("Manifeste-se a Municipalidade sobre o laudo pericial", texto)
        ' The btnXLS export of the pop-up carries the same text.
        Assert.Contains("Manifeste-se a Municipalidade", n.ClicarImagem("btnXLS"))
        ' Restores the day list so that Imagebutton3 posts from it; 1001's row must then show SIM.
        n.Pagina = dia
        n.Endereco = endereco
        Assert.Contains(">SIM<", ProcessoJudicialTestes.Linha(n.ClicarImagem("Imagebutton3"), "0001001-11.2010.8.26.0100"))
    End Sub

    <Fact>
    Public Sub ObservacaoDeUmaPublicacaoDepoisFicaTravada()
        Dim n = Navegador.ComoSupervisor()
        AbrirDia(n, Inicio)
        ProcessoJudicialTestes.Comando(n, "0001002-22.2010.8.26.0100", "Observação")
        Assert.EndsWith("/Consultas/AlterarPublicacaoImportada.aspx", n.Endereco.AbsolutePath)
        ' The Guid makes the note unique, so the row check can only match this run's text.
        Dim obs = "OBS " & Guid.NewGuid().ToString("N")
        Assert.Equal("A observação foi inclusa com sucesso.", Texto(n.ClicarImagem("ImageButton1", New Dictionary(Of String, String) From {{"txtObs", obs}}), "lblMsg"))
        ' ImageButton2 returns to the day list, where 1002's row now shows the note.
        Assert.Contains(">" & obs & "<", ProcessoJudicialTestes.Linha(n.ClicarImagem("ImageButton2"), "0001002-22.2010.8.26.0100"))
        ProcessoJudicialTestes.Comando(n, "0001002-22.2010.8.26.0100", "Observação")
        ' Opening the note form again must render the txtObs textarea disabled.
        Assert.Contains("disabled", Regex.Match(n.Pagina, "<textarea[^>]*txtObs[^>]*>").Value)
    End Sub

    <Fact>
    Public Sub ObservacaoEmLoteVaiParaAsMarcadasEExigeOTexto()
        Dim n = Navegador.ComoSupervisor()
        AbrirDia(n, Fim)
        ' An empty batch note is rejected before any item is ticked.
        Assert.Equal("Favor digite a observação a ser incluída nas publicações.", Texto(n.ClicarImagem("Imagebutton1", New Dictionary(Of String, String) From {{"txtObservacoesLote", ""}}), "lblMsg"))
        Dim obs = "LOTE " & Guid.NewGuid().ToString("N")
        Dim campos As New Dictionary(Of String, String) From {{"txtObservacoesLote", obs}}
        ' Ticks every checkbox whose name ends in ckItem on the Fim day, which holds 1004 and
        ' 1005. The note must therefore appear exactly twice in the list that Imagebutton3
        ' returns.
        For Each m As Match In Regex.Matches(n.Pagina, "name=""([^""]+ckItem)""")
            campos(m.Groups(1).Value) = "on"
        Next
        Assert.Equal("A observação foi inclusa com sucesso.", Texto(n.ClicarImagem("Imagebutton1", campos), "lblMsg"))
        Assert.Equal(2, Regex.Matches(n.ClicarImagem("Imagebutton3"), ">" & obs & "<").Count)
    End Sub

    <Fact>
    Public Sub SupervisorCorrigeONumeroEAPublicacaoSeVinculaAoUnicoProcesso()
        Dim d = Vinculada.Value
        Assert.Contains("A publicação foi vinculada ao único processo encontrado com este número.", d("Aviso"))
        Dim n = Navegador.ComoSupervisor()
        AbrirDia(n, Inicio)
        ' The "Processo" command on the renumbered row writes a window.open to AndamentoJudicial
        ' with an idprocesso, which shows the publication is linked.
        Assert.Contains("window.open('AndamentoJudicial.aspx?idprocesso=", ProcessoJudicialTestes.Comando(n, d("Numero"), "Processo"))
    End Sub

    <Fact>
    Public Sub NumeroDeNenhumProcessoNaoVinculaESoOSupervisorAltera()
        Dim n = Navegador.ComoSupervisor()
        ' "9" followed by the current tick count gives a digit string unique to the run, so no
        ' process has that number and the link fails with the "nenhum" message.
        Dim numero = "9" & DateTime.Now.Ticks.ToString()
        ' Uses 1004 on Fim, leaving 1003 to Vinculada and 1005 to the read-only checks below.
        Assert.Contains("Existe mais de um processo com este número ou nenhum", CorrigirNumero(n, Fim, "0001004-44.2010.8.26.0100", numero))
        AbrirDia(n, Fim)
        Assert.Equal("Processo Judicial Não Localizado.", Texto(ProcessoJudicialTestes.Comando(n, numero, "Processo"), "lblMsg"))
        ' A level-2 user reading 1005 must get a pop-up without the lkbAlterar link.
        Dim u = Navegador.ComoNivel2()
        AbrirDia(u, Fim)
        ProcessoJudicialTestes.Comando(u, "0001005-55.2010.8.26.0100", "Ler")
        Assert.DoesNotContain("lkbAlterar", Popup(u))
        ' The supervisor's pop-up address for 1005 is then opened directly by u. This checks that
        ' the link depends on the user, not only on the route taken to the page.
        ProcessoJudicialTestes.Comando(n, "0001005-55.2010.8.26.0100", "Ler")
        Popup(n)
        Assert.DoesNotContain("lkbAlterar", u.Abrir(n.Endereco.AbsoluteUri))
    End Sub

    <Fact>
    Public Sub ImprimeEExportaAsPublicacoesDoPeriodo()
        Dim n = Navegador.ComoSupervisor()
        AbrirDia(n, Fim)
        ' The print pop-up opened from the Fim day shows that day's text but not Inicio's
        ' "Manifeste-se" text.
        ProcessoJudicialTestes.Evento(n, "lkbImprimir")
        Dim pagina = Popup(n)
        Assert.EndsWith("/Consultas/ImprimirPublicacaoImportada.aspx", n.Endereco.AbsolutePath)
        Assert.Contains("Julgo procedente o pedido", pagina)
        Assert.DoesNotContain("Manifeste-se a Municipalidade", pagina)
        ' The impossible start date 32/01/2010 is reported in lblMensagem, a different label from
        ' lblMsg on the import pages.
        Assert.Equal("Favor preencha o(s) campo(s) de Data(s) corretamente.",
                     Texto(n.ClicarImagem("btnPesquisar", New Dictionary(Of String, String) From {{"txtDataInicio", "32/01/2010"}}), "lblMensagem"))
        ' Widening to the whole period brings Inicio's text in as well.
        pagina = n.ClicarImagem("btnPesquisar", New Dictionary(Of String, String) From {{"txtDataInicio", Inicio}, {"txtDataFinal", Fim}})
        Assert.Contains("Manifeste-se a Municipalidade", pagina)
        ' btnDOC returns a document body with no form element.
        Dim doc = n.ClicarImagem("btnDOC")
        Assert.Contains("Julgo procedente o pedido", doc)
        Assert.DoesNotContain("<form", doc)
    End Sub

    <Fact>
    Public Sub EnviaAsPublicacoesDoDiaPorEmailUmaVez()
        Dim n = Navegador.ComoSupervisor()
        AbrirDia(n, Inicio)
        ' Linkbutton1 with no txtEmail posted asks for the address.
        Assert.Equal("Favor informe o e-mail.", Texto(ProcessoJudicialTestes.Evento(n, "Linkbutton1"), "lblMsg"))
        ' A unique local address, so that only this test's message matches among the files in the
        ' mail folder.
        Dim email = "pub" & Guid.NewGuid().ToString("N").Substring(0, 10) & "@exemplo.localhost"
        Assert.Equal("Publicações enviadas.", Texto(ProcessoJudicialTestes.Evento(n, "Linkbutton1", "txtEmail", email), "lblMsg"))
        ' Reads every file in the "new" folder under the CORREIO directory and keeps those naming
        ' this address. If CORREIO is unset, Path.Combine throws. Assert.Single shows the mail
        ' went exactly once.
        Dim recebidas = Directory.GetFiles(Path.Combine(Environment.GetEnvironmentVariable("CORREIO"), "new")).
            Select(Function(f) File.ReadAllText(f)).Where(Function(t) t.Contains(email)).ToList()
        Assert.Contains("X-MailFrom: contato@portal.example", Assert.Single(recebidas))
    End Sub

    <Fact>
    Public Sub PesquisaPublicacoesTodasPorNumeroEAnoEPorData()
        Dim d = Vinculada.Value
        Dim n = Navegador.ComoSupervisor()
        ' "TODAS" posts an empty txtNumProcesso and no year.
        Assert.Contains(">" & d("Numero") & "<", Pesquisar(n, "TODAS"))
        Assert.Contains(">" & d("Numero") & "<", Pesquisar(n, "Nº Processo Judicial:", d("Numero"), d("Ano")))
        ' The date filter carries Inicio in txtNumProcesso, the box Pesquisar always fills.
        Assert.Contains(">" & d("Numero") & "<", Pesquisar(n, "Data Publicação:", Inicio))
    End Sub

    ''' <summary>
    ''' Cases: a number without a year, an empty date, and a process number with year 1900 that has
    ''' no publications.
    ''' </summary>
    <Theory>
    <InlineData("Nº Processo Judicial:", "123", "", "Favor preencha os 2 campos.")>
    <InlineData("Data Publicação:", "", "", "Favor preencha o campo Data Publicação.")>
    <InlineData("Nº Processo Judicial:", "1", "1900", "Não foram localizadas publicações vinculadas ao processo judicial.")>
    Public Sub PesquisaExigeOsCamposEAvisaQuandoNaoHa(filtro As String, campo As String, ano As String, mensagem As String)
        Assert.Equal(mensagem, Texto(Pesquisar(Navegador.ComoSupervisor(), filtro, campo, ano), "lblMensagem"))
    End Sub

    <Fact>
    Public Sub LerPublicacaoMostraOTextoEAMarcaLida()
        Dim d = Vinculada.Value
        Dim n = Navegador.ComoSupervisor()
        Pesquisar(n, "Nº Processo Judicial:", d("Numero"), d("Ano"))
        ' The page returned by "Ler" already shows SIM in the process's row, before the pop-up is
        ' opened.
        Assert.Contains(">SIM<", ProcessoJudicialTestes.Linha(ProcessoJudicialTestes.Comando(n, d("Numero"), "Ler"), d("Numero")))
        Dim texto = Popup(n)
        Assert.EndsWith("/Consultas/LerPublicacao.aspx", n.Endereco.AbsolutePath)
        Assert.Contains("Processo Judicial: " & d("Numero"), texto)
        Assert.Contains("Defiro o pedido de dilação de prazo", texto)
    End Sub

    <Fact>
    Public Sub AnexosDaPublicacaoSaoOsDoSeuProcesso()
        Dim d = Vinculada.Value
        Dim n = Navegador.ComoSupervisor()
        Pesquisar(n, "Nº Processo Judicial:", d("Numero"), d("Ano"))
        ProcessoJudicialTestes.Comando(n, d("Numero"), "Anexos")
        Assert.EndsWith("/Consultas/ConsultaAnexosPublicacao.aspx", n.Endereco.AbsolutePath)
        ' d("Anexo") is the attachment CriarProcesso added; its pop-up body is exactly "conteudo "
        ' followed by that name.
        ProcessoJudicialTestes.Comando(n, d("Anexo"), "Abrir")
        Assert.Equal("conteudo " & d("Anexo"), Popup(n))
    End Sub

End Class
