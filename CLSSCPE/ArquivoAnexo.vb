''' <summary>Files attached to a record: tipo 1 = administrative process, 2 = judicial, 4 = correspondence.</summary>
Public Class ArquivoAnexo

    Private ReadOnly banco As New BancoDados

    Public Sub IncluirArquivoAnexo(ByVal tipo As Integer, ByVal idRegistro As Integer, ByVal nome As String, ByVal arquivo As String)
        banco.Executar("INSERT INTO TbArquivoAnexo (Tipo, IDRegistro, Nome, Arquivo) VALUES (@tipo, @id, @nome, @arquivo)",
                       "@tipo", tipo, "@id", idRegistro, "@nome", nome, "@arquivo", arquivo)
    End Sub

    Public Function ListarArquivosAnexados(ByVal tipo As Integer, ByVal idRegistro As Integer) As DsArquivoAnexo
        Dim ds As New DsArquivoAnexo
        banco.Preencher(ds.TbArquivoAnexo, "SELECT IDArquivo, Nome, Arquivo FROM TbArquivoAnexo WHERE Tipo = @tipo AND IDRegistro = @id ORDER BY IDArquivo",
                        "@tipo", tipo, "@id", idRegistro)
        Return ds
    End Function

    Public Sub RemoverArquivoAnexo(ByVal tipo As Integer, ByVal idRegistro As Integer)
        banco.Executar("DELETE FROM TbArquivoAnexo WHERE Tipo = @tipo AND IDRegistro = @id", "@tipo", tipo, "@id", idRegistro)
    End Sub

End Class
