''' <summary>
''' Reads the publications in TbPublicacaoJU and marks them read. Every read method appends its own
''' WHERE and ORDER BY to ConsultaPublicacaoProcesso, so each DsPublicacaoJU comes back with the
''' same seven columns whatever the filter. Lists are scoped by city hall, by judicial process or by
''' one ID, and AlterarStatusPublicacaoLida is the one method that writes.
''' </summary>
Public Class Publicacao

    Private ReadOnly banco As New BancoDados

    ''' <summary>The publications of the user's city hall, newest first.</summary>
    Public Function ListarTodasPublicacoesPorUsuario(ByVal idUsuario As Integer) As DsPublicacaoJU
        Dim ds As New DsPublicacaoJU
        ' Newest Data first, with IDPublicacao breaking ties between publications of the same
        ' date.
        banco.Preencher(ds.TbPublicacaoJU, ConsultaPublicacaoProcesso & "WHERE IDPrefeitura = (SELECT IDPrefeitura FROM TbUsuarioJU WHERE IDUsuario = @user) ORDER BY Data DESC, IDPublicacao DESC",
                        "@user", idUsuario)
        Return ds
    End Function

    ''' <summary>The city hall's publications of the day (dd/MM/yyyy).</summary>
    Public Function ListarPublicacaoPorData(ByVal idPrefeitura As Integer, ByVal data As String) As DsPublicacaoJU
        Dim ds As New DsPublicacaoJU
        ' @fim, from DiaSeguinte, is excluded, so a Data carrying a time of day, such as 15:30,
        ' still falls within its own day.
        banco.Preencher(ds.TbPublicacaoJU, ConsultaPublicacaoProcesso & "WHERE IDPrefeitura = @pref AND Data >= @ini AND Data < @fim ORDER BY IDPublicacao DESC",
                        "@pref", idPrefeitura, "@ini", BancoDados.Data(data), "@fim", BancoDados.DiaSeguinte(data))
        Return ds
    End Function

    ''' <summary>Marks the publication read by the user, now.</summary>
    Public Sub AlterarStatusPublicacaoLida(ByVal idPublicacao As Integer, ByVal idUsuario As Integer)
        ' Overwrites any earlier reader and time, so a second call records only the latest reader.
        banco.Executar("UPDATE TbPublicacaoJU SET Lida = 'SIM', IDUsuarioLeitura = @user, DataHoraLeitura = @agora WHERE IDPublicacao = @id",
                       "@user", idUsuario, "@agora", Date.Now, "@id", idPublicacao)
    End Sub

    ''' <summary>
    ''' Ends in a space so the appended "WHERE ..." text joins cleanly. It carries no filter of its
    ''' own; each method adds one.
    ''' </summary>
    Private Const ConsultaPublicacaoProcesso As String = "SELECT IDPublicacao, IDProcessoJ, Numero, Data, DataCadastrado, Teor, Lida FROM TbPublicacaoJU "

    ''' <summary>The publications linked to the judicial process, newest first.</summary>
    Public Function ListarPublicacao(ByVal idProcessoJ As Integer) As DsPublicacaoJU
        Dim ds As New DsPublicacaoJU
        banco.Preencher(ds.TbPublicacaoJU, ConsultaPublicacaoProcesso & "WHERE IDProcessoJ = @id ORDER BY Data DESC, IDPublicacao DESC", "@id", idProcessoJ)
        Return ds
    End Function

    ''' <summary>One publication with its text (row 0).</summary>
    Public Function ListarTextoPublicacao(ByVal idPublicacao As Integer) As DsPublicacaoJU
        Dim ds As New DsPublicacaoJU
        banco.Preencher(ds.TbPublicacaoJU, ConsultaPublicacaoProcesso & "WHERE IDPublicacao = @id", "@id", idPublicacao)
        Return ds
    End Function

End Class
