Public Class Usuario

    Private ReadOnly banco As New BancoDados

    ''' <summary>ID of the active user with this login and password; 0 when there is none.</summary>
    Public Function ValidarAcesso(ByVal login As String, ByVal senha As String) As Integer
        Return banco.Numero("SELECT IDUsuario FROM TbUsuarioJU WHERE Login = @login AND Senha = @senha AND Ativar = 'SIM'",
                            "@login", login, "@senha", senha)
    End Function

    Public Function PegaPerfilUsuario(ByVal idUsuario As Integer) As String
        Return banco.Texto("SELECT Perfil FROM TbUsuarioJU WHERE IDUsuario = @id", "@id", idUsuario)
    End Function

    Public Function PegaSecretariaUsuario(ByVal idUsuario As String) As String
        Return banco.Texto("SELECT Secretaria FROM TbUsuarioJU WHERE IDUsuario = @id", "@id", CInt(idUsuario))
    End Function

End Class
