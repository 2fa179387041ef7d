''' <summary>The providências (instructions) a dispatch chooses from.</summary>
Public Class Providencia

    Private ReadOnly banco As New BancoDados

    Public Function ListarProvidencia(ByVal idPrefeitura As Integer) As DsProvidencia
        Dim ds As New DsProvidencia
        ' Sorted by the providência text itself, and each city hall sees only its own entries.
        banco.Preencher(ds.TbProvidenciaJU, "SELECT IDProvidencia, Providencia FROM TbProvidenciaJU WHERE IDPrefeitura = @pref ORDER BY Providencia",
                        "@pref", idPrefeitura)
        Return ds
    End Function

End Class
