Public Class Cartorio

    ''' <summary>True when the process is in the cartório or on its way there (TbProcessoAJU.Cartorio other than 'NÃO').</summary>
    Public Function VerificaSeProcessoEstaNoCartorio(ByVal idProcesso As Integer) As Boolean
        Dim banco As New BancoDados
        Return banco.Numero("SELECT COUNT(*) FROM TbProcessoAJU WHERE IDProcessoA = @id AND Cartorio <> 'NÃO'", "@id", idProcesso) > 0
    End Function

End Class
