''' <summary>Precatórios (Processos/Precatorio, AlterarPrecatorio and the extract Consultas/AndamentoPrecatorio).</summary>
Public Class PrecatorioTestes

    ''' <summary>
    ''' Shared by every test of the class. Each use is guarded by SyncLock, because Random's
    ''' instance methods are not thread-safe.
    ''' </summary>
    Private Shared ReadOnly Sorteio As New Random()

    Private Shared Function Unico() As String
        SyncLock Sorteio
            ' The upper bound is exclusive, so the result is always an 8-digit number from
            ' 10000000 to 99999998. It serves both as an order number and as a party name suffix.
            Return Sorteio.Next(10000000, 99999999).ToString()
        End SyncLock
    End Function

    ''' <summary>Registers a party in Cadastros and opens the precatórios from the Processos menu.</summary>
    Private Shared Function AbrirComParte(n As Navegador) As String
        ' Registers a party with only a name and CPF and returns that name, e.g. "CREDOR
        ' 12345678". The page is left on the precatório form, which it asserts.
        n.Abrir("Cadastros.aspx")
        n.ClicarImagem("btnPartes")
        Dim nome = "CREDOR " & Unico()
        n.ClicarImagem("ImageButton1", New Dictionary(Of String, String) From {{"txtNome", nome}, {"txtCPF", "111.222.333-44"}})
        n.Abrir("Processos.aspx")
        n.ClicarImagem("btnPrecatorio")
        Assert.EndsWith("/Processos/Precatorio.aspx", n.Endereco.AbsolutePath)
        Return nome
    End Function

    Private Shared Sub AdicionarCredor(n As Navegador, nome As String)
        ' Substring(7) drops "CREDOR " (7 characters), so the search uses only the 8 digits.
        ' Picking the full name from lstPesquisados then adds it to lstinteressado, so this
        ' expects a name made by AbrirComParte.
        n.Postar("Linkbutton10", New Dictionary(Of String, String) From {{"txtPartePesquisada", nome.Substring(7)}})
        n.Postar("lstPesquisados", New Dictionary(Of String, String) From {{"lstPesquisados", nome}})
    End Sub

    ''' <summary>
    ''' Posts the six instalment fields; the inclusion page's message counts exactly six. Money uses
    ''' a decimal comma. The answer page lists the instalments added so far.
    ''' </summary>
    Private Shared Function Parcela(n As Navegador, item As String, docto As String, Optional pago As String = "1000,00", Optional data As String = "15/03/2023") As String
        Return n.Postar("lkbIncluir", New Dictionary(Of String, String) From {
            {"txtNumParc", item}, {"txtAnoPag", "2023"}, {"txtValorPago", pago}, {"txtDataPgto", data}, {"txtValorDep", "1000,00"}, {"txtNumDocto", docto}})
    End Function

    ''' <summary>
    ''' A complete valid set for ImageButton1; tests change one key to exercise a single rule. The
    ''' values come back joined on the extract, e.g. "77" and "2021" as "77/2021", and UFESP with
    ''' "45000,00" as "UFESP 45.000,00".
    ''' </summary>
    Private Shared Function Dados(numero As String) As Dictionary(Of String, String)
        Return New Dictionary(Of String, String) From {
            {"txtNumOrdem", numero}, {"ddlNatureza", "ALIMENTAR"}, {"txtNumOrdemTrib", "77"}, {"txtAnoOrdemTrib", "2021"},
            {"txtNumExecucao", "88"}, {"txtAnoExec", "2020"}, {"txtNumProcJudicial", "99"}, {"txtAnoProcJudic", "2019"},
            {"txtNumOrdemProcJudicial", "5"}, {"txtAnoOrdemProcJudic", "2019"}, {"txtNumProcAdmin", "1234"}, {"txtAnoProcAdmin", "2018"},
            {"txtAssunto", "DESAPROPRIAÇÃO"}, {"ddlM1", "R$"}, {"txtValorCondenacao", "50000,00"}, {"ddlM2", "UFESP"},
            {"txtValorRequisitado", "45000,00"}, {"ddlM3", "R$"}, {"txtValorAtualizado", "52000,50"}, {"txtData", "10/05/2023"},
            {"ddlQuitado", "NÃO"}, {"txtObs", "pagamento parcelado"}}
    End Function

    ''' <summary>
    ''' The nature can be overridden, because the same order number under another nature counts as a
    ''' different precatório.
    ''' </summary>
    Private Shared Function Incluir(n As Navegador, numero As String, Optional natureza As String = "ALIMENTAR") As String
        Dim d = Dados(numero)
        d("ddlNatureza") = natureza
        Return n.ClicarImagem("ImageButton1", d)
    End Function

    ''' <summary>A precatório with one creditor and the given instalments; returns its creditor.</summary>
    Public Shared Function NovoPrecatorio(n As Navegador, numero As String, ParamArray doctos() As String) As String
        Dim credor = AbrirComParte(n)
        AdicionarCredor(n, credor)
        For i = 0 To doctos.Length - 1
            Parcela(n, CStr(i + 1), doctos(i))
        Next
        Assert.Contains("Precatório incluído com sucesso.", Incluir(n, numero))
        Return credor
    End Function

    Private Shared Function Pesquisar(n As Navegador, texto As String) As String
        Return n.Postar("lkbPesquisar", New Dictionary(Of String, String) From {{"txtPesquisa", texto}})
    End Function

    Private Shared Function Linha(pagina As String, texto As String) As String
        Return Regex.Match(pagina, "<tr[^>]*>(?:(?!</tr>).)*>" & texto & "<(?:(?!</tr>).)*</tr>", RegexOptions.Singleline).Value
    End Function

    ''' <summary>Clicks the command link (Alterar, Extrato, Excluir) of the grid row that shows the text.</summary>
    Private Shared Function Comando(n As Navegador, texto As String, link As String) As String
        Return n.Comando(Linha(n.Pagina, texto), link)
    End Function

    Private Shared Function AbrirExtrato(n As Navegador, numero As String) As String
        Pesquisar(n, numero)
        Comando(n, numero, "Extrato")
        ' The Extrato command answers with a window.open to
        ' "../Consultas/AndamentoPrecatorio.aspx?…". The capture drops "../", giving a path that
        ' Abrir resolves like the others. An empty capture fails here, before a wrong page is
        ' opened.
        Dim url = Regex.Match(n.Pagina, "window\.open\('\.\./(Consultas/AndamentoPrecatorio\.aspx\?[^']+)'").Groups(1).Value
        Assert.NotEqual("", url)
        Return n.Abrir(url)
    End Function

    <Fact>
    Public Sub IncluiPrecatorioComCredorEParcelas()
        Dim n = Navegador.ComoSupervisor()
        Dim credor = AbrirComParte(n)
        ' The total is read before inclusion, so the list opened afterwards must show it plus one.
        Dim total = CInt(Regex.Match(n.Pagina, "id=""lblTotal"">([\d.]+)<").Groups(1).Value.Replace(".", ""))
        AdicionarCredor(n, credor)
        ' The picked creditor becomes the first option of the interested-party list.
        Assert.Matches("<select[^>]*id=""lstinteressado""[^>]*>\s*<option value=""" & credor & """>", n.Pagina)
        Parcela(n, "1", "DOC-A")
        Parcela(n, "2", "DOC-B", "2500,50", "20/04/2023")
        Assert.Contains(">20/04/2023<", Linha(n.Pagina, "DOC-B"))
        Dim numero = Unico()
        Assert.Contains("Precatório incluído com sucesso.", Incluir(n, numero))
        ' After a successful inclusion the instalment grid is empty again, ready for the next
        ' precatório.
        Assert.DoesNotContain("DOC-A", n.Pagina)
        Assert.Contains(">ALIMENTAR<", Linha(n.Pagina, numero))
        Assert.Contains(">" & (total + 1).ToString() & "<", n.Abrir("Processos/Precatorio.aspx"))
        ' What was saved shows on the extract: the creditor and both instalments with their values.
        Dim extrato = AbrirExtrato(n, numero)
        Assert.Contains(">" & credor & "<", extrato)
        ' "2500,50" is shown with a thousands dot as "2.500,50".
        Assert.Contains(">2.500,50<", Linha(extrato, "DOC-B"))
        Assert.Contains(">20/04/2023<", Linha(extrato, "DOC-B"))
        Assert.Contains(">15/03/2023<", Linha(extrato, "DOC-A"))
    End Sub

    <Fact>
    Public Sub PesquisaPeloNumeroDeOrdem()
        Dim n = Navegador.ComoSupervisor()
        Dim um = Unico(), outro = Unico()
        ' The creditor is added again because an inclusion needs at least one creditor, as
        ' IncluirRecusaCamposObrigatoriosEInvalidos shows. "outro" is therefore saved with no
        ' instalments.
        AdicionarCredor(n, NovoPrecatorio(n, um))
        Assert.Contains("Precatório incluído com sucesso.", Incluir(n, outro))
        Pesquisar(n, um)
        Assert.Contains(">" & um & "<", n.Pagina)
        Assert.DoesNotContain(">" & outro & "<", n.Pagina)
        Pesquisar(n, "")
        Assert.Contains(">" & um & "<", n.Pagina)
        Assert.Contains(">" & outro & "<", n.Pagina)
        ' Unico never yields a number with leading zeros, so "00000001" can match neither number,
        ' whether the search is exact or partial.
        Assert.DoesNotContain(">" & outro & "<", Pesquisar(n, "00000001"))
        Assert.DoesNotContain(">" & um & "<", n.Pagina)
    End Sub

    <Fact>
    Public Sub AlteraPrecatorioIncluindoEExcluindoParcelas()
        Dim n = Navegador.ComoSupervisor()
        Dim numero = Unico()
        Dim credor = NovoPrecatorio(n, numero, "DOC-1")
        Pesquisar(n, numero)
        Comando(n, numero, "Alterar")
        Assert.EndsWith("/Processos/AlterarPrecatorio.aspx", n.Endereco.AbsolutePath)
        Assert.Contains("value=""" & numero & """", n.Pagina)
        ' The stored "52000,50" comes back in the edit field without its trailing zero.
        Assert.Contains("value=""52000,5""", n.Pagina)
        Assert.Contains("value=""10/05/2023""", n.Pagina)
        Assert.Contains("<option selected=""selected"" value=""UFESP"">", n.Pagina)
        Assert.Matches("<select[^>]*id=""lstinteressado""[^>]*>\s*<option value=""" & credor & """>", n.Pagina)
        ' The delete confirmation of instalment 1 shows that the edit page loaded the instalment
        ' saved with the precatório.
        Assert.Contains("Tem certeza que deseja excluir a parcela : 1?", n.Pagina)
        Parcela(n, "2", "DOC-2")
        Parcela(n, "3", "DOC-3")
        Assert.NotEqual("", Linha(n.Pagina, "DOC-3"))
        ' Deletes only DOC-1; DOC-2 and DOC-3 must stay.
        Comando(n, "DOC-1", "Excluir")
        Assert.Equal("", Linha(n.Pagina, "DOC-1"))
        Assert.NotEqual("", Linha(n.Pagina, "DOC-2"))
        ' A full data set is posted again, with only the subject and quitado flag changed.
        Dim d = Dados(numero)
        d("txtAssunto") = "INDENIZAÇÃO"
        d("ddlQuitado") = "SIM"
        Assert.Contains("Precatório alterado com sucesso.", n.ClicarImagem("ImageButton1", d))
        n.ClicarImagem("ImageButton2")
        Assert.EndsWith("/Processos/Precatorio.aspx", n.Endereco.AbsolutePath)
        Dim extrato = AbrirExtrato(n, numero)
        Assert.Contains("id=""lblAssunto"">INDENIZAÇÃO<", extrato)
        Assert.Contains("id=""lblQuitado"">SIM<", extrato)
        Assert.Contains(">" & credor & "<", extrato)
        ' Two instalments remain: DOC-2 and DOC-3 added, DOC-1 deleted.
        Assert.Contains("id=""lblQtdade"">2<", extrato)
        ' Excluir todas empties the instalments.
        n.Abrir("Processos/Precatorio.aspx")
        Pesquisar(n, numero)
        Comando(n, numero, "Alterar")
        n.Postar("lkbExcluirTodos")
        Assert.Equal("", Linha(n.Pagina, "DOC-2"))
        n.Abrir("Processos/Precatorio.aspx")
        Assert.Contains("id=""lblQtdade"">0<", AbrirExtrato(n, numero))
    End Sub

    <Fact>
    Public Sub ExtratoMostraDadosDoPrecatorio()
        Dim n = Navegador.ComoSupervisor()
        Dim numero = Unico()
        Dim credor = NovoPrecatorio(n, numero, "DOC-X")
        Dim extrato = AbrirExtrato(n, numero)
        Assert.Contains("id=""lblNumOrdem"">" & numero & "<", extrato)
        Assert.Contains("id=""lblNatureza"">ALIMENTAR<", extrato)
        Assert.Contains("id=""lblOrdemTribunal"">77/2021<", extrato)
        Assert.Contains("id=""lblProcJudicial"">99/2019<", extrato)
        ' The currency chosen in ddlM2 is placed before the formatted value.
        Assert.Contains("id=""lblValorRequisitado"">UFESP 45.000,00<", extrato)
        Assert.Contains("id=""lblValorAtualizado"">R$ 52.000,50<", extrato)
        Assert.Contains("id=""lblDataValor"">10/05/2023<", extrato)
        ' The observation is stored in upper case.
        Assert.Contains("id=""lblObs"">PAGAMENTO PARCELADO<", extrato)
        Assert.Contains("id=""lblUsuarioCad"">supervisor<", extrato)
        Assert.Contains("id=""lblQtdade"">1<", extrato)
        Assert.Contains(">111.222.333-44<", Linha(extrato, credor))
        Assert.Contains("javascript:print();", extrato)
    End Sub

    <Fact>
    Public Sub IncluirRecusaCamposObrigatoriosEInvalidos()
        Dim n = Navegador.ComoSupervisor()
        Dim credor = AbrirComParte(n)
        ' An empty order number with no creditor gives both messages in one answer.
        Dim d = Dados("")
        Assert.Contains("Favor adicione ao menos um Credor/Parte/Interessado.", n.ClicarImagem("ImageButton1", d))
        Assert.Contains("Informe o Nº de ordem.", n.Pagina)
        Assert.Contains("Favor digite parte do nome do interessado.", n.Postar("Linkbutton10", New Dictionary(Of String, String) From {{"txtPartePesquisada", ""}}))
        AdicionarCredor(n, credor)
        ' Each case changes one field of a fresh data set with a new number, so a duplicate-number
        ' rejection cannot hide the message expected. "31/02/2023" is a date that does not exist.
        For Each caso In {({"ddlNatureza", "", "Favor selecione a Natureza."}),
                          ({"txtData", "31/02/2023", "Favor preencha o campo Data corretamente."}),
                          ({"txtValorRequisitado", "abc", "Favor preencha os campos de valores corretamente."})}
            d = Dados(Unico())
            d(caso(0)) = caso(1)
            Assert.Contains(caso(2), n.ClicarImagem("ImageButton1", d))
        Next
    End Sub

    <Fact>
    Public Sub RecusaPrecatorioJaExistente()
        Dim n = Navegador.ComoSupervisor()
        Dim numero = Unico()
        NovoPrecatorio(n, numero)
        ' Reopens the page with a new creditor, since the form was cleared by the first inclusion.
        AdicionarCredor(n, AbrirComParte(n))
        Assert.Contains("ERRO: O Precatório não está incluso.", Incluir(n, numero))
        ' The same order number of the other nature is another precatório.
        Assert.Contains("Precatório incluído com sucesso.", Incluir(n, numero, "COMUM"))
    End Sub

    <Fact>
    Public Sub ParcelaAceitaSoNumerosEDatas()
        Dim n = Navegador.ComoSupervisor()
        AbrirComParte(n)
        For Each campo In {"txtNumOrdem", "txtAnoExec", "txtNumParc", "txtAnoPag"}
            ' Only the presence of the keypress handler is checked; the server-side checks follow.
            Assert.Matches("name=""" & campo & """[^>]*onkeypress=""return ValidaCampoNumerico\(event\);""", n.Pagina)
        Next
        Assert.Contains("Favor preencha os 6 campos referente a(s) parcela(s)", Parcela(n, "1", ""))
        ' Both bad fields are named in one message: "mil" is not a value and day 32 is not a date.
        Assert.Contains("Favor preencha o(s) campo(s) Valor Pago Data Pgto.  corretamente.", Parcela(n, "1", "DOC", "mil", "32/01/2023"))
        Assert.DoesNotContain(">DOC<", n.Pagina)
        ' The edit page checks the same way (its message counts 5 fields).
        Dim numero = Unico()
        NovoPrecatorio(n, numero)
        Pesquisar(n, numero)
        Comando(n, numero, "Alterar")
        ' The edit page's message counts 5 fields instead of 6.
        Assert.Contains("Favor preencha os 5 campos referente a(s) parcela(s)", Parcela(n, "1", ""))
        Assert.Contains("Favor preencha o(s) campo(s) Valor Pago  corretamente.", Parcela(n, "1", "DOC", "abc"))
    End Sub

    <Fact>
    Public Sub SemLoginAsPaginasDePrecatorioMostramSessaoExpirada()
        ' A browser that never logged in.
        Dim n As New Navegador
        For Each pagina In {"Processos/Precatorio.aspx", "Processos/AlterarPrecatorio.aspx", "Consultas/AndamentoPrecatorio.aspx"}
            Assert.Contains("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE", n.Abrir(pagina))
        Next
    End Sub

End Class
