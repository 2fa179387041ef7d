''' <summary>
''' The cartório (the physical place that keeps administrative processes). A user dispatches a process
''' there (TbRemessaCartorioJU, Recebido 'NÃO', and TbProcessoAJU.Cartorio 'SIM'); a cartório user
''' receives it (Recebido 'SIM'); the cartório returns it to the user holding it (TbCartorioDevolveJU,
''' Recebido 'NÃO' until that user receives it, and Cartorio back to 'NÃO').
''' </summary>
Public Class Cartorio

    Private ReadOnly banco As New BancoDados

    ''' <summary>Processes of the city hall in the cartório, with their last dispatch there, received or not.</summary>
    Private Const Consulta As String = "SELECT p.IDProcessoA, p.Numero, p.Data, p.Assunto, p.Tipo, p.ArqInterno, u.Login AS Remetente, " &
        "r.DataHoraEnvio, r.DataHoraRecebimento FROM TbProcessoAJU p " &
        "INNER JOIN TbRemessaCartorioJU r ON r.IDProcessoA = p.IDProcessoA " &
        "AND r.IDRemessaCartorio = (SELECT MAX(IDRemessaCartorio) FROM TbRemessaCartorioJU WHERE IDProcessoA = p.IDProcessoA) " &
        "INNER JOIN TbUsuarioJU u ON u.IDUsuario = r.IDUsuario WHERE p.IDPrefeitura = @pref AND p.Cartorio = 'SIM' AND r.Recebido = @recebido"

    ''' <summary>The sort orders of the pages' lists: 1 number, 2 date, 3 subject.</summary>
    Private Shared Function Ordem(ByVal ordenacao As Int16) As String
        Select Case ordenacao
            Case 2 : Return " ORDER BY p.Data, CAST(p.Numero AS INT)"
            Case 3 : Return " ORDER BY p.Assunto, CAST(p.Numero AS INT)"
            Case Else : Return " ORDER BY CAST(p.Numero AS INT), p.Data"
        End Select
    End Function

    Private Function Listar(ByVal recebido As String, ByVal filtro As String, ByVal ordenacao As Int16, ByVal idPrefeitura As Integer, ParamArray parametros() As Object) As DsProcessoAJU
        Dim ds As New DsProcessoAJU
        Dim todos As New List(Of Object) From {"@pref", idPrefeitura, "@recebido", recebido}
        todos.AddRange(parametros)
        banco.Preencher(ds.TbProcessoAJU, Consulta & filtro & Ordem(ordenacao), todos.ToArray())
        Return ds
    End Function

    ''' <summary>True when the process is in the cartório or on its way there (TbProcessoAJU.Cartorio other than 'NÃO').</summary>
    Public Function VerificaSeProcessoEstaNoCartorio(ByVal idProcesso As Integer) As Boolean
        Return banco.Numero("SELECT COUNT(*) FROM TbProcessoAJU WHERE IDProcessoA = @id AND Cartorio <> 'NÃO'", "@id", idProcesso) > 0
    End Function

    ''' <summary>True when a dispatch of the process to a user, or its return from the cartório, waits to be received.</summary>
    Public Function VerificaSeProcessoFoiEnviadoParaUsuarioEEstaPendenteRecebimento(ByVal idProcesso As Integer) As Boolean
        Return banco.Numero("SELECT COUNT(*) FROM TbRemessaAJU WHERE IDProcessoA = @id AND Recebido = 'NÃO'", "@id", idProcesso) +
               banco.Numero("SELECT COUNT(*) FROM TbCartorioDevolveJU WHERE IDProcessoA = @id AND Recebido = 'NÃO'", "@id", idProcesso) > 0
    End Function

    ''' <summary>The user dispatches the process to the cartório, where it waits to be received.</summary>
    Public Sub IncluirRemessaCartorarios(ByVal idProcesso As Integer, ByVal idUsuario As Integer)
        banco.Executar("INSERT INTO TbRemessaCartorioJU (IDProcessoA, IDUsuario, DataHoraEnvio, Recebido) VALUES (@id, @user, @agora, 'NÃO')",
                       "@id", idProcesso, "@user", idUsuario, "@agora", Date.Now)
        banco.Executar("UPDATE TbProcessoAJU SET Cartorio = 'SIM' WHERE IDProcessoA = @id", "@id", idProcesso)
    End Sub

    ''' <summary>Processes dispatched to the cartório and not received yet.</summary>
    Public Function ListarProcessosRemetidosAoCartorio(ByVal idPrefeitura As Integer, ByVal ordenacao As Int16) As DsProcessoAJU
        Return Listar("NÃO", "", ordenacao, idPrefeitura)
    End Function

    Public Function ListarProcessosRemetidosAoCartorioPorNumero(ByVal idPrefeitura As Integer, ByVal numero As String) As DsProcessoAJU
        Return Listar("NÃO", " AND CAST(p.Numero AS INT) = @num", 1, idPrefeitura, "@num", CLng(Val(numero)))
    End Function

    ''' <summary>The cartório user receives the process.</summary>
    Public Sub ReceberProcessoCartorario(ByVal idProcesso As Integer, ByVal idUsuario As Integer)
        banco.Executar("UPDATE TbRemessaCartorioJU SET Recebido = 'SIM', IDUsuarioCartorio = @user, DataHoraRecebimento = @agora " &
                       "WHERE IDProcessoA = @id AND Recebido = 'NÃO'", "@id", idProcesso, "@user", idUsuario, "@agora", Date.Now)
    End Sub

    ''' <summary>Processes the cartório has received and keeps.</summary>
    Public Function ListarProcessosRecebidosCartorio(ByVal idPrefeitura As Integer, ByVal ordenacao As Int16) As DsProcessoAJU
        Return Listar("SIM", "", ordenacao, idPrefeitura)
    End Function

    Public Function ListarProcessosRecebidosCartorioPorNumero(ByVal idPrefeitura As Integer, ByVal numero As String) As DsProcessoAJU
        Return Listar("SIM", " AND CAST(p.Numero AS INT) = @num", 1, idPrefeitura, "@num", CLng(Val(numero)))
    End Function

    ''' <summary>Searches of the processes the cartório keeps.</summary>
    Public Function ListarProcessosRemetidosPorNumero(ByVal idPrefeitura As Integer, ByVal numero As String) As DsProcessoAJU
        Return ListarProcessosRecebidosCartorioPorNumero(idPrefeitura, numero)
    End Function

    Public Function ListarProcessosRemetidosPorParte(ByVal idPrefeitura As Integer, ByVal nome As String, ByVal ordenacao As Int16) As DsProcessoAJU
        Return Listar("SIM", " AND p.IDProcessoA IN (SELECT i.IDProcessoA FROM TbInteressadoJU i INNER JOIN TbParteJU t ON t.IDParte = i.IDParte WHERE t.Nome LIKE @nome)",
                      ordenacao, idPrefeitura, "@nome", "%" & nome & "%")
    End Function

    Public Function ListarProcessosRemetidosPorAssunto(ByVal idPrefeitura As Integer, ByVal assunto As String, ByVal ordenacao As Int16) As DsProcessoAJU
        Return Listar("SIM", " AND p.Assunto LIKE @assunto", ordenacao, idPrefeitura, "@assunto", "%" & assunto & "%")
    End Function

    ''' <summary>Processes filed (autuados) on that day, given as dd/mm/yyyy.</summary>
    Public Function ListarProcessosRemetidosPorDataAutuacao(ByVal idPrefeitura As Integer, ByVal data As String, ByVal ordenacao As Int16) As DsProcessoAJU
        Dim dia As Date = CDate(BancoDados.Data(data)).Date
        Return Listar("SIM", " AND p.Data >= @dia AND p.Data < @seguinte", ordenacao, idPrefeitura, "@dia", dia, "@seguinte", dia.AddDays(1))
    End Function

    ''' <summary>The cartório returns the process to the user holding it, who has to receive it.</summary>
    Public Sub DevolverProcessoCartorioParaUsuario(ByVal idProcesso As Integer)
        banco.Executar("INSERT INTO TbCartorioDevolveJU (IDProcessoA, IDUsuario, DataHora, Recebido) " &
                       "SELECT IDProcessoA, IDAtual, @agora, 'NÃO' FROM TbProcessoAJU WHERE IDProcessoA = @id", "@id", idProcesso, "@agora", Date.Now)
        banco.Executar("UPDATE TbProcessoAJU SET Cartorio = 'NÃO' WHERE IDProcessoA = @id", "@id", idProcesso)
    End Sub

    ''' <summary>Sets the internal-archive flag ("SIM"/"NÃO") of a process the cartório keeps.</summary>
    Public Sub AtualizaStatusArquivoInterno(ByVal idProcesso As Integer, ByVal status As String)
        banco.Executar("UPDATE TbProcessoAJU SET ArqInterno = @status WHERE IDProcessoA = @id", "@id", idProcesso, "@status", status)
    End Sub

End Class
