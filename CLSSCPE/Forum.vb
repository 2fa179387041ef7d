''' <summary>Forums (órgãos) of a city hall.</summary>
Public Class Forum

    Private ReadOnly banco As New BancoDados

    ''' <summary>Forums of the city hall; only the one given when idForum is not 0.</summary>
    Public Function ListarForum(ByVal idPrefeitura As Integer, ByVal idForum As Integer) As DsForumJU
        Dim ds As New DsForumJU
        banco.Preencher(ds.TbForumJU, "SELECT IDForum, NomeForum FROM TbForumJU WHERE IDPrefeitura = @pref AND (@id = 0 OR IDForum = @id) ORDER BY NomeForum",
                        "@pref", idPrefeitura, "@id", idForum)
        Return ds
    End Function

    ''' <summary>Forums of the city hall whose name contains the text.</summary>
    Public Function ListarForumPesquisa(ByVal idPrefeitura As Integer, ByVal filtro As String) As DsForumJU
        Dim ds As New DsForumJU
        banco.Preencher(ds.TbForumJU, "SELECT IDForum, NomeForum FROM TbForumJU WHERE IDPrefeitura = @pref AND NomeForum LIKE @filtro ORDER BY NomeForum",
                        "@pref", idPrefeitura, "@filtro", "%" & filtro & "%")
        Return ds
    End Function

    ''' <summary>1 when the forum was added; 0 when the city hall already has it.</summary>
    Public Function IncluirForum(ByVal idPrefeitura As Integer, ByVal nome As String) As Integer
        If banco.Numero("SELECT COUNT(*) FROM TbForumJU WHERE IDPrefeitura = @pref AND NomeForum = @nome", "@pref", idPrefeitura, "@nome", nome) > 0 Then Return 0
        banco.Executar("INSERT INTO TbForumJU (IDPrefeitura, NomeForum) VALUES (@pref, @nome)", "@pref", idPrefeitura, "@nome", nome)
        Return 1
    End Function

    Public Sub AlterarForum(ByVal idForum As Integer, ByVal nome As String)
        banco.Executar("UPDATE TbForumJU SET NomeForum = @nome WHERE IDForum = @id", "@nome", nome, "@id", idForum)
    End Sub

End Class
