''' <summary>Login, main menu and the menus it opens.</summary>
Public Class AcessoTestes

    ''' <summary>
    ''' Matched exactly, capitals and accents included, by the tests that open pages without a live
    ''' session.
    ''' </summary>
    Private Const Expirou As String = "A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE"

    <Fact>
    Public Sub SupervisorEntraEVeOMenuPrincipalComBanner()
        ' ComoSupervisor gives a Navegador already logged in as the supervisor, so the page
        ' checked is where the login lands.
        Dim n = Navegador.ComoSupervisor()
        Assert.EndsWith("/MenuPrincipal.aspx", n.Endereco.AbsolutePath)
        Assert.Contains("href=""Cadastros.aspx""", n.Pagina)
        Assert.Contains("href=""Processos.aspx""", n.Pagina)
        Assert.Contains("href=""Remessas.aspx""", n.Pagina)
        ' The pattern accepts any file name under Imagens/, so the test holds whatever banner
        ' image is set; only the img id and the folder are fixed.
        Assert.Matches("<img id=""imgPrefeitura"" src=""Imagens/[^""]+""", n.Pagina)
    End Sub

    <Fact>
    Public Sub Nivel2NaoVeCadastrosNemProcessos()
        Dim n = Navegador.ComoNivel2()
        Assert.Contains("href=""Remessas.aspx""", n.Pagina)
        ' Searching for the control ids rather than the hrefs shows the two links are absent from
        ' the markup altogether, not merely pointing elsewhere.
        Assert.DoesNotContain("hplCadastros", n.Pagina)
        Assert.DoesNotContain("hplProcessos", n.Pagina)
    End Sub

    <Fact>
    Public Sub LoginErradoOuVazioNaoAbreSessao()
        Dim n As New Navegador
        ' A wrong password must leave the browser on Acesso.aspx with the error, and an empty one
        ' gets its own message.
        n.Entrar("supervisor", "errada")
        Assert.EndsWith("/Acesso.aspx", n.Endereco.AbsolutePath)
        Assert.Contains("Login ou senha inválidos.", n.Pagina)
        n.Entrar("supervisor", "")
        Assert.Contains("Informe o login e a senha.", n.Pagina)
        ' Opening the menu afterwards with the same Navegador proves that neither attempt created
        ' a session.
        Assert.Contains(Expirou, n.Abrir("MenuPrincipal.aspx"))
    End Sub

    <Fact>
    Public Sub PaginaSemLoginMostraSessaoExpirada()
        Dim n As New Navegador
        For Each pagina In {"MenuPrincipal.aspx", "Cadastros.aspx", "Remessas.aspx", "Pesquisas.aspx", "Cadastros/CadAgenda.aspx",
                            "Processos/FaseProcJudicial.aspx", "Processos/AlterarFaseProcJudicial.aspx", "Processos/ConsultaAnexos.aspx",
                            "Processos/RemessaCorresp.aspx", "Processos/RemessaProcAdmin.aspx", "Consultas/LerPublicacao.aspx",
                            "Consultas/LerPublicacaoImportada.aspx", "Consultas/ImprimirPublicacaoImportada.aspx",
                            "Consultas/ConsultaAnexosPublicacao.aspx", "Consultas/ConsultaDadosAdvogado.aspx", "Consultas/ConsultaDadosParte.aspx"}
            ' Assert.Single requires the message exactly once on a page, and the next check
            ' requires that no form is rendered; both run for each of the sixteen pages.
            Assert.Single(Regex.Matches(n.Abrir(pagina), Expirou))
            Assert.DoesNotContain("<form", n.Pagina)
        Next
    End Sub

    <Fact>
    Public Sub SairVoltaAoAcessoDaPrefeituraEEncerraASessao()
        Dim n = Navegador.ComoSupervisor()
        ' The Sair link is read from the menu's markup, so the test follows whatever URL the page
        ' renders.
        Dim sair = Regex.Match(n.Pagina, "id=""hplSair"" href=""([^""]+)""").Groups(1).Value
        n.Abrir(sair)
        Assert.EndsWith("/Acesso.aspx", n.Endereco.AbsolutePath)
        ' Landing back on the login page with the banner, then getting the expired message on the
        ' menu, shows the session ended rather than just the page changing.
        Assert.Contains("id=""imgPrefeitura"" src=""Imagens/", n.Pagina)
        Assert.Contains(Expirou, n.Abrir("MenuPrincipal.aspx"))
    End Sub

    <Fact>
    Public Sub MenusDeCadastrosRemessasEPesquisasAbrem()
        Dim n = Navegador.ComoSupervisor()
        Assert.Contains("btnUsuarios", n.Abrir("Cadastros.aspx"))
        Assert.Contains("btnEnviar", n.Abrir("Remessas.aspx"))
        Assert.Contains("btnExtrato", n.Abrir("Pesquisas.aspx"))
    End Sub

    <Theory>
    <InlineData("Cadastros.aspx", "btnUsuarios", "/Cadastros/CadUsuario.aspx")>
    <InlineData("Remessas.aspx", "btnSolicitacao", "/Remessas/ConsultaSolicitacao.aspx")>
    Public Sub BotaoDeSupervisorRecusaNivel2(menu As String, botao As String, destino As String)
        Dim n = Navegador.ComoNivel2()
        n.Abrir(menu)
        ' The two Navegador instances keep separate sessions: level 2 gets the refusal text back
        ' from its click, while the supervisor's click must end on the destination page.
        Assert.Contains("Usuário não tem permissão.", n.ClicarImagem(botao))

        Dim s = Navegador.ComoSupervisor()
        s.Abrir(menu)
        s.ClicarImagem(botao)
        Assert.EndsWith(destino, s.Endereco.AbsolutePath)
    End Sub

    <Fact>
    Public Sub PaginasDeclaramUtf8()
        ' A bare HttpClient with no session is enough here, since Acesso.aspx is the login page;
        ' the charset is read from the response's Content-Type header.
        Dim resposta = New HttpClient().GetAsync(New Uri(Navegador.Base, "Acesso.aspx")).Result
        Assert.Equal("utf-8", resposta.Content.Headers.ContentType.CharSet)
    End Sub

    <Fact>
    Public Sub PesquisasMostraOsRelatoriosDoSupervisorSoAoSupervisor()
        Dim supervisor = Navegador.ComoSupervisor().Abrir("Pesquisas.aspx")
        Dim nivel2 = Navegador.ComoNivel2().Abrir("Pesquisas.aspx")
        For Each botao In {"btnPrecat", "btnPrazoProcJud", "btnRelatCorresp", "btnRelatProcSemMovto30"}
            ' Checking name="..." tests for the submit field itself, so a button that is present
            ' but hidden by style would still count as shown.
            Assert.Contains("name=""" & botao & """", supervisor)
            Assert.DoesNotContain("name=""" & botao & """", nivel2)
        Next
        ' Level 2 still gets the extrato button, so the page is not simply empty for it.
        Assert.Contains("name=""btnExtrato""", nivel2)
    End Sub

End Class
