''' <summary>Parties and lawyers (Cadastros/CadParte, CadAdvogado and their edit, print and data pop-up pages).</summary>
Public Class ParteAdvogadoTestes

    ''' <summary>
    ''' Builds the prefix, a space and the first 8 hex digits of a new GUID, all uppercased. For
    ''' example, "Empresa" becomes something like "EMPRESA 3F9A0C1B". The uppercase form is what the
    ''' grid shows, so the result can be used directly with Linha. The random suffix keeps each
    ''' test's rows and duplicate checks apart from rows already in the shared database.
    ''' </summary>
    Private Shared Function NomeUnico(prefixo As String) As String
        Return (prefixo & " " & Guid.NewGuid().ToString("N").Substring(0, 8)).ToUpper()
    End Function

    ''' <summary>
    ''' Opens the Cadastros menu first, because btnPartes is an image button on that page's form.
    ''' Returns the party page that the click leads to.
    ''' </summary>
    Private Shared Function AbrirPartes(n As Navegador) As String
        n.Abrir("Cadastros.aspx")
        Return n.ClicarImagem("btnPartes")
    End Function

    Private Shared Function AbrirAdvogados(n As Navegador) As String
        n.Abrir("Cadastros.aspx")
        Return n.ClicarImagem("btnAdvogados")
    End Function

    ''' <summary>
    ''' Fills every field of the party form and clicks ImageButton1, returning the answer page that
    ''' holds the result message. The default document uses the Física mask; tests that switch to
    ''' Jurídica pass a CNPJ instead. The e-mail is mixed case on purpose: the data pop-up later
    ''' shows it in lower case.
    ''' </summary>
    Private Shared Function IncluirParte(n As Navegador, nome As String, Optional cpf As String = "123.456.789-00") As String
        Return n.ClicarImagem("ImageButton1", New Dictionary(Of String, String) From {
            {"txtNome", nome}, {"txtCPF", cpf}, {"txtCidade", "Campinas"}, {"ddlEstado", "SP"}, {"txtContato", "Maria"}, {"txtEmail", "Parte@Exemplo.com"}, {"ddlPermite", "NÃO"}, {"TextBox1", "DADO 1"}})
    End Function

    ''' <summary>
    ''' The default OAB has 6 digits. A 5-digit value is rejected with the "(6 digitos)" message,
    ''' and "SIM" in ddlPref later shows as the lawyer's Prefeitura flag in the grid and in the
    ''' pop-up.
    ''' </summary>
    Private Shared Function IncluirAdvogado(n As Navegador, nome As String, Optional oab As String = "123456") As String
        Return n.ClicarImagem("ImageButton1", New Dictionary(Of String, String) From {
            {"txtNome", nome}, {"txtOAB", oab}, {"ddlUFOAB", "SP"}, {"txtCPF", "111.222.333-44"}, {"txtCidade", "Santos"}, {"ddlEstado", "SP"}, {"ddlPref", "SIM"}})
    End Function

    ''' <summary>
    ''' Posts the search link with txtPesquisa. An empty text lists every active row, and any part
    ''' of a name finds it, as the listing tests show.
    ''' </summary>
    Private Shared Function Pesquisar(n As Navegador, texto As String) As String
        Return n.Postar("lkbPesquisar", New Dictionary(Of String, String) From {{"txtPesquisa", texto}})
    End Function

    ''' <summary>Grid row (tr) that shows the name.</summary>
    Private Shared Function Linha(pagina As String, nome As String) As String
        ' The tempered pattern (?:(?!</tr>).)* stops the match from crossing a row end, so the
        ' first row holding a cell whose whole text is ">name<" is returned. For example, "X" will
        ' not match a row showing "X LTDA". Singleline lets the dot span line breaks. The name is
        ' inserted as is, so it must hold no regex metacharacters. A missing row gives "", which
        ' the callers assert against.
        Return Regex.Match(pagina, "<tr[^>]*>(?:(?!</tr>).)*>" & nome & "<(?:(?!</tr>).)*</tr>", RegexOptions.Singleline).Value
    End Function

    ''' <summary>Clicks the command link (Alterar, Inativar) of the grid row that shows the name.</summary>
    Private Shared Function Comando(n As Navegador, nome As String, texto As String) As String
        ' Reads the row from the current page, so a search showing that row must come first.
        Return n.Comando(Linha(n.Pagina, nome), texto)
    End Function

    <Fact>
    Public Sub ParteIncluiComoJuridicaERecusaDuplicada()
        Dim n = Navegador.ComoSupervisor()
        AbrirPartes(n)
        Assert.EndsWith("/Cadastros/CadParte.aspx", n.Endereco.AbsolutePath)
        ' Choosing Jurídica posts back, unchecks Física and switches the document mask to CNPJ.
        n.Postar("rbtJuridica", New Dictionary(Of String, String) From {{"rbtJuridica", "rbtJuridica"}})
        ' The mask sits inside an HTML attribute, so its quotes appear encoded as &#39; in the
        ' page source.
        Assert.Contains("formatar(this, &#39;##.###.###/####-##&#39;)", n.Pagina)
        Assert.DoesNotMatch("id=""rbtFisica""[^>]*checked", n.Pagina)
        Dim nome = NomeUnico("Empresa")
        ' The name is inserted in lower case, while the grid search and Linha below use the
        ' uppercase form, so the party must be found in upper case.
        Assert.Contains("Parte incluída com sucesso.", IncluirParte(n, nome.ToLower(), "12.345.678/0001-90"))
        Dim linhaParte = Linha(Pesquisar(n, nome), nome)
        Assert.Contains("JURÍDICA", linhaParte)
        Assert.Contains("12.345.678/0001-90", linhaParte)
        ' This second insert uses the default CPF, unlike the CNPJ of the first, so the rejection
        ' comes from the name alone, matched regardless of the case it was first typed in.
        Assert.Contains("A Parte já existe.", IncluirParte(n, nome))
    End Sub

    <Fact>
    Public Sub PartesListaPesquisaEImprime()
        Dim n = Navegador.ComoSupervisor()
        AbrirPartes(n)
        Dim nome = NomeUnico("0 Lista Parte")
        IncluirParte(n, nome)
        ' lk=1 reopens the list with its total label. The total may carry a thousands dot, e.g.
        ' "1.234" becomes 1234 after the dot is removed.
        Dim total = Regex.Match(n.Abrir("Cadastros/CadParte.aspx?lk=1"), "id=""lblTotal"">([\d.]+)<").Groups(1).Value
        Assert.True(CInt(total.Replace(".", "")) >= 1)
        Assert.Contains(">" & nome & "<", Pesquisar(n, ""))
        ' Substring(6) of "0 LISTA PARTE 3F9A0C1B" is "A PARTE 3F9A0C1B", so a text from the
        ' middle of the name must still find it.
        Assert.Contains(">" & nome & "<", Pesquisar(n, nome.Substring(6)))
        Assert.DoesNotContain(">" & nome & "<", Pesquisar(n, "NINGUEM-COM-ESTE-NOME"))
        ' The search text comes back on the page with spaces where the search had hyphens.
        Assert.Contains("NINGUEM COM ESTE NOME", n.Pagina)
        ' The print button only answers with a window.open script, so the print page is then
        ' opened directly and must list the new party.
        Assert.Contains("window.open('ImprimirListaParte.aspx'", n.ClicarImagem("btnImprimir"))
        Assert.Contains(nome, n.Abrir("Cadastros/ImprimirListaParte.aspx"))
    End Sub

    <Fact>
    Public Sub ParteAlteradaPelaPaginaDeAlteracao()
        Dim n = Navegador.ComoSupervisor()
        AbrirPartes(n)
        Dim nome = NomeUnico("Altera Parte")
        IncluirParte(n, nome)
        Pesquisar(n, nome)
        Comando(n, nome, "Alterar")
        Assert.EndsWith("/Cadastros/AlterarParte.aspx", n.Endereco.AbsolutePath)
        ' Each field checked here was set by IncluirParte. The contact typed as "Maria" comes back
        ' as "MARIA", so stored text is uppercased.
        Assert.Contains("value=""" & nome & """", n.Pagina)
        Assert.Contains("value=""123.456.789-00""", n.Pagina)
        Assert.Contains("value=""MARIA""", n.Pagina)
        Assert.Contains("<option selected=""selected"" value=""SP"">", n.Pagina)
        Assert.Contains("<option selected=""selected"" value=""NÃO"">", n.Pagina)
        Assert.Contains("value=""DADO 1""", n.Pagina)
        ' Switching the edit form to Jurídica first is what lets it take the CNPJ below, as on the
        ' inclusion page.
        n.Postar("rbtJuridica", New Dictionary(Of String, String) From {{"rbtJuridica", "rbtJuridica"}})
        Dim novo = nome & " LTDA"
        Assert.Contains("Os dados da Parte foram alterados com sucesso.", n.ClicarImagem("ImageButton1", New Dictionary(Of String, String) From {{"txtNome", novo}, {"txtCPF", "98.765.432/0001-10"}}))
        ' ImageButton2 goes back to the party list, where the change is checked through a new
        ' search.
        n.ClicarImagem("ImageButton2")
        Assert.EndsWith("/Cadastros/CadParte.aspx", n.Endereco.AbsolutePath)
        Dim linhaParte = Linha(Pesquisar(n, novo), novo)
        Assert.Contains("JURÍDICA", linhaParte)
        Assert.Contains("98.765.432/0001-10", linhaParte)
    End Sub

    <Fact>
    Public Sub ParteInativadaSaiDaListaMasAbreNoPopUpDeDados()
        Dim n = Navegador.ComoSupervisor()
        AbrirPartes(n)
        Dim nome = NomeUnico("Inativa Parte")
        IncluirParte(n, nome)
        ' The pop-up takes the same encrypted iduser and idparte that the grid's edit link carries.
        Pesquisar(n, nome)
        Comando(n, nome, "Alterar")
        ' The query of the edit page is kept before inactivating, because afterwards the row and
        ' its edit link disappear from the grid.
        Dim dados = "Consultas/ConsultaDadosParte.aspx" & n.Endereco.Query
        AbrirPartes(n)
        Pesquisar(n, nome)
        ' Only the presence of the confirmation text is checked; the Inativar command is sent
        ' without it.
        Assert.Contains("Tem certeza que deseja inativar a parte : " & nome & "?", n.Pagina)
        Assert.Contains("A Parte foi inativada com sucesso.", Comando(n, nome, "Inativar"))
        Assert.DoesNotContain(">" & nome & "<", n.Pagina)
        ' The pop-up still shows an inactive party, with the Física type that was never changed
        ' and the e-mail in lower case.
        n.Abrir(dados)
        Assert.Contains("id=""lblNome"">" & nome & "<", n.Pagina)
        Assert.Contains("id=""lblCNPJ"">123.456.789-00<", n.Pagina)
        Assert.Contains("id=""lblContato"">MARIA<", n.Pagina)
        Assert.Contains("id=""lblEmail"">parte@exemplo.com<", n.Pagina)
        Assert.Contains("id=""lblTipo"">FÍSICA<", n.Pagina)
    End Sub

    <Fact>
    Public Sub AdvogadoIncluiRecusaDuplicadoEOABCurta()
        Dim n = Navegador.ComoSupervisor()
        AbrirAdvogados(n)
        Assert.EndsWith("/Cadastros/CadAdvogado.aspx", n.Endereco.AbsolutePath)
        Dim nome = NomeUnico("Advogado")
        ' The short OAB leaves nothing stored, because the same name is accepted right after.
        Assert.Contains("O número da OAB está inválido (6 digitos).", IncluirAdvogado(n, nome, "12345"))
        ' Inserted in lower case, while the duplicate check below uses upper case with a different
        ' OAB, so names are compared regardless of case and without the OAB.
        Assert.Contains("Advogado incluído com sucesso.", IncluirAdvogado(n, nome.ToLower()))
        Dim linhaAdv = Linha(Pesquisar(n, nome), nome)
        ' The grid shows the OAB joined to its state, e.g. "123456" with "SP" gives "123456-SP".
        Assert.Contains("123456-SP", linhaAdv)
        Assert.Contains(">SIM<", linhaAdv)
        Assert.Contains("Advogado já existe.", IncluirAdvogado(n, nome, "654321"))
    End Sub

    <Fact>
    Public Sub AdvogadosListaPesquisaEImprime()
        Dim n = Navegador.ComoSupervisor()
        AbrirAdvogados(n)
        Dim nome = NomeUnico("0 Lista Advogado")
        IncluirAdvogado(n, nome)
        Dim total = Regex.Match(n.Abrir("Cadastros/CadAdvogado.aspx?lk=1"), "id=""lblTotal"">([\d.]+)<").Groups(1).Value
        Assert.True(CInt(total.Replace(".", "")) >= 1)
        Assert.Contains(">" & nome & "<", Pesquisar(n, ""))
        ' Substring(9) of "0 LISTA ADVOGADO 3F9A0C1B" is "DVOGADO 3F9A0C1B".
        Assert.Contains(">" & nome & "<", Pesquisar(n, nome.Substring(9)))
        Assert.DoesNotContain(">" & nome & "<", Pesquisar(n, "NINGUEM"))
        Assert.Contains("window.open('ImprimirListaAdvogado.aspx'", n.ClicarImagem("btnImprimir"))
        Assert.Contains(nome, n.Abrir("Cadastros/ImprimirListaAdvogado.aspx"))
    End Sub

    <Fact>
    Public Sub AdvogadoAlteradoEMostradoNoPopUpDeDados()
        Dim n = Navegador.ComoSupervisor()
        ' The lawyer pop-up gets iduser the way AndamentoJudicial passes it; the party edit link carries one.
        AbrirPartes(n)
        Dim parte = NomeUnico("Parte Usuario")
        IncluirParte(n, parte)
        Pesquisar(n, parte)
        Comando(n, parte, "Alterar")
        ' Takes the encoded iduser value from the party edit URL, up to the next "&", and reuses
        ' it unchanged.
        Dim iduser = Regex.Match(n.Endereco.Query, "iduser=([^&]+)").Groups(1).Value

        AbrirAdvogados(n)
        Dim nome = NomeUnico("Altera Advogado")
        IncluirAdvogado(n, nome)
        Pesquisar(n, nome)
        Comando(n, nome, "Alterar")
        Assert.EndsWith("/Cadastros/AlterarAdvogado.aspx", n.Endereco.AbsolutePath)
        Dim idadvogado = Regex.Match(n.Endereco.Query, "idadvogado=([^&]+)").Groups(1).Value
        ' The edit page shows the OAB and its state as one field, so the update posts "777777-RJ"
        ' in that same field. A 3-digit value is rejected first.
        Assert.Contains("value=""123456-SP""", n.Pagina)
        Assert.Contains("O número da OAB está inválido (6 digitos).", n.ClicarImagem("ImageButton1", New Dictionary(Of String, String) From {{"txtOAB", "999"}}))
        Assert.Contains("Advogado alterado com sucesso.", n.ClicarImagem("ImageButton1", New Dictionary(Of String, String) From {
            {"txtOAB", "777777-RJ"}, {"txtCidade", "NITERÓI"}, {"ddlEstado", "RJ"}, {"txtEmail", "adv@exemplo.com"}}))

        n.Abrir("Consultas/ConsultaDadosAdvogado.aspx?iduser=" & iduser & "&idadvogado=" & idadvogado)
        Assert.Contains("id=""lblNome"">" & nome & "<", n.Pagina)
        Assert.Contains("id=""lblOAB"">777777-RJ<", n.Pagina)
        Assert.Contains("id=""lblCidade"">NITERÓI<", n.Pagina)
        Assert.Contains("id=""lblEstado"">RJ<", n.Pagina)
        Assert.Contains("id=""lblEmail"">adv@exemplo.com<", n.Pagina)
        ' The Prefeitura flag set when the lawyer was included survives the edit, which did not
        ' post ddlPref.
        Assert.Contains("id=""lblAdvogadoPrefeitura"">SIM<", n.Pagina)
    End Sub

    <Fact>
    Public Sub ColunasDeAlterarEInativarSoParaSupervisor()
        ' The supervisor creates both rows, and a level-2 login then checks which command columns
        ' it sees for them.
        Dim s = Navegador.ComoSupervisor()
        Dim parte = NomeUnico("Coluna Parte")
        AbrirPartes(s)
        IncluirParte(s, parte)
        Assert.Contains(">Inativar<", Linha(Pesquisar(s, parte), parte))
        Dim advogado = NomeUnico("Coluna Advogado")
        AbrirAdvogados(s)
        IncluirAdvogado(s, advogado)
        Assert.Contains(">Alterar<", Linha(Pesquisar(s, advogado), advogado))
        ' The lawyers' inactivate column is hidden for every profile.
        Assert.DoesNotContain(">Inativar<", s.Pagina)

        Dim n = Navegador.ComoNivel2()
        AbrirPartes(n)
        Dim linhaParte = Linha(Pesquisar(n, parte), parte)
        ' These checks prove the row was found, so the DoesNotContain checks below cannot pass
        ' merely because no row exists.
        Assert.NotEqual("", linhaParte)
        Assert.DoesNotContain(">Alterar<", linhaParte)
        Assert.DoesNotContain(">Inativar<", linhaParte)
        AbrirAdvogados(n)
        Dim linhaAdv = Linha(Pesquisar(n, advogado), advogado)
        Assert.NotEqual("", linhaAdv)
        Assert.DoesNotContain(">Alterar<", linhaAdv)
    End Sub

End Class
