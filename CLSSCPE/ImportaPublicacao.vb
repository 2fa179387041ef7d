''' <summary>
''' The publications imported from the publications service (TbDetalhesArquivoPublicacaoJU), by day.
''' An imported publication whose process number (without punctuation) is the number of exactly one
''' judicial process of its city hall is linked to it: it then also is one of that process's
''' publications (TbPublicacaoJU), the ones Consultas/Publicacoes and the phase pages list.
''' </summary>
Public Class ImportaPublicacao

    Private ReadOnly banco As New BancoDados

    Private Const Consulta As String = "SELECT IDDetalhe, DataPublicacao, NumeroProcesso, Diario, Orgao, Vara, Cidade, Teor, Observacao, Lida FROM TbDetalhesArquivoPublicacaoJU "

    ''' <summary>Stores one publication the service sent (dataPublicacao as the service writes it); 0 when the city hall already has it.</summary>
    Public Function IncluirDetalheArquivoPublicacao(ByVal idPrefeitura As Integer, ByVal codPublicacao As Integer, ByVal anoPublicacao As Integer, ByVal dataPublicacao As String,
                                                    ByVal numeroProcesso As String, ByVal diario As String, ByVal orgao As String, ByVal vara As String,
                                                    ByVal cidade As String, ByVal teor As String) As Integer
        If banco.Numero("SELECT COUNT(*) FROM TbDetalhesArquivoPublicacaoJU WHERE IDPrefeitura = @pref AND CodPublicacao = @cod AND AnoPublicacao = @ano",
                        "@pref", idPrefeitura, "@cod", codPublicacao, "@ano", anoPublicacao) > 0 Then Return 0
        Dim id As Integer = banco.Inserir("INSERT INTO TbDetalhesArquivoPublicacaoJU (IDPrefeitura, CodPublicacao, AnoPublicacao, DataPublicacao, NumeroProcesso, Diario, Orgao, Vara, Cidade, Teor, DataImportacao) " &
                                          "VALUES (@pref, @cod, @ano, @data, @num, @diario, @orgao, @vara, @cidade, @teor, @agora)",
                                          "@pref", idPrefeitura, "@cod", codPublicacao, "@ano", anoPublicacao, "@data", CDate(BancoDados.Data(dataPublicacao)).Date,
                                          "@num", numeroProcesso, "@diario", diario, "@orgao", orgao, "@vara", vara, "@cidade", cidade, "@teor", teor, "@agora", Date.Now)
        Vincular(id)
        Return id
    End Function

    ''' <summary>The days the city hall has imported publications of, newest first, with how many and how many unread.</summary>
    Public Function ListarArquivosImportados(ByVal idPrefeitura As Integer) As DsDetalheArquivo
        Dim ds As New DsDetalheArquivo
        banco.Preencher(ds.TbDetalhesArquivoPublicacaoJU, "SELECT DataPublicacao, COUNT(*) AS Quantidade, SUM(CASE WHEN Lida = 'NÃO' THEN 1 ELSE 0 END) AS NaoLidas " &
                        "FROM TbDetalhesArquivoPublicacaoJU WHERE IDPrefeitura = @pref GROUP BY DataPublicacao ORDER BY DataPublicacao DESC", "@pref", idPrefeitura)
        Return ds
    End Function

    ''' <summary>The publications of the day (dd/MM/yyyy); ordem 1 = as imported, 2 = by process number.</summary>
    Public Function ListarDetalhesArquivo(ByVal dataPublicacao As String, ByVal idPrefeitura As Integer, ByVal ordem As Integer) As DsDetalheArquivo
        Return ListarPorPeriodo(idPrefeitura, dataPublicacao, dataPublicacao, If(ordem = 2, "NumeroProcesso, IDDetalhe", "IDDetalhe"))
    End Function

    ''' <summary>The publications of the days from dataInicio to dataFim (dd/MM/yyyy).</summary>
    Public Function ListarTeorPublicacaoPorPeriodo(ByVal idPrefeitura As Integer, ByVal dataInicio As String, ByVal dataFim As String) As DsDetalheArquivo
        Return ListarPorPeriodo(idPrefeitura, dataInicio, dataFim, "DataPublicacao, IDDetalhe")
    End Function

    Private Function ListarPorPeriodo(ByVal idPrefeitura As Integer, ByVal dataInicio As String, ByVal dataFim As String, ByVal ordem As String) As DsDetalheArquivo
        Dim ds As New DsDetalheArquivo
        banco.Preencher(ds.TbDetalhesArquivoPublicacaoJU, Consulta & "WHERE IDPrefeitura = @pref AND DataPublicacao >= @ini AND DataPublicacao < @fim ORDER BY " & ordem,
                        "@pref", idPrefeitura, "@ini", BancoDados.Data(dataInicio), "@fim", BancoDados.DiaSeguinte(dataFim))
        Return ds
    End Function

    ''' <summary>One imported publication with its text (row 0).</summary>
    Public Function ListarTeorPublicacao(ByVal idDetalhe As Integer) As DsDetalheArquivo
        Dim ds As New DsDetalheArquivo
        banco.Preencher(ds.TbDetalhesArquivoPublicacaoJU, Consulta & "WHERE IDDetalhe = @id", "@id", idDetalhe)
        Return ds
    End Function

    Public Sub LerPublicacaoImportada(ByVal idDetalhe As Integer)
        banco.Executar("UPDATE TbDetalhesArquivoPublicacaoJU SET Lida = 'SIM' WHERE IDDetalhe = @id", "@id", idDetalhe)
    End Sub

    Public Function PegaObservacaoPublicacao(ByVal idDetalhe As Integer) As String
        Return banco.Texto("SELECT Observacao FROM TbDetalhesArquivoPublicacaoJU WHERE IDDetalhe = @id", "@id", idDetalhe)
    End Function

    Public Sub AlterarDetalhesArquivoPublicacao(ByVal idDetalhe As Integer, ByVal observacao As String)
        banco.Executar("UPDATE TbDetalhesArquivoPublicacaoJU SET Observacao = @obs WHERE IDDetalhe = @id", "@obs", observacao, "@id", idDetalhe)
    End Sub

    ''' <summary>Corrects the process number of the publication and links it again; returns how many processes have that number (1 = linked).</summary>
    Public Function AlterarNumeroProcessoPublicacao(ByVal idDetalhe As Integer, ByVal numero As String) As Integer
        banco.Executar("UPDATE TbDetalhesArquivoPublicacaoJU SET NumeroProcesso = @num WHERE IDDetalhe = @id", "@num", numero, "@id", idDetalhe)
        Return Vincular(idDetalhe)
    End Function

    ''' <summary>
    ''' Links the publication to the one judicial process of its city hall with its number (compared
    ''' without . , / -), or unlinks it when none or several have it; returns how many have it.
    ''' </summary>
    Private Function Vincular(ByVal idDetalhe As Integer) As Integer
        Dim processos As New DataTable
        banco.Preencher(processos, "SELECT p.IDProcessoJ FROM TbProcessoJJU p, TbDetalhesArquivoPublicacaoJU d WHERE d.IDDetalhe = @id AND p.IDPrefeitura = d.IDPrefeitura AND " &
                        SemPontuacao("p.Numero") & " = " & SemPontuacao("d.NumeroProcesso"), "@id", idDetalhe)
        Dim idProcessoJ As Integer = If(processos.Rows.Count = 1, Convert.ToInt32(processos.Rows(0)(0)), 0)
        Dim idPublicacao As Integer = banco.Numero("SELECT IDPublicacao FROM TbDetalhesArquivoPublicacaoJU WHERE IDDetalhe = @id", "@id", idDetalhe)
        If idProcessoJ = 0 Then
            banco.Executar("DELETE FROM TbPublicacaoJU WHERE IDPublicacao = @pub", "@pub", idPublicacao)
            idPublicacao = 0
        ElseIf idPublicacao = 0 Then
            idPublicacao = banco.Inserir("INSERT INTO TbPublicacaoJU (IDPrefeitura, IDProcessoJ, Numero, Data, DataCadastrado, Teor) " &
                                         "SELECT IDPrefeitura, @proc, NumeroProcesso, DataPublicacao, @agora, Teor FROM TbDetalhesArquivoPublicacaoJU WHERE IDDetalhe = @id",
                                         "@proc", idProcessoJ, "@agora", Date.Now, "@id", idDetalhe)
        Else
            banco.Executar("UPDATE TbPublicacaoJU SET IDProcessoJ = @proc, Numero = (SELECT NumeroProcesso FROM TbDetalhesArquivoPublicacaoJU WHERE IDDetalhe = @id) WHERE IDPublicacao = @pub",
                           "@proc", idProcessoJ, "@id", idDetalhe, "@pub", idPublicacao)
        End If
        banco.Executar("UPDATE TbDetalhesArquivoPublicacaoJU SET IDProcessoJ = @proc, IDPublicacao = @pub WHERE IDDetalhe = @id",
                       "@proc", idProcessoJ, "@pub", idPublicacao, "@id", idDetalhe)
        Return processos.Rows.Count
    End Function

    Private Shared Function SemPontuacao(coluna As String) As String
        Return "REPLACE(REPLACE(REPLACE(REPLACE(" & coluna & ", '.', ''), ',', ''), '/', ''), '-', '')"
    End Function

End Class
