''' <summary>Courts (varas), shared by every city hall.</summary>
Public Class Vara

    Private ReadOnly banco As New BancoDados

    ''' <summary>All courts; only the one given when idVara is not 0.</summary>
    Public Function ListarVara(ByVal idVara As Integer) As DsVaraJU
        Dim ds As New DsVaraJU
        banco.Preencher(ds.TbVaraJU, "SELECT IDVara, NomeVara FROM TbVaraJU WHERE (@id = 0 OR IDVara = @id) ORDER BY NomeVara", "@id", idVara)
        Return ds
    End Function

    ''' <summary>Courts whose name contains the text.</summary>
    Public Function ListarVaraPesquisa(ByVal filtro As String) As DsVaraJU
        Dim ds As New DsVaraJU
        banco.Preencher(ds.TbVaraJU, "SELECT IDVara, NomeVara FROM TbVaraJU WHERE NomeVara LIKE @filtro ORDER BY NomeVara", "@filtro", "%" & filtro & "%")
        Return ds
    End Function

    ''' <summary>1 when the court was added; 0 when it already exists.</summary>
    Public Function IncluirVara(ByVal nome As String) As Integer
        If banco.Numero("SELECT COUNT(*) FROM TbVaraJU WHERE NomeVara = @nome", "@nome", nome) > 0 Then Return 0
        banco.Executar("INSERT INTO TbVaraJU (NomeVara) VALUES (@nome)", "@nome", nome)
        Return 1
    End Function

    Public Sub AlterarVara(ByVal idVara As Integer, ByVal nome As String)
        banco.Executar("UPDATE TbVaraJU SET NomeVara = @nome WHERE IDVara = @id", "@nome", nome, "@id", idVara)
    End Sub

End Class
