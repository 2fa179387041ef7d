''' <summary>
''' Precatórios (court-ordered payment debts) of a city hall, with their creditors (interested
''' parties, TbInteressadoPrecatorioJU) and instalments (TbParcelaPrecatorioJU).
''' </summary>
Public Class ProcessoPrecatorio

    ''' <summary>
    ''' Data-access helper used by every method here. Each call passes the SQL text followed by
    ''' alternating parameter names and values, so the values in this class reach the database as
    ''' parameters, not inside the SQL text.
    ''' </summary>
    Private ReadOnly banco As New BancoDados

    ''' <summary>
    ''' Column list shared by every SELECT on TbPrecatorioJU in this class, so all of them fill
    ''' DsProcessoPrecatorioJU with the same columns. IDPrefeitura is only filtered on, never
    ''' selected. The INSERT and UPDATE spell their columns out separately, so a new column has to
    ''' be added there as well.
    ''' </summary>
    Private Const Colunas As String = "IDPrecatorio, IDUsuario, DataHora, NumOrdem, Natureza, NumOrdemTribunal, AnoOrdemTribunal, NumExecucao, AnoExecucao, " &
        "NumProcJudicial, AnoProcJudicial, NumOrdemProcJudicial, AnoOrdemProcJudicial, NumProcAdmin, AnoProcAdmin, Obs, ValorCondenacao, ValorRequisitado, " &
        "ValorDevidoAtualizado, DataValorAtualizado, Assunto, TipoMoedaCond, TipoMoedaReq, TipoMoedaDev, Quitado"

    ''' <summary>Number of precatórios of the user's city hall.</summary>
    Public Function PegaTotalProcessosPrecatoriosCadastrados(ByVal idUsuario As Integer) As Integer
        ' The subquery finds the user's city hall. An IDUsuario with no row yields NULL, which
        ' equals nothing, so the count is 0 rather than an error.
        Return banco.Numero("SELECT COUNT(*) FROM TbPrecatorioJU WHERE IDPrefeitura = (SELECT IDPrefeitura FROM TbUsuarioJU WHERE IDUsuario = @user)", "@user", idUsuario)
    End Function

    ''' <summary>
    ''' Every currency type in TbMoedaJU, in ID order. The query takes no city hall, so all city
    ''' halls read the same list.
    ''' </summary>
    Public Function ListarMoedas() As DsMoedaJU
        Dim ds As New DsMoedaJU
        banco.Preencher(ds.TbMoedaJU, "SELECT IDMoeda, TipoMoeda FROM TbMoedaJU ORDER BY IDMoeda")
        Return ds
    End Function

    ''' <summary>Precatórios of the city hall, newest first; idPrecatorio 0 = all, otherwise that one.</summary>
    Public Function ListarProcessoPrecatorio(ByVal idPrefeitura As Integer, ByVal idPrecatorio As Integer) As DsProcessoPrecatorioJU
        Dim ds As New DsProcessoPrecatorioJU
        ' (@id = 0 OR IDPrecatorio = @id) lets one statement serve both cases. With 0, every
        ' precatório of the city hall comes back. With 17, only row 17 comes back, and only if it
        ' belongs to @pref, so an ID from another city hall gives an empty table.
        banco.Preencher(ds.TbPrecatorioJU, "SELECT " & Colunas & " FROM TbPrecatorioJU WHERE IDPrefeitura = @pref AND (@id = 0 OR IDPrecatorio = @id) ORDER BY IDPrecatorio DESC",
                        "@pref", idPrefeitura, "@id", idPrecatorio)
        Return ds
    End Function

    ''' <summary>Precatórios of the city hall with this order number.</summary>
    Public Function ListarPrecatoriosPorNumero(ByVal idPrefeitura As Integer, ByVal numOrdem As String) As DsProcessoPrecatorioJU
        Dim ds As New DsProcessoPrecatorioJU
        ' This is an exact match on the trimmed number, and several rows can come back, since
        ' IncluirProcessoPrecatorio only refuses a repeat of number and nature together. A Nothing
        ' numOrdem throws at Trim before any query runs.
        banco.Preencher(ds.TbPrecatorioJU, "SELECT " & Colunas & " FROM TbPrecatorioJU WHERE IDPrefeitura = @pref AND NumOrdem = @num ORDER BY IDPrecatorio DESC",
                        "@pref", idPrefeitura, "@num", numOrdem.Trim())
        Return ds
    End Function

    ''' <summary>Inserts the precatório; 0 when the city hall already has one with this order number and nature, else the new ID.</summary>
    Public Function IncluirProcessoPrecatorio(ByVal idPrefeitura As Integer, ByVal idUsuario As Integer, ByVal numOrdem As String, ByVal natureza As String,
                                              ByVal numOrdemTribunal As String, ByVal anoOrdemTribunal As Integer, ByVal numExecucao As String, ByVal anoExecucao As Integer,
                                              ByVal numProcJudicial As String, ByVal anoProcJudicial As Integer, ByVal numOrdemProcJudicial As String, ByVal anoOrdemProcJudicial As Integer,
                                              ByVal numProcAdmin As String, ByVal anoProcAdmin As Integer, ByVal obs As String, ByVal valorCondenacao As Double,
                                              ByVal valorRequisitado As Double, ByVal valorDevidoAtualizado As Double, ByVal dataValorAtualizado As String, ByVal assunto As String,
                                              ByVal tipoMoedaCond As String, ByVal tipoMoedaReq As String, ByVal tipoMoedaDev As String, ByVal quitado As String) As Integer
        ' The same city hall may reuse an order number only under a different nature. For example,
        ' (pref 5, "12", nature A) and then (5, "12", nature B) both insert, but a second (5,
        ' "12", A) returns 0, which callers must read as a refusal, not an ID.
        If banco.Numero("SELECT COUNT(*) FROM TbPrecatorioJU WHERE IDPrefeitura = @pref AND NumOrdem = @num AND Natureza = @natureza",
                        "@pref", idPrefeitura, "@num", numOrdem, "@natureza", natureza) > 0 Then Return 0
        ' DataHora is the server clock at insert time, not a caller value. IDPrefeitura comes from
        ' the argument, not from the user's row. The result is whatever banco.Inserir yields for
        ' the new row.
        Return banco.Inserir("INSERT INTO TbPrecatorioJU (IDPrefeitura, IDUsuario, DataHora, NumOrdem, Natureza, NumOrdemTribunal, AnoOrdemTribunal, NumExecucao, AnoExecucao, " &
                             "NumProcJudicial, AnoProcJudicial, NumOrdemProcJudicial, AnoOrdemProcJudicial, NumProcAdmin, AnoProcAdmin, Obs, ValorCondenacao, ValorRequisitado, " &
                             "ValorDevidoAtualizado, DataValorAtualizado, Assunto, TipoMoedaCond, TipoMoedaReq, TipoMoedaDev, Quitado) " &
                             "VALUES (@pref, @user, @agora, @num, @natureza, @numTrib, @anoTrib, @numExec, @anoExec, @numJud, @anoJud, @numOrdemJud, @anoOrdemJud, " &
                             "@numAdmin, @anoAdmin, @obs, @cond, @req, @dev, @data, @assunto, @moedaCond, @moedaReq, @moedaDev, @quitado)",
                             "@pref", idPrefeitura, "@user", idUsuario, "@agora", Date.Now, "@num", numOrdem, "@natureza", natureza,
                             "@numTrib", numOrdemTribunal, "@anoTrib", anoOrdemTribunal, "@numExec", numExecucao, "@anoExec", anoExecucao,
                             "@numJud", numProcJudicial, "@anoJud", anoProcJudicial, "@numOrdemJud", numOrdemProcJudicial, "@anoOrdemJud", anoOrdemProcJudicial,
                             "@numAdmin", numProcAdmin, "@anoAdmin", anoProcAdmin, "@obs", obs, "@cond", valorCondenacao, "@req", valorRequisitado,
                             "@dev", valorDevidoAtualizado, "@data", BancoDados.Data(dataValorAtualizado), "@assunto", assunto,
                             "@moedaCond", tipoMoedaCond, "@moedaReq", tipoMoedaReq, "@moedaDev", tipoMoedaDev, "@quitado", quitado)
    End Function

    ''' <summary>
    ''' Rewrites every editable field of the row chosen by IDPrecatorio alone. IDPrefeitura,
    ''' IDUsuario and DataHora keep their insert values, and an ID matching no row leaves the table
    ''' unchanged.
    ''' </summary>
    Public Sub AlterarProcessoPrecatorio(ByVal idPrecatorio As Integer, ByVal numOrdem As String, ByVal natureza As String, ByVal numOrdemTribunal As String,
                                         ByVal anoOrdemTribunal As Integer, ByVal numExecucao As String, ByVal anoExecucao As Integer, ByVal numProcJudicial As String,
                                         ByVal anoProcJudicial As Integer, ByVal numOrdemProcJudicial As String, ByVal anoOrdemProcJudicial As Integer,
                                         ByVal numProcAdmin As String, ByVal anoProcAdmin As Integer, ByVal obs As String, ByVal valorCondenacao As Double,
                                         ByVal valorRequisitado As Double, ByVal valorDevidoAtualizado As Double, ByVal dataValorAtualizado As String, ByVal assunto As String,
                                         ByVal tipoMoedaCond As String, ByVal tipoMoedaReq As String, ByVal tipoMoedaDev As String, ByVal quitado As String)
        banco.Executar("UPDATE TbPrecatorioJU SET NumOrdem = @num, Natureza = @natureza, NumOrdemTribunal = @numTrib, AnoOrdemTribunal = @anoTrib, " &
                       "NumExecucao = @numExec, AnoExecucao = @anoExec, NumProcJudicial = @numJud, AnoProcJudicial = @anoJud, NumOrdemProcJudicial = @numOrdemJud, " &
                       "AnoOrdemProcJudicial = @anoOrdemJud, NumProcAdmin = @numAdmin, AnoProcAdmin = @anoAdmin, Obs = @obs, ValorCondenacao = @cond, " &
                       "ValorRequisitado = @req, ValorDevidoAtualizado = @dev, DataValorAtualizado = @data, Assunto = @assunto, TipoMoedaCond = @moedaCond, " &
                       "TipoMoedaReq = @moedaReq, TipoMoedaDev = @moedaDev, Quitado = @quitado WHERE IDPrecatorio = @id",
                       "@num", numOrdem, "@natureza", natureza, "@numTrib", numOrdemTribunal, "@anoTrib", anoOrdemTribunal, "@numExec", numExecucao,
                       "@anoExec", anoExecucao, "@numJud", numProcJudicial, "@anoJud", anoProcJudicial, "@numOrdemJud", numOrdemProcJudicial,
                       "@anoOrdemJud", anoOrdemProcJudicial, "@numAdmin", numProcAdmin, "@anoAdmin", anoProcAdmin, "@obs", obs, "@cond", valorCondenacao,
                       "@req", valorRequisitado, "@dev", valorDevidoAtualizado, "@data", BancoDados.Data(dataValorAtualizado), "@assunto", assunto,
                       "@moedaCond", tipoMoedaCond, "@moedaReq", tipoMoedaReq, "@moedaDev", tipoMoedaDev, "@quitado", quitado, "@id", idPrecatorio)
    End Sub

    ''' <summary>Links a creditor to the precatório; False when it is already linked.</summary>
    Public Function IncluirInteressadoProcesso(ByVal idPrecatorio As Integer, ByVal idParte As Integer) As Boolean
        ' Returns False before any write when the (IDPrecatorio, IDParte) pair exists. A repeated
        ' call therefore still leaves one link, and the caller can tell a new link from an
        ' existing one.
        If banco.Numero("SELECT COUNT(*) FROM TbInteressadoPrecatorioJU WHERE IDPrecatorio = @id AND IDParte = @parte", "@id", idPrecatorio, "@parte", idParte) > 0 Then Return False
        banco.Executar("INSERT INTO TbInteressadoPrecatorioJU (IDPrecatorio, IDParte) VALUES (@id, @parte)", "@id", idPrecatorio, "@parte", idParte)
        Return True
    End Function

    ''' <summary>Removes all creditor links of the precatório.</summary>
    Public Sub ExcluirInteressadoProcesso(ByVal idPrecatorio As Integer)
        ' Links are removed per precatório only, so a caller editing the creditor list rebuilds
        ' it: first this call, then IncluirInteressadoProcesso for each creditor kept. TbParteJU
        ' rows are untouched.
        banco.Executar("DELETE FROM TbInteressadoPrecatorioJU WHERE IDPrecatorio = @id", "@id", idPrecatorio)
    End Sub

    ''' <summary>Inserts an instalment; False when the precatório already has one with this item number.</summary>
    Public Function IncluirParcelaProcessoPrecatorio(ByVal idPrecatorio As Integer, ByVal item As Integer, ByVal anoPgto As Integer, ByVal valorPago As Double,
                                                     ByVal dataPgto As String, ByVal valorDeposito As Double, ByVal numDocto As String) As Boolean
        ' Item is the caller's number, not generated here, and is kept unique within the
        ' precatório. Adding item 3 twice returns False the second time and leaves the first row
        ' as it was.
        If banco.Numero("SELECT COUNT(*) FROM TbParcelaPrecatorioJU WHERE IDPrecatorio = @id AND Item = @item", "@id", idPrecatorio, "@item", item) > 0 Then Return False
        ' DataPgto goes through BancoDados.Data like the other date strings, and valorDeposito is
        ' stored in the ValorDep column.
        banco.Executar("INSERT INTO TbParcelaPrecatorioJU (IDPrecatorio, Item, AnoPgto, ValorPago, DataPgto, ValorDep, NumDocto) VALUES (@id, @item, @ano, @pago, @data, @dep, @docto)",
                       "@id", idPrecatorio, "@item", item, "@ano", anoPgto, "@pago", valorPago, "@data", BancoDados.Data(dataPgto), "@dep", valorDeposito, "@docto", numDocto)
        Return True
    End Function

    ''' <summary>
    ''' Instalments come back in Item order, the caller-chosen numbering, not in payment-date order.
    ''' IDParcela is selected last, after the displayed fields.
    ''' </summary>
    Public Function ListarParcelasPrecatorio(ByVal idPrecatorio As Integer) As DsParcelaPrecatorioJU
        Dim ds As New DsParcelaPrecatorioJU
        banco.Preencher(ds.TbParcelaPrecatorioJU, "SELECT Item, AnoPgto, ValorPago, DataPgto, ValorDep, NumDocto, IDParcela FROM TbParcelaPrecatorioJU WHERE IDPrecatorio = @id ORDER BY Item",
                        "@id", idPrecatorio)
        Return ds
    End Function

    ''' <summary>
    ''' Deletes by item number rather than by IDParcela. With items inserted through
    ''' IncluirParcelaProcessoPrecatorio that is at most one row, and an unknown item deletes
    ''' nothing.
    ''' </summary>
    Public Sub ExcluirParcelaProcessoPrecatorio(ByVal idPrecatorio As Integer, ByVal item As Integer)
        banco.Executar("DELETE FROM TbParcelaPrecatorioJU WHERE IDPrecatorio = @id AND Item = @item", "@id", idPrecatorio, "@item", item)
    End Sub

    ''' <summary>
    ''' Removes every instalment of the precatório in one statement; the precatório row and its
    ''' creditor links stay.
    ''' </summary>
    Public Sub ExcluirTodasParcelasProcessoPrecatorio(ByVal idPrecatorio As Integer)
        banco.Executar("DELETE FROM TbParcelaPrecatorioJU WHERE IDPrecatorio = @id", "@id", idPrecatorio)
    End Sub

    Private Function RelatorioPrecatorio(ByVal idPrefeitura As Integer, ByVal condicao As String, ByVal ParamArray parametros() As Object) As DsProcessoPrecatorioJU
        Dim ds As New DsProcessoPrecatorioJU
        Dim todos As New List(Of Object)(parametros)
        ' Copying into a list leaves the caller's array as it was and also handles an empty one:
        ' ListarTodosPrecatorios passes none, which leaves just {"@pref", idPrefeitura}.
        todos.AddRange(New Object() {"@pref", idPrefeitura})
        banco.Preencher(ds.TbPrecatorioJU, "SELECT " & Colunas & " FROM TbPrecatorioJU WHERE IDPrefeitura = @pref AND " & condicao & " ORDER BY IDPrecatorio DESC", todos.ToArray())
        Return ds
    End Function

    Public Function ListarTodosPrecatorios(ByVal idPrefeitura As Integer) As DsProcessoPrecatorioJU
        ' 1 = 1 holds for every row, so the shared "WHERE IDPrefeitura = @pref AND ..." stays
        ' valid SQL with no extra filter.
        Return RelatorioPrecatorio(idPrefeitura, "1 = 1")
    End Function

    Public Function ListarPrecatoriosPorNumeroOrdemTribunal(ByVal idPrefeitura As Integer, ByVal numero As String) As DsProcessoPrecatorioJU
        ' Exact match on the trimmed number. AnoOrdemTribunal is not tested, so the same number
        ' from different years all comes back.
        Return RelatorioPrecatorio(idPrefeitura, "NumOrdemTribunal = @num", "@num", numero.Trim())
    End Function

    Public Function ListarPrecatoriosPorNumeroExecucao(ByVal idPrefeitura As Integer, ByVal numero As String) As DsProcessoPrecatorioJU
        ' Same pattern on NumExecucao; AnoExecucao is not tested.
        Return RelatorioPrecatorio(idPrefeitura, "NumExecucao = @num", "@num", numero.Trim())
    End Function

    Public Function ListarPrecatorioPorAssunto(ByVal idPrefeitura As Integer, ByVal assunto As String) As DsProcessoPrecatorioJU
        ' Substring match: the text is wrapped in %, so "OBRA" finds "REFORMA DE OBRA". The text
        ' is not trimmed, and an empty one becomes "%%", which matches every non-NULL Assunto. Any
        ' % or _ typed acts as a wildcard.
        Return RelatorioPrecatorio(idPrefeitura, "Assunto LIKE @assunto", "@assunto", "%" & assunto & "%")
    End Function

    Public Function ListarPrecatorioPorNatureza(ByVal idPrefeitura As Integer, ByVal natureza As String) As DsProcessoPrecatorioJU
        ' Exact, untrimmed comparison, so the value must be written as stored.
        Return RelatorioPrecatorio(idPrefeitura, "Natureza = @natureza", "@natureza", natureza)
    End Function

    Public Function ListarPrecatorioPorQuitado(ByVal idPrefeitura As Integer, ByVal quitado As String) As DsProcessoPrecatorioJU
        Return RelatorioPrecatorio(idPrefeitura, "Quitado = @quitado", "@quitado", quitado)
    End Function

    ''' <summary>Precatórios with a creditor (interested party) of that name.</summary>
    Public Function ListarPrecatorioPorInteressado(ByVal idPrefeitura As Integer, ByVal nome As String) As DsProcessoPrecatorioJU
        ' IN keeps each precatório once even when several of its creditors match, where a join
        ' would repeat it. The name may appear anywhere inside TbParteJU.Nome.
        Return RelatorioPrecatorio(idPrefeitura, "IDPrecatorio IN (SELECT i.IDPrecatorio FROM TbInteressadoPrecatorioJU i INNER JOIN TbParteJU t ON t.IDParte = i.IDParte WHERE t.Nome LIKE @nome)",
                                   "@nome", "%" & nome & "%")
    End Function

End Class
