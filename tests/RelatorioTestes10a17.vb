Imports System.Net

''' <summary>The reports Relatorio/NovoRelat10 to NovoRelat17 (NovoRelat15 = RelatPrazosJudicial), opened from Pesquisas.aspx.</summary>
Public Class RelatorioTestes10a17

    ''' <summary>
    ''' Random instance methods are not thread-safe, so every draw goes through Sortear's lock.
    ''' </summary>
    Private Shared ReadOnly Sorteio As New Random()

    ''' <summary>A judicial process shared by the SMS and deadline tests (each adds its own phase).</summary>
    Private Shared ReadOnly Processo As New Lazy(Of Dictionary(Of String, String))(Function() ProcessoJudicialTestes.CriarProcesso(Navegador.ComoSupervisor()))

    ''' <summary>
    ''' Next's upper bound is exclusive: Sortear(3000, 9000) returns 3000 to 8999.
    ''' </summary>
    Private Shared Function Sortear(minimo As Integer, maximo As Integer) As Integer
        SyncLock Sorteio
            Return Sorteio.Next(minimo, maximo)
        End SyncLock
    End Function

    ''' <summary>Clicks the report's button on Pesquisas.aspx and opens the window it writes; n on the report.</summary>
    Private Shared Function Abrir(n As Navegador, botao As String, pagina As String) As String
        n.Abrir("Pesquisas.aspx")
        n.ClicarImagem(botao)
        Return FaseProcessoJudicialTestes.Janela(n, "/Relatorio/" & pagina)
    End Function

    ''' <summary>
    ''' Both date boxes are posted even when empty, so the period theory can send "" as the start.
    ''' </summary>
    Private Shared Function Pesquisar(n As Navegador, inicio As String, fim As String) As String
        Return n.ClicarImagem("btnPesquisar", New Dictionary(Of String, String) From {{"txtDtInicio", inicio}, {"txtDtFim", fim}})
    End Function

    ''' <summary>Clicks the link of the row that shows the text, opens the window it writes and comes back to the report; returns that window (decoded).</summary>
    Private Shared Function AbrirLink(n As Navegador, textoLinha As String, link As String, caminho As String) As String
        ' The row's link writes a window. The report page and address are saved and restored after
        ' Janela moves n, so the next postback still comes from the report. The window is
        ' HTML-decoded so accented text compares plainly.
        ProcessoJudicialTestes.Comando(n, textoLinha, link)
        Dim pagina = n.Pagina, endereco = n.Endereco
        Dim janela = FaseProcessoJudicialTestes.Janela(n, caminho)
        n.Pagina = pagina
        n.Endereco = endereco
        Return WebUtility.HtmlDecode(janela)
    End Function

    ''' <summary>
    ''' Gives "" when the page has no lblTotal, which the period theory expects for NovoRelat15.
    ''' </summary>
    Private Shared Function Total(pagina As String) As String
        Return WebUtility.HtmlDecode(Regex.Match(pagina, "id=""lblTotal"">([^<]*)<").Groups(1).Value)
    End Function

    <Fact>
    Public Sub EnvioDeSmsListaOsAlertasEAbreOProcesso()
        Dim n = Navegador.ComoSupervisor()
        Dim d = Processo.Value
        FaseProcessoJudicialTestes.AbrirFases(n, d("Numero"))
        ' First records an SMS alert phase on the process through the normal phases page.
        Assert.Equal("Andamento incluso com Sucesso", FaseProcessoJudicialTestes.Incluir(n, "AVISO POR SMS", "SIM"))
        ' The phases pop-up sends its alert without recording the process.
        Dim prazo = Sortear(3000, 9000)
        ' Opens the phases pop-up directly with iduser "1" and idprocesso passed through Cifrar.
        ' The random deadline in days makes the alert text unique to this run.
        n.Abrir("Processos/FaseProcJudicial1.aspx?iduser=" & ProcessoJudicialTestes.Cifrar("1") & "&idprocesso=" & ProcessoJudicialTestes.Cifrar(d("ID")))
        Assert.Equal("Andamento incluso com Sucesso", FaseProcessoJudicialTestes.Incluir(n, "AVISO SEM REGISTRO", "SIM", prazo:=CStr(prazo)))
        ' The SMS report opens with today's date already in its date box.
        Assert.Contains("value=""" & Date.Today.ToString("dd/MM/yyyy") & """", Abrir(n, "btnRelatorioSMS", "NovoRelat10.aspx"))
        n.ClicarImagem("btnPesquisar")
        Assert.Contains(">JUDICIAL<", ProcessoJudicialTestes.Linha(n.Pagina, d("Numero")))
        ' The total label must begin with a nonzero digit.
        Assert.Matches("^Total  de envios : [1-9]", Total(n.Pagina))
        Assert.Contains(">" & d("Numero") & "<", AbrirLink(n, d("Numero"), "Processo", "/Consultas/AndamentoJudicial.aspx"))
        ' The expected alert text: the phone, the due date of today plus prazo days, and 07:00:00.
        ' With prazo 3000, the date is 3000 days from today.
        Dim semRegistro = "SISTEMA ENVIOU SMS PARA 11999990001 - " & Date.Today.AddDays(prazo).ToString("dd/MM/yyyy") & " 07:00:00"
        ' That alert's row shows 0 in place of a process.
        Assert.Contains(">0<", ProcessoJudicialTestes.Linha(n.Pagina, semRegistro))
        ' Its "Processo" link gives a message and no window script, because there is no process to
        ' open.
        ProcessoJudicialTestes.Comando(n, semRegistro, "Processo")
        Assert.Equal("O Processo Relacionado não pode ser Localizado.", ProcessoJudicialTestes.Mensagem(n.Pagina))
        Assert.DoesNotContain("window.open", n.Pagina)
    End Sub

    <Fact>
    Public Sub CartorioListaOrdenaEAbreOProcesso()
        Dim numero = CartorioTestes.EnviarAoCartorio()
        Dim n = Navegador.ComoSupervisor()
        Abrir(n, "btnRelatorioCartorio", "NovoRelat11.aspx")
        Dim linha = ProcessoJudicialTestes.Linha(n.Pagina, numero)
        ' The row shows the sender supervisor and NÃO.
        Assert.Contains(">supervisor<", linha)
        Assert.Contains(">NÃO<", linha)
        Assert.Matches("^Total  de processos : [1-9]", Total(n.Pagina))
        ' After the sort postback, option 3 must stay selected.
        ProcessoJudicialTestes.Evento(n, "ddlOrdenar", "ddlOrdenar", "3")
        Assert.Contains("selected=""selected"" value=""3""", n.Pagina)
        Assert.Contains(">" & numero & "<", AbrirLink(n, numero, "Andamento", "/Consultas/AndamentoAdmin.aspx"))
    End Sub

    <Fact>
    Public Sub AcoesDoUsuarioNoPeriodoAbertasDeNovoRelat8()
        Dim n = Navegador.ComoSupervisor()
        ' Creating an administrative process records an action by the supervisor, which
        ' NovoRelat12 must list.
        Dim numero = ProcessoAdministrativoTestes.CriarProcesso(n).Numero
        Abrir(n, "btnAcoesSistema", "NovoRelat8.aspx")
        n.ClicarImagem("btnPesquisar", New Dictionary(Of String, String) From {{"ddlUsuario", "supervisor"}})
        ' Detalhar on the supervisor's row of NovoRelat8 writes a window to NovoRelat12; the
        ' window is decoded for the accented action text.
        ProcessoJudicialTestes.Comando(n, "SUPERVISOR DO SISTEMA", "Detalhar")
        Dim pagina = WebUtility.HtmlDecode(FaseProcessoJudicialTestes.Janela(n, "/Relatorio/NovoRelat12.aspx"))
        Assert.Contains(">USUÁRIO INCLUIU PROCESSO ADMIN. N° " & numero & "<", pagina)
        Assert.Matches("Total  de ações : [1-9]", pagina)
        ' The same link for a period without actions.
        Assert.Contains("Total  de ações : 0<", WebUtility.HtmlDecode(n.Abrir("Relatorio/NovoRelat12.aspx?inicial=" & ProcessoJudicialTestes.Cifrar("01/01/2000") &
            "&final=" & ProcessoJudicialTestes.Cifrar("31/12/2000") & "&user=" & ProcessoJudicialTestes.Cifrar("supervisor"))))
    End Sub

    <Fact>
    Public Sub PrecatoriosFiltraEAbreOExtrato()
        Dim n = Navegador.ComoSupervisor()
        ' A nine-digit order number, random per run, so filtering by it finds just this
        ' precatório.
        Dim numero = Sortear(100000000, 999999999).ToString()
        Dim credor = PrecatorioTestes.NovoPrecatorio(n, numero)
        Abrir(n, "btnPrecat", "NovoRelat13.aspx")
        Dim pesquisar = Function(campos As Dictionary(Of String, String)) Total(n.ClicarImagem("btnPesquisar", campos))
        Assert.Equal("Total  de processos : 1", pesquisar(New Dictionary(Of String, String) From {{"txtNumOrdem", numero}}))
        Dim linha = ProcessoJudicialTestes.Linha(n.Pagina, numero)
        ' Every value NovoPrecatorio filled must appear as a whole cell of the row, including the
        ' amount 52.000,50.
        For Each valor In {credor, "77", "99", "ALIMENTAR", "DESAPROPRIAÇÃO", "52.000,50", "NÃO"}
            Assert.Contains(">" & valor & "<", linha)
        Next
        Assert.Contains(">" & numero & "<", AbrirLink(n, numero, "Extrato", "/Consultas/AndamentoPrecatorio.aspx"))
        ' With the number cleared, the creditor's name alone still finds exactly one.
        Assert.Equal("Total  de processos : 1", pesquisar(New Dictionary(Of String, String) From {{"txtNumOrdem", ""}, {"txtNomeCredor", credor}}))
        ' All filters together still give 1; txtAssunto "desapropria" is a lowercase prefix of
        ' DESAPROPRIAÇÃO.
        Assert.Equal("Total  de processos : 1", pesquisar(New Dictionary(Of String, String) From {{"txtNumOrdem", numero}, {"txtNumOrdemTrib", "77"},
            {"txtNumProcJudic", "99"}, {"ddlNatureza", "ALIMENTAR"}, {"ddlQuitado", "NÃO"}, {"txtAssunto", "desapropria"}}))
        ' The nature COMUM gives 0, and so does clearing the nature while asking for quitado SIM.
        Assert.Equal("Total  de processos : 0", pesquisar(New Dictionary(Of String, String) From {{"ddlNatureza", "COMUM"}}))
        Assert.Equal("Total  de processos : 0", pesquisar(New Dictionary(Of String, String) From {{"ddlNatureza", ""}, {"ddlQuitado", "SIM"}}))
    End Sub

    <Fact>
    Public Sub PrazosJudiciaisDoPeriodoOrdenaEAbreOProcesso()
        Dim n = Navegador.ComoSupervisor()
        Dim d = Processo.Value
        ' The deadline falls prazo days from today, and searching from dia to dia isolates it from
        ' other tests' deadlines.
        Dim prazo = Sortear(3000, 9000)
        Dim dia = Date.Today.AddDays(prazo).ToString("dd/MM/yyyy")
        Dim andamento = "PRAZO " & prazo
        FaseProcessoJudicialTestes.AbrirFases(n, d("Numero"))
        Assert.Equal("Andamento incluso com Sucesso", FaseProcessoJudicialTestes.Incluir(n, andamento, prazo:=CStr(prazo)))
        Abrir(n, "btnPrazoProcJud", "NovoRelat15.aspx")
        Pesquisar(n, dia, dia)
        Dim linha = ProcessoJudicialTestes.Linha(n.Pagina, andamento)
        For Each valor In {d("Numero"), dia, d("Assunto"), "supervisor"}
            Assert.Contains(">" & valor & "<", linha)
        Next
        ' The classification column is shown to city hall 3 only.
        Assert.DoesNotContain(">" & d("Classificacao") & "<", linha)
        ' After re-sorting by option 2, the row's Andamento link must still open the process.
        ProcessoJudicialTestes.Evento(n, "ddlOrdem", "ddlOrdem", "2")
        Assert.Contains(">" & d("Numero") & "<", AbrirLink(n, andamento, "Andamento", "/Consultas/AndamentoJudicial.aspx"))
    End Sub

    <Fact>
    Public Sub CorrespondenciasDoPeriodoPorUsuarioOrdenaEAbre()
        Dim n = Navegador.ComoSupervisor()
        Dim remetente = CorrespondenciaTestes.AbrirComRemetente(n)
        Dim numero = Sortear(100000, 999999).ToString()
        ' The fixed date 07/07/2011 lets a one-day period find this correspondence.
        Assert.Contains("incluída com sucesso.", CorrespondenciaTestes.Incluir(n, remetente, "OFICIO", "NÃO", numero, data:="07/07/2011"))
        Abrir(n, "btnRelatCorresp", "NovoRelat16.aspx")
        Pesquisar(n, "07/07/2011", "07/07/2011")
        Dim linha = ProcessoJudicialTestes.Linha(n.Pagina, remetente)
        For Each valor In {numero, "OFICIO", "07/07/2011", "supervisor"}
            Assert.Contains(">" & valor & "<", linha)
        Next
        Assert.Matches("^Total  de correspondências: [1-9]", Total(n.Pagina))
        ProcessoJudicialTestes.Evento(n, "ddlOrdenar", "ddlOrdenar", "3")
        Assert.Contains(">" & numero & "<", AbrirLink(n, remetente, "Andamento", "/Consultas/AndamentoCorrespondencia.aspx"))
        ' Filtering by the level-2 user removes the supervisor's row, and Linha then returns "".
        n.ClicarImagem("btnPesquisar", New Dictionary(Of String, String) From {{"ddlUsuario", "USUÁRIO NÍVEL 2"}})
        Assert.Equal("", ProcessoJudicialTestes.Linha(n.Pagina, remetente))
    End Sub

    <Fact>
    Public Sub ProcessosSemMovimentacaoHaTrintaDias()
        Dim n = Navegador.ComoSupervisor()
        ' The 10/03/2010 process is idle for more than thirty days; the one dated today must be
        ' absent from the list.
        Dim parado = ProcessoAdministrativoTestes.CriarProcesso(n, data:="10/03/2010").Numero
        Dim novo = ProcessoAdministrativoTestes.CriarProcesso(n, data:=Date.Today.ToString("dd/MM/yyyy")).Numero
        Abrir(n, "btnRelatProcSemMovto30", "NovoRelat17.aspx")
        n.ClicarImagem("btnPesquisar", New Dictionary(Of String, String) From {{"ddlUsuario", "supervisor"}, {"ddlOrdenarPor", "2"}})
        Dim linha = ProcessoJudicialTestes.Linha(n.Pagina, parado)
        Assert.Contains(">supervisor<", linha)
        ' Never dispatched: no dispatch date, no receipt date.
        Assert.DoesNotContain("1900", linha)
        Assert.Equal("", ProcessoJudicialTestes.Linha(n.Pagina, novo))
        Assert.Matches("^Total  de processos : [1-9]", Total(n.Pagina))
        Assert.Contains(">" & parado & "<", AbrirLink(n, parado, "Andamento", "/Consultas/AndamentoAdmin.aspx"))
        ' Filtering by "usuario" drops the supervisor's process.
        n.ClicarImagem("btnPesquisar", New Dictionary(Of String, String) From {{"ddlUsuario", "usuario"}})
        Assert.Equal("", ProcessoJudicialTestes.Linha(n.Pagina, parado))
    End Sub

    ''' <summary>
    ''' Each case is a report with a required period. NovoRelat15 has no lblTotal, so its expected
    ''' total is "".
    ''' </summary>
    <Theory>
    <InlineData("btnRelatorioSMS", "NovoRelat10.aspx", "Total  de envios : 0")>
    <InlineData("btnPrazoProcJud", "NovoRelat15.aspx", "")>
    <InlineData("btnRelatCorresp", "NovoRelat16.aspx", "Total  de correspondências: 0")>
    Public Sub PeriodoObrigatorioEPeriodoSemResultados(botao As String, pagina As String, totalVazio As String)
        Dim n = Navegador.ComoSupervisor()
        Abrir(n, botao, pagina)
        ' Bad starts are an empty date, the nonexistent 31/02/2025 and the word "ontem", each with
        ' a valid end. None may produce the Resumo block.
        For Each dataErrada In {"", "31/02/2025", "ontem"}
            Pesquisar(n, dataErrada, "01/01/1990")
            Assert.Equal("Favor preencha os campos de data corretamente.", ProcessoJudicialTestes.Mensagem(n.Pagina))
            Assert.DoesNotContain("id=""Resumo""", n.Pagina)
        Next
        ' A valid period with no matches gives no message, a Resumo block, the empty total and no
        ' DataGrid1$ postback names, meaning no grid rows.
        Pesquisar(n, "01/01/1990", "01/01/1990")
        Assert.Equal("", ProcessoJudicialTestes.Mensagem(n.Pagina))
        Assert.Contains("id=""Resumo""", n.Pagina)
        Assert.Equal(totalVazio, Total(n.Pagina))
        Assert.DoesNotContain("DataGrid1$", n.Pagina)
    End Sub

End Class
