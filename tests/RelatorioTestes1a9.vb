Imports System.Net

''' <summary>The reports NovoRelat1 to NovoRelat9 (Relatorio/), opened from Pesquisas.aspx as the Supervisor.</summary>
Public Class RelatorioTestes1a9

    ''' <summary>An administrative process (TRIBUTÁRIO, of 10/03/2024) dispatched to "usuario" with a 5-day deadline.</summary>
    Private Shared ReadOnly Admin As New Lazy(Of Dictionary(Of String, String))(
        Function()
            Dim n = Navegador.ComoSupervisor()
            Dim p = ProcessoAdministrativoTestes.CriarProcesso(n, "PROCESSO DE TESTE", "10/03/2024", "TRIBUTÁRIO")
            Assert.Contains("Despacho efetuado com sucesso.", ProcessoAdministrativoTestes.Despachar(n, p.Numero, "NÃO", "NÃO"))
            Return New Dictionary(Of String, String) From {{"numero", p.Numero}, {"parte", p.Parte.ToLower()}, {"assunto", p.Assunto.ToLower()}}
        End Function)

    ''' <summary>A judicial process registered through ProcJudicial (no phase yet).</summary>
    Private Shared ReadOnly Judicial As New Lazy(Of Dictionary(Of String, String))(Function() ProcessoJudicialTestes.CriarProcesso(Navegador.ComoSupervisor()))

    ''' <summary>Opens the report from its Pesquisas.aspx button, as the pop-up the button writes.</summary>
    Private Shared Function AbrirRelatorio(n As Navegador, botao As String) As String
        ' Goes to Pesquisas.aspx and clicks the report's image button. The response carries a
        ' window.open script rather than the report itself, so Janela is needed to load the
        ' report. The returned string is the report page that the pop-up would show.
        n.Abrir("Pesquisas.aspx")
        n.ClicarImagem(botao)
        Return Janela(n)
    End Function

    Private Shared Function Janela(n As Navegador) As String
        ' Takes the URL from the first window.open('...') in the current page and resolves it
        ' against the current address. A relative target such as "NovoRelat12.aspx?..." therefore
        ' lands in the same folder as the page that wrote it. Only the first match is used, so a
        ' page that writes several pop-ups follows the earliest one.
        Return n.Abrir(New Uri(n.Endereco, Regex.Match(n.Pagina, "window\.open\('([^']+)'").Groups(1).Value).AbsoluteUri)
    End Function

    Private Shared Function Rotulo(pagina As String, id As String) As String
        ' Returns the HTML-decoded text between the opening tag that carries this id and the next
        ' "<". The result is "" when the id is absent or when a child tag comes before any text.
        ' Callers compare this text exactly, including the double space the pages write in "Total
        ' de processos".
        Return WebUtility.HtmlDecode(Regex.Match(pagina, "id=""" & id & """[^>]*>([^<]*)<").Groups(1).Value)
    End Function

    ''' <summary>The text of the cells of each data row of DataGrid1.</summary>
    Private Shared Function Linhas(pagina As String) As List(Of String())
        ' Only DataGrid1's markup is searched, so rows in other tables on the page are never
        ' counted. The lazy match ends at the first "</table>" after the grid starts. When the
        ' page has no grid, the result is an empty list.
        Dim grade = Regex.Match(pagina, "<table[^>]*id=""DataGrid1"".*?</table>", RegexOptions.Singleline).Value
        ' Skip(1) drops the header row. Each cell has its tags stripped and is HTML-decoded, then
        ' char 160 becomes a space and the text is trimmed. A cell rendered as "&nbsp;" thus reads
        ' "", and "<td><a ...>Andamento</a></td>" reads "Andamento".
        Return Regex.Matches(grade, "<tr[^>]*>(.*?)</tr>", RegexOptions.Singleline).Skip(1).Select(
            Function(l) Regex.Matches(l.Groups(1).Value, "<td[^>]*>(.*?)</td>", RegexOptions.Singleline).Select(
                Function(c) WebUtility.HtmlDecode(Regex.Replace(c.Groups(1).Value, "<[^>]+>", "")).Replace(ChrW(160), " ").Trim()).ToArray()).ToList()
    End Function

    Private Shared Function Linha(pagina As String, texto As String) As String()
        ' String().Contains is element equality, so a row matches only when one whole cell equals
        ' the text, not when a cell merely includes it. The result is Nothing when no row matches,
        ' which the filter tests use to mean the process is absent.
        Return Linhas(pagina).FirstOrDefault(Function(l) l.Contains(texto))
    End Function

    ''' <summary>Fields "a=1;b=2", with {token}s replaced by the values given.</summary>
    Private Shared Function Campos(texto As String, valores As Dictionary(Of String, String)) As Dictionary(Of String, String)
        ' The "\/" escapes keep a literal slash whatever the culture's date separator is. Each
        ' token is relative to today: {prazo} is today plus five days, which is the deadline of a
        ' 5-day dispatch, and {prazo+1} is one day later.
        Dim datas As New Dictionary(Of String, String) From {
            {"hoje", Date.Today.ToString("dd\/MM\/yyyy")}, {"amanha", Date.Today.AddDays(1).ToString("dd\/MM\/yyyy")},
            {"prazo", Date.Today.AddDays(5).ToString("dd\/MM\/yyyy")}, {"prazo+1", Date.Today.AddDays(6).ToString("dd\/MM\/yyyy")},
            {"dia", Date.Today.Day.ToString()}, {"mes", Date.Today.Month.ToString()}, {"ano", Date.Today.Year.ToString()}}
        Dim resultado As New Dictionary(Of String, String)
        ' Each pair is split at its first "=", so a value may itself contain "=". A pair with no
        ' "=" makes Substring(0, -1) throw. An empty text yields one such pair.
        For Each par In texto.Split(";"c)
            Dim valor = par.Substring(par.IndexOf("="c) + 1)
            ' The given values are replaced before the date tokens. Because each token is matched
            ' with its braces, "{prazo}" never touches "{prazo+1}". For example,
            ' "txtPrazo1={prazo};txtPrazo2={prazo+1}" becomes today+5 and today+6.
            For Each v In valores.Concat(datas)
                valor = valor.Replace("{" & v.Key & "}", v.Value)
            Next
            ' If a field name repeats, the later pair overwrites the earlier one.
            resultado(par.Substring(0, par.IndexOf("="c))) = valor
        Next
        Return resultado
    End Function

    ''' <summary>Re-sorts the report by each option and checks the rows come in that column's order (NULL first, dates by date).</summary>
    Private Shared Sub ConfereOrdens(n As Navegador, coluna As Dictionary(Of String, Integer), Optional datas As String = "")
        ' Each key is a ddlOrdenar option value and each value is the grid column that option
        ' should sort. After every re-sort the page is read fresh, so the options are checked one
        ' after another on the same session.
        For Each ordem In coluna
            ' The postback targets ddlOrdenar with the field ddlOrdenar set to the option, and the
            ' page it returns is the one whose rows are checked.
            Dim valores = Linhas(Postar(n, "ddlOrdenar", "ddlOrdenar", ordem.Key)).Select(Function(l) l(ordem.Value)).ToList()
            ' The datas argument is tested with String.Contains, so "25" marks options "2" and "5"
            ' as date columns. This works only while option keys are one character long. Dates
            ' lose any time part after a space, accept two- or four-digit years, and become
            ' yyyyMMdd so that string order equals date order. An empty cell stays "" and so must
            ' come first.
            If datas.Contains(ordem.Key) Then valores = valores.Select(Function(v) If(v = "", "", Date.ParseExact(v.Split(" "c)(0), {"dd/MM/yyyy", "dd/MM/yy"}, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None).ToString("yyyyMMdd"))).ToList()
            Crescente(valores)
        Next
    End Sub

    Private Shared Sub Crescente(valores As List(Of String))
        ' An empty column fails the check, so a report that returned no rows cannot pass as
        ' sorted.
        Assert.NotEmpty(valores)
        For i As Integer = 1 To valores.Count - 1
            ' Adjacent values are compared case-insensitively with the invariant culture, so equal
            ' neighbours pass. The failure message shows the pair that is out of order.
            Assert.True(String.Compare(valores(i - 1), valores(i), StringComparison.InvariantCultureIgnoreCase) <= 0, $"{valores(i - 1)} > {valores(i)}")
        Next
    End Sub

    ''' <summary>Clicks the command link of the DataGrid1 row that shows the text (the lists above the grid may show it too).</summary>
    Private Shared Function Clicar(n As Navegador, texto As String, link As String) As String
        ' Only DataGrid1 is searched, because the lists above the grid may hold the same text and
        ' a page-wide search could pick the wrong row.
        Dim grade = Regex.Match(n.Pagina, "<table[^>]*id=""DataGrid1"".*?</table>", RegexOptions.Singleline).Value
        ' The link text is placed into the pattern unescaped. The captured group is the
        ' __doPostBack event target of the anchor whose visible text is exactly that link.
        Dim alvo = Regex.Match(ProcessoJudicialTestes.Linha(grade, texto), "__doPostBack\('([^']+)'[^>]*>" & link & "<").Groups(1).Value
        ' A missing link fails here instead of posting an empty event target.
        Assert.NotEqual("", alvo)
        Return Postar(n, alvo)
    End Function

    Private Shared Function Postar(n As Navegador, alvo As String, ParamArray campos() As String) As String
        ' The fields are passed through unchanged. Callers give a control name followed by its
        ' value, as in ("ddlOrdenar", "ddlOrdenar", "2").
        Return ProcessoJudicialTestes.Evento(n, alvo, campos)
    End Function

    <Fact>
    Public Sub NovoRelat1ListaOrdenaEAbreOProcessoAdministrativo()
        ' Reading Admin.Value first creates the shared process if needed, so it is in the database
        ' before the report is searched.
        Dim p = Admin.Value
        Dim n = Navegador.ComoSupervisor()
        AbrirRelatorio(n, "btnRelatorioAdmin")
        Assert.EndsWith("/Relatorio/NovoRelat1.aspx", n.Endereco.AbsolutePath)
        Dim pagina = n.ClicarImagem("btnPesquisar")
        ' Skip(1) ignores the first cell, and the next eight cells are compared. The party is cut
        ' to its first 20 characters plus "...", so a 25-character name shows 20. The deadline is
        ' today+5 with a two-digit year, and the last cell is empty.
        Assert.Equal({p("numero"), "10/03/24", Left(p("parte").ToUpper(), 20) & "...", p("assunto").ToUpper(), "usuario",
                      Date.Today.AddDays(5).ToString("dd\/MM\/yy"), "NÃO", ""}, Linha(pagina, p("numero")).Skip(1).Take(8))
        ' The label must match the number of grid rows, so a total that disagrees with the rows
        ' shown fails.
        Assert.Equal("Total  de processos : " & Linhas(pagina).Count, Rotulo(pagina, "lblTotal"))
        ' Option "2" is checked on column 2, "5" on column 6, and so on. Per "25", only options 2
        ' and 5 are compared as dates.
        ConfereOrdens(n, New Dictionary(Of String, Integer) From {{"2", 2}, {"3", 3}, {"4", 4}, {"5", 6}, {"6", 7}, {"7", 8}}, "25")
        ' 1: the year of the date, then the number.
        Crescente(Linhas(Postar(n, "ddlOrdenar", "ddlOrdenar", "1")).Select(Function(l) Date.ParseExact(l(2), "dd/MM/yy", Nothing).Year & " " & l(1)).ToList())
        ' The Andamento link answers with a pop-up script. Janela then follows it, and lblNumero
        ' confirms that the window opened for this process.
        Clicar(n, p("numero"), "Andamento")
        Assert.Contains("id=""lblNumero"">" & p("numero") & "<", Janela(n))
        Assert.EndsWith("/Consultas/AndamentoAdmin.aspx", n.Endereco.AbsolutePath)
    End Sub

    ''' <summary>
    ''' Each row fills NovoRelat1's search form through Campos, with tokens taken from the shared
    ''' Admin process. The boolean says whether that process must appear. Every case also checks
    ''' that the total label agrees with the rows shown.
    ''' </summary>
    <Theory>
    <InlineData("txtDtInicio=09/03/2024;txtDtFim=10/03/2024", True)>
    <InlineData("txtDtInicio=11/03/2024;txtDtFim=31/12/2024", False)>
    <InlineData("txtDtInicio=99/99/2024;txtDtFim=01/01/2000", True)>
    <InlineData("txtPrazo1={prazo};txtPrazo2={prazo+1}", True)>
    <InlineData("txtPrazo1={prazo};txtPrazo2={prazo}", False)>
    <InlineData("txtDia={dia};txtMes={mes};txtAno={ano}", True)>
    <InlineData("txtAno=2024", False)>
    <InlineData("ddlUsuario=usuario", True)>
    <InlineData("ddlUsuario=supervisor", False)>
    <InlineData("ddlSecretaria=SECRETARIA DOS NEGÓCIOS JURÍDICOS", True)>
    <InlineData("ddlSecretaria=SECRETARIA DA FAZENDA", False)>
    <InlineData("txtAssunto={assunto}", True)>
    <InlineData("txtInteressado={parte}", True)>
    <InlineData("txtInteressado={assunto}", False)>
    <InlineData("ddlClassific=TRIBUTÁRIO", True)>
    <InlineData("ddlClassific=AMBIENTAL", False)>
    <InlineData("ddlLocal=NÃO", True)>
    <InlineData("ddlLocal=SIM", False)>
    <InlineData("ddlResponsavel=supervisor", False)>
    <InlineData("ddlDestinatario=2", True)>
    <InlineData("ddlDestinatario=1", False)>
    Public Sub NovoRelat1FiltraComoOSqlServer(filtro As String, presente As Boolean)
        Dim p = Admin.Value
        Dim n = Navegador.ComoSupervisor()
        n.Abrir("Relatorio/NovoRelat1.aspx")
        ' Party and subject come from Admin in lower case, so the text filters are exercised with
        ' lower-case input.
        Dim pagina = n.ClicarImagem("btnPesquisar", Campos(filtro, p))
        ' Presence is decided by an exact cell match on the process number.
        Assert.Equal(presente, Linha(pagina, p("numero")) IsNot Nothing)
        Assert.Equal("Total  de processos : " & Linhas(pagina).Count, Rotulo(pagina, "lblTotal"))
    End Sub

    <Fact>
    Public Sub NovoRelat2ListaOrdenaAlteraStatusEAbreFasesEProcesso()
        Dim d = Judicial.Value
        Dim n = Navegador.ComoSupervisor()
        AbrirRelatorio(n, "btnRelatorioJudicial")
        Assert.EndsWith("/Relatorio/NovoRelat2.aspx", n.Endereco.AbsolutePath)
        Dim pagina = n.ClicarImagem("btnPesquisar")
        ' The whole row is compared. Cell 10 is the toggle later switched between "NÃO" and "SIM",
        ' and the empty cell 13 is one of the date columns that ConfereOrdens expects to sort
        ' first.
        Assert.Equal({d("ID"), d("Numero"), "15/03/" & d("Ano"), d("Requerente"), d("Requerido"), "NÃO", d("Assunto"), "REQUERIDA", d("Orgao"),
                      "supervisor", "NÃO", "Fases", "2ª " & d("Vara"), "", "Andamento"}, Linha(pagina, d("Numero")))
        Assert.Equal("Total  de processos : " & Linhas(pagina).Count, Rotulo(pagina, "lblTotal"))
        ' Per "47", options 4 and 7 sort date columns 2 and 13. Column 13 is empty for this
        ' process, so it has to sort ahead of the dated rows.
        ConfereOrdens(n, New Dictionary(Of String, Integer) From {{"1", 3}, {"2", 4}, {"3", 1}, {"4", 2}, {"5", 6}, {"6", 9}, {"7", 13}}, "47")
        ' The status toggle asks first, then switches Arquivado both ways.
        Assert.Contains("return confirm('ATENÇÃO: Deseja alterar o Status Atual?')", ProcessoJudicialTestes.Linha(n.Pagina, d("Numero")))
        ' Clicking the "NÃO" link posts the toggle. In the returned page the same row's cell 10
        ' must read "SIM", and the next click must turn it back to "NÃO".
        Assert.Equal("SIM", Linha(Clicar(n, d("Numero"), "NÃO"), d("Numero"))(10))
        Assert.Equal("NÃO", Linha(Clicar(n, d("Numero"), "SIM"), d("Numero"))(10))
        Clicar(n, d("Numero"), "Fases")
        ' Janela navigates this session to the phases window. The report page and its address are
        ' saved so they can be restored, letting Clicar find the grid again for the Andamento
        ' link.
        Dim volta = n.Pagina, endereco = n.Endereco
        Assert.Contains("id=""lblNum"">" & d("Numero") & "<", Janela(n))
        Assert.EndsWith("/Processos/FaseProcJudicial1.aspx", n.Endereco.AbsolutePath)
        n.Pagina = volta
        n.Endereco = endereco
        Clicar(n, d("Numero"), "Andamento")
        Assert.Contains(d("Numero"), Janela(n))
        Assert.EndsWith("/Consultas/AndamentoJudicial.aspx", n.Endereco.AbsolutePath)
        ' With semproc=1 the report preselects "Não Vinculado" in its list.
        Assert.Contains("<option selected=""selected"" value=""Não Vinculado"">", n.Abrir("Relatorio/NovoRelat2.aspx?semproc=1"))
    End Sub

    ''' <summary>
    ''' Tokens are keys of the Judicial dictionary and are case-sensitive ({Ano}, {Assunto}, ...).
    ''' The date-of-last-phase cases with today's dates expect the process to be absent, which holds
    ''' because the shared process has no phase.
    ''' </summary>
    <Theory>
    <InlineData("DtInicio1={hoje};DtFim1={amanha}", False)>
    <InlineData("DtInicio1={hoje};DtFim1={hoje}", False)>
    <InlineData("txtDtInicio=15/03/{Ano};txtDtFim=15/03/{Ano}", True)>
    <InlineData("txtDtInicio=16/03/{Ano};txtDtFim=31/12/{Ano}", False)>
    <InlineData("ddlUsuario=supervisor", True)>
    <InlineData("ddlUsuario=usuario", False)>
    <InlineData("ddlAdvogado={AdvRequerente}", True)>
    <InlineData("txtAssunto={Assunto}", True)>
    <InlineData("txtRequerente={Requerente}", True)>
    <InlineData("txtRequerente={Requerido}", False)>
    <InlineData("txtRequerido={Requerido}", True)>
    <InlineData("ddlForumComarca={Orgao}", True)>
    <InlineData("txtVara={Vara}", True)>
    <InlineData("txtObservacoes=processo de teste", True)>
    <InlineData("ddlProcAdmin=Não Vinculado", True)>
    <InlineData("ddlProcAdmin=Vinculado com Admin.", False)>
    <InlineData("ddlTipoProc=REQUERIDA", True)>
    <InlineData("ddlTipoProc=REQUERENTE", False)>
    Public Sub NovoRelat2FiltraComoOSqlServer(filtro As String, presente As Boolean)
        Dim d = Judicial.Value
        Dim n = Navegador.ComoSupervisor()
        n.Abrir("Relatorio/NovoRelat2.aspx")
        ' Typed text goes in lower case (LIKE ignores case); list values as the lists hold them.
        Dim valores = d.ToDictionary(Function(v) v.Key, Function(v) v.Value.ToLower())
        valores("Orgao") = d("Orgao")
        valores("AdvRequerente") = d("AdvRequerente")
        ' Campos replaces the tokens, and the search is posted with the resulting fields.
        Dim pagina = n.ClicarImagem("btnPesquisar", Campos(filtro, valores))
        Assert.Equal(presente, Linha(pagina, d("Numero")) IsNot Nothing)
        Assert.Equal("Total  de processos : " & Linhas(pagina).Count, Rotulo(pagina, "lblTotal"))
    End Sub

    <Fact>
    Public Sub NovoRelat2FiltraPelaDataDaUltimaFase()
        Dim n = Navegador.ComoSupervisor()
        ' This test creates its own process because it adds a phase. Doing that to the shared
        ' Judicial process would break NovoRelat5, which expects that process to show "SEM
        ' ANDAMENTO".
        Dim d = ProcessoJudicialTestes.CriarProcesso(n)
        FaseProcessoJudicialTestes.AbrirFases(n, d("Numero"))
        FaseProcessoJudicialTestes.Incluir(n, "andamento do relatorio", data:="10/03/2025")
        n.Abrir("Relatorio/NovoRelat2.aspx")
        ' The search window around the phase date, rather than the process date, must still find
        ' the process.
        Dim pagina = n.ClicarImagem("btnPesquisar", New Dictionary(Of String, String) From {{"DtInicio1", "10/03/2025"}, {"DtFim1", "11/03/2025"}})
        Assert.NotNull(Linha(pagina, d("Numero")))
    End Sub

    <Fact>
    Public Sub NovoRelat3ListaOsProcessosJudiciaisOrdenaEAbreOProcesso()
        Dim d = Judicial.Value
        Dim n = Navegador.ComoSupervisor()
        ' This report lists its rows as soon as the pop-up opens, so no search click is needed.
        Dim pagina = AbrirRelatorio(n, "btnRelatorioPrincipal")
        ' Only the first 11 cells are compared.
        Assert.Equal({d("ID"), d("Numero"), "15/03/" & d("Ano"), d("Requerente"), d("Requerido"), d("Assunto"), d("Orgao"), "2ª " & d("Vara"), "REQUERIDA", "supervisor", "0"},
                     Linha(pagina, d("Numero")).Take(11))
        Assert.Equal("Total  de processos : " & Linhas(pagina).Count, Rotulo(pagina, "lblTotal"))
        ' Only option "2", which sorts column 2, is compared as a date.
        ConfereOrdens(n, New Dictionary(Of String, Integer) From {{"1", 1}, {"2", 2}, {"3", 3}, {"4", 5}}, "2")
        Clicar(n, d("Numero"), "Andamento")
        Assert.Contains(d("Numero"), Janela(n))
        Assert.EndsWith("/Consultas/AndamentoJudicial.aspx", n.Endereco.AbsolutePath)
    End Sub

    <Fact>
    Public Sub NovoRelat4ListaOApensoSemPrincipalEAbreOProcesso()
        Dim n = Navegador.ComoSupervisor()
        ' Random.Next excludes its upper bound, so the principal number falls between 900000 and
        ' 999998. A number in that range is unlikely to belong to a registered process, which
        ' makes the report show "PROCESSO PRINCIPAL NÃO CADASTRADO".
        Dim principal = New Random().Next(900000, 999999).ToString()
        Dim p = ProcessoAdministrativoTestes.CriarProcesso(n, principal:=principal)
        Dim pagina = AbrirRelatorio(n, "btnIncAdmin")
        ' The fixed date cell is whatever CriarProcesso uses by default when no date is given.
        Assert.Equal({p.Numero, "10/03/2025", "APENSO", p.Assunto, "supervisor", "PROCESSO PRINCIPAL NÃO CADASTRADO"}, Linha(pagina, p.Numero).Skip(1).Take(6))
        ' The shared Admin process has no principal, so this report must not list it. Reading
        ' Admin.Value here may create that process first.
        Assert.Null(Linha(pagina, Admin.Value("numero")))
        Assert.Equal("Total  de processos : " & Linhas(pagina).Count, Rotulo(pagina, "lblTotal"))
        Clicar(n, p.Numero, "Andamento")
        Assert.Contains("id=""lblNumero"">" & p.Numero & "<", Janela(n))
    End Sub

    <Fact>
    Public Sub NovoRelat5ListaOProcessoJudicialSemAndamentoOrdenaEAbreOProcesso()
        Dim d = Judicial.Value
        Dim n = Navegador.ComoSupervisor()
        Dim pagina = AbrirRelatorio(n, "btnIncJudic")
        ' "SEM ANDAMENTO" holds only while the shared Judicial process has no phase.
        Assert.Equal({d("Numero"), "15/03/" & d("Ano"), d("Assunto"), d("Orgao"), "supervisor", "SEM ANDAMENTO"}, Linha(pagina, d("Numero")).Skip(1).Take(6))
        Assert.Equal("Total  de processos : " & Linhas(pagina).Count, Rotulo(pagina, "lblTotal"))
        ' Only option "2", on column 2, is compared as a date.
        ConfereOrdens(n, New Dictionary(Of String, Integer) From {{"1", 1}, {"2", 2}, {"3", 3}}, "2")
        Clicar(n, d("Numero"), "Andamento")
        Assert.Contains(d("Numero"), Janela(n))
    End Sub

    ''' <summary>A new user of city hall 1 who registered one administrative process today; returns his login and name.</summary>
    Private Shared ReadOnly Produtor As New Lazy(Of (Login As String, Nome As String))(
        Function()
            ' Eight hex digits from a new GUID give a fresh login each run. Its production counts
            ' therefore start from zero, and the report can be checked for exact values.
            Dim login = "rel" & Guid.NewGuid().ToString("N").Substring(0, 8)
            Dim n = Navegador.ComoSupervisor()
            n.Abrir("Cadastros.aspx")
            n.ClicarImagem("btnUsuarios")
            Assert.Contains("Usuário incluído com sucesso.", UsuarioTestes.Incluir(n, login))
            ' A separate session logs in as the new user, so the process created next is
            ' attributed to that user and not to the supervisor.
            Dim novo As New Navegador
            novo.Entrar(login, "senha1234")
            ProcessoAdministrativoTestes.CriarProcesso(novo)
            ' The second value is the name the reports are expected to show for this user.
            Return (login, "USUARIO " & login.ToUpper())
        End Function)

    <Fact>
    Public Sub NovoRelat6ContaAProducaoDeCadaUsuario()
        Dim u = Produtor.Value
        Dim n = Navegador.ComoSupervisor()
        AbrirRelatorio(n, "btnProdutiv1")
        Dim hoje = Date.Today.ToString("dd\/MM\/yyyy")
        ' This report's user list is keyed by the user's name, whereas NovoRelat8 below uses the
        ' login.
        Dim pagina = n.ClicarImagem("btnPesquisar", New Dictionary(Of String, String) From {{"txtDtInicio", hoje}, {"txtDtFim", hoje}, {"ddlUsuario", u.Nome}})
        Assert.Equal({u.Login, u.Nome}, Assert.Single(Linhas(pagina)).Take(2))
        ' Skip(3) leaves the three count columns, which hold the same numbers as lblTotal,
        ' lblTotal1 and lblTotal3.
        Assert.Equal({"1", "0", "0"}, Linhas(pagina)(0).Skip(3))
        Assert.Equal("Total  de processos admin. cadastrados : 1", Rotulo(pagina, "lblTotal"))
        Assert.Equal("Total de processos judic. cadastrados : 0", Rotulo(pagina, "lblTotal1"))
        Assert.Equal("Total de precatórios cadastrados : 0", Rotulo(pagina, "lblTotal3"))
        Assert.Equal("Soma Total: 1", Rotulo(pagina, "lblTotal2"))
        pagina = n.ClicarImagem("btnPesquisar", New Dictionary(Of String, String) From {{"txtDtInicio", hoje}, {"txtDtFim", hoje}, {"ddlUsuario", "TODOS"}})
        Assert.Equal({"1", "0", "0"}, Linha(pagina, u.Login).Skip(3))
        ' Option "1" must sort column 1 in ascending order.
        ConfereOrdens(n, New Dictionary(Of String, Integer) From {{"1", 1}})
        ' Option "2" must sort column 3 in descending numeric order. Comparing with
        ' OrderByDescending catches any row out of place, and ties keep their order.
        Dim admin = Linhas(Postar(n, "ddlOrdenar", "ddlOrdenar", "2")).Select(Function(l) CInt(l(3))).ToList()
        Assert.Equal(admin.OrderByDescending(Function(v) v), admin)
    End Sub

    <Fact>
    Public Sub NovoRelat8ContaAsAcoesDeCadaUsuarioEAbreODetalhe()
        Dim u = Produtor.Value
        Dim n = Navegador.ComoSupervisor()
        AbrirRelatorio(n, "btnAcoesSistema")
        ' The filter here takes the login, not the name used by NovoRelat6.
        Dim pagina = n.ClicarImagem("btnPesquisar", New Dictionary(Of String, String) From {{"ddlUsuario", u.Login}})
        Dim linhaUsuario = Assert.Single(Linhas(pagina))
        Assert.Equal(u.Login, linhaUsuario(0))
        ' Only a lower bound is checked, since the new user's sessions may record more than one
        ' action.
        Assert.True(CInt(linhaUsuario(1)) >= 1)
        Assert.Equal("Total  de ações : " & linhaUsuario(1), Rotulo(pagina, "lblTotal"))
        Clicar(n, u.Login, "Detalhar")
        ' Only the shape of the pop-up URL is checked: NovoRelat12 with its four query values. The
        ' pop-up is not opened.
        Assert.Matches("window\.open\('NovoRelat12\.aspx\?iduser=[\w-]+&inicial=[\w-]+&final=[\w-]+&user=[\w-]+'", n.Pagina)
        n.ClicarImagem("btnPesquisar", New Dictionary(Of String, String) From {{"ddlUsuario", "TODOS"}})
        ConfereOrdens(n, New Dictionary(Of String, Integer) From {{"1", 0}})
        Dim acoes = Linhas(Postar(n, "ddlOrdenar", "ddlOrdenar", "2")).Select(Function(l) CInt(l(1))).ToList()
        Assert.Equal(acoes.OrderByDescending(Function(v) v), acoes)
        ' The label may show a "." between thousands, so it is removed before comparing with the
        ' sum. For example, "1.234" becomes "1234".
        Assert.Equal("Total  de ações : " & acoes.Sum(), Rotulo(n.Pagina, "lblTotal").Replace(".", ""))
    End Sub

    <Fact>
    Public Sub NovoRelat9ListaOsProcessosDaClassificacao()
        Dim d = Judicial.Value
        Dim n = Navegador.ComoSupervisor()
        ' City hall 1 has no classification list (only 3 and 46 use one): the report lists the processes without one.
        Dim pagina = AbrirRelatorio(n, "btnRelatorioDiego")
        ' Cell 1 of the row holds the process number.
        Assert.Equal(d("Numero"), Linha(pagina, d("Numero"))(1))
        Assert.Equal("Total  de processos : " & Linhas(pagina).Count, Rotulo(pagina, "lblTotal"))
        Clicar(n, d("Numero"), "Andamento")
        Assert.Contains(d("Numero"), Janela(n))
    End Sub

    <Theory>
    <InlineData("btnProdutiv1", "")>
    <InlineData("btnProdutiv1", "31/02/2025")>
    <InlineData("btnAcoesSistema", "")>
    <InlineData("btnAcoesSistema", "31/02/2025")>
    Public Sub PeriodoEObrigatorio(botao As String, inicio As String)
        ' Both an empty start date and an impossible one must be refused with the same message.
        Dim n = Navegador.ComoSupervisor()
        AbrirRelatorio(n, botao)
        Dim pagina = n.ClicarImagem("btnPesquisar", New Dictionary(Of String, String) From {{"txtDtInicio", inicio}})
        Assert.Equal("Favor preencha os campos de data corretamente.", Rotulo(pagina, "lblMsg"))
        ' No "Resumo" element may be rendered when the dates are refused.
        Assert.DoesNotContain("id=""Resumo""", pagina)
    End Sub

    <Theory>
    <InlineData("Relatorio/NovoRelat1.aspx", "txtAssunto", "NENHUM ASSUNTO ASSIM", "Total  de processos : 0")>
    <InlineData("Relatorio/NovoRelat2.aspx", "txtRequerente", "NINGUEM ASSIM", "Total  de processos : 0")>
    <InlineData("Relatorio/NovoRelat8.aspx", "txtDtInicio", "01/01/2000", "Total  de ações : 0")>
    Public Sub SemResultadoMostraTotalZero(relatorio As String, campo As String, valor As String, total As String)
        Dim n = Navegador.ComoSupervisor()
        n.Abrir(relatorio)
        Dim campos As New Dictionary(Of String, String) From {{campo, valor}}
        ' The date case needs an end date as well, so both ends fall before any data.
        If campo = "txtDtInicio" Then campos("txtDtFim") = "02/01/2000"
        Dim pagina = n.ClicarImagem("btnPesquisar", campos)
        Assert.Equal(total, Rotulo(pagina, "lblTotal"))
        ' With no rows, Linhas returns an empty list because only the header row is left in the
        ' grid.
        Assert.Empty(Linhas(pagina))
    End Sub

End Class
