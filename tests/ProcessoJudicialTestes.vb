Imports System.Net
Imports System.Security.Cryptography
Imports System.Text

''' <summary>Judicial processes: Processos/ProcJudicial, AlterarProcJudicial, the quick-add pop-ups, audit and attachments.</summary>
Public Class ProcessoJudicialTestes

    ''' <summary>
    ''' Shared generator behind Digitos and the year in CriarProcesso. Its values are not unique, so
    ''' uniqueness of names comes from Unico instead.
    ''' </summary>
    Private Shared ReadOnly Sorteio As New Random()

    ''' <summary>One process registered through the whole form, shared by the tests that only read it.</summary>
    Private Shared ReadOnly Criado As New Lazy(Of Dictionary(Of String, String))(Function() CriarProcesso(Navegador.ComoSupervisor()))

    ''' <summary>
    ''' Appends the first 8 hex digits of a new GUID in upper case, so Unico("VARA") gives something
    ''' like "VARA 3F9A0C1B". Each run then registers names that earlier runs cannot already have.
    ''' </summary>
    Private Shared Function Unico(prefixo As String) As String
        Return prefixo & " " & Guid.NewGuid().ToString("N").Substring(0, 8).ToUpper()
    End Function

    ''' <summary>
    ''' Builds a string of random decimal digits, so Digitos(3) might give "507". Leading zeros are
    ''' kept because the result is text.
    ''' </summary>
    Private Shared Function Digitos(quantos As Integer) As String
        Return String.Concat(Enumerable.Range(0, quantos).Select(Function(i) Sorteio.Next(10).ToString()))
    End Function

    ''' <summary>Posts the page as a LinkButton or an AutoPostBack control does, with the fields given in pairs.</summary>
    Public Shared Function Evento(n As Navegador, alvo As String, ParamArray campos() As String) As String
        ' Pairs are read as name, value. With campos ("a","1","b") the loop runs to Length-2 = 1
        ' only, so i = 0 alone is used and the unpaired "b" is dropped.
        Dim valores As New Dictionary(Of String, String)
        For i As Integer = 0 To campos.Length - 2 Step 2
            valores(campos(i)) = campos(i + 1)
        Next
        ' The alvo control is named as the postback target. The dictionary only adds or overrides
        ' form fields for this one post.
        Return n.Postar(alvo, valores)
    End Function

    ''' <summary>Grid row (tr) that shows the text.</summary>
    Public Shared Function Linha(pagina As String, texto As String) As String
        ' The tempered (?:(?!</tr>).)* keeps the match inside a single row. The text must fill a
        ' whole element between > and <, so "12" does not match a cell holding "123". Returns ""
        ' when no row shows the text, which the tests use to assert absence.
        Return Regex.Match(WebUtility.HtmlDecode(pagina), "<tr[^>]*>(?:(?!</tr>).)*>" & Regex.Escape(texto) & "<(?:(?!</tr>).)*</tr>", RegexOptions.Singleline).Value
    End Function

    ''' <summary>Clicks the command link of the grid row that shows the text.</summary>
    Public Shared Function Comando(n As Navegador, textoLinha As String, link As String) As String
        ' Finds the __doPostBack target of the anchor whose inner text is the link, within that
        ' row only. The link text is not escaped, so it must be plain.
        Dim alvo = Regex.Match(Linha(n.Pagina, textoLinha), "__doPostBack\('([^']+)'[^>]*>" & link & "<").Groups(1).Value
        ' An empty target means the row or link was not found. Failing here keeps the test from
        ' posting an event with no target.
        Assert.NotEqual("", alvo)
        Return Evento(n, alvo)
    End Function

    ''' <summary>Text of the options of a list box or drop-down.</summary>
    Private Shared Function Lista(pagina As String, nome As String) As String
        ' Takes the raw inner HTML of the named select. The tests search it for option text, or
        ' for the selected attribute next to a value.
        Return WebUtility.HtmlDecode(Regex.Match(pagina, "<select[^>]*name=""" & nome & """[^>]*>(.*?)</select>", RegexOptions.Singleline).Groups(1).Value)
    End Function

    Public Shared Function Mensagem(pagina As String) As String
        ' Reads the text of the lblMsg element up to the first tag, decoded. Returns "" when the
        ' label is absent or empty.
        Return WebUtility.HtmlDecode(Regex.Match(pagina, "id=""lblMsg""[^>]*>([^<]*)<").Groups(1).Value)
    End Function

    Public Shared Sub AbrirProcJudicial(n As Navegador)
        n.Abrir("Processos.aspx")
        n.ClicarImagem("btnJudicial")
    End Sub

    ''' <summary>Clicks a "new" link of the page, opens the pop-up it writes and includes the value there; n comes back to the page.</summary>
    Private Shared Function Popup(n As Navegador, link As String, campo As String, valor As String) As String
        ' The first post makes the page write a window.open script for the pop-up. That script is
        ' read from n.Pagina in the next step.
        Evento(n, link)
        ' Opening the pop-up replaces n's page and address, so both are kept. Later events can
        ' then post back to ProcJudicial instead of to the pop-up.
        Dim pagina = n.Pagina, endereco = n.Endereco
        ' The window.open URL is relative and is resolved against the address of the page that
        ' wrote it.
        n.Abrir(New Uri(endereco, Regex.Match(pagina, "window\.open\('([^']+)'").Groups(1).Value).AbsoluteUri)
        ' txtOAB is sent with a fixed value in every pop-up post, next to the one field the caller
        ' names. The pop-up's reply is what gets returned.
        Dim resposta = n.ClicarImagem("ImageButton1", New Dictionary(Of String, String) From {{campo, valor}, {"txtOAB", "123456"}})
        ' Restores the ProcJudicial state. The new entry is not yet in its lists until a refresh
        ' or search link is posted, as the popup theory test shows.
        n.Pagina = pagina
        n.Endereco = endereco
        Return resposta
    End Function

    ''' <summary>
    ''' Registers a judicial process from Processos.aspx as a user does: its parties, lawyers, órgão, vara and subject are
    ''' added through the quick-add pop-ups and picked on ProcJudicial, a file is attached, then Incluir. Returns the values
    ''' used (and "ID", "Pagina"); n stays on ProcJudicial with the new process in the grid.
    ''' </summary>
    Public Shared Function CriarProcesso(n As Navegador, Optional procAdmin As String = "") As Dictionary(Of String, String)
        ' Random digits for the numbers and Unico names for the parties let later searches and
        ' Linha calls find exactly this process. Ano falls between 1950 and 1999.
        Dim d As New Dictionary(Of String, String) From {
            {"Numero", Digitos(12)}, {"Requerente", Unico("REQUERENTE")}, {"Requerido", Unico("REQUERIDO")},
            {"AdvRequerente", Unico("ADVOGADO A")}, {"AdvRequerido", Unico("ADVOGADO B")}, {"Orgao", Unico("FORUM")},
            {"Vara", Unico("VARA")}, {"Assunto", Unico("ACAO")}, {"Anexo", "peticao" & Digitos(8) & ".txt"},
            {"Ano", CStr(1950 + Sorteio.Next(50))}, {"NumOrdem", Digitos(7)}, {"NossoNumero", Digitos(9)},
            {"Rito", "EXECUÇÃO FISCAL"}, {"Classificacao", "AMBIENTAL"}}
        ' The order matters: the pop-ups create the parties, lawyers, órgão, vara and subject
        ' first. Only then can the searches and list selections below find them.
        AbrirProcJudicial(n)
        Popup(n, "LinkButton1", "txtNome", d("Requerente"))
        Popup(n, "LinkButton2", "txtNome", d("Requerido"))
        Popup(n, "Linkbutton7", "txtNome", d("AdvRequerente"))
        Popup(n, "Linkbutton9", "txtNome", d("AdvRequerido"))
        Popup(n, "Linkbutton5", "txtForum", d("Orgao"))
        Popup(n, "Linkbutton4", "txtVara", d("Vara"))
        Popup(n, "LinkButton3", "txtAssunto", d("Assunto"))
        ' Each party is searched by name, then posted as selected in the result list, which is an
        ' AutoPostBack event. The requerido uses the "1" variants of the same controls.
        Evento(n, "Linkbutton26", "txtPartePesquisada", d("Requerente"))
        Evento(n, "lstPesquisados", "lstPesquisados", d("Requerente"))
        Evento(n, "Linkbutton27", "txtPartePesquisada1", d("Requerido"))
        Evento(n, "lstPesquisados1", "lstPesquisados1", d("Requerido"))
        ' Linkbutton14 refreshes the lawyer drop-downs, so the two new lawyers can be picked by
        ' Linkbutton8 and Linkbutton11 below.
        Evento(n, "Linkbutton14")
        Evento(n, "Linkbutton8", "ddlAdvogados", d("AdvRequerente"))
        Evento(n, "Linkbutton11", "ddlAdvogados1", d("AdvRequerido"))
        ' Linkbutton18 and Linkbutton19 refresh the órgão and vara lists, so ddlForumComarca and
        ' ddlCartorioVara can name the new entries at Incluir.
        Evento(n, "Linkbutton18")
        Evento(n, "Linkbutton19")
        Evento(n, "Linkbutton33", "txtAssuntoPesquisado", d("Assunto"))
        Evento(n, "lstAssunto", "lstAssunto", d("Assunto"))
        ' The file goes up as a multipart post whose event target is Linkbutton12. It then shows
        ' in lstArquivosAnexos, and ArquivoDaImagemJ later returns this exact content.
        n.EnviarArquivo("txtImagem", d("Anexo"), Encoding.UTF8.GetBytes("conteudo " & d("Anexo")),
                        New Dictionary(Of String, String) From {{"__EVENTTARGET", "Linkbutton12"}, {"__EVENTARGUMENT", ""}})
        ' txtNumeroCartorio "2ª" makes the grid show the vara as "2ª " plus its name, which the
        ' first test checks. txtValor uses a decimal comma.
        Dim campos As New Dictionary(Of String, String) From {
            {"txtNumProcesso", d("Numero")}, {"txtDataDistrib", "15/03/" & d("Ano")}, {"txtQtdadeVolume", "2"},
            {"txtNumOrdemControle", d("NumOrdem")}, {"txtData", d("Ano")}, {"txtNossoNumero", d("NossoNumero")},
            {"ddlForumComarca", d("Orgao")}, {"txtNumeroCartorio", "2ª"}, {"ddlCartorioVara", d("Vara")}, {"ddlRito", d("Rito")},
            {"ddlClassific", d("Classificacao")}, {"txtValor", "1500,50"}, {"ddlTemAnexo", "SIM"}, {"chkRequerido", "on"},
            {"txtObs", "PROCESSO DE TESTE"}}
        ' Only when an administrative process number is given: ddlProc is switched by its own
        ' postback before Incluir, and then the number and year fields are posted with it.
        If procAdmin <> "" Then
            Evento(n, "ddlProc", "ddlProc", "SIM")
            campos("txtNumProcAdmin") = procAdmin : campos("txtAnoProcAdmin") = "2025"
        End If
        ' The reply to Incluir is kept as "Pagina" so tests can read its message and grid without
        ' a further request.
        d("Pagina") = n.ClicarImagem("ImageButton1", campos)
        ' The ID is the first cell in the new row holding only digits. It is "" if the row or such
        ' a cell is missing.
        d("ID") = Regex.Match(Linha(n.Pagina, d("Numero")), "<td>(\d+)</td>").Groups(1).Value
        Return d
    End Function

    ''' <summary>Duplicates the process into a new number (or the one given); returns that number, n on ProcJudicial.</summary>
    Private Shared Function Duplicar(n As Navegador, d As Dictionary(Of String, String), Optional numero As String = Nothing) As String
        ' A Nothing number gets 12 fresh random digits. A given number is used as it is, even one
        ' that already exists.
        numero = If(numero, Digitos(12))
        AbrirProcJudicial(n)
        Evento(n, "lkbPesquisar", "txtPesquisa", d("Numero"))
        ' Duplicar fills the form from the original but leaves the subject to be picked again. The
        ' subject is therefore searched and selected before Incluir, as in
        ' DuplicaProcessoERecusaNumeroRepetido.
        Comando(n, d("Numero"), "Duplicar")
        Evento(n, "Linkbutton33", "txtAssuntoPesquisado", d("Assunto"))
        Evento(n, "lstAssunto", "lstAssunto", d("Assunto"))
        ' Only the number is posted explicitly. The rest of the duplicated process comes from the
        ' form itself.
        n.ClicarImagem("ImageButton1", New Dictionary(Of String, String) From {{"txtNumProcesso", numero}})
        Return numero
    End Function

    ''' <summary>The value CLSSCPE.Criptografia puts in URLs (AES with the site's key), for links no page offers.</summary>
    Public Shared Function Cifrar(valor As String) As String
        ' The site folder comes from the SITE_PASTA environment variable, and the key text is read
        ' from its Web.config.
        Dim config = IO.File.ReadAllText(IO.Path.Combine(Environment.GetEnvironmentVariable("SITE_PASTA"), "Web.config"))
        Using aes As Aes = Aes.Create()
            ' The AES key is the SHA-256 hash of the ChaveURL setting, which gives a 32-byte key.
            aes.Key = SHA256.HashData(Encoding.UTF8.GetBytes(Regex.Match(config, "key=""ChaveURL"" value=""([^""]*)""").Groups(1).Value))
            ' Aes.Create supplies a random IV. The IV is prepended to the CBC ciphertext so the
            ' receiving side can decrypt, which means the same value encrypts differently on each
            ' call.
            Dim dados = aes.IV.Concat(aes.EncryptCbc(Encoding.UTF8.GetBytes(valor), aes.IV)).ToArray()
            ' Produces URL-safe Base64: the padding is trimmed and "+" and "/" become "-" and "_",
            ' so the value can sit in a query string unescaped.
            Return Convert.ToBase64String(dados).TrimEnd("="c).Replace("+"c, "-"c).Replace("/"c, "_"c)
        End Using
    End Function

    <Fact>
    Public Sub RegistraProcessoComPartesAdvogadosOrgaoVaraAssuntoRitoEAnexo()
        ' Criado.Value registers the process on first use only, and the read-only tests then share
        ' it. Lazy's default mode runs the factory once even under parallel access.
        Dim d = Criado.Value
        Assert.Equal("Processo incluído com sucesso. Você deve incluir um andamento.", Mensagem(d("Pagina")))
        Dim linhaProcesso = Linha(d("Pagina"), d("Numero"))
        ' Each value must fill a whole cell of the row. The vara appears prefixed by the cartório
        ' number "2ª ".
        For Each valor In {d("NossoNumero"), "15/03/" & d("Ano"), d("Assunto"), d("Orgao"), "2ª " & d("Vara"), d("Classificacao")}
            Assert.Contains(">" & valor & "<", linhaProcesso)
        Next
        ' The edit page shows what was stored with it.
        Dim n = Navegador.ComoSupervisor()
        ' A fresh supervisor session opens the edit page, so the values are checked as stored, not
        ' as still held in CriarProcesso's form.
        AbrirProcJudicial(n)
        Evento(n, "lkbPesquisar", "txtPesquisa", d("Numero"))
        Comando(n, d("Numero"), "Alterar")
        Assert.Contains(d("Requerente"), Lista(n.Pagina, "lstRequerente"))
        Assert.Contains(d("Requerido"), Lista(n.Pagina, "lstRequerido"))
        Assert.Contains(d("AdvRequerente"), Lista(n.Pagina, "lstAdvogRequerente"))
        Assert.Contains(d("AdvRequerido"), Lista(n.Pagina, "lstAdvogRequeridos"))
        Assert.Contains(d("Anexo"), Lista(n.Pagina, "lstArquivosAnexos"))
        ' A drop-down is checked by the selected attribute directly before the stored value, not
        ' merely by the option existing.
        Assert.Contains("selected=""selected"" value=""" & d("Rito") & """", Lista(n.Pagina, "ddlRito"))
    End Sub

    <Theory>
    <InlineData("LinkButton1", "CadParteN.aspx", "txtNome", "Parte incluída com sucesso.", "Linkbutton26", "txtPartePesquisada")>
    <InlineData("Linkbutton7", "CadAdvogadoN.aspx", "txtNome", "Advogado incluído com sucesso.", "Linkbutton14", "")>
    <InlineData("Linkbutton5", "CadForumN.aspx", "txtForum", "Orgão cadastrado com sucesso.", "Linkbutton18", "")>
    <InlineData("Linkbutton4", "CadVaraN.aspx", "txtVara", "A Vara foi inclusa com sucesso.", "Linkbutton19", "")>
    <InlineData("LinkButton3", "CadAssuntoN.aspx", "txtAssunto", "O Assunto foi incluso com sucesso.", "Linkbutton33", "txtAssuntoPesquisado")>
    Public Sub PopupIncluiEOProcessoPassaAOferecer(link As String, pagina As String, campo As String, sucesso As String, atualizar As String, pesquisa As String)
        ' Each data row names the pop-up link, the page it opens, its field, its success text and
        ' the refresh or search link that brings the new entry into ProcJudicial.
        Dim n = Navegador.ComoSupervisor()
        AbrirProcJudicial(n)
        Dim nome = Unico("NOVO")
        Assert.Contains(sucesso, Popup(n, link, campo, nome))
        ' Checks the pop-up URL the page wrote; it carries the iduser query value.
        Assert.Contains("window.open('" & pagina & "?iduser=", n.Pagina)
        ' Right after the pop-up, ProcJudicial does not yet show the new name. This proves it is
        ' the refresh below that loads it.
        Assert.DoesNotContain(">" & nome & "<", n.Pagina)
        ' Parties and subjects are found by search. The lower-cased term shows that the search
        ' ignores case; the other lists only need their refresh link.
        If pesquisa = "" Then Evento(n, atualizar) Else Evento(n, atualizar, pesquisa, nome.ToLower())
        Assert.Contains(">" & nome & "<", n.Pagina)
    End Sub

    <Fact>
    Public Sub IncluirExigeCadaCampoNaOrdemComSuaMensagem()
        ' The shared process supplies existing parties, lawyers, órgão and subject to pick, so
        ' only the validation order is under test.
        Dim d = Criado.Value
        Dim n = Navegador.ComoSupervisor()
        AbrirProcJudicial(n)
        Dim campos As New Dictionary(Of String, String)
        ' The lambda captures campos, so each call sends every field added so far. Each step
        ' therefore supplies exactly what the previous message asked for.
        Dim incluir = Function() Mensagem(n.ClicarImagem("ImageButton1", campos))
        ' The messages come one at a time in a fixed order: rito, assunto, partes, advogados,
        ' fórum, classificação, valor, data. Supplying fields in any other order would make these
        ' assertions fail.
        Assert.Equal("Favor informe o Rito", incluir())
        campos("ddlRito") = "ORDINÁRIO"
        Assert.Equal("Favor informe o Assunto corretamente.", incluir())
        Evento(n, "Linkbutton33", "txtAssuntoPesquisado", d("Assunto"))
        Evento(n, "lstAssunto", "lstAssunto", d("Assunto"))
        Assert.Equal("Favor informe as partes (Requerente e Requerido)", incluir())
        Evento(n, "Linkbutton26", "txtPartePesquisada", d("Requerente"))
        Evento(n, "lstPesquisados", "lstPesquisados", d("Requerente"))
        Evento(n, "Linkbutton27", "txtPartePesquisada1", d("Requerido"))
        Evento(n, "lstPesquisados1", "lstPesquisados1", d("Requerido"))
        Assert.Equal("Favor informe o advogado das partes (Requerente e Requerido)", incluir())
        Evento(n, "Linkbutton8", "ddlAdvogados", d("AdvRequerente"))
        Evento(n, "Linkbutton11", "ddlAdvogados1", d("AdvRequerido"))
        Assert.Equal("Favor informe o fórum/comarca", incluir())
        campos("ddlForumComarca") = d("Orgao")
        Assert.Equal("Favor informe a classificação.", incluir())
        campos("ddlClassific") = "CÍVEL"
        ' Non-numeric text fails the Valor check, and "1000" then passes it.
        campos("txtValor") = "mil reais"
        Assert.Equal("Favor preencha o campo Valor corretamente.", incluir())
        campos("txtValor") = "1000"
        ' 31 February does not exist, so the date is rejected even though it has the dd/MM/yyyy
        ' shape.
        campos("txtDataDistrib") = "31/02/2020"
        Assert.Equal("Favor preencha o campo Data corretamente.", incluir())
        ' Party and subject searches say what is missing too.
        Assert.Contains("Favor digite parte do nome do requerente.", Evento(n, "Linkbutton26", "txtPartePesquisada", ""))
        ' Each empty search term gets its own message, which is read straight from the postback
        ' reply.
        Assert.Contains("Favor digite parte do nome do requerido.", Evento(n, "Linkbutton27", "txtPartePesquisada1", ""))
        Assert.Contains("Favor digite parte do assunto.", Evento(n, "Linkbutton33", "txtAssuntoPesquisado", ""))
    End Sub

    <Theory>
    <InlineData("txtPesquisa", "lkbPesquisar", "Numero", "Favor preencha o campo Número.")>
    <InlineData("txtAnoPesquisa", "Linkbutton20", "Ano", "Favor preencha o campo Ano.")>
    <InlineData("txtRequerentePesquisa", "Linkbutton21", "Requerente", "Favor preencha o campo Requerente.")>
    <InlineData("txtRequeridoPesquisa", "Linkbutton22", "Requerido", "Favor preencha o campo Requerido.")>
    <InlineData("txtAssuntoPesquisa", "Linkbutton23", "Assunto", "Favor preencha o campo Ação.")>
    <InlineData("txtNumeroOrdemPesquisa", "Linkbutton24", "NumOrdem", "Favor preencha o campo Nº de Ordem.")>
    <InlineData("txtForumPesquisa", "Linkbutton25", "Orgao", "Favor preencha o campo Orgão.")>
    <InlineData("txtPesqNossoNumero", "Linkbutton28", "NossoNumero", "Favor preencha o campo Nosso Número.")>
    <InlineData("txtRitoPesquisa", "Linkbutton29", "Rito", "Favor preencha o campo Rito.")>
    <InlineData("txtConsVara", "Linkbutton31", "Vara", "Favor preencha o campo Vara.")>
    <InlineData("ddlpesqclassificacao", "Linkbutton32", "Classificacao", "")>
    Public Sub PesquisaPorCadaCriterio(campo As String, link As String, chave As String, faltando As String)
        ' Each row pairs a search field and link with the Criado key holding the value to look
        ' for, plus the message for an empty term.
        Dim d = Criado.Value
        Dim n = Navegador.ComoSupervisor()
        AbrirProcJudicial(n)
        ' The grid opens without this process, so finding it below is due to the search.
        Assert.Equal("", Linha(n.Pagina, d("Numero")))
        ' The classification drop-down always posts a choice and so has no empty-field message.
        If faltando <> "" Then Assert.Contains(faltando, Evento(n, link, campo, ""))
        ' Text criteria match part of the value, whatever the case; the year is a number.
        Dim valor = If(campo.StartsWith("ddl") OrElse chave = "Ano", d(chave), d(chave).Substring(1).ToLower())
        ' Text criteria search with part of the value: "REQUERENTE 3F9A0C1B" becomes "equerente
        ' 3f9a0c1b", dropping its first letter and changing case. The year and drop-down are
        ' matched whole.
        Assert.NotEqual("", Linha(Evento(n, link, campo, valor), d("Numero")))
    End Sub

    <Fact>
    Public Sub DuplicaProcessoERecusaNumeroRepetido()
        ' The duplicate keeps the original number, so the first Incluir must be refused, and only
        ' the changed number succeeds.
        Dim d = Criado.Value
        Dim n = Navegador.ComoSupervisor()
        AbrirProcJudicial(n)
        Evento(n, "lkbPesquisar", "txtPesquisa", d("Numero"))
        Assert.Equal("Você clicou para duplicar um processo, favor alterar o número e os demais dados que sejam necessários e clique em Incluir.",
                     Mensagem(Comando(n, d("Numero"), "Duplicar")))
        ' The duplicate form carries the original number and lists.
        Assert.Contains("value=""" & d("Numero") & """", n.Pagina)
        Assert.Contains(d("Requerente"), Lista(n.Pagina, "lstRequerente"))
        Assert.Contains(d("AdvRequerido"), Lista(n.Pagina, "lstAdvogRequeridos"))
        Evento(n, "Linkbutton33", "txtAssuntoPesquisado", d("Assunto"))
        Evento(n, "lstAssunto", "lstAssunto", d("Assunto"))
        ' The subject was picked again just above, so the only rule left to fail is the repeated
        ' number.
        Assert.Equal("ERRO: O Processo já está incluso", Mensagem(n.ClicarImagem("ImageButton1")))
        ' A fresh number lets the same form be included after the refusal.
        Dim novo = Digitos(12)
        ' An apenso whose origin number is given without its year.
        Evento(n, "rbtApenso", "rbtApenso", "rbtApenso")
        ' The apenso option is switched on by its own postback. The origin number is then accepted
        ' with an empty year.
        Assert.Equal("Processo incluído com sucesso. Você deve incluir um andamento.",
                     Mensagem(n.ClicarImagem("ImageButton1", New Dictionary(Of String, String) From {{"txtNumProcesso", novo}, {"txtNumProcOrigem", "123"}, {"txtAnoPO", ""}})))
        ' The órgão copied from the original shows in the new process's row.
        Assert.Contains(">" & d("Orgao") & "<", Linha(n.Pagina, novo))
    End Sub

    <Fact>
    Public Sub ExcluiProcesso()
        Dim n = Navegador.ComoSupervisor()
        ' The deletion works on a duplicate so the shared Criado process stays for the other
        ' tests.
        Dim numero = Duplicar(n, Criado.Value)
        ' The delete link asks for confirmation in the browser. The test posts the event directly,
        ' which skips that dialog.
        Assert.Contains("confirm('Tem certeza que deseja excluir o processo judicial?')", WebUtility.HtmlDecode(Linha(n.Pagina, numero)))
        Assert.Contains("Processo Judicial excluído com sucesso.", Comando(n, numero, "Excluir"))
        Assert.Equal("", Linha(n.Pagina, numero))
        ' After deletion the grid no longer has the row, and a search by the number finds nothing
        ' either.
        Assert.Equal("", Linha(Evento(n, "lkbPesquisar", "txtPesquisa", numero), numero))
    End Sub

    <Fact>
    Public Sub AlteraProcessoPartesAdvogadosEAnexos()
        Dim d = Criado.Value
        Dim n = Navegador.ComoSupervisor()
        ' A duplicate is edited so the shared Criado process keeps its original values.
        Dim numero = Duplicar(n, d)
        Comando(n, numero, "Alterar")
        ' Alterar moves to a different page, AlterarProcJudicial.
        Assert.EndsWith("/Processos/AlterarProcJudicial.aspx", n.Endereco.AbsolutePath)
        Assert.Contains("value=""" & numero & """", n.Pagina)
        ' The requerido's lawyer is swapped, the requerido becomes a requerente too, and a file is attached.
        Evento(n, "Linkbutton10", "lstAdvogRequeridos", d("AdvRequerido"))
        ' Linkbutton10 removes the selected lawyer from lstAdvogRequeridos, then Linkbutton11 adds
        ' the requerente's lawyer in its place.
        Evento(n, "Linkbutton11", "ddlAdvogados1", d("AdvRequerente"))
        Evento(n, "Linkbutton26", "txtPartePesquisada", d("Requerido"))
        Evento(n, "lstPesquisados", "lstPesquisados", d("Requerido"))
        Dim anexo = "alteracao" & Digitos(8) & ".txt"
        n.EnviarArquivo("txtImagem", anexo, Encoding.UTF8.GetBytes("alterado"),
                        New Dictionary(Of String, String) From {{"__EVENTTARGET", "Linkbutton12"}, {"__EVENTARGUMENT", ""}})
        ' It becomes an apenso, and gets an administrative process; both numbers are given without their years.
        Evento(n, "rbtApenso", "rbtApenso", "rbtApenso")
        Evento(n, "ddlProc", "ddlProc", "SIM")
        ' The administrative process number is sent with an empty year, alongside the apenso
        ' origin number without its year.
        Assert.Equal("Processo alterado com sucesso.", Mensagem(n.ClicarImagem("ImageButton1", New Dictionary(Of String, String) From {
            {"txtObs", "OBSERVAÇÃO ALTERADA"}, {"ddlTemAnexo", "SIM"}, {"txtNumProcOrigem", "123"}, {"txtAnoPO", ""},
            {"txtNumProcAdmin", "55"}, {"txtAnoProcAdmin1", ""}})))
        ' Reopening through a new search shows what was saved, not the edit form's leftover state.
        AbrirProcJudicial(n)
        Evento(n, "lkbPesquisar", "txtPesquisa", numero)
        Comando(n, numero, "Alterar")
        Assert.Contains("OBSERVAÇÃO ALTERADA", WebUtility.HtmlDecode(n.Pagina))
        Assert.Contains(d("Requerido"), Lista(n.Pagina, "lstRequerente"))
        Assert.Contains(d("Requerente"), Lista(n.Pagina, "lstRequerente"))
        ' The swap holds only if the old lawyer is gone from the list and not merely joined by the
        ' new one.
        Assert.Contains(d("AdvRequerente"), Lista(n.Pagina, "lstAdvogRequeridos"))
        Assert.DoesNotContain(d("AdvRequerido"), Lista(n.Pagina, "lstAdvogRequeridos"))
        Assert.Contains(anexo, Lista(n.Pagina, "lstArquivosAnexos"))
        ' ArquivoDaImagemJ returns the uploaded file's bytes as the page text.
        Assert.Equal("alterado", n.Abrir("Processos/ArquivoDaImagemJ.aspx?img=" & anexo))
    End Sub

    <Fact>
    Public Sub ListaAnexosEAbreArquivo()
        Dim d = Criado.Value
        Dim n = Navegador.ComoSupervisor()
        ' No page offers this link, so the query values are built with Cifrar, in the same form
        ' the site puts in its URLs.
        n.Abrir("Processos/ConsultaAnexos.aspx?iduser=" & Cifrar("1") & "&idprocesso=" & Cifrar(d("ID")) & "&idtipo=" & Cifrar("2"))
        Assert.Contains(">" & d("Numero") & "<", n.Pagina)
        ' Abrir posts a postback whose reply scripts a window.open to ArquivoDaImagemJ with the
        ' file name.
        Assert.Contains("window.open('ArquivoDaImagemJ.aspx?img=" & d("Anexo") & "'", Comando(n, d("Anexo"), "Abrir"))
        Assert.Equal("conteudo " & d("Anexo"), n.Abrir("Processos/ArquivoDaImagemJ.aspx?img=" & d("Anexo")))
        ' A name with the "nenhum" prefix and random digits matches no uploaded file, so the page
        ' reports it as not found.
        Assert.Contains("Arquivo não encontrado.", n.Abrir("Processos/ArquivoDaImagemJ.aspx?img=nenhum" & Digitos(6) & ".txt"))
    End Sub

    <Fact>
    Public Sub AuditoriaListaAcoesEMostraODetalhe()
        Dim d = Criado.Value
        Dim n = Navegador.ComoSupervisor()
        AbrirProcJudicial(n)
        Evento(n, "lkbPesquisar", "txtPesquisa", d("Numero"))
        ' The audit list for the process is reached from its grid row.
        Comando(n, d("Numero"), "Auditoria")
        Assert.EndsWith("/Processos/AuditoriaProcJudicial.aspx", n.Endereco.AbsolutePath)
        Dim acao = "USUÁRIO INCLUIU PROCESSO JUDICIAL N° " & d("Numero")
        ' The inclusion by CriarProcesso is recorded under the supervisor login, with the process
        ' number in the action text.
        Assert.Contains(">supervisor<", Linha(n.Pagina, acao))
        Comando(n, acao, "Detalhes")
        Assert.EndsWith("/Processos/DetalhesAuditoriaProcJudicial.aspx", n.Endereco.AbsolutePath)
        Dim detalhe = WebUtility.HtmlDecode(n.Pagina)
        Assert.Contains(">" & d("Numero") & "<", detalhe)
        Assert.Contains(">SUPERVISOR DO SISTEMA<", detalhe)
        Assert.Contains(">" & acao & "<", detalhe)
        ' The audit date is shown as dd/MM/yyyy HH:mm:ss.
        Assert.Matches("id=""lblData"">\d\d/\d\d/\d{4} \d\d:\d\d:\d\d<", detalhe)
        ' ImageButton2 returns to the audit list, which still shows the same action.
        n.ClicarImagem("ImageButton2")
        Assert.EndsWith("/Processos/AuditoriaProcJudicial.aspx", n.Endereco.AbsolutePath)
        Assert.NotEqual("", Linha(n.Pagina, acao))
    End Sub

    <Fact>
    Public Sub SemSessaoAsPaginasPedemNovoAcesso()
        ' A new Navegador has no login, so every page must answer with the expired-session
        ' message.
        Dim n As New Navegador
        For Each pagina In {"Processos/ProcJudicial.aspx", "Processos/AlterarProcJudicial.aspx?iduser=x&idproc=y", "Processos/AuditoriaProcJudicial.aspx?iduser=x&idproc=y"}
            ' The message is expected even with arbitrary iduser and idproc values.
            Assert.Contains("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE", n.Abrir(pagina))
        Next
    End Sub

End Class
