''' <summary>
''' Keeps each city hall's list of subjects in TbAssuntoJU, and removal is soft. Counts, lists and
''' the duplicate check look only at rows with Ativo 'SIM', and InativarAssunto sets 'NÃO'.
''' IncluirAssunto returns 1 or 0, so the caller knows whether an active subject with that text
''' already existed. Renaming and inactivation find the row by IDAssunto alone, without checking the
''' city hall.
''' </summary>
Public Class Assunto

    Private ReadOnly banco As New BancoDados

    Public Function PegaTotalAssuntoCadastrado(ByVal idPrefeitura As Integer) As Integer
        Return banco.Numero("SELECT COUNT(*) FROM TbAssuntoJU WHERE IDPrefeitura = @pref AND Ativo = 'SIM'", "@pref", idPrefeitura)
    End Function

    ''' <summary>Active subjects of the city hall; only the one given when idAssunto is not 0.</summary>
    Public Function ListarAssunto(ByVal idPrefeitura As Integer, ByVal idAssunto As Integer) As DsAssuntoJU
        Dim ds As New DsAssuntoJU
        banco.Preencher(ds.TbAssuntoJU, "SELECT IDAssunto, Assunto FROM TbAssuntoJU WHERE IDPrefeitura = @pref AND Ativo = 'SIM' AND (@id = 0 OR IDAssunto = @id) ORDER BY Assunto",
                        "@pref", idPrefeitura, "@id", idAssunto)
        Return ds
    End Function

    ''' <summary>Active subjects of the city hall that contain the text.</summary>
    Public Function ListarAssuntoPorFiltro(ByVal idPrefeitura As String, ByVal filtro As String) As DsAssuntoJU
        Dim ds As New DsAssuntoJU
        ' CInt throws when idPrefeitura is not numeric text. An empty filter becomes "%%" and
        ' lists every active subject.
        banco.Preencher(ds.TbAssuntoJU, "SELECT IDAssunto, Assunto FROM TbAssuntoJU WHERE IDPrefeitura = @pref AND Ativo = 'SIM' AND Assunto LIKE @filtro ORDER BY Assunto",
                        "@pref", CInt(idPrefeitura), "@filtro", "%" & filtro & "%")
        Return ds
    End Function

    ''' <summary>1 when the subject was added; 0 when the city hall already has it active.</summary>
    Public Function IncluirAssunto(ByVal idPrefeitura As Integer, ByVal assunto As String) As Integer
        ' Only active rows count, so a subject that was inactivated can be added again, as a new
        ' row.
        If banco.Numero("SELECT COUNT(*) FROM TbAssuntoJU WHERE IDPrefeitura = @pref AND Assunto = @assunto AND Ativo = 'SIM'",
                        "@pref", idPrefeitura, "@assunto", assunto) > 0 Then Return 0
        banco.Executar("INSERT INTO TbAssuntoJU (IDPrefeitura, Assunto, Ativo) VALUES (@pref, @assunto, 'SIM')", "@pref", idPrefeitura, "@assunto", assunto)
        Return 1
    End Function

    Public Sub AlterarAssunto(ByVal idAssunto As Integer, ByVal assunto As String)
        ' No duplicate check is made, so a rename can produce two active subjects with the same
        ' text.
        banco.Executar("UPDATE TbAssuntoJU SET Assunto = @assunto WHERE IDAssunto = @id", "@assunto", assunto, "@id", idAssunto)
    End Sub

    Public Sub InativarAssunto(ByVal idAssunto As Integer)
        banco.Executar("UPDATE TbAssuntoJU SET Ativo = 'NÃO' WHERE IDAssunto = @id", "@id", idAssunto)
    End Sub

End Class
