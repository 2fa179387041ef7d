''' <summary>The audit list of one judicial process (see AuditoriaProcesso).</summary>
Public Class AuditoriaProcJudicial
    Inherits AuditoriaProcesso

    Protected Overrides Function NumeroProcesso(ByVal idPrefeitura As Integer, ByVal idProcesso As Integer) As String
        Dim processo As New CLSSCPE.ProcessoJudicial
        ' Takes Numero from row 0 of the judicial query; an id with no row throws at that index.
        Return processo.ListarProcessoJudic(idPrefeitura, idProcesso).TbProcessoJJU(0).Numero
    End Function

    ''' <summary>
    ''' PopulaGrid concatenates this with the number without adding a separator, so the trailing
    ''' space must stay.
    ''' </summary>
    Protected Overrides ReadOnly Property TextoProcesso As String = "PROCESSO JUDICIAL N° "
    Protected Overrides ReadOnly Property PaginaDetalhe As String = "DetalhesAuditoriaProcJudicial.aspx"
    Protected Overrides ReadOnly Property PaginaProcessos As String = "ProcJudicial.aspx"

End Class
