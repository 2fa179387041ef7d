''' <summary>
''' Keeps the parties (TbParteJU) of a city hall: it counts, lists, inserts, edits and inactivates
''' them, and links them to administrative processes and precatórios. Every query is scoped by
''' IDPrefeitura except AlterarParte, InativarParte and PegaNomeParte, which go by IDParte alone.
''' Only PegaTotalParte, ListarParte and ListarPartePorFiltro keep to Ativo = 'SIM'; the other reads
''' also return inactivated parties. Nothing here deletes a party, since InativarParte only sets
''' Ativo to 'NÃO'. The name acts as a key: IncluirParte refuses a second party with the same name
''' in a city hall, and PegaIDParte turns a name from ListarPartesPorProcessoAdmin back into its
''' IDParte.
''' </summary>
Public Class Parte

    Private ReadOnly banco As New BancoDados

    ''' <summary>
    ''' These are the columns every DsParteJU read returns. IDPrefeitura and Ativo are not among
    ''' them, so a row from ListarParteMesmoInativa does not show whether the party is active.
    ''' </summary>
    Private Const Colunas As String = "IDParte, TipoPessoa, Nome, NomeContato, RG, CPF, Endereco, Numero, Complemento, CEP, Bairro, Cidade, Estado, Celular, Fone, FoneRecado, Email, Obs, Permite, Extra1, Extra2"

    ''' <summary>Number of active parties of the city hall.</summary>
    Public Function PegaTotalParte(ByVal idPrefeitura As Integer) As Integer
        Return banco.Numero("SELECT COUNT(*) FROM TbParteJU WHERE IDPrefeitura = @pref AND Ativo = 'SIM'", "@pref", idPrefeitura)
    End Function

    ''' <summary>Active parties of the city hall by name; idParte 0 = all.</summary>
    Public Function ListarParte(ByVal idPrefeitura As Integer, ByVal idParte As Integer) As DsParteJU
        Dim ds As New DsParteJU
        ' The test (@id = 0 OR IDParte = @id) is true for every row when idParte is 0, which gives
        ' the whole active list. With 17, only party 17 passes, and only if it is active and
        ' belongs to this city hall, so an inactivated 17 gives an empty table.
        banco.Preencher(ds.TbParteJU, "SELECT " & Colunas & " FROM TbParteJU WHERE IDPrefeitura = @pref AND Ativo = 'SIM' AND (@id = 0 OR IDParte = @id) ORDER BY Nome",
                        "@pref", idPrefeitura, "@id", idParte)
        Return ds
    End Function

    ''' <summary>Active parties of the city hall whose name contains the text.</summary>
    Public Function ListarPartePorFiltro(ByVal idPrefeitura As Integer, ByVal textoNome As String) As DsParteJU
        Dim ds As New DsParteJU
        ' The text is wrapped in % so it matches anywhere in the name. An empty text becomes "%%"
        ' and lists every active party. Any % or _ the user types also acts as a LIKE wildcard.
        banco.Preencher(ds.TbParteJU, "SELECT " & Colunas & " FROM TbParteJU WHERE IDPrefeitura = @pref AND Ativo = 'SIM' AND Nome LIKE @nome ORDER BY Nome",
                        "@pref", idPrefeitura, "@nome", "%" & textoNome & "%")
        Return ds
    End Function

    ''' <summary>One party of the city hall, active or not.</summary>
    Public Function ListarParteMesmoInativa(ByVal idPrefeitura As Integer, ByVal idParte As Integer) As DsParteJU
        Dim ds As New DsParteJU
        ' Ativo is not tested here, unlike in ListarParte, so an inactivated party is still
        ' returned. An ID from another city hall gives an empty table.
        banco.Preencher(ds.TbParteJU, "SELECT " & Colunas & " FROM TbParteJU WHERE IDPrefeitura = @pref AND IDParte = @id",
                        "@pref", idPrefeitura, "@id", idParte)
        Return ds
    End Function

    ''' <summary>Inserts the party; 0 when the city hall already has one of that name, else the new ID.</summary>
    Public Function IncluirParte(ByVal idPrefeitura As Integer, ByVal tipoPessoa As String, ByVal nome As String, ByVal contato As String,
                                 ByVal rg As String, ByVal cpf As String, ByVal endereco As String, ByVal numero As String,
                                 ByVal complemento As String, ByVal cep As String, ByVal bairro As String, ByVal cidade As String,
                                 ByVal estado As String, ByVal celular As String, ByVal fone As String, ByVal foneRecado As String,
                                 ByVal email As String, ByVal ativo As String, ByVal obs As String, ByVal permite As String,
                                 ByVal extra1 As String, ByVal extra2 As String) As Integer
        ' The count ignores Ativo, so an inactivated party's name still blocks a new party with
        ' that name. Nome is compared exactly, under the database's collation.
        If banco.Numero("SELECT COUNT(*) FROM TbParteJU WHERE IDPrefeitura = @pref AND Nome = @nome", "@pref", idPrefeitura, "@nome", nome) > 0 Then Return 0
        ' Ativo comes from the caller and is not forced to 'SIM'. A party inserted with any other
        ' value exists but never shows in ListarParte, ListarPartePorFiltro or PegaTotalParte.
        Return banco.Inserir("INSERT INTO TbParteJU (IDPrefeitura, TipoPessoa, Nome, NomeContato, RG, CPF, Endereco, Numero, Complemento, CEP, Bairro, Cidade, Estado, Celular, Fone, FoneRecado, Email, Ativo, Obs, Permite, Extra1, Extra2) " &
                             "VALUES (@pref, @tipo, @nome, @contato, @rg, @cpf, @endereco, @numero, @complemento, @cep, @bairro, @cidade, @estado, @celular, @fone, @foneRecado, @email, @ativo, @obs, @permite, @extra1, @extra2)",
                             "@pref", idPrefeitura, "@tipo", tipoPessoa, "@nome", nome, "@contato", contato, "@rg", rg, "@cpf", cpf,
                             "@endereco", endereco, "@numero", numero, "@complemento", complemento, "@cep", cep, "@bairro", bairro,
                             "@cidade", cidade, "@estado", estado, "@celular", celular, "@fone", fone, "@foneRecado", foneRecado,
                             "@email", email, "@ativo", ativo, "@obs", obs, "@permite", permite, "@extra1", extra1, "@extra2", extra2)
    End Function

    ''' <summary>
    ''' Unlike IncluirParte, this runs no name check. A rename can therefore leave two parties with
    ''' one name, and PegaIDParte then returns the smaller IDParte of the two.
    ''' </summary>
    Public Sub AlterarParte(ByVal idParte As Integer, ByVal nome As String, ByVal contato As String, ByVal rg As String,
                            ByVal cpf As String, ByVal endereco As String, ByVal numero As String, ByVal complemento As String,
                            ByVal cep As String, ByVal bairro As String, ByVal cidade As String, ByVal estado As String,
                            ByVal celular As String, ByVal fone As String, ByVal foneRecado As String, ByVal email As String,
                            ByVal tipoPessoa As String, ByVal ativo As String, ByVal obs As String, ByVal permite As String,
                            ByVal extra1 As String, ByVal extra2 As String)
        ' Every column in Colunas except IDParte, plus Ativo, is overwritten. Callers must pass
        ' the current value of each field they do not mean to change, or that field is replaced.
        ' Parameters are matched by name, so their order here need not follow the signature.
        banco.Executar("UPDATE TbParteJU SET Nome = @nome, NomeContato = @contato, RG = @rg, CPF = @cpf, Endereco = @endereco, Numero = @numero, " &
                       "Complemento = @complemento, CEP = @cep, Bairro = @bairro, Cidade = @cidade, Estado = @estado, Celular = @celular, Fone = @fone, " &
                       "FoneRecado = @foneRecado, Email = @email, TipoPessoa = @tipo, Ativo = @ativo, Obs = @obs, Permite = @permite, Extra1 = @extra1, Extra2 = @extra2 " &
                       "WHERE IDParte = @id",
                       "@nome", nome, "@contato", contato, "@rg", rg, "@cpf", cpf, "@endereco", endereco, "@numero", numero,
                       "@complemento", complemento, "@cep", cep, "@bairro", bairro, "@cidade", cidade, "@estado", estado,
                       "@celular", celular, "@fone", fone, "@foneRecado", foneRecado, "@email", email, "@tipo", tipoPessoa,
                       "@ativo", ativo, "@obs", obs, "@permite", permite, "@extra1", extra1, "@extra2", extra2, "@id", idParte)
    End Sub

    Public Sub InativarParte(ByVal idParte As Integer)
        ' This is a soft delete. The row and its TbInteressadoJU links stay, so
        ' ListarPartesPorProcessoAdmin, ListarParteMesmoInativa and PegaNomeParte still find the
        ' party. Only AlterarParte with ativo 'SIM' brings it back into the active lists.
        banco.Executar("UPDATE TbParteJU SET Ativo = 'NÃO' WHERE IDParte = @id", "@id", idParte)
    End Sub

    ''' <summary>The process's interested parties, Nome1 being the name as PegaIDParte finds it again.</summary>
    Public Function ListarPartesPorProcessoAdmin(ByVal idPrefeitura As Integer, ByVal idProcesso As Integer) As DsParteConcatenada
        Dim ds As New DsParteConcatenada
        ' The join keeps only those links whose party belongs to this city hall, and it does not
        ' test Ativo. The result is one Nome1 row per TbInteressadoJU link.
        banco.Preencher(ds.TbParteJU, "SELECT p.Nome AS Nome1 FROM TbInteressadoJU i INNER JOIN TbParteJU p ON p.IDParte = i.IDParte " &
                        "WHERE p.IDPrefeitura = @pref AND i.IDProcessoA = @proc ORDER BY p.Nome", "@pref", idPrefeitura, "@proc", idProcesso)
        Return ds
    End Function

    ''' <summary>Name of the party (active or not).</summary>
    Public Function PegaNomeParte(ByVal idParte As Integer) As String
        ' No city hall or Ativo filter applies, so any existing IDParte gives its name.
        Return banco.Texto("SELECT Nome FROM TbParteJU WHERE IDParte = @id", "@id", idParte)
    End Function

    ''' <summary>ID of the city hall's party with exactly this name; 0 when there is none.</summary>
    Public Function PegaIDParte(ByVal nome As String, ByVal idPrefeitura As Integer) As Integer
        ' MIN turns several same-named parties into one value, the smallest IDParte. For example,
        ' IDs 12 and 40 with the same name give 12. Inactive parties take part too, since Ativo is
        ' not tested.
        Return banco.Numero("SELECT MIN(IDParte) FROM TbParteJU WHERE IDPrefeitura = @pref AND Nome = @nome", "@pref", idPrefeitura, "@nome", nome)
    End Function

    ''' <summary>The creditors (interested parties) of a precatório of the city hall.</summary>
    Public Function ListarPartesPorProcessoPrecatorio(ByVal idPrefeitura As Integer, ByVal idPrecatorio As Integer) As DsParteJU
        Dim ds As New DsParteJU
        ' The subquery picks links by IDPrecatorio alone, and the outer IDPrefeitura test drops
        ' parties of other city halls. IN returns each party once even if it is linked twice.
        ' Inactivated parties are included.
        banco.Preencher(ds.TbParteJU, "SELECT " & Colunas & " FROM TbParteJU WHERE IDPrefeitura = @pref AND IDParte IN (SELECT IDParte FROM TbInteressadoPrecatorioJU WHERE IDPrecatorio = @id) ORDER BY Nome",
                        "@pref", idPrefeitura, "@id", idPrecatorio)
        Return ds
    End Function

End Class
