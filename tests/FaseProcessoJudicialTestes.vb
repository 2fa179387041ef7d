Imports System.IO
Imports System.Net

''' <summary>Phases of a judicial process (Processos/FaseProcJudicial, FaseProcJudicial1, AlterarFaseProcJudicial) and its extract (Consultas/AndamentoJudicial).</summary>
Public Class FaseProcessoJudicialTestes

    ''' <summary>One process with parties and lawyers, shared by the tests (each phase has its own text).</summary>
    Private Shared ReadOnly Processo As New Lazy(Of Dictionary(Of String, String))(Function() ProcessoJudicialTestes.CriarProcesso(Navegador.ComoSupervisor()))

    Private Shared Function Texto(prefixo As String) As String
        ' Texto is a prefix plus 8 uppercase hex digits of a GUID. Grid rows are searched with the
        ' text upper-cased, as the pages list phases that way. For example, Texto("audiência")
        ' gives "audiência" plus 8 hex digits, and the row is found by "AUDIÊNCIA" plus the same
        ' digits.
        Return prefixo & " " & Guid.NewGuid().ToString("N").Substring(0, 8).ToUpper()
    End Function

    ''' <summary>From Processos.aspx to the phases page of the process (the shared one if no number), by its "Andamentos" link on ProcJudicial.</summary>
    Public Shared Function AbrirFases(n As Navegador, Optional numero As String = Nothing) As String
        ' Without a number, the shared process is used. Reading Processo.Value creates it once, as
        ' supervisor, on first use by any test.
        numero = If(numero, Processo.Value("Numero"))
        ProcessoJudicialTestes.AbrirProcJudicial(n)
        ' Searching for the number first puts its row on the ProcJudicial grid, so the
        ' "Andamentos" command link can be found in it.
        ProcessoJudicialTestes.Evento(n, "lkbPesquisar", "txtPesquisa", numero)
        ProcessoJudicialTestes.Comando(n, numero, "Andamentos")
        Assert.EndsWith("/Processos/FaseProcJudicial.aspx", n.Endereco.AbsolutePath)
        Return n.Pagina
    End Function

    ''' <summary>The "Extrato" link of the process on ProcJudicial, then the pop-up it opens; n on AndamentoJudicial.</summary>
    Private Shared Function AbrirExtrato(n As Navegador, numero As String) As String
        ProcessoJudicialTestes.AbrirProcJudicial(n)
        ProcessoJudicialTestes.Evento(n, "lkbPesquisar", "txtPesquisa", numero)
        ' "Extrato" answers with a window.open script rather than a redirect, so Janela follows
        ' that script.
        ProcessoJudicialTestes.Comando(n, numero, "Extrato")
        Return Janela(n, "/Consultas/AndamentoJudicial.aspx")
    End Function

    ''' <summary>Opens the pop-up whose window.open script the last answer wrote; n moves to it.</summary>
    Public Shared Function Janela(n As Navegador, caminho As String) As String
        ' Takes the first window.open('...') address in the last response and resolves it against
        ' the current address, so relative paths work. Without such a script, the empty match
        ' resolves to the current page and the path assertion fails.
        n.Abrir(New Uri(n.Endereco, Regex.Match(n.Pagina, "window\.open\('([^']+)'").Groups(1).Value).AbsoluteUri)
        Assert.EndsWith(caminho, n.Endereco.AbsolutePath)
        Return n.Pagina
    End Function

    ''' <summary>Fills the new phase form and clicks Incluir; e-mail "SIM" first picks the e-mail option, which shows the user's address.</summary>
    Public Shared Function Incluir(n As Navegador, andamento As String, Optional sms As String = "NÃO", Optional email As String = "NÃO",
                                    Optional data As String = "10/03/2025", Optional prazo As String = "5") As String
        ' Choosing SIM posts ddlEmail back first, so the page renders the e-mail address field,
        ' filled with the user's address, before ImageButton1. Incluir then posts it with the
        ' form.
        If email = "SIM" Then ProcessoJudicialTestes.Evento(n, "ddlEmail", "ddlEmail", "SIM")
        Return ProcessoJudicialTestes.Mensagem(n.ClicarImagem("ImageButton1", New Dictionary(Of String, String) From {
            {"txtAndamento", andamento}, {"txtPrazo", prazo}, {"txtDataCadastro", data}, {"ddlExpAviso", sms}, {"ddlEmail", email}}))
    End Function

    ''' <summary>The SMS files and mails sent about the process.</summary>
    Private Shared Function Alertas() As (Sms As String(), Emails As String())
        ' Reads every file in a folder and keeps those naming this process as "Processo Jud.
        ' N.<number>" at a line end. \r?\n accepts CRLF or LF, and the line end keeps a longer
        ' number with the same start from matching. A missing folder gives an empty array.
        Dim doProcesso = Function(pasta As String) If(Directory.Exists(pasta), Directory.GetFiles(pasta).Select(Function(f) File.ReadAllText(f)).
            Where(Function(t) Regex.IsMatch(t, "Processo Jud\. N\." & Processo.Value("Numero") & "\r?\n")).ToArray(), Array.Empty(Of String)())
        ' SMS files come from the SMS_PASTA folder. Mails come from the "new" subfolder of the
        ' CORREIO folder.
        Return (doProcesso(Environment.GetEnvironmentVariable("SMS_PASTA")), doProcesso(Path.Combine(Environment.GetEnvironmentVariable("CORREIO"), "new")))
    End Function

    <Fact>
    Public Sub IncluiAndamentoComAvisoPorSmsEEmail()
        Dim n = Navegador.ComoSupervisor()
        Assert.Contains(">" & Processo.Value("Assunto") & "<", AbrirFases(n))
        ' Snapshots taken before and after let Except isolate what this one inclusion produced.
        ' Assert.Single then requires exactly one SMS and one mail.
        Dim antes = Alertas()
        Dim andamento = Texto("contestação")
        Assert.Equal("Andamento incluso com Sucesso", Incluir(n, andamento, "SIM", "SIM", prazo:="10"))
        Dim linha = ProcessoJudicialTestes.Linha(n.Pagina, andamento.ToUpper())
        Assert.Contains(">10/03/2025<", linha)
        ' The deadline counts from today, not from the phase date. Prazo 10 gives
        ' Date.Today.AddDays(10), while the date column keeps 10/03/2025.
        Assert.Contains(">" & Date.Today.AddDays(10).ToString("dd/MM/yyyy") & "<", linha)
        Dim depois = Alertas()
        Dim sms = Assert.Single(depois.Sms.Except(antes.Sms))
        Assert.Contains("celular: 11999990001", sms)
        ' The SMS is scheduled at 07:00 on the deadline day, while its text states the deadline at
        ' 09:00 together with the process subject.
        Assert.Contains("agendamento: " & Date.Today.AddDays(10).ToString("dd/MM/yyyy") & " 07:00:00", sms)
        Assert.Contains("PRAZO: " & Date.Today.AddDays(10).ToString("dd/MM/yyyy") & " 09:00:00 ASSUNTO: " & Processo.Value("Assunto"), sms)
        Assert.Contains("To: supervisor@prefeitura.localhost", Assert.Single(depois.Emails.Except(antes.Emails)))
    End Sub

    <Fact>
    Public Sub AvisosSoQuandoEscolhidos()
        Dim n = Navegador.ComoSupervisor()
        AbrirFases(n)
        Dim antes = Alertas()
        ' Defaults leave both SMS and e-mail at "NÃO".
        Assert.Equal("Andamento incluso com Sucesso", Incluir(n, Texto("sem aviso")))
        ' E-mail chosen with the address erased: no mail either.
        ProcessoJudicialTestes.Evento(n, "ddlEmail", "ddlEmail", "SIM")
        ' The address field appears prefilled only after the ddlEmail postback. Posting txtEmail
        ' empty must still save the phase, but send nothing.
        Assert.Contains("value=""supervisor@prefeitura.localhost""", n.Pagina)
        Assert.Equal("Andamento incluso com Sucesso", ProcessoJudicialTestes.Mensagem(n.ClicarImagem("ImageButton1", New Dictionary(Of String, String) From {
            {"txtAndamento", Texto("sem endereço")}, {"txtPrazo", "3"}, {"txtDataCadastro", "11/03/2025"}, {"txtEmail", ""}})))
        Dim depois = Alertas()
        ' Only counts are compared, so neither inclusion may add an SMS or a mail.
        Assert.Equal(antes.Sms.Length, depois.Sms.Length)
        Assert.Equal(antes.Emails.Length, depois.Emails.Length)
    End Sub

    <Fact>
    Public Sub IncluirExigeDataEOsCamposObrigatorios()
        Dim n = Navegador.ComoSupervisor()
        AbrirFases(n)
        Dim andamento = Texto("data errada")
        ' 31/02/2025 fails date validation, and the phase must not be listed.
        Assert.Equal("Favor preencha o campo Dt. Andamento corretamente.", Incluir(n, andamento, data:="31/02/2025"))
        Assert.Equal("", ProcessoJudicialTestes.Linha(n.Pagina, andamento))
        ' With all fields empty, the returned message is still the date one. The page is decoded
        ' because the required-field messages may carry accented letters as entities.
        Assert.Equal("Favor preencha o campo Dt. Andamento corretamente.", Incluir(n, "", data:="", prazo:=""))
        Dim pagina = WebUtility.HtmlDecode(n.Pagina)
        For Each obrigatorio In {"Informe o andamento.", "Informe o prazo em dias.", "Informe a data do andamento."}
            Assert.Contains(obrigatorio, pagina)
        Next
    End Sub

    <Fact>
    Public Sub AlteraAndamento()
        Dim n = Navegador.ComoSupervisor()
        AbrirFases(n)
        Dim andamento = Texto("audiência")
        Incluir(n, andamento)
        ' The edit page shows the text and the prazo of 5 that Incluir used by default.
        ProcessoJudicialTestes.Comando(n, andamento.ToUpper(), "Alterar")
        Assert.EndsWith("/Processos/AlterarFaseProcJudicial.aspx", n.Endereco.AbsolutePath)
        Assert.Contains(andamento.ToUpper(), WebUtility.HtmlDecode(n.Pagina))
        Assert.Contains("value=""5""", n.Pagina)
        Dim novo = Texto("audiência adiada")
        Assert.Equal("Andamento alterado com sucesso.", ProcessoJudicialTestes.Mensagem(n.ClicarImagem("ImageButton1", New Dictionary(Of String, String) From {
            {"txtAndamento", novo}, {"txtPrazo", "20"}})))
        n.ClicarImagem("ImageButton2")
        Assert.EndsWith("/Processos/FaseProcJudicial.aspx", n.Endereco.AbsolutePath)
        ' Prazo 20 recomputes the deadline as today plus 20 days, and the old text's row is gone,
        ' so the edit replaced the phase rather than adding one.
        Assert.Contains(">" & Date.Today.AddDays(20).ToString("dd/MM/yyyy") & "<", ProcessoJudicialTestes.Linha(n.Pagina, novo.ToUpper()))
        Assert.Equal("", ProcessoJudicialTestes.Linha(n.Pagina, andamento.ToUpper()))
    End Sub

    <Fact>
    Public Sub ExcluiAndamento()
        Dim n = Navegador.ComoSupervisor()
        AbrirFases(n)
        Dim andamento = Texto("despacho")
        Incluir(n, andamento)
        ' The delete link carries a confirm() dialog. Comando posts its target directly, so no
        ' dialog is involved.
        Assert.Contains("confirm('Tem certeza que deseja excluir o andamento ?')", WebUtility.HtmlDecode(ProcessoJudicialTestes.Linha(n.Pagina, andamento.ToUpper())))
        ProcessoJudicialTestes.Comando(n, andamento.ToUpper(), "Excluir")
        Assert.Equal("Andamento excluído com sucesso.", ProcessoJudicialTestes.Mensagem(n.Pagina))
        Assert.Equal("", ProcessoJudicialTestes.Linha(n.Pagina, andamento.ToUpper()))
    End Sub

    <Fact>
    Public Sub PopupIncluiEExcluiAndamento()
        Dim n = Navegador.ComoSupervisor()
        Dim d = Processo.Value
        ' The city halls 3, 17 and 46 open this pop-up from ProcJudicial; the supervisor's city hall opens it by its address.
        n.Abrir("Processos/FaseProcJudicial1.aspx?iduser=" & ProcessoJudicialTestes.Cifrar("1") & "&idprocesso=" & ProcessoJudicialTestes.Cifrar(d("ID")))
        ' Each header value is matched between ">" and "<", so it must be the whole text of an
        ' element.
        For Each valor In {d("Numero"), d("Requerente"), d("Requerido"), d("Orgao"), d("NumOrdem")}
            Assert.Contains(">" & valor & "<", n.Pagina)
        Next
        Dim andamento = Texto("pop-up")
        Assert.Equal("Andamento incluso com Sucesso", Incluir(n, andamento))
        Assert.Contains(">10/03/2025<", ProcessoJudicialTestes.Linha(n.Pagina, andamento.ToUpper()))
        ProcessoJudicialTestes.Comando(n, andamento.ToUpper(), "Excluir")
        Assert.Equal("Andamento excluído com sucesso.", ProcessoJudicialTestes.Mensagem(n.Pagina))
        Assert.Equal("", ProcessoJudicialTestes.Linha(n.Pagina, andamento.ToUpper()))
    End Sub

    <Fact>
    Public Sub ExtratoMostraDadosPartesAdvogadosEAndamentos()
        Dim n = Navegador.ComoSupervisor()
        Dim d = Processo.Value
        AbrirFases(n)
        Dim andamento = Texto("sentença")
        Incluir(n, andamento)
        Dim extrato = WebUtility.HtmlDecode(AbrirExtrato(n, d("Numero")))
        ' The year comes from the process data, while "2ª " before the court and the amount
        ' 1.500,50 are literal page formats. Each value is checked with a leading ">", so it must
        ' start an element's text.
        For Each valor In {d("Numero"), d("NossoNumero"), "15/03/" & d("Ano"), d("Assunto"), d("Orgao"), "2ª " & d("Vara"), "1.500,50",
                           d("Requerente"), d("Requerido"), d("AdvRequerente"), d("AdvRequerido"), andamento.ToUpper(), "supervisor"}
            Assert.Contains(">" & valor, extrato)
        Next
        ' lblQtdade must hold a positive count with no leading zero.
        Assert.Matches("id=""lblQtdade"">[1-9]\d*<", extrato)
    End Sub

    <Fact>
    Public Sub LerPublicacaoDoExtratoEDosAndamentos()
        ' The publications tests link the imported publication of 01/03/2010 to their process.
        Dim d = PublicacaoTestes.Vinculada.Value
        Dim n = Navegador.ComoSupervisor()
        ' ler clicks the row dated 01/03/2010, follows the pop-up and checks the publication.
        ' Janela leaves n on LerPublicacao, so the second use starts again from ProcJudicial
        ' through AbrirFases.
        Dim ler = Sub()
                      ProcessoJudicialTestes.Comando(n, "01/03/2010", "Ler")
                      Dim texto = WebUtility.HtmlDecode(Janela(n, "/Consultas/LerPublicacao.aspx"))
                      Assert.Contains("Processo Judicial: " & d("Numero") & "<", texto)
                      Assert.Contains("Data da Publicação: 01/03/2010", texto)
                      Assert.Contains("Defiro o pedido de dilação de prazo", texto)
                  End Sub
        ' On the extract, the publication row must show the process number.
        Assert.Contains(">" & d("Numero") & "<", ProcessoJudicialTestes.Linha(AbrirExtrato(n, d("Numero")), "01/03/2010"))
        ler()
        AbrirFases(n, d("Numero"))
        ler()
    End Sub

    <Fact>
    Public Sub SemSessaoPedemNovoAcesso()
        ' A new Navegador has never logged in. Both pop-ups must ask for a new login before
        ' reading their placeholder IDs.
        Dim n As New Navegador
        For Each pagina In {"Processos/FaseProcJudicial1.aspx?iduser=x&idprocesso=y", "Consultas/AndamentoJudicial.aspx?idprocesso=y"}
            Assert.Contains("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE", n.Abrir(pagina))
        Next
    End Sub

    ''' <summary>The process names its administrative process as typed, unpadded; ProcAdmin stores that one zero-padded. The extract's link opens it.</summary>
    <Fact>
    Public Sub ExtratoAbreOProcessoAdministrativoDeNumeroSemZeros()
        Dim n = Navegador.ComoSupervisor()
        ' A four-digit number from 1000 to 9999 is typed unpadded into both processes.
        Dim numero = New Random().Next(1000, 10000).ToString()
        ProcessoAdministrativoTestes.CriarProcesso(n, numero:=numero)
        Dim d = ProcessoJudicialTestes.CriarProcesso(n, numero)
        AbrirExtrato(n, d("Numero"))
        ' Label1 is posted as the event target on the extract. Its answer holds the window.open
        ' script for AndamentoAdmin, which must show the number with a leading zero.
        n.Postar("Label1")
        Assert.Contains("0" & numero, Janela(n, "/Consultas/AndamentoAdmin.aspx"))
    End Sub

End Class
