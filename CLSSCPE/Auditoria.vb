''' <summary>
''' Records one TbAuditoriaJU row per action a user takes, stamped with the web server's clock, and
''' reads those rows back by process, by single row, or by user and period. The action is free text,
''' so a process is found by matching the end of that text. Every listing joins TbUsuarioJU with an
''' inner join, so audit rows whose user has no row there drop out. Both public detail methods
''' delegate to one private query.
''' </summary>
Public Class Auditoria

    Private ReadOnly banco As New BancoDados

    Public Sub RegistrarAcaoEfetuada(ByVal idPrefeitura As Integer, ByVal acao As String, ByVal idUsuario As Integer)
        banco.Executar("INSERT INTO TbAuditoriaJU (IDPrefeitura, IDUsuario, Acao, DataHora) VALUES (@pref, @user, @acao, @data)",
                       "@pref", idPrefeitura, "@user", idUsuario, "@acao", acao, "@data", Date.Now)
    End Sub

    ''' <summary>ID of the newest audit row of the city hall with exactly this action text.</summary>
    Public Function PegaIDAuditoria(ByVal idPrefeitura As Integer, ByVal acao As String) As Integer
        ' MAX picks the newest matching row. When no action text matches exactly, the NULL becomes
        ' 0.
        Return banco.Numero("SELECT MAX(IDAuditoria) FROM TbAuditoriaJU WHERE IDPrefeitura = @pref AND Acao = @acao",
                            "@pref", idPrefeitura, "@acao", acao)
    End Function

    ''' <summary>The audit rows of the city hall whose action names the process ("... PROCESSO JUDICIAL N° 123").</summary>
    Public Function ListarAuditoriaProcesso(ByVal idPrefeitura As Integer, ByVal processo As String) As DsDetalhesAuditoria1
        Dim ds As New DsDetalhesAuditoria1
        ' The pattern has a leading % only, so the action must end with the text. "123" matches
        ' "... N° 123" but also "... N° 1123".
        banco.Preencher(ds.TbAuditoria, "SELECT a.IDAuditoria, a.IDUsuario, a.DataHora, u.Login, a.Acao FROM TbAuditoriaJU a " &
                        "INNER JOIN TbUsuarioJU u ON u.IDUsuario = a.IDUsuario WHERE a.IDPrefeitura = @pref AND a.Acao LIKE @texto " &
                        "ORDER BY a.IDAuditoria DESC", "@pref", idPrefeitura, "@texto", "%" & processo)
        Return ds
    End Function

    Public Function ListarDetalheAuditoriaProcessoJudicial(ByVal idAcao As Integer) As DsDetalhesAuditoria1
        Return ListarDetalheAuditoria(idAcao)
    End Function

    Public Function ListarDetalheAuditoriaProcessoAdmin(ByVal idAcao As Integer) As DsDetalhesAuditoria1
        Return ListarDetalheAuditoria(idAcao)
    End Function

    ''' <summary>
    ''' Selects a single row by IDAuditoria, without checking the city hall.
    ''' </summary>
    Private Function ListarDetalheAuditoria(ByVal idAcao As Integer) As DsDetalhesAuditoria1
        Dim ds As New DsDetalhesAuditoria1
        banco.Preencher(ds.TbAuditoria, "SELECT a.DataHora, u.Login, u.Nome, a.Acao FROM TbAuditoriaJU a " &
                        "INNER JOIN TbUsuarioJU u ON u.IDUsuario = a.IDUsuario WHERE a.IDAuditoria = @id", "@id", idAcao)
        Return ds
    End Function

    ''' <summary>The process's interested parties as they are now, beside the audited action.</summary>
    Public Function ListarDetalheAuditoriaPartesProcessoAdmin(ByVal idProcesso As Integer) As DsDetalhesPartesAuditoria1
        Dim ds As New DsDetalhesPartesAuditoria1
        ' The parties are read from the current TbInteressadoJU links, not from the time of the
        ' audited action.
        banco.Preencher(ds.TbPartes, "SELECT p.Nome, p.TipoPessoa, p.CPF FROM TbInteressadoJU i INNER JOIN TbParteJU p ON p.IDParte = i.IDParte " &
                        "WHERE i.IDProcessoA = @proc ORDER BY p.Nome", "@proc", idProcesso)
        Return ds
    End Function

    ''' <summary>The actions the user did in the period (NovoRelat12). ordem: 2 newest first, otherwise oldest first.</summary>
    Public Function ListarAcoesEfetuadas(ByVal idPrefeitura As Integer, ByVal idUsuario As Integer, ByVal dataInicio As String, ByVal dataFim As String, ByVal ordem As Integer) As DsAcoes
        Dim ds As New DsAcoes
        ' @fim is the day after dataFim, and the test is "<", so an action at 23:59 on the last
        ' day is still included. Any ordem other than 2 sorts oldest first.
        banco.Preencher(ds.TbAuditoriaJU, "SELECT DataHora, Acao FROM TbAuditoriaJU WHERE IDPrefeitura = @pref AND IDUsuario = @user AND DataHora >= @ini AND DataHora < @fim " &
                        "ORDER BY DataHora" & If(ordem = 2, " DESC", ""),
                        "@pref", idPrefeitura, "@user", idUsuario, "@ini", BancoDados.Data(dataInicio), "@fim", BancoDados.DiaSeguinte(dataFim))
        Return ds
    End Function

End Class
