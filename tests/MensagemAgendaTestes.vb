''' <summary>Meus Dados, messages (Remessas/Mensagens, AbrirMensagem) and the personal agenda (Cadastros/CadAgenda, AlterarAgenda, ImprimirListaAgenda).</summary>
Public Class MensagemAgendaTestes

    ''' <summary>
    ''' These are the names listed in ddlUsuarios. EnviaParaVariosEListaRecebidasEEnviadas shows
    ''' that messages to them reach the logins "usuario" and "documentos".
    ''' </summary>
    Private Const Nivel2 As String = "USUÁRIO NÍVEL 2"
    Private Const Terceiro As String = "CONTROLE DE DOCUMENTOS"

    Private Shared Function Novo(prefixo As String) As String
        ' The subject is the prefix plus 8 uppercase hex digits of a GUID, so rows and searches
        ' only hit this run's message.
        Return prefixo & " " & Guid.NewGuid().ToString("N").Substring(0, 8).ToUpper()
    End Function

    ''' <summary>Opens Mensagens, adds each recipient with (+) and clicks Enviar.</summary>
    Private Shared Function EnviarMensagem(n As Navegador, assunto As String, ParamArray destinatarios() As String) As String
        n.Abrir("Remessas/Mensagens.aspx")
        For Each nome In destinatarios
            ' Each (+) postback selects the name in ddlUsuarios, and the page keeps the growing
            ' recipient list across postbacks. With no names the loop is skipped, and Enviar is
            ' clicked with no recipients, which SemDestinatarioMostraAviso relies on.
            n.Postar("lkbAdicionarRequerente", New Dictionary(Of String, String) From {{"ddlUsuarios", nome}})
        Next
        Return n.ClicarImagem("ImageButton1", New Dictionary(Of String, String) From {{"txtAssunto", assunto}, {"txtMensagem", "Texto de " & assunto}})
    End Function

    Private Shared Function Enviadas(n As Navegador) As String
        n.Abrir("Remessas/Mensagens.aspx")
        ' The radio button posts back as __EVENTTARGET with its group "tipo" set to itself,
        ' switching the grid to sent messages.
        Return n.Postar("rbtEnviadas", New Dictionary(Of String, String) From {{"tipo", "rbtEnviadas"}})
    End Function

    ''' <summary>Posts the grid link (0 = Ler/Alterar, 1 = Excluir) of the row that shows the text.</summary>
    Private Shared Function Comando(n As Navegador, texto As String, indice As Integer) As String
        ' The lazy pattern stops at the first row closing after the text's cell. The postback
        ' quote may be a plain apostrophe or &#39;, so the target ends at either ' or &.
        Dim linha = Regex.Match(n.Pagina, "<tr[^>]*>(?:(?!</tr>).)*?<td>" & texto & "</td>.*?</tr>", RegexOptions.Singleline).Value
        ' indice picks the row's n-th postback link. An index past the row's links makes the
        ' MatchCollection indexer throw.
        Dim alvo = Regex.Matches(linha, "__doPostBack\((?:'|&#39;)([^'&]+)")(indice).Groups(1).Value
        Return n.Postar(alvo)
    End Function

    Private Shared Function Agendar(n As Navegador, assunto As String, data As String) As String
        ' Time and providência are fixed, so the grid shows "date 09:30" for every entry made
        ' here.
        Return n.ClicarImagem("ImageButton1", New Dictionary(Of String, String) From {
            {"txtAssunto", assunto}, {"txtReferencia", "REF " & assunto}, {"txtProvidencia", "LIGAR"}, {"txtData", data}, {"txtHora", "09:30"}})
    End Function

    <Theory>
    <InlineData("btnMeusProcessos", "/Remessas/EnviarProc.aspx?lk=1")>
    <InlineData("btnEnviar", "/Remessas/EnviarProc1.aspx")>
    <InlineData("btnReceber", "/Remessas/ReceberProc.aspx?lk=1")>
    <InlineData("btnPublicacoes", "/Consultas/Publicacoes.aspx?lk=1")>
    <InlineData("btnMensagens", "/Remessas/Mensagens.aspx")>
    <InlineData("btnAgenda", "/Cadastros/CadAgenda.aspx")>
    Public Sub MeusDadosAbreDoMenuPrincipalELevaAsPaginas(botao As String, endereco As String)
        Dim n = Navegador.ComoNivel2()
        Assert.Contains("href=""MeusDados.aspx""", n.Abrir("MenuPrincipal.aspx"))
        n.Abrir("MeusDados.aspx")
        n.ClicarImagem(botao)
        ' PathAndQuery includes the query, so pages reached with lk=1 must keep it.
        Assert.Equal(endereco, n.Endereco.PathAndQuery)
        If botao = "btnMensagens" OrElse botao = "btnAgenda" Then
            ' Only Mensagens and Agenda are checked for an ImageButton2 that leads back to
            ' MeusDados.
            n.ClicarImagem("ImageButton2")
            Assert.EndsWith("/MeusDados.aspx", n.Endereco.AbsolutePath)
        End If
    End Sub

    <Fact>
    Public Sub EnviaParaVariosEListaRecebidasEEnviadas()
        Dim n = Navegador.ComoSupervisor()
        Dim assunto = Novo("AVISO GERAL")
        Assert.Contains("Mensagem enviada com sucesso.", EnviarMensagem(n, assunto, Nivel2, Terceiro))
        Dim lista = Enviadas(n)
        ' One message to two recipients shows as two sent rows with the same subject, one listing
        ' the third recipient.
        Assert.Equal(2, Regex.Matches(lista, "<td>" & assunto & "</td>").Count)
        Assert.Contains("<td>" & Terceiro & "</td>", lista)
        For Each login In {"usuario", "documentos"}
            Dim destinatario As New Navegador
            destinatario.Entrar(login, login & "123")
            ' Without Singleline, the sender and subject cells must be on the same line of each
            ' recipient's inbox.
            Assert.Matches("<td>SUPERVISOR DO SISTEMA</td>.*?<td>" & assunto & "</td>", destinatario.Abrir("Remessas/Mensagens.aspx"))
        Next
    End Sub

    <Fact>
    Public Sub SemDestinatarioMostraAviso()
        Dim n = Navegador.ComoSupervisor()
        Dim assunto = Novo("SEM DESTINO")
        Assert.Contains("Favor inclua pelo menos um destinatário (+)", EnviarMensagem(n, assunto))
        Assert.DoesNotContain(assunto, Enviadas(n))
    End Sub

    <Fact>
    Public Sub MensagemAoNivel2SoEleRecebe()
        Dim n = Navegador.ComoSupervisor()
        Dim assunto = Novo("SO PARA NIVEL 2")
        EnviarMensagem(n, assunto, Nivel2)
        ' The sender's own inbox must not list it, while the sent list does.
        Assert.DoesNotContain(assunto, n.Abrir("Remessas/Mensagens.aspx"))
        Assert.Contains(assunto, Enviadas(n))
        Assert.Contains(assunto, Navegador.ComoNivel2().Abrir("Remessas/Mensagens.aspx"))
        Dim terceiro As New Navegador
        terceiro.Entrar("documentos", "documentos123")
        Assert.DoesNotContain(assunto, terceiro.Abrir("Remessas/Mensagens.aspx"))
        Assert.DoesNotContain(assunto, Enviadas(terceiro))
        Dim pesquisa As New Dictionary(Of String, String) From {{"ddlFiltro", "Assunto"}, {"txtPesquisa", assunto}}
        ' The third user posts the search from the sent list it last loaded. The search covers
        ' only that user's own messages. Imagebutton4 is written with the page's lower-case b.
        Assert.DoesNotContain("<td>" & assunto & "</td>", terceiro.ClicarImagem("Imagebutton4", pesquisa))
        Dim recebe = Navegador.ComoNivel2()
        recebe.Abrir("Remessas/Mensagens.aspx")
        Assert.Contains("<td>" & assunto & "</td>", recebe.ClicarImagem("Imagebutton4", pesquisa))
    End Sub

    <Fact>
    Public Sub AbreMensagemRecebidaQueFicaLida()
        Dim assunto = Novo("LEIA")
        EnviarMensagem(Navegador.ComoSupervisor(), assunto, Nivel2)
        Dim n = Navegador.ComoNivel2()
        n.Abrir("Remessas/Mensagens.aspx")
        ' "N.*?O" accepts NÃO whether the Ã comes as a character or an entity.
        Assert.Matches("<td>" & assunto & "</td><td>N.*?O LIDA</td>", n.Pagina)
        ' Opening with index 0 answers with a window.open script, and the same response already
        ' shows the message as LIDA. The relative address is opened under Remessas.
        Dim endereco = Regex.Match(Comando(n, assunto, 0), "window\.open\('(AbrirMensagem\.aspx\?idmensagem=[^']+)'").Groups(1).Value
        Assert.Contains("<td>" & assunto & "</td><td>LIDA</td>", n.Pagina)
        n.Abrir("Remessas/" & endereco)
        Assert.Contains("SUPERVISOR DO SISTEMA", n.Pagina)
        Assert.Contains("value=""" & assunto & """", n.Pagina)
        Assert.Contains("Texto de " & assunto, n.Pagina)
    End Sub

    <Fact>
    Public Sub ExcluiSoMensagemJaLida()
        Dim assunto = Novo("APAGAR")
        EnviarMensagem(Navegador.ComoSupervisor(), assunto, Nivel2)
        Dim n = Navegador.ComoNivel2()
        n.Abrir("Remessas/Mensagens.aspx")
        ' Delete is refused while unread. Reading via index 0 marks the message read, and then the
        ' same delete succeeds.
        Assert.Contains("Antes de excluir é necessário ler a mensagem.", Comando(n, assunto, 1))
        Comando(n, assunto, 0)
        Assert.Contains("Mensagem excluída com sucesso.", Comando(n, assunto, 1))
        Assert.DoesNotContain(assunto, n.Abrir("Remessas/Mensagens.aspx"))
    End Sub

    <Fact>
    Public Sub AgendaIncluiListaEOrdena()
        Dim n = Navegador.ComoNivel2()
        n.Abrir("Cadastros/CadAgenda.aspx")
        ' The total is read first, so the check after two entries works with whatever entries the
        ' user already has.
        Dim total = CInt(Regex.Match(n.Pagina, "Total de compromissos: <span[^>]*>(\d+)").Groups(1).Value)
        Dim b = Novo("0 AGENDA B"), a = Novo("0 AGENDA A")
        Assert.Contains("Compromisso agendado com sucesso.", Agendar(n, b, "01/01/2001"))
        Agendar(n, a, "02/01/2001")
        Assert.Contains("Total de compromissos: <span id=""lblTotal"">" & (total + 2), n.Pagina)
        ' The default listing puts B, dated 01/01, before A, dated 02/01. Ordering option "2" puts
        ' A ahead of B, the order of their subjects.
        Assert.Matches("(?s)<td>01/01/2001 09:30</td><td>" & b & "</td>.*?<td>" & a & "</td>", n.Pagina)
        n.Postar("ddlOrdenar", New Dictionary(Of String, String) From {{"ddlOrdenar", "2"}})
        Assert.Matches("(?s)<td>" & a & "</td>.*?<td>" & b & "</td>", n.Pagina)
    End Sub

    <Fact>
    Public Sub AgendaAlteraPelaTelaAlterar()
        Dim n = Navegador.ComoNivel2()
        n.Abrir("Cadastros/CadAgenda.aspx")
        Dim assunto = Novo("0 AGENDA ALTERAR")
        Agendar(n, assunto, "03/01/2001")
        Comando(n, assunto, 0)
        Assert.EndsWith("/Cadastros/AlterarAgenda.aspx", n.Endereco.AbsolutePath)
        Assert.Contains("value=""" & assunto & """", n.Pagina)
        Assert.Contains("value=""03/01/2001""", n.Pagina)
        ' Subject, date and time are changed. Back on the list, the row shows "04/01/2001 15:00"
        ' and the new subject.
        Assert.Contains("O compromisso foi alterado com sucesso.", n.ClicarImagem("ImageButton1", New Dictionary(Of String, String) From {{"txtAssunto", assunto & " NOVO"}, {"txtData", "04/01/2001"}, {"txtHora", "15:00"}}))
        n.ClicarImagem("ImageButton2")
        Assert.Contains("<td>04/01/2001 15:00</td><td>" & assunto & " NOVO</td>", n.Pagina)
    End Sub

    <Fact>
    Public Sub AgendaExcluiEImprime()
        Dim n = Navegador.ComoNivel2()
        n.Abrir("Cadastros/CadAgenda.aspx")
        Dim fica = Novo("0 AGENDA FICA"), sai = Novo("0 AGENDA SAI")
        Agendar(n, fica, "05/01/2001")
        Agendar(n, sai, "05/01/2001")
        Assert.Contains("O compromisso foi excluído com sucesso.", Comando(n, sai, 1))
        Assert.DoesNotContain(sai, n.Pagina)
        ' Imprimir only returns the pop-up script, so the print page is opened directly. It lists
        ' the entries left after the delete, and the supervisor's print list lacks them.
        Assert.Contains("window.open('ImprimirListaAgenda.aspx'", n.ClicarImagem("btnImprimir"))
        n.Abrir("Cadastros/ImprimirListaAgenda.aspx")
        Assert.Contains("<td>" & fica & "</td>", n.Pagina)
        Assert.DoesNotContain(sai, n.Pagina)
        Assert.DoesNotContain(fica, Navegador.ComoSupervisor().Abrir("Cadastros/ImprimirListaAgenda.aspx"))
    End Sub

End Class
