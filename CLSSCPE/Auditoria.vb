Public Class Auditoria

    Private ReadOnly banco As New BancoDados

    Public Sub RegistrarAcaoEfetuada(ByVal idPrefeitura As Integer, ByVal acao As String, ByVal idUsuario As Integer)
        banco.Executar("INSERT INTO TbAuditoriaJU (IDPrefeitura, IDUsuario, Acao, DataHora) VALUES (@pref, @user, @acao, @data)",
                       "@pref", idPrefeitura, "@user", idUsuario, "@acao", acao, "@data", Date.Now)
    End Sub

End Class
