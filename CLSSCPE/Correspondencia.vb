''' <summary>
''' Correspondence (ofício, memorando, circular...) of a city hall: its document species, the records
''' and their dispatches to other users (TbRemessaCJU).
''' </summary>
Public Class Correspondencia

    ''' <summary>
    ''' Each instance owns one helper, and each call opens and closes its own connection.
    ''' </summary>
    Private ReadOnly banco As New BancoDados

    ''' <summary>
    ''' The constant starts after the word SELECT and ends with the join, so callers write "SELECT "
    ''' &amp; Colunas and then append WHERE. The LEFT JOIN keeps correspondences whose IDRemetente
    ''' matches no party; their Remetente is NULL.
    ''' </summary>
    Private Const Colunas As String = "c.IDCorrespondencia, c.IDPrefeitura, c.IDUsuario, c.IDRemetente, p.Nome AS Remetente, c.Especie, c.Numero, " &
        "c.Data, c.DataRecebimento, c.Assunto, c.TemProcAdmin, c.NumProcAdmin, c.NumProcJud, c.AnoProcAdmin, c.Autor, c.Destinatario, " &
        "c.DocInterno, c.Andamento, c.NumProcJudicial FROM TbCorrespondenciaJU c LEFT JOIN TbParteJU p ON p.IDParte = c.IDRemetente"

    ''' <summary>The species that internal documents number by themselves (tipo 1 to 5).</summary>
    Private Shared ReadOnly EspeciesNumeradas() As String = {"OFICIO", "MEMORANDO", "CIRCULAR", "REQUISIÇÃO", "ORDEM DE SERVIÇO"}

    ''' <summary>Number of correspondences of the user's city hall.</summary>
    Public Function PegaTotalCorrespondenciasCadastradas(ByVal idUsuario As Integer) As Integer
        ' The subquery maps the user to a city hall. An unknown user makes it NULL, which matches
        ' no row, so the count is 0.
        Return banco.Numero("SELECT COUNT(*) FROM TbCorrespondenciaJU WHERE IDPrefeitura = (SELECT IDPrefeitura FROM TbUsuarioJU WHERE IDUsuario = @user)",
                            "@user", idUsuario)
    End Function

    ''' <summary>The correspondences of the city hall, newest first (idCorrespondencia 0), or that one.</summary>
    Public Function ListarCorrespondencia(ByVal idPrefeitura As Integer, ByVal idCorrespondencia As Integer) As DsCorrespondenciaJU
        Dim ds As New DsCorrespondenciaJU
        ' An idCorrespondencia of 0 disables the ID test through "@id = 0 OR", returning the whole
        ' city hall with the highest ID first.
        banco.Preencher(ds.TbCorrespondenciaJU, "SELECT " & Colunas & " WHERE c.IDPrefeitura = @pref AND (@id = 0 OR c.IDCorrespondencia = @id) " &
                        "ORDER BY c.IDCorrespondencia DESC", "@pref", idPrefeitura, "@id", idCorrespondencia)
        Return ds
    End Function

    ''' <summary>
    ''' The correspondences whose field contains the text. tipo (Correspondenc's ddlPesquisa): 1 number,
    ''' 2 species, 3 subject, 4 sender, 5 addressee; ordem (ddlOrdenar): 1 date (newest first), 2 number, 3 sender.
    ''' </summary>
    Public Function ListarCorrespondenciaPorFiltros(ByVal idPrefeitura As Integer, ByVal tipoPesquisa As Short, ByVal texto As String, ByVal ordem As Short) As DsCorrespondenciaJU
        ' tipoPesquisa 1, or any value not listed, searches c.Numero. Column names come only from
        ' these literals, never from the text.
        Dim campo As String = "c.Numero"
        Select Case tipoPesquisa
            Case 2 : campo = "c.Especie"
            Case 3 : campo = "c.Assunto"
            ' Searching by sender goes through the LEFT JOIN, so rows with a NULL Remetente never
            ' match, not even with empty text.
            Case 4 : campo = "p.Nome"
            Case 5 : campo = "c.Destinatario"
        End Select
        ' ordem 1, or any value other than 2 and 3, sorts by date with the newest first.
        Dim ordenacao As String = "c.Data DESC"
        Select Case ordem
            Case 2 : ordenacao = "c.Numero"
            Case 3 : ordenacao = "p.Nome"
        End Select
        Dim ds As New DsCorrespondenciaJU
        ' For example, tipo 4, texto "silva" and ordem 3 run "p.Nome LIKE '%silva%' ORDER BY
        ' p.Nome". A number search is also LIKE, so "12" matches 12, 120 and 312.
        banco.Preencher(ds.TbCorrespondenciaJU, "SELECT " & Colunas & " WHERE c.IDPrefeitura = @pref AND " & campo & " LIKE @texto ORDER BY " & ordenacao,
                        "@pref", idPrefeitura, "@texto", "%" & texto & "%")
        Return ds
    End Function

    ''' <summary>The document species of the city hall.</summary>
    Public Function ListarEspecie(ByVal idPrefeitura As Integer) As DsEspecieDocJU
        Dim ds As New DsEspecieDocJU
        banco.Preencher(ds.TbEspecieDocJU, "SELECT IDEspecie, EspecieDocto FROM TbEspecieDocJU WHERE IDPrefeitura = @pref ORDER BY EspecieDocto", "@pref", idPrefeitura)
        Return ds
    End Function

    ''' <summary>Adds a species the city hall does not have yet.</summary>
    Public Sub IncluirTipoDeDocumento(ByVal idPrefeitura As Integer, ByVal especie As String)
        ' The match is exact, and a duplicate returns silently, so the caller is not told whether
        ' anything was added.
        If banco.Numero("SELECT COUNT(*) FROM TbEspecieDocJU WHERE IDPrefeitura = @pref AND EspecieDocto = @especie", "@pref", idPrefeitura, "@especie", especie) > 0 Then Return
        banco.Executar("INSERT INTO TbEspecieDocJU (IDPrefeitura, EspecieDocto) VALUES (@pref, @especie)", "@pref", idPrefeitura, "@especie", especie)
    End Sub

    ''' <summary>Next number of the city hall's internal documents of the species (tipo 1 OFICIO ... 5 ORDEM DE SERVIÇO).</summary>
    Public Function ProximoNumCorrespondencia(ByVal idPrefeitura As Integer, ByVal tipo As Integer) As String
        ' tipo indexes EspeciesNumeradas at tipo - 1, so only 1 to 5 are valid; 0 or 6 throws
        ' IndexOutOfRangeException. With no internal document yet, MAX is NULL, Numero gives 0 and
        ' the result is "1"; if the highest is 41, the result is "42". Only DocInterno 'SIM' rows
        ' advance the sequence. The CAST needs every counted Numero to hold an integer, or the
        ' query fails.
        Return (banco.Numero("SELECT MAX(CAST(Numero AS INT)) FROM TbCorrespondenciaJU WHERE IDPrefeitura = @pref AND Especie = @especie AND DocInterno = 'SIM'",
                             "@pref", idPrefeitura, "@especie", EspeciesNumeradas(tipo - 1)) + 1).ToString()
    End Function

    ''' <summary>
    ''' Inserts the correspondence; 0 when the city hall already has one of that species and number from
    ''' that sender, else the new ID. numProcJud is the "0" the callers always pass.
    ''' </summary>
    Public Function IncluirCorrespondencia(ByVal idPrefeitura As Integer, ByVal idUsuario As Integer, ByVal idRemetente As Integer,
                                           ByVal especie As String, ByVal numero As String, ByVal data As String, ByVal dataRecebimento As String,
                                           ByVal assunto As String, ByVal temProcAdmin As String, ByVal numProcAdmin As String, ByVal numProcJud As String,
                                           ByVal anoProcAdmin As Integer, ByVal autor As String, ByVal destinatario As String, ByVal docInterno As String,
                                           ByVal andamento As String, ByVal numProcJudicial As String) As Integer
        ' The duplicate key is species plus number plus sender within the city hall, so the same
        ' number from another sender is accepted.
        If banco.Numero("SELECT COUNT(*) FROM TbCorrespondenciaJU WHERE IDPrefeitura = @pref AND Especie = @especie AND Numero = @numero AND IDRemetente = @remetente",
                        "@pref", idPrefeitura, "@especie", especie, "@numero", numero, "@remetente", idRemetente) > 0 Then Return 0
        ' Blank date texts are stored as NULL through BancoDados.Data. Inserir returns the
        ' identity of the new row.
        Return banco.Inserir("INSERT INTO TbCorrespondenciaJU (IDPrefeitura, IDUsuario, IDRemetente, Especie, Numero, Data, DataRecebimento, Assunto, TemProcAdmin, " &
                             "NumProcAdmin, NumProcJud, AnoProcAdmin, Autor, Destinatario, DocInterno, Andamento, NumProcJudicial) VALUES (@pref, @user, @remetente, " &
                             "@especie, @numero, @data, @dataR, @assunto, @temProc, @numProcAdmin, @numProcJud, @ano, @autor, @destinatario, @interno, @andamento, @numJudicial)",
                             "@pref", idPrefeitura, "@user", idUsuario, "@remetente", idRemetente, "@especie", especie, "@numero", numero,
                             "@data", BancoDados.Data(data), "@dataR", BancoDados.Data(dataRecebimento), "@assunto", assunto, "@temProc", temProcAdmin,
                             "@numProcAdmin", numProcAdmin, "@numProcJud", numProcJud, "@ano", anoProcAdmin, "@autor", autor, "@destinatario", destinatario,
                             "@interno", docInterno, "@andamento", andamento, "@numJudicial", numProcJudicial)
    End Function

    Public Sub AlterarCorrespondencia(ByVal idCorrespondencia As Integer, ByVal idRemetente As Integer, ByVal especie As String, ByVal numero As String,
                                      ByVal data As String, ByVal dataRecebimento As String, ByVal assunto As String, ByVal temProcAdmin As String,
                                      ByVal numProcAdmin As String, ByVal numProcJud As String, ByVal anoProcAdmin As Integer, ByVal autor As String,
                                      ByVal destinatario As String, ByVal docInterno As String, ByVal andamento As String, ByVal numProcJudicial As String)
        ' Updates by ID alone, with no duplicate check. IDPrefeitura and IDUsuario keep their
        ' values.
        banco.Executar("UPDATE TbCorrespondenciaJU SET IDRemetente = @remetente, Especie = @especie, Numero = @numero, Data = @data, DataRecebimento = @dataR, " &
                       "Assunto = @assunto, TemProcAdmin = @temProc, NumProcAdmin = @numProcAdmin, NumProcJud = @numProcJud, AnoProcAdmin = @ano, Autor = @autor, " &
                       "Destinatario = @destinatario, DocInterno = @interno, Andamento = @andamento, NumProcJudicial = @numJudicial WHERE IDCorrespondencia = @id",
                       "@remetente", idRemetente, "@especie", especie, "@numero", numero, "@data", BancoDados.Data(data), "@dataR", BancoDados.Data(dataRecebimento),
                       "@assunto", assunto, "@temProc", temProcAdmin, "@numProcAdmin", numProcAdmin, "@numProcJud", numProcJud, "@ano", anoProcAdmin,
                       "@autor", autor, "@destinatario", destinatario, "@interno", docInterno, "@andamento", andamento, "@numJudicial", numProcJudicial,
                       "@id", idCorrespondencia)
    End Sub

    ''' <summary>True once the correspondence has been dispatched to a user.</summary>
    Public Function VerificaSeCorrespondenciaJaFoiEnviada(ByVal idCorrespondencia As Integer) As Boolean
        ' Any dispatch row counts, whether it has been received or not.
        Return banco.Numero("SELECT COUNT(*) FROM TbRemessaCJU WHERE IDCorrespondencia = @id", "@id", idCorrespondencia) > 0
    End Function

    ''' <summary>The judicial-process number recorded on the city hall's administrative process of that number and year.</summary>
    Public Function PegaNumeroProcJudicial(ByVal idPrefeitura As Integer, ByVal numProcAdmin As String, ByVal anoProcAdmin As Integer) As String
        ' CLng(Val(...)) reads the leading digits, so "0012" becomes 12 and "abc" becomes 0. The
        ' match uses the year of the process's Data. When no row matches or the column is NULL,
        ' Texto returns "".
        Return banco.Texto("SELECT NumProcJudicial FROM TbProcessoAJU WHERE IDPrefeitura = @pref AND CAST(Numero AS INT) = @numero AND YEAR(Data) = @ano",
                           "@pref", idPrefeitura, "@numero", CLng(Val(numProcAdmin)), "@ano", anoProcAdmin)
    End Function

    ''' <summary>Dispatches the correspondence from one user to another, with the instruction and its deadline.</summary>
    Public Sub IncluirRemessaCorrespondencia(ByVal idCorrespondencia As Integer, ByVal idOrigem As Integer, ByVal idDestino As Integer,
                                             ByVal providencia As String, ByVal prazoDias As Integer, ByVal prazoData As String, ByVal despachosLidos As String)
        ' DataHoraEnvio is the web server's clock. Recebido is not written here, so the table
        ' decides its value on a new row. Lido takes whatever despachosLidos the caller passes.
        banco.Executar("INSERT INTO TbRemessaCJU (IDCorrespondencia, IDOrigem, IDDestino, Providencia, Prazo, PrazoData, DataHoraEnvio, Lido) " &
                       "VALUES (@id, @origem, @destino, @providencia, @prazo, @prazoData, @envio, @lidos)",
                       "@id", idCorrespondencia, "@origem", idOrigem, "@destino", idDestino, "@providencia", providencia, "@prazo", prazoDias,
                       "@prazoData", BancoDados.Data(prazoData), "@envio", Date.Now, "@lidos", despachosLidos)
    End Sub

    ''' <summary>The dispatch history of the correspondence, oldest first.</summary>
    Public Function ListarDetalhesCorrespondencia(ByVal idCorrespondencia As Integer) As DsDetalhesCJU
        Dim ds As New DsDetalhesCJU
        ' Rows are sorted by IDRemessa, which here stands for sending order. The inner joins drop
        ' any dispatch whose origin or destination user is missing.
        banco.Preencher(ds.TbRemessaCJU, "SELECT r.IDRemessa, r.DataHoraEnvio, o.Login AS Origem, d.Login AS Destino, r.Providencia, r.Prazo, r.PrazoData, " &
                        "r.Recebido, r.DataHoraRecebimento FROM TbRemessaCJU r INNER JOIN TbUsuarioJU o ON o.IDUsuario = r.IDOrigem " &
                        "INNER JOIN TbUsuarioJU d ON d.IDUsuario = r.IDDestino WHERE r.IDCorrespondencia = @id ORDER BY r.IDRemessa", "@id", idCorrespondencia)
        Return ds
    End Function

    ''' <summary>The correspondences the user holds, in the columns the send pages' grid shares with the processes.</summary>
    Public Function ListarCorrespondenciaPorUsuarioEnvio(ByVal idUsuario As Integer) As DsCorrespondenciaJU
        Dim ds As New DsCorrespondenciaJU
        ' A user holds a correspondence in two cases: they registered it and it was never
        ' dispatched, or the latest dispatch (highest IDRemessa) went to them and has been
        ' received. For example, after A→B is received and then B→C is sent, the latest dispatch
        ' is B→C and still pending, so neither B nor C sees it here. C finds it in
        ' ListarCorrespondenciaPorUsuario instead. Codigo, Tipo and an empty AssessorResp give the
        ' columns the shared grid expects.
        banco.Preencher(ds.TbCorrespondenciaJU, "SELECT c.IDCorrespondencia AS Codigo, c.IDCorrespondencia, c.Numero, c.Data, c.Assunto, c.Especie AS Tipo, " &
                        "'' AS AssessorResp, (SELECT Login FROM TbUsuarioJU WHERE IDUsuario = @user) AS UsuarioAtual FROM TbCorrespondenciaJU c " &
                        "WHERE (c.IDUsuario = @user AND NOT EXISTS (SELECT 1 FROM TbRemessaCJU r WHERE r.IDCorrespondencia = c.IDCorrespondencia)) " &
                        "OR EXISTS (SELECT 1 FROM TbRemessaCJU r WHERE r.IDCorrespondencia = c.IDCorrespondencia AND r.IDDestino = @user AND r.Recebido = 'SIM' " &
                        "AND r.IDRemessa = (SELECT MAX(IDRemessa) FROM TbRemessaCJU WHERE IDCorrespondencia = c.IDCorrespondencia)) ORDER BY c.Especie, c.Numero",
                        "@user", idUsuario)
        Return ds
    End Function

    ''' <summary>The correspondences dispatched to the user and not received yet, with sender, providência and deadline.</summary>
    Public Function ListarCorrespondenciaPorUsuario(ByVal idUsuario As Integer) As DsCorrespondenciaJU
        Dim ds As New DsCorrespondenciaJU
        ' Every pending dispatch to the user is listed, not only the latest, so a correspondence
        ' with two pending dispatches to the same user appears twice.
        banco.Preencher(ds.TbCorrespondenciaJU, "SELECT c.IDCorrespondencia AS Codigo, c.IDCorrespondencia, c.Numero, c.Data, c.Assunto, c.Especie AS Tipo, " &
                        "o.Login AS Origem, r.Providencia, r.PrazoData FROM TbRemessaCJU r INNER JOIN TbCorrespondenciaJU c ON c.IDCorrespondencia = r.IDCorrespondencia " &
                        "INNER JOIN TbUsuarioJU o ON o.IDUsuario = r.IDOrigem WHERE r.IDDestino = @user AND r.Recebido = 'NÃO' ORDER BY c.Especie, c.Numero",
                        "@user", idUsuario)
        Return ds
    End Function

    ''' <summary>The recipient of the correspondence's pending dispatch receives it.</summary>
    Public Sub ReceberCorrespondencia(ByVal idCorrespondencia As Integer)
        ' No user is named, so every pending dispatch of this correspondence is marked received at
        ' once, whoever its recipient is.
        banco.Executar("UPDATE TbRemessaCJU SET Recebido = 'SIM', DataHoraRecebimento = @agora WHERE IDCorrespondencia = @id AND Recebido = 'NÃO'",
                       "@id", idCorrespondencia, "@agora", Date.Now)
    End Sub

End Class
