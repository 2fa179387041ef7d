''' <summary>
''' Administrative processes (TbProcessoAJU), their interested parties (TbInteressadoJU) and their
''' dispatches (TbRemessaAJU). IDAtual is the user holding the process: the one who registered it,
''' then the recipient of each dispatch.
''' </summary>
Public Class ProcessoAdministrativo

    Private ReadOnly banco As New BancoDados

    Private Const Colunas As String = "IDProcessoA, IDPrefeitura, IDUsuario, IDAtual, Numero, Data, DataHora, QtdeVolume, Tipo, NumProcPrincipal, AnoProcPrincipal, Assunto, Obs, Classificacao, TemProcJudicial, NumProcJudicial, AnoProcJudicial, TemAnexo, ExpAviso, NumOrdem, AssessorResp, Importado, ArqInterno, Cartorio"

    ''' <summary>Number of administrative processes of the user's city hall.</summary>
    Public Function PegaTotalProcessosAdministrativosCadastrados(ByVal idUsuario As Integer) As Integer
        Return banco.Numero("SELECT COUNT(*) FROM TbProcessoAJU WHERE IDPrefeitura = (SELECT IDPrefeitura FROM TbUsuarioJU WHERE IDUsuario = @user)",
                            "@user", idUsuario)
    End Function

    ''' <summary>
    ''' Processes of the city hall that match the WHERE fragment the page builds (it names the table
    ''' TbProcessoAJU), with the login of the user holding each one (UsuarioAtual).
    ''' </summary>
    Public Function ListarProcessoAdminPorNumero(ByVal idPrefeitura As Integer, ByVal filtro As String) As DsProcessoAJU
        Dim ds As New DsProcessoAJU
        banco.Preencher(ds.TbProcessoAJU, "SELECT " & Colunas & ", (SELECT Login FROM TbUsuarioJU WHERE TbUsuarioJU.IDUsuario = TbProcessoAJU.IDAtual) AS UsuarioAtual " &
                        "FROM TbProcessoAJU WHERE IDPrefeitura = @pref AND (" & filtro & ") ORDER BY Numero", "@pref", idPrefeitura)
        Return ds
    End Function

    ''' <summary>One process of the city hall as row 0.</summary>
    Public Function ListarProcessoAdmin(ByVal idPrefeitura As Integer, ByVal idProcesso As Integer) As DsProcessoAJU
        Dim ds As New DsProcessoAJU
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
        Dim dataProcesso As Date = CDate(BancoDados.Data(data))
        If banco.Numero("SELECT COUNT(*) FROM TbProcessoAJU WHERE IDPrefeitura = @pref AND Numero = @num AND YEAR(Data) = @ano",
                        "@pref", idPrefeitura, "@num", numero, "@ano", dataProcesso.Year) > 0 Then Return 0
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
        banco.Executar("UPDATE TbProcessoAJU SET Numero = @num, Data = @data, QtdeVolume = @qtde, Tipo = @tipo, NumProcPrincipal = @numpp, AnoProcPrincipal = @anopp, " &
                       "Assunto = @assunto, Obs = @obs, Classificacao = @classif, TemProcJudicial = @temjud, NumProcJudicial = @numjud, AnoProcJudicial = @anojud, " &
                       "TemAnexo = @anexo, ExpAviso = @aviso, NumOrdem = @ordem, AssessorResp = @assessor WHERE IDProcessoA = @id",
                       "@num", numero, "@data", BancoDados.Data(data), "@qtde", qtdeVolume, "@tipo", tipo, "@numpp", numProcPrincipal, "@anopp", anoProcPrincipal,
                       "@assunto", assunto, "@obs", obs, "@classif", classificacao, "@temjud", temProcJudicial, "@numjud", numProcJudicial,
                       "@anojud", anoProcJudicial, "@anexo", temAnexo, "@aviso", nExterno, "@ordem", numOrdem, "@assessor", assessorResp, "@id", idProcesso)
    End Sub

    Public Sub IncluirInteressadoProcesso(ByVal idProcesso As Integer, ByVal idParte As Integer)
        banco.Executar("INSERT INTO TbInteressadoJU (IDProcessoA, IDParte) VALUES (@proc, @parte)", "@proc", idProcesso, "@parte", idParte)
    End Sub

    Public Sub RemoverInteressadosProcesso(ByVal idProcesso As Integer)
        banco.Executar("DELETE FROM TbInteressadoJU WHERE IDProcessoA = @proc", "@proc", idProcesso)
    End Sub

    ''' <summary>The process's interested parties (IDParte first).</summary>
    Public Function ListarInteressadosDoProcesso(ByVal idProcesso As Integer) As DsInteressado
        Dim ds As New DsInteressado
        banco.Preencher(ds.TbInteressadoJU, "SELECT p.IDParte, p.Nome, p.CPF FROM TbInteressadoJU i INNER JOIN TbParteJU p ON p.IDParte = i.IDParte " &
                        "WHERE i.IDProcessoA = @proc ORDER BY p.Nome", "@proc", idProcesso)
        Return ds
    End Function

    Public Function PegaIDUsuarioQueEstaComOProcesso(ByVal idProcesso As Integer) As Integer
        Return banco.Numero("SELECT IDAtual FROM TbProcessoAJU WHERE IDProcessoA = @id", "@id", idProcesso)
    End Function

    ''' <summary>The cartório, or the login of the user holding the process.</summary>
    Public Function VerificaLocalFisicoProcesso(ByVal idProcesso As Integer) As String
        Return banco.Texto("SELECT CASE WHEN p.Cartorio = 'NÃO' THEN u.Login ELSE 'CARTÓRIO' END FROM TbProcessoAJU p " &
                           "INNER JOIN TbUsuarioJU u ON u.IDUsuario = p.IDAtual WHERE p.IDProcessoA = @id", "@id", idProcesso)
    End Function

    Public Function PegaAssessorResponsavel(ByVal idPrefeitura As Integer, ByVal idProcesso As Integer) As String
        Return banco.Texto("SELECT AssessorResp FROM TbProcessoAJU WHERE IDPrefeitura = @pref AND IDProcessoA = @id", "@pref", idPrefeitura, "@id", idProcesso)
    End Function

    ''' <summary>The principal of an apenso (its number and year are stored on the apenso); 0 when there is none.</summary>
    Public Function PegaIDProcessoPrincipal(ByVal idPrefeitura As Integer, ByVal idProcesso As Integer) As Integer
        Dim apenso As DsProcessoAJU = ListarProcessoAdmin(idPrefeitura, idProcesso)
        If apenso.TbProcessoAJU.Count = 0 OrElse apenso.TbProcessoAJU(0).Tipo <> "APENSO" Then Return 0
        Return banco.Numero("SELECT MAX(IDProcessoA) FROM TbProcessoAJU WHERE IDPrefeitura = @pref AND CAST(Numero AS INT) = @num AND YEAR(Data) = @ano",
                            "@pref", idPrefeitura, "@num", CInt(Val(apenso.TbProcessoAJU(0).NumProcPrincipal)), "@ano", apenso.TbProcessoAJU(0).AnoProcPrincipal)
    End Function

    ''' <summary>The apensos whose principal is this process.</summary>
    Public Function ListarProcessosApensos(ByVal idPrefeitura As Integer, ByVal idProcesso As Integer) As DsProcessoAJU
        Dim ds As New DsProcessoAJU
        Dim principal As DsProcessoAJU = ListarProcessoAdmin(idPrefeitura, idProcesso)
        If principal.TbProcessoAJU.Count = 0 OrElse principal.TbProcessoAJU(0).IsDataNull() Then Return ds
        banco.Preencher(ds.TbProcessoAJU, "SELECT " & Colunas & " FROM TbProcessoAJU WHERE IDPrefeitura = @pref AND Tipo = 'APENSO' " &
                        "AND CAST(NumProcPrincipal AS INT) = @num AND AnoProcPrincipal = @ano ORDER BY Numero",
                        "@pref", idPrefeitura, "@num", CInt(Val(principal.TbProcessoAJU(0).Numero)), "@ano", principal.TbProcessoAJU(0).Data.Year)
        Return ds
    End Function

    ''' <summary>
    ''' Dispatches the process: a TbRemessaAJU row awaiting receipt (deadline at dataPrazo), and the
    ''' recipient becomes the user holding it.
    ''' </summary>
    Public Sub IncluirRemessaProcessoAdmin(ByVal idProcesso As Integer, ByVal idOrigem As Integer, ByVal idDestino As Integer, ByVal providencia As String,
                                           ByVal prazo As Integer, ByVal dataPrazo As String, ByVal expAviso As String, ByVal expDocs As String, ByVal lido As String)
        banco.Executar("INSERT INTO TbRemessaAJU (IDProcessoA, IDOrigem, IDDestino, Providencia, Prazo, PrazoData, ExpAviso, ExpDocs, Lido, DataHoraEnvio, Recebido) " &
                       "VALUES (@proc, @origem, @destino, @prov, @prazo, @data, @aviso, @docs, @lido, @agora, 'NÃO')",
                       "@proc", idProcesso, "@origem", idOrigem, "@destino", idDestino, "@prov", providencia, "@prazo", prazo,
                       "@data", BancoDados.Data(dataPrazo), "@aviso", expAviso, "@docs", expDocs, "@lido", lido, "@agora", Date.Now)
        banco.Executar("UPDATE TbProcessoAJU SET IDAtual = @destino WHERE IDProcessoA = @proc", "@destino", idDestino, "@proc", idProcesso)
    End Sub

    ''' <summary>The process's dispatches, oldest first, with the senders' and recipients' logins.</summary>
    Public Function ListarDetalhesProcAdmin(ByVal idProcesso As Integer) As DsDetalhesAJU
        Dim ds As New DsDetalhesAJU
        banco.Preencher(ds.TbRemessaAJU, "SELECT r.IDRemessa, r.DataHoraEnvio, o.Login AS Origem, d.Login AS Destino, r.Providencia, r.Prazo, r.PrazoData, " &
                        "r.Recebido, r.DataHoraRecebimento FROM TbRemessaAJU r INNER JOIN TbUsuarioJU o ON o.IDUsuario = r.IDOrigem " &
                        "INNER JOIN TbUsuarioJU d ON d.IDUsuario = r.IDDestino WHERE r.IDProcessoA = @proc ORDER BY r.IDRemessa", "@proc", idProcesso)
        Return ds
    End Function

End Class
