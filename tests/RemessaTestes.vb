''' <summary>
''' Remittances and deadline requests from the Remessas menu: EnviarProc, EnviarProc1, EnviarProcEmLote,
''' ReceberProc, SolicitarPrazo, ConsultaSolicitacao and AutorizarSolicitacao.
''' </summary>
Public Class RemessaTestes

    ''' <summary>Grid row (tr) that shows the text in a cell; "" when there is none.</summary>
    Private Shared Function Linha(pagina As String, texto As String) As String
        ' The tempered pattern "(?:(?!</tr>).)*" keeps the match inside one row. The text must
        ' fill a whole cell written as a bare "<td>" without attributes, and it is regex-escaped.
        ' When nothing matches, Match.Value gives "", which the tests compare against.
        Return Regex.Match(pagina, "<tr[^>]*>(?:(?!</tr>).)*<td>" & Regex.Escape(texto) & "</td>(?:(?!</tr>).)*</tr>", RegexOptions.Singleline).Value
    End Function

    ''' <summary>Clicks the command link (Despachar, Solicitar prazo, Abrir...) of the row that shows the text.</summary>
    Private Shared Function Comando(n As Navegador, texto As String, link As String) As String
        ' The row's markup and the link's text are handed to Navegador.Comando together.
        Return n.Comando(Linha(n.Pagina, texto), link)
    End Function

    ''' <summary>The checked boxes of the rows that show the numbers.</summary>
    Private Shared Function Marcar(n As Navegador, ParamArray numeros() As String) As Dictionary(Of String, String)
        Dim campos As New Dictionary(Of String, String)
        For Each numero In numeros
            ' The checkbox is found by its name ending in "ckItem" within the row, and "on" is the
            ' value a browser posts for a checked box that has no value attribute. A number with
            ' no row adds an entry whose key is "".
            campos(Regex.Match(Linha(n.Pagina, numero), "name=""([^""]+ckItem)""").Groups(1).Value) = "on"
        Next
        Return campos
    End Function

    Private Shared Function Dia(dias As Integer) As String
        ' The "\/" escapes keep literal slashes, giving the same text the grids show for
        ' deadlines.
        Return Date.Today.AddDays(dias).ToString("dd\/MM\/yyyy")
    End Function

    ''' <summary>Dispatches the process from EnviarProc (opened from the Remessas menu) to the Nível 2 user.</summary>
    Private Shared Function Despachar(n As Navegador, numero As String, Optional prazo As String = "5") As String
        n.Abrir("Remessas.aspx")
        n.ClicarImagem("btnEnviar")
        Comando(n, numero, "Despachar")
        ' The test confirms it landed on the dispatch form before posting, so a refused dispatch
        ' fails here and not with a later, less clear error.
        Assert.EndsWith("/Processos/RemessaProcAdmin.aspx", n.Endereco.AbsolutePath)
        ' The default prazo of "5" is why the later tests expect a deadline of Dia(5).
        Return n.ClicarImagem("btnEnviar", New Dictionary(Of String, String) From {
            {"ddlUsuarios", "USUÁRIO NÍVEL 2"}, {"ddlProvidencia", "PARA PARECER"}, {"txtPrazo", prazo}})
    End Function

    ''' <summary>Receives the checked rows in ReceberProc (opened from the Remessas menu).</summary>
    Private Shared Function Receber(n As Navegador, numero As String, Optional modo As String = "PROCESSO ADMINISTRATIVO") As String
        n.Abrir("Remessas.aspx")
        n.ClicarImagem("btnReceber")
        ' ReceberProc lists administrative processes by default. Any other kind is selected by
        ' posting ddlProcessos first, because Marcar reads the checkbox from the page currently
        ' loaded.
        If modo <> "PROCESSO ADMINISTRATIVO" Then n.Postar("ddlProcessos", New Dictionary(Of String, String) From {{"ddlProcessos", modo}})
        Return n.ClicarImagem("Imagebutton1", Marcar(n, numero))
    End Function

    <Fact>
    Public Sub EnviaProcessoEODestinatarioRecebe()
        Dim n = Navegador.ComoSupervisor()
        Dim p = ProcessoAdministrativoTestes.CriarProcesso(n)
        Assert.Contains("Despacho efetuado com sucesso.", Despachar(n, p.Numero))
        Dim u = Navegador.ComoNivel2()
        u.Abrir("Remessas.aspx")
        u.ClicarImagem("btnReceber")
        ' Before receiving, the row shows the sender, the providence and the deadline of today
        ' plus five days.
        Assert.Matches("<td>supervisor</td>\s*<td>PARA PARECER</td>\s*<td>" & Dia(5) & "</td>", Linha(u.Pagina, p.Numero))
        Assert.Contains("Processo(s) recebido(s) com sucesso.", Receber(u, p.Numero))
        ' The page returned by Receber no longer lists the process, and it then appears in the
        ' user's own sending list.
        Assert.Equal("", Linha(u.Pagina, p.Numero))
        u.Abrir("Remessas/EnviarProc.aspx?lk=2")
        Assert.NotEqual("", Linha(u.Pagina, p.Numero))
    End Sub

    <Fact>
    Public Sub EnviaCorrespondenciaEODestinatarioRecebe()
        Dim n = Navegador.ComoSupervisor()
        ' A random number lets the correspondence's row be found by an exact cell.
        Dim numero = New Random().Next(100000, 999999).ToString()
        CorrespondenciaTestes.Incluir(n, CorrespondenciaTestes.AbrirComRemetente(n), "OFICIO", "NÃO", numero)
        n.Abrir("Remessas/EnviarProc.aspx?lk=2")
        ' The sending list shows administrative processes until ddlProcessos is switched to
        ' correspondences.
        n.Postar("ddlProcessos", New Dictionary(Of String, String) From {{"ddlProcessos", "CORRESPONDÊNCIAS"}})
        Comando(n, numero, "Despachar")
        Assert.EndsWith("/Processos/RemessaCorresp.aspx", n.Endereco.AbsolutePath)
        ' The success text is matched exactly as the page writes it.
        Assert.Contains("Despacho efetuada com sucesso.", n.ClicarImagem("ImageButton1", New Dictionary(Of String, String) From {
            {"ddlUsuarios", "USUÁRIO NÍVEL 2"}, {"ddlProvidencia", "PARA PARECER"}, {"txtPrazo", "5"}}))
        Dim u = Navegador.ComoNivel2()
        Assert.Contains("Correspondência(s) recebida(s) com sucesso.", Receber(u, numero, "CORRESPONDÊNCIAS"))
        u.Abrir("Remessas/EnviarProc.aspx?lk=2")
        u.Postar("ddlProcessos", New Dictionary(Of String, String) From {{"ddlProcessos", "CORRESPONDÊNCIAS"}})
        Assert.Contains("<td>OFICIO</td>", Linha(u.Pagina, numero))
    End Sub

    <Fact>
    Public Sub EnviaPeloMeusProcessosEVolta()
        Dim n = Navegador.ComoSupervisor()
        Dim p = ProcessoAdministrativoTestes.CriarProcesso(n)
        n.Abrir("Remessas/EnviarProc1.aspx")
        Comando(n, p.Numero, "Despachar")
        Assert.Contains("Despacho efetuado com sucesso.", n.ClicarImagem("btnEnviar", New Dictionary(Of String, String) From {
            {"ddlUsuarios", "USUÁRIO NÍVEL 2"}, {"ddlProvidencia", "PARA PARECER"}, {"txtPrazo", "5"}}))
        ' ImageButton2 leads back to EnviarProc1, where the dispatched process must no longer be
        ' listed.
        n.ClicarImagem("ImageButton2")
        Assert.EndsWith("/Remessas/EnviarProc1.aspx", n.Endereco.AbsolutePath)
        Assert.Equal("", Linha(n.Pagina, p.Numero))
    End Sub

    <Fact>
    Public Sub EnviaEmLote()
        Dim n = Navegador.ComoSupervisor()
        Dim a = ProcessoAdministrativoTestes.CriarProcesso(n)
        Dim b = ProcessoAdministrativoTestes.CriarProcesso(n)
        n.Abrir("Remessas.aspx")
        n.ClicarImagem("btnEnviarLote")
        Dim campos = Marcar(n, a.Numero, b.Numero)
        ' The batch form names its user list ddlUsuario1, unlike ddlUsuarios on the single
        ' dispatch form. A prazo of "3" must give both rows the deadline Dia(3).
        campos("ddlUsuario1") = "USUÁRIO NÍVEL 2" : campos("ddlProvidencia") = "PARA PARECER" : campos("txtPrazo") = "3"
        Assert.Contains("Despacho efetuado com sucesso.", n.ClicarImagem("btnEnviar", campos))
        Dim u = Navegador.ComoNivel2()
        u.Abrir("Remessas/ReceberProc.aspx?lk=2")
        Assert.Contains("<td>" & Dia(3) & "</td>", Linha(u.Pagina, a.Numero))
        Assert.Contains("<td>" & Dia(3) & "</td>", Linha(u.Pagina, b.Numero))
    End Sub

    <Fact>
    Public Sub EmLotePedeMarcadosProvidenciaEPrazoENaoEnviaApenso()
        Dim n = Navegador.ComoSupervisor()
        Dim a = ProcessoAdministrativoTestes.CriarProcesso(n)
        Dim apenso = ProcessoAdministrativoTestes.CriarProcesso(n, principal:=a.Numero)
        n.Abrir("Remessas/EnviarProcEmLote.aspx")
        ' Nothing is checked, so the first rule to fail is the missing selection, even though
        ' providence and prazo are filled.
        Assert.Contains("Favor marque os processos que deseja enviar.", n.ClicarImagem("btnEnviar", New Dictionary(Of String, String) From {{"ddlProvidencia", "PARA PARECER"}, {"txtPrazo", "3"}}))
        Dim campos = Marcar(n, apenso.Numero)
        ' The same fields are reused while one rule is broken at a time, in this order:
        ' providence, empty prazo, non-numeric prazo. A valid form is then refused only because
        ' the process is an apenso.
        campos("ddlProvidencia") = ""
        campos("txtPrazo") = "3"
        Assert.Contains("Favor selecione a providência.", n.ClicarImagem("btnEnviar", campos))
        campos("ddlProvidencia") = "PARA PARECER"
        campos("txtPrazo") = ""
        Assert.Contains("Favor informe o prazo.", n.ClicarImagem("btnEnviar", campos))
        campos("txtPrazo") = "três"
        Assert.Contains("Favor informe o prazo corretamente.", n.ClicarImagem("btnEnviar", campos))
        campos("txtPrazo") = "3"
        Assert.Contains("ATENÇÃO: Não foi possível despachar Processo(s) Apenso(s).", n.ClicarImagem("btnEnviar", campos))
        ' The refused apenso stays in the list.
        Assert.NotEqual("", Linha(n.Pagina, apenso.Numero))
    End Sub

    <Fact>
    Public Sub SoQuemTemPermissaoAgePorOutroUsuario()
        Dim n = Navegador.ComoSupervisor()
        Dim p = ProcessoAdministrativoTestes.CriarProcesso(n)
        Despachar(n, p.Numero)
        n.Abrir("Remessas/ReceberProc.aspx?lk=2")
        ' The supervisor's own receive list does not show a process dispatched to someone else.
        Assert.Equal("", Linha(n.Pagina, p.Numero))
        ' Choosing "usuario" in ddlUsuarios makes the supervisor act for that user, and receiving
        ' there moves the process into that user's sending list.
        n.Postar("ddlUsuarios", New Dictionary(Of String, String) From {{"ddlUsuarios", "usuario"}})
        Assert.Contains("Processo(s) recebido(s) com sucesso.", n.ClicarImagem("Imagebutton1", Marcar(n, p.Numero)))
        n.Abrir("Remessas/EnviarProc.aspx?lk=2")
        n.Postar("ddlUsuarios", New Dictionary(Of String, String) From {{"ddlUsuarios", "usuario"}})
        Assert.Contains("<td>usuario</td>", Linha(n.Pagina, p.Numero))
        Dim u = Navegador.ComoNivel2()
        ' The Nível 2 pages render no ddlUsuarios, and the process already received by the
        ' supervisor is gone from that user's queue.
        Assert.DoesNotContain("ddlUsuarios", u.Abrir("Remessas/ReceberProc.aspx?lk=2"))
        Assert.Equal("", Linha(u.Pagina, p.Numero))
        Assert.DoesNotContain("ddlUsuarios", u.Abrir("Remessas/EnviarProc.aspx?lk=2"))
        ' A new Navegador that never logged in gets the session-expired message instead of the
        ' list.
        Assert.Contains("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE", New Navegador().Abrir("Remessas/ReceberProc.aspx?lk=2"))
    End Sub

    <Fact>
    Public Sub ApensoEProcessoAguardandoRecebimentoNaoSeDespachamNemPedemPrazo()
        Dim n = Navegador.ComoSupervisor()
        Dim a = ProcessoAdministrativoTestes.CriarProcesso(n)
        Dim apenso = ProcessoAdministrativoTestes.CriarProcesso(n, principal:=a.Numero)
        n.Abrir("Remessas/EnviarProc.aspx?lk=2")
        ' Both commands are refused for the apenso before any postback changes its state.
        Assert.Contains("ATENÇÃO: Não é possível despachar o Processo Apenso, despache o Principal.", Comando(n, apenso.Numero, "Despachar"))
        Assert.Contains("ATENÇÃO: Não é possível solicitar mais prazo para o Processo Apenso, só para o Principal.", Comando(n, apenso.Numero, "Solicitar prazo"))
        Comando(n, a.Numero, "Solicitar prazo")
        ' A process that was never dispatched has no deadline to extend.
        Assert.Contains("Este processo não tem prazo a prorrogar.", n.Pagina)
        Despachar(n, a.Numero)
        Dim u = Navegador.ComoNivel2()
        u.Abrir("Remessas/EnviarProc.aspx?lk=2")
        ' After dispatch, the Nível 2 user gets a different refusal for each command until the
        ' process is received.
        Assert.Contains("Este processo já foi despachado, aguardando recebimento.", Comando(u, a.Numero, "Despachar"))
        Assert.Contains("Este processo foi despachado para outro usuário, aguardando recebimento.", Comando(u, a.Numero, "Solicitar prazo"))
    End Sub

    ''' <summary>Dispatches a new process to the Nível 2 user, who receives it and opens SolicitarPrazo for it.</summary>
    Private Shared Function PedirPrazo(n As Navegador, u As Navegador) As String
        ' The steps run in this order: create, dispatch with a 5-day deadline, receive as Nível 2,
        ' then open SolicitarPrazo from that user's sending list. The number is returned so the
        ' supervisor side can find the request.
        Dim p = ProcessoAdministrativoTestes.CriarProcesso(n)
        Despachar(n, p.Numero)
        Receber(u, p.Numero)
        u.Abrir("Remessas/EnviarProc.aspx?lk=2")
        Comando(u, p.Numero, "Solicitar prazo")
        Assert.EndsWith("/Remessas/SolicitarPrazo.aspx", u.Endereco.AbsolutePath)
        Return p.Numero
    End Function

    <Fact>
    Public Sub SolicitaPrazoEOSupervisorAutorizaComOutrosDias()
        Dim n = Navegador.ComoSupervisor()
        Dim u = Navegador.ComoNivel2()
        Dim numero = PedirPrazo(n, u)
        Assert.Contains("id=""lblPrazoAtual"">5<", u.Pagina)
        ' The current deadline is Dia(5) at 07:00:00.
        Assert.Contains("id=""lblDataAtual"">" & Dia(5) & " 07:00:00<", u.Pagina)
        Assert.Contains("Solicitação de novo prazo enviada, aguardando autorização.",
                        u.ClicarImagem("btnSolicitar", New Dictionary(Of String, String) From {{"txtDias", "10"}, {"txtMotivo", "AGUARDANDO DOCUMENTOS"}}))
        n.Abrir("Remessas.aspx")
        n.ClicarImagem("btnSolicitacao")
        ' Asking for 10 more days on a deadline of Dia(5) shows a new date of Dia(15).
        Assert.Matches("<td>usuario</td>[\s\S]*<td>" & Dia(5) & "</td>\s*<td>10</td>\s*<td>" & Dia(15) & "</td>\s*<td>AGUARDANDO DOCUMENTOS</td>", Linha(n.Pagina, numero))
        Comando(n, numero, "Abrir")
        Assert.Contains("id=""lblNumProc"">" & numero & "<", n.Pagina)
        ' The supervisor may change the days when authorizing. Seven days moves the deadline to
        ' Dia(5 + 7) = Dia(12).
        Assert.Contains("Solicitação Autorizada.", n.ClicarImagem("btnAutorizar", New Dictionary(Of String, String) From {{"txtDias", "7"}, {"txtObs", "SÓ 7 DIAS"}}))
        n.ClicarImagem("ImageButton2")
        n.Postar("ddlTipo", New Dictionary(Of String, String) From {{"ddlTipo", "AUTORIZADA"}})
        ' Authorized requests leave the default list, so ddlTipo is switched to AUTORIZADA to find
        ' the row.
        Assert.Matches("<td>7</td>\s*<td>" & Dia(12) & "</td>", Linha(n.Pagina, numero))
        u.Abrir("Remessas/EnviarProc.aspx?lk=2")
        Comando(u, numero, "Andamento")
        ' The Andamento pop-up URL is resolved against the current address and loaded into this
        ' session.
        Dim historico = u.Abrir(New Uri(u.Endereco, Regex.Match(u.Pagina, "window\.open\('([^']+)'").Groups(1).Value).ToString())
        ' The history shows 12 days in total (the original 5 plus the 7 granted) and the deadline
        ' Dia(12).
        Assert.Matches("<td>PARA PARECER</td>\s*<td>12</td>\s*<td>" & Dia(12) & "</td>", historico)
    End Sub

    <Fact>
    Public Sub PrazoPedidoComDiasEMotivoUmaVezERecusadoPeloSupervisor()
        Dim n = Navegador.ComoSupervisor()
        Dim u = Navegador.ComoNivel2()
        Dim numero = PedirPrazo(n, u)
        ' The rules are checked in this order: missing days, zero days, missing reason. Only the
        ' last post is accepted.
        Assert.Contains("Favor informe o prazo.", u.ClicarImagem("btnSolicitar", New Dictionary(Of String, String) From {{"txtMotivo", "FÉRIAS"}}))
        Assert.Contains("Favor informe o prazo corretamente.", u.ClicarImagem("btnSolicitar", New Dictionary(Of String, String) From {{"txtDias", "0"}, {"txtMotivo", "FÉRIAS"}}))
        Assert.Contains("Favor informe o motivo.", u.ClicarImagem("btnSolicitar", New Dictionary(Of String, String) From {{"txtDias", "3"}, {"txtMotivo", ""}}))
        Assert.Contains("aguardando autorização", u.ClicarImagem("btnSolicitar", New Dictionary(Of String, String) From {{"txtDias", "3"}, {"txtMotivo", "FÉRIAS"}}))
        u.ClicarImagem("ImageButton2")
        Comando(u, numero, "Solicitar prazo")
        ' While one request is pending, a second request for the same process is refused.
        Assert.Contains("Já existe uma solicitação de prazo pendente para este processo.",
                        u.ClicarImagem("btnSolicitar", New Dictionary(Of String, String) From {{"txtDias", "3"}, {"txtMotivo", "FÉRIAS"}}))
        u.Abrir("Remessas.aspx")
        ' The Nível 2 user may not open the request list.
        Assert.Contains("Usuário não tem permissão.", u.ClicarImagem("btnSolicitacao"))
        n.Abrir("Remessas/ConsultaSolicitacao.aspx")
        Comando(n, numero, "Abrir")
        Assert.Contains("Solicitação Recusada.", n.ClicarImagem("btnRecusar", New Dictionary(Of String, String) From {{"txtObs", "PRAZO SUFICIENTE"}}))
        n.ClicarImagem("ImageButton2")
        ' The refused request leaves the default list and is found under RECUSADA, together with
        ' the supervisor's note.
        Assert.Equal("", Linha(n.Pagina, numero))
        n.Postar("ddlTipo", New Dictionary(Of String, String) From {{"ddlTipo", "RECUSADA"}})
        Assert.Contains("<td>PRAZO SUFICIENTE</td>", Linha(n.Pagina, numero))
    End Sub

    <Fact>
    Public Sub AndamentoDoProcessoAReceberAbreSuaJanela()
        Dim n = Navegador.ComoSupervisor()
        Dim p = ProcessoAdministrativoTestes.CriarProcesso(n)
        Despachar(n, p.Numero)
        Dim u = Navegador.ComoNivel2()
        u.Abrir("Remessas/ReceberProc.aspx?lk=2")
        Comando(u, p.Numero, "Andamento")
        ' Janela is given the path the Andamento pop-up should open, and the history must show the
        ' providence of the dispatch.
        Assert.Contains("<td>PARA PARECER</td>", FaseProcessoJudicialTestes.Janela(u, "/Consultas/AndamentoAdmin.aspx"))
    End Sub

End Class
