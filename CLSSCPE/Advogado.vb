''' <summary>
''' Reads and writes the lawyer rows of TbAdvogadoJU through a BancoDados helper, with every query
''' parameterized. Lists, counts, name lookups and inserts are limited to one city hall by
''' IDPrefeitura; updates and inactivation find the row by IDAdvogado alone. The three list methods
''' fill a typed DsAdvogadoJU from the same column list, so callers get the same shape whatever the
''' filter. An insert first checks whether the city hall already has a lawyer with that name; if so
''' it returns 0, and otherwise it returns the new identity. No method deletes a row;
''' InativarAdvogado sets Ativo to 'NÃO' instead.
''' </summary>
Public Class Advogado

    ''' <summary>
    ''' Each instance has its own helper, and it keeps no connection between calls: each BancoDados
    ''' call opens its own connection and disposes of it.
    ''' </summary>
    Private ReadOnly banco As New BancoDados

    ''' <summary>
    ''' This list is shared by every list method. IDPrefeitura is not in it, so filled rows do not
    ''' carry the city hall.
    ''' </summary>
    Private Const Colunas As String = "IDAdvogado, Nome, CPF, RG, OAB, Endereco, Numero, Complemento, CEP, Bairro, Cidade, Estado, Celular, Fone, FoneRecado, Email, Ativo, AdvogadoPrefeitura"

    ''' <summary>Number of lawyers registered for the city hall.</summary>
    Public Function PegaTotalAdvogadosCadastrados(ByVal idPrefeitura As Integer) As Integer
        ' Active and inactive lawyers are counted alike. Numero turns a NULL or missing result
        ' into 0.
        Return banco.Numero("SELECT COUNT(*) FROM TbAdvogadoJU WHERE IDPrefeitura = @pref", "@pref", idPrefeitura)
    End Function

    ''' <summary>Lawyers of the city hall by name, active or not (column Ativo); idAdvogado 0 = all.</summary>
    Public Function ListarAdvogado(ByVal idPrefeitura As Integer, ByVal idAdvogado As Integer) As DsAdvogadoJU
        Dim ds As New DsAdvogadoJU
        ' The "@id = 0 OR" test lets one statement serve both cases. An idAdvogado of 0 returns
        ' the whole city hall; 7 returns at most that one row, and only if it belongs to this city
        ' hall.
        banco.Preencher(ds.TbAdvogadoJU, "SELECT " & Colunas & " FROM TbAdvogadoJU WHERE IDPrefeitura = @pref AND (@id = 0 OR IDAdvogado = @id) ORDER BY Nome",
                        "@pref", idPrefeitura, "@id", idAdvogado)
        Return ds
    End Function

    ''' <summary>Lawyers of the city hall whose name contains the text.</summary>
    Public Function ListarAdvogadoPorFiltroNome(ByVal idPrefeitura As Integer, ByVal textoNome As String) As DsAdvogadoJU
        Dim ds As New DsAdvogadoJU
        ' The text is placed between % wildcards. Empty text gives "%%", which matches every name,
        ' and any % or _ the user types also acts as a wildcard.
        banco.Preencher(ds.TbAdvogadoJU, "SELECT " & Colunas & " FROM TbAdvogadoJU WHERE IDPrefeitura = @pref AND Nome LIKE @nome ORDER BY Nome",
                        "@pref", idPrefeitura, "@nome", "%" & textoNome & "%")
        Return ds
    End Function

    ''' <summary>One lawyer of the city hall as row 0.</summary>
    Public Function ListarApenas1Advogado(ByVal idPrefeitura As Integer, ByVal idAdvogado As Integer) As DsAdvogadoJU
        Dim ds As New DsAdvogadoJU
        ' An ID outside this city hall, or one that does not exist, leaves the table empty, so
        ' check Rows.Count before reading row 0.
        banco.Preencher(ds.TbAdvogadoJU, "SELECT " & Colunas & " FROM TbAdvogadoJU WHERE IDPrefeitura = @pref AND IDAdvogado = @id",
                        "@pref", idPrefeitura, "@id", idAdvogado)
        Return ds
    End Function

    ''' <summary>Inserts the lawyer; 0 when the city hall already has one of that name, else the new ID.</summary>
    Public Function IncluirAdvogado(ByVal idPrefeitura As Integer, ByVal nome As String, ByVal cpf As String, ByVal rg As String,
                                    ByVal oab As String, ByVal endereco As String, ByVal numero As String, ByVal complemento As String,
                                    ByVal cep As String, ByVal bairro As String, ByVal cidade As String, ByVal estado As String,
                                    ByVal celular As String, ByVal fone As String, ByVal foneRecado As String, ByVal email As String,
                                    ByVal ativo As String, ByVal advogadoPrefeitura As String) As Integer
        ' The name check is an exact match and counts inactive lawyers too, so the name of an
        ' inactivated lawyer still blocks a new one.
        If banco.Numero("SELECT COUNT(*) FROM TbAdvogadoJU WHERE IDPrefeitura = @pref AND Nome = @nome", "@pref", idPrefeitura, "@nome", nome) > 0 Then Return 0
        ' Inserir appends "; SELECT SCOPE_IDENTITY()" and converts the scalar to Int32, so the
        ' caller gets the identity of the row just inserted.
        Return banco.Inserir("INSERT INTO TbAdvogadoJU (IDPrefeitura, Nome, CPF, RG, OAB, Endereco, Numero, Complemento, CEP, Bairro, Cidade, Estado, Celular, Fone, FoneRecado, Email, Ativo, AdvogadoPrefeitura) " &
                             "VALUES (@pref, @nome, @cpf, @rg, @oab, @endereco, @numero, @complemento, @cep, @bairro, @cidade, @estado, @celular, @fone, @foneRecado, @email, @ativo, @advPref)",
                             "@pref", idPrefeitura, "@nome", nome, "@cpf", cpf, "@rg", rg, "@oab", oab, "@endereco", endereco,
                             "@numero", numero, "@complemento", complemento, "@cep", cep, "@bairro", bairro, "@cidade", cidade,
                             "@estado", estado, "@celular", celular, "@fone", fone, "@foneRecado", foneRecado, "@email", email,
                             "@ativo", ativo, "@advPref", advogadoPrefeitura)
    End Function

    ''' <summary>
    ''' Every column except IDPrefeitura is overwritten, including Nome. No same-name check is made
    ''' here, unlike IncluirAdvogado.
    ''' </summary>
    Public Sub AlterarAdvogado(ByVal idAdvogado As Integer, ByVal nome As String, ByVal cpf As String, ByVal rg As String,
                               ByVal oab As String, ByVal endereco As String, ByVal numero As String, ByVal complemento As String,
                               ByVal cep As String, ByVal bairro As String, ByVal cidade As String, ByVal estado As String,
                               ByVal celular As String, ByVal fone As String, ByVal foneRecado As String, ByVal email As String,
                               ByVal ativo As String, ByVal advogadoPrefeitura As String)
        banco.Executar("UPDATE TbAdvogadoJU SET Nome = @nome, CPF = @cpf, RG = @rg, OAB = @oab, Endereco = @endereco, Numero = @numero, " &
                       "Complemento = @complemento, CEP = @cep, Bairro = @bairro, Cidade = @cidade, Estado = @estado, Celular = @celular, " &
                       "Fone = @fone, FoneRecado = @foneRecado, Email = @email, Ativo = @ativo, AdvogadoPrefeitura = @advPref WHERE IDAdvogado = @id",
                       "@nome", nome, "@cpf", cpf, "@rg", rg, "@oab", oab, "@endereco", endereco, "@numero", numero,
                       "@complemento", complemento, "@cep", cep, "@bairro", bairro, "@cidade", cidade, "@estado", estado,
                       "@celular", celular, "@fone", fone, "@foneRecado", foneRecado, "@email", email, "@ativo", ativo,
                       "@advPref", advogadoPrefeitura, "@id", idAdvogado)
    End Sub

    Public Sub InativarAdvogado(ByVal idAdvogado As Integer)
        ' This is a soft delete: the row stays, and the list methods still return it with Ativo
        ' 'NÃO'.
        banco.Executar("UPDATE TbAdvogadoJU SET Ativo = 'NÃO' WHERE IDAdvogado = @id", "@id", idAdvogado)
    End Sub

    ''' <summary>ID of the city hall's lawyer with exactly this name; 0 when there is none.</summary>
    Public Function PegaIDAdvogado(ByVal idPrefeitura As Integer, ByVal nome As String) As Integer
        ' MIN gives the lowest ID when names repeat. MIN over no rows is NULL, which Numero turns
        ' into 0.
        Return banco.Numero("SELECT MIN(IDAdvogado) FROM TbAdvogadoJU WHERE IDPrefeitura = @pref AND Nome = @nome", "@pref", idPrefeitura, "@nome", nome)
    End Function

End Class
