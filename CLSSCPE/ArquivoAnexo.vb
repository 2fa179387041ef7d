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

    ''' <summary>True for a file name whose extension the web server runs as a page or handler; the attachment folders
    ''' (Processos/ImagensA, ImagensJ, ImagensC) lie inside the site, so such a file is not stored there.</summary>
    Public Shared Function ExtensaoBloqueada(ByVal nome As String) As Boolean
        Dim bloqueadas() As String = {".aspx", ".asp", ".asa", ".ashx", ".asmx", ".asax", ".ascx", ".axd", ".master", ".svc", ".config",
                                      ".cshtml", ".vbhtml", ".soap", ".rem", ".cer", ".cdx", ".idc", ".shtml", ".shtm", ".stm", ".php"}
        Return Array.IndexOf(bloqueadas, System.IO.Path.GetExtension(nome.TrimEnd("."c, " "c)).ToLowerInvariant()) >= 0
    End Function

    Public Sub RemoverArquivoAnexo(ByVal tipo As Integer, ByVal idRegistro As Integer)
        banco.Executar("DELETE FROM TbArquivoAnexo WHERE Tipo = @tipo AND IDRegistro = @id", "@tipo", tipo, "@id", idRegistro)
    End Sub

End Class
