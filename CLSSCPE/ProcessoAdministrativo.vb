''' <summary>
''' Administrative processes (TbProcessoAJU), their interested parties (TbInteressadoJU) and their
''' dispatches (TbRemessaAJU). IDAtual is the user holding the process: the one who registered it,
''' then the recipient of each dispatch.
''' </summary>
Public Class ProcessoAdministrativo

    Private ReadOnly banco As New BancoDados

    ''' <summary>
    ''' This is the full-row column list for DsProcessoAJU reads. Importado, ArqInterno and Cartorio
    ''' are read here but never written by IncluirProcessoAdmin or AlterarProcessoAdmin. Cartorio
    ''' decides what VerificaLocalFisicoProcesso reports and whether a process appears in the send
    ''' lists.
    ''' </summary>
    Private Const Colunas As String = "IDProcessoA, IDPrefeitura, IDUsuario, IDAtual, Numero, Data, DataHora, QtdeVolume, Tipo, NumProcPrincipal, AnoProcPrincipal, Assunto, Obs, Classificacao, TemProcJudicial, NumProcJudicial, AnoProcJudicial, TemAnexo, ExpAviso, NumOrdem, AssessorResp, Importado, ArqInterno, Cartorio"

    ''' <summary>Number of administrative processes of the user's city hall.</summary>
    Public Function PegaTotalProcessosAdministrativosCadastrados(ByVal idUsuario As Integer) As Integer
        ' The city hall comes from the user's row. An unknown user makes the subquery NULL, and
        ' IDPrefeitura = NULL matches nothing, so the count is 0.
        Return banco.Numero("SELECT COUNT(*) FROM TbProcessoAJU WHERE IDPrefeitura = (SELECT IDPrefeitura FROM TbUsuarioJU WHERE IDUsuario = @user)",
                            "@user", idUsuario)
    End Function

    ''' <summary>
    ''' Processes of the city hall that match the WHERE fragment the page builds (it names the table
    ''' TbProcessoAJU), with the login of the user holding each one (UsuarioAtual).
    ''' </summary>
    Public Function ListarProcessoAdminPorNumero(ByVal idPrefeitura As Integer, ByVal filtro As String) As DsProcessoAJU
        Dim ds As New DsProcessoAJU
        ' The page's fragment is placed inside parentheses, so "A OR B" becomes "IDPrefeitura =
        ' @pref AND (A OR B)" and cannot reach other city halls. The correlated subquery yields
        ' NULL when IDAtual matches no user. Numero is sorted as stored, not through CAST as in
        ' the send lists.
        banco.Preencher(ds.TbProcessoAJU, "SELECT " & Colunas & ", (SELECT Login FROM TbUsuarioJU WHERE TbUsuarioJU.IDUsuario = TbProcessoAJU.IDAtual) AS UsuarioAtual " &
                        "FROM TbProcessoAJU WHERE IDPrefeitura = @pref AND (" & filtro & ") ORDER BY Numero", "@pref", idPrefeitura)
        Return ds
    End Function

    ''' <summary>One process of the city hall as row 0.</summary>
    Public Function ListarProcessoAdmin(ByVal idPrefeitura As Integer, ByVal idProcesso As Integer) As DsProcessoAJU
        Dim ds As New DsProcessoAJU
        ' Both keys must match, so a process of another city hall gives an empty table.
        ' PegaIDProcessoPrincipal and ListarProcessosApensos test for that with Count = 0.
        banco.Preencher(ds.TbProcessoAJU, "SELECT " & Colunas & " FROM TbProcessoAJU WHERE IDPrefeitura = @pref AND IDProcessoA = @id",
                        "@pref", idPrefeitura, "@id", idProcesso)
        Return ds
    End Function

    ''' <summary>Inserts the process, held by the user who registers it; 0 when the city hall already has that number in that year.</summary>
    Public Function IncluirProcessoAdmin(ByVal idPrefeitura As Integer, ByVal idUsuario As Integer, ByVal numero As String, ByVal data As String,
                                         ByVal qtdeVolume As String, ByVal tipo As String, ByVal numProcPrincipal As String, ByVal anoProcPrincipal As Integer,
                                         ByVal assunto As String, ByVal obs As String, ByVal classificacao As String, ByVal temProcJudicial As String,
                                         ByVal numProcJudicial As String, ByVal anoProcJudicial As Integer, ByVal temAnexo As String, ByVal expAviso As String,
                                         ByVal numOrdem As String, ByVal assessorResp As String) As Integer
        ' The page's text date goes through BancoDados.Data and CDate. The year of the result is
        ' what the duplicate test below compares, and the same Date value is stored.
        Dim dataProcesso As Date = CDate(BancoDados.Data(data))
        ' Uniqueness means the same Numero in the same year of Data within one city hall. Here
        ' Numero is compared to @num directly, while PegaIDProcessoAdmin and the apenso lookups
        ' compare CAST(Numero AS INT).
        If banco.Numero("SELECT COUNT(*) FROM TbProcessoAJU WHERE IDPrefeitura = @pref AND Numero = @num AND YEAR(Data) = @ano",
                        "@pref", idPrefeitura, "@num", numero, "@ano", dataProcesso.Year) > 0 Then Return 0
        ' @user fills both IDUsuario and IDAtual, so the registering user holds the process until
        ' the first dispatch. DataHora is the moment of registration (Date.Now), kept apart from
        ' Data; ListarDadosRelatorioProcAdminPorPeriodo filters on DataHora and
        ' ...PorPeriodoAutuado on Data. Cartorio, Importado and ArqInterno are not listed, so they
        ' take whatever the table supplies.
        Return banco.Inserir("INSERT INTO TbProcessoAJU (IDPrefeitura, IDUsuario, IDAtual, Numero, Data, DataHora, QtdeVolume, Tipo, NumProcPrincipal, AnoProcPrincipal, Assunto, Obs, Classificacao, TemProcJudicial, NumProcJudicial, AnoProcJudicial, TemAnexo, ExpAviso, NumOrdem, AssessorResp) " &
                             "VALUES (@pref, @user, @user, @num, @data, @agora, @qtde, @tipo, @numpp, @anopp, @assunto, @obs, @classif, @temjud, @numjud, @anojud, @anexo, @aviso, @ordem, @assessor)",
                             "@pref", idPrefeitura, "@user", idUsuario, "@num", numero, "@data", dataProcesso, "@agora", Date.Now, "@qtde", qtdeVolume,
                             "@tipo", tipo, "@numpp", numProcPrincipal, "@anopp", anoProcPrincipal, "@assunto", assunto, "@obs", obs,
                             "@classif", classificacao, "@temjud", temProcJudicial, "@numjud", numProcJudicial, "@anojud", anoProcJudicial,
                             "@anexo", temAnexo, "@aviso", expAviso, "@ordem", numOrdem, "@assessor", assessorResp)
    End Function

    ''' <summary>Updates the process. nExterno fills the slot IncluirProcessoAdmin gives ExpAviso; the page's audit entry records the user.</summary>
    Public Sub AlterarProcessoAdmin(ByVal idProcesso As Integer, ByVal numero As String, ByVal data As String, ByVal qtdeVolume As String,
                                    ByVal tipo As String, ByVal numProcPrincipal As String, ByVal anoProcPrincipal As Integer, ByVal assunto As String,
                                    ByVal obs As String, ByVal classificacao As String, ByVal temProcJudicial As String, ByVal numProcJudicial As String,
                                    ByVal anoProcJudicial As Integer, ByVal temAnexo As String, ByVal nExterno As String, ByVal numOrdem As String,
                                    ByVal assessorResp As String, ByVal idUsuario As Integer)
        ' The update is keyed by IDProcessoA alone and repeats no number/year check. IDUsuario,
        ' IDAtual and DataHora are left alone, so editing keeps the holder and the registration
        ' moment.
        banco.Executar("UPDATE TbProcessoAJU SET Numero = @num, Data = @data, QtdeVolume = @qtde, Tipo = @tipo, NumProcPrincipal = @numpp, AnoProcPrincipal = @anopp, " &
                       "Assunto = @assunto, Obs = @obs, Classificacao = @classif, TemProcJudicial = @temjud, NumProcJudicial = @numjud, AnoProcJudicial = @anojud, " &
                       "TemAnexo = @anexo, ExpAviso = @aviso, NumOrdem = @ordem, AssessorResp = @assessor WHERE IDProcessoA = @id",
                       "@num", numero, "@data", BancoDados.Data(data), "@qtde", qtdeVolume, "@tipo", tipo, "@numpp", numProcPrincipal, "@anopp", anoProcPrincipal,
                       "@assunto", assunto, "@obs", obs, "@classif", classificacao, "@temjud", temProcJudicial, "@numjud", numProcJudicial,
                       "@anojud", anoProcJudicial, "@anexo", temAnexo, "@aviso", nExterno, "@ordem", numOrdem, "@assessor", assessorResp, "@id", idProcesso)
    End Sub

    ''' <summary>
    ''' Nothing stops the same process/party pair from going in twice. To replace the list, call
    ''' RemoverInteressadosProcesso first, then this once per party.
    ''' </summary>
    Public Sub IncluirInteressadoProcesso(ByVal idProcesso As Integer, ByVal idParte As Integer)
        banco.Executar("INSERT INTO TbInteressadoJU (IDProcessoA, IDParte) VALUES (@proc, @parte)", "@proc", idProcesso, "@parte", idParte)
    End Sub

    Public Sub RemoverInteressadosProcesso(ByVal idProcesso As Integer)
        ' This removes every interested link of the process at once.
        banco.Executar("DELETE FROM TbInteressadoJU WHERE IDProcessoA = @proc", "@proc", idProcesso)
    End Sub

    ''' <summary>The process's interested parties (IDParte first).</summary>
    Public Function ListarInteressadosDoProcesso(ByVal idProcesso As Integer) As DsInteressado
        Dim ds As New DsInteressado
        ' No city hall or Ativo filter applies, so inactivated parties stay listed against the
        ' process.
        banco.Preencher(ds.TbInteressadoJU, "SELECT p.IDParte, p.Nome, p.CPF FROM TbInteressadoJU i INNER JOIN TbParteJU p ON p.IDParte = i.IDParte " &
                        "WHERE i.IDProcessoA = @proc ORDER BY p.Nome", "@proc", idProcesso)
        Return ds
    End Function

    Public Function PegaIDUsuarioQueEstaComOProcesso(ByVal idProcesso As Integer) As Integer
        ' IDAtual is moved by IncluirRemessaProcessoAdmin at dispatch, not at receipt. This
        ' therefore returns the recipient even before he has received the process.
        Return banco.Numero("SELECT IDAtual FROM TbProcessoAJU WHERE IDProcessoA = @id", "@id", idProcesso)
    End Function

    ''' <summary>The cartório, or the login of the user holding the process.</summary>
    Public Function VerificaLocalFisicoProcesso(ByVal idProcesso As Integer) As String
        ' When Cartorio is 'NÃO', the result is the holder's login. Any other value, NULL included
        ' (NULL = 'NÃO' is not true), gives 'CARTÓRIO'. The INNER JOIN returns no row when IDAtual
        ' matches no user.
        Return banco.Texto("SELECT CASE WHEN p.Cartorio = 'NÃO' THEN u.Login ELSE 'CARTÓRIO' END FROM TbProcessoAJU p " &
                           "INNER JOIN TbUsuarioJU u ON u.IDUsuario = p.IDAtual WHERE p.IDProcessoA = @id", "@id", idProcesso)
    End Function

    Public Function PegaAssessorResponsavel(ByVal idPrefeitura As Integer, ByVal idProcesso As Integer) As String
        ' The lookup is scoped by both city hall and process, so an ID from another city hall
        ' finds no row.
        Return banco.Texto("SELECT AssessorResp FROM TbProcessoAJU WHERE IDPrefeitura = @pref AND IDProcessoA = @id", "@pref", idPrefeitura, "@id", idProcesso)
    End Function

    ''' <summary>The principal of an apenso (its number and year are stored on the apenso); 0 when there is none.</summary>
    Public Function PegaIDProcessoPrincipal(ByVal idPrefeitura As Integer, ByVal idProcesso As Integer) As Integer
        Dim apenso As DsProcessoAJU = ListarProcessoAdmin(idPrefeitura, idProcesso)
        ' Only a Tipo of exactly 'APENSO' counts. A missing row or any other type ends with 0
        ' before the lookup runs.
        If apenso.TbProcessoAJU.Count = 0 OrElse apenso.TbProcessoAJU(0).Tipo <> "APENSO" Then Return 0
        ' The number stored on the apenso goes through Val, which reads leading digits: "045"
        ' gives 45, "12a" gives 12 and "" gives 0. That value is compared with CAST(Numero AS
        ' INT), and the year with YEAR(Data). MAX returns the highest matching ID when several
        ' processes share that number and year.
        Return banco.Numero("SELECT MAX(IDProcessoA) FROM TbProcessoAJU WHERE IDPrefeitura = @pref AND CAST(Numero AS INT) = @num AND YEAR(Data) = @ano",
                            "@pref", idPrefeitura, "@num", CLng(Val(apenso.TbProcessoAJU(0).NumProcPrincipal)), "@ano", apenso.TbProcessoAJU(0).AnoProcPrincipal)
    End Function

    ''' <summary>The apensos whose principal is this process.</summary>
    Public Function ListarProcessosApensos(ByVal idPrefeitura As Integer, ByVal idProcesso As Integer) As DsProcessoAJU
        Dim ds As New DsProcessoAJU
        Dim principal As DsProcessoAJU = ListarProcessoAdmin(idPrefeitura, idProcesso)
        ' In a typed row, reading Data.Year on a null Data throws. A missing row or a null Data
        ' therefore returns the empty set before the query.
        If principal.TbProcessoAJU.Count = 0 OrElse principal.TbProcessoAJU(0).IsDataNull() Then Return ds
        ' This is the reverse of PegaIDProcessoPrincipal. For example, a principal whose Numero is
        ' "45" gives @num 45, which matches apensos whose NumProcPrincipal is "45" or "045" and
        ' whose AnoProcPrincipal equals the year of the principal's Data.
        banco.Preencher(ds.TbProcessoAJU, "SELECT " & Colunas & " FROM TbProcessoAJU WHERE IDPrefeitura = @pref AND Tipo = 'APENSO' " &
                        "AND CAST(NumProcPrincipal AS INT) = @num AND AnoProcPrincipal = @ano ORDER BY Numero",
                        "@pref", idPrefeitura, "@num", CLng(Val(principal.TbProcessoAJU(0).Numero)), "@ano", principal.TbProcessoAJU(0).Data.Year)
        Return ds
    End Function

    ''' <summary>
    ''' Dispatches the process: a TbRemessaAJU row awaiting receipt (deadline at dataPrazo), and the
    ''' recipient becomes the user holding it.
    ''' </summary>
    Public Sub IncluirRemessaProcessoAdmin(ByVal idProcesso As Integer, ByVal idOrigem As Integer, ByVal idDestino As Integer, ByVal providencia As String,
                                           ByVal prazo As Integer, ByVal dataPrazo As String, ByVal expAviso As String, ByVal expDocs As String, ByVal lido As String)
        ' Recebido starts as 'NÃO' and DataHoraRecebimento stays empty. This open row is what
        ' VerificaSeProcessoAdminJaFoiEnviado counts and ListarProcessoAdminPorUsuario lists,
        ' until ReceberProcessoAdmin closes it.
        banco.Executar("INSERT INTO TbRemessaAJU (IDProcessoA, IDOrigem, IDDestino, Providencia, Prazo, PrazoData, ExpAviso, ExpDocs, Lido, DataHoraEnvio, Recebido) " &
                       "VALUES (@proc, @origem, @destino, @prov, @prazo, @data, @aviso, @docs, @lido, @agora, 'NÃO')",
                       "@proc", idProcesso, "@origem", idOrigem, "@destino", idDestino, "@prov", providencia, "@prazo", prazo,
                       "@data", BancoDados.Data(dataPrazo), "@aviso", expAviso, "@docs", expDocs, "@lido", lido, "@agora", Date.Now)
        ' The holder changes now rather than at receipt. From here on the sender no longer finds
        ' the process in ListarProcessoAdminPorUsuarioEnviar, and the recipient does, even before
        ' receiving it.
        banco.Executar("UPDATE TbProcessoAJU SET IDAtual = @destino WHERE IDProcessoA = @proc", "@destino", idDestino, "@proc", idProcesso)
    End Sub

    ''' <summary>The process's dispatches, oldest first, with the senders' and recipients' logins.</summary>
    Public Function ListarDetalhesProcAdmin(ByVal idProcesso As Integer) As DsDetalhesAJU
        Dim ds As New DsDetalhesAJU
        ' The INNER JOINs drop any dispatch whose origin or destination user row is missing.
        ' DataHoraRecebimento stays NULL until ReceberProcessoAdmin sets it.
        banco.Preencher(ds.TbRemessaAJU, "SELECT r.IDRemessa, r.DataHoraEnvio, o.Login AS Origem, d.Login AS Destino, r.Providencia, r.Prazo, r.PrazoData, " &
                        "r.Recebido, r.DataHoraRecebimento FROM TbRemessaAJU r INNER JOIN TbUsuarioJU o ON o.IDUsuario = r.IDOrigem " &
                        "INNER JOIN TbUsuarioJU d ON d.IDUsuario = r.IDDestino WHERE r.IDProcessoA = @proc ORDER BY r.IDRemessa", "@proc", idProcesso)
        Return ds
    End Function

    ''' <summary>ID of the city hall's administrative process with this number, of that year; 0 when there is none.</summary>
    Public Function PegaIDProcessoAdmin(ByVal idPrefeitura As Integer, ByVal numero As String, ByVal ano As Integer) As Integer
        ' Val makes "0045" into 45, which matches a stored "45" or "0045". Text without leading
        ' digits becomes 0. MAX gives the highest ID when several processes share the number and
        ' year.
        Return banco.Numero("SELECT MAX(IDProcessoA) FROM TbProcessoAJU WHERE IDPrefeitura = @pref AND CAST(Numero AS INT) = @num AND YEAR(Data) = @ano",
                            "@pref", idPrefeitura, "@num", CLng(Val(numero)), "@ano", ano)
    End Function

    ''' <summary>Processes of the city hall matching the condition, with the login of the user holding each one.</summary>
    Private Function RelatorioProcAdmin(ByVal condicao As String, ByVal ordem As Integer, ByVal ParamArray parametros() As Object) As DsRelatorioProcAdmin
        ' The condition's parameters are passed on as name/value pairs in the same order banco
        ' expects. The LEFT JOIN keeps processes whose IDAtual matches no user, with UsuarioAtual
        ' NULL, unlike the INNER JOIN of the send lists.
        Dim ds As New DsRelatorioProcAdmin
        ' ordem: the values of the page's ddlOrdenar (1 number, 2 date, 3 subject).
        Dim ordenacao As String = "p.Numero"
        ' Any ordem other than 2 or 3 keeps number order. p.Numero breaks ties in every case, and
        ' it is sorted as stored, not cast to INT.
        If ordem = 2 Then ordenacao = "p.Data, p.Numero"
        If ordem = 3 Then ordenacao = "p.Assunto, p.Numero"
        banco.Preencher(ds.TbProcessoAJU, "SELECT p.IDProcessoA, p.Numero, p.Data, p.DataHora, p.Tipo, p.Assunto, p.Classificacao, p.Obs, u.Login AS UsuarioAtual " &
                        "FROM TbProcessoAJU p LEFT JOIN TbUsuarioJU u ON u.IDUsuario = p.IDAtual WHERE " & condicao & " ORDER BY " & ordenacao, parametros)
        Return ds
    End Function

    Public Function ListarDadosRelatorioProcAdmin(ByVal idPrefeitura As Integer, ByVal ordem As Integer) As DsRelatorioProcAdmin
        ' This takes every process of the city hall, with no further condition.
        Return RelatorioProcAdmin("p.IDPrefeitura = @pref", ordem, "@pref", idPrefeitura)
    End Function

    ''' <summary>Processes registered in the system within the period.</summary>
    Public Function ListarDadosRelatorioProcAdminPorPeriodo(ByVal idPrefeitura As Integer, ByVal dataInicio As String, ByVal dataFim As String, ByVal ordem As Integer) As DsRelatorioProcAdmin
        ' The range is half-open, ending before BancoDados.DiaSeguinte(dataFim). A process
        ' registered late in the evening of the end day still passes, because it is earlier than
        ' the start of the following day.
        Return RelatorioProcAdmin("p.IDPrefeitura = @pref AND p.DataHora >= @ini AND p.DataHora < @fim", ordem,
                                  "@pref", idPrefeitura, "@ini", BancoDados.Data(dataInicio), "@fim", BancoDados.DiaSeguinte(dataFim))
    End Function

    ''' <summary>Processes whose date (autuação) is within the period.</summary>
    Public Function ListarDadosRelatorioProcAdminPorPeriodoAutuado(ByVal idPrefeitura As Integer, ByVal dataInicio As String, ByVal dataFim As String, ByVal ordem As Integer) As DsRelatorioProcAdmin
        ' The same half-open range is used, applied to Data (autuação) instead of DataHora.
        Return RelatorioProcAdmin("p.IDPrefeitura = @pref AND p.Data >= @ini AND p.Data < @fim", ordem,
                                  "@pref", idPrefeitura, "@ini", BancoDados.Data(dataInicio), "@fim", BancoDados.DiaSeguinte(dataFim))
    End Function

    Public Function ListarDadosRelatorioProcAdminPorNumero(ByVal idPrefeitura As Integer, ByVal numero As String) As DsRelatorioProcAdmin
        ' The order is fixed at 1, the number. Val turns "0045" into 45, which matches Numero "45"
        ' or "0045".
        Return RelatorioProcAdmin("p.IDPrefeitura = @pref AND CAST(p.Numero AS INT) = @num", 1, "@pref", idPrefeitura, "@num", CLng(Val(numero)))
    End Function

    ''' <summary>Processes whose number lies between the two numbers.</summary>
    Public Function ListarDadosRelatorioProcAdminPorFaixa(ByVal idPrefeitura As Integer, ByVal numeroInicial As String, ByVal numeroFinal As String, ByVal ordem As Integer) As DsRelatorioProcAdmin
        ' BETWEEN includes both ends, so "10" and "20" include 10 and 20. A final number below the
        ' initial one gives an empty report, and an empty text counts as 0.
        Return RelatorioProcAdmin("p.IDPrefeitura = @pref AND CAST(p.Numero AS INT) BETWEEN @ini AND @fim", ordem,
                                  "@pref", idPrefeitura, "@ini", CLng(Val(numeroInicial)), "@fim", CLng(Val(numeroFinal)))
    End Function

    ''' <summary>Processes held by the user.</summary>
    Public Function ListarDadosRelatorioProcAdminPorUsuario(ByVal idPrefeitura As Integer, ByVal idUsuario As Integer, ByVal ordem As Integer) As DsRelatorioProcAdmin
        ' IDAtual includes processes dispatched to the user that he has not yet received.
        Return RelatorioProcAdmin("p.IDPrefeitura = @pref AND p.IDAtual = @user", ordem, "@pref", idPrefeitura, "@user", idUsuario)
    End Function

    Public Function ListarDadosRelatorioProcAdminPorAssunto(ByVal idPrefeitura As Integer, ByVal assunto As String, ByVal ordem As Integer) As DsRelatorioProcAdmin
        ' An empty subject becomes "%%", which matches every process whose Assunto is not NULL. A
        ' NULL Assunto never satisfies LIKE.
        Return RelatorioProcAdmin("p.IDPrefeitura = @pref AND p.Assunto LIKE @assunto", ordem, "@pref", idPrefeitura, "@assunto", "%" & assunto & "%")
    End Function

    Public Function ListarDadosRelatorioProcAdminPorClassific(ByVal idPrefeitura As Integer, ByVal classificacao As String, ByVal ordem As Integer) As DsRelatorioProcAdmin
        ' This is an exact match, so an empty classification finds only processes stored with an
        ' empty Classificacao.
        Return RelatorioProcAdmin("p.IDPrefeitura = @pref AND p.Classificacao = @classif", ordem, "@pref", idPrefeitura, "@classif", classificacao)
    End Function

    Public Function ListarDadosRelatorioProcAdminPorObservacao(ByVal idPrefeitura As Integer, ByVal obs As String, ByVal ordem As Integer) As DsRelatorioProcAdmin
        ' As with the subject, a NULL Obs never matches, even when the text is empty.
        Return RelatorioProcAdmin("p.IDPrefeitura = @pref AND p.Obs LIKE @obs", ordem, "@pref", idPrefeitura, "@obs", "%" & obs & "%")
    End Function

    Public Function ListarDadosRelatorioProcAdminPorInteressado(ByVal idPrefeitura As Integer, ByVal nome As String, ByVal ordem As Integer) As DsRelatorioProcAdmin
        ' The subquery does not scope parties by city hall or Ativo, but p.IDPrefeitura limits the
        ' processes. IN lists a process once even when several of its parties match.
        Return RelatorioProcAdmin("p.IDPrefeitura = @pref AND p.IDProcessoA IN (SELECT i.IDProcessoA FROM TbInteressadoJU i INNER JOIN TbParteJU t ON t.IDParte = i.IDParte WHERE t.Nome LIKE @nome)",
                                  ordem, "@pref", idPrefeitura, "@nome", "%" & nome & "%")
    End Function

    ''' <summary>All filters at once; the page passes no city hall, so the user's one scopes the list.</summary>
    Public Function ListarDadosRelatorioProcAdminPorTodosFiltros(ByVal dataInicio As String, ByVal dataFim As String, ByVal classificacao As String, ByVal assunto As String,
                                                                ByVal idUsuario As Integer, ByVal ordem As Integer, ByVal obs As String) As DsRelatorioProcAdmin
        ' All filters are joined with AND. Empty assunto and obs become "%%", which still excludes
        ' rows where those columns are NULL, and classificacao must match exactly. Only processes
        ' the user currently holds are included.
        Return RelatorioProcAdmin("p.IDPrefeitura = (SELECT IDPrefeitura FROM TbUsuarioJU WHERE IDUsuario = @user) AND p.IDAtual = @user AND p.DataHora >= @ini AND p.DataHora < @fim " &
                                  "AND p.Classificacao = @classif AND p.Assunto LIKE @assunto AND p.Obs LIKE @obs", ordem,
                                  "@user", idUsuario, "@ini", BancoDados.Data(dataInicio), "@fim", BancoDados.DiaSeguinte(dataFim), "@classif", classificacao,
                                  "@assunto", "%" & assunto & "%", "@obs", "%" & obs & "%")
    End Function

    ' The send pages' grid also shows correspondences: Codigo is the id in both lists.
    Private Const ConsultaEnviar As String = "SELECT p.IDProcessoA AS Codigo, p.IDProcessoA, p.Numero, p.Data, p.Assunto, p.Obs, p.Tipo, p.AssessorResp, " &
        "u.Login AS UsuarioAtual FROM TbProcessoAJU p INNER JOIN TbUsuarioJU u ON u.IDUsuario = p.IDAtual WHERE p.IDAtual = @user AND p.Cartorio = 'NÃO'"

    Private Function ListarEnviar(ByVal filtro As String, ByVal ParamArray parametros() As Object) As DsProcessoAJU
        Dim ds As New DsProcessoAJU
        banco.Preencher(ds.TbProcessoAJU, ConsultaEnviar & filtro & " ORDER BY CAST(p.Numero AS INT)", parametros)
        Return ds
    End Function

    ''' <summary>The processes the user holds.</summary>
    Public Function ListarProcessoAdminPorUsuarioEnviar(ByVal idUsuario As Integer) As DsProcessoAJU
        ' An empty filter gives every process the user holds outside the cartório. Because the
        ' holder changes at dispatch, this includes processes still waiting for his receipt.
        Return ListarEnviar("", "@user", idUsuario)
    End Function

    Public Function ListarProcessoAdminPorUsuarioEnviar1(ByVal idUsuario As Integer) As DsProcessoAJU
        ' This delegates unchanged and gives the same rows as ListarProcessoAdminPorUsuarioEnviar.
        Return ListarProcessoAdminPorUsuarioEnviar(idUsuario)
    End Function

    Public Function ListarProcessoAdminPorUsuarioEnviarPorNumero(ByVal idUsuario As Integer, ByVal numero As String) As DsProcessoAJU
        ' Val turns "007" into 7, which matches Numero "7" or "007". Text without leading digits
        ' becomes 0.
        Return ListarEnviar(" AND CAST(p.Numero AS INT) = @num", "@user", idUsuario, "@num", CLng(Val(numero)))
    End Function

    Public Function ListarProcessoAdminPorUsuarioEnviarPorNumero1(ByVal idUsuario As Integer, ByVal numero As String) As DsProcessoAJU
        ' This delegates unchanged to ListarProcessoAdminPorUsuarioEnviarPorNumero.
        Return ListarProcessoAdminPorUsuarioEnviarPorNumero(idUsuario, numero)
    End Function

    Public Function ListarProcessoAdminPorUsuarioEnviarPorAssunto(ByVal idUsuario As Integer, ByVal assunto As String) As DsProcessoAJU
        ' This is a contains search on Assunto; an empty text matches every held process with a
        ' non-NULL Assunto.
        Return ListarEnviar(" AND p.Assunto LIKE @texto", "@user", idUsuario, "@texto", "%" & assunto & "%")
    End Function

    Public Function ListarProcessoAdminPorUsuarioEnviarPorObservacao(ByVal idUsuario As Integer, ByVal obs As String) As DsProcessoAJU
        ' This is a contains search on Obs; a NULL Obs never matches.
        Return ListarEnviar(" AND p.Obs LIKE @texto", "@user", idUsuario, "@texto", "%" & obs & "%")
    End Function

    Public Function ListarProcessoAdminPorUsuarioEnviarPorInteressado(ByVal idUsuario As Integer, ByVal nome As String) As DsProcessoAJU
        ' The subquery does not scope parties by city hall, but p.IDAtual = @user limits the
        ' processes. IN lists each process once.
        Return ListarEnviar(" AND p.IDProcessoA IN (SELECT i.IDProcessoA FROM TbInteressadoJU i INNER JOIN TbParteJU t ON t.IDParte = i.IDParte WHERE t.Nome LIKE @texto)",
                            "@user", idUsuario, "@texto", "%" & nome & "%")
    End Function

    ''' <summary>
    ''' True while the process waits to be received: dispatched to a user, or returned by the cartório.
    ''' The holder changes at dispatch, so the wait blocks whoever acts on the process.
    ''' </summary>
    Public Function VerificaSeProcessoAdminJaFoiEnviado(ByVal idProcesso As Integer, ByVal idUsuario As Integer) As Boolean
        ' In VB, + binds tighter than >, so the two counts are added before the comparison. For
        ' example, 0 open dispatches plus 1 open cartório return gives 1 > 0, which is True.
        ' Either count refers to the process only, whoever it waits for.
        Return banco.Numero("SELECT COUNT(*) FROM TbRemessaAJU WHERE IDProcessoA = @id AND Recebido = 'NÃO'", "@id", idProcesso) +
               banco.Numero("SELECT COUNT(*) FROM TbCartorioDevolveJU WHERE IDProcessoA = @id AND Recebido = 'NÃO'", "@id", idProcesso) > 0
    End Function

    Public Function PegaNumeroProcessoAdmin(ByVal idProcesso As Integer) As String
        ' This returns Numero as stored, without the INT cast the lookups use.
        Return banco.Texto("SELECT Numero FROM TbProcessoAJU WHERE IDProcessoA = @id", "@id", idProcesso)
    End Function

    ''' <summary>1 for a principal process, 2 for an apenso (which moves only with its principal).</summary>
    Public Function PegaTipoProcesso(ByVal idProcesso As Integer) As Integer
        ' Any Tipo other than exactly 'APENSO', NULL included, gives 1.
        Return banco.Numero("SELECT CASE WHEN Tipo = 'APENSO' THEN 2 ELSE 1 END FROM TbProcessoAJU WHERE IDProcessoA = @id", "@id", idProcesso)
    End Function

    ''' <summary>
    ''' The processes waiting for the user's receipt: dispatched to him (sender, providência, deadline),
    ''' then returned to him by the cartório.
    ''' </summary>
    Public Function ListarProcessoAdminPorUsuario(ByVal idUsuario As Integer) As DsProcessoAJU
        Dim ds As New DsProcessoAJU
        ' Open dispatches addressed to the user come with the sender's login, the providência and
        ' the deadline. They are sorted by numeric process number.
        banco.Preencher(ds.TbProcessoAJU, "SELECT p.IDProcessoA AS Codigo, p.IDProcessoA, p.Numero, p.Data, p.Assunto, p.Tipo, o.Login AS Origem, r.Providencia, r.PrazoData " &
                        "FROM TbRemessaAJU r INNER JOIN TbProcessoAJU p ON p.IDProcessoA = r.IDProcessoA INNER JOIN TbUsuarioJU o ON o.IDUsuario = r.IDOrigem " &
                        "WHERE r.IDDestino = @user AND r.Recebido = 'NÃO' ORDER BY CAST(p.Numero AS INT)", "@user", idUsuario)
        ' This fills the same table after the dispatch query, so cartório returns follow the
        ' dispatches and each block is sorted by number on its own. The fixed texts and a NULL
        ' PrazoData let these rows fit the dispatch rows' columns.
        banco.Preencher(ds.TbProcessoAJU, "SELECT p.IDProcessoA AS Codigo, p.IDProcessoA, p.Numero, p.Data, p.Assunto, p.Tipo, 'CARTÓRIO' AS Origem, " &
                        "'DEVOLVIDO PELO CARTÓRIO' AS Providencia, NULL AS PrazoData FROM TbCartorioDevolveJU d INNER JOIN TbProcessoAJU p ON p.IDProcessoA = d.IDProcessoA " &
                        "WHERE d.IDUsuario = @user AND d.Recebido = 'NÃO' ORDER BY CAST(p.Numero AS INT)", "@user", idUsuario)
        Return ds
    End Function

    ''' <summary>The user receives what waits for him of the process (the dispatch to him, or its return from the cartório).</summary>
    Public Sub ReceberProcessoAdmin(ByVal idProcesso As Integer, ByVal idUsuario As Integer)
        ' Only this user's rows still at 'NÃO' change, so calling again does nothing and
        ' dispatches to other users stay open. The receipt moment is recorded here.
        banco.Executar("UPDATE TbRemessaAJU SET Recebido = 'SIM', DataHoraRecebimento = @agora WHERE IDProcessoA = @id AND IDDestino = @user AND Recebido = 'NÃO'",
                       "@id", idProcesso, "@user", idUsuario, "@agora", Date.Now)
        ' The cartório return is closed the same way but gets no receipt moment. Both updates run
        ' on every call, whichever of the two the process was waiting on.
        banco.Executar("UPDATE TbCartorioDevolveJU SET Recebido = 'SIM' WHERE IDProcessoA = @id AND IDUsuario = @user AND Recebido = 'NÃO'",
                       "@id", idProcesso, "@user", idUsuario)
    End Sub

End Class
