''' <summary>
''' Looks up a user's city hall in TbUsuarioJU and a city hall's banner path in TbPrefeituraJU, each
''' as one scalar read through BancoDados.
''' </summary>
Public Class Prefeitura

    Private ReadOnly banco As New BancoDados

    Public Function PegaIDPrefeituraPorUsuario(ByVal idUsuario As Integer) As Integer
        Return banco.Numero("SELECT IDPrefeitura FROM TbUsuarioJU WHERE IDUsuario = @id", "@id", idUsuario)
    End Function

    ''' <summary>Site-relative path of the city hall's banner image.</summary>
    Public Function PegaCaminhoBannerPrefeitura(ByVal idPrefeitura As Integer) As String
        Return banco.Texto("SELECT Banner FROM TbPrefeituraJU WHERE IDPrefeitura = @id", "@id", idPrefeitura)
    End Function

End Class
