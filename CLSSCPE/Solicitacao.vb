''' <summary>
''' Deadline-extension requests (TbSolicitacaoJU): the user holding an administrative process asks for
''' more days on the deadline of the last dispatch of it; a supervisor authorizes the request, possibly
''' with other days, which moves that dispatch's deadline, or refuses it.
''' </summary>
Public Class Solicitacao

    Private ReadOnly banco As New BancoDados

    Private Const Consulta As String = "SELECT s.IDSolicitacao, p.Numero, u.Login AS Solicitante, s.DataHora, s.Motivo, s.DiasPrazoAtual, s.DataPrazoAtual, " &
        "s.DiasNovoPrazo, s.DataNovoPrazo, s.Status, s.Obs, s.IDProcessoA FROM TbSolicitacaoJU s INNER JOIN TbProcessoAJU p ON p.IDProcessoA = s.IDProcessoA " &
        "INNER JOIN TbUsuarioJU u ON u.IDUsuario = s.IDUsuario"

    ''' <summary>The city hall's requests of that status (PENDENTE, AUTORIZADA, RECUSADA), newest first.</summary>
    Public Function ListarSolicitacoes(ByVal idPrefeitura As Integer, ByVal tipo As String) As DsSolicitacaoJU
        Dim ds As New DsSolicitacaoJU
        banco.Preencher(ds.TbSolicitacaoJU, Consulta & " WHERE s.IDPrefeitura = @pref AND s.Status = @status ORDER BY s.IDSolicitacao DESC",
                        "@pref", idPrefeitura, "@status", tipo)
        Return ds
    End Function

    Public Function PegaDadosSolicitacao(ByVal idSolicitacao As Integer) As DsSolicitacaoJU
        Dim ds As New DsSolicitacaoJU
        banco.Preencher(ds.TbSolicitacaoJU, Consulta & " WHERE s.IDSolicitacao = @id", "@id", idSolicitacao)
        Return ds
    End Function

    ''' <summary>
    ''' The user asks for dias more days on the deadline of the process's last dispatch; 0 when a request
    ''' for the process is already pending, else the new request's ID.
    ''' </summary>
    Public Function IncluirSolicitacao(ByVal idProcesso As Integer, ByVal idUsuario As Integer, ByVal dias As Integer, ByVal motivo As String) As Integer
        If banco.Numero("SELECT COUNT(*) FROM TbSolicitacaoJU WHERE IDProcessoA = @proc AND Status = 'PENDENTE'", "@proc", idProcesso) > 0 Then Return 0
        Dim remessa As New DataTable
        banco.Preencher(remessa, "SELECT r.IDRemessa, r.Prazo, r.PrazoData, p.IDPrefeitura FROM TbRemessaAJU r INNER JOIN TbProcessoAJU p ON p.IDProcessoA = r.IDProcessoA " &
                        "WHERE r.IDRemessa = (SELECT MAX(IDRemessa) FROM TbRemessaAJU WHERE IDProcessoA = @proc)", "@proc", idProcesso)
        Dim prazoData As Date = CDate(remessa.Rows(0)("PrazoData"))
        Return banco.Inserir("INSERT INTO TbSolicitacaoJU (IDPrefeitura, IDProcessoA, IDRemessa, IDUsuario, DataHora, Motivo, DiasPrazoAtual, DataPrazoAtual, DiasNovoPrazo, DataNovoPrazo, Status) " &
                             "VALUES (@pref, @proc, @remessa, @user, @agora, @motivo, @dias, @data, @novosDias, @novaData, 'PENDENTE')",
                             "@pref", remessa.Rows(0)("IDPrefeitura"), "@proc", idProcesso, "@remessa", remessa.Rows(0)("IDRemessa"), "@user", idUsuario,
                             "@agora", Date.Now, "@motivo", motivo, "@dias", remessa.Rows(0)("Prazo"), "@data", prazoData, "@novosDias", dias,
                             "@novaData", prazoData.AddDays(dias))
    End Function

    ''' <summary>Authorizes the request with dias more days up to novaData, which becomes the deadline of its dispatch.</summary>
    Public Sub AutorizarSolicitacao(ByVal idSolicitacao As Integer, ByVal dias As Integer, ByVal novaData As String, ByVal obs As String)
        banco.Executar("UPDATE TbSolicitacaoJU SET Status = 'AUTORIZADA', DiasNovoPrazo = @dias, DataNovoPrazo = @data, Obs = @obs WHERE IDSolicitacao = @id",
                       "@dias", dias, "@data", BancoDados.Data(novaData), "@obs", obs, "@id", idSolicitacao)
        banco.Executar("UPDATE TbRemessaAJU SET Prazo = Prazo + @dias, PrazoData = @data WHERE IDRemessa = (SELECT IDRemessa FROM TbSolicitacaoJU WHERE IDSolicitacao = @id)",
                       "@dias", dias, "@data", BancoDados.Data(novaData), "@id", idSolicitacao)
    End Sub

    Public Sub RecusarSolicitacao(ByVal idSolicitacao As Integer, ByVal obs As String)
        banco.Executar("UPDATE TbSolicitacaoJU SET Status = 'RECUSADA', Obs = @obs WHERE IDSolicitacao = @id", "@obs", obs, "@id", idSolicitacao)
    End Sub

End Class
