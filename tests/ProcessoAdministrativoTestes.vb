Imports System.IO
Imports System.Threading

''' <summary>
''' Administrative processes from the Processos menu: ProcAdmin, AlterarProcAdmin, RemessaProcAdmin,
''' Consultas/AndamentoAdmin, AuditoriaProcAdmin / DetalhesAuditoriaProcAdmin and ArquivoDaImagemA.
''' </summary>
Public Class ProcessoAdministrativoTestes

    ''' <summary>
    ''' Starts at a random number from 100000 to 799999 and grows through Interlocked.Increment, so
    ''' concurrent callers in one run never get the same number. The random start makes reuse of
    ''' numbers saved by earlier runs unlikely.
    ''' </summary>
    Private Shared ultimoNumero As Integer = New Random().Next(100000, 800000)

    ''' <summary>
    ''' Unlike the party tests' helper, only the GUID suffix is uppercased here; callers pass
    ''' uppercase prefixes.
    ''' </summary>
    Private Shared Function Unico(prefixo As String) As String
        Return prefixo & " " & Guid.NewGuid().ToString("N").Substring(0, 8).ToUpper()
    End Function

    Private Shared Function NovaParte(n As Navegador) As String
        Dim nome = Unico("PARTE ADM")
        n.Abrir("Cadastros.aspx")
        n.ClicarImagem("btnPartes")
        n.ClicarImagem("ImageButton1", New Dictionary(Of String, String) From {{"txtNome", nome}, {"txtCPF", "123.456.789-00"}, {"txtCidade", "Campinas"}, {"ddlEstado", "SP"}})
        Return nome
    End Function

    ''' <summary>Opens ProcAdmin from the Processos menu.</summary>
    Private Shared Function AbrirProcessos(n As Navegador) As String
        n.Abrir("Processos.aspx")
        Return n.ClicarImagem("btnAdmin")
    End Function

    ''' <summary>Picks the party (searched by name) into the interested parties of the form shown.</summary>
    Private Shared Sub AdicionarInteressado(n As Navegador, nome As String)
        ' Searches with the full name and then picks that same name, so the name must match a
        ' listed option exactly.
        n.Postar("Linkbutton10", New Dictionary(Of String, String) From {{"txtPartePesquisada", nome}})
        n.Postar("lstPesquisados", New Dictionary(Of String, String) From {{"lstPesquisados", nome}})
    End Sub

    ''' <summary>
    ''' Registers a process from ProcAdmin as the user n (a new party and a new subject, an attached
    ''' file; an apenso when the principal's number is given) and leaves ProcAdmin showing it.
    ''' </summary>
    Public Shared Function CriarProcesso(n As Navegador, Optional obs As String = "PROCESSO DE TESTE", Optional data As String = "10/03/2025",
                                         Optional classificacao As String = "ADMINISTRATIVO", Optional principal As String = "",
                                         Optional numero As String = Nothing) As (Numero As String, Parte As String, Assunto As String)
        ' A given number is kept as is; Nothing takes the next counter value.
        numero = If(numero, Interlocked.Increment(ultimoNumero).ToString())
        Dim parte = NovaParte(n)
        Dim assunto = Unico("ASSUNTO")
        ' The party and subject are registered first because the process form can only pick
        ' existing ones through its searches.
        n.Abrir("Cadastros.aspx")
        n.ClicarImagem("btnAssuntos")
        n.ClicarImagem("ImageButton1", New Dictionary(Of String, String) From {{"txtAssunto", assunto}})
        AbrirProcessos(n)
        AdicionarInteressado(n, parte)
        n.Postar("Linkbutton12", New Dictionary(Of String, String) From {{"txtAssuntoPesquisado", assunto}})
        n.Postar("lstAssuntos", New Dictionary(Of String, String) From {{"lstAssuntos", assunto}})
        ' The apenso choice is posted before the upload, so the form is already in apenso mode
        ' when the fields are sent.
        If principal <> "" Then n.Postar("rbtApenso", New Dictionary(Of String, String) From {{"Tipo", "rbtApenso"}})
        ' The upload is sent as a postback of Linkbutton3 and attaches the file to the form before
        ' the final click.
        n.EnviarArquivo("txtImagem", "anexo" & numero & ".txt", Text.Encoding.UTF8.GetBytes("ANEXO " & numero),
                        New Dictionary(Of String, String) From {{"__EVENTTARGET", "Linkbutton3"}, {"__EVENTARGUMENT", ""}})
        Dim campos As New Dictionary(Of String, String) From {{"txtNumProcesso", numero}, {"txtData", data}, {"txtQtdeVol", "1"},
            {"ddlClassific", classificacao}, {"ddlTemAnexo", "SIM"}, {"txtObs", obs}}
        ' The principal's year is taken from the date as characters 7 to 10, e.g. "10/03/2025"
        ' gives "2025", so the date must be dd/MM/yyyy.
        If principal <> "" Then campos("txtNumProcPrincipal") = principal : campos("txtAnoPP") = data.Substring(6)
        ' Asserting here makes any test fail at creation when the inclusion is refused.
        Assert.Contains("Processo incluído com sucesso.", n.ClicarImagem("ImageButton1", campos))
        Return (numero, parte, assunto)
    End Function

    ''' <summary>Grid row (tr) that shows the text in a cell.</summary>
    Public Shared Function Linha(pagina As String, texto As String) As String
        ' Matches only a cell whose whole text is the given text, escaped, so names holding dots,
        ' such as "anexo123.txt", match literally. Returns "" when no row has it.
        Return Regex.Match(pagina, "<tr[^>]*>(?:(?!</tr>).)*<td>" & Regex.Escape(texto) & "</td>(?:(?!</tr>).)*</tr>", RegexOptions.Singleline).Value
    End Function

    ''' <summary>Clicks the command link (Despachar, Alterar, Andamento, Auditoria...) of the row that shows the text.</summary>
    Public Shared Function Comando(n As Navegador, texto As String, link As String) As String
        Return n.Comando(Linha(n.Pagina, texto), link)
    End Function

    ''' <summary>Opens the pop-up whose window.open script the last answer wrote.</summary>
    Private Shared Function AbrirJanela(n As Navegador) As String
        ' Takes the first window.open in the page and resolves it against the current address. For
        ' example, "../Consultas/X.aspx" from /Processos/ becomes /Consultas/X.aspx.
        Dim url = Regex.Match(n.Pagina, "window\.open\('([^']+)'").Groups(1).Value
        Return n.Abrir(New Uri(n.Endereco, url).ToString())
    End Function

    Public Shared Function Pesquisar(n As Navegador, numero As String) As String
        Return n.Postar("lkbPesquisar", New Dictionary(Of String, String) From {{"txtPesquisa", numero}})
    End Function

    ''' <summary>
    ''' Needs the process row on the current page; returns the AndamentoAdmin page.
    ''' </summary>
    Private Shared Function Extrato(n As Navegador, numero As String) As String
        Comando(n, numero, "Andamento")
        Return AbrirJanela(n)
    End Function

    Public Shared Function Despachar(n As Navegador, numero As String, sms As String, email As String) As String
        Comando(n, numero, "Despachar")
        Assert.EndsWith("/Processos/RemessaProcAdmin.aspx", n.Endereco.AbsolutePath)
        ' Choosing the user and posting ddlEmail sets the e-mail option in its own postback. The
        ' send then repeats the user and adds the providence, a deadline of 5 days and the SMS
        ' option.
        n.Postar("ddlEmail", New Dictionary(Of String, String) From {{"ddlUsuarios", "USUÁRIO NÍVEL 2"}, {"ddlEmail", email}})
        Return n.ClicarImagem("btnEnviar", New Dictionary(Of String, String) From {
            {"ddlUsuarios", "USUÁRIO NÍVEL 2"}, {"ddlProvidencia", "PARA PARECER"}, {"txtPrazo", "5"}, {"ddlExpAviso", sms}})
    End Function

    ''' <summary>The SMS files and mails that name the process.</summary>
    Private Shared Function Alertas(numero As String) As String
        Dim textos As New List(Of String)
        ' Reads every file in the SMS folder and in the "new" folder of the mail directory; a
        ' folder that does not exist is skipped. CORREIO must be set, because Path.Combine throws
        ' on Nothing.
        For Each pasta In {Environment.GetEnvironmentVariable("SMS_PASTA"), Path.Combine(Environment.GetEnvironmentVariable("CORREIO"), "new")}
            If Directory.Exists(pasta) Then textos.AddRange(Directory.GetFiles(pasta).Select(Function(f) File.ReadAllText(f)))
        Next
        ' Returns "" when no alert names the process.
        Return String.Join(vbLf, textos.Where(Function(t) t.Contains("Processo N." & numero)))
    End Function

    <Fact>
    Public Sub RegistraComInteressadoAssuntoEAnexo()
        Dim n = Navegador.ComoSupervisor()
        Dim p = CriarProcesso(n)
        Dim linhaProcesso = Linha(n.Pagina, p.Numero)
        ' A process created without the apenso option is listed as PRINCIPAL.
        Assert.Contains("<td>PRINCIPAL</td>", linhaProcesso)
        Assert.Contains("<td>" & p.Assunto & "</td>", linhaProcesso)
        Assert.Contains("<td>supervisor</td>", linhaProcesso)
        ' The upload is stored under the site's Processos/ImagensA folder with its original name
        ' and content.
        Assert.Equal("ANEXO " & p.Numero, File.ReadAllText(Path.Combine(Environment.GetEnvironmentVariable("SITE_PASTA"), "Processos", "ImagensA", "anexo" & p.Numero & ".txt")))
    End Sub

    <Fact>
    Public Sub PesquisaPorCadaCriterio()
        Dim n = Navegador.ComoSupervisor()
        Dim obs = Unico("OBSERVACAO")
        ' The 1999 date and the AMBIENTAL classification differ from the defaults other tests use,
        ' so the year and classification searches can narrow down to this process.
        Dim p = CriarProcesso(n, obs, "10/03/1999", "AMBIENTAL")
        ' Each tuple gives the search field, the link that posts it and the value. Values passed
        ' in lower case show that these searches ignore case.
        For Each criterio In {("txtPesquisa", "lkbPesquisar", p.Numero), ("txtAnoPesquisa", "Linkbutton6", "1999"),
                              ("txtInteressadoPesquisa", "Linkbutton7", p.Parte.ToLower()), ("txtAssuntoPesquisa", "Linkbutton8", p.Assunto),
                              ("txtObservacaoPesquisa", "Linkbutton9", obs.ToLower()), ("ddlPesquisaClassif", "LinkButton11", "AMBIENTAL")}
            Dim pagina = n.Postar(criterio.Item2, New Dictionary(Of String, String) From {{criterio.Item1, criterio.Item3}})
            ' A single Despachar link means the search listed exactly one process.
            Assert.Equal(1, Regex.Matches(pagina, ">Despachar<").Count)
            Assert.Contains("<td>" & p.Numero & "</td>", pagina)
        Next
    End Sub

    <Fact>
    Public Sub AlteraComInteressadosAssessorEAnexos()
        Dim n = Navegador.ComoSupervisor()
        ' A level-2 user marked as assessor; the edit form then offers that user in ddlUsuario.
        Dim assessor = "assessor" & Guid.NewGuid().ToString("N").Substring(0, 6)
        n.Abrir("Cadastros.aspx")
        n.ClicarImagem("btnUsuarios")
        n.ClicarImagem("ImageButton1", New Dictionary(Of String, String) From {
            {"txtNome", "ASSESSOR " & assessor}, {"txtCargo", "ASSESSOR"}, {"txtRG", "1234567"}, {"txtEndereco", "RUA A"}, {"txtNum", "10"},
            {"txtCEP", "01000-000"}, {"txtBairro", "CENTRO"}, {"txtCidade", "SAO PAULO"}, {"ddlEstado", "SP"}, {"txtCelular", "11-91234-5678"},
            {"txtEmail1", assessor & "@prefeitura.localhost"}, {"ddlPerfil", "Nível 2"}, {"ddlAcessor", "SIM"}, {"txtOAB", "123456"}, {"txtLogin", assessor}, {"txtSenha", "senha1234"}})
        Dim segunda = NovaParte(n)
        Dim p = CriarProcesso(n)
        Comando(n, p.Numero, "Alterar")
        Assert.EndsWith("/Processos/AlterarProcAdmin.aspx", n.Endereco.AbsolutePath)
        Assert.Contains("value=""" & p.Numero & """", n.Pagina)
        Assert.Contains(">" & p.Parte & "</option>", n.Pagina)
        Assert.Contains(">anexo" & p.Numero & ".txt</option>", n.Pagina)
        AdicionarInteressado(n, segunda)
        n.EnviarArquivo("txtImagem", "outro" & p.Numero & ".txt", Text.Encoding.UTF8.GetBytes("OUTRO"),
                        New Dictionary(Of String, String) From {{"__EVENTTARGET", "Linkbutton3"}, {"__EVENTARGUMENT", ""}})
        ' An .aspx upload is refused, and the extract below confirms it was never attached.
        Assert.Contains("Tipo de arquivo não permitido.", n.EnviarArquivo("txtImagem", "pagina" & p.Numero & ".aspx", Text.Encoding.UTF8.GetBytes("<%@ Page %>"),
                        New Dictionary(Of String, String) From {{"__EVENTTARGET", "Linkbutton3"}, {"__EVENTARGUMENT", ""}}))
        Assert.Contains("Processo alterado com sucesso.", n.ClicarImagem("ImageButton1", New Dictionary(Of String, String) From {
            {"ddlUsuario", assessor}, {"txtObs", "alterado"}}))
        ' Goes back to the list and searches, since Extrato needs the process row on the page.
        n.ClicarImagem("ImageButton2")
        Pesquisar(n, p.Numero)
        Dim pagina = Extrato(n, p.Numero)
        Assert.Contains("<td>" & p.Parte & "</td>", pagina)
        Assert.Contains("<td>" & segunda & "</td>", pagina)
        Assert.Contains("<td>anexo" & p.Numero & ".txt</td>", pagina)
        Assert.Contains("<td>outro" & p.Numero & ".txt</td>", pagina)
        Assert.DoesNotContain("pagina" & p.Numero & ".aspx", pagina)
        Assert.Contains("id=""lblAssessorResp"">" & assessor & "<", pagina)
        Assert.Contains("id=""lblObs"">ALTERADO<", pagina)
    End Sub

    ''' <summary>Sair (Acesso.aspx) ends the login; the form still open in the browser then changes nothing.</summary>
    <Fact>
    Public Sub DepoisDeSairOFormularioAbertoNaoAltera()
        Dim n = Navegador.ComoSupervisor()
        Dim p = CriarProcesso(n)
        Comando(n, p.Numero, "Alterar")
        ' Keeps the edit form's page and address so the form can be resent after logging out.
        Dim formulario = (n.Pagina, n.Endereco)
        n.Abrir("Acesso.aspx")
        n.Pagina = formulario.Pagina
        n.Endereco = formulario.Endereco
        ' Posting the old form after logout gets only the expired-session message, and the new
        ' login below shows the observation unchanged.
        Assert.Contains("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE", n.ClicarImagem("ImageButton1", New Dictionary(Of String, String) From {{"txtObs", "alterado"}}))
        n = Navegador.ComoSupervisor()
        AbrirProcessos(n)
        Pesquisar(n, p.Numero)
        Assert.Contains("id=""lblObs"">PROCESSO DE TESTE<", Extrato(n, p.Numero))
    End Sub

    <Fact>
    Public Sub ExtratoMostraProcessoEAbreOAnexo()
        Dim n = Navegador.ComoSupervisor()
        Dim p = CriarProcesso(n)
        Dim pagina = Extrato(n, p.Numero)
        Assert.EndsWith("/Consultas/AndamentoAdmin.aspx", n.Endereco.AbsolutePath)
        Assert.Contains("id=""lblNumero"">" & p.Numero & "<", pagina)
        Assert.Contains("id=""lblData"">10/03/2025<", pagina)
        Assert.Contains("id=""lblAssunto"">" & p.Assunto & "<", pagina)
        Assert.Contains("id=""lblUsuarioCad"">supervisor<", pagina)
        ' The process is with its creator until it is dispatched; after a dispatch this label
        ' shows the recipient.
        Assert.Contains("id=""lblCartorio"">supervisor<", pagina)
        Assert.Contains("<td>" & p.Parte & "</td>", pagina)
        ' Counts dispatches: none yet here, and 1 after a single dispatch.
        Assert.Contains("id=""lblQtdade"">0<", pagina)
        Comando(n, "anexo" & p.Numero & ".txt", "Abrir")
        ' Abrir answers with a window.open to the stored file, whose raw content is what
        ' AbrirJanela returns.
        Assert.Equal("ANEXO " & p.Numero, AbrirJanela(n))
    End Sub

    <Fact>
    Public Sub AuditoriaListaAcoesEAbreODetalhe()
        Dim n = Navegador.ComoSupervisor()
        Dim p = CriarProcesso(n)
        Comando(n, p.Numero, "Auditoria")
        Assert.EndsWith("/Processos/AuditoriaProcAdmin.aspx", n.Endereco.AbsolutePath)
        ' The audit action text embeds the process number after "N° ".
        Dim acao = "USUÁRIO INCLUIU PROCESSO ADMIN. N° " & p.Numero
        Comando(n, acao, "Detalhes")
        Assert.EndsWith("/Processos/DetalhesAuditoriaProcAdmin.aspx", n.Endereco.AbsolutePath)
        Assert.Contains("id=""lblProcessoNumero"">" & p.Numero & "<", n.Pagina)
        Assert.Contains("<td>" & acao & "</td>", n.Pagina)
        Assert.Contains("<td>SUPERVISOR DO SISTEMA</td>", n.Pagina)
        Assert.Contains("<td>" & p.Parte & "</td>", n.Pagina)
        ' ImageButton2 returns from the detail to the audit list.
        n.ClicarImagem("ImageButton2")
        Assert.EndsWith("/Processos/AuditoriaProcAdmin.aspx", n.Endereco.AbsolutePath)
    End Sub

    <Fact>
    Public Sub DespachaComAlertasEODestinatarioPassaATerOProcesso()
        Dim n = Navegador.ComoSupervisor()
        Dim p = CriarProcesso(n)
        Assert.Contains("Despacho efetuado com sucesso.", Despachar(n, p.Numero, "SIM", "SIM"))
        Dim alerta = Alertas(p.Numero)
        ' The alerts go to the phone and mail of the user the process was dispatched to.
        Assert.Contains("celular: 11999990002", alerta)
        Assert.Contains("To: usuario@prefeitura.localhost", alerta)
        n.ClicarImagem("ImageButton2")
        Pesquisar(n, p.Numero)
        Assert.Contains("<td>usuario</td>", Linha(n.Pagina, p.Numero))
        ' The recipient now holds the process, so the supervisor can no longer dispatch it.
        Assert.Contains("Este processo está com o usuário: usuario ou aguardando o seu recebimento.", Comando(n, p.Numero, "Despachar"))
        Dim pagina = Extrato(n, p.Numero)
        Assert.Contains("id=""lblCartorio"">usuario<", pagina)
        ' Shows the dispatch row: sender, recipient, providence, 5 days and a due date 5 days
        ' after today. The escaped slashes in the format string force "/" whatever the culture.
        Assert.Matches("<td>supervisor</td>\s*<td>usuario</td>\s*<td>PARA PARECER</td>\s*<td>5</td>\s*<td>" & Date.Today.AddDays(5).ToString("dd\/MM\/yyyy") & "</td>\s*<td>NÃO</td>", pagina)
        Assert.Contains("id=""lblQtdade"">1<", pagina)
    End Sub

    <Fact>
    Public Sub AlertasSoQuandoEscolhidosEProvidenciaObrigatoria()
        Dim n = Navegador.ComoSupervisor()
        Dim p = CriarProcesso(n)
        Comando(n, p.Numero, "Despachar")
        ' A dispatch without a providence is refused.
        Assert.Contains("Favor selecione a providência.", n.ClicarImagem("btnEnviar", New Dictionary(Of String, String) From {{"txtPrazo", "5"}}))
        n.ClicarImagem("ImageButton2")
        Pesquisar(n, p.Numero)
        Assert.Contains("Despacho efetuado com sucesso.", Despachar(n, p.Numero, "NÃO", "NÃO"))
        ' With both alerts set to NÃO, no SMS file or mail names the process.
        Assert.Equal("", Alertas(p.Numero))
    End Sub

    <Fact>
    Public Sub InclusaoRecusaCamposFaltandoNumeroInvalidoERepetido()
        Dim n = Navegador.ComoSupervisor()
        Dim p = CriarProcesso(n)
        Dim parte = NovaParte(n)
        AbrirProcessos(n)
        Dim campos As New Dictionary(Of String, String) From {{"txtNumProcesso", p.Numero}, {"txtData", "11/04/2025"}}
        ' The number already exists, but the missing interested party, subject, date and
        ' numeric-number messages come first. The duplicate is only reported once all of these
        ' pass.
        Assert.Contains("Favor adicione o(s) Interessado(s)", n.ClicarImagem("ImageButton1", campos))
        AdicionarInteressado(n, parte)
        Assert.Contains("Favor informe o Assunto corretamente.", n.ClicarImagem("ImageButton1", campos))
        n.Postar("Linkbutton12", New Dictionary(Of String, String) From {{"txtAssuntoPesquisado", p.Assunto}})
        n.Postar("lstAssuntos", New Dictionary(Of String, String) From {{"lstAssuntos", p.Assunto}})
        Assert.Contains("Favor informe a Data corretamente.", n.ClicarImagem("ImageButton1", New Dictionary(Of String, String) From {{"txtNumProcesso", p.Numero}, {"txtData", "31/02/2025"}}))
        ' "12A" is refused as not numeric.
        Assert.Contains("Favor informe só números no campo Número Processo.", n.ClicarImagem("ImageButton1", New Dictionary(Of String, String) From {{"txtNumProcesso", "12A"}, {"txtData", "11/04/2025"}}))
        n.Postar("rbtApenso", New Dictionary(Of String, String) From {{"Tipo", "rbtApenso"}})
        ' In apenso mode the principal's number and year are required.
        Assert.Contains("Favor informe os dados do Processo Principal (Número e Ano).", n.ClicarImagem("ImageButton1", campos))
        n.Postar("rbtPrincipal", New Dictionary(Of String, String) From {{"Tipo", "rbtPrincipal"}})
        ' With every field valid, the existing number is refused.
        Assert.Contains("ERRO: O Processo já está incluso", n.ClicarImagem("ImageButton1", campos))
        Assert.Contains("Favor preencha o campo Número.", Pesquisar(n, ""))
        Assert.Contains("Favor digite a classificação.", n.Postar("LinkButton11", New Dictionary(Of String, String) From {{"ddlPesquisaClassif", ""}}))
    End Sub

    <Fact>
    Public Sub AlteracaoRecusaDataENumeroInvalidos()
        Dim n = Navegador.ComoSupervisor()
        Dim p = CriarProcesso(n)
        Comando(n, p.Numero, "Alterar")
        ' The edit page's numeric message says "somente" where the inclusion page says "só".
        Assert.Contains("Favor informe a Data corretamente.", n.ClicarImagem("ImageButton1", New Dictionary(Of String, String) From {{"txtData", "99/99/2025"}}))
        Assert.Contains("Favor informe somente números no campo Número Processo.", n.ClicarImagem("ImageButton1", New Dictionary(Of String, String) From {{"txtNumProcesso", "ABC"}, {"txtData", "10/03/2025"}}))
    End Sub

    <Fact>
    Public Sub SoQuemTemOProcessoDespachaEApensoNaoSeDespacha()
        ' A browser that never logged in only gets the expired-session page.
        Assert.Contains("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE", New Navegador().Abrir("Processos/ProcAdmin.aspx"))
        Dim n = Navegador.ComoSupervisor()
        Dim principal = CriarProcesso(n)
        ' A level-2 user can find the supervisor's process but cannot dispatch it.
        Dim outro = Navegador.ComoNivel2()
        AbrirProcessos(outro)
        Pesquisar(outro, principal.Numero)
        Assert.Contains("Este processo está com o usuário: supervisor ou aguardando o seu recebimento.", Comando(outro, principal.Numero, "Despachar"))
        ' The default date gives the principal's year as 2025, the same as the principal's own
        ' date.
        Dim apenso = CriarProcesso(n, principal:=principal.Numero)
        Assert.Contains("<td>APENSO</td>", Linha(n.Pagina, apenso.Numero))
        Assert.Contains("ATENÇÃO: Não é possível despachar o Processo Apenso, despache o Principal.", Comando(n, apenso.Numero, "Despachar"))
        Pesquisar(n, principal.Numero)
        Assert.Contains("<td>" & apenso.Numero & "</td>", Extrato(n, principal.Numero))
    End Sub

    ''' <summary>ProcAdmin takes numbers of up to 20 digits; the extract of one past Integer's range lists its apenso, and the apenso's names it.</summary>
    <Fact>
    Public Sub ExtratoDeNumeroLongoMostraApensoEPrincipal()
        Dim n = Navegador.ComoSupervisor()
        ' For example, a counter of 123457 gives "30000123457". Its 11 digits exceed
        ' Integer.MaxValue, 2147483647.
        Dim principal = CriarProcesso(n, numero:="30000" & Interlocked.Increment(ultimoNumero))
        Dim apenso = CriarProcesso(n, principal:=principal.Numero)
        Pesquisar(n, principal.Numero)
        Assert.Contains("<td>" & apenso.Numero & "</td>", Extrato(n, principal.Numero))
        AbrirProcessos(n)
        Pesquisar(n, apenso.Numero)
        ' The apenso's extract shows the principal's long number in full.
        Assert.Contains("id=""lblNumeroP"">" & principal.Numero & "<", Extrato(n, apenso.Numero))
    End Sub

End Class
