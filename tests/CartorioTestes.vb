''' <summary>
''' The cartório from the main menu's "Local Físico": LocalFisico.aspx and LocalFisico/CartorioReceber,
''' CartorioPesquisar, CartorioArquivoInterno. Processes reach the cartório from Remessas/EnviarProc.
''' </summary>
Public Class CartorioTestes

    Public Shared Function ComoCartorio() As Navegador
        ' A new Navegador, so the cartório user's session is separate from any supervisor's.
        Dim n As New Navegador
        n.Entrar("cartorio", "cartorio123")
        Return n
    End Function

    ''' <summary>A new process of the supervisor, dispatched by him to the cartório; returns its number.</summary>
    Public Shared Function EnviarAoCartorio() As String
        Dim n = Navegador.ComoSupervisor()
        ' The same supervisor session creates and dispatches the process, and the receiving list
        ' later shows it as the sender.
        Dim numero = ProcessoAdministrativoTestes.CriarProcesso(n).Numero
        n.Abrir("Remessas.aspx")
        n.ClicarImagem("btnEnviar")
        ' Each post changes ddlProcessos with itself as the event target. Switching to
        ' CORRESPONDÊNCIAS and back leaves the administrative-process list loaded, where Comando
        ' finds the row by number.
        n.Postar("ddlProcessos", New Dictionary(Of String, String) From {{"ddlProcessos", "CORRESPONDÊNCIAS"}})
        n.Postar("ddlProcessos", New Dictionary(Of String, String) From {{"ddlProcessos", "PROCESSO ADMINISTRATIVO"}})
        ProcessoAdministrativoTestes.Comando(n, numero, "Cartório")
        ' Dispatching only marks the process as awaiting receipt; the cartório must still receive
        ' it through Receber.
        Assert.Contains("Processo despachado para o cartório, aguardando o recebimento.", n.Pagina)
        Return numero
    End Function

    ''' <summary>Opens a page of the Local Físico menu.</summary>
    Public Shared Function Abrir(n As Navegador, botao As String) As String
        n.Abrir("LocalFisico.aspx")
        Return n.ClicarImagem(botao)
    End Function

    ''' <summary>The checkbox (ckItem) fields of the rows that show these numbers, checked.</summary>
    Public Shared Function Marcar(pagina As String, ParamArray numeros() As String) As Dictionary(Of String, String)
        Dim campos As New Dictionary(Of String, String)
        For Each numero In numeros
            ' The checkbox's full generated name, ending in ckItem, is taken from the row. An
            ' empty match means that row has no checkbox, and the test fails here.
            Dim caixa = Regex.Match(ProcessoAdministrativoTestes.Linha(pagina, numero), "name=""([^""]*ckItem)""").Groups(1).Value
            Assert.NotEqual("", caixa)
            ' "on" is the value a browser posts for a checked box that has no value attribute.
            ' Fields are keyed by name, so a number given twice marks its box once.
            campos(caixa) = "on"
        Next
        Return campos
    End Function

    ''' <summary>The cartório user receives the processes (CartorioReceber).</summary>
    Public Shared Function Receber(n As Navegador, ParamArray numeros() As String) As String
        Abrir(n, "btnReceber")
        ' imgBtReceber receives only the rows whose boxes are sent checked.
        Return n.ClicarImagem("imgBtReceber", Marcar(n.Pagina, numeros))
    End Function

    Public Shared Function PesquisarNumero(n As Navegador, numero As String) As String
        ' Imagebutton3 is CartorioPesquisar's search-by-number button, which the theory below also
        ' pairs with txtNumProcesso.
        Return n.ClicarImagem("Imagebutton3", New Dictionary(Of String, String) From {{"txtNumProcesso", numero}})
    End Function

    <Fact>
    Public Sub RecebeOQueFoiEnviadoAoCartorio()
        Dim numero = EnviarAoCartorio()
        Dim n = ComoCartorio()
        Assert.Contains("href=""LocalFisico.aspx""", n.Abrir("MenuPrincipal.aspx"))
        Abrir(n, "btnReceber")
        Assert.EndsWith("/LocalFisico/CartorioReceber.aspx", n.Endereco.AbsolutePath)
        ' The receiving list shows who sent the process.
        Assert.Contains("<td>supervisor</td>", ProcessoAdministrativoTestes.Linha(n.Pagina, numero))

        Assert.Contains("Processo(s) recebido(s) com sucesso.", Receber(n, numero))
        ' A received process leaves the receiving list at once, and the cartório's number search
        ' then finds it.
        Assert.Equal("", ProcessoAdministrativoTestes.Linha(n.Pagina, numero))
        Abrir(n, "btnPesquisar")
        Assert.NotEqual("", ProcessoAdministrativoTestes.Linha(PesquisarNumero(n, numero), numero))
    End Sub

    <Fact>
    Public Sub PesquisaPorCadaCriterioEDevolveUm()
        Dim n = Navegador.ComoSupervisor()
        ' The date is given day first, and the same text is used later as the date criterion.
        Dim p = ProcessoAdministrativoTestes.CriarProcesso(n, data:="17/04/1998")
        n.Abrir("Remessas.aspx")
        n.ClicarImagem("btnEnviar")
        ProcessoAdministrativoTestes.Comando(n, p.Numero, "Cartório")
        Dim c = ComoCartorio()
        Receber(c, p.Numero)
        Abrir(c, "btnPesquisar")
        ' Each tuple holds a text box, a button and a value. The interested party is searched in
        ' lower case, so that search must ignore case.
        For Each criterio In {("txtNumProcesso", "Imagebutton3", p.Numero), ("txtInteressado", "Imagebutton4", p.Parte.ToLower()),
                              ("txtAssunto", "Imagebutton5", p.Assunto), ("txtData", "ImageButton1", "17/04/1998")}
            Dim pagina = c.ClicarImagem(criterio.Item2, New Dictionary(Of String, String) From {{criterio.Item1, criterio.Item3}})
            Assert.NotEqual("", ProcessoAdministrativoTestes.Linha(pagina, p.Numero))
        Next

        PesquisarNumero(c, p.Numero)
        ' After Devolver, the number search no longer finds the process, since it has left the
        ' cartório.
        ProcessoAdministrativoTestes.Comando(c, p.Numero, "Devolver")
        Assert.Contains("Processos não localizados.", PesquisarNumero(c, p.Numero))
        ' Back with the supervisor, out of the cartório: it may be dispatched again.
        n.Abrir("Processos.aspx")
        n.ClicarImagem("btnAdmin")
        ProcessoAdministrativoTestes.Pesquisar(n, p.Numero)
        ' Despachar now reaches RemessaProcAdmin, whereas a process still in the cartório is
        ' refused (see SoOUsuarioDoCartorioDevolveEmLoteEPrecisaMarcar).
        ProcessoAdministrativoTestes.Comando(n, p.Numero, "Despachar")
        Assert.EndsWith("/Processos/RemessaProcAdmin.aspx", n.Endereco.AbsolutePath)
    End Sub

    <Fact>
    Public Sub DevolveEmLote()
        Dim primeiro = EnviarAoCartorio()
        Dim segundo = EnviarAoCartorio()
        Dim n = ComoCartorio()
        Receber(n, primeiro, segundo)
        Abrir(n, "btnPesquisar")
        ' The search text "0" is expected to list both new processes, since Marcar asserts a
        ' checkbox in each of their rows.
        Dim campos = Marcar(PesquisarNumero(n, "0"), primeiro, segundo)
        ' Imagebutton6 is the batch return button, sent here with both processes checked.
        Assert.Contains("Processo(s) devolvido(s) ao(s) usuário(s).", n.ClicarImagem("Imagebutton6", campos))
        Assert.Contains("Processos não localizados.", PesquisarNumero(n, primeiro))
        Assert.Contains("Processos não localizados.", PesquisarNumero(n, segundo))
    End Sub

    <Fact>
    Public Sub MarcaArquivoInterno()
        Dim numero = EnviarAoCartorio()
        Dim n = ComoCartorio()
        Receber(n, numero)
        Abrir(n, "btnArquivoInterno")
        ' Before the update the internal-archive column reads NÃO; afterwards it reads SIM, with
        ' its box checked.
        Assert.Contains("<td>NÃO</td>", ProcessoAdministrativoTestes.Linha(PesquisarNumero(n, numero), numero))
        ' On CartorioArquivoInterno the imgBtReceber button saves the internal-archive status of
        ' the checked rows.
        Assert.Contains("Status de Arquivo Interno Atualizado.", n.ClicarImagem("imgBtReceber", Marcar(n.Pagina, numero)))
        Dim linha = ProcessoAdministrativoTestes.Linha(PesquisarNumero(n, numero), numero)
        Assert.Contains("<td>SIM</td>", linha)
        Assert.Contains("checked", linha)
    End Sub

    <Fact>
    Public Sub SoOUsuarioDoCartorioDevolveEmLoteEPrecisaMarcar()
        Dim numero = EnviarAoCartorio()
        Dim n = Navegador.ComoSupervisor()
        ' In the cartório, the process can't be dispatched.
        n.Abrir("Processos.aspx")
        n.ClicarImagem("btnAdmin")
        ProcessoAdministrativoTestes.Pesquisar(n, numero)
        ' Sent but not yet received, the process already counts as in the cartório and can't be
        ' dispatched.
        Assert.Contains("Este processo está no cartório.", ProcessoAdministrativoTestes.Comando(n, numero, "Despachar"))
        ' The cartório user receives it in a session of its own, so the supervisor can then search
        ' for it.
        Receber(ComoCartorio(), numero)

        Abrir(n, "btnPesquisar")
        Dim pagina = PesquisarNumero(n, numero)
        Assert.NotEqual("", ProcessoAdministrativoTestes.Linha(pagina, numero))
        ' The supervisor may search the cartório but gets no ckItem boxes, and a batch return with
        ' nothing checked answers with the request to mark.
        Assert.DoesNotContain("ckItem", pagina)
        Assert.Contains("Favor marque os processos que deseja devolver.", n.ClicarImagem("Imagebutton6"))

        Dim c = ComoCartorio()
        Abrir(c, "btnPesquisar")
        Assert.Contains("ckItem", PesquisarNumero(c, numero))
        ' The cartório user, who does get boxes, sees the same message when none is checked, and
        ' the process stays listed.
        Assert.Contains("Favor marque os processos que deseja devolver.", c.ClicarImagem("Imagebutton6"))
        Assert.NotEqual("", ProcessoAdministrativoTestes.Linha(PesquisarNumero(c, numero), numero))
    End Sub

    <Theory>
    <InlineData("Imagebutton3", "txtNumProcesso", "", "Favor digite o número do processo.")>
    <InlineData("Imagebutton4", "txtInteressado", "", "Favor digite o nome do interessado a ser pesquisado.")>
    <InlineData("Imagebutton5", "txtAssunto", "", "Favor digite o assunto a ser pesquisado.")>
    <InlineData("ImageButton1", "txtData", "", "Favor preencha o campo Data.")>
    <InlineData("ImageButton1", "txtData", "31/02/2020", "Favor preencha o campo Data corretamente.")>
    Public Sub PesquisaSemOCampoPedeOCampo(botao As String, campo As String, valor As String, mensagem As String)
        Dim n = ComoCartorio()
        Abrir(n, "btnPesquisar")
        ' Each empty criterion gets its own message. 31/02/2020 names a day that February lacks,
        ' so it gets the "corretamente" message instead of a search.
        Assert.Contains(mensagem, n.ClicarImagem(botao, New Dictionary(Of String, String) From {{campo, valor}}))
    End Sub

    <Theory>
    <InlineData("LocalFisico.aspx")>
    <InlineData("LocalFisico/CartorioReceber.aspx")>
    <InlineData("LocalFisico/CartorioPesquisar.aspx")>
    <InlineData("LocalFisico/CartorioArquivoInterno.aspx")>
    Public Sub SemSessaoPedeLogin(pagina As String)
        ' A fresh Navegador has no login, so each Local Físico page must answer with the
        ' expired-session message.
        Assert.Contains("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE", New Navegador().Abrir(pagina))
    End Sub

    ''' <summary>A process sent to the cartório leaves the sender's Enviar list; returned by the cartório, it is back.</summary>
    <Fact>
    Public Sub ProcessoNoCartorioSaiDaListaDeEnviarEVoltaNaDevolucao()
        Dim numero = EnviarAoCartorio()
        Dim s = Navegador.ComoSupervisor()
        ' The supervisor session s stays open for the whole test, so the same Enviar page is
        ' searched before and after the return.
        s.Abrir("Remessas/EnviarProc.aspx?lk=2")
        ' While the cartório holds the process, the Enviar list's number search has no row for it.
        Assert.Equal("", ProcessoAdministrativoTestes.Linha(s.Postar("lkbPesquisar", New Dictionary(Of String, String) From {{"txtNumero", numero}}), numero))
        Dim n = ComoCartorio()
        Receber(n, numero)
        Abrir(n, "btnPesquisar")
        Assert.Contains("Processo(s) devolvido(s) ao(s) usuário(s).", n.ClicarImagem("Imagebutton6", Marcar(PesquisarNumero(n, numero), numero)))
        ' After the cartório's batch return, the same search in s finds the process again.
        Assert.NotEqual("", ProcessoAdministrativoTestes.Linha(s.Postar("lkbPesquisar", New Dictionary(Of String, String) From {{"txtNumero", numero}}), numero))
    End Sub

End Class
