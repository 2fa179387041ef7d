''' <summary>
''' Document control: ofícios, memorandos, circulares, requisições and ordens de serviço, each numbered
''' in sequence within its type (TbTipoDocumento, IDTipo 1 to 5).
''' </summary>
Public Class Documento

    ''' <summary>
    ''' One BancoDados per Documento instance; every method below reads and writes through it.
    ''' </summary>
    Private ReadOnly banco As New BancoDados

    ''' <summary>
    ''' Shared SELECT for the per-type list and the single-document read. It ends with a space so a
    ''' WHERE clause can be appended directly. The join brings the type's name in as the Documento
    ''' column.
    ''' </summary>
    Private Const Colunas As String = "SELECT d.IDDocumento, d.IDTipo, t.Documento, d.Numero, d.Data, d.Assunto, d.Destinatario, " &
        "d.Orgao, d.Referencia, d.Recebido, d.Andamento FROM TbDocumento d INNER JOIN TbTipoDocumento t ON t.IDTipo = d.IDTipo "

    Public Function ListaTiposDocumentos() As DsDocumento
        Dim ds As New DsDocumento
        ' Types and documents share DsDocumento's TbTipoDocumento table. This query fills only
        ' IDTipo and Documento.
        banco.Preencher(ds.TbTipoDocumento, "SELECT IDTipo, Documento FROM TbTipoDocumento ORDER BY IDTipo")
        Return ds
    End Function

    ''' <summary>The documents of one type, newest number first.</summary>
    Public Function ListaDocumentosPorTipo(ByVal tipo As Integer) As DsDocumento
        Dim ds As New DsDocumento
        ' The type is bound as @tipo. DESC puts the highest Numero, the last one assigned, first.
        banco.Preencher(ds.TbTipoDocumento, Colunas & "WHERE d.IDTipo = @tipo ORDER BY d.Numero DESC", "@tipo", tipo)
        Return ds
    End Function

    ''' <summary>One document as row 0.</summary>
    Public Function ListaDocumento(ByVal idDocumento As Integer) As DsDocumento
        Dim ds As New DsDocumento
        ' Same columns as the per-type list, filtered by IDDocumento instead of by type.
        banco.Preencher(ds.TbTipoDocumento, Colunas & "WHERE d.IDDocumento = @id", "@id", idDocumento)
        Return ds
    End Function

    ''' <summary>Saves the document with the next number of its type and returns that number.</summary>
    Public Function AdicionaDocumento(ByVal tipo As Integer, ByVal data As String, ByVal assunto As String, ByVal idUsuario As Integer,
                                      ByVal destinatario As String, ByVal andamento As String, ByVal referencia As String,
                                      ByVal recebido As String, ByVal orgao As String) As Integer
        ' The number is computed inside the INSERT. MAX without GROUP BY yields one row even when
        ' the type has no documents yet, and COALESCE turns its NULL into 0. So type 2 holding
        ' numbers 1 to 7 gets 8, and a type with no rows gets 1. The WHERE on IDTipo gives each
        ' type its own sequence.
        Dim id As Integer = banco.Inserir("INSERT INTO TbDocumento (IDTipo, Numero, Data, Assunto, IDUsuario, Destinatario, Andamento, Referencia, Recebido, Orgao) " &
                                          "SELECT @tipo, COALESCE(MAX(Numero), 0) + 1, @data, @assunto, @user, @dest, @andamento, @ref, @recebido, @orgao " &
                                          "FROM TbDocumento WHERE IDTipo = @tipo",
                                          "@tipo", tipo, "@data", BancoDados.Data(data), "@assunto", assunto, "@user", idUsuario, "@dest", destinatario,
                                          "@andamento", andamento, "@ref", referencia, "@recebido", recebido, "@orgao", orgao)
        ' Numero is read back by the id Inserir returns rather than being worked out again in
        ' code.
        Return banco.Numero("SELECT Numero FROM TbDocumento WHERE IDDocumento = @id", "@id", id)
    End Function

    ''' <summary>Changes a document's fields; its type and number stay.</summary>
    Public Sub AlteraDocumento(ByVal idDocumento As Integer, ByVal data As String, ByVal assunto As String, ByVal destinatario As String,
                               ByVal andamento As String, ByVal referencia As String, ByVal recebido As String, ByVal orgao As String)
        ' IDTipo, Numero and IDUsuario are left out of SET. Editing therefore never renumbers a
        ' document or changes the IDUsuario stored at insert.
        banco.Executar("UPDATE TbDocumento SET Data = @data, Assunto = @assunto, Destinatario = @dest, Andamento = @andamento, " &
                       "Referencia = @ref, Recebido = @recebido, Orgao = @orgao WHERE IDDocumento = @id",
                       "@data", BancoDados.Data(data), "@assunto", assunto, "@dest", destinatario, "@andamento", andamento,
                       "@ref", referencia, "@recebido", recebido, "@orgao", orgao, "@id", idDocumento)
    End Sub

End Class
