''' <summary>
''' Reads and writes the user records of TbUsuarioJU through one BancoDados instance, each method
''' running one or two parameterized statements. Single values (login check, profile, contact data,
''' permissions, IDs) come back through banco.Numero or banco.Texto. Lists fill the TbUsuarioJU
''' table of a new DsUsuarioJU, selecting the Colunas list and filtering by city hall plus,
''' depending on the method, the active flag, a name fragment, the adviser flag or an ID. Inclusion
''' checks the login before inserting, and editing keeps the stored password when an empty one is
''' passed. No state is shared between calls besides the banco field.
''' </summary>
Public Class Usuario

    ''' <summary>
    ''' Every method of this instance runs its statements through this one object.
    ''' </summary>
    Private ReadOnly banco As New BancoDados

    ''' <summary>ID of the active user with this login and password; 0 when there is none.</summary>
    Public Function ValidarAcesso(ByVal login As String, ByVal senha As String) As Integer
        ' The password is compared directly with the Senha column, so it must be passed in the
        ' same form IncluirUsuario or AlterarUsuario stored it. An inactive user (Ativar other
        ' than 'SIM') gets the same result as wrong credentials.
        Return banco.Numero("SELECT IDUsuario FROM TbUsuarioJU WHERE Login = @login AND Senha = @senha AND Ativar = 'SIM'",
                            "@login", login, "@senha", senha)
    End Function

    Public Function PegaPerfilUsuario(ByVal idUsuario As Integer) As String
        Return banco.Texto("SELECT Perfil FROM TbUsuarioJU WHERE IDUsuario = @id", "@id", idUsuario)
    End Function

    Public Function PegaSecretariaUsuario(ByVal idUsuario As String) As String
        ' The ID arrives as text and CInt converts it before the query runs, so a non-numeric
        ' string throws InvalidCastException here.
        Return banco.Texto("SELECT Secretaria FROM TbUsuarioJU WHERE IDUsuario = @id", "@id", CInt(idUsuario))
    End Function

    ' Columns the user lists read (all but the password).
    Private Const Colunas As String = "IDUsuario, IDPrefeitura, Perfil, Login, Nome, Cargo, RG, OAB, Endereco, Numero, Complemento, CEP, Bairro, Cidade, Estado, Celular, Fone, FoneRecado, Email1, Email2, Secretaria, Ativar, UsuarioAssessor, Cartorio"

    ''' <summary>New user's ID; 0 when the login is already taken.</summary>
    Public Function IncluirUsuario(ByVal idPrefeitura As Integer, ByVal perfil As String, ByVal login As String, ByVal senha As String, ByVal nome As String, ByVal cargo As String, ByVal rg As String, ByVal rgOrgao As String, ByVal oab As String, ByVal endereco As String, ByVal numero As String, ByVal complemento As String, ByVal cep As String, ByVal bairro As String, ByVal cidade As String, ByVal estado As String, ByVal celular As String, ByVal fone As String, ByVal foneRecado As String, ByVal email1 As String, ByVal email2 As String, ByVal secretaria As String, ByVal ativar As String, ByVal usuarioAssessor As String, ByVal cartorio As String) As Integer
        ' The login is checked across every city hall, not only idPrefeitura, so one login cannot
        ' be created in two city halls.
        If banco.Numero("SELECT COUNT(*) FROM TbUsuarioJU WHERE Login = @login", "@login", login) > 0 Then Return 0
        ' Senha and RGOrgao are written here but are not in Colunas, so the list methods never
        ' read them back.
        Return banco.Inserir("INSERT INTO TbUsuarioJU (IDPrefeitura, Perfil, Login, Senha, Nome, Cargo, RG, RGOrgao, OAB, Endereco, Numero, Complemento, CEP, Bairro, Cidade, Estado, Celular, Fone, FoneRecado, Email1, Email2, Secretaria, Ativar, UsuarioAssessor, Cartorio) " &
                             "VALUES (@pref, @perfil, @login, @senha, @nome, @cargo, @rg, @rgorgao, @oab, @endereco, @numero, @complemento, @cep, @bairro, @cidade, @estado, @celular, @fone, @fonerecado, @email1, @email2, @secretaria, @ativar, @assessor, @cartorio)",
                             "@pref", idPrefeitura, "@perfil", perfil, "@login", login, "@senha", senha, "@nome", nome, "@cargo", cargo, "@rg", rg, "@rgorgao", rgOrgao,
                             "@oab", oab, "@endereco", endereco, "@numero", numero, "@complemento", complemento, "@cep", cep, "@bairro", bairro, "@cidade", cidade,
                             "@estado", estado, "@celular", celular, "@fone", fone, "@fonerecado", foneRecado, "@email1", email1, "@email2", email2,
                             "@secretaria", secretaria, "@ativar", ativar, "@assessor", usuarioAssessor, "@cartorio", cartorio)
    End Function

    ''' <summary>Updates the user; an empty password keeps the one stored.</summary>
    Public Sub AlterarUsuario(ByVal idUsuario As Integer, ByVal perfil As String, ByVal login As String, ByVal senha As String, ByVal nome As String, ByVal cargo As String, ByVal rg As String, ByVal rgOrgao As String, ByVal oab As String, ByVal endereco As String, ByVal numero As String, ByVal complemento As String, ByVal cep As String, ByVal bairro As String, ByVal cidade As String, ByVal estado As String, ByVal celular As String, ByVal fone As String, ByVal foneRecado As String, ByVal email1 As String, ByVal email2 As String, ByVal secretaria As String, ByVal ativar As String, ByVal usuarioAssessor As String, ByVal cartorio As String)
        ' Every other column is overwritten with the values passed, so callers must send the whole
        ' current record. The CASE keeps the old password only when senha is "": editing just the
        ' phone with a blank password field leaves Senha unchanged.
        banco.Executar("UPDATE TbUsuarioJU SET Perfil = @perfil, Login = @login, Senha = CASE WHEN @senha = '' THEN Senha ELSE @senha END, Nome = @nome, Cargo = @cargo, RG = @rg, RGOrgao = @rgorgao, OAB = @oab, " &
                       "Endereco = @endereco, Numero = @numero, Complemento = @complemento, CEP = @cep, Bairro = @bairro, Cidade = @cidade, Estado = @estado, Celular = @celular, Fone = @fone, FoneRecado = @fonerecado, " &
                       "Email1 = @email1, Email2 = @email2, Secretaria = @secretaria, Ativar = @ativar, UsuarioAssessor = @assessor, Cartorio = @cartorio WHERE IDUsuario = @id",
                       "@perfil", perfil, "@login", login, "@senha", senha, "@nome", nome, "@cargo", cargo, "@rg", rg, "@rgorgao", rgOrgao,
                       "@oab", oab, "@endereco", endereco, "@numero", numero, "@complemento", complemento, "@cep", cep, "@bairro", bairro, "@cidade", cidade,
                       "@estado", estado, "@celular", celular, "@fone", fone, "@fonerecado", foneRecado, "@email1", email1, "@email2", email2,
                       "@secretaria", secretaria, "@ativar", ativar, "@assessor", usuarioAssessor, "@cartorio", cartorio, "@id", idUsuario)
    End Sub

    Public Sub InativarUsuario(ByVal idUsuario As Integer)
        ' The row is kept. ValidarAcesso and the active-only lists filter on Ativar = 'SIM', so
        ' the user can no longer log in or appear there. ListarTodosUsuarios and
        ' ListarDadosUsuarioAlteracao still return him.
        banco.Executar("UPDATE TbUsuarioJU SET Ativar = 'NÃO' WHERE IDUsuario = @id", "@id", idUsuario)
    End Sub

    ''' <summary>Every user of the city hall, active or not.</summary>
    Public Function ListarTodosUsuarios(ByVal idPrefeitura As Integer) As DsUsuarioJU
        Dim ds As New DsUsuarioJU
        banco.Preencher(ds.TbUsuarioJU, "SELECT " & Colunas & " FROM TbUsuarioJU WHERE IDPrefeitura = @pref ORDER BY Nome", "@pref", idPrefeitura)
        Return ds
    End Function

    ''' <summary>Users of the city hall whose name contains the text.</summary>
    Public Function ListarUsuarioPorFiltroNome(ByVal idPrefeitura As String, ByVal texto As String) As DsUsuarioJU
        Dim ds As New DsUsuarioJU
        ' The text is wrapped in % on both sides, so it matches anywhere in Nome, and an empty
        ' text matches every non-null name. idPrefeitura arrives as a string and goes through
        ' CInt.
        banco.Preencher(ds.TbUsuarioJU, "SELECT " & Colunas & " FROM TbUsuarioJU WHERE IDPrefeitura = @pref AND Nome LIKE @texto ORDER BY Nome",
                        "@pref", CInt(idPrefeitura), "@texto", "%" & texto & "%")
        Return ds
    End Function

    ''' <summary>The active users of the city hall (idUsuario 0), or that one user.</summary>
    Public Function ListarUsuario(ByVal idPrefeitura As Integer, ByVal idUsuario As Integer) As DsUsuarioJU
        Dim ds As New DsUsuarioJU
        ' One query serves both cases. With idUsuario 0, "@id = 0" is true for every row, so all
        ' active users of the city hall pass. With 7, only user 7 passes, and only if he is active
        ' and belongs to that city hall.
        banco.Preencher(ds.TbUsuarioJU, "SELECT " & Colunas & " FROM TbUsuarioJU WHERE IDPrefeitura = @pref AND Ativar = 'SIM' AND (@id = 0 OR IDUsuario = @id) ORDER BY Nome",
                        "@pref", idPrefeitura, "@id", idUsuario)
        Return ds
    End Function

    ''' <summary>One user of the city hall, active or not, for the edit screen.</summary>
    Public Function ListarDadosUsuarioAlteracao(ByVal idPrefeitura As Integer, ByVal idUsuario As Integer) As DsUsuarioJU
        Dim ds As New DsUsuarioJU
        ' Unlike ListarUsuario, there is no Ativar filter, so an inactive user can still be
        ' loaded, edited and set active again.
        banco.Preencher(ds.TbUsuarioJU, "SELECT " & Colunas & " FROM TbUsuarioJU WHERE IDPrefeitura = @pref AND IDUsuario = @id",
                        "@pref", idPrefeitura, "@id", idUsuario)
        Return ds
    End Function

    Public Function ListarSecretarias(ByVal idPrefeitura As Integer) As DsSecretariaJU
        Dim ds As New DsSecretariaJU
        ' These are the city hall's secretariats ordered by name. PegaSecretariaUsuario returns
        ' the user's Secretaria column as stored text, not an IDSecretaria.
        banco.Preencher(ds.TbSecretariaJU, "SELECT IDSecretaria, Secretaria FROM TbSecretariaJU WHERE IDPrefeitura = @pref ORDER BY Secretaria", "@pref", idPrefeitura)
        Return ds
    End Function

    Public Function PegaLoginUsuario(ByVal idUsuario As Integer) As String
        Return banco.Texto("SELECT Login FROM TbUsuarioJU WHERE IDUsuario = @id", "@id", idUsuario)
    End Function

    Public Function PegaCelularUsuario(ByVal idUsuario As Integer) As String
        Return banco.Texto("SELECT Celular FROM TbUsuarioJU WHERE IDUsuario = @id", "@id", idUsuario)
    End Function

    Public Function PegaEmailUsuario(ByVal idUsuario As Integer) As String
        Return banco.Texto("SELECT Email1 FROM TbUsuarioJU WHERE IDUsuario = @id", "@id", idUsuario)
    End Function

    ''' <summary>ID of the user of the city hall with this name (as the lists show it).</summary>
    Public Function PegaIDUsuario(ByVal idPrefeitura As Integer, ByVal nome As String) As Integer
        ' Nome is matched exactly. IncluirUsuario keeps only logins unique, not names.
        Return banco.Numero("SELECT IDUsuario FROM TbUsuarioJU WHERE IDPrefeitura = @pref AND Nome = @nome", "@pref", idPrefeitura, "@nome", nome)
    End Function

    Public Function PegaIDUsuarioPorLogin(ByVal idPrefeitura As Integer, ByVal login As String) As Integer
        ' The city-hall filter means a login belonging to another city hall does not resolve here,
        ' even though IncluirUsuario refuses that login everywhere.
        Return banco.Numero("SELECT IDUsuario FROM TbUsuarioJU WHERE IDPrefeitura = @pref AND Login = @login", "@pref", idPrefeitura, "@login", login)
    End Function

    ''' <summary>Active users that may be an administrative process's adviser (UsuarioAssessor = 'SIM').</summary>
    Public Function ListarUsuariosAssessores(ByVal idPrefeitura As Integer) As DsUsuarioJU
        Dim ds As New DsUsuarioJU
        ' This list is ordered by Login, where the other lists use Nome.
        banco.Preencher(ds.TbUsuarioJU, "SELECT " & Colunas & " FROM TbUsuarioJU WHERE IDPrefeitura = @pref AND UsuarioAssessor = 'SIM' AND Ativar = 'SIM' ORDER BY Login",
                        "@pref", idPrefeitura)
        Return ds
    End Function

    ''' <summary>"SIM" for a cartório user (TbUsuarioJU.Cartorio).</summary>
    Public Function PegaPermissaoCartorio(ByVal idUsuario As Integer) As String
        Return banco.Texto("SELECT Cartorio FROM TbUsuarioJU WHERE IDUsuario = @id", "@id", idUsuario)
    End Function

    Public Function PegaPermissaoReceberPorOutrosUsuarios(ByVal idUsuario As Integer) As String
        ' ReceberOutros is not in Colunas, so this is the only method shown that reads it.
        Return banco.Texto("SELECT ReceberOutros FROM TbUsuarioJU WHERE IDUsuario = @id", "@id", idUsuario)
    End Function

    ''' <summary>The active users of the city hall, the user himself first (the pages start on his own items).</summary>
    Public Function ListarTodosUsuariosReceber(ByVal idPrefeitura As Integer, ByVal idUsuario As Integer) As DsUsuarioJU
        Dim ds As New DsUsuarioJU
        ' The CASE gives the user with @id key 0 and everyone else key 1, then Login orders within
        ' each group. For example, user 5 with login "zeca" comes before "ana". If that user is
        ' inactive or belongs to another city hall, he is not listed and the order is plain Login.
        banco.Preencher(ds.TbUsuarioJU, "SELECT " & Colunas & " FROM TbUsuarioJU WHERE IDPrefeitura = @pref AND Ativar = 'SIM' " &
                        "ORDER BY CASE WHEN IDUsuario = @id THEN 0 ELSE 1 END, Login", "@pref", idPrefeitura, "@id", idUsuario)
        Return ds
    End Function

End Class
