''' <summary>
''' Reads and writes the judicial processes of a city hall, along with their lookup lists, parties,
''' lawyers, phases and reports. Almost every method builds a parameterized statement and passes it
''' to the shared BancoDados instance, with parameter names and values as alternating arguments. The
''' lookup lists (rites, events, prognoses, classifications) are scoped by IDPrefeitura, and the
''' list methods that take an ID treat 0 as all. Parties, lawyers, phases and attachment records are
''' kept in their own tables keyed by IDProcessoJ, and deletion clears those tables before the
''' process row. The report methods all pass through one private builder, which adds the city hall
''' and role filters and links each process to the administrative process it names.
''' </summary>
Public Class ProcessoJudicial

    ''' <summary>
    ''' The one database helper for this object; every query in the class goes through it.
    ''' </summary>
    Private ReadOnly banco As New BancoDados

    ''' <summary>
    ''' The administrative process a (of the city hall) that the judicial process j names: ProcAdmin stores its number
    ''' zero-padded and the judicial process keeps it as typed, so the two are compared as numbers.
    ''' </summary>
    Friend Const AdminDoJudicial As String = "a.IDPrefeitura = j.IDPrefeitura AND CAST(a.Numero AS INT) = CAST(j.NumProcAdmin AS INT)"

#Region "Ritos"

    ''' <summary>Rites of the city hall; idRito 0 = all.</summary>
    Public Function ListarRito(ByVal idPrefeitura As Integer, ByVal idRito As Integer) As DsRito
        Dim ds As New DsRito
        ' "@id = 0 OR" makes the ID test optional: idRito 0 returns every rite of the city hall,
        ' while idRito 7 returns only rite 7, and only if it belongs to that city hall; results
        ' are ordered by name.
        banco.Preencher(ds.TbRito, "SELECT IDRito, Rito FROM TbRito WHERE IDPrefeitura = @pref AND (@id = 0 OR IDRito = @id) ORDER BY Rito",
                        "@pref", idPrefeitura, "@id", idRito)
        Return ds
    End Function

    ''' <summary>Inserts the rite; 0 when the city hall already has it, else the new ID.</summary>
    Public Function IncluirRito(ByVal idPrefeitura As Integer, ByVal rito As String) As Integer
        ' The duplicate test compares the exact rite text within this city hall only, so the same
        ' text may still exist under another IDPrefeitura.
        If banco.Numero("SELECT COUNT(*) FROM TbRito WHERE IDPrefeitura = @pref AND Rito = @rito", "@pref", idPrefeitura, "@rito", rito) > 0 Then Return 0
        Return banco.Inserir("INSERT INTO TbRito (IDPrefeitura, Rito) VALUES (@pref, @rito)", "@pref", idPrefeitura, "@rito", rito)
    End Function

    Public Sub AlterarRito(ByVal idRito As Integer, ByVal rito As String)
        ' The row is chosen by IDRito alone; the city hall is not part of the WHERE.
        banco.Executar("UPDATE TbRito SET Rito = @rito WHERE IDRito = @id", "@rito", rito, "@id", idRito)
    End Sub

    Public Sub ExcluirRito(ByVal idRito As Integer)
        banco.Executar("DELETE FROM TbRito WHERE IDRito = @id", "@id", idRito)
    End Sub

#End Region

#Region "Eventos"

    ''' <summary>Events of the city hall; idEvento 0 = all.</summary>
    Public Function ListarEvento(ByVal idPrefeitura As Integer, ByVal idEvento As Integer) As DsEvento
        Dim ds As New DsEvento
        ' Same pattern as ListarRito: idEvento 0 lists all events of the city hall, ordered by
        ' name.
        banco.Preencher(ds.TbEvento, "SELECT IDEvento, Evento FROM TbEvento WHERE IDPrefeitura = @pref AND (@id = 0 OR IDEvento = @id) ORDER BY Evento",
                        "@pref", idPrefeitura, "@id", idEvento)
        Return ds
    End Function

    ''' <summary>Inserts the event; 0 when the city hall already has it, else the new ID.</summary>
    Public Function IncluirEvento(ByVal idPrefeitura As Integer, ByVal evento As String) As Integer
        ' Compares the event text exactly, and only within this city hall, before the insert below
        ' runs.
        If banco.Numero("SELECT COUNT(*) FROM TbEvento WHERE IDPrefeitura = @pref AND Evento = @evento", "@pref", idPrefeitura, "@evento", evento) > 0 Then Return 0
        Return banco.Inserir("INSERT INTO TbEvento (IDPrefeitura, Evento) VALUES (@pref, @evento)", "@pref", idPrefeitura, "@evento", evento)
    End Function

#End Region

#Region "Prognósticos"

    ''' <summary>Prognoses of the city hall; idPrognostico 0 = all.</summary>
    Public Function ListarPrognostico(ByVal idPrefeitura As Integer, ByVal idPrognostico As Integer) As DsPrognostico
        Dim ds As New DsPrognostico
        ' idPrognostico 0 lists every prognosis of the city hall; any other value narrows the
        ' result to that ID.
        banco.Preencher(ds.TbPrognostico, "SELECT IDPrognostico, Prognostico FROM TbPrognostico WHERE IDPrefeitura = @pref AND (@id = 0 OR IDPrognostico = @id) ORDER BY Prognostico",
                        "@pref", idPrefeitura, "@id", idPrognostico)
        Return ds
    End Function

    ''' <summary>Inserts the prognosis; 0 when the city hall already has it, else the new ID.</summary>
    Public Function IncluirPrognostico(ByVal idPrefeitura As Integer, ByVal prognostico As String) As Integer
        ' The duplicate test uses the exact prognosis text within this city hall.
        If banco.Numero("SELECT COUNT(*) FROM TbPrognostico WHERE IDPrefeitura = @pref AND Prognostico = @prog", "@pref", idPrefeitura, "@prog", prognostico) > 0 Then Return 0
        Return banco.Inserir("INSERT INTO TbPrognostico (IDPrefeitura, Prognostico) VALUES (@pref, @prog)", "@pref", idPrefeitura, "@prog", prognostico)
    End Function

#End Region

    ''' <summary>ID of the city hall's judicial process with this number, distributed in that year; 0 when there is none.</summary>
    Public Function PegaIDProcessoJudic(ByVal idPrefeitura As Integer, ByVal numero As String, ByVal ano As Integer) As Integer
        ' MAX reduces several matches to the highest ID. The year comes from DataDistribuicao, so
        ' a process whose distribution date is NULL has a NULL year and never matches.
        Return banco.Numero("SELECT MAX(IDProcessoJ) FROM TbProcessoJJU WHERE IDPrefeitura = @pref AND Numero = @num AND YEAR(DataDistribuicao) = @ano",
                            "@pref", idPrefeitura, "@num", numero, "@ano", ano)
    End Function

    ''' <summary>
    ''' The two process readers share this column list, so both fill TbProcessoJJU with the same
    ''' columns; it also reads Arquivado, Importado and Assessor, which IncluirProcessoJudic does
    ''' not write.
    ''' </summary>
    Private Const ColunasProcesso As String = "IDProcessoJ, IDPrefeitura, IDUsuario, Numero, DataDistribuicao, QtdeVolume, TipoProcesso, " &
        "NumProcessoOrigem, AnoProcessoOrigem, NumOrdem, AnoOrdem, NomeForum, CartorioVara, Assunto, Obs, Classificacao, TemProcAdmin, " &
        "NumProcAdmin, AnoProcAdmin, ValorCausa, TemAnexos, PrefeituraComo, NossoNumero, AnoNovoNumero, IDOrigem, Setor, Rito, " &
        "Classificacao1, Arquivado, Importado, Assessor"

    ''' <summary>Number of judicial processes of the user's city hall.</summary>
    Public Function PegaTotalProcessosJudiciaisCadastrados(ByVal idUsuario As Integer) As Integer
        ' The subquery finds the user's city hall. For an unknown user it yields NULL, the
        ' comparison matches no row and the count is 0.
        Return banco.Numero("SELECT COUNT(*) FROM TbProcessoJJU WHERE IDPrefeitura = (SELECT IDPrefeitura FROM TbUsuarioJU WHERE IDUsuario = @user)",
                            "@user", idUsuario)
    End Function

    ''' <summary>One process of the city hall (row 0).</summary>
    Public Function ListarProcessoJudic(ByVal idPrefeitura As Integer, ByVal idProcessoJ As Integer) As DsProcessoJJU
        Dim ds As New DsProcessoJJU
        ' Filtering on the city hall as well as the ID means that an ID from another city hall
        ' gives an empty table, not that row.
        banco.Preencher(ds.TbProcessoJJU, "SELECT " & ColunasProcesso & " FROM TbProcessoJJU WHERE IDPrefeitura = @pref AND IDProcessoJ = @id",
                        "@pref", idPrefeitura, "@id", idProcessoJ)
        Return ds
    End Function

    ''' <summary>Processes of the city hall that match the WHERE fragment the search page builds.</summary>
    Public Function ListarProcessoJudicPorFiltro(ByVal idPrefeitura As Integer, ByVal filtro As String) As DsProcessoJJU
        Dim ds As New DsProcessoJJU
        ' The caller's fragment is wrapped in parentheses so that an OR inside it stays under the
        ' city hall test: "A OR B" becomes IDPrefeitura = @pref AND (A OR B). Only @pref is bound,
        ' so the fragment must carry its own values.
        banco.Preencher(ds.TbProcessoJJU, "SELECT " & ColunasProcesso & " FROM TbProcessoJJU WHERE IDPrefeitura = @pref AND (" & filtro & ") ORDER BY Numero",
                        "@pref", idPrefeitura)
        Return ds
    End Function

    Public Function ListarClassificacaoTalrefen(ByVal idPrefeitura As Integer) As DsClassificacaoJU
        ' Returns exactly what ListarClassificacao gives; the next public function does the same.
        Return ListarClassificacao(idPrefeitura)
    End Function

    Public Function ListarClassificacaoDiego(ByVal idPrefeitura As Integer) As DsClassificacaoJU
        Return ListarClassificacao(idPrefeitura)
    End Function

    Private Function ListarClassificacao(ByVal idPrefeitura As Integer) As DsClassificacaoJU
        Dim ds As New DsClassificacaoJU
        ' Lists all classifications of the city hall by name, with no ID filter, unlike the rite,
        ' event and prognosis lists.
        banco.Preencher(ds.TbClassificacaoJU, "SELECT IDClassificacao, Classificacao FROM TbClassificacaoJU WHERE IDPrefeitura = @pref ORDER BY Classificacao",
                        "@pref", idPrefeitura)
        Return ds
    End Function

    ''' <summary>Registers the process; 0 when the city hall already has one with that number, else the new ID.</summary>
    Public Function IncluirProcessoJudic(ByVal idPrefeitura As Integer, ByVal idUsuario As Integer, ByVal numero As String, ByVal dataDistribuicao As String,
                                         ByVal qtdeVolume As String, ByVal tipoProcesso As String, ByVal numProcOrigem As String, ByVal anoProcOrigem As Integer,
                                         ByVal numOrdem As String, ByVal anoOrdem As Integer, ByVal nomeForum As String, ByVal cartorioVara As String,
                                         ByVal assunto As String, ByVal obs As String, ByVal classificacao As String, ByVal temProcAdmin As String,
                                         ByVal numProcAdmin As String, ByVal anoProcAdmin As Integer, ByVal valorCausa As Double, ByVal temAnexos As String,
                                         ByVal prefeituraComo As String, ByVal nossoNumero As String, ByVal anoNovoNumero As Integer, ByVal idOrigem As Integer,
                                         ByVal setor As String, ByVal rito As String, ByVal classificacao1 As String) As Integer
        ' The duplicate test compares Numero exactly as typed. "0001234-56" and "000123456" count
        ' as different numbers here, although PegaIDProcessoJudicPorNumero treats them as one.
        If banco.Numero("SELECT COUNT(*) FROM TbProcessoJJU WHERE IDPrefeitura = @pref AND Numero = @numero", "@pref", idPrefeitura, "@numero", numero) > 0 Then Return 0
        ' DataHora takes the application clock at insert time, and the distribution date string
        ' goes through BancoDados.Data, as every date string in this class does. Arquivado,
        ' Importado and Assessor are missing from the column list, so they get whatever the table
        ' supplies.
        Return banco.Inserir("INSERT INTO TbProcessoJJU (IDPrefeitura, IDUsuario, DataHora, Numero, DataDistribuicao, QtdeVolume, TipoProcesso, NumProcessoOrigem, " &
                             "AnoProcessoOrigem, NumOrdem, AnoOrdem, NomeForum, CartorioVara, Assunto, Obs, Classificacao, TemProcAdmin, NumProcAdmin, AnoProcAdmin, " &
                             "ValorCausa, TemAnexos, PrefeituraComo, NossoNumero, AnoNovoNumero, IDOrigem, Setor, Rito, Classificacao1) " &
                             "VALUES (@pref, @user, @agora, @numero, @data, @volume, @tipo, @origem, @anoOrigem, @ordem, @anoOrdem, @forum, @vara, @assunto, @obs, " &
                             "@classif, @temAdmin, @numAdmin, @anoAdmin, @valor, @anexos, @como, @nosso, @anoNovo, @idOrigem, @setor, @rito, @classif1)",
                             "@pref", idPrefeitura, "@user", idUsuario, "@agora", Date.Now, "@numero", numero, "@data", BancoDados.Data(dataDistribuicao),
                             "@volume", qtdeVolume, "@tipo", tipoProcesso, "@origem", numProcOrigem, "@anoOrigem", anoProcOrigem, "@ordem", numOrdem,
                             "@anoOrdem", anoOrdem, "@forum", nomeForum, "@vara", cartorioVara, "@assunto", assunto, "@obs", obs, "@classif", classificacao,
                             "@temAdmin", temProcAdmin, "@numAdmin", numProcAdmin, "@anoAdmin", anoProcAdmin, "@valor", valorCausa, "@anexos", temAnexos,
                             "@como", prefeituraComo, "@nosso", nossoNumero, "@anoNovo", anoNovoNumero, "@idOrigem", idOrigem, "@setor", setor,
                             "@rito", rito, "@classif1", classificacao1)
    End Function

    ''' <summary>Updates the process (the user who registered it stays).</summary>
    Public Sub AlterarProcessoJudic(ByVal idUsuario As Integer, ByVal idProcessoJ As Integer, ByVal numero As String, ByVal dataDistribuicao As String,
                                    ByVal qtdeVolume As String, ByVal tipoProcesso As String, ByVal numProcOrigem As String, ByVal anoProcOrigem As Integer,
                                    ByVal numOrdem As String, ByVal anoOrdem As Integer, ByVal nomeForum As String, ByVal cartorioVara As String,
                                    ByVal assunto As String, ByVal obs As String, ByVal classificacao As String, ByVal temProcAdmin As String,
                                    ByVal numProcAdmin As String, ByVal anoProcAdmin As Integer, ByVal valorCausa As Double, ByVal temAnexos As String,
                                    ByVal prefeituraComo As String, ByVal nossoNumero As String, ByVal anoNovoNumero As Integer, ByVal idOrigem As Integer,
                                    ByVal setor As String, ByVal rito As String, ByVal classificacao1 As String, ByVal arquivado As String)
        ' Every editable column, Arquivado included, is overwritten from the arguments. Callers
        ' must therefore pass the current values of any fields they do not mean to change. The row
        ' is chosen by IDProcessoJ alone.
        banco.Executar("UPDATE TbProcessoJJU SET Numero = @numero, DataDistribuicao = @data, QtdeVolume = @volume, TipoProcesso = @tipo, " &
                       "NumProcessoOrigem = @origem, AnoProcessoOrigem = @anoOrigem, NumOrdem = @ordem, AnoOrdem = @anoOrdem, NomeForum = @forum, " &
                       "CartorioVara = @vara, Assunto = @assunto, Obs = @obs, Classificacao = @classif, TemProcAdmin = @temAdmin, NumProcAdmin = @numAdmin, " &
                       "AnoProcAdmin = @anoAdmin, ValorCausa = @valor, TemAnexos = @anexos, PrefeituraComo = @como, NossoNumero = @nosso, " &
                       "AnoNovoNumero = @anoNovo, IDOrigem = @idOrigem, Setor = @setor, Rito = @rito, Classificacao1 = @classif1, Arquivado = @arquivado " &
                       "WHERE IDProcessoJ = @id",
                       "@numero", numero, "@data", BancoDados.Data(dataDistribuicao), "@volume", qtdeVolume, "@tipo", tipoProcesso,
                       "@origem", numProcOrigem, "@anoOrigem", anoProcOrigem, "@ordem", numOrdem, "@anoOrdem", anoOrdem, "@forum", nomeForum,
                       "@vara", cartorioVara, "@assunto", assunto, "@obs", obs, "@classif", classificacao, "@temAdmin", temProcAdmin,
                       "@numAdmin", numProcAdmin, "@anoAdmin", anoProcAdmin, "@valor", valorCausa, "@anexos", temAnexos, "@como", prefeituraComo,
                       "@nosso", nossoNumero, "@anoNovo", anoNovoNumero, "@idOrigem", idOrigem, "@setor", setor, "@rito", rito,
                       "@classif1", classificacao1, "@arquivado", arquivado, "@id", idProcessoJ)
    End Sub

    ''' <summary>Deletes the process with its parties, lawyers, phases and attachment records.</summary>
    Public Sub ExcluirProcessoJudic(ByVal idProcessoJ As Integer)
        ' The rows in the party, lawyer and phase tables go first and the TbProcessoJJU row last.
        ' Each DELETE is a separate call.
        For Each tabela In {"TbRequerenteJU", "TbRequeridoJU", "TbProcAdvogadoJU", "TbFasesJU", "TbProcessoJJU"}
            banco.Executar("DELETE FROM " & tabela & " WHERE IDProcessoJ = @id", "@id", idProcessoJ)
        Next
        ' Attachment records match on IDRegistro together with Tipo = 2, so records of other Tipo
        ' values that share the same numeric ID are kept.
        banco.Executar("DELETE FROM TbArquivoAnexo WHERE Tipo = 2 AND IDRegistro = @id", "@id", idProcessoJ)
    End Sub

    ''' <summary>Table of the parties of one side: 1 = requerentes, 2 = requeridos.</summary>
    Private Shared Function TabelaPartes(ByVal tipo As Integer) As String
        ' Any tipo other than 1 selects the requeridos table, so 0 or 3 behave like 2.
        Return If(tipo = 1, "TbRequerenteJU", "TbRequeridoJU")
    End Function

    Public Sub IncluirPartesNoProcesso(ByVal idProcessoJ As Integer, ByVal tipo As Integer, ByVal idParte As Integer)
        ' The table name comes from TabelaPartes, never from caller text, so only the two link
        ' tables can be written.
        banco.Executar("INSERT INTO " & TabelaPartes(tipo) & " (IDProcessoJ, IDParte) VALUES (@id, @parte)", "@id", idProcessoJ, "@parte", idParte)
    End Sub

    Public Sub RemoverParteProcesso(ByVal idProcessoJ As Integer, ByVal tipo As Integer)
        ' Removes every party on that side of the process in one statement; this class has no
        ' single-party removal.
        banco.Executar("DELETE FROM " & TabelaPartes(tipo) & " WHERE IDProcessoJ = @id", "@id", idProcessoJ)
    End Sub

    Public Function ListarPartesDoProcesso(ByVal idProcessoJ As Integer, ByVal tipo As Integer) As DsParteJU
        Dim ds As New DsParteJU
        ' The IN subquery returns each party once, even if it is linked to this side more than
        ' once, and sorts the parties by name.
        banco.Preencher(ds.TbParteJU, "SELECT IDParte, TipoPessoa, Nome, CPF, RG, Cidade, Estado, Celular, Fone, Email FROM TbParteJU " &
                        "WHERE IDParte IN (SELECT IDParte FROM " & TabelaPartes(tipo) & " WHERE IDProcessoJ = @id) ORDER BY Nome", "@id", idProcessoJ)
        Return ds
    End Function

    ''' <summary>Links a lawyer to one side of the process: 1 = requerente, 2 = requerido.</summary>
    Public Sub IncluirAdvogadosNoProcesso(ByVal idProcessoJ As Integer, ByVal tipo As Integer, ByVal idAdvogado As Integer)
        ' The lawyer's side is stored as the Tipo value itself, rather than choosing a table as
        ' parties do. RemoverAdvogadosNoProcesso and ListarAdvogadosNoProcesso filter on the same
        ' value.
        banco.Executar("INSERT INTO TbProcAdvogadoJU (IDProcessoJ, IDAdvogado, Tipo) VALUES (@id, @adv, @tipo)",
                       "@id", idProcessoJ, "@adv", idAdvogado, "@tipo", tipo)
    End Sub

    Public Sub RemoverAdvogadosNoProcesso(ByVal idProcessoJ As Integer, ByVal tipo As Integer)
        ' Clears only the lawyers of the given side; the other side's links stay.
        banco.Executar("DELETE FROM TbProcAdvogadoJU WHERE IDProcessoJ = @id AND Tipo = @tipo", "@id", idProcessoJ, "@tipo", tipo)
    End Sub

    Public Function ListarAdvogadosNoProcesso(ByVal idProcessoJ As Integer, ByVal tipo As Integer) As DsAdvogadoJU
        Dim ds As New DsAdvogadoJU
        ' Through IN, each lawyer linked to that side appears once, sorted by name.
        banco.Preencher(ds.TbAdvogadoJU, "SELECT IDAdvogado, Nome, OAB, CPF, Celular, Fone, Email FROM TbAdvogadoJU " &
                        "WHERE IDAdvogado IN (SELECT IDAdvogado FROM TbProcAdvogadoJU WHERE IDProcessoJ = @id AND Tipo = @tipo) ORDER BY Nome",
                        "@id", idProcessoJ, "@tipo", tipo)
        Return ds
    End Function

#Region "Fases (andamentos)"

    ''' <summary>
    ''' Providencia is aliased as Andamento, so the dataset column is Andamento while the table
    ''' column stays Providencia. The text ends in a space so callers can append their WHERE clause
    ''' directly.
    ''' </summary>
    Private Const ColunasFase As String = "SELECT IDFase, IDProcessoJ, DataHoraEnvio, Providencia AS Andamento, PrazoDias, PrazoData, ExpAviso FROM TbFasesJU "

    ''' <summary>The phases of the process, newest first.</summary>
    Public Function ListarFaseProcessoJudic(ByVal idProcessoJ As Integer) As DsFasesJU
        Dim ds As New DsFasesJU
        ' Sorts by DataHoraEnvio, newest first; phases with equal timestamps fall back to the
        ' higher IDFase first.
        banco.Preencher(ds.TbFasesJU, ColunasFase & "WHERE IDProcessoJ = @id ORDER BY DataHoraEnvio DESC, IDFase DESC", "@id", idProcessoJ)
        Return ds
    End Function

    ''' <summary>One phase (row 0).</summary>
    Public Function ListarFaseProcessoJudicEspecifica(ByVal idFase As Integer) As DsFasesJU
        Dim ds As New DsFasesJU
        ' The phase is looked up by IDFase alone, without its process.
        banco.Preencher(ds.TbFasesJU, ColunasFase & "WHERE IDFase = @id", "@id", idFase)
        Return ds
    End Function

    ''' <summary>Records a phase: its text, the deadline (days and date), the alert and e-mail flags, its date and who registered it.</summary>
    Public Sub IncluirFaseProcessoJudic(ByVal idProcessoJ As Integer, ByVal andamento As String, ByVal prazoDias As Integer, ByVal dataPrazo As String,
                                        ByVal expAviso As String, ByVal email As String, ByVal dataCadastro As String, ByVal idUsuario As Integer)
        ' DataHoraEnvio takes the caller's dataCadastro, not the clock, and
        ' ListarFaseProcessoJudic orders phases by that value.
        banco.Executar("INSERT INTO TbFasesJU (IDProcessoJ, IDUsuario, Providencia, PrazoDias, PrazoData, ExpAviso, Email, DataHoraEnvio) " &
                       "VALUES (@proc, @user, @andamento, @dias, @prazo, @aviso, @email, @data)",
                       "@proc", idProcessoJ, "@user", idUsuario, "@andamento", andamento, "@dias", prazoDias, "@prazo", BancoDados.Data(dataPrazo),
                       "@aviso", expAviso, "@email", email, "@data", BancoDados.Data(dataCadastro))
    End Sub

    Public Sub AlterarFaseProcessoJudic(ByVal idFase As Integer, ByVal andamento As String, ByVal prazoDias As Integer, ByVal prazoData As String, ByVal expAviso As String)
        ' Email, DataHoraEnvio and IDUsuario are left as they were.
        banco.Executar("UPDATE TbFasesJU SET Providencia = @andamento, PrazoDias = @dias, PrazoData = @prazo, ExpAviso = @aviso WHERE IDFase = @id",
                       "@andamento", andamento, "@dias", prazoDias, "@prazo", BancoDados.Data(prazoData), "@aviso", expAviso, "@id", idFase)
    End Sub

    Public Sub ExcluirFaseProcessoJudic(ByVal idFase As Integer)
        banco.Executar("DELETE FROM TbFasesJU WHERE IDFase = @id", "@id", idFase)
    End Sub

#End Region

    ''' <summary>ID of the city hall's judicial process with this number (compared without . , / -); 0 when there is none.</summary>
    Public Function PegaIDProcessoJudicPorNumero(ByVal idPrefeitura As Integer, ByVal numero As String) As Integer
        ' Both sides drop . , / and - before comparing, so "0001234-56.2020" and "0001234562020"
        ' both become "0001234562020". Spaces are not removed, and MAX keeps the highest ID when
        ' several rows match.
        Return banco.Numero("SELECT MAX(IDProcessoJ) FROM TbProcessoJJU WHERE IDPrefeitura = @pref AND " &
                            "REPLACE(REPLACE(REPLACE(REPLACE(Numero, '.', ''), ',', ''), '/', ''), '-', '') = @num",
                            "@pref", idPrefeitura, "@num", numero.Replace(".", "").Replace(",", "").Replace("/", "").Replace("-", ""))
    End Function

    ''' <summary>Processes of the city hall matching the condition, with the administrative process each names.</summary>
    Private Function RelatorioProcJudic(ByVal idPrefeitura As Integer, ByVal ret As Integer, ByVal condicao As String, ByVal ParamArray parametros() As Object) As DsRelatorioProcJudic
        Dim ds As New DsRelatorioProcJudic
        ' The caller's parameters go first and @pref and @como are appended after them, so a
        ' condition must not use those two names.
        Dim todos As New List(Of Object)(parametros)
        ' ret 1 gives 'REQUERENTE', ret 2 gives 'REQUERIDA', and any other value gives '', which
        ' switches off the role test in the WHERE.
        todos.AddRange(New Object() {"@pref", idPrefeitura, "@como", If(ret = 1, "REQUERENTE", If(ret = 2, "REQUERIDA", ""))})
        ' The subquery matches administrative processes through AdminDoJudicial and also requires
        ' YEAR(a.Data) to equal AnoProcAdmin. It keeps the highest IDProcessoA, or NULL when none
        ' matches. Both number columns must hold digit-only text for the INT casts to work. The
        ' condition is placed after the fixed tests.
        banco.Preencher(ds.TbProcessoJJU, "SELECT j.IDProcessoJ, j.Numero, j.DataDistribuicao, j.Assunto, j.NomeForum, j.PrefeituraComo, " &
                        "(SELECT MAX(a.IDProcessoA) FROM TbProcessoAJU a WHERE " & AdminDoJudicial & " AND YEAR(a.Data) = j.AnoProcAdmin) AS IDProcessoA " &
                        "FROM TbProcessoJJU j WHERE j.IDPrefeitura = @pref AND (@como = '' OR j.PrefeituraComo = @como) AND " & condicao & " ORDER BY j.Numero",
                        todos.ToArray())
        Return ds
    End Function

    Public Function ListarRelatorioProcJudicSemFiltro(ByVal idPrefeitura As Integer, ByVal ret As Integer) As DsRelatorioProcJudic
        ' "1 = 1" keeps the fixed "AND" in the builder valid when no extra condition is wanted.
        Return RelatorioProcJudic(idPrefeitura, ret, "1 = 1")
    End Function

    ''' <summary>Processes distributed on that day.</summary>
    Public Function ListarRelatorioProcJudicPorData(ByVal idPrefeitura As Integer, ByVal data As String, ByVal ret As Integer) As DsRelatorioProcJudic
        ' The string is turned into a Date so that the range below can be built from it.
        Dim dia As Date = CDate(BancoDados.Data(data))
        ' Uses a half-open range: for day D, rows from midnight of D up to, but not including,
        ' midnight of D+1 match. Any time of day therefore qualifies, and the next day is
        ' excluded.
        Return RelatorioProcJudic(idPrefeitura, ret, "j.DataDistribuicao >= @dia AND j.DataDistribuicao < @seguinte", "@dia", dia, "@seguinte", dia.AddDays(1))
    End Function

    ''' <summary>Processes the user registered.</summary>
    Public Function ListarRelatorioProcJudicPorUsuario(ByVal idPrefeitura As Integer, ByVal idUsuario As Integer, ByVal ret As Integer) As DsRelatorioProcJudic
        Return RelatorioProcJudic(idPrefeitura, ret, "j.IDUsuario = @user", "@user", idUsuario)
    End Function

    Public Function ListarRelatorioProcJudicPorNumero(ByVal idPrefeitura As Integer, ByVal numero As String, ByVal ret As Integer) As DsRelatorioProcJudic
        ' The number is trimmed and wrapped in % for a substring match; an empty number becomes
        ' '%%', which matches every non-NULL Numero.
        Return RelatorioProcJudic(idPrefeitura, ret, "j.Numero LIKE @num", "@num", "%" & numero.Trim() & "%")
    End Function

    Public Function ListarRelatorioProcJudicPorNumeroOrdem(ByVal idPrefeitura As Integer, ByVal numOrdem As String, ByVal ret As Integer) As DsRelatorioProcJudic
        ' Exact match after trimming, so a partial order number returns nothing.
        Return RelatorioProcJudic(idPrefeitura, ret, "j.NumOrdem = @ordem", "@ordem", numOrdem.Trim())
    End Function

    Public Function ListarRelatorioProcJudicPorNossoNumero(ByVal idPrefeitura As Integer, ByVal nossoNumero As String, ByVal ret As Integer) As DsRelatorioProcJudic
        ' Exact match on the trimmed value, as in the order-number report.
        Return RelatorioProcJudic(idPrefeitura, ret, "j.NossoNumero = @nosso", "@nosso", nossoNumero.Trim())
    End Function

    Public Function ListarRelatorioProcJudicPorAdvogado(ByVal idPrefeitura As Integer, ByVal nome As String, ByVal ret As Integer) As DsRelatorioProcJudic
        ' Matches lawyers on either side, since the subquery has no Tipo filter. The name is not
        ' trimmed before it is wrapped in %.
        Return RelatorioProcJudic(idPrefeitura, ret, "j.IDProcessoJ IN (SELECT pa.IDProcessoJ FROM TbProcAdvogadoJU pa INNER JOIN TbAdvogadoJU v ON v.IDAdvogado = pa.IDAdvogado WHERE v.Nome LIKE @nome)",
                                  "@nome", "%" & nome & "%")
    End Function

    ''' <summary>Processes with a party of that name on the side given (1 requerente, 2 requerido).</summary>
    Public Function ListarRelatorioProcJudicPorParte(ByVal idPrefeitura As Integer, ByVal nome As String, ByVal tipo As Integer, ByVal ret As Integer) As DsRelatorioProcJudic
        ' A tipo other than 1 searches the requeridos, the same rule TabelaPartes follows.
        Return RelatorioProcJudic(idPrefeitura, ret, "j.IDProcessoJ IN (SELECT l.IDProcessoJ FROM " & If(tipo = 1, "TbRequerenteJU", "TbRequeridoJU") &
                                  " l INNER JOIN TbParteJU t ON t.IDParte = l.IDParte WHERE t.Nome LIKE @nome)", "@nome", "%" & nome & "%")
    End Function

    Public Function ListarRelatorioProcJudicPorAssunto(ByVal idPrefeitura As Integer, ByVal assunto As String, ByVal ret As Integer) As DsRelatorioProcJudic
        ' Substring match on the subject, untrimmed.
        Return RelatorioProcJudic(idPrefeitura, ret, "j.Assunto LIKE @assunto", "@assunto", "%" & assunto & "%")
    End Function

    Public Function ListarRelatorioProcJudicPorForum(ByVal idPrefeitura As Integer, ByVal nomeForum As String, ByVal ret As Integer) As DsRelatorioProcJudic
        ' Exact, untrimmed match on the forum name.
        Return RelatorioProcJudic(idPrefeitura, ret, "j.NomeForum = @forum", "@forum", nomeForum)
    End Function

    ''' <summary>Toggles the process's status (Arquivado SIM / NÃO), from NovoRelat2.</summary>
    Public Sub AlterarStatusProcessoJudicial(ByVal idProcessoJ As Integer)
        ' Only 'SIM' becomes 'NÃO'. Any other value, including NULL (the CASE test is not true for
        ' NULL), becomes 'SIM'.
        banco.Executar("UPDATE TbProcessoJJU SET Arquivado = CASE WHEN Arquivado = 'SIM' THEN 'NÃO' ELSE 'SIM' END WHERE IDProcessoJ = @id", "@id", idProcessoJ)
    End Sub

End Class
