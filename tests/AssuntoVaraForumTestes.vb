Imports System.Net

''' <summary>Subjects (Assunto), courts (Vara) and forums (Forum) from the Cadastros menu.</summary>
Public Class AssuntoVaraForumTestes

    ''' <summary>Menu button, text box, add/duplicate/edit messages of each screen.</summary>
    Private Shared Function Dados(nome As String) As (Botao As String, Campo As String, Incluido As String, Existe As String, Alterado As String)
        ' Case Else gives any name other than Assunto or Vara the Forum screen's ids and its Orgão
        ' messages.
        Select Case nome
            Case "Assunto" : Return ("btnAssuntos", "txtAssunto", "O Assunto foi incluso com sucesso.", "O Assunto informado já existe.", "O Assunto foi alterado com sucesso.")
            Case "Vara" : Return ("btnVara", "txtVara", "A Vara foi inclusa com sucesso.", "A Vara informada já existe.", "A Vara foi alterada com sucesso.")
            Case Else : Return ("btnForum", "txtForum", "Orgão cadastrado com sucesso.", "Orgão informado já existe.", "Orgão alterado com sucesso.")
        End Select
    End Function

    Private Shared Function Novo(prefixo As String) As String
        ' For example, Novo("INCLUI") gives "INCLUI " plus the first twelve hex digits of a new
        ' GUID in capitals, such as "INCLUI 9F1C04A7B2E3", so each test adds names unlikely to
        ' exist already.
        Return prefixo & " " & Guid.NewGuid().ToString("N").Substring(0, 12).ToUpper()
    End Function

    Private Shared Function AbrirTela(n As Navegador, tela As String) As String
        n.Abrir("Cadastros.aspx")
        n.ClicarImagem(Dados(tela).Botao)
        ' For tela "Vara" the button must land on /Cadastros/CadVara.aspx; the path is built the
        ' same way for all three screens.
        Assert.EndsWith("/Cadastros/Cad" & tela & ".aspx", n.Endereco.AbsolutePath)
        Return n.Pagina
    End Function

    Private Shared Function Incluir(n As Navegador, tela As String, nome As String) As String
        ' ImageButton1 is the screen's add button, and the dictionary fills only the name box.
        Return n.ClicarImagem("ImageButton1", New Dictionary(Of String, String) From {{Dados(tela).Campo, nome}})
    End Function

    Private Shared Function Pesquisar(n As Navegador, texto As String) As String
        ' lkbPesquisar is posted as the event target, together with the search text.
        Return n.Postar("lkbPesquisar", New Dictionary(Of String, String) From {{"txtPesquisa", texto}})
    End Function

    ''' <summary>The grid row showing the name (HTML decoded), or "" when the grid has none.</summary>
    Private Shared Function Linha(pagina As String, nome As String) As String
        ' The tempered (?:(?!</tr>).)* parts stop the match at the row's own </tr>, so the result
        ' is the single row holding a cell exactly equal to nome. nome goes into the pattern
        ' unescaped and is matched against the raw HTML; only the row that is returned gets
        ' decoded.
        Return WebUtility.HtmlDecode(Regex.Match(pagina, "<tr[^>]*>(?:(?!</tr>).)*<td>" & nome & "</td>(?:(?!</tr>).)*</tr>", RegexOptions.Singleline).Value)
    End Function

    ''' <summary>Clicks the grid link with this text in the row of the name.</summary>
    Private Shared Function Comando(n As Navegador, nome As String, link As String) As String
        ' The link is found inside that row by its text, and its __doPostBack target is what gets
        ' posted. An empty target fails the assert instead of posting nothing.
        Dim alvo = Regex.Match(Linha(n.Pagina, nome), "__doPostBack\('([^']+)'[^>]*>" & link & "<").Groups(1).Value
        Assert.NotEqual("", alvo)
        Return n.Postar(alvo)
    End Function

    <Theory>
    <InlineData("Assunto")>
    <InlineData("Vara")>
    <InlineData("Forum")>
    Public Sub IncluiERecusaDuplicado(tela As String)
        Dim n = Navegador.ComoSupervisor()
        AbrirTela(n, tela)
        Dim nome = Novo("INCLUI")
        ' The first name goes in lower case, and then both capitals and lower case are refused, so
        ' duplicates are detected regardless of case.
        Assert.Contains(Dados(tela).Incluido, Incluir(n, tela, nome.ToLower()))
        Assert.Contains(Dados(tela).Existe, Incluir(n, tela, nome))
        Assert.Contains(Dados(tela).Existe, Incluir(n, tela, nome.ToLower()))
    End Sub

    <Theory>
    <InlineData("Assunto")>
    <InlineData("Vara")>
    <InlineData("Forum")>
    Public Sub ListaEPesquisa(tela As String)
        Dim n = Navegador.ComoSupervisor()
        AbrirTela(n, tela)
        Dim primeiro = Novo("0 LISTA"), outro = Novo("PESQUISA")
        Incluir(n, tela, primeiro)
        Incluir(n, tela, outro)

        AbrirTela(n, tela)
        Pesquisar(n, "")
        Assert.NotEqual("", Linha(n.Pagina, primeiro))

        ' outro is "PESQUISA " plus twelve hex characters. Substring(9) skips that nine-character
        ' prefix, so the search text is the hex part alone, which only outro contains.
        Pesquisar(n, outro.Substring(9))
        Assert.NotEqual("", Linha(n.Pagina, outro))
        Assert.Equal("", Linha(n.Pagina, primeiro))
    End Sub

    <Theory>
    <InlineData("Assunto")>
    <InlineData("Vara")>
    <InlineData("Forum")>
    Public Sub AlteraPelaPaginaAlterar(tela As String)
        Dim n = Navegador.ComoSupervisor()
        AbrirTela(n, tela)
        Dim antes = Novo("ANTES"), depois = Novo("AÇÃO")
        Incluir(n, tela, antes)
        Pesquisar(n, antes)

        Comando(n, antes, "Alterar")
        Assert.EndsWith("/Cadastros/Alterar" & tela & ".aspx", n.Endereco.AbsolutePath)
        ' Campos() reads the form's current values, so the Alterar page must open with the old
        ' name filled in.
        Assert.Equal(antes, n.Campos()(Dados(tela).Campo))
        Assert.Contains(Dados(tela).Alterado, n.ClicarImagem("ImageButton1", New Dictionary(Of String, String) From {{Dados(tela).Campo, depois.ToLower()}}))

        n.ClicarImagem("ImageButton2")
        Assert.EndsWith("/Cadastros/Cad" & tela & ".aspx", n.Endereco.AbsolutePath)
        ' Linha matches case-sensitively, so finding depois in capitals after it was sent in lower
        ' case means the grid shows the new name in capitals; the old name must be gone.
        Assert.NotEqual("", Linha(Pesquisar(n, depois), depois))
        Assert.Equal("", Linha(Pesquisar(n, antes), antes))
    End Sub

    <Fact>
    Public Sub InativaAssunto()
        Dim n = Navegador.ComoSupervisor()
        AbrirTela(n, "Assunto")
        Dim nome = Novo("INATIVA")
        Incluir(n, "Assunto", nome)
        Pesquisar(n, nome)
        ' The Inativar link carries a JavaScript confirm naming the subject; Comando posts
        ' straight to its target, skipping the dialog.
        Assert.Contains("confirm('Tem certeza que deseja inativar o assunto : " & nome & "?')", Linha(n.Pagina, nome))

        Assert.Contains("O Assunto foi inativado com sucesso.", Comando(n, nome, "Inativar"))
        ' The grid returned by the postback already lacks the row, and a fresh search does not
        ' bring it back.
        Assert.Equal("", Linha(n.Pagina, nome))
        Assert.Equal("", Linha(Pesquisar(n, nome), nome))
    End Sub

    <Theory>
    <InlineData("Assunto")>
    <InlineData("Vara")>
    <InlineData("Forum")>
    Public Sub ImprimeLista(tela As String)
        Dim n = Navegador.ComoSupervisor()
        AbrirTela(n, tela)
        Dim nome = Novo("IMPRIME")
        Incluir(n, tela, nome)

        ' The print button answers with a window.open script, and its relative URL is then opened
        ' under Cadastros/.
        Dim janela = Regex.Match(n.ClicarImagem("btnImprimir"), "window\.open\('([^']+)'").Groups(1).Value
        Assert.StartsWith("ImprimirLista" & tela & ".aspx", janela)
        Assert.Contains("<td>" & nome & "</td>", n.Abrir("Cadastros/" & janela))
    End Sub

    <Theory>
    <InlineData("Assunto")>
    <InlineData("Vara")>
    <InlineData("Forum")>
    Public Sub Nivel2NaoVeAlterarNemInativar(tela As String)
        Dim nome = Novo("NIVEL2")
        Dim s = Navegador.ComoSupervisor()
        AbrirTela(s, tela)
        Incluir(s, tela, nome)

        Dim n = Navegador.ComoNivel2()
        AbrirTela(n, tela)
        ' The row is created by the supervisor and looked up by level 2, which must see it without
        ' the Alterar and Inativar links.
        Dim achada = Linha(Pesquisar(n, nome), nome)
        Assert.NotEqual("", achada)
        Assert.DoesNotContain("Alterar", achada)
        Assert.DoesNotContain("Inativar", achada)
    End Sub

    ''' <summary>From the grid's second page, a search with one page of rows shows its first page (CadVara's code catches the page index error, CadForum's doesn't).</summary>
    <Theory>
    <InlineData("Vara")>
    <InlineData("Forum")>
    Public Sub PesquisaMenorVoltaAPrimeiraPagina(tela As String)
        Dim n = Navegador.ComoSupervisor()
        AbrirTela(n, tela)
        Dim prefixo = Novo("PAGINA")
        For i = 0 To 10
            ' Eleven names, with suffixes 0 to 10, share the prefix, so the prefix search has a
            ' second grid page, which the next line opens through pager link "2".
            Incluir(n, tela, prefixo & " " & i)
        Next
        Pesquisar(n, prefixo)
        n.Comando(n.Pagina, "2")
        ' prefixo & " 0" matches only the row ending in 0, since the one ending in 10 has " 10".
        ' This search therefore yields a single page while the grid still stands on page 2.
        Pesquisar(n, prefixo & " 0")
        Assert.NotEqual("", Linha(n.Pagina, prefixo & " 0"))
    End Sub

End Class
