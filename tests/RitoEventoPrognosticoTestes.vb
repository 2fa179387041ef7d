''' <summary>Rites, events and prognoses (Cadastros/CadRito, AlterarRito, CadEvento, CadPrognostico).</summary>
Public Class RitoEventoPrognosticoTestes

    Private Shared Function Novo(prefixo As String) As String
        Return prefixo & " " & Guid.NewGuid().ToString("N").Substring(0, 8).ToUpper()
    End Function

    Private Shared Function Incluir(n As Navegador, campo As String, nome As String) As String
        Return n.ClicarImagem("ImageButton1", New Dictionary(Of String, String) From {{campo, nome}})
    End Function

    ''' <summary>Posts the grid link (Alterar/Excluir) of the row that shows the name.</summary>
    Private Shared Function Comando(n As Navegador, nome As String, link As String) As String
        ' Singleline lets `.*?` cross line breaks and stop at the first `</tr>` after the name
        ' cell, so the match is the rest of that one row; Regex.Escape keeps any regex symbols in
        ' the name literal; if no cell shows the name, Value is "".
        Dim linha = Regex.Match(n.Pagina, "<td>" & Regex.Escape(nome) & "</td>.*?</tr>", RegexOptions.Singleline).Value
        ' Grid links render as `href="javascript:__doPostBack(&#39;target&#39;,&#39;&#39;)"`, with
        ' HTML-encoded quotes; group 1 takes the postback target of the link whose text equals
        ' `link`, and yields "" when the row has no such link.
        Dim alvo = Regex.Match(linha, "__doPostBack\(&#39;([^&]+)&#39;,&#39;&#39;\)"">" & link & "</a>").Groups(1).Value
        ' Fails here, naming the missing link, rather than posting an empty target;
        ' Nivel2NaoVeAlterarNemExcluirRito shows that rows can lack these links.
        Assert.NotEqual("", alvo)
        Return n.Postar(alvo)
    End Function

    <Theory>
    <InlineData("btnRito", "CadRito", "Total de Ritos: ")>
    <InlineData("btnEvento", "CadEvento", "Total de Eventos: ")>
    <InlineData("btnPrognostico", "CadPrognostico", "Total de Prognosticos: ")>
    Public Sub AbreDoMenuListaEVolta(botao As String, pagina As String, total As String)
        Dim n = Navegador.ComoSupervisor()
        n.Abrir("Cadastros.aspx")
        ' The response must carry the list's count label, such as "Total de Ritos: 5".
        Assert.Contains(total, n.ClicarImagem(botao))
        Assert.EndsWith("/Cadastros/" & pagina & ".aspx", n.Endereco.AbsolutePath)
        ' ImageButton2 is the screen's back button, expected to return to the Cadastros menu.
        n.ClicarImagem("ImageButton2")
        Assert.EndsWith("/Cadastros.aspx", n.Endereco.AbsolutePath)
    End Sub

    <Theory>
    <InlineData("CadRito", "txtRito", "O Rito", "Total de Ritos: ")>
    <InlineData("CadEvento", "txtEvento", "O Evento", "Total de Eventos: ")>
    <InlineData("CadPrognostico", "txtPrognostico", "O Prognostico", "Total de Prognosticos: ")>
    Public Sub IncluiMostraNaListaERecusaRepetido(pagina As String, campo As String, item As String, total As String)
        Dim n = Navegador.ComoSupervisor()
        n.Abrir("Cadastros/" & pagina & ".aspx?lk=1")
        ' Reads the current count so the check does not depend on existing data: "Total de
        ' Eventos: 12" gives antes = 12, and 13 is expected after the inclusion; CInt throws if
        ' the label is missing.
        Dim antes = CInt(Regex.Match(n.Pagina, total & "(\d+)").Groups(1).Value)
        Dim nome = Novo("ITEM PRÓPRIO")

        Incluir(n, campo, nome)
        Assert.Contains(item & " foi incluso com sucesso.", n.Pagina)
        Assert.Contains("<td>" & nome & "</td>", n.Pagina)
        Assert.Contains(total & (antes + 1), n.Pagina)

        ' Resubmitting the same name in lower case is rejected, so the duplicate check ignores
        ' case.
        Assert.Contains(item & " informado já existe.", Incluir(n, campo, nome.ToLower()))
        ' Reloading and finding the count still at antes + 1 shows the rejected duplicate added no
        ' row.
        Assert.Contains(total & (antes + 1), n.Abrir("Cadastros/" & pagina & ".aspx?lk=1"))
    End Sub

    <Theory>
    <InlineData("CadRito", "txtRito", "Informe o rito.")>
    <InlineData("CadEvento", "txtEvento", "Informe o evento.")>
    <InlineData("CadPrognostico", "txtPrognostico", "Informe o prognóstico.")>
    Public Sub NomeVazioMostraAviso(pagina As String, campo As String, aviso As String)
        Dim n = Navegador.ComoSupervisor()
        n.Abrir("Cadastros/" & pagina & ".aspx?lk=1")
        Assert.DoesNotContain(aviso, n.Pagina)
        Assert.Contains(aviso, Incluir(n, campo, ""))
    End Sub

    <Fact>
    Public Sub ExcluiRito()
        Dim n = Navegador.ComoSupervisor()
        n.Abrir("Cadastros/CadRito.aspx?lk=1")
        Dim nome = Novo("RITO EXCLUIR")
        Incluir(n, "txtRito", nome)
        Assert.Contains("O Rito foi Excluído com sucesso.", Comando(n, nome, "Excluir"))
        ' Reloads the list instead of reading the delete response, so the row is gone from storage
        ' and not just from that response.
        Assert.DoesNotContain(nome, n.Abrir("Cadastros/CadRito.aspx?lk=1"))
    End Sub

    <Fact>
    Public Sub RenomeiaRitoPelaTelaAlterar()
        Dim n = Navegador.ComoSupervisor()
        n.Abrir("Cadastros/CadRito.aspx?lk=1")
        Dim nome = Novo("RITO SUMÁRIO")
        Incluir(n, "txtRito", nome)
        Comando(n, nome, "Alterar")
        Assert.EndsWith("/Cadastros/AlterarRito.aspx", n.Endereco.AbsolutePath)
        ' The edit screen opens with the current name already in txtRito.
        Assert.Equal(nome, n.Campos()("txtRito"))

        Dim novoNome = Novo("RITO ORDINÁRIO")
        Assert.Contains("O Rito foi alterado com sucesso.", n.ClicarImagem("ImageButton1", New Dictionary(Of String, String) From {{"txtRito", novoNome}}))
        n.ClicarImagem("ImageButton2")
        Assert.EndsWith("/Cadastros/CadRito.aspx", n.Endereco.AbsolutePath)
        Assert.Contains("<td>" & novoNome & "</td>", n.Pagina)
        ' The old name is gone, so the edit renamed the row instead of adding a second one.
        Assert.DoesNotContain(nome, n.Pagina)
    End Sub

    <Fact>
    Public Sub PrognosticoEGuardadoComoPrognosticoENaoComoRito()
        Dim n = Navegador.ComoSupervisor()
        n.Abrir("Cadastros/CadPrognostico.aspx?lk=1")
        Dim nome = Novo("PROVÁVEL")
        Incluir(n, "txtPrognostico", nome)
        Assert.Contains("<td>" & nome & "</td>", n.Abrir("Cadastros/CadPrognostico.aspx?lk=1"))
        ' The same name is missing from the rites list, so prognoses and rites are listed
        ' separately.
        Assert.DoesNotContain(nome, n.Abrir("Cadastros/CadRito.aspx?lk=1"))
    End Sub

    <Fact>
    Public Sub Nivel2NaoVeAlterarNemExcluirRito()
        Dim s = Navegador.ComoSupervisor()
        s.Abrir("Cadastros/CadRito.aspx?lk=1")
        Dim nome = Novo("RITO VISTO")
        Incluir(s, "txtRito", nome)
        ' The supervisor sees the Excluir link, which gives the contrast for the level-2 checks
        ' below.
        Assert.Contains(">Excluir</a>", s.Pagina)

        ' A separate Navegador holds its own login, and it still lists the rite that the
        ' supervisor's session added.
        Dim n = Navegador.ComoNivel2()
        Assert.Contains("<td>" & nome & "</td>", n.Abrir("Cadastros/CadRito.aspx?lk=1"))
        Assert.DoesNotContain(">Alterar</a>", n.Pagina)
        Assert.DoesNotContain(">Excluir</a>", n.Pagina)
    End Sub

End Class
