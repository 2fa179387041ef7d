''' <summary>The audit list of one administrative process (see AuditoriaProcesso).</summary>
Public Class AuditoriaProcAdmin
    Inherits AuditoriaProcesso

    Protected Overrides Function NumeroProcesso(ByVal idPrefeitura As Integer, ByVal idProcesso As Integer) As String
        Dim processo As New CLSSCPE.ProcessoAdministrativo
        ' Reads Numero from the first returned row; an id that matches no row makes the row-0
        ' index throw during page load.
        Return processo.ListarProcessoAdmin(idPrefeitura, idProcesso).TbProcessoAJU(0).Numero
    End Function

    ''' <summary>
    ''' PopulaGrid joins this directly to the number, so the trailing space is the only separator.
    ''' </summary>
    Protected Overrides ReadOnly Property TextoProcesso As String = "PROCESSO ADMIN. N° "
    Protected Overrides ReadOnly Property PaginaDetalhe As String = "DetalhesAuditoriaProcAdmin.aspx"
    Protected Overrides ReadOnly Property PaginaProcessos As String = "ProcAdmin.aspx"

End Class
