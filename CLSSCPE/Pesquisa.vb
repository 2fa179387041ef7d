''' <summary>The extract search (Consultas/Extrato): processes matching the WHERE fragment the page builds.</summary>
Public Class Pesquisa

    Private ReadOnly banco As New BancoDados

    ''' <summary>
    ''' tipo 1 searches the administrative processes, otherwise the judicial ones. The fragment names
    ''' the table's own columns and already carries "AND IDPrefeitura = n". The latest registered come first.
    ''' </summary>
    Public Function PesquisaProcesso(ByVal tipo As Integer, ByVal filtro As String) As DsPesquisa
        Dim ds As New DsPesquisa
        If tipo = 1 Then
            banco.Preencher(ds.TbProcessoJU, "SELECT NULL AS IDProcessoJ, IDProcessoA, Numero, Data, Tipo, Assunto FROM TbProcessoAJU WHERE " & filtro & " ORDER BY IDProcessoA DESC")
        Else
            banco.Preencher(ds.TbProcessoJU, "SELECT IDProcessoJ, NULL AS IDProcessoA, Numero, DataDistribuicao AS Data, TipoProcesso AS Tipo, Assunto FROM TbProcessoJJU WHERE " & filtro & " ORDER BY IDProcessoJ DESC")
        End If
        Return ds
    End Function

End Class
