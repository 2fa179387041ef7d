''' <summary>
''' The reports Relatorio/NovoRelat18 to NovoRelat28, opened from Pesquisas.aspx, and the manager dashboards
''' NovoRelatGestor1 (from Pesquisas) and NovoRelatGestor (linked from nowhere).
''' </summary>
Public Class RelatorioTestes18a28

    ''' <summary>
    ''' Shared by the tests: a judicial process distributed long ago, without adviser or lawyer of the city hall, and
    ''' without phases until the test of NovoRelat24 adds a recent one at its end;
    ''' an administrative process dated 10/03/2025, held by the supervisor and never dispatched.
    ''' </summary>
    Private Shared ReadOnly Judicial As New Lazy(Of Dictionary(Of String, String))(Function() ProcessoJudicialTestes.CriarProcesso(Navegador.ComoSupervisor()))
    Private Shared ReadOnly Admin As New Lazy(Of (Numero As String, Parte As String, Assunto As String))(Function() ProcessoAdministrativoTestes.CriarProcesso(Navegador.ComoSupervisor()))

    ''' <summary>Clicks the button on Pesquisas and opens the report its script opens; n moves to it.</summary>
    Private Shared Function Relatorio(n As Navegador, botao As String, pagina As String) As String
        n.Abrir("Pesquisas.aspx")
        n.ClicarImagem(botao)
        Return FaseProcessoJudicialTestes.Janela(n, "/Relatorio/" & pagina & ".aspx")
    End Function

    ''' <summary>The total the report shows, and the number of rows it lists.</summary>
    Private Shared Function Contagem(pagina As String) As (Total As Integer, Linhas As Integer)
        Dim total = Regex.Match(pagina, "Total  ?de [Pp]rocessos ?: ?([\d.]+)").Groups(1).Value
        Return (CInt(total.Replace(".", "")), Regex.Matches(pagina, ">Andamento<").Count)
    End Function

    ''' <summary>Each sort order of the report still lists the process.</summary>
    Private Shared Sub Ordenar(n As Navegador, numero As String)
        For Each ordem In Regex.Matches(Regex.Match(n.Pagina, "<select[^>]*name=""ddlOrdenar"".*?</select>", RegexOptions.Singleline).Value, "value=""(\d)""")
            ProcessoJudicialTestes.Evento(n, "ddlOrdenar", "ddlOrdenar", ordem.Groups(1).Value)
            Assert.NotEqual("", ProcessoJudicialTestes.Linha(n.Pagina, numero))
        Next
    End Sub

    ''' <summary>Opens the process of the row from its link; n moves to the progress page.</summary>
    Private Shared Sub AbrirProcesso(n As Navegador, numero As String, andamento As String)
        ProcessoJudicialTestes.Comando(n, numero, "Andamento")
        Assert.Contains("id=""lblNumero"">" & numero & "<", FaseProcessoJudicialTestes.Janela(n, "/Consultas/" & andamento & ".aspx"))
    End Sub

    ''' <summary>
    ''' The shared judicial process has no adviser and no lawyer of the city hall: it is counted in the blank group, whose
    ''' link lists it (the blank cell goes as "&amp;nbsp;") and opens it.
    ''' </summary>
    <Theory>
    <InlineData("btnAssessor", "NovoRelat18", "NovoRelat19")>
    <InlineData("btnAdvogadoPref", "NovoRelat20", "NovoRelat21")>
    Public Sub ContaPorGrupoEAbreOsProcessosDoGrupo(botao As String, pagina As String, detalhe As String)
        Dim numero = Judicial.Value("Numero")
        Dim n = Navegador.ComoSupervisor()
        Relatorio(n, botao, pagina)
        ProcessoJudicialTestes.Evento(n, "ddlOrdenar", "ddlOrdenar", "2")
        Dim grupos = Regex.Matches(n.Pagina, "<tr[^>]*>\s*<td>([^<]*)</td>\s*<td>(\d+)</td>\s*<td><a[^>]*__doPostBack\(&#39;([^&]+)&#39;")
        Assert.Equal(grupos.Sum(Function(g) CInt(g.Groups(2).Value)), Contagem(n.Pagina).Total)
        Dim semGrupo = grupos.Single(Function(g) g.Groups(1).Value = "&nbsp;")
        ProcessoJudicialTestes.Evento(n, semGrupo.Groups(3).Value)
        Dim lista = FaseProcessoJudicialTestes.Janela(n, "/Relatorio/" & detalhe & ".aspx")
        Assert.Equal(Contagem(lista).Linhas, Contagem(lista).Total)
        Ordenar(n, numero)
        AbrirProcesso(n, numero, "AndamentoJudicial")
    End Sub

    ''' <summary>An administrative process marked as in the internal archive by the cartório.</summary>
    Private Shared Function NoArquivoInterno() As String
        Dim numero = CartorioTestes.EnviarAoCartorio()
        Dim c = CartorioTestes.ComoCartorio()
        CartorioTestes.Receber(c, numero)
        CartorioTestes.Abrir(c, "btnArquivoInterno")
        CartorioTestes.PesquisarNumero(c, numero)
        c.ClicarImagem("imgBtReceber", CartorioTestes.Marcar(c.Pagina, numero))
        Return numero
    End Function

    <Theory>
    <InlineData("btnArqInterno", "NovoRelat22", "AndamentoAdmin")>
    <InlineData("Imagebutton1", "NovoRelat23", "AndamentoJudicial")>
    Public Sub ListaAoAbrirOrdenaEAbreOProcesso(botao As String, pagina As String, andamento As String)
        Dim numero = If(pagina = "NovoRelat22", NoArquivoInterno(), Judicial.Value("Numero"))
        Dim n = Navegador.ComoSupervisor()
        Dim lista = Relatorio(n, botao, pagina)
        Assert.NotEqual("", ProcessoJudicialTestes.Linha(lista, numero))
        Assert.Equal(Contagem(lista).Linhas, Contagem(lista).Total)
        Ordenar(n, numero)
        AbrirProcesso(n, numero, andamento)
    End Sub

    ''' <summary>
    ''' 24: the shared judicial process (no adviser); 25: the shared administrative process (with the supervisor);
    ''' 26: a new administrative process dispatched to "usuario", not yet received.
    ''' </summary>
    <Theory>
    <InlineData("btnRelatProcJudicMais30Dias", "NovoRelat24", "SEM ASSESSOR RESPONSÁVEL", "supervisor", "AndamentoJudicial")>
    <InlineData("btnRelatAdminMais30Dias", "NovoRelat25", "supervisor", "usuario", "AndamentoAdmin")>
    <InlineData("btnRelatAdminPendenteReceb", "NovoRelat26", "usuario", "supervisor", "AndamentoAdmin")>
    Public Sub FiltraPorUsuarioOrdenaEAbreOProcesso(botao As String, pagina As String, comProcesso As String, semProcesso As String, andamento As String)
        Dim n = Navegador.ComoSupervisor()
        Dim numero = If(pagina = "NovoRelat24", Judicial.Value("Numero"), Admin.Value.Numero)
        If pagina = "NovoRelat26" Then
            numero = ProcessoAdministrativoTestes.CriarProcesso(n).Numero
            ProcessoAdministrativoTestes.Despachar(n, numero, "NÃO", "NÃO")
        End If
        Assert.DoesNotContain("id=""lblTotal""", Relatorio(n, botao, pagina))
        Dim lista = n.ClicarImagem("btnPesquisar", New Dictionary(Of String, String) From {{"ddlUsuario", comProcesso}})
        Assert.NotEqual("", ProcessoJudicialTestes.Linha(lista, numero))
        Assert.Equal(Contagem(lista).Linhas, Contagem(lista).Total)
        Assert.DoesNotContain("01/01/1900", lista)
        Ordenar(n, numero)
        Assert.Equal("", ProcessoJudicialTestes.Linha(n.ClicarImagem("btnPesquisar", New Dictionary(Of String, String) From {{"ddlUsuario", semProcesso}}), numero))
        Assert.NotEqual("", ProcessoJudicialTestes.Linha(n.ClicarImagem("btnPesquisar", New Dictionary(Of String, String) From {{"ddlUsuario", "TODOS"}}), numero))
        AbrirProcesso(n, numero, andamento)
        If pagina <> "NovoRelat24" Then Return
        ' A phase of 29 days ago takes the judicial process out of the report.
        FaseProcessoJudicialTestes.AbrirFases(n, numero)
        FaseProcessoJudicialTestes.Incluir(n, "ANDAMENTO RECENTE", data:=Date.Today.AddDays(-29).ToString("dd/MM/yyyy"))
        Relatorio(n, botao, pagina)
        Assert.Equal("", ProcessoJudicialTestes.Linha(n.ClicarImagem("btnPesquisar"), numero))
    End Sub

    <Fact>
    Public Sub PorParteListaAdministrativosEJudiciaisComSeusFiltros()
        Dim adm = Admin.Value
        Dim jud = Judicial.Value
        Dim n = Navegador.ComoSupervisor()
        Relatorio(n, "btnRelatAdmineJudicPorPartes", "NovoRelat27")
        Assert.Equal("Favor informe o nome ou parte do nome da parte.", ProcessoJudicialTestes.Mensagem(n.ClicarImagem("btnPesquisar")))
        For Each caso In {(adm.Parte, adm.Numero, "ADMINISTRATIVO", "ddlArquivoInterno", "AndamentoAdmin"),
                          (jud("Requerente"), jud("Numero"), "JUDICIAL", "ddlArquivado", "AndamentoJudicial")}
            Dim lista = n.ClicarImagem("btnPesquisar", New Dictionary(Of String, String) From {{"txtInteressado", caso.Item1.ToLower()}, {caso.Item4, "NÃO"}})
            Assert.Contains("<td>" & caso.Item3 & "</td>", ProcessoJudicialTestes.Linha(lista, caso.Item2))
            Assert.Equal((1, 1), Contagem(lista))
            Ordenar(n, caso.Item2)
            Assert.Equal((0, 0), Contagem(n.ClicarImagem("btnPesquisar", New Dictionary(Of String, String) From {{caso.Item4, "SIM"}})))
            n.ClicarImagem("btnPesquisar", New Dictionary(Of String, String) From {{caso.Item4, "TODOS"}})
            AbrirProcesso(n, caso.Item2, caso.Item5)
            Relatorio(n, "btnRelatAdmineJudicPorPartes", "NovoRelat27")
        Next
    End Sub

    <Fact>
    Public Sub PorUsuarioListaAdministrativosEJudiciais()
        Dim adm = Admin.Value.Numero
        Dim jud = Judicial.Value("Numero")
        Dim n = Navegador.ComoSupervisor()
        Relatorio(n, "btnRelatAdmineJudicPorUsuario", "NovoRelat28")
        Assert.Equal("Favor informe o nome ou parte do nome da parte.", ProcessoJudicialTestes.Mensagem(n.ClicarImagem("btnPesquisar")))
        Assert.Equal((0, 0), Contagem(n.ClicarImagem("btnPesquisar", New Dictionary(Of String, String) From {{"txtInteressado", "NINGUEM " & Guid.NewGuid().ToString("N")}})))
        Dim lista = n.ClicarImagem("btnPesquisar", New Dictionary(Of String, String) From {{"txtInteressado", "Supervisor"}})
        Assert.Contains("<td>ADMINISTRATIVO</td>", ProcessoJudicialTestes.Linha(lista, adm))
        Assert.Contains("<td>JUDICIAL</td>", ProcessoJudicialTestes.Linha(lista, jud))
        Assert.Equal(Contagem(lista).Linhas, Contagem(lista).Total)
        Ordenar(n, adm)
        AbrirProcesso(n, jud, "AndamentoJudicial")
    End Sub

    ''' <summary>The total of processes is the administrative plus the judicial ones; a count's link opens its report.</summary>
    <Theory>
    <InlineData("btnRelatGestor", "NovoRelatGestor1", "lkbTotal", "LinkButton3", "NovoRelat2")>
    <InlineData("", "NovoRelatGestor", "LinkButton5", "LinkButton18", "NovoRelat23")>
    Public Sub PainelDoGestorContaEAbreOsRelatorios(botao As String, pagina As String, total As String, link As String, destino As String)
        Dim n = Navegador.ComoSupervisor()
        If botao = "" Then n.Abrir("Relatorio/" & pagina & ".aspx") Else Relatorio(n, botao, pagina)
        Dim valor = Function(id As String) CInt(Regex.Match(n.Pagina, "id=""" & id & """[^>]*>([\d.]+)<").Groups(1).Value.Replace(".", ""))
        Assert.Equal(valor("LinkButton1") + valor("LinkButton2"), valor(total))
        ProcessoJudicialTestes.Evento(n, link)
        FaseProcessoJudicialTestes.Janela(n, "/Relatorio/" & destino & ".aspx")
        Assert.Contains("id=""lblLogin"">supervisor<", n.Pagina)
    End Sub

    <Theory>
    <InlineData("NovoRelat18")>
    <InlineData("NovoRelat19")>
    <InlineData("NovoRelat20")>
    <InlineData("NovoRelat21")>
    <InlineData("NovoRelat22")>
    <InlineData("NovoRelat23")>
    <InlineData("NovoRelat24")>
    <InlineData("NovoRelat25")>
    <InlineData("NovoRelat26")>
    <InlineData("NovoRelat27")>
    <InlineData("NovoRelat28")>
    <InlineData("NovoRelatGestor")>
    <InlineData("NovoRelatGestor1")>
    Public Sub SemSessaoPedeNovoAcesso(pagina As String)
        Assert.Contains("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE", New Navegador().Abrir("Relatorio/" & pagina & ".aspx"))
    End Sub

End Class
