''' <summary>
''' Builds the system's read-only reports, each as one SQL statement that fills a typed DataSet,
''' scoped by IDPrefeitura except for ListarRelatorio1 and ListarRelatorio2, which run SQL their
''' callers build. Where a method takes an ordering code, it maps the code to a fixed ORDER BY
''' fragment, so only those fragments, never the code itself, reach the SQL text. Periods arrive as
''' date strings and become a range from the first day up to, not including, the bound from
''' BancoDados.DiaSeguinte or FimDoPeriodo. The judicial lists share ListarProcessosJudiciais,
''' OrdemJudiciais and the constant fragments AdvogadoPrefeitura and AssessorJudicial, and the
''' manager totals all come from ListarTotaisGestor.
''' </summary>
Public Class Relatorio

    Private ReadOnly banco As New BancoDados

    ''' <summary>The SMS alerts the system sent in the period (audit "SISTEMA ENVIOU SMS ..."), with the process each was about: Tipo "ADMIN."/"JUDICIAL", IDProcesso 0 when none was recorded.</summary>
    Public Function ListarRelatorioEnvioSMS(ByVal idPrefeitura As Integer, ByVal dataInicio As String, ByVal dataFim As String) As DsRelatorioSMS
        Dim ds As New DsRelatorioSMS
        ' The LEFT JOIN keeps audit rows with no TbEnvioSMSJU record, hence the ISNULL defaults.
        ' The LIKE pattern is a prefix, so any action starting with "SISTEMA ENVIOU SMS" counts.
        ' An audit row with several SMS rows appears once per SMS row.
        banco.Preencher(ds.TbAuditoriaJU, "SELECT a.DataHora, u.Login, a.Acao, ISNULL(s.Tipo, '') AS Tipo, ISNULL(s.IDProcesso, 0) AS IDProcesso, ISNULL(s.Numero, '') AS Numero " &
                        "FROM TbAuditoriaJU a INNER JOIN TbUsuarioJU u ON u.IDUsuario = a.IDUsuario LEFT JOIN TbEnvioSMSJU s ON s.IDAuditoria = a.IDAuditoria " &
                        "WHERE a.IDPrefeitura = @pref AND a.Acao LIKE @acao AND a.DataHora >= @ini AND a.DataHora < @fim ORDER BY a.DataHora",
                        "@pref", idPrefeitura, "@acao", "SISTEMA ENVIOU SMS%", "@ini", BancoDados.Data(dataInicio), "@fim", BancoDados.DiaSeguinte(dataFim))
        Return ds
    End Function

    ''' <summary>Administrative processes in the cartório, with their last dispatch there. ordem: 1 number, 2 date, 3 subject.</summary>
    Public Function ListarRelatorioProcessoCartorio(ByVal idPrefeitura As Integer, ByVal ordem As String) As DsProcessoCartorio
        Dim ds As New DsProcessoCartorio
        ' Numero is cast to an integer so that 10 sorts after 9. A Numero that is not a valid
        ' integer makes the CAST, and with it the whole query, fail. Codes other than "2" and "3"
        ' keep this order.
        Dim ordenacao As String = "CAST(p.Numero AS INT)"
        If ordem = "2" Then ordenacao = "p.Data, CAST(p.Numero AS INT)"
        If ordem = "3" Then ordenacao = "p.Assunto, CAST(p.Numero AS INT)"
        ' Joining on MAX(IDRemessaCartorio) picks each process's highest-ID cartório dispatch. The
        ' join is an inner join, so a process with Cartorio = 'SIM' but no TbRemessaCartorioJU row
        ' is left out.
        banco.Preencher(ds.TbProcessoAJU, "SELECT p.IDProcessoA, p.Numero, p.Data, p.Assunto, u.Login AS Remetente, r.DataHoraEnvio, r.Recebido, r.DataHoraRecebimento " &
                        "FROM TbProcessoAJU p INNER JOIN TbRemessaCartorioJU r ON r.IDRemessaCartorio = (SELECT MAX(IDRemessaCartorio) FROM TbRemessaCartorioJU WHERE IDProcessoA = p.IDProcessoA) " &
                        "INNER JOIN TbUsuarioJU u ON u.IDUsuario = r.IDUsuario WHERE p.IDPrefeitura = @pref AND p.Cartorio = 'SIM' ORDER BY " & ordenacao,
                        "@pref", idPrefeitura)
        Return ds
    End Function

    ''' <summary>Precatórios matching every filter given (an empty filter matches all); numExecucao is the one NovoRelat13 leaves empty.</summary>
    Public Function ListarRelatorioPrecatorio(ByVal idPrefeitura As Integer, ByVal numOrdem As String, ByVal numOrdemTribunal As String, ByVal numProcJudicial As String,
                                              ByVal numExecucao As String, ByVal nomeCredor As String, ByVal natureza As String, ByVal quitado As String, ByVal assunto As String) As DsProcessoCartorio
        Dim ds As New DsProcessoCartorio
        ' Each filter has the form (@x = '' OR column = @x), so an empty argument switches it off.
        ' With only natureza given, the nature test is the only restriction. Credor shows the
        ' alphabetically first creditor (MIN), while the credor filter matches any creditor, so a
        ' row found by its second creditor can show another name. Text arguments other than
        ' natureza and quitado are trimmed, and a Nothing one throws at Trim.
        banco.Preencher(ds.TbProcessoAJU, "SELECT p.IDPrecatorio, p.NumOrdem, p.NumOrdemTribunal, p.AnoOrdemTribunal, p.NumProcJudicial, p.AnoProcJudicial, " &
                        "(SELECT MIN(t.Nome) FROM TbInteressadoPrecatorioJU i INNER JOIN TbParteJU t ON t.IDParte = i.IDParte WHERE i.IDPrecatorio = p.IDPrecatorio) AS Credor, " &
                        "p.Natureza, p.Assunto, p.ValorDevidoAtualizado, p.Quitado FROM TbPrecatorioJU p WHERE p.IDPrefeitura = @pref " &
                        "AND (@ordem = '' OR p.NumOrdem = @ordem) AND (@tribunal = '' OR p.NumOrdemTribunal = @tribunal) AND (@judicial = '' OR p.NumProcJudicial = @judicial) " &
                        "AND (@execucao = '' OR p.NumExecucao = @execucao) AND (@natureza = '' OR p.Natureza = @natureza) AND (@quitado = '' OR p.Quitado = @quitado) " &
                        "AND (@assunto = '' OR p.Assunto LIKE @assuntoParte) AND (@credor = '' OR p.IDPrecatorio IN (SELECT i.IDPrecatorio FROM TbInteressadoPrecatorioJU i " &
                        "INNER JOIN TbParteJU t ON t.IDParte = i.IDParte WHERE t.Nome LIKE @credorParte)) ORDER BY p.NumOrdem",
                        "@pref", idPrefeitura, "@ordem", numOrdem.Trim(), "@tribunal", numOrdemTribunal.Trim(), "@judicial", numProcJudicial.Trim(),
                        "@execucao", numExecucao.Trim(), "@natureza", natureza, "@quitado", quitado, "@assunto", assunto.Trim(), "@assuntoParte", "%" & assunto.Trim() & "%",
                        "@credor", nomeCredor.Trim(), "@credorParte", "%" & nomeCredor.Trim() & "%")
        Return ds
    End Function

    ''' <summary>Correspondences dated in the period, registered by the user (0 = any). ordem: 1 date, 2 species and number, 3 sender.</summary>
    Public Function ListarRelatorioCorrespondencia(ByVal idPrefeitura As Integer, ByVal idUsuario As Integer, ByVal dataInicio As String, ByVal dataFim As String, ByVal ordem As String) As DsRelatorioCorrespondencia
        Dim ds As New DsRelatorioCorrespondencia
        Dim ordenacao As String = "c.Data, c.IDCorrespondencia"
        If ordem = "2" Then ordenacao = "c.Especie, c.Numero"
        ' t.Nome is NULL for correspondences with no sender, and SQL Server sorts NULL first, so
        ' with order "3" those come before any named sender.
        If ordem = "3" Then ordenacao = "t.Nome, c.Data"
        ' The LEFT JOIN keeps correspondences whose sender is missing, shown with an empty
        ' Remetente. The user join is inner, so a correspondence whose IDUsuario has no user row
        ' drops out. @user 0 disables the user filter.
        banco.Preencher(ds.TbCorrespondenciaJU, "SELECT c.IDCorrespondencia, c.Especie, c.Numero, c.Data, c.DataRecebimento, ISNULL(t.Nome, '') AS Remetente, c.Assunto, " &
                        "c.Destinatario, u.Login AS Usuario FROM TbCorrespondenciaJU c LEFT JOIN TbParteJU t ON t.IDParte = c.IDRemetente " &
                        "INNER JOIN TbUsuarioJU u ON u.IDUsuario = c.IDUsuario WHERE c.IDPrefeitura = @pref AND (@user = 0 OR c.IDUsuario = @user) " &
                        "AND c.Data >= @ini AND c.Data < @fim ORDER BY " & ordenacao,
                        "@pref", idPrefeitura, "@user", idUsuario, "@ini", BancoDados.Data(dataInicio), "@fim", BancoDados.DiaSeguinte(dataFim))
        Return ds
    End Function

    ''' <summary>
    ''' Administrative processes held by the user (0 = any; none in the cartório) whose last movement (their last dispatch, or their date when never
    ''' dispatched) is more than 30 days old, with that dispatch; 1900-01-01 where there is no date. ordem: 1 number, 2 last movement, 3 subject.
    ''' </summary>
    Public Function ListarRelatorioProcessoSemMovto30dias(ByVal idPrefeitura As Integer, ByVal idUsuario As Integer, ByVal ordem As Short) As DsProcessoCartorio
        Dim ds As New DsProcessoCartorio
        Dim ordenacao As String = "CAST(p.Numero AS INT)"
        ' Order "2" sorts by last movement: the latest dispatch time, or the process's own Data
        ' when it was never dispatched.
        If ordem = 2 Then ordenacao = "ISNULL(r.DataHoraEnvio, p.Data), CAST(p.Numero AS INT)"
        If ordem = 3 Then ordenacao = "p.Assunto, CAST(p.Numero AS INT)"
        ' The LEFT JOIN on MAX(IDRemessa) attaches only the highest-ID dispatch, and
        ' never-dispatched processes show 1900-01-01, '' and 0 in its place. @limite is midnight
        ' 30 days ago, so, taking today as day D, a dispatch on D-30 at 09:00 is not listed, while
        ' one on D-31 at 23:00 is. Only Cartorio = 'NÃO' processes count.
        banco.Preencher(ds.TbProcessoAJU, "SELECT p.IDProcessoA, p.Numero, p.Assunto, u.Login AS UsuarioAtual, ISNULL(r.DataHoraEnvio, '1900-01-01') AS DataHoraEnvio, " &
                        "ISNULL(o.Login, '') AS Remetente, ISNULL(r.Providencia, '') AS Providencia, ISNULL(r.Prazo, 0) AS Prazo, ISNULL(r.Recebido, '') AS Recebido, " &
                        "ISNULL(r.DataHoraRecebimento, '1900-01-01') AS DataHoraRecebimento FROM TbProcessoAJU p INNER JOIN TbUsuarioJU u ON u.IDUsuario = p.IDAtual " &
                        "LEFT JOIN TbRemessaAJU r ON r.IDRemessa = (SELECT MAX(IDRemessa) FROM TbRemessaAJU WHERE IDProcessoA = p.IDProcessoA) " &
                        "LEFT JOIN TbUsuarioJU o ON o.IDUsuario = r.IDOrigem WHERE p.IDPrefeitura = @pref AND p.Cartorio = 'NÃO' AND (@user = 0 OR p.IDAtual = @user) " &
                        "AND ISNULL(r.DataHoraEnvio, p.Data) < @limite ORDER BY " & ordenacao,
                        "@pref", idPrefeitura, "@user", idUsuario, "@limite", Date.Today.AddDays(-30))
        Return ds
    End Function

    ''' <summary>Deadlines of the phases of the judicial processes that fall in the period. ordem: 1 deadline, 2 process number, 3 subject.</summary>
    Public Function ListarRelatorioPrazoProcJudicial(ByVal idPrefeitura As Integer, ByVal dataInicio As String, ByVal dataFim As String, ByVal ordem As String) As DsRelatorioPrazoJudicial
        Dim ds As New DsRelatorioPrazoJudicial
        Dim ordenacao As String = "f.PrazoData, j.Numero"
        If ordem = "2" Then ordenacao = "j.Numero, f.PrazoData"
        If ordem = "3" Then ordenacao = "j.Assunto, f.PrazoData"
        ' Only phases whose PrazoData falls in the period match, so a NULL PrazoData never does.
        ' Deadlines anywhere on the last day count because the end bound is excluded.
        banco.Preencher(ds.TbProcessoJJU, "SELECT j.IDProcessoJ, j.Numero, f.PrazoData, f.PrazoDias, f.Providencia, u.Login, j.Assunto, j.Classificacao " &
                        "FROM TbFasesJU f INNER JOIN TbProcessoJJU j ON j.IDProcessoJ = f.IDProcessoJ INNER JOIN TbUsuarioJU u ON u.IDUsuario = f.IDUsuario " &
                        "WHERE j.IDPrefeitura = @pref AND f.PrazoData >= @ini AND f.PrazoData < @fim ORDER BY " & ordenacao,
                        "@pref", idPrefeitura, "@ini", BancoDados.Data(dataInicio), "@fim", BancoDados.DiaSeguinte(dataFim))
        Return ds
    End Function

    ''' <summary>
    ''' Compared with u.Secretaria in ListarTotaisGestor, where a NULL Secretaria, including no user
    ''' at all, also counts as this one.
    ''' </summary>
    Private Const SNIJ As String = "SECRETARIA DOS NEGÓCIOS JURÍDICOS"

    ''' <summary>
    ''' Joins each judicial process j to its administrative process a by the
    ''' ProcessoJudicial.AdminDoJudicial match plus YEAR(a.Data) = j.AnoProcAdmin. As a LEFT JOIN it
    ''' keeps unmatched judicial processes with NULL a columns, and a j with several matches is
    ''' repeated. The trailing space lets the next clause follow.
    ''' </summary>
    Private Const AdminVinculado As String = "LEFT JOIN TbProcessoAJU a ON " & ProcessoJudicial.AdminDoJudicial & " AND YEAR(a.Data) = j.AnoProcAdmin "

    Private Const AdvogadoPrefeitura As String = "EXISTS (SELECT 1 FROM TbProcAdvogadoJU pa INNER JOIN TbAdvogadoJU v ON v.IDAdvogado = pa.IDAdvogado " &
        "WHERE pa.IDProcessoJ = j.IDProcessoJ AND v.AdvogadoPrefeitura = 'SIM' AND (@advogado = '' OR v.Nome = @advogado))"

    ''' <summary>
    ''' Scalar adviser of the linked administrative process. MAX picks one when several match, and
    ''' ISNULL turns no match or a NULL adviser into '', the value compared for "no adviser".
    ''' </summary>
    Private Const AssessorJudicial As String = "ISNULL((SELECT MAX(a.AssessorResp) FROM TbProcessoAJU a WHERE " & ProcessoJudicial.AdminDoJudicial & " AND YEAR(a.Data) = j.AnoProcAdmin), '')"

    ''' <summary>The judicial lists' orders, as NovoRelat3's: 1 number, 2 distribution date, 3 requerente, 4 subject.</summary>
    Private Shared Function OrdemJudiciais(ByVal ordem As Integer) As String
        ' Any code other than 2, 3 or 4 falls back to number order. Requerente is the column alias
        ' computed in ListarProcessosJudiciais, which ORDER BY may name.
        If ordem = 2 Then Return "j.DataDistribuicao, j.Numero"
        If ordem = 3 Then Return "Requerente, j.Numero"
        If ordem = 4 Then Return "j.Assunto, j.Numero"
        Return "j.Numero"
    End Function

    ''' <summary>Judicial processes counted per adviser. ordem: 1 adviser, 2 most processes first.</summary>
    Public Function ListarRelatorioAssessorResponsavel(ByVal idPrefeitura As Integer, ByVal ordem As Short) As DsRelatorioAssessor
        Dim ds As New DsRelatorioAssessor
        ' Grouping on ISNULL(a.AssessorResp, '') puts processes with no linked administrative
        ' process, or one with no adviser, into one row with an empty Assessor. Order 2 sorts by
        ' count, most first, and names break ties; any other value sorts by name.
        banco.Preencher(ds.TbProcessoJJU, "SELECT ISNULL(a.AssessorResp, '') AS Assessor, COUNT(*) AS Qtdade FROM TbProcessoJJU j " & AdminVinculado &
                        "WHERE j.IDPrefeitura = @pref GROUP BY ISNULL(a.AssessorResp, '') ORDER BY " & If(ordem = 2, "Qtdade DESC, Assessor", "Assessor"),
                        "@pref", idPrefeitura)
        Return ds
    End Function

    ''' <summary>Judicial processes of the adviser ("" = without one).</summary>
    Public Function ListarRelatorio19(ByVal idPrefeitura As Integer, ByVal assessor As String) As DsRelatorio3
        ' An empty assessor selects the processes whose AssessorJudicial is '', the no-adviser
        ' case. The order is fixed to process number.
        Return ListarProcessosJudiciais("j.IDPrefeitura = @pref AND " & AssessorJudicial & " = @assessor", OrdemJudiciais(1), "@pref", idPrefeitura, "@assessor", assessor)
    End Function

    ''' <summary>Judicial processes counted per lawyer of the city hall ("" = with none of them). ordem: 1 lawyer, 2 most processes first.</summary>
    Public Function ListarRelatorioProcessoPorAdvogadoPrefeitura(ByVal idPrefeitura As Integer, ByVal ordem As Integer) As DsRelatorioProcessoAdvogadoPrefeitura
        Dim ds As New DsRelatorioProcessoAdvogadoPrefeitura
        ' The derived table v holds only city-hall lawyers, so the LEFT JOIN yields one row per
        ' process and lawyer, or a NULL counted under '' when a process has none. A process with
        ' two such lawyers adds 1 to each, so the counts can sum to more than the number of
        ' processes.
        banco.Preencher(ds.TbProcessoJJU, "SELECT ISNULL(v.Nome, '') AS Advogado, COUNT(DISTINCT j.IDProcessoJ) AS Qtdade FROM TbProcessoJJU j " &
                        "LEFT JOIN (SELECT pa.IDProcessoJ, a.Nome FROM TbProcAdvogadoJU pa INNER JOIN TbAdvogadoJU a ON a.IDAdvogado = pa.IDAdvogado " &
                        "WHERE a.AdvogadoPrefeitura = 'SIM') v ON v.IDProcessoJ = j.IDProcessoJ WHERE j.IDPrefeitura = @pref " &
                        "GROUP BY ISNULL(v.Nome, '') ORDER BY " & If(ordem = 2, "Qtdade DESC, Advogado", "Advogado"), "@pref", idPrefeitura)
        Return ds
    End Function

    ''' <summary>Judicial processes of the lawyer of the city hall ("" = with none of them).</summary>
    Public Function ListarRelatorio21(ByVal idPrefeitura As Integer, ByVal assessor As String, ByVal ordem As Integer) As DsRelatorio3
        ' An empty name gives the NOT form: processes with no city-hall lawyer at all. Otherwise
        ' the assessor argument, bound to @advogado, restricts the EXISTS to a lawyer with exactly
        ' that name.
        Return ListarProcessosJudiciais("j.IDPrefeitura = @pref AND " & If(assessor = "", "NOT ", "") & AdvogadoPrefeitura, OrdemJudiciais(ordem),
                                        "@pref", idPrefeitura, "@advogado", assessor)
    End Function

    ''' <summary>Judicial processes with no lawyer of the city hall.</summary>
    Public Function ListarRelatorioProcessoSemAdvogado(ByVal idPrefeitura As Integer, ByVal ordem As Integer) As DsRelatorio3
        ' Delegates to the empty-name case of ListarRelatorio21, which applies NOT to
        ' AdvogadoPrefeitura.
        Return ListarRelatorio21(idPrefeitura, "", ordem)
    End Function

    ''' <summary>
    ''' Judicial processes whose last movement (their last phase, or their distribution or registration when they have
    ''' none) is more than 30 days old, of the adviser ("TODOS" = any, "SEM ASSESSOR RESPONSÁVEL" = without one).
    ''' </summary>
    Public Function ListarRelatorioProcessoJudicialMais30Dias(ByVal idPrefeitura As Integer, ByVal assessor As String, ByVal ordem As Integer) As DsRelatorio3
        If assessor = "SEM ASSESSOR RESPONSÁVEL" Then assessor = ""
        ' Last movement is the newest phase's DataHoraEnvio, else DataDistribuicao, else DataHora,
        ' and it must fall before midnight 30 days ago. A process with no phases that was
        ' distributed 40 days ago is listed, while one with a phase sent 10 days ago is not,
        ' whatever its distribution date.
        Return ListarProcessosJudiciais("j.IDPrefeitura = @pref AND (@assessor = 'TODOS' OR " & AssessorJudicial & " = @assessor) AND ISNULL((SELECT MAX(f.DataHoraEnvio) " &
                                        "FROM TbFasesJU f WHERE f.IDProcessoJ = j.IDProcessoJ), ISNULL(j.DataDistribuicao, j.DataHora)) < @limite", OrdemJudiciais(ordem),
                                        "@pref", idPrefeitura, "@assessor", assessor, "@limite", Date.Today.AddDays(-30))
    End Function

    ''' <summary>Administrative processes held by the user of this login ("TODOS" = any) without movement for 30 days (NovoRelat17's list).</summary>
    Public Function ListarRelatorioProcessoAdminSemMovto30dias(ByVal idPrefeitura As Integer, ByVal login As String, ByVal ordem As Integer) As DsProcessoCartorio
        Dim idUsuario As Integer = 0
        If login <> "TODOS" Then idUsuario = New Usuario().PegaIDUsuarioPorLogin(idPrefeitura, login)
        Return ListarRelatorioProcessoSemMovto30dias(idPrefeitura, idUsuario, CShort(ordem))
    End Function

    ''' <summary>Administrative processes in the internal archive. ordem: 1 number, 2 date, 3 subject.</summary>
    Public Function ListarRelatorioProcessoArquivoInterno(ByVal idPrefeitura As Integer, ByVal ordem As Integer) As DsProcessoCartorio
        Dim ds As New DsProcessoCartorio
        Dim ordenacao As String = "CAST(p.Numero AS INT)"
        If ordem = 2 Then ordenacao = "p.Data, CAST(p.Numero AS INT)"
        If ordem = 3 Then ordenacao = "p.Assunto, CAST(p.Numero AS INT)"
        ' Interessado is the alphabetically first interested party, or NULL when there is none.
        ' Only ArqInterno = 'SIM' processes are listed, and the holder join is inner.
        banco.Preencher(ds.TbProcessoAJU, "SELECT p.IDProcessoA, p.Numero, p.Data, p.Assunto, (SELECT MIN(t.Nome) FROM TbInteressadoJU i " &
                        "INNER JOIN TbParteJU t ON t.IDParte = i.IDParte WHERE i.IDProcessoA = p.IDProcessoA) AS Interessado, u.Login AS UsuarioAtual " &
                        "FROM TbProcessoAJU p INNER JOIN TbUsuarioJU u ON u.IDUsuario = p.IDAtual WHERE p.IDPrefeitura = @pref AND p.ArqInterno = 'SIM' " &
                        "ORDER BY " & ordenacao, "@pref", idPrefeitura)
        Return ds
    End Function

    ''' <summary>Dispatches of administrative processes not yet received, to the user of this login ("TODOS" = any). ordem: 1 number, 2 sent, 3 recipient.</summary>
    Public Function ListarRelatorioProcessoAdminPendenteRecebimento(ByVal idPrefeitura As Integer, ByVal login As String, ByVal ordem As String) As DsProcessoPendenteRecebimento
        Dim ds As New DsProcessoPendenteRecebimento
        Dim ordenacao As String = "CAST(p.Numero AS INT)"
        If ordem = "2" Then ordenacao = "r.DataHoraEnvio"
        If ordem = "3" Then ordenacao = "d.Login, r.DataHoraEnvio"
        banco.Preencher(ds.TbProcessoAJU, "SELECT p.IDProcessoA, p.Numero, p.Data, p.Assunto, o.Login AS Remetente, d.Login AS Destinatario, r.DataHoraEnvio, " &
                        "r.Providencia, r.Prazo FROM TbRemessaAJU r INNER JOIN TbProcessoAJU p ON p.IDProcessoA = r.IDProcessoA " &
                        "INNER JOIN TbUsuarioJU o ON o.IDUsuario = r.IDOrigem INNER JOIN TbUsuarioJU d ON d.IDUsuario = r.IDDestino " &
                        "WHERE p.IDPrefeitura = @pref AND r.Recebido = 'NÃO' AND (@login = 'TODOS' OR d.Login = @login) ORDER BY " & ordenacao,
                        "@pref", idPrefeitura, "@login", login)
        Return ds
    End Function

    ''' <summary>
    ''' Administrative processes (by interested party; arquivoInterno "TODOS"/"SIM"/"NÃO") and judicial ones (by plaintiff or
    ''' defendant; arquivado "TODOS"/"SIM"/"NÃO") whose party name contains the text. ordem: 1 number, 2 party, 3 type.
    ''' </summary>
    Public Function ListarRelatorioProcessoAdmineJudicialPorParte(ByVal idPrefeitura As String, ByVal nomeParte As String, ByVal arquivado As String,
                                                                  ByVal arquivoInterno As String, ByVal ordem As String) As DsRelatorio1
        Dim ds As New DsRelatorio1
        ' These names refer to the union's output columns, which take the first SELECT's aliases:
        ' Tipo, Numero and Interessado.
        Dim ordenacao As String = "Numero"
        If ordem = "2" Then ordenacao = "Interessado, Numero"
        If ordem = "3" Then ordenacao = "Tipo, Numero"
        ' DISTINCT within each half drops repeats of the same process and party name, and UNION
        ' ALL keeps both halves whole. The inner UNION merges requerentes and requeridos, so a
        ' party on both sides appears once. CONVERT style 3 renders dd/mm/yy text. idPrefeitura
        ' arrives as a string, and CInt throws if it is not numeric.
        banco.Preencher(ds.TbProcessoAJU, "SELECT DISTINCT p.IDProcessoA, 'ADMINISTRATIVO' AS Tipo, p.Numero AS Numero, CONVERT(varchar, p.Data, 3) AS Data, t.Nome AS Interessado, p.Assunto " &
                        "FROM TbProcessoAJU p INNER JOIN TbInteressadoJU i ON i.IDProcessoA = p.IDProcessoA INNER JOIN TbParteJU t ON t.IDParte = i.IDParte " &
                        "WHERE p.IDPrefeitura = @pref AND t.Nome LIKE @nome AND (@interno = 'TODOS' OR p.ArqInterno = @interno) UNION ALL " &
                        "SELECT DISTINCT j.IDProcessoJ, 'JUDICIAL', j.Numero, CONVERT(varchar, j.DataDistribuicao, 3), t.Nome, j.Assunto FROM TbProcessoJJU j " &
                        "INNER JOIN (SELECT IDProcessoJ, IDParte FROM TbRequerenteJU UNION SELECT IDProcessoJ, IDParte FROM TbRequeridoJU) pt ON pt.IDProcessoJ = j.IDProcessoJ " &
                        "INNER JOIN TbParteJU t ON t.IDParte = pt.IDParte WHERE j.IDPrefeitura = @pref AND t.Nome LIKE @nome AND (@arquivado = 'TODOS' OR j.Arquivado = @arquivado) " &
                        "ORDER BY " & ordenacao,
                        "@pref", CInt(idPrefeitura), "@nome", "%" & nomeParte & "%", "@interno", arquivoInterno, "@arquivado", arquivado)
        Return ds
    End Function

    ''' <summary>
    ''' Administrative processes held by, and judicial ones registered by, a user whose name or login contains the text.
    ''' ordem: 1 number, 2 user, 3 type.
    ''' </summary>
    Public Function ListarRelatorioProcessoAdmineJudicialPorUsuario(ByVal idPrefeitura As Integer, ByVal texto As String, ByVal ordem As Integer) As DsRelatorio1
        Dim ds As New DsRelatorio1
        Dim ordenacao As String = "Numero"
        If ordem = 2 Then ordenacao = "UsuarioAtual, Numero"
        If ordem = 3 Then ordenacao = "Tipo, Numero"
        ' The administrative half matches the user currently holding the process (IDAtual), while
        ' the judicial half matches the user who registered it. In both halves the text is tried
        ' against the name and the login.
        banco.Preencher(ds.TbProcessoAJU, "SELECT p.IDProcessoA, 'ADMINISTRATIVO' AS Tipo, p.Numero AS Numero, CONVERT(varchar, p.Data, 3) AS Data, p.Assunto, u.Login AS UsuarioAtual " &
                        "FROM TbProcessoAJU p INNER JOIN TbUsuarioJU u ON u.IDUsuario = p.IDAtual WHERE p.IDPrefeitura = @pref AND (u.Nome LIKE @texto OR u.Login LIKE @texto) " &
                        "UNION ALL SELECT j.IDProcessoJ, 'JUDICIAL', j.Numero, CONVERT(varchar, j.DataDistribuicao, 3), j.Assunto, u.Login FROM TbProcessoJJU j " &
                        "INNER JOIN TbUsuarioJU u ON u.IDUsuario = j.IDUsuario WHERE j.IDPrefeitura = @pref AND (u.Nome LIKE @texto OR u.Login LIKE @texto) " &
                        "ORDER BY " & ordenacao, "@pref", idPrefeitura, "@texto", "%" & texto & "%")
        Return ds
    End Function

    ''' <summary>NovoRelatGestor's totals.</summary>
    Public Function ListarRelatorioGestor(ByVal idPrefeitura As String) As DsGestor
        ' CInt converts the string city hall ID, throwing if it is not numeric, so this report and
        ' ListarRelatorioGestor1 share ListarTotaisGestor and its totals.
        Return ListarTotaisGestor(CInt(idPrefeitura))
    End Function

    ''' <summary>NovoRelatGestor1's totals.</summary>
    Public Function ListarRelatorioGestor1(ByVal idPrefeitura As Integer) As DsGestor
        Return ListarTotaisGestor(idPrefeitura)
    End Function

    ''' <summary>
    ''' One row of totals. An administrative process is in the general archive when its last dispatch was "PARA ARQUIVAR",
    ''' a judicial one when it is archived; otherwise it is in progress in the secretaria of the user holding it (a judicial
    ''' one: holding its linked administrative process, the SNIJ when none).
    ''' </summary>
    Private Function ListarTotaisGestor(ByVal idPrefeitura As Integer) As DsGestor
        Dim ds As New DsGestor
        ' admin and judicial are open "(SELECT COUNT(*) ... WHERE ..." fragments. Each total below
        ' appends its own AND conditions and the closing parenthesis, so every column is one
        ' scalar subquery over the same base set.
        Dim admin As String = "(SELECT COUNT(*) FROM TbProcessoAJU p INNER JOIN TbUsuarioJU u ON u.IDUsuario = p.IDAtual WHERE p.IDPrefeitura = @pref "
        ' A judicial process reaches a user only through its linked administrative process's
        ' holder (a.IDAtual). With no link, both a and u are NULL.
        Dim judicial As String = "(SELECT COUNT(*) FROM TbProcessoJJU j " & AdminVinculado & "LEFT JOIN TbUsuarioJU u ON u.IDUsuario = a.IDAtual WHERE j.IDPrefeitura = @pref "
        ' A process counts as archived when its highest-ID dispatch has Providencia 'PARA
        ' ARQUIVAR'. A process dispatched elsewhere afterwards no longer counts.
        Dim arquivoGeral As String = "p.IDProcessoA IN (SELECT r.IDProcessoA FROM TbRemessaAJU r WHERE r.Providencia = 'PARA ARQUIVAR' " &
                                     "AND r.IDRemessa = (SELECT MAX(IDRemessa) FROM TbRemessaAJU WHERE IDProcessoA = r.IDProcessoA))"
        ' A NULL Secretaria counts as the SNIJ, so a judicial process with no linked
        ' administrative process, or whose holder has no Secretaria, is counted as in the SNIJ.
        Dim naSNIJ As String = "ISNULL(u.Secretaria, @snij) = @snij"
        ' All totals come from one statement, with three parameters, that yields a single row in
        ' ds.TbProcesso. TotalProcessos adds the two base counts. The cartório 30-day total
        ' compares the latest cartório dispatch with midnight 30 days ago, and a process with no
        ' such dispatch gives NULL and is not counted.
        banco.Preencher(ds.TbProcesso, "SELECT " &
            admin & ") AS TotalProcessoAdmin, " &
            judicial & ") AS TotalProcessoJudicial, " &
            judicial & "AND j.TemProcAdmin = 'NÃO') AS TotalProcessoJudicialSemAdmin, " &
            "(SELECT COUNT(*) FROM TbPrecatorioJU WHERE IDPrefeitura = @pref) AS TotalProcessoPrecatorio, " &
            "(SELECT COUNT(*) FROM TbCorrespondenciaJU WHERE IDPrefeitura = @pref) AS TotalCorrespondencia, " &
            admin & ") + " & judicial & ") AS TotalProcessos, " &
            admin & "AND p.Cartorio = 'SIM' AND (SELECT MAX(DataHoraEnvio) FROM TbRemessaCartorioJU WHERE IDProcessoA = p.IDProcessoA) < @limite) AS TotalProcessoMais30DiasCartorio, " &
            admin & "AND p.Cartorio = 'SIM') AS TotalProcessosCartorio, " &
            judicial & "AND j.Rito = 'ESPECIAL') AS TotalProcessosEspeciais, " &
            "(SELECT COUNT(*) FROM TbDetalhesArquivoPublicacaoJU WHERE IDPrefeitura = @pref) AS TotalPublicacao, " &
            "(SELECT COUNT(*) FROM TbDetalhesArquivoPublicacaoJU WHERE IDPrefeitura = @pref AND Lida = 'NÃO') AS TotalPublicacaoNaoLida, " &
            "(SELECT COUNT(*) FROM TbDetalhesArquivoPublicacaoJU WHERE IDPrefeitura = @pref AND IDProcessoJ = 0) AS TotalPublicacaoNaoVinculada, " &
            admin & "AND p.IDProcessoA IN (SELECT IDProcessoA FROM TbRemessaAJU WHERE Recebido = 'NÃO')) AS TotalProcessosPendenteRecebimento, " &
            admin & "AND " & arquivoGeral & ") AS TotalProcessosArquivoGeral, " &
            admin & "AND p.Tipo = 'PRINCIPAL' AND NOT " & arquivoGeral & " AND " & naSNIJ & ") AS TotalProcessosAdminPrincipaisEmAndamentoNaSNIJ, " &
            admin & "AND p.Tipo = 'APENSO' AND NOT " & arquivoGeral & " AND " & naSNIJ & ") AS TotalProcessosAdminApensosEmAndamentoNaSNIJ, " &
            admin & "AND p.Tipo = 'PRINCIPAL' AND NOT " & arquivoGeral & " AND NOT " & naSNIJ & ") AS TotalProcessosAdminPrincipaisEmAndamentoEnviadoOutrasSecretarias, " &
            admin & "AND p.Tipo = 'PRINCIPAL' AND " & arquivoGeral & ") AS TotalProcessosAdminPrincipaisEnviadosArquivoGeral, " &
            admin & "AND p.Tipo = 'APENSO' AND " & arquivoGeral & ") AS TotalProcessosAdminApensosEnviadosArquivoGeral, " &
            judicial & "AND j.TipoProcesso = 'PRINCIPAL' AND j.Arquivado = 'NÃO' AND " & naSNIJ & ") AS TotalProcessosJudiciaisPrincipaisEmAndamentoSNIJ, " &
            judicial & "AND j.TipoProcesso = 'APENSO' AND j.Arquivado = 'NÃO' AND NOT " & naSNIJ & ") AS TotalProcessosJudiciaisApensosEmAndamentoOutrasSecretarias, " &
            judicial & "AND j.TipoProcesso = 'PRINCIPAL' AND j.Arquivado = 'SIM') AS TotalProcessosJudiciaisPrincipaisEnviadosArquivoGeral, " &
            judicial & "AND j.TipoProcesso = 'PRINCIPAL' AND j.Arquivado = 'NÃO' AND NOT " & naSNIJ & ") AS TotalProcessosJudiciaisPrincipaisEnviadosOutrasSecretarias",
            "@pref", idPrefeitura, "@snij", SNIJ, "@limite", Date.Today.AddDays(-30))
        Return ds
    End Function

    ''' <summary>Runs the SELECT NovoRelat1 builds (administrative processes and their filters) as given.</summary>
    Public Function ListarRelatorio1(ByVal sql As String) As DsRelatorio1
        Dim ds As New DsRelatorio1
        ' The SQL runs exactly as received, with no parameters and no city hall filter added here.
        ' The caller's text alone decides the rows and columns.
        banco.Preencher(ds.TbProcessoAJU, sql)
        Return ds
    End Function

    ''' <summary>Runs the batch NovoRelat2 builds (SELECT INTO #procju, SELECT, DROP) as given; its one result set.</summary>
    Public Function ListarRelatorio2(ByVal sql As String) As DsRelatorio2
        Dim ds As New DsRelatorio2
        ' The whole batch text runs in one call, and only its result set is read into
        ' ds.TbProcessoJJU.
        banco.Preencher(ds.TbProcessoJJU, sql)
        Return ds
    End Function

    ''' <summary>The judicial processes of the city hall with their first requerente and requerido, meeting the condition.</summary>
    Private Function ListarProcessosJudiciais(ByVal condicao As String, ByVal ordenacao As String, ByVal ParamArray parametros() As Object) As DsRelatorio3
        Dim ds As New DsRelatorio3
        ' Requerente and Requerido show the alphabetically first party of each side, or NULL when
        ' a side has none. The LEFT user join keeps processes whose registering user is missing,
        ' with a NULL Login. parametros must pair the names that condicao uses.
        banco.Preencher(ds.TbProcessoAJU, "SELECT j.IDProcessoJ, j.Numero, j.DataDistribuicao, " &
                        "(SELECT MIN(p.Nome) FROM TbRequerenteJU r INNER JOIN TbParteJU p ON p.IDParte = r.IDParte WHERE r.IDProcessoJ = j.IDProcessoJ) AS Requerente, " &
                        "(SELECT MIN(p.Nome) FROM TbRequeridoJU r INNER JOIN TbParteJU p ON p.IDParte = r.IDParte WHERE r.IDProcessoJ = j.IDProcessoJ) AS Requerido, " &
                        "j.Assunto, j.NomeForum, j.CartorioVara, j.PrefeituraComo, u.Login, j.NumProcAdmin, j.Classificacao1 " &
                        "FROM TbProcessoJJU j LEFT JOIN TbUsuarioJU u ON u.IDUsuario = j.IDUsuario WHERE " & condicao & " ORDER BY " & ordenacao, parametros)
        Return ds
    End Function

    ''' <summary>Every judicial process of the city hall. ordem: 1 number, 2 distribution date, 3 requerente, 4 subject.</summary>
    Public Function ListarRelatorio3(ByVal idPrefeitura As Integer, ByVal ordem As Integer) As DsRelatorio3
        Dim ordenacao As String = "j.Numero"
        If ordem = 2 Then ordenacao = "j.DataDistribuicao, j.Numero"
        If ordem = 3 Then ordenacao = "Requerente, j.Numero"
        If ordem = 4 Then ordenacao = "j.Assunto, j.Numero"
        Return ListarProcessosJudiciais("j.IDPrefeitura = @pref", ordenacao, "@pref", idPrefeitura)
    End Function

    ''' <summary>The judicial processes of the city hall with that classification (Classificacao1, the list of ListarClassificacaoDiego).</summary>
    Public Function ListarRelatorio9(ByVal idPrefeitura As Integer, ByVal classificacao As String) As DsRelatorio3
        ' Exact match on Classificacao1, with the order fixed to process number.
        Return ListarProcessosJudiciais("j.IDPrefeitura = @pref AND j.Classificacao1 = @classif", "j.Numero", "@pref", idPrefeitura, "@classif", classificacao)
    End Function

    ''' <summary>
    ''' Administrative processes whose links point at nothing registered: an apenso whose principal process
    ''' (number and year) is not in the city hall, or a process marked as having a judicial process that is not.
    ''' </summary>
    Public Function ListarRelatorio4(ByVal idPrefeitura As Integer) As DsInconsistenciaA
        Dim ds As New DsInconsistenciaA
        ' The CASE stops at the first true branch, so a process failing both checks gets only the
        ' first label, and the outer query keeps rows whose label is not ''. The principal numbers
        ' are compared as integers, so "007" matches "7". The judicial check skips the year test
        ' when AnoProcJudicial is 0.
        banco.Preencher(ds.TbProcessoAJU, "SELECT * FROM (SELECT p.IDProcessoA, p.Numero, p.Data, p.Tipo, p.Assunto, u.Login AS UsuarioAtual, " &
                        "CASE WHEN p.Tipo = 'APENSO' AND NOT EXISTS (SELECT 1 FROM TbProcessoAJU pp WHERE pp.IDPrefeitura = p.IDPrefeitura " &
                        "AND CAST(pp.Numero AS INT) = CAST(p.NumProcPrincipal AS INT) AND YEAR(pp.Data) = p.AnoProcPrincipal) THEN 'PROCESSO PRINCIPAL NÃO CADASTRADO' " &
                        "WHEN p.TemProcJudicial = 'SIM' AND NOT EXISTS (SELECT 1 FROM TbProcessoJJU j WHERE j.IDPrefeitura = p.IDPrefeitura " &
                        "AND j.Numero = p.NumProcJudicial AND (p.AnoProcJudicial = 0 OR YEAR(j.DataDistribuicao) = p.AnoProcJudicial)) THEN 'PROCESSO JUDICIAL NÃO CADASTRADO' " &
                        "ELSE '' END AS Inconsistencia FROM TbProcessoAJU p LEFT JOIN TbUsuarioJU u ON u.IDUsuario = p.IDAtual WHERE p.IDPrefeitura = @pref) t " &
                        "WHERE Inconsistencia <> '' ORDER BY Numero", "@pref", idPrefeitura)
        Return ds
    End Function

    ''' <summary>
    ''' Judicial processes with no phase (andamento) yet, or marked as linked to an administrative process that is
    ''' not registered. ordem: 1 number, 2 distribution date, 3 subject.
    ''' </summary>
    Public Function ListarRelatorio5(ByVal idPrefeitura As Integer, ByVal ordem As Integer) As DsInconsistenciaJ
        Dim ds As New DsInconsistenciaJ
        Dim ordenacao As String = "Numero"
        If ordem = 2 Then ordenacao = "DataDistribuicao, Numero"
        If ordem = 3 Then ordenacao = "Assunto, Numero"
        ' A process with no phase is labelled SEM ANDAMENTO even when its administrative link is
        ' also unmatched, because the first CASE branch wins. j.AnoProcAdmin = 0 drops the year
        ' test. The ordering names the derived table's columns.
        banco.Preencher(ds.TbProcessoJJU, "SELECT * FROM (SELECT j.IDProcessoJ, j.Numero, j.DataDistribuicao, j.Assunto, j.NomeForum, u.Login, " &
                        "CASE WHEN NOT EXISTS (SELECT 1 FROM TbFasesJU f WHERE f.IDProcessoJ = j.IDProcessoJ) THEN 'SEM ANDAMENTO' " &
                        "WHEN j.TemProcAdmin = 'SIM' AND NOT EXISTS (SELECT 1 FROM TbProcessoAJU a WHERE " & ProcessoJudicial.AdminDoJudicial & " " &
                        "AND (j.AnoProcAdmin = 0 OR YEAR(a.Data) = j.AnoProcAdmin)) THEN 'PROCESSO ADMINISTRATIVO NÃO CADASTRADO' " &
                        "ELSE '' END AS Inconsistencia FROM TbProcessoJJU j LEFT JOIN TbUsuarioJU u ON u.IDUsuario = j.IDUsuario WHERE j.IDPrefeitura = @pref) t " &
                        "WHERE Inconsistencia <> '' ORDER BY " & ordenacao, "@pref", idPrefeitura)
        Return ds
    End Function

    ''' <summary>
    ''' Per user of the city hall (by name, or "TODOS"), the administrative processes, judicial processes and
    ''' precatórios he registered in the period. ordem: 1 name, 2 admin., 3 judicial, 4 precatórios (most first).
    ''' </summary>
    Public Function ListarRelatorioProdutividade(ByVal idPrefeitura As Integer, ByVal nomeUsuario As String, ByVal dataInicio As String,
                                                 ByVal dataFim As String, ByVal ordem As Integer) As DsProducaoAdmin
        Dim ds As New DsProducaoAdmin
        Dim ordenacao As String = "u.Nome"
        If ordem = 2 Then ordenacao = "ProcessosAdmin DESC, u.Nome"
        If ordem = 3 Then ordenacao = "ProcessosJudiciais DESC, u.Nome"
        If ordem = 4 Then ordenacao = "Precatorios DESC, u.Nome"
        ' Pasted into three subqueries, each over its own table aliased x, so the same user and
        ' period test applies to administrative processes, judicial processes and precatórios
        ' through their DataHora and IDUsuario.
        Dim periodo As String = "x.IDUsuario = u.IDUsuario AND x.DataHora >= @ini AND x.DataHora < @fim"
        banco.Preencher(ds.TbProcessoJU, "SELECT u.Login, u.Nome, u.Secretaria, " &
                        "(SELECT COUNT(*) FROM TbProcessoAJU x WHERE " & periodo & ") AS ProcessosAdmin, " &
                        "(SELECT COUNT(*) FROM TbProcessoJJU x WHERE " & periodo & ") AS ProcessosJudiciais, " &
                        "(SELECT COUNT(*) FROM TbPrecatorioJU x WHERE " & periodo & ") AS Precatorios " &
                        "FROM TbUsuarioJU u WHERE u.IDPrefeitura = @pref AND (@nome = 'TODOS' OR u.Nome = @nome) ORDER BY " & ordenacao,
                        "@ini", BancoDados.Data(dataInicio), "@fim", FimDoPeriodo(dataFim), "@pref", idPrefeitura, "@nome", nomeUsuario)
        Return ds
    End Function

    ''' <summary>Per user of the city hall (by login, or "TODOS"), the actions audited in the period. ordem: 1 login, 2 actions (most first).</summary>
    Public Function ListarRelatorioAcoesNoSistema(ByVal idPrefeitura As Integer, ByVal dataInicio As String, ByVal dataFim As String,
                                                  ByVal login As String, ByVal ordem As Integer) As DsAcoesNoSistema
        Dim ds As New DsAcoesNoSistema
        ' The inner join plus GROUP BY lists only users with at least one audited action in the
        ' period. Order 2 sorts by count, most first, with logins breaking ties.
        banco.Preencher(ds.TbAuditoriaJU, "SELECT u.Login, COUNT(*) AS Acoes, u.Nome FROM TbAuditoriaJU a INNER JOIN TbUsuarioJU u ON u.IDUsuario = a.IDUsuario " &
                        "WHERE a.IDPrefeitura = @pref AND a.DataHora >= @ini AND a.DataHora < @fim AND (@login = 'TODOS' OR u.Login = @login) " &
                        "GROUP BY u.Login, u.Nome ORDER BY " & If(ordem = 2, "COUNT(*) DESC, u.Login", "u.Login"),
                        "@pref", idPrefeitura, "@ini", BancoDados.Data(dataInicio), "@fim", FimDoPeriodo(dataFim), "@login", login)
        Return ds
    End Function

    ''' <summary>The day after the period's last day (NULL when there is none): periods include their last day.</summary>
    Private Shared Function FimDoPeriodo(ByVal data As String) As Object
        ' A Date result becomes the next day at the same time, and callers use it as an excluded
        ' bound. If dataFim's day is N, a row at N 23:59 is before N+1 and counts. Any non-Date
        ' result, the no-date case, is returned unchanged.
        Dim fim As Object = BancoDados.Data(data)
        Return If(TypeOf fim Is Date, CDate(fim).AddDays(1), fim)
    End Function

End Class
